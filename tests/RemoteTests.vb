Imports System.Net
Imports KissDejaVu.Data

''' <summary>Remote sources, served by a listener on loopback that the tests start.</summary>
Public Class RemoteTests
    ''' <summary>
    ''' The bytes run 0 to 250 and then start again, and 251 is prime, so any block moved by a
    ''' power-of-two offset has different bytes and fails the whole-array comparisons below.
    ''' </summary>
    Private Shared ReadOnly Clip As Byte() = Enumerable.Range(0, 50000).Select(Function(i) CByte(i Mod 251)).ToArray()
    ''' <summary>
    ''' Shared initializers run once, in declaration order, before the first test uses the class, so
    ''' Clip is already filled when both servers read it and every test shares the same two servers.
    ''' </summary>
    Private Shared ReadOnly Served As String = Serve(), Ftp As String = ServeFtp()

    ''' <summary>/dir/clip.avi and /clip.mpg give Clip with its length, /old.avi redirects to the first, /cut.avi ends after 10000 bytes of it, the rest is 404.</summary>
    Private Shared Function Serve() As String
        ' Port 0 makes the system pick a free port; the probe is stopped at once so that
        ' HttpListener can take the same port under its prefix.
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        ' HttpListener accepts a prefix only if it ends with a slash, and the tests build every
        ' link by appending a path to this root.
        Dim root As String = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        Dim http As New HttpListener
        http.Prefixes.Add(root)
        http.Start()
        ' Requests are served one at a time, forever; IsBackground lets the test process exit
        ' while GetContext still blocks.
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Dim c = http.GetContext()
                                              ' A client that hangs up early, as an aborted
                                              ' download does, can make the write or Close throw;
                                              ' swallowing the error keeps the loop answering
                                              ' later tests.
                                              Try
                                                  Select Case c.Request.Url.AbsolutePath
                                                      ' A redirect to the full address lets DownloadInfo
                                                      ' show the final address rather than the one typed.
                                                      Case "/old.avi" : c.Response.Redirect(root & "dir/clip.avi")
                                                      Case "/dir/clip.avi", "/clip.mpg"
                                                          c.Response.ContentLength64 = Clip.Length
                                                          c.Response.OutputStream.Write(Clip, 0, Clip.Length)
                                                      Case "/cut.avi"
                                                          ' The header promises 50000 bytes, but only 10000
                                                          ' are sent before Abort drops the connection, so the
                                                          ' client meets a short body.
                                                          c.Response.ContentLength64 = Clip.Length
                                                          c.Response.OutputStream.Write(Clip, 0, 10000)
                                                          c.Response.Abort()
                                                      ' Anything else, such as page.html or gone.avi, gets
                                                      ' a 404 with an empty body, which is how those links
                                                      ' count as unknown or fail.
                                                      Case Else : c.Response.StatusCode = 404
                                                  End Select
                                                  c.Response.Close()
                                              Catch ex As Exception
                                              End Try
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Return root
    End Function

    ''' <summary>/clip.avi gives Clip over ftp, from Debian's pyftpdlib, anonymous.</summary>
    Private Shared Function ServeFtp() As String
        ' The ftp root is a folder of its own under the tests' folder, holding only the clip.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Folder, "ftp")).FullName, port As Integer = FreePort()
        File.WriteAllBytes(Path.Combine(dir, "clip.avi"), Clip)
        ' Serve returns only once the port accepts a connection; no user is given, so logins are
        ' anonymous.
        Dim server As Process = TestHost.Serve("pyftpdlib -i 127.0.0.1 -p " & port & " -d " & dir, port)
        ' The python process would otherwise outlive the test host.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() server.Kill()
        Return "ftp://127.0.0.1:" & port & "/"
    End Function

    ''' <summary>
    ''' Pumps the calling thread's message queue so that work posted to a form on that thread can
    ''' run; it gives up with a TimeoutException after 30 seconds, and it must run on the UI thread.
    ''' </summary>
    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Now.AddSeconds(30)
        Do Until done()
            If Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>Runs the adding with KeepDAR off (no ffmpeg probe), returns the new rows' cells and removes the rows.</summary>
    Private Shared Function RowsAddedBy(ByVal frm As MainFrm, ByVal adding As Action) As List(Of String())
        ' Single throws unless the output group box holds exactly one grid.
        Dim grid = frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
        ' New rows are appended after the existing ones, so the old count marks where the added
        ' rows begin.
        Dim before As Integer = grid.Rows.Count, keepDar As Boolean = frm.chkKeepDAR.Checked
        frm.chkKeepDAR.Checked = False
        Try
            adding()
        Finally
            ' Restored in Finally so that a failed adding doesn't leave the shared main window
            ' with KeepDAR off for later tests.
            frm.chkKeepDAR.Checked = keepDar
        End Try
        Dim added As New List(Of String())
        ' Each removal moves the next added row up to index before; with 2 old rows and 5 in all,
        ' row 2 is read and removed three times.
        Do While grid.Rows.Count > before
            added.Add({CStr(grid.Rows(before).Cells("FullPath").Value), CStr(grid.Rows(before).Cells("BR(v)").Value)})
            grid.Rows.RemoveAt(before)
        Loop
        Return added
    End Function

    <Fact>
    Public Sub LinksAreClassified()
        Assert.Equal(LinkType.A_YouTube, WhereIsThisFile("http://www.youtube.com/watch?v=abc"))
        Assert.Equal(LinkType.C_RemoteFile, WhereIsThisFile(Served & "dir/clip.avi"))
        Assert.Equal(LinkType.C_RemoteFile, WhereIsThisFile("https://127.0.0.1/a/clip.MP4"))
        Assert.Equal(LinkType.E_Unknown, WhereIsThisFile(Served & "page.html"))
        ' GetTempFileName creates an empty file, so this path names a real local file.
        Assert.Equal(LinkType.D_LocalFile, WhereIsThisFile(Path.GetTempFileName()))
    End Sub

    <Fact>
    Public Sub DownloadInfoGivesNameSizeAndFinalAddress()
        ' Asked for old.avi, the info must follow the redirect: its name and address come from
        ' dir/clip.avi, and its size from the 50000-byte header.
        Dim info As New DownloadInfo(Served & "old.avi", LinkType.C_RemoteFile)
        Assert.Equal("clip.avi", info.DisplayName)
        Assert.Equal(Served & "dir/clip.avi", info.AbsolutePath)
        Assert.Equal(CLng(Clip.Length), info.FileSize)
        ' gone.avi falls to the 404 branch.
        Assert.Throws(Of WebException)(Function() New DownloadInfo(Served & "gone.avi", LinkType.C_RemoteFile))
    End Sub

    <Fact>
    Public Sub DownloadWritesTheFileWithProgressAndDoneAndStopsOnAbort()
        ' Four runs share one target; the comparison after each pair checks the file left by the
        ' full run.
        Dim target As String = Path.GetTempFileName()
        Dim reports As Integer, done As FileDownloader.DownloadDoneEventArgs = Nothing
        ' The ftp server sends no length; the main window downloads with no credentials.
        For Each link In {Served & "dir/clip.avi", Ftp & "clip.avi"}
            ' Aborting first means an aborted partial file must be replaced by the full run that
            ' follows it.
            For Each abort In {True, False}
                reports = 0
                Dim dl As New FileDownloader(link, target, Nothing)
                ' The main window shows the remaining time through TimeSpan.FromSeconds.
                AddHandler dl.OnProgress, Sub(e)
                                              ' FromSeconds throws for NaN or out-of-range values,
                                              ' so an estimate the window couldn't show makes the
                                              ' handler throw here.
                                              TimeSpan.FromSeconds(e.SecsRemaining)
                                              reports += 1
                                              ' Aborting on the first report means exactly one
                                              ' report in an aborted run.
                                              If abort Then e.AbortDownload()
                                          End Sub
                AddHandler dl.OnDownloadDone, Sub(s, e) done = e
                ' Start raises OnDownloadDone before it returns, since done is read on the next
                ' line.
                dl.Start()
                Assert.Equal({abort, Not abort}, {done.DownloadCanceled, done.DownloadSuccessful})
                ' A full run gives 7 reports for both links, with or without a known length.
                Assert.Equal(If(abort, 1, 7), reports)
            Next
            Assert.Equal(Clip, File.ReadAllBytes(target))
        Next
    End Sub

    <Fact>
    Public Sub ADownloadCutShortFails()
        Dim done As FileDownloader.DownloadDoneEventArgs = Nothing, reports As Integer
        Dim dl As New FileDownloader(Served & "cut.avi", Path.GetTempFileName(), Nothing)
        ' Stops it past the blocks that the clip has, where it would read on for ever.
        AddHandler dl.OnProgress, Sub(e)
                                      reports += 1
                                      ' A cut clip must end in an error that is not a cancel, so
                                      ' the run has to fail before the eleventh report; the abort
                                      ' only bounds a run that never ends.
                                      If reports > 10 Then e.AbortDownload()
                                  End Sub
        AddHandler dl.OnDownloadDone, Sub(s, e) done = e
        dl.Start()
        Assert.Equal({False, False, True}, {done.DownloadSuccessful, done.DownloadCanceled, done.DownloadError IsNot Nothing})
    End Sub

    ''' <summary>As the update window downloads: on a thread of its own, its events on the form's thread.</summary>
    <Fact>
    Public Sub AnAsyncDownloadAbortedIsDoneOnceOnTheFormsThread()
        OnUi(Sub()
                 ' ui is the id of the form's thread; done records the thread of each done event.
                 Dim form As New Form, ui As Integer = Threading.Thread.CurrentThread.ManagedThreadId, done As New List(Of Integer)
                 form.Show()
                 Dim dl As New FileDownloader(Served & "dir/clip.avi", Path.GetTempFileName(), Nothing)
                 AddHandler dl.OnProgress, Sub(e) e.AbortDownload()
                 AddHandler dl.OnDownloadDone, Sub(s, e) done.Add(Threading.Thread.CurrentThread.ManagedThreadId)
                 dl.StartAsync(form)
                 ' Pumping lets the done event, posted to the form's thread, actually run.
                 PumpUntil(Function() done.Contains(ui))
                 ' Exactly one entry, on the form's thread: a second done event, or one raised on
                 ' the download's thread, fails.
                 Assert.Equal({ui}, done)
                 form.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub AnAsyncDownloadToALockedFileFailsAndTheProgramRunsOn()
        OnUi(Sub()
                 Dim form As New Form, done As FileDownloader.DownloadDoneEventArgs = Nothing, target As String = Path.GetTempFileName()
                 form.Show()
                 Dim dl As New FileDownloader(Served & "dir/clip.avi", target, Nothing)
                 AddHandler dl.OnDownloadDone, Sub(s, e) done = e
                 ' FileShare.None keeps the downloader from opening the target, and the lock is
                 ' held until the done event has arrived.
                 Using lock As New FileStream(target, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                     dl.StartAsync(form)
                     PumpUntil(Function() done IsNot Nothing)
                 End Using
                 ' Reaching this line and closing the form shows that the failure stayed in the
                 ' done event and did not stop the UI thread.
                 Assert.False(done.DownloadSuccessful)
                 form.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub UrlListTicksFoundLinksAndAddsThemToTheGrid()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 ' A preset with its video bitrate in use, whatever an earlier test left chosen.
                 frm.cmbPresets.SelectedItem = "MPEG-4"
                 Dim found As List(Of String()) = Nothing
                 ' The URL list is shown modally by the toolbar button, so this timer ticks in
                 ' that window's message loop and finds it.
                 Dim ticker As New Windows.Forms.Timer With {.Interval = 50}
                 AddHandler ticker.Tick, Sub()
                                             Dim list = Application.OpenForms.OfType(Of UrlList)().FirstOrDefault(Function(f) f.Visible)
                                             If list Is Nothing Then Return
                                             ' Stopped first, because the DoEvents inside
                                             ' PumpUntil would otherwise fire Tick again and
                                             ' re-enter this handler.
                                             ticker.Stop()
                                             For Each link In {Served & "dir/clip.avi", Served & "clip.mpg", Served & "page.html", Ftp & "clip.avi"}
                                                 list.txtAddBox.Text = link
                                                 list.btnAdd2List.PerformClick()
                                             Next
                                             list.btnVerify.PerformClick()
                                             ' The wait control hides once all the links are
                                             ' verified.
                                             PumpUntil(Function() Not list.WaitCtrl1.Visible)
                                             found = list.Tag
                                             ' Adding to the grid and closing the list ends its
                                             ' modal loop, so the PerformClick on the toolbar
                                             ' button returns.
                                             list.btnAdd2Grid.PerformClick()
                                             list.Close()
                                         End Sub
                 Dim rows = RowsAddedBy(frm, Sub()
                                                 ticker.Start()
                                                 frm.tsBtnDownloadURI.PerformClick()
                                             End Sub)
                 ' The 404 page is dropped, and the ftp clip is also named clip.avi.
                 Assert.Equal({"clip.avi", "clip.mpg", "clip.avi"}, found.Select(Function(f) f(0)))
                 ' The bitrate cell of an added row takes the value shown by the chosen preset.
                 Assert.Equal({Served & "dir/clip.avi", frm.cmbVideoBitrate.Text}, rows(0))
                 Assert.Equal({Served & "dir/clip.avi", Served & "clip.mpg", Ftp & "clip.avi"}, rows.Select(Function(r) r(0)))
             End Sub)
    End Sub

    ''' <summary>An http link by its redirect, and an ftp link, whose server sends no length.</summary>
    <Theory>
    <InlineData(False, "old.avi", "dir/clip.avi", "50000")>
    <InlineData(True, "clip.avi", "clip.avi", "-1")>
    Public Sub TypedLinkIsListedAndAddedLikeALocalClip(ByVal overFtp As Boolean, ByVal typed As String, ByVal found As String, ByVal size As String)
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim list = frm.grpBox1.Controls.OfType(Of MyListView)().Single()
                 Dim root As String = If(overFtp, Ftp, Served), link As String = root & typed
                 frm.cmbSrcPath.Text = link
                 frm.btnRefresh.PerformClick()
                 ' The listing has ended only when an item is present and the path box is enabled
                 ' again.
                 PumpUntil(Function() list.Items.Count > 0 AndAlso frm.cmbSrcPath.Enabled)
                 Dim item = list.Items(0)
                 ' After its redirect, the http link shows the final address and its 50000 bytes;
                 ' the ftp server sends no length, which is shown as -1.
                 Assert.Equal({"clip.avi", root & found, size}, {item.Text, item.SubItems(1).Text, item.SubItems(3).Text})
                 item.Selected = True
                 Dim rows = RowsAddedBy(frm, AddressOf frm.cmdAdd.PerformClick)
                 Assert.Equal(root & found, rows.Single()(0))
                 ' The main window is shared across tests, so its list and path history are put
                 ' back.
                 list.Items.Clear()
                 frm.cmbSrcPath.Items.Remove(link)
             End Sub)
    End Sub

    <Fact>
    Public Sub TypedTextThatIsNoLinkEndsTheWait()
        OnUi(Sub()
                 Dim frm = MainWindow(), told As Boolean
                 ' The text merely contains a link, so it must be refused as a whole.
                 frm.cmbSrcPath.Text = "see " & Served & "dir/clip.avi"
                 ' The error box is modal; WhenShown's timer ticks in its loop and closes it, and
                 ' disposing the timer at the end stops the wait if the box never shows.
                 Using WhenShown(Function(f) f.Text = "Network Error", Sub(f)
                                                                           told = True
                                                                           f.Close()
                                                                       End Sub)
                     frm.btnRefresh.PerformClick()
                     PumpUntil(Function() told AndAlso frm.cmbSrcPath.Enabled)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub YouTubeLinkStaysUnresolvedWithoutTheUnlockCode()
        OnUi(Sub()
                 ' Any request would go to this loopback trap, which never answers.
                 Dim trap As New Sockets.TcpListener(IPAddress.Loopback, 0)
                 trap.Start()
                 ' The default proxy is global, so it is saved here and restored in Finally.
                 Dim proxy = WebRequest.DefaultWebProxy
                 ' A trap that never accepts leaves any connection pending in its backlog, which
                 ' Pending reports.
                 WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(trap.LocalEndpoint, IPEndPoint).Port)
                 Try
                     Dim key = KissData.AddSetting(KissData.eSetting.YouTubeKey)
                     For Each code In {"", "not the code"}
                         key.Value = code
                         Dim info As New DownloadInfo("http://www.youtube.com/watch?v=abc", LinkType.A_YouTube)
                         Assert.True(info.DisplayName = "" AndAlso info.AbsolutePath Is Nothing)
                     Next
                     ' No pending connection means neither code led to a request.
                     Assert.False(trap.Pending())
                 Finally
                     ' Removed so that later tests don't find the key.
                     KissData.DeleteSetting(KissData.eSetting.YouTubeKey)
                     WebRequest.DefaultWebProxy = proxy
                     trap.Stop()
                 End Try
             End Sub)
    End Sub
End Class
