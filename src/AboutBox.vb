''' <summary>
''' Shows the program's name, version, copyright and description from My.Application.Info.
''' </summary>
Public Class AboutBox
    Inherits System.Windows.Forms.Form
    Private WithEvents cmdOk As Button

    Public Sub New()
        Dim lbl As New Label
        With My.Application.Info
            Me.Text = "About " & .ProductName
            lbl.Text = .ProductName & vbCrLf & "Version " & .Version.ToString & vbCrLf & .Copyright & vbCrLf & vbCrLf & .Description
        End With
        lbl.Location = New Point(12, 12)
        lbl.Size = New Size(296, 110)
        cmdOk = New Button
        With cmdOk
            .Name = "cmdOk"
            .Text = "OK"
            ' Setting DialogResult lets the button close the form when it is shown as a dialog,
            ' with no Click handler needed.
            .DialogResult = DialogResult.OK
            .Location = New Point(233, 130)
        End With
        Me.Controls.Add(lbl)
        Me.Controls.Add(cmdOk)
        ' Pressing Enter clicks OK.
        Me.AcceptButton = cmdOk
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        ' CenterParent takes effect when the box is shown with an owner.
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(320, 165)
    End Sub
End Class
