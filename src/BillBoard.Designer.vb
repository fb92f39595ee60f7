<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BillBoard
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The rotation's timers are not in components; a running rotation is stopped here.
            If disposing Then [Stop]()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MessageLabel.Location = New System.Drawing.Point(0, 0)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(153, 96)
        Me.MessageLabel.TabIndex = 0
        AddHandler Me.MessageLabel.Paint, AddressOf MessageLabel_Paint
        '
        'BillBoard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.MessageLabel)
        Me.Name = "BillBoard"
        Me.Size = New System.Drawing.Size(153, 96)
        Me.ResumeLayout(False)

        Me.BackColor = System.Drawing.SystemColors.Control
    End Sub
    Private MessageLabel As System.Windows.Forms.Label

End Class
