Imports KissDejaVu.Data
Imports KissDejaVu.Versioning

Public Class DataTests
    Inherits KissData

    <Fact>
    Public Sub SettingIsKeptEncryptedInPDataAndReadBackByAFreshLoad()
        OnUi(Sub()
                 KissData.AddSetting(eSetting.uTubeDownloadTargetDirectory).Value = "/videos/kept"
                 Dim stored As String = File.ReadAllText(Path.Combine(Folder, "pData.dto"))
                 ' The plain value must not appear anywhere in the file's text.
                 Assert.DoesNotContain("kept", stored)
                 ' With the in-memory document dropped, the value read next cannot come from the
                 ' document that was just written.
                 xDoc = Nothing
                 Assert.Equal("/videos/kept", KissData.GetSetting(eSetting.uTubeDownloadTargetDirectory).Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub UserWithAnApostropheInItsNameIsStoredAndFound()
        OnUi(Sub()
                 KissData.AddUser("o'neil@example.com").Password = "pw-o"
                 Assert.Equal("pw-o", KissData.GetUser("o'neil@example.com").Password)
             End Sub)
    End Sub

    <Fact>
    Public Sub UserThatIsNotStoredIsNotRecognized()
        OnUi(Sub() Assert.Equal(YouTube.Uploader.msgNG, YouTube.Uploader.GetAuthToken("nobody@example.com")(0)))
    End Sub

    <Fact>
    Public Sub VersionTextAndComparison()
        ' Version(2012, 0, 5, 3) shows as year "2012", then "R" with the third part padded to two
        ' digits ("05"), then the fourth part ("3"). The second part does not appear.
        Assert.Equal("2012.R05.3", Info.GetVersionStr(New Version(2012, 0, 5, 3)))
        ' When the first parts are equal, 10 against 9 in the third part decides the comparison,
        ' whatever the fourth parts are (1 and 7).
        Assert.Equal(Info.VersionCompare.A_NewerThan_B, Info.CompareAtoB(New Version(2012, 0, 10, 1), New Version(2012, 0, 9, 7)))
        Assert.Equal(Info.VersionCompare.A_OlderThan_B, Info.CompareAtoB(New Version(2011, 0, 12, 9), New Version(2012, 0, 1, 1)))
        Assert.Equal(Info.VersionCompare.A_SameAs_B, Info.CompareAtoB(New Version(2012, 0, 5, 3), New Version(2012, 0, 5, 3)))
    End Sub
End Class
