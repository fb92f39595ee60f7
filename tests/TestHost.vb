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
End Module
