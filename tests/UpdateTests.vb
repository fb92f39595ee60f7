Imports KissDejaVu.Data

Public Class UpdateTests
    Implements IDisposable
    Private ReadOnly server As Process
    Private ReadOnly root As String = Path.Combine(Folder, "update")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(root, "public_html"))
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 8631 -u USERNAME -P PASSWORD -d " & root) With {.UseShellExecute = False, .RedirectStandardError = True})
        Threading.Thread.Sleep(1500)
        KissDejaVu.My.MySettings.Default("sUpdateFtpFolder") = "ftp://127.0.0.1:8631/public_html"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub

    Private Sub Publish(ByVal version As String)
        File.WriteAllText(Path.Combine(root, "public_html", "Update.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><Settings>" &
            "<Setting name=""ProductVersion"">" & version & "</Setting><Setting name=""ProductChangeLog"">Log " & version & "</Setting></Settings>")
    End Sub

    <Fact>
    Public Sub UpdateXmlIsReadFromTheFtpFolderOfTheSetting()
        Publish("2099.0.1.1")
        Dim online As Version = New KissDejaVu.UpdateGui().GetOnlineVersion()
        Assert.Equal(New Version(2099, 0, 1, 1), online)
    End Sub

    <Fact>
    Public Sub ANewerOnlineVersionIsShownWithItsChangeLog()
        Publish("2099.0.1.1")
        OnUi(Sub()
                 Dim dlg As New KissDejaVu.UpdateGui
                 dlg.Show()
                 dlg.btnCheck.PerformClick()
                 Assert.Equal("Online Version: 2099.R01.1", dlg.lblOnlineVersion.Text)
                 Assert.Equal("Log 2099.0.1.1", dlg.txtChangeLog.Text)
                 Assert.True(dlg.btnSaveAs.Enabled)
                 dlg.Close()
             End Sub)
    End Sub
End Class
