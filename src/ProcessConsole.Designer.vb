<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcessConsole
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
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
        Me.btnCopyToClpBrd = New System.Windows.Forms.Button
        Me.txtConsoleOutput = New System.Windows.Forms.TextBox
        Me.btnHide = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCopyToClpBrd
        '
        Me.btnCopyToClpBrd.Location = New System.Drawing.Point(154, 230)
        Me.btnCopyToClpBrd.Name = "btnCopyToClpBrd"
        Me.btnCopyToClpBrd.Size = New System.Drawing.Size(111, 29)
        Me.btnCopyToClpBrd.TabIndex = 2
        Me.btnCopyToClpBrd.Text = "Copy To Clipboard"
        Me.btnCopyToClpBrd.UseVisualStyleBackColor = True
        '
        'txtConsoleOutput
        '
        Me.txtConsoleOutput.Location = New System.Drawing.Point(14, 12)
        Me.txtConsoleOutput.Multiline = True
        Me.txtConsoleOutput.Name = "txtConsoleOutput"
        Me.txtConsoleOutput.ReadOnly = True
        Me.txtConsoleOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConsoleOutput.Size = New System.Drawing.Size(524, 212)
        Me.txtConsoleOutput.TabIndex = 3
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(287, 230)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(111, 29)
        Me.btnHide.TabIndex = 4
        Me.btnHide.Text = "Hide"
        Me.btnHide.UseVisualStyleBackColor = True
        '
        'frmProcessViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 288)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnHide)
        Me.Controls.Add(Me.txtConsoleOutput)
        Me.Controls.Add(Me.btnCopyToClpBrd)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmProcessViewer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frmProcessViewer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCopyToClpBrd As System.Windows.Forms.Button
    Friend WithEvents txtConsoleOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnHide As System.Windows.Forms.Button
End Class
