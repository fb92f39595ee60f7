''' <summary>
''' Checks how the program starts: the main window, from its default instance, opens with one
''' project whose grid is the one in the output box and with 18 presets written to disk; user
''' settings survive a save and reload that start from a fresh file.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithFirstProjectAndPresets()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Assert.Equal(1, frm.tsmiProjects.DropDownItems.Count)
                 Dim grid = frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
                 ' The project menu item's Tag is the very same grid object.
                 Assert.Same(frm.tsmiProjects.DropDownItems(0).Tag, grid)
                 Assert.True(File.Exists(Path.Combine(Folder, "Presets.kps")))
                 Assert.Equal(18, frm.cmbPresets.Items.Count)
                 Assert.Equal("NTSC Wide", frm.cmbPresets.Items(0))
                 Assert.Equal("Ad scan", frm.cmbPresets.Items(17))
             End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreStoredWholeAndReadBackAfterARestart()
        OnUi(Sub()
                 Dim settings = KissDejaVu.My.MySettings.Default
                 ' Deleting the tests' stored user.config makes Reload start from the default
                 ' values.
                 For Each stored In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
                     If stored.Contains("KissDejaVu.Tests") Then File.Delete(stored)
                 Next
                 settings.Reload()
                 ' The ± must come back unchanged after the save and the reload.
                 settings.OutputMru = "Item0:=/tmp/kept±"
                 settings.Save()
                 settings.Reload()
                 Assert.Equal("Item0:=/tmp/kept±", settings.OutputMru)
                 Assert.Equal("", settings.sDefaultTempPath)
                 Assert.EndsWith("EndMark±", settings.DeleteFileTypes)
                 Assert.True(settings.schkSystemTmp)
             End Sub)
    End Sub
End Class
