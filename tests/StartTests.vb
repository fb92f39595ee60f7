Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithFirstProjectAndPresets()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Assert.Equal(1, frm.tsmiProjects.DropDownItems.Count)
                 Dim grid = frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
                 Assert.Same(frm.tsmiProjects.DropDownItems(0).Tag, grid)
                 Assert.True(File.Exists(Path.Combine(Folder, "Presets.kps")))
                 Assert.Equal(18, frm.cmbPresets.Items.Count)
                 Assert.Equal("NTSC Wide", frm.cmbPresets.Items(0))
                 Assert.Equal("Ad scan", frm.cmbPresets.Items(17))
             End Sub)
    End Sub
End Class
