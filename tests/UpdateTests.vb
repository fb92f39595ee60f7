''' <summary>Update check against Update.xml in an FTP folder and an installer over HTTP, both on loopback.</summary>
Public Class UpdateTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test starts its own two servers and
    ''' Dispose kills them.
    ''' </summary>
    Private ReadOnly servers As New List(Of Process)
    Private ReadOnly root As String = Path.Combine(Folder, "update")
    Private ReadOnly ftpPort As Integer = FreePort(), httpPort As Integer = FreePort()

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(root, "public_html"))
        ' 30000 bytes of 7, the size the download test checks.
        File.WriteAllBytes(Path.Combine(root, "setup.msi"), Enumerable.Repeat(CByte(7), 30000).ToArray())
        ' Both servers share one root: the ftp server, which needs a login, lists public_html, and
        ' http.server gives /setup.msi from the same folder.
        servers.Add(Serve("pyftpdlib -i 127.0.0.1 -p " & ftpPort & " -u USERNAME -P PASSWORD -d " & root, ftpPort))
        servers.Add(Serve("http.server -b 127.0.0.1 -d " & root & " " & httpPort, httpPort))
        ' The check reads Update.xml from this folder, where Publish writes it.
        KissDejaVu.My.MySettings.Default("sUpdateFtpFolder") = "ftp://127.0.0.1:" & ftpPort & "/public_html"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        servers.ForEach(Sub(p) p.Kill())
    End Sub

    Private Sub Publish(ByVal version As String)
        ' The download address points at the http server, so the installer comes over http and not
        ' over ftp.
        File.WriteAllText(Path.Combine(root, "public_html", "Update.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><Settings>" &
            "<Setting name=""ProductVersion"">" & version & "</Setting><Setting name=""ProductName"">KissDejaVu</Setting>" &
            "<Setting name=""ProductDownloadUri"">http://127.0.0.1:" & httpPort & "/setup.msi</Setting><Setting name=""ProductChangeLog"">Log " & version & "</Setting></Settings>")
    End Sub

    ''' <summary>Answers the next message box with the button of that text, and returns its caption.</summary>
    Private Shared Function Answer(ByVal button As String, ByVal action As Action) As String
        Dim caption As String = Nothing
        Dim limit As Date = Now.AddSeconds(20)
        ' An invisible form whose ShowDialog gives the timer a message loop when the action
        ' returns before any box shows.
        Dim waiter As New Form With {.ShowInTaskbar = False, .Opacity = 0}
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   ' The & is stripped because it marks a mnemonic in button text.
                                   Dim btn = box.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = button)
                                   ' Only the first modal box with that button is answered;
                                   ' caption marks it as done.
                                   If btn IsNot Nothing AndAlso box.Modal AndAlso caption Is Nothing Then
                                       caption = box.Text
                                       btn.PerformClick()
                                       Exit For
                                   End If
                               Next
                               ' The waiter is closed once a box is answered or after 20 seconds,
                               ' and only if it is showing.
                               If (caption IsNot Nothing OrElse Now > limit) AndAlso waiter.Visible Then waiter.Close()
                           End Sub
        t.Start()
        action()
        ' If the action itself showed the box, the timer ran in that box's loop and caption is
        ' already set, so no wait is needed.
        If caption Is Nothing Then waiter.ShowDialog()
        t.Stop()
        Return caption
    End Function

    <Fact>
    Public Sub ANewerVersionIsShownAndItsInstallerDownloadedWhole()
        Publish("2099.0.1.1")
        OnUi(Sub()
                 Dim dlg As New KissDejaVu.UpdateGui
                 dlg.Show()
                 dlg.btnCheck.PerformClick()
                 Assert.Equal("Online Version: 2099.R01.1", dlg.lblOnlineVersion.Text)
                 Assert.Equal("Log 2099.0.1.1", dlg.txtChangeLog.Text)
                 Dim saveAs As String = Path.Combine(Folder, "saved.msi")
                 ' As Save As leaves it once a file name is chosen.
                 GetType(KissDejaVu.UpdateGui).GetField("SaveAs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(dlg, saveAs)
                 dlg.btnDownload.Enabled = True
                 ' After the whole download a box captioned Install asks what to do; No keeps the
                 ' installer from running.
                 Assert.Equal("Install", Answer("No", Sub() dlg.btnDownload.PerformClick()))
                 Assert.Equal(30000, New FileInfo(saveAs).Length)
             End Sub)
    End Sub

    <Fact>
    Public Sub AnUnreachableServerIsToldAndTheWindowStays()
        ' No one listens on a fresh free port, so the connection is refused.
        KissDejaVu.My.MySettings.Default("sUpdateFtpFolder") = "ftp://127.0.0.1:" & FreePort() & "/public_html"
        OnUi(Sub()
                 Dim dlg As New KissDejaVu.UpdateGui
                 dlg.Show()
                 Assert.Equal("Update", Answer("OK", Sub() dlg.btnCheck.PerformClick()))
                 ' After the failure, a new check can be made and Save As stays off.
                 Assert.True(dlg.btnCheck.Enabled AndAlso Not dlg.btnSaveAs.Enabled)
                 dlg.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEqualVersionSaysItIsTheLatest()
        ' The published version equals the running one, so there is nothing to offer.
        Publish(KissDejaVu.AppInfo.version.ToString)
        OnUi(Sub()
                 Dim dlg As New KissDejaVu.UpdateGui
                 dlg.Show()
                 Assert.Equal("Update", Answer("OK", Sub() dlg.btnCheck.PerformClick()))
                 ' The label keeps no version when nothing newer is found.
                 Assert.Equal("Online Version:", dlg.lblOnlineVersion.Text)
                 Assert.False(dlg.btnSaveAs.Enabled)
                 dlg.Close()
             End Sub)
    End Sub
End Class
