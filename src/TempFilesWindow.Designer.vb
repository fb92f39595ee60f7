<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TempFilesWindow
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
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.grpLocation = New System.Windows.Forms.GroupBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.txtTempPath = New System.Windows.Forms.TextBox
        Me.rbUserDefinedTemp = New System.Windows.Forms.RadioButton
        Me.rbSystemTemp = New System.Windows.Forms.RadioButton
        Me.btnViewTemp = New System.Windows.Forms.Button
        Me.lblTmpSize = New System.Windows.Forms.Label
        Me.grpLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(382, 39)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(56, 21)
        Me.btnClear.TabIndex = 1
        Me.btnClear.Text = "&Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(382, 66)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(56, 21)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'grpLocation
        '
        Me.grpLocation.BackColor = System.Drawing.SystemColors.Control
        Me.grpLocation.Controls.Add(Me.cmdBrowse)
        Me.grpLocation.Controls.Add(Me.txtTempPath)
        Me.grpLocation.Controls.Add(Me.rbUserDefinedTemp)
        Me.grpLocation.Controls.Add(Me.rbSystemTemp)
        Me.grpLocation.Location = New System.Drawing.Point(12, 12)
        Me.grpLocation.Name = "grpLocation"
        Me.grpLocation.Size = New System.Drawing.Size(364, 106)
        Me.grpLocation.TabIndex = 7
        Me.grpLocation.TabStop = False
        Me.grpLocation.Text = "Location"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.Location = New System.Drawing.Point(333, 67)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(25, 20)
        Me.cmdBrowse.TabIndex = 0
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'txtTempPath
        '
        Me.txtTempPath.Location = New System.Drawing.Point(22, 67)
        Me.txtTempPath.Name = "txtTempPath"
        Me.txtTempPath.ReadOnly = True
        Me.txtTempPath.Size = New System.Drawing.Size(305, 20)
        Me.txtTempPath.TabIndex = 1
        '
        'rbUserDefinedTemp
        '
        Me.rbUserDefinedTemp.AutoSize = True
        Me.rbUserDefinedTemp.Location = New System.Drawing.Point(22, 44)
        Me.rbUserDefinedTemp.Name = "rbUserDefinedTemp"
        Me.rbUserDefinedTemp.Size = New System.Drawing.Size(51, 17)
        Me.rbUserDefinedTemp.TabIndex = 2
        Me.rbUserDefinedTemp.Text = "Other"
        Me.rbUserDefinedTemp.UseVisualStyleBackColor = True
        '
        'rbSystemTemp
        '
        Me.rbSystemTemp.AutoSize = True
        Me.rbSystemTemp.Checked = True
        Me.rbSystemTemp.Location = New System.Drawing.Point(22, 21)
        Me.rbSystemTemp.Name = "rbSystemTemp"
        Me.rbSystemTemp.Size = New System.Drawing.Size(92, 17)
        Me.rbSystemTemp.TabIndex = 3
        Me.rbSystemTemp.TabStop = True
        Me.rbSystemTemp.Text = "System defaut"
        Me.rbSystemTemp.UseVisualStyleBackColor = True
        '
        'btnViewTemp
        '
        Me.btnViewTemp.Location = New System.Drawing.Point(382, 12)
        Me.btnViewTemp.Name = "btnViewTemp"
        Me.btnViewTemp.Size = New System.Drawing.Size(56, 21)
        Me.btnViewTemp.TabIndex = 2
        Me.btnViewTemp.Text = "&View "
        Me.btnViewTemp.UseVisualStyleBackColor = True
        '
        'lblTmpSize
        '
        Me.lblTmpSize.Location = New System.Drawing.Point(391, 100)
        Me.lblTmpSize.Name = "lblTmpSize"
        Me.lblTmpSize.Size = New System.Drawing.Size(39, 13)
        Me.lblTmpSize.TabIndex = 0
        '
        'TempFilesWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 135)
        Me.Controls.Add(Me.lblTmpSize)
        Me.Controls.Add(Me.btnViewTemp)
        Me.Controls.Add(Me.grpLocation)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnClear)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TempFilesWindow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Select temp directory"
        Me.grpLocation.ResumeLayout(False)
        Me.grpLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents grpLocation As System.Windows.Forms.GroupBox
    Friend WithEvents txtTempPath As System.Windows.Forms.TextBox
    Friend WithEvents rbUserDefinedTemp As System.Windows.Forms.RadioButton
    Friend WithEvents rbSystemTemp As System.Windows.Forms.RadioButton
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents btnViewTemp As System.Windows.Forms.Button
    Friend WithEvents lblTmpSize As System.Windows.Forms.Label

End Class
