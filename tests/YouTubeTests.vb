Imports System.Net
Imports System.Threading
Imports KissDejaVu.Data
Imports KissDejaVu.YouTube

''' <summary>Sign-in and upload against the stand-in (stubs/YouTubeServer.vb) on a free port.</summary>
Public Class YouTubeTests
    ''' <summary>
    ''' service holds the folder the Stubs.exe server reads its users from and writes uploads to,
    ''' and address holds that server's base URL. Both stay Nothing until the first StandIn call, so
    ''' the server is started once and later calls reuse it.
    ''' </summary>
    Private Shared service, address As String

    ''' <summary>Starts the stand-in once, with the users it knows, and points the settings at it.</summary>
    Private Shared Function StandIn() As String
        If service Is Nothing Then
            service = Path.Combine(Folder, "youtube")
            Directory.CreateDirectory(service)
            ' The file has one address and password per line, separated by a space and ended with
            ' a line feed. The first password contains an ampersand, and the UserManager test
            ' expects that user to verify.
            File.WriteAllText(Path.Combine(service, "users.txt"), "ann@example.com s3cret&x" & vbLf & "cat@example.com pw-cat" & vbLf)
            ' Binding to port 0 lets the operating system pick a free port. The port is read and
            ' the listener stopped so the server process can bind the same number.
            Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            ' This path climbs three folders from the test output to the stubs project's Debug
            ' build, so both projects must be built side by side in Debug.
            Dim stubs As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "bin", "Debug", "Stubs.exe")
            ' The port and the folder are passed as arguments, the folder in quotes so spaces in
            ' it survive. Output is redirected so the next line can read it.
            Dim server = Process.Start(New ProcessStartInfo(stubs, String.Format("youtube {0} ""{1}""", port, service)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            ' ReadLine blocks until the server writes its first line, so no sign-in request goes
            ' out before then.
            server.StandardOutput.ReadLine()
            ' The server is killed both when the process exits and when the domain unloads, so the
            ' child process does not outlive the test host.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() server.Kill()
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() server.Kill()
            ' The first user has the same password the server lists for it. The second address is
            ' not in users.txt, so its sign-in fails, giving msgNG then msgOK in the upload test.
            KissData.AddUser("cat@example.com").Password = "pw-cat"
            KissData.AddUser("dan@example.com").Password = "wrong"
            address = "http://127.0.0.1:" & port
        End If
        ' Set each time, as other tests reload the settings.
        KissDejaVu.My.MySettings.Default("sYouTubeLoginUrl") = address & "/youtube/accounts/ClientLogin"
        ' The {0} is left in the URL as a format placeholder.
        KissDejaVu.My.MySettings.Default("sYouTubeUploadUrl") = address & "/feeds/api/users/{0}/uploads"
        Return service
    End Function

    <Fact>
    Public Sub UserManagerAddsUsersAuthorizesThemAndRemovesOne()
        OnUi(Sub()
                 StandIn()
                 Dim mgr As New UserManager
                 mgr.Show()
                 ' The second pair names an address the server does not list, so it must end up
                 ' unauthorized.
                 For Each pair As String() In {New String() {"ann@example.com", "s3cret&x"}, New String() {"bob@example.com", "wrong"}}
                     mgr.txtUserName.Text = pair(0)
                     mgr.txtPassword.Text = pair(1)
                     mgr.btnAdd2List.PerformClick()
                 Next
                 ' The saved file must not contain the plain password, yet the next check shows
                 ' KissData still returns it intact.
                 Assert.DoesNotContain("s3cret", File.ReadAllText("pData.dto"))
                 Assert.Equal("s3cret&x", KissData.GetUser("ann@example.com").Password)
                 mgr.btnVerify.PerformClick()
                 Dim ann As ListViewItem = mgr.lstUser.Items("ann@example.com"), bob As ListViewItem = mgr.lstUser.Items("bob@example.com")
                 Assert.True(ann.Checked)
                 ' Sub-item 3 reads zero days, hours and minutes right after a successful verify,
                 ' and Not Authorized for the failed one.
                 Assert.Equal("0 day(s) 0 hr(s) 0 min(s)", ann.SubItems(3).Text)
                 Assert.False(bob.Checked)
                 Assert.Equal("Not Authorized", bob.SubItems(3).Text)
                 bob.Selected = True
                 ' Only the selected row is cleared. The check after Close decrypts the saved file
                 ' to confirm the removal was persisted.
                 mgr.cmdClear.PerformClick()
                 Assert.Null(mgr.lstUser.Items("bob@example.com"))
                 mgr.Close()
                 Assert.DoesNotContain("bob@example.com", DeCryptStr(File.ReadAllText("pData.dto")))
             End Sub)
    End Sub

    <Fact>
    Public Sub ClipsQueuedThroughTheUploadFormAreUploadedWithTheirMetadata()
        OnUi(Sub()
                 Dim kept As String = StandIn()
                 Dim frm = MainWindow()
                 Dim grid = frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
                 grid.Rows.Clear()
                 Dim sources = frm.grpBox1.Controls.OfType(Of MyListView)().Single()
                 sources.Items.Clear()
                 For Each name As String In {"clipA", "clipB"}
                     Dim clip As String = Path.Combine(Folder, name & ".avi")
                     ' Each file is 12000 copies of one byte, the character code of the name's
                     ' fifth letter (65 for clipA, 66 for clipB). The files therefore differ, and
                     ' the upload can be matched byte for byte.
                     File.WriteAllBytes(clip, Enumerable.Repeat(CByte(Asc(name(4))), 12000).ToArray())
                     sources.Items.Add(New ListViewItem(New String() {name & ".avi", clip, clip})).Selected = True
                 Next
                 ' The preset and aspect setting are saved here and restored after the run,
                 ' leaving the window as it was.
                 Dim preset As Integer = frm.cmbPresets.SelectedIndex, keepDar As Boolean = frm.chkKeepDAR.Checked
                 frm.cmbPresets.SelectedIndex = Mods.frameJobType.K_YouTubeSD_Up
                 frm.chkKeepDAR.Checked = False
                 Dim statuses As New List(Of String)
                 WhenShown(Function(f) TypeOf f Is frmYouTubeUploder,
                           Sub(f)
                               Dim up = CType(f, frmYouTubeUploder)
                               ' The failing user is checked first, so the statuses read msgNG and
                               ' then msgOK.
                               For Each user As String In {"dan@example.com", "cat@example.com"}
                                   up.cmbUsers.SelectedItem = user
                                   up.btnCheck.PerformClick()
                                   statuses.Add(up.lblStatus.Text)
                               Next
                               ' This click comes before any title is typed. The expected statuses
                               ' show it leaves the grid at 0 rows, with the label still at File:
                               ' 1 of 2.
                               up.btnAddToGrid.PerformClick()
                               statuses.Add(grid.Rows.Count & " " & up.lblFile.Text)
                               ' The second title and description contain an ampersand and angle
                               ' brackets, so the stored entry can be checked for XML escaping.
                               For Each clip As String() In {New String() {"clipA", "first clip", "cartoon cat"}, New String() {"Tom & Jerry", "second <clip>", "more tags"}}
                                   up.txtTitle.Text = clip(0)
                                   up.txtDescription.Text = clip(1)
                                   up.txtTags.Text = clip(2)
                                   up.btnAddToGrid.PerformClick()
                                   statuses.Add(up.lblFile.Text)
                                   ' Raw Feed for the second clip, as choosing it in the form does.
                                   frm.cmbPresets.SelectedIndex = Mods.frameJobType.M_YouTubeRaw_Up
                               Next
                               up.Close()
                           End Sub)
                 frm.cmdAdd.PerformClick()
                 ' The label is empty once both clips have been added.
                 Assert.Equal({Uploader.msgNG, Uploader.msgOK, "0 File: 1 of 2", "File: 2 of 2", ""}, statuses)
                 ' The SD preset row gets a video bitrate of 500. The raw row's Options text
                 ' carries the typed metadata, the category and the chosen user.
                 Assert.Equal("500", grid.Rows(0).Cells("BR(v)").Value)
                 Assert.Contains("uTubeTitle:=Tom & Jerry~±ÇuTubeDescription:=second <clip>~±ÇuTubeCategory:=Film~±ÇuTubeKeywords:=more tags~±ÇuTubeUsername:=cat@example.com~±Ç", grid.Rows(1).Cells("Options").Value.ToString)
                 ' The SD clip's encode belongs to the encode tests; the raw one is uploaded as it is.
                 grid.Rows.RemoveAt(0)
                 frm.cmbOutputPath.Text = Folder
                 Dim links As New List(Of String)
                 ' This collects the link texts listed on the completion form and closes it, so
                 ' the run can finish.
                 WhenShown(Function(f) TypeOf f Is frmAllDone, Sub(f)
                                                                   links.AddRange(CType(f, frmAllDone).lstOutputDir.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                                                   f.Close()
                                                               End Sub)
                 frm.cmdGo.PerformClick()
                 Dim waited As Stopwatch = Stopwatch.StartNew()
                 ' AndAlso binds tighter than OrElse, so the loop waits until Go is enabled with a
                 ' link collected, or a minute has passed.
                 Do Until frm.cmdGo.Enabled AndAlso links.Count > 0 OrElse waited.Elapsed.TotalMinutes > 1
                     Application.DoEvents()
                     Thread.Sleep(20)
                 Loop
                 ' The window is left as it was: preset, no rows, and the stop flag that a run leaves set.
                 grid.Rows.Clear()
                 frm.cmbPresets.SelectedIndex = preset
                 frm.chkKeepDAR.Checked = keepDar
                 ' The private flag is cleared through reflection, since the run leaves it set.
                 GetType(MainFrm).GetField("processStoppedByUser", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, False)
                 ' Single fails unless exactly one link was shown. The id after the watch prefix
                 ' names both the .xml and the .avi files the server kept.
                 Dim id As String = links.Single().Replace("http://www.youtube.com/watch?v=", "")
                 Dim entry As String = File.ReadAllText(Path.Combine(kept, id & ".xml"))
                 Assert.Contains("<media:title type=""plain"">Tom &amp; Jerry</media:title><media:description type=""plain"">second &lt;clip&gt;</media:description>", entry)
                 ' Matching the clipB bytes shows the raw preset uploaded the file unchanged.
                 Assert.Equal(File.ReadAllBytes(Path.Combine(Folder, "clipB.avi")), File.ReadAllBytes(Path.Combine(kept, id & ".avi")))
             End Sub)
    End Sub

    <Fact>
    Public Sub UploadWhoseSignInCannotBeReachedIsMarkedFailed()
        OnUi(Sub()
                 StandIn()
                 KissData.AddUser("eve@example.com").Password = "pw-eve"
                 ' Sign-in is pointed at a port from FreePort, while the upload URL still points
                 ' at the running server.
                 KissDejaVu.My.MySettings.Default("sYouTubeLoginUrl") = "http://127.0.0.1:" & FreePort() & "/youtube/accounts/ClientLogin"
                 Dim frm = MainWindow()
                 Dim clip As String = Path.Combine(Folder, "clipE.avi")
                 ' New Byte(999) makes a 1000-byte file of zeros.
                 File.WriteAllBytes(clip, New Byte(999) {})
                 Dim sources = frm.grpBox1.Controls.OfType(Of MyListView)().Single()
                 sources.Items.Clear()
                 sources.Items.Add(New ListViewItem(New String() {"clipE.avi", clip, clip})).Selected = True
                 Dim preset As Integer = frm.cmbPresets.SelectedIndex
                 frm.cmbPresets.SelectedIndex = Mods.frameJobType.M_YouTubeRaw_Up
                 WhenShown(Function(f) TypeOf f Is frmYouTubeUploder,
                           Sub(f)
                               Dim up = CType(f, frmYouTubeUploder)
                               up.cmbUsers.SelectedItem = "eve@example.com"
                               up.txtDescription.Text = "desc"
                               up.txtTags.Text = "tags"
                               up.btnAddToGrid.PerformClick()
                               up.Close()
                           End Sub)
                 Dim row = Encode(frm, clip, Path.Combine(Folder, "eve"), Sub() frm.cmdAdd.PerformClick())
                 frm.cmbPresets.SelectedIndex = preset
                 ' The failed sign-in leaves msgNG in the row's Comments cell.
                 Assert.Equal(Uploader.msgNG, row.Cells("Comments").Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub TokenYoungerThanADayIsReusedAndAnOlderOneRenewed()
        OnUi(Sub()
                 Dim kept As String = StandIn()
                 Dim user = KissData.GetUser("cat@example.com")
                 user.AuthString = "kept-token"
                 ' A token 23 hours old is under a day, so IsAuthorized keeps it as it is.
                 user.Tick = Now.AddHours(-23).Ticks.ToString
                 Dim up As New Uploader("t", "d", "Film", "k", "x.avi", "cat@example.com", MainWindow())
                 Assert.True(up.IsAuthorized())
                 Assert.Equal("kept-token", up.AuthToken)
                 ' Two days old is past the limit, so a new token is fetched. It must match the
                 ' stored AuthString and appear with the user in the server's tokens.txt.
                 user.Tick = Now.AddDays(-2).Ticks.ToString
                 Assert.True(up.IsAuthorized())
                 Assert.Equal(user.AuthString, up.AuthToken)
                 Assert.Contains(up.AuthToken & " cat@example.com", File.ReadAllText(Path.Combine(kept, "tokens.txt")))
             End Sub)
    End Sub

    <Fact>
    Public Sub CancelledUploadRaisesProcessStoppedByUser()
        OnUi(Sub()
                 Dim kept As String = StandIn()
                 Dim video As String = Path.Combine(Folder, "cancelled.avi")
                 ' New Byte(20000) gives 20001 bytes, enough for the upload to report progress.
                 File.WriteAllBytes(video, New Byte(20000) {})
                 Dim up As New Uploader("Cancelled", "d", "Film", "k", video, "cat@example.com", MainWindow())
                 Assert.True(up.IsAuthorized())
                 Dim cleaned As Boolean
                 ' Cancel runs on the first progress event. Synchronous mode lets the exception
                 ' surface on this thread, and OnCleanup must still fire.
                 AddHandler up.OnProgress, Sub(s, e) up.Cancel()
                 AddHandler up.OnCleanup, Sub(s) cleaned = True
                 Assert.Throws(Of ProcessStoppedByUserException)(Sub() up.StartUpload(Uploader.StartMode.Synchronous))
                 Assert.True(cleaned)
                 ' No kept entry carries the title, so the cancelled upload was never stored.
                 Assert.DoesNotContain(Directory.GetFiles(kept, "*.xml"), Function(f) File.ReadAllText(f).Contains("Cancelled"))
             End Sub)
    End Sub

    <Fact>
    Public Sub FailedAsynchronousUploadEndsWithCleanupAndTheProgramRuns()
        OnUi(Sub()
                 ' The gone.avi file is never created, so the upload has to fail.
                 Dim up As New Uploader("Gone", "d", "Film", "k", Path.Combine(Folder, "gone.avi"), "cat@example.com", MainWindow())
                 Dim cleaned As Boolean
                 AddHandler up.OnCleanup, Sub(s) cleaned = True
                 ' In asynchronous mode the failure must not reach this thread. The loop pumps
                 ' messages for two seconds so the cleanup handler can run.
                 up.StartUpload(Uploader.StartMode.Asynchronous)
                 Dim waited As Stopwatch = Stopwatch.StartNew()
                 Do Until waited.Elapsed.TotalSeconds > 2
                     Application.DoEvents()
                     Thread.Sleep(20)
                 Loop
                 Assert.True(cleaned)
             End Sub)
    End Sub
End Class
