Imports System.Reflection

Public Class DvdAuthorTests
    Private Shared Sub Mouse(ByVal pb As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouse" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pb, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub DesignerAlignsAndDragsCaptionsAndOkStoresTheLayout()
        OnUi(Sub()
                 Dim settings = KissDejaVu.My.MySettings.Default
                 Dim saved = settings.TabSettings0
                 Dim frm As New KissDejaVu.frmDvdAuthor()
                 Try
                     frm.Show()
                     Dim pb = frm.pbImagePreview
                     Mouse(pb, "Down", 90, 20)
                     Mouse(pb, "Up", 90, 20)
                     frm.rbLeft.Checked = True
                     ' The NTSC 4:3 safe frame starts at x 17 in the quarter-size preview; the
                     ' selected caption's red border now sits just inside it.
                     Dim img = CType(pb.Image, Bitmap)
                     Assert.Equal(Color.Red.ToArgb, img.GetPixel(18, 20).ToArgb)
                     Mouse(pb, "Down", 90, 59)
                     Mouse(pb, "Move", 100, 64)
                     Mouse(pb, "Up", 100, 64)
                     frm.btnOK.PerformClick()
                     Assert.Contains("txtMovieLocX:=Left±txtMovieLocY:=Top±", settings.TabSettings0)
                     Assert.Matches("txtPlayLocX:=\d+±txtPlayLocY:=\d+±", settings.TabSettings0)
                 Finally
                     frm.Dispose()
                     settings.TabSettings0 = saved
                 End Try
             End Sub)
    End Sub
End Class
