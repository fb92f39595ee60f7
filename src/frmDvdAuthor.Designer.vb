<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDvdAuthor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tcBgSetup = New System.Windows.Forms.TabControl()
        Me.tpNTSC43 = New System.Windows.Forms.TabPage()
        Me.grpDvdAuthorWindow = New System.Windows.Forms.GroupBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pbImagePreview = New System.Windows.Forms.PictureBox()
        Me.tpNTSC169 = New System.Windows.Forms.TabPage()
        Me.tpPAL43 = New System.Windows.Forms.TabPage()
        Me.tpPAL169 = New System.Windows.Forms.TabPage()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.grpHorizontal = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.rbRight = New System.Windows.Forms.RadioButton()
        Me.rbCenter = New System.Windows.Forms.RadioButton()
        Me.rbLeft = New System.Windows.Forms.RadioButton()
        Me.grpAppearance = New System.Windows.Forms.GroupBox()
        Me.lblCustomText = New System.Windows.Forms.Label()
        Me.txtCustomInfo = New System.Windows.Forms.TextBox()
        Me.fgColor = New System.Windows.Forms.ComboBox()
        Me.lblfgcolor = New System.Windows.Forms.Label()
        Me.bgColor = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpVertical = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rbBottom = New System.Windows.Forms.RadioButton()
        Me.rbTop = New System.Windows.Forms.RadioButton()
        Me.rbMiddle = New System.Windows.Forms.RadioButton()
        Me.chkApplyAll = New System.Windows.Forms.CheckBox()
        Me.tcBgSetup.SuspendLayout()
        Me.tpNTSC43.SuspendLayout()
        Me.grpDvdAuthorWindow.SuspendLayout()
        CType(Me.pbImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHorizontal.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAppearance.SuspendLayout()
        Me.grpVertical.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcBgSetup
        '
        Me.tcBgSetup.Controls.Add(Me.tpNTSC43)
        Me.tcBgSetup.Controls.Add(Me.tpNTSC169)
        Me.tcBgSetup.Controls.Add(Me.tpPAL43)
        Me.tcBgSetup.Controls.Add(Me.tpPAL169)
        Me.tcBgSetup.Location = New System.Drawing.Point(3, 8)
        Me.tcBgSetup.Name = "tcBgSetup"
        Me.tcBgSetup.SelectedIndex = 0
        Me.tcBgSetup.Size = New System.Drawing.Size(238, 234)
        Me.tcBgSetup.TabIndex = 88
        Me.tcBgSetup.Tag = "1"
        '
        'tpNTSC43
        '
        Me.tpNTSC43.Controls.Add(Me.grpDvdAuthorWindow)
        Me.tpNTSC43.Location = New System.Drawing.Point(4, 22)
        Me.tpNTSC43.Name = "tpNTSC43"
        Me.tpNTSC43.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNTSC43.Size = New System.Drawing.Size(230, 208)
        Me.tpNTSC43.TabIndex = 2
        Me.tpNTSC43.Tag = "0"
        Me.tpNTSC43.Text = "NTSC 4:3"
        Me.tpNTSC43.UseVisualStyleBackColor = True
        '
        'grpDvdAuthorWindow
        '
        Me.grpDvdAuthorWindow.Controls.Add(Me.lblInfo)
        Me.grpDvdAuthorWindow.Controls.Add(Me.pbImagePreview)
        Me.grpDvdAuthorWindow.Location = New System.Drawing.Point(7, 15)
        Me.grpDvdAuthorWindow.Name = "grpDvdAuthorWindow"
        Me.grpDvdAuthorWindow.Size = New System.Drawing.Size(217, 187)
        Me.grpDvdAuthorWindow.TabIndex = 92
        Me.grpDvdAuthorWindow.TabStop = False
        Me.grpDvdAuthorWindow.Text = "Window"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(5, 170)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(206, 12)
        Me.lblInfo.TabIndex = 3
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbImagePreview
        '
        Me.pbImagePreview.BackColor = System.Drawing.SystemColors.Control
        Me.pbImagePreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbImagePreview.Location = New System.Drawing.Point(18, 21)
        Me.pbImagePreview.Name = "pbImagePreview"
        Me.pbImagePreview.Size = New System.Drawing.Size(180, 144)
        Me.pbImagePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbImagePreview.TabIndex = 2
        Me.pbImagePreview.TabStop = False
        '
        'tpNTSC169
        '
        Me.tpNTSC169.Location = New System.Drawing.Point(4, 22)
        Me.tpNTSC169.Name = "tpNTSC169"
        Me.tpNTSC169.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNTSC169.Size = New System.Drawing.Size(230, 208)
        Me.tpNTSC169.TabIndex = 3
        Me.tpNTSC169.Tag = "1"
        Me.tpNTSC169.Text = "NTSC 16:9"
        Me.tpNTSC169.UseVisualStyleBackColor = True
        '
        'tpPAL43
        '
        Me.tpPAL43.Location = New System.Drawing.Point(4, 22)
        Me.tpPAL43.Name = "tpPAL43"
        Me.tpPAL43.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPAL43.Size = New System.Drawing.Size(230, 208)
        Me.tpPAL43.TabIndex = 0
        Me.tpPAL43.Tag = "2"
        Me.tpPAL43.Text = "PAL 4:3"
        Me.tpPAL43.UseVisualStyleBackColor = True
        '
        'tpPAL169
        '
        Me.tpPAL169.Location = New System.Drawing.Point(4, 22)
        Me.tpPAL169.Name = "tpPAL169"
        Me.tpPAL169.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPAL169.Size = New System.Drawing.Size(230, 208)
        Me.tpPAL169.TabIndex = 1
        Me.tpPAL169.Tag = "3"
        Me.tpPAL169.Text = "PAL 16:9"
        Me.tpPAL169.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(234, 248)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 23)
        Me.btnCancel.TabIndex = 102
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDefaults
        '
        Me.btnDefaults.Location = New System.Drawing.Point(321, 248)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(81, 23)
        Me.btnDefaults.TabIndex = 101
        Me.btnDefaults.Text = "Load Default"
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'grpHorizontal
        '
        Me.grpHorizontal.Controls.Add(Me.PictureBox2)
        Me.grpHorizontal.Controls.Add(Me.rbRight)
        Me.grpHorizontal.Controls.Add(Me.rbCenter)
        Me.grpHorizontal.Controls.Add(Me.rbLeft)
        Me.grpHorizontal.Location = New System.Drawing.Point(250, 31)
        Me.grpHorizontal.Name = "grpHorizontal"
        Me.grpHorizontal.Size = New System.Drawing.Size(133, 108)
        Me.grpHorizontal.TabIndex = 99
        Me.grpHorizontal.TabStop = False
        Me.grpHorizontal.Text = "Horizontal Align"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.LftRgtarrow
        Me.PictureBox2.Location = New System.Drawing.Point(79, 45)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(48, 23)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 11
        Me.PictureBox2.TabStop = False
        '
        'rbRight
        '
        Me.rbRight.AutoSize = True
        Me.rbRight.Enabled = False
        Me.rbRight.Location = New System.Drawing.Point(7, 75)
        Me.rbRight.Name = "rbRight"
        Me.rbRight.Size = New System.Drawing.Size(50, 17)
        Me.rbRight.TabIndex = 10
        Me.rbRight.TabStop = True
        Me.rbRight.Text = "Right"
        Me.rbRight.UseVisualStyleBackColor = True
        '
        'rbCenter
        '
        Me.rbCenter.AutoSize = True
        Me.rbCenter.Enabled = False
        Me.rbCenter.Location = New System.Drawing.Point(7, 48)
        Me.rbCenter.Name = "rbCenter"
        Me.rbCenter.Size = New System.Drawing.Size(56, 17)
        Me.rbCenter.TabIndex = 9
        Me.rbCenter.TabStop = True
        Me.rbCenter.Text = "Center"
        Me.rbCenter.UseVisualStyleBackColor = True
        '
        'rbLeft
        '
        Me.rbLeft.AutoSize = True
        Me.rbLeft.Enabled = False
        Me.rbLeft.Location = New System.Drawing.Point(7, 21)
        Me.rbLeft.Name = "rbLeft"
        Me.rbLeft.Size = New System.Drawing.Size(43, 17)
        Me.rbLeft.TabIndex = 7
        Me.rbLeft.TabStop = True
        Me.rbLeft.Text = "Left"
        Me.rbLeft.UseVisualStyleBackColor = True
        '
        'grpAppearance
        '
        Me.grpAppearance.Controls.Add(Me.lblCustomText)
        Me.grpAppearance.Controls.Add(Me.txtCustomInfo)
        Me.grpAppearance.Controls.Add(Me.fgColor)
        Me.grpAppearance.Controls.Add(Me.lblfgcolor)
        Me.grpAppearance.Controls.Add(Me.bgColor)
        Me.grpAppearance.Controls.Add(Me.Label2)
        Me.grpAppearance.Location = New System.Drawing.Point(250, 145)
        Me.grpAppearance.Name = "grpAppearance"
        Me.grpAppearance.Size = New System.Drawing.Size(290, 97)
        Me.grpAppearance.TabIndex = 98
        Me.grpAppearance.TabStop = False
        Me.grpAppearance.Text = "Appearance"
        '
        'lblCustomText
        '
        Me.lblCustomText.AutoSize = True
        Me.lblCustomText.Location = New System.Drawing.Point(6, 69)
        Me.lblCustomText.Name = "lblCustomText"
        Me.lblCustomText.Size = New System.Drawing.Size(66, 13)
        Me.lblCustomText.TabIndex = 83
        Me.lblCustomText.Text = "Custom Text"
        '
        'txtCustomInfo
        '
        Me.txtCustomInfo.Enabled = False
        Me.txtCustomInfo.Location = New System.Drawing.Point(78, 66)
        Me.txtCustomInfo.Name = "txtCustomInfo"
        Me.txtCustomInfo.Size = New System.Drawing.Size(208, 20)
        Me.txtCustomInfo.TabIndex = 82
        '
        'fgColor
        '
        Me.fgColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.fgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fgColor.Enabled = False
        Me.fgColor.FormattingEnabled = True
        Me.fgColor.Location = New System.Drawing.Point(6, 36)
        Me.fgColor.Name = "fgColor"
        Me.fgColor.Size = New System.Drawing.Size(133, 21)
        Me.fgColor.TabIndex = 78
        '
        'lblfgcolor
        '
        Me.lblfgcolor.AutoSize = True
        Me.lblfgcolor.Location = New System.Drawing.Point(3, 20)
        Me.lblfgcolor.Name = "lblfgcolor"
        Me.lblfgcolor.Size = New System.Drawing.Size(31, 13)
        Me.lblfgcolor.TabIndex = 80
        Me.lblfgcolor.Text = "Text:"
        '
        'bgColor
        '
        Me.bgColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.bgColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bgColor.FormattingEnabled = True
        Me.bgColor.Location = New System.Drawing.Point(153, 36)
        Me.bgColor.Name = "bgColor"
        Me.bgColor.Size = New System.Drawing.Size(133, 21)
        Me.bgColor.TabIndex = 79
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Background:"
        '
        'ComboBox2
        '
        Me.ComboBox2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(292, 4)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(107, 21)
        Me.ComboBox2.TabIndex = 83
        Me.ComboBox2.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(405, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Background:"
        Me.Label5.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(147, 248)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 23)
        Me.btnOK.TabIndex = 103
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpVertical
        '
        Me.grpVertical.Controls.Add(Me.PictureBox1)
        Me.grpVertical.Controls.Add(Me.rbBottom)
        Me.grpVertical.Controls.Add(Me.rbTop)
        Me.grpVertical.Controls.Add(Me.rbMiddle)
        Me.grpVertical.Location = New System.Drawing.Point(403, 31)
        Me.grpVertical.Name = "grpVertical"
        Me.grpVertical.Size = New System.Drawing.Size(133, 108)
        Me.grpVertical.TabIndex = 104
        Me.grpVertical.TabStop = False
        Me.grpVertical.Text = "Vertical Align"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.UpDnArrow
        Me.PictureBox1.Location = New System.Drawing.Point(104, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'rbBottom
        '
        Me.rbBottom.AutoSize = True
        Me.rbBottom.Enabled = False
        Me.rbBottom.Location = New System.Drawing.Point(9, 75)
        Me.rbBottom.Name = "rbBottom"
        Me.rbBottom.Size = New System.Drawing.Size(58, 17)
        Me.rbBottom.TabIndex = 15
        Me.rbBottom.TabStop = True
        Me.rbBottom.Text = "Bottom"
        Me.rbBottom.UseVisualStyleBackColor = True
        '
        'rbTop
        '
        Me.rbTop.AutoSize = True
        Me.rbTop.Enabled = False
        Me.rbTop.Location = New System.Drawing.Point(9, 21)
        Me.rbTop.Name = "rbTop"
        Me.rbTop.Size = New System.Drawing.Size(44, 17)
        Me.rbTop.TabIndex = 13
        Me.rbTop.TabStop = True
        Me.rbTop.Text = "Top"
        Me.rbTop.UseVisualStyleBackColor = True
        '
        'rbMiddle
        '
        Me.rbMiddle.AutoSize = True
        Me.rbMiddle.Enabled = False
        Me.rbMiddle.Location = New System.Drawing.Point(9, 48)
        Me.rbMiddle.Name = "rbMiddle"
        Me.rbMiddle.Size = New System.Drawing.Size(56, 17)
        Me.rbMiddle.TabIndex = 14
        Me.rbMiddle.TabStop = True
        Me.rbMiddle.Text = "Middle"
        Me.rbMiddle.UseVisualStyleBackColor = True
        '
        'chkApplyAll
        '
        Me.chkApplyAll.AutoSize = True
        Me.chkApplyAll.Checked = My.MySettings.Default.sApplyToAll
        Me.chkApplyAll.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sApplyToAll", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkApplyAll.Location = New System.Drawing.Point(7, 251)
        Me.chkApplyAll.Name = "chkApplyAll"
        Me.chkApplyAll.Size = New System.Drawing.Size(78, 17)
        Me.chkApplyAll.TabIndex = 105
        Me.chkApplyAll.Text = "Apply to All"
        Me.chkApplyAll.UseVisualStyleBackColor = True
        '
        'frmDvdAuthor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(549, 280)
        Me.Controls.Add(Me.chkApplyAll)
        Me.Controls.Add(Me.grpVertical)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.grpHorizontal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.grpAppearance)
        Me.Controls.Add(Me.tcBgSetup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDvdAuthor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DVD Author Wizard"
        Me.tcBgSetup.ResumeLayout(False)
        Me.tpNTSC43.ResumeLayout(False)
        Me.grpDvdAuthorWindow.ResumeLayout(False)
        Me.grpDvdAuthorWindow.PerformLayout()
        CType(Me.pbImagePreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHorizontal.ResumeLayout(False)
        Me.grpHorizontal.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAppearance.ResumeLayout(False)
        Me.grpAppearance.PerformLayout()
        Me.grpVertical.ResumeLayout(False)
        Me.grpVertical.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tcBgSetup As System.Windows.Forms.TabControl
    Friend WithEvents tpPAL43 As System.Windows.Forms.TabPage
    Friend WithEvents tpPAL169 As System.Windows.Forms.TabPage
    Friend WithEvents tpNTSC43 As System.Windows.Forms.TabPage
    Friend WithEvents tpNTSC169 As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
    Friend WithEvents grpHorizontal As System.Windows.Forms.GroupBox
    Friend WithEvents rbRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbLeft As System.Windows.Forms.RadioButton
    Friend WithEvents grpAppearance As System.Windows.Forms.GroupBox
    Friend WithEvents fgColor As System.Windows.Forms.ComboBox
    Friend WithEvents lblfgcolor As System.Windows.Forms.Label
    Friend WithEvents bgColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpDvdAuthorWindow As System.Windows.Forms.GroupBox
    Friend WithEvents pbImagePreview As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpVertical As System.Windows.Forms.GroupBox
    Friend WithEvents rbBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rbTop As System.Windows.Forms.RadioButton
    Friend WithEvents rbMiddle As System.Windows.Forms.RadioButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblCustomText As System.Windows.Forms.Label
    Friend WithEvents txtCustomInfo As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chkApplyAll As System.Windows.Forms.CheckBox
End Class
