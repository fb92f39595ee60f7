<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
 Partial Class UrlList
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
        Me.txtAddBox = New System.Windows.Forms.TextBox()
        Me.btnClipText = New System.Windows.Forms.Button()
        Me.btnAdd2List = New System.Windows.Forms.Button()
        Me.chkLstURLs = New System.Windows.Forms.CheckedListBox()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.btnAdd2Grid = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.WaitCtrl1 = New KissDejaVu.WaitCtrl()
        Me.SuspendLayout()
        '
        'txtAddBox
        '
        Me.txtAddBox.Location = New System.Drawing.Point(12, 26)
        Me.txtAddBox.Name = "txtAddBox"
        Me.txtAddBox.Size = New System.Drawing.Size(268, 20)
        Me.txtAddBox.TabIndex = 1
        '
        'btnClipText
        '
        Me.btnClipText.Location = New System.Drawing.Point(286, 56)
        Me.btnClipText.Name = "btnClipText"
        Me.btnClipText.Size = New System.Drawing.Size(91, 23)
        Me.btnClipText.TabIndex = 2
        Me.btnClipText.Text = "Clipboard Text"
        Me.btnClipText.UseVisualStyleBackColor = True
        '
        'btnAdd2List
        '
        Me.btnAdd2List.Location = New System.Drawing.Point(286, 25)
        Me.btnAdd2List.Name = "btnAdd2List"
        Me.btnAdd2List.Size = New System.Drawing.Size(91, 23)
        Me.btnAdd2List.TabIndex = 3
        Me.btnAdd2List.Text = "Add "
        Me.btnAdd2List.UseVisualStyleBackColor = True
        '
        'chkLstURLs
        '
        Me.chkLstURLs.CheckOnClick = True
        Me.chkLstURLs.ColumnWidth = 3
        Me.chkLstURLs.FormattingEnabled = True
        Me.chkLstURLs.HorizontalScrollbar = True
        Me.chkLstURLs.Location = New System.Drawing.Point(12, 56)
        Me.chkLstURLs.Name = "chkLstURLs"
        Me.chkLstURLs.Size = New System.Drawing.Size(268, 214)
        Me.chkLstURLs.TabIndex = 4
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(286, 152)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(91, 23)
        Me.btnVerify.TabIndex = 5
        Me.btnVerify.Text = "Verify "
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'btnAdd2Grid
        '
        Me.btnAdd2Grid.Location = New System.Drawing.Point(286, 189)
        Me.btnAdd2Grid.Name = "btnAdd2Grid"
        Me.btnAdd2Grid.Size = New System.Drawing.Size(91, 23)
        Me.btnAdd2Grid.TabIndex = 6
        Me.btnAdd2Grid.Text = "Add to Grid"
        Me.btnAdd2Grid.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(286, 279)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(91, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "URL:"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(286, 115)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(91, 23)
        Me.cmdClear.TabIndex = 11
        Me.cmdClear.Text = "Clear List"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'WaitCtrl1
        '
        Me.WaitCtrl1.BackColor = System.Drawing.Color.Transparent
        Me.WaitCtrl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.WaitCtrl1.Location = New System.Drawing.Point(12, 279)
        Me.WaitCtrl1.Name = "WaitCtrl1"
        Me.WaitCtrl1.Size = New System.Drawing.Size(268, 27)
        Me.WaitCtrl1.TabIndex = 10
        Me.WaitCtrl1.Visible = False
        '
        'UrlList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 314)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.WaitCtrl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAdd2Grid)
        Me.Controls.Add(Me.btnVerify)
        Me.Controls.Add(Me.chkLstURLs)
        Me.Controls.Add(Me.btnAdd2List)
        Me.Controls.Add(Me.btnClipText)
        Me.Controls.Add(Me.txtAddBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UrlList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Add Item To List"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAddBox As System.Windows.Forms.TextBox
    Friend WithEvents btnClipText As System.Windows.Forms.Button
    Friend WithEvents btnAdd2List As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents btnAdd2Grid As System.Windows.Forms.Button
    Private WithEvents chkLstURLs As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WaitCtrl1 As KissDejaVu.WaitCtrl
    Friend WithEvents cmdClear As System.Windows.Forms.Button
End Class
