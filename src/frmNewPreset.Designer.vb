<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewPreset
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
        Me.btnSavePreset = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cmbVideoFormat = New System.Windows.Forms.ComboBox
        Me.cmbvideoCodec = New System.Windows.Forms.ComboBox
        Me.grpSettings = New System.Windows.Forms.GroupBox
        Me.txtCustomFormat = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkTwoPass = New System.Windows.Forms.Label
        Me.chkHighQuality = New System.Windows.Forms.Label
        Me.txtFrameRate = New System.Windows.Forms.Label
        Me.txtPresetName = New System.Windows.Forms.TextBox
        Me.txtCustHeight = New System.Windows.Forms.Label
        Me.cmbVideoBitrate = New System.Windows.Forms.Label
        Me.txtCustWidth = New System.Windows.Forms.Label
        Me.cmbSamplingFreq = New System.Windows.Forms.Label
        Me.cmbCHs = New System.Windows.Forms.Label
        Me.cmbAudioBitrate = New System.Windows.Forms.Label
        Me.cmbAudioCodec = New System.Windows.Forms.Label
        Me.cmbResolution = New System.Windows.Forms.Label
        Me.grpWpdSetup = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblBrowser = New System.Windows.Forms.Label
        Me.btnNewMtpFolder = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnMscPath = New System.Windows.Forms.Button
        Me.btnMtpSetup = New System.Windows.Forms.Button
        Me.btnDeviceInfo = New System.Windows.Forms.Button
        Me.cmbDevDir = New System.Windows.Forms.ComboBox
        Me.txtMscPath = New System.Windows.Forms.TextBox
        Me.rbMtp = New System.Windows.Forms.RadioButton
        Me.cmbDeviceList = New System.Windows.Forms.ComboBox
        Me.rbMsc = New System.Windows.Forms.RadioButton
        Me.chkSendToWpd = New System.Windows.Forms.CheckBox
        Me.grpSettings.SuspendLayout()
        Me.grpWpdSetup.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSavePreset
        '
        Me.btnSavePreset.Location = New System.Drawing.Point(387, 256)
        Me.btnSavePreset.Name = "btnSavePreset"
        Me.btnSavePreset.Size = New System.Drawing.Size(99, 28)
        Me.btnSavePreset.TabIndex = 2
        Me.btnSavePreset.Text = "Save"
        Me.btnSavePreset.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(492, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 28)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmbVideoFormat
        '
        Me.cmbVideoFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVideoFormat.FormattingEnabled = True
        Me.cmbVideoFormat.Location = New System.Drawing.Point(12, 215)
        Me.cmbVideoFormat.Name = "cmbVideoFormat"
        Me.cmbVideoFormat.Size = New System.Drawing.Size(120, 21)
        Me.cmbVideoFormat.TabIndex = 1
        '
        'cmbvideoCodec
        '
        Me.cmbvideoCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbvideoCodec.FormattingEnabled = True
        Me.cmbvideoCodec.Location = New System.Drawing.Point(152, 215)
        Me.cmbvideoCodec.Name = "cmbvideoCodec"
        Me.cmbvideoCodec.Size = New System.Drawing.Size(120, 21)
        Me.cmbvideoCodec.TabIndex = 11
        '
        'grpSettings
        '
        Me.grpSettings.BackColor = System.Drawing.Color.Transparent
        Me.grpSettings.Controls.Add(Me.txtCustomFormat)
        Me.grpSettings.Controls.Add(Me.Label6)
        Me.grpSettings.Controls.Add(Me.Label5)
        Me.grpSettings.Controls.Add(Me.Label4)
        Me.grpSettings.Controls.Add(Me.Label3)
        Me.grpSettings.Controls.Add(Me.Label2)
        Me.grpSettings.Controls.Add(Me.Label1)
        Me.grpSettings.Controls.Add(Me.chkTwoPass)
        Me.grpSettings.Controls.Add(Me.chkHighQuality)
        Me.grpSettings.Controls.Add(Me.txtFrameRate)
        Me.grpSettings.Controls.Add(Me.txtPresetName)
        Me.grpSettings.Controls.Add(Me.txtCustHeight)
        Me.grpSettings.Controls.Add(Me.cmbvideoCodec)
        Me.grpSettings.Controls.Add(Me.cmbVideoBitrate)
        Me.grpSettings.Controls.Add(Me.cmbVideoFormat)
        Me.grpSettings.Controls.Add(Me.txtCustWidth)
        Me.grpSettings.Controls.Add(Me.cmbSamplingFreq)
        Me.grpSettings.Controls.Add(Me.cmbCHs)
        Me.grpSettings.Controls.Add(Me.cmbAudioBitrate)
        Me.grpSettings.Controls.Add(Me.cmbAudioCodec)
        Me.grpSettings.Location = New System.Drawing.Point(12, 18)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(298, 272)
        Me.grpSettings.TabIndex = 0
        Me.grpSettings.TabStop = False
        Me.grpSettings.Text = "Settings:"
        '
        'txtCustomFormat
        '
        Me.txtCustomFormat.Enabled = False
        Me.txtCustomFormat.Location = New System.Drawing.Point(12, 244)
        Me.txtCustomFormat.Name = "txtCustomFormat"
        Me.txtCustomFormat.Size = New System.Drawing.Size(78, 20)
        Me.txtCustomFormat.TabIndex = 12
        Me.txtCustomFormat.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(149, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Codec:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 199)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Fornat:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Preset Name:"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(12, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(275, 2)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(12, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(275, 2)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(141, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(2, 100)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        '
        'chkTwoPass
        '
        Me.chkTwoPass.AutoSize = True
        Me.chkTwoPass.Location = New System.Drawing.Point(33, 171)
        Me.chkTwoPass.Name = "chkTwoPass"
        Me.chkTwoPass.Size = New System.Drawing.Size(42, 13)
        Me.chkTwoPass.TabIndex = 22
        Me.chkTwoPass.Text = "2-Pass:"
        '
        'chkHighQuality
        '
        Me.chkHighQuality.AutoSize = True
        Me.chkHighQuality.Location = New System.Drawing.Point(8, 149)
        Me.chkHighQuality.Name = "chkHighQuality"
        Me.chkHighQuality.Size = New System.Drawing.Size(67, 13)
        Me.chkHighQuality.TabIndex = 21
        Me.chkHighQuality.Text = "High Quality:"
        '
        'txtFrameRate
        '
        Me.txtFrameRate.AutoSize = True
        Me.txtFrameRate.Location = New System.Drawing.Point(10, 127)
        Me.txtFrameRate.Name = "txtFrameRate"
        Me.txtFrameRate.Size = New System.Drawing.Size(65, 13)
        Me.txtFrameRate.TabIndex = 20
        Me.txtFrameRate.Text = "Frame Rate:"
        '
        'txtPresetName
        '
        Me.txtPresetName.Location = New System.Drawing.Point(83, 27)
        Me.txtPresetName.Name = "txtPresetName"
        Me.txtPresetName.Size = New System.Drawing.Size(159, 20)
        Me.txtPresetName.TabIndex = 0
        '
        'txtCustHeight
        '
        Me.txtCustHeight.AutoSize = True
        Me.txtCustHeight.Location = New System.Drawing.Point(4, 83)
        Me.txtCustHeight.Name = "txtCustHeight"
        Me.txtCustHeight.Size = New System.Drawing.Size(71, 13)
        Me.txtCustHeight.TabIndex = 18
        Me.txtCustHeight.Text = "Video Height:"
        '
        'cmbVideoBitrate
        '
        Me.cmbVideoBitrate.AutoSize = True
        Me.cmbVideoBitrate.Location = New System.Drawing.Point(5, 105)
        Me.cmbVideoBitrate.Name = "cmbVideoBitrate"
        Me.cmbVideoBitrate.Size = New System.Drawing.Size(70, 13)
        Me.cmbVideoBitrate.TabIndex = 17
        Me.cmbVideoBitrate.Text = "Video Bitrate:"
        '
        'txtCustWidth
        '
        Me.txtCustWidth.AutoSize = True
        Me.txtCustWidth.Location = New System.Drawing.Point(7, 61)
        Me.txtCustWidth.Name = "txtCustWidth"
        Me.txtCustWidth.Size = New System.Drawing.Size(68, 13)
        Me.txtCustWidth.TabIndex = 15
        Me.txtCustWidth.Text = "Video Width:"
        '
        'cmbSamplingFreq
        '
        Me.cmbSamplingFreq.AutoSize = True
        Me.cmbSamplingFreq.Location = New System.Drawing.Point(149, 127)
        Me.cmbSamplingFreq.Name = "cmbSamplingFreq"
        Me.cmbSamplingFreq.Size = New System.Drawing.Size(77, 13)
        Me.cmbSamplingFreq.TabIndex = 14
        Me.cmbSamplingFreq.Text = "Sampling Freq:"
        '
        'cmbCHs
        '
        Me.cmbCHs.AutoSize = True
        Me.cmbCHs.Location = New System.Drawing.Point(172, 105)
        Me.cmbCHs.Name = "cmbCHs"
        Me.cmbCHs.Size = New System.Drawing.Size(54, 13)
        Me.cmbCHs.TabIndex = 13
        Me.cmbCHs.Text = "Channels:"
        '
        'cmbAudioBitrate
        '
        Me.cmbAudioBitrate.AutoSize = True
        Me.cmbAudioBitrate.Location = New System.Drawing.Point(156, 83)
        Me.cmbAudioBitrate.Name = "cmbAudioBitrate"
        Me.cmbAudioBitrate.Size = New System.Drawing.Size(70, 13)
        Me.cmbAudioBitrate.TabIndex = 12
        Me.cmbAudioBitrate.Text = "Audio Bitrate:"
        '
        'cmbAudioCodec
        '
        Me.cmbAudioCodec.AutoSize = True
        Me.cmbAudioCodec.Location = New System.Drawing.Point(155, 61)
        Me.cmbAudioCodec.Name = "cmbAudioCodec"
        Me.cmbAudioCodec.Size = New System.Drawing.Size(71, 13)
        Me.cmbAudioCodec.TabIndex = 11
        Me.cmbAudioCodec.Text = "Audio Codec:"
        '
        'cmbResolution
        '
        Me.cmbResolution.AutoSize = True
        Me.cmbResolution.Location = New System.Drawing.Point(279, 2)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(77, 13)
        Me.cmbResolution.TabIndex = 16
        Me.cmbResolution.Text = "cmbResolution"
        Me.cmbResolution.Visible = False
        '
        'grpWpdSetup
        '
        Me.grpWpdSetup.BackColor = System.Drawing.Color.Transparent
        Me.grpWpdSetup.Controls.Add(Me.Label11)
        Me.grpWpdSetup.Controls.Add(Me.lblBrowser)
        Me.grpWpdSetup.Controls.Add(Me.btnNewMtpFolder)
        Me.grpWpdSetup.Controls.Add(Me.Label7)
        Me.grpWpdSetup.Controls.Add(Me.btnMscPath)
        Me.grpWpdSetup.Controls.Add(Me.btnMtpSetup)
        Me.grpWpdSetup.Controls.Add(Me.btnDeviceInfo)
        Me.grpWpdSetup.Controls.Add(Me.cmbDevDir)
        Me.grpWpdSetup.Controls.Add(Me.txtMscPath)
        Me.grpWpdSetup.Controls.Add(Me.rbMtp)
        Me.grpWpdSetup.Controls.Add(Me.cmbDeviceList)
        Me.grpWpdSetup.Controls.Add(Me.rbMsc)
        Me.grpWpdSetup.Enabled = False
        Me.grpWpdSetup.Location = New System.Drawing.Point(316, 18)
        Me.grpWpdSetup.Name = "grpWpdSetup"
        Me.grpWpdSetup.Size = New System.Drawing.Size(345, 206)
        Me.grpWpdSetup.TabIndex = 1
        Me.grpWpdSetup.TabStop = False
        Me.grpWpdSetup.Text = "Windows Portable Devices"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Send To:"
        '
        'lblBrowser
        '
        Me.lblBrowser.Location = New System.Drawing.Point(71, 24)
        Me.lblBrowser.Name = "lblBrowser"
        Me.lblBrowser.Size = New System.Drawing.Size(232, 14)
        Me.lblBrowser.TabIndex = 31
        Me.lblBrowser.Text = "**Read only.  Use file browser button**"
        Me.lblBrowser.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnNewMtpFolder
        '
        Me.btnNewMtpFolder.Enabled = False
        Me.btnNewMtpFolder.Location = New System.Drawing.Point(127, 172)
        Me.btnNewMtpFolder.Name = "btnNewMtpFolder"
        Me.btnNewMtpFolder.Size = New System.Drawing.Size(90, 25)
        Me.btnNewMtpFolder.TabIndex = 30
        Me.btnNewMtpFolder.Text = "New Folder"
        Me.btnNewMtpFolder.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(24, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label7.Size = New System.Drawing.Size(301, 2)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Label7"
        '
        'btnMscPath
        '
        Me.btnMscPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMscPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMscPath.Location = New System.Drawing.Point(309, 40)
        Me.btnMscPath.Name = "btnMscPath"
        Me.btnMscPath.Size = New System.Drawing.Size(25, 20)
        Me.btnMscPath.TabIndex = 1
        Me.btnMscPath.Text = "..."
        Me.btnMscPath.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMscPath.UseVisualStyleBackColor = True
        '
        'btnMtpSetup
        '
        Me.btnMtpSetup.Location = New System.Drawing.Point(127, 142)
        Me.btnMtpSetup.Name = "btnMtpSetup"
        Me.btnMtpSetup.Size = New System.Drawing.Size(90, 25)
        Me.btnMtpSetup.TabIndex = 5
        Me.btnMtpSetup.Text = "Detect Device"
        Me.btnMtpSetup.UseVisualStyleBackColor = True
        '
        'btnDeviceInfo
        '
        Me.btnDeviceInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDeviceInfo.Font = New System.Drawing.Font("Rockwell Extra Bold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeviceInfo.Location = New System.Drawing.Point(259, 82)
        Me.btnDeviceInfo.Name = "btnDeviceInfo"
        Me.btnDeviceInfo.Size = New System.Drawing.Size(25, 20)
        Me.btnDeviceInfo.TabIndex = 3
        Me.btnDeviceInfo.Text = "i"
        Me.btnDeviceInfo.UseVisualStyleBackColor = True
        '
        'cmbDevDir
        '
        Me.cmbDevDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDevDir.FormattingEnabled = True
        Me.cmbDevDir.Location = New System.Drawing.Point(71, 114)
        Me.cmbDevDir.Name = "cmbDevDir"
        Me.cmbDevDir.Size = New System.Drawing.Size(182, 21)
        Me.cmbDevDir.TabIndex = 4
        '
        'txtMscPath
        '
        Me.txtMscPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtMscPath.Location = New System.Drawing.Point(71, 40)
        Me.txtMscPath.Name = "txtMscPath"
        Me.txtMscPath.ReadOnly = True
        Me.txtMscPath.Size = New System.Drawing.Size(232, 20)
        Me.txtMscPath.TabIndex = 0
        '
        'rbMtp
        '
        Me.rbMtp.AutoSize = True
        Me.rbMtp.Location = New System.Drawing.Point(14, 82)
        Me.rbMtp.Name = "rbMtp"
        Me.rbMtp.Size = New System.Drawing.Size(48, 17)
        Me.rbMtp.TabIndex = 1
        Me.rbMtp.Text = "MTP"
        Me.rbMtp.UseVisualStyleBackColor = True
        '
        'cmbDeviceList
        '
        Me.cmbDeviceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeviceList.FormattingEnabled = True
        Me.cmbDeviceList.Location = New System.Drawing.Point(71, 82)
        Me.cmbDeviceList.Name = "cmbDeviceList"
        Me.cmbDeviceList.Size = New System.Drawing.Size(182, 21)
        Me.cmbDeviceList.TabIndex = 2
        '
        'rbMsc
        '
        Me.rbMsc.AutoSize = True
        Me.rbMsc.Checked = True
        Me.rbMsc.Location = New System.Drawing.Point(14, 41)
        Me.rbMsc.Name = "rbMsc"
        Me.rbMsc.Size = New System.Drawing.Size(51, 17)
        Me.rbMsc.TabIndex = 0
        Me.rbMsc.TabStop = True
        Me.rbMsc.Text = "MSC "
        Me.rbMsc.UseVisualStyleBackColor = True
        '
        'chkSendToWpd
        '
        Me.chkSendToWpd.AutoSize = True
        Me.chkSendToWpd.BackColor = System.Drawing.Color.Transparent
        Me.chkSendToWpd.Location = New System.Drawing.Point(330, 230)
        Me.chkSendToWpd.Name = "chkSendToWpd"
        Me.chkSendToWpd.Size = New System.Drawing.Size(142, 17)
        Me.chkSendToWpd.TabIndex = 15
        Me.chkSendToWpd.Text = "Save to Portable Device"
        Me.chkSendToWpd.UseVisualStyleBackColor = False
        '
        'frmNewPreset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 303)
        Me.Controls.Add(Me.chkSendToWpd)
        Me.Controls.Add(Me.grpWpdSetup)
        Me.Controls.Add(Me.grpSettings)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSavePreset)
        Me.Controls.Add(Me.cmbResolution)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewPreset"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Preset"
        Me.grpSettings.ResumeLayout(False)
        Me.grpSettings.PerformLayout()
        Me.grpWpdSetup.ResumeLayout(False)
        Me.grpWpdSetup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSavePreset As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbVideoFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cmbvideoCodec As System.Windows.Forms.ComboBox
    Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
    Friend WithEvents txtCustHeight As System.Windows.Forms.Label
    Friend WithEvents cmbVideoBitrate As System.Windows.Forms.Label
    Friend WithEvents cmbResolution As System.Windows.Forms.Label
    Friend WithEvents txtCustWidth As System.Windows.Forms.Label
    Friend WithEvents cmbSamplingFreq As System.Windows.Forms.Label
    Friend WithEvents cmbCHs As System.Windows.Forms.Label
    Friend WithEvents cmbAudioBitrate As System.Windows.Forms.Label
    Friend WithEvents cmbAudioCodec As System.Windows.Forms.Label
    Friend WithEvents grpWpdSetup As System.Windows.Forms.GroupBox
    Friend WithEvents rbMtp As System.Windows.Forms.RadioButton
    Friend WithEvents rbMsc As System.Windows.Forms.RadioButton
    Friend WithEvents txtPresetName As System.Windows.Forms.TextBox
    Friend WithEvents txtMscPath As System.Windows.Forms.TextBox
    Friend WithEvents cmbDeviceList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDevDir As System.Windows.Forms.ComboBox
    Friend WithEvents btnDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents btnMtpSetup As System.Windows.Forms.Button
    Friend WithEvents chkSendToWpd As System.Windows.Forms.CheckBox
    Friend WithEvents btnMscPath As System.Windows.Forms.Button
    Friend WithEvents chkTwoPass As System.Windows.Forms.Label
    Friend WithEvents chkHighQuality As System.Windows.Forms.Label
    Friend WithEvents txtFrameRate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCustomFormat As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnNewMtpFolder As System.Windows.Forms.Button
    Friend WithEvents lblBrowser As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
