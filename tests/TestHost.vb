Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one long-lived STA thread, so that the program's My.Forms default instances
''' (kept per thread) are the same across tests, in a working folder of the tests' own.
''' </summary>
Public Module TestHost
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "kdv-tests-" & Process.GetCurrentProcess().Id)

    Public Sub OnUi(ByVal body As Action)
        If uiThread Is Nothing Then
            Directory.CreateDirectory(Path.Combine(Folder, "Engines"))
            Directory.SetCurrentDirectory(Folder)
            uiThread = New Thread(Sub()
                                      For Each a In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            ' The main window is disposed while it lives: Mono's finalizer would lay it out again, with
            ' its images already finalized, for the dialogs it still owns, and fail the unload.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() OnUi(Sub() Application.OpenForms.OfType(Of KissDejaVu.MainFrm)().ToList().ForEach(Sub(f) f.Dispose()))
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The main window as the program starts it: its default instance, shown, Load run.</summary>
    Friend Function MainWindow() As KissDejaVu.MainFrm
        Dim frm = KissDejaVu.My.MyProject.Forms.MainFrm
        If Not frm.Visible Then frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Runs act on the first open form that fits, once it shows: for a dialog that the code under
    ''' test opens modally on the UI thread (a Windows Forms timer ticks in its message loop). Disposing
    ''' the result stops the wait.
    ''' </summary>
    Friend Function WhenShown(ByVal fits As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As IDisposable
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso fits(x))
                                 If f Is Nothing Then Return
                                 tmr.Dispose()
                                 act(f)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>A loopback port that no one listens on now.</summary>
    Friend Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>Starts a server module of Debian's python3 and waits until its port answers.</summary>
    Friend Function Serve(ByVal server As String, ByVal port As Integer) As Process
        Serve = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m " & server) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim limit As Date = Now.AddSeconds(20)
        Do
            Try
                Using probe As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As Net.Sockets.SocketException When Now < limit
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Function

    ''' <summary>Puts the stand-ins' Stubs.exe into the tests' Engines/ under each tool's name, runnable.</summary>
    Friend Sub InstallStubs(ByVal ParamArray tools() As String)
        For Each tool In tools
            Dim engine As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Folder, "Engines")).FullName, tool)
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "bin", "Debug", "Stubs.exe"), engine, True)
            Process.Start("chmod", "+x " & engine).WaitForExit()
        Next
    End Sub

    ''' <summary>Drops the clip on the window (or adds the row with add), runs Go and returns its grid row.</summary>
    Friend Function Encode(ByVal frm As KissDejaVu.MainFrm, ByVal clip As String, ByVal outDir As String, Optional ByVal add As Action = Nothing) As DataGridViewRow
        Dim grid = frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
        grid.Rows.Clear()
        Directory.CreateDirectory(outDir)
        frm.cmbOutputPath.Text = outDir
        frm.chkOverWriteOn.Checked = True
        ' A shown console would take the focus, and the source list its selection, from later tests.
        frm.chkShowExtPro.Checked = False
        ' Dropped on the window, which adds it with the preset and settings shown.
        If add IsNot Nothing Then add() Else GetType(Form).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {New DragEventArgs(New DataObject(DataFormats.FileDrop, {clip}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of KissDejaVu.frmAllDone).ToList.ForEach(Sub(f) f.Close())
        closer.Start()
        frm.cmdGo.PerformClick()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until frm.cmdGo.Enabled
        closer.Dispose()
        Return grid.Rows(0)
    End Function
End Module
