''' <summary>
''' Asks for a new device folder name. The caller validates txtNewWpdFolder and closes the box
''' from cmdOk, which sits directly on the form.
''' </summary>
Public Class MyInputBox
    Inherits System.Windows.Forms.Form
    Friend WithEvents txtNewWpdFolder As TextBox
    Friend WithEvents cmdOk As Button

    Public Sub New()
        txtNewWpdFolder = New TextBox
        With txtNewWpdFolder
            .Name = "txtNewWpdFolder"
            .Location = New Point(12, 12)
            .Size = New Size(196, 20)
        End With
        cmdOk = New Button
        With cmdOk
            .Name = "cmdOk"
            .Text = "OK"
            .Size = New Size(75, 23)
            .Location = New Point(72, 42)
        End With
        Me.Controls.Add(txtNewWpdFolder)
        Me.Controls.Add(cmdOk)
        Me.AcceptButton = cmdOk
        Me.Text = "New Folder"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ClientSize = New Size(220, 77)
    End Sub

    ''' <summary>
    ''' Mono validates every child again when the box closes; as on Windows, only the name box while
    ''' it has the focus (closed with Enter), since it was validated when the focus left it.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return ActiveControl IsNot txtNewWpdFolder OrElse MyBase.ValidateChildren()
    End Function
End Class
