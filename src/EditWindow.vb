''' <summary>
''' The small dialog that edits grid cells. MainFrm adds the value boxes and handles cmdOk, which
''' sits directly on the form so that its Parent is this window.
''' </summary>
Public Class EditWindow
    Inherits System.Windows.Forms.Form
    Friend WithEvents cmdOk As Button

    Public Sub New()
        cmdOk = New Button
        With cmdOk
            .Name = "cmdOk"
            .Text = "OK"
            .Size = New Size(75, 23)
            .Location = New Point(62, 40)
        End With
        Me.Controls.Add(cmdOk)
        Me.AcceptButton = cmdOk
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(200, 72)
        Me.Width = 200
    End Sub
End Class
