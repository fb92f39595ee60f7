Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Me.oFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFrmSize = New System.Windows.Forms.Button
        Me.chkCrop = New System.Windows.Forms.CheckBox
        Me.upDnCropRight = New System.Windows.Forms.NumericUpDown
        Me.upDnCropBtm = New System.Windows.Forms.NumericUpDown
        Me.upDnCropLeft = New System.Windows.Forms.NumericUpDown
        Me.upDnCropTop = New System.Windows.Forms.NumericUpDown
        Me.cmbVideoBitrate = New System.Windows.Forms.ComboBox
        Me.cmbPresets = New System.Windows.Forms.ComboBox
        Me.cMnuPresets = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsMnuPresetAddNew = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPresetDefault = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMnuPresetDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMnuPresetSave = New System.Windows.Forms.ToolStripMenuItem
        Me.cmbFieldOrder = New System.Windows.Forms.ComboBox
        Me.cmbGOP_Size = New System.Windows.Forms.ComboBox
        Me.upDnPadRight = New System.Windows.Forms.NumericUpDown
        Me.upDnPadBtm = New System.Windows.Forms.NumericUpDown
        Me.UpDnPadLeft = New System.Windows.Forms.NumericUpDown
        Me.UpDnPadTop = New System.Windows.Forms.NumericUpDown
        Me.chkPad = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.btnAddPreset = New System.Windows.Forms.Button
        Me.btnSaveWpdSettings = New System.Windows.Forms.Button
        Me.btnNewMtpFolder = New System.Windows.Forms.Button
        Me.btnMtpSetup = New System.Windows.Forms.Button
        Me.btnDeviceInfo = New System.Windows.Forms.Button
        Me.txtAsync = New System.Windows.Forms.TextBox
        Me.chkCopyTs = New System.Windows.Forms.CheckBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProjectTsmi = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMI_OpenJob = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMI_SaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.NewSrcFlderTSMnuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.FileAssocationTsmi = New System.Windows.Forms.ToolStripMenuItem
        Me.SetFileAssocationTsmi = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteFileAssocationTsmi = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_Appearance = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_miTheme = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmi_Define = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFrmSize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDefaultMediaPlayer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDefaultScriptEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.saveTempFilesTsmi = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiEditComskip = New System.Windows.Forms.ToolStripMenuItem
        Me.GUIForDvdauthorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAddNewUser = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsMI_ProcessPriority = New System.Windows.Forms.ToolStripMenuItem
        Me.HighToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuQuickStart = New System.Windows.Forms.ToolStripMenuItem
        Me.FilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdDonate = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCheckUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsMnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.cMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPlaySrc = New System.Windows.Forms.ToolStripMenuItem
        Me.PlaySourceAsScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoScriptsFoundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuItemAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddToScript = New System.Windows.Forms.ToolStripMenuItem
        Me.SpaceHolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.cDlg = New System.Windows.Forms.ColorDialog
        Me.dgcMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.dgcMI_Edit = New System.Windows.Forms.ToolStripMenuItem
        Me.dgcMnuItmUni = New System.Windows.Forms.ToolStripMenuItem
        Me.dgMI_Remove = New System.Windows.Forms.ToolStripMenuItem
        Me.dgMI_SelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.cMenu1_Files = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsMnuOpenFiles = New System.Windows.Forms.ToolStripButton
        Me.tsBtnSaveJob = New System.Windows.Forms.ToolStripButton
        Me.tsBtnRemovePrj = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBnSrcFldr = New System.Windows.Forms.ToolStripButton
        Me.tsBtnDownloadURI = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnGo = New System.Windows.Forms.ToolStripButton
        Me.tsBtnCancel = New System.Windows.Forms.ToolStripButton
        Me.tsBtnGoAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsMnuFilePlayer = New System.Windows.Forms.ToolStripButton
        Me.tsMnuDefaultEditor = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnFrmSize = New System.Windows.Forms.ToolStripButton
        Me.lblDataWrtn = New System.Windows.Forms.Label
        Me.lblFileOut = New System.Windows.Forms.Label
        Me.lblDirectoryOut = New System.Windows.Forms.Label
        Me.lblProgramData = New System.Windows.Forms.Label
        Me.lblVideoData = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblAudioData = New System.Windows.Forms.Label
        Me.PGB1 = New System.Windows.Forms.ProgressBar
        Me.lblDuration = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lblClip = New System.Windows.Forms.Label
        Me.lblComSkipV = New System.Windows.Forms.Label
        Me.lblComSkipA = New System.Windows.Forms.Label
        Me.lblTimeLeft = New System.Windows.Forms.Label
        Me.grpStats = New System.Windows.Forms.GroupBox
        Me.tabCtrlSettings = New System.Windows.Forms.TabControl
        Me.tpVideoA = New System.Windows.Forms.TabPage
        Me.txtVideoCodec = New System.Windows.Forms.TextBox
        Me.txtVideoFmt = New System.Windows.Forms.TextBox
        Me.chkKeepDAR = New System.Windows.Forms.CheckBox
        Me.hlPad = New System.Windows.Forms.LinkLabel
        Me.chkDuration = New System.Windows.Forms.CheckBox
        Me.lblCustomRes = New System.Windows.Forms.Label
        Me.lblFrameRate = New System.Windows.Forms.Label
        Me.lblClipDurationSecs = New System.Windows.Forms.Label
        Me.lblFrameRateFPS = New System.Windows.Forms.Label
        Me.hlCrop = New System.Windows.Forms.LinkLabel
        Me.txtClipDuration = New System.Windows.Forms.NumericUpDown
        Me.txtFrameRate = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCustHeight = New System.Windows.Forms.TextBox
        Me.txtCustWidth = New System.Windows.Forms.TextBox
        Me.lblGOP_Size = New System.Windows.Forms.Label
        Me.chkDnrlce = New System.Windows.Forms.CheckBox
        Me.chkTwoPass = New System.Windows.Forms.CheckBox
        Me.chkHighQuality = New System.Windows.Forms.CheckBox
        Me.lblStandard = New System.Windows.Forms.Label
        Me.cmbStandard = New System.Windows.Forms.ComboBox
        Me.lblAspectRatio = New System.Windows.Forms.Label
        Me.cmbAspectRatio = New System.Windows.Forms.ComboBox
        Me.lblPresets = New System.Windows.Forms.Label
        Me.lblResolution = New System.Windows.Forms.Label
        Me.cmbResolution = New System.Windows.Forms.ComboBox
        Me.lblBitrate = New System.Windows.Forms.Label
        Me.tpaVideoB = New System.Windows.Forms.TabPage
        Me.btnShowCropPad = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtSequence = New System.Windows.Forms.TextBox
        Me.grpPad = New System.Windows.Forms.GroupBox
        Me.chkSyncPad = New System.Windows.Forms.CheckBox
        Me.grpCrop = New System.Windows.Forms.GroupBox
        Me.chkSyncCrop = New System.Windows.Forms.CheckBox
        Me.tpAudio = New System.Windows.Forms.TabPage
        Me.ToolTipText = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtOffset = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbSamplingFreq = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbAudioCodec = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbAudioBitrate = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbCHs = New System.Windows.Forms.ComboBox
        Me.tpDevices = New System.Windows.Forms.TabPage
        Me.lblSendTo = New System.Windows.Forms.Label
        Me.lblBrowser = New System.Windows.Forms.Label
        Me.txtMscPath = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.rbMsc = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbDeviceList = New System.Windows.Forms.ComboBox
        Me.btnMscPath = New System.Windows.Forms.Button
        Me.chkSendToWpd = New System.Windows.Forms.CheckBox
        Me.cmbDevDir = New System.Windows.Forms.ComboBox
        Me.rbMtp = New System.Windows.Forms.RadioButton
        Me.tpSettings = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpProcessing = New System.Windows.Forms.Panel
        Me.chkDemux = New System.Windows.Forms.CheckBox
        Me.chkReCode = New System.Windows.Forms.CheckBox
        Me.chkRemoveAd = New System.Windows.Forms.CheckBox
        Me.chkShowExtPro = New System.Windows.Forms.CheckBox
        Me.chkShutDn = New System.Windows.Forms.CheckBox
        Me.btnShowFileTypes = New System.Windows.Forms.Button
        Me.chkOverWriteOn = New System.Windows.Forms.CheckBox
        Me.chkDeleteLgs = New System.Windows.Forms.CheckBox
        Me.chkAutoResolution = New System.Windows.Forms.CheckBox
        Me.grpSetting = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdGo = New System.Windows.Forms.Button
        Me.cmdCancelProcesses = New System.Windows.Forms.Button
        Me.cmdSelAll = New System.Windows.Forms.Button
        Me.cmdSelNone = New System.Windows.Forms.Button
        Me.btnSrcPath = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblVideoSize = New System.Windows.Forms.Label
        Me.lblVideoFormat = New System.Windows.Forms.Label
        Me.lblVideoLength = New System.Windows.Forms.Label
        Me.lblVideoBitrate = New System.Windows.Forms.Label
        Me.lblAudioCHs = New System.Windows.Forms.Label
        Me.lblAudioFormat = New System.Windows.Forms.Label
        Me.lblAudioLength = New System.Windows.Forms.Label
        Me.lblAudioBitrate = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.chkSearchSub = New System.Windows.Forms.CheckBox
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.grpBox1 = New System.Windows.Forms.GroupBox
        Me.btnInfo = New System.Windows.Forms.Button
        Me.cmbSrcPath = New System.Windows.Forms.ComboBox
        Me.cmdOutputDir = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.grpOutput = New System.Windows.Forms.GroupBox
        Me.lblSelectedFile0 = New System.Windows.Forms.Label
        Me.cmbOutputPath = New System.Windows.Forms.ComboBox
        Me.cmdMoveDn = New System.Windows.Forms.Button
        Me.cmdMoveUp = New System.Windows.Forms.Button
        Me.WaitControl = New KissDejaVu.WaitCtrl
        CType(Me.upDnCropRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDnCropBtm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDnCropLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDnCropTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cMnuPresets.SuspendLayout()
        CType(Me.upDnPadRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upDnPadBtm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDnPadLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDnPadTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.cMenu1.SuspendLayout()
        Me.dgcMenu.SuspendLayout()
        Me.cMenu1_Files.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpStats.SuspendLayout()
        Me.tabCtrlSettings.SuspendLayout()
        Me.tpVideoA.SuspendLayout()
        CType(Me.txtClipDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpaVideoB.SuspendLayout()
        Me.grpPad.SuspendLayout()
        Me.grpCrop.SuspendLayout()
        Me.tpAudio.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpDevices.SuspendLayout()
        Me.tpSettings.SuspendLayout()
        Me.grpProcessing.SuspendLayout()
        Me.grpSetting.SuspendLayout()
        Me.grpBox1.SuspendLayout()
        Me.grpOutput.SuspendLayout()
        Me.SuspendLayout()
        '
        'oFileDialog
        '
        Me.oFileDialog.FileName = "OpenFileDialog1"
        '
        'MainToolTip
        '
        Me.MainToolTip.AutomaticDelay = 0
        Me.MainToolTip.AutoPopDelay = 15000
        Me.MainToolTip.InitialDelay = 500
        Me.MainToolTip.ReshowDelay = 100
        '
        'cmdFrmSize
        '
        Me.cmdFrmSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                      Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFrmSize.BackColor = System.Drawing.Color.Transparent
        Me.cmdFrmSize.CausesValidation = False
        Me.cmdFrmSize.FlatAppearance.BorderSize = 0
        Me.cmdFrmSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFrmSize.Location = New System.Drawing.Point(406, 47)
        Me.cmdFrmSize.Name = "cmdFrmSize"
        Me.cmdFrmSize.Size = New System.Drawing.Size(13, 535)
        Me.cmdFrmSize.TabIndex = 0
        Me.cmdFrmSize.TabStop = False
        Me.cmdFrmSize.Text = "......."
        Me.MainToolTip.SetToolTip(Me.cmdFrmSize, "Restore Default Size")
        Me.cmdFrmSize.UseVisualStyleBackColor = False
        '
        'chkCrop
        '
        Me.chkCrop.AutoSize = True
        Me.chkCrop.Checked = My.MySettings.Default.cCropFirst
        Me.chkCrop.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "cCropFirst", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkCrop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCrop.Location = New System.Drawing.Point(15, 139)
        Me.chkCrop.Name = "chkCrop"
        Me.chkCrop.Size = New System.Drawing.Size(48, 17)
        Me.chkCrop.TabIndex = 69
        Me.chkCrop.Text = "Crop"
        Me.MainToolTip.SetToolTip(Me.chkCrop, "Check to crop clip")
        Me.chkCrop.UseVisualStyleBackColor = True
        '
        'upDnCropRight
        '
        Me.upDnCropRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnCropRight.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnCropRight.Location = New System.Drawing.Point(97, 48)
        Me.upDnCropRight.Name = "upDnCropRight"
        Me.upDnCropRight.Size = New System.Drawing.Size(49, 21)
        Me.upDnCropRight.TabIndex = 67
        Me.MainToolTip.SetToolTip(Me.upDnCropRight, "Right")
        '
        'upDnCropBtm
        '
        Me.upDnCropBtm.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnCropBtm.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnCropBtm.Location = New System.Drawing.Point(52, 75)
        Me.upDnCropBtm.Name = "upDnCropBtm"
        Me.upDnCropBtm.Size = New System.Drawing.Size(49, 21)
        Me.upDnCropBtm.TabIndex = 66
        Me.MainToolTip.SetToolTip(Me.upDnCropBtm, "Bottom")
        '
        'upDnCropLeft
        '
        Me.upDnCropLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnCropLeft.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnCropLeft.Location = New System.Drawing.Point(6, 48)
        Me.upDnCropLeft.Name = "upDnCropLeft"
        Me.upDnCropLeft.Size = New System.Drawing.Size(49, 21)
        Me.upDnCropLeft.TabIndex = 65
        Me.MainToolTip.SetToolTip(Me.upDnCropLeft, "Left")
        '
        'upDnCropTop
        '
        Me.upDnCropTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnCropTop.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnCropTop.Location = New System.Drawing.Point(52, 21)
        Me.upDnCropTop.Name = "upDnCropTop"
        Me.upDnCropTop.Size = New System.Drawing.Size(49, 21)
        Me.upDnCropTop.TabIndex = 64
        Me.MainToolTip.SetToolTip(Me.upDnCropTop, "Top")
        '
        'cmbVideoBitrate
        '
        Me.cmbVideoBitrate.CausesValidation = False
        Me.cmbVideoBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVideoBitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVideoBitrate.FormattingEnabled = True
        Me.cmbVideoBitrate.Location = New System.Drawing.Point(6, 167)
        Me.cmbVideoBitrate.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmbVideoBitrate.Name = "cmbVideoBitrate"
        Me.cmbVideoBitrate.Size = New System.Drawing.Size(130, 21)
        Me.cmbVideoBitrate.TabIndex = 46
        Me.MainToolTip.SetToolTip(Me.cmbVideoBitrate, "For constant quality (but a variable bitrate), use the a value between 2 (excelle" & _
                ("nt quality)" & ChrW(13) & ChrW(10) & "and 31 (worst quality).  Constant " & _
                "bitrate of 300-9000 kbps is also OK. "))
        '
        'cmbPresets
        '
        Me.cmbPresets.CausesValidation = False
        Me.cmbPresets.ContextMenuStrip = Me.cMnuPresets
        Me.cmbPresets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPresets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPresets.FormattingEnabled = True
        Me.cmbPresets.Location = New System.Drawing.Point(6, 35)
        Me.cmbPresets.Name = "cmbPresets"
        Me.cmbPresets.Size = New System.Drawing.Size(150, 21)
        Me.cmbPresets.TabIndex = 57
        Me.MainToolTip.SetToolTip(Me.cmbPresets, "Automatically set Aspect Ratio, Frame Rate, and GOP size")
        '
        'cMnuPresets
        '
        Me.cMnuPresets.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuPresetAddNew, Me.tsmiPresetDefault, Me.tsMnuPresetDelete, Me.tsMnuPresetSave})
        Me.cMnuPresets.Name = "cMenu1"
        Me.cMnuPresets.ShowImageMargin = False
        Me.cMnuPresets.Size = New System.Drawing.Size(129, 92)
        '
        'tsMnuPresetAddNew
        '
        Me.tsMnuPresetAddNew.Name = "tsMnuPresetAddNew"
        Me.tsMnuPresetAddNew.Size = New System.Drawing.Size(128, 22)
        Me.tsMnuPresetAddNew.Text = "Add New "
        '
        'tsmiPresetDefault
        '
        Me.tsmiPresetDefault.Name = "tsmiPresetDefault"
        Me.tsmiPresetDefault.Size = New System.Drawing.Size(128, 22)
        Me.tsmiPresetDefault.Text = "Set as Default"
        '
        'tsMnuPresetDelete
        '
        Me.tsMnuPresetDelete.Name = "tsMnuPresetDelete"
        Me.tsMnuPresetDelete.Size = New System.Drawing.Size(128, 22)
        Me.tsMnuPresetDelete.Text = "Delete"
        '
        'tsMnuPresetSave
        '
        Me.tsMnuPresetSave.Name = "tsMnuPresetSave"
        Me.tsMnuPresetSave.Size = New System.Drawing.Size(128, 22)
        Me.tsMnuPresetSave.Text = "Save"
        '
        'cmbFieldOrder
        '
        Me.cmbFieldOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldOrder.Enabled = False
        Me.cmbFieldOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldOrder.FormattingEnabled = True
        Me.cmbFieldOrder.Items.AddRange(New Object() {"TFF", "BFF"})
        Me.cmbFieldOrder.Location = New System.Drawing.Point(266, 209)
        Me.cmbFieldOrder.Name = "cmbFieldOrder"
        Me.cmbFieldOrder.Size = New System.Drawing.Size(59, 21)
        Me.cmbFieldOrder.TabIndex = 67
        Me.MainToolTip.SetToolTip(Me.cmbFieldOrder, "Select field order.")
        '
        'cmbGOP_Size
        '
        Me.cmbGOP_Size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGOP_Size.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGOP_Size.FormattingEnabled = True
        Me.cmbGOP_Size.Items.AddRange(New Object() {"12", "15", "18"})
        Me.cmbGOP_Size.Location = New System.Drawing.Point(6, 211)
        Me.cmbGOP_Size.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmbGOP_Size.Name = "cmbGOP_Size"
        Me.cmbGOP_Size.Size = New System.Drawing.Size(130, 21)
        Me.cmbGOP_Size.TabIndex = 69
        Me.MainToolTip.SetToolTip(Me.cmbGOP_Size, "Select GOP size.  Default is 12 for PAL and 15 for NTSC.")
        '
        'upDnPadRight
        '
        Me.upDnPadRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnPadRight.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnPadRight.Location = New System.Drawing.Point(97, 48)
        Me.upDnPadRight.Name = "upDnPadRight"
        Me.upDnPadRight.Size = New System.Drawing.Size(49, 21)
        Me.upDnPadRight.TabIndex = 67
        Me.MainToolTip.SetToolTip(Me.upDnPadRight, "Right")
        '
        'upDnPadBtm
        '
        Me.upDnPadBtm.Cursor = System.Windows.Forms.Cursors.Default
        Me.upDnPadBtm.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.upDnPadBtm.Location = New System.Drawing.Point(52, 75)
        Me.upDnPadBtm.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.upDnPadBtm.Name = "upDnPadBtm"
        Me.upDnPadBtm.Size = New System.Drawing.Size(49, 21)
        Me.upDnPadBtm.TabIndex = 66
        Me.MainToolTip.SetToolTip(Me.upDnPadBtm, "Bottom")
        '
        'UpDnPadLeft
        '
        Me.UpDnPadLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpDnPadLeft.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.UpDnPadLeft.Location = New System.Drawing.Point(6, 48)
        Me.UpDnPadLeft.Name = "UpDnPadLeft"
        Me.UpDnPadLeft.Size = New System.Drawing.Size(49, 21)
        Me.UpDnPadLeft.TabIndex = 65
        Me.MainToolTip.SetToolTip(Me.UpDnPadLeft, "Left")
        '
        'UpDnPadTop
        '
        Me.UpDnPadTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpDnPadTop.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.UpDnPadTop.Location = New System.Drawing.Point(52, 21)
        Me.UpDnPadTop.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.UpDnPadTop.Name = "UpDnPadTop"
        Me.UpDnPadTop.Size = New System.Drawing.Size(49, 21)
        Me.UpDnPadTop.TabIndex = 64
        Me.MainToolTip.SetToolTip(Me.UpDnPadTop, "Top")
        '
        'chkPad
        '
        Me.chkPad.AutoSize = True
        Me.chkPad.Checked = My.MySettings.Default.cPadFirst
        Me.chkPad.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "cPadFirst", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkPad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPad.Location = New System.Drawing.Point(176, 139)
        Me.chkPad.Name = "chkPad"
        Me.chkPad.Size = New System.Drawing.Size(45, 17)
        Me.chkPad.TabIndex = 70
        Me.chkPad.Text = "Pad"
        Me.MainToolTip.SetToolTip(Me.chkPad, "Check to pad clip")
        Me.chkPad.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = My.MySettings.Default.cPadBeforeResize
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "cPadBeforeResize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(6, 156)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(114, 17)
        Me.CheckBox1.TabIndex = 69
        Me.CheckBox1.Text = "Pad Before Resize"
        Me.MainToolTip.SetToolTip(Me.CheckBox1, "Check to pad clip before any resizing is done.")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnAddPreset
        '
        Me.btnAddPreset.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnAddPreset.Enabled = False
        Me.btnAddPreset.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddPreset.Location = New System.Drawing.Point(155, 145)
        Me.btnAddPreset.Name = "btnAddPreset"
        Me.btnAddPreset.Size = New System.Drawing.Size(25, 20)
        Me.btnAddPreset.TabIndex = 86
        Me.btnAddPreset.Text = "..."
        Me.btnAddPreset.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MainToolTip.SetToolTip(Me.btnAddPreset, "Add new preset")
        Me.btnAddPreset.UseVisualStyleBackColor = True
        '
        'btnSaveWpdSettings
        '
        Me.btnSaveWpdSettings.Enabled = False
        Me.btnSaveWpdSettings.Location = New System.Drawing.Point(126, 193)
        Me.btnSaveWpdSettings.Name = "btnSaveWpdSettings"
        Me.btnSaveWpdSettings.Size = New System.Drawing.Size(90, 25)
        Me.btnSaveWpdSettings.TabIndex = 26
        Me.btnSaveWpdSettings.Text = "Save"
        Me.MainToolTip.SetToolTip(Me.btnSaveWpdSettings, "Save as new default.")
        Me.btnSaveWpdSettings.UseVisualStyleBackColor = True
        '
        'btnNewMtpFolder
        '
        Me.btnNewMtpFolder.Enabled = False
        Me.btnNewMtpFolder.Location = New System.Drawing.Point(126, 156)
        Me.btnNewMtpFolder.Name = "btnNewMtpFolder"
        Me.btnNewMtpFolder.Size = New System.Drawing.Size(90, 25)
        Me.btnNewMtpFolder.TabIndex = 37
        Me.btnNewMtpFolder.Text = "New Folder"
        Me.MainToolTip.SetToolTip(Me.btnNewMtpFolder, "Create New Folder")
        Me.btnNewMtpFolder.UseVisualStyleBackColor = True
        '
        'btnMtpSetup
        '
        Me.btnMtpSetup.Location = New System.Drawing.Point(126, 125)
        Me.btnMtpSetup.Name = "btnMtpSetup"
        Me.btnMtpSetup.Size = New System.Drawing.Size(90, 25)
        Me.btnMtpSetup.TabIndex = 36
        Me.btnMtpSetup.Text = "Detect Device"
        Me.MainToolTip.SetToolTip(Me.btnMtpSetup, "Search system for protable devices.")
        Me.btnMtpSetup.UseVisualStyleBackColor = True
        '
        'btnDeviceInfo
        '
        Me.btnDeviceInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDeviceInfo.Font = New System.Drawing.Font("Rockwell Extra Bold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeviceInfo.Location = New System.Drawing.Point(258, 63)
        Me.btnDeviceInfo.Name = "btnDeviceInfo"
        Me.btnDeviceInfo.Size = New System.Drawing.Size(25, 20)
        Me.btnDeviceInfo.TabIndex = 35
        Me.btnDeviceInfo.Text = "i"
        Me.MainToolTip.SetToolTip(Me.btnDeviceInfo, "Get detailed information on your portable device.")
        Me.btnDeviceInfo.UseVisualStyleBackColor = True
        '
        'txtAsync
        '
        Me.txtAsync.Location = New System.Drawing.Point(62, 21)
        Me.txtAsync.Name = "txtAsync"
        Me.txtAsync.Size = New System.Drawing.Size(56, 21)
        Me.txtAsync.TabIndex = 62
        Me.txtAsync.Tag = resources.GetString("txtAsync.Tag")
        Me.txtAsync.Text = "0"
        '
        'chkCopyTs
        '
        Me.chkCopyTs.AutoSize = True
        Me.chkCopyTs.Checked = My.MySettings.Default.sCopyts
        Me.chkCopyTs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCopyTs.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sCopyts", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkCopyTs.Location = New System.Drawing.Point(7, 54)
        Me.chkCopyTs.Name = "chkCopyTs"
        Me.chkCopyTs.Size = New System.Drawing.Size(64, 19)
        Me.chkCopyTs.TabIndex = 61
        Me.chkCopyTs.Tag = "Copy timestamps from input to output. "
        Me.chkCopyTs.Text = "-copyts"
        Me.chkCopyTs.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuSettings, Me.tsmiProjects, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectTsmi, Me.tsMI_OpenJob, Me.tsMI_SaveAs, Me.ToolStripSeparator1, Me.NewSrcFlderTSMnuItem, Me.mnuRefresh, Me.FileAssocationTsmi, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewProjectTsmi
        '
        Me.NewProjectTsmi.Name = "NewProjectTsmi"
        Me.NewProjectTsmi.Size = New System.Drawing.Size(175, 22)
        Me.NewProjectTsmi.Text = "New Project"
        '
        'tsMI_OpenJob
        '
        Me.tsMI_OpenJob.Image = My.Resources.Resources.OpenFldr
        Me.tsMI_OpenJob.Name = "tsMI_OpenJob"
        Me.tsMI_OpenJob.Size = New System.Drawing.Size(175, 22)
        Me.tsMI_OpenJob.Text = "Open Job"
        '
        'tsMI_SaveAs
        '
        Me.tsMI_SaveAs.Image = My.Resources.Resources.saveFile
        Me.tsMI_SaveAs.Name = "tsMI_SaveAs"
        Me.tsMI_SaveAs.Size = New System.Drawing.Size(175, 22)
        Me.tsMI_SaveAs.Text = "Save Job As..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(172, 6)
        '
        'NewSrcFlderTSMnuItem
        '
        Me.NewSrcFlderTSMnuItem.Image = My.Resources.Resources.SrcFldr
        Me.NewSrcFlderTSMnuItem.Name = "NewSrcFlderTSMnuItem"
        Me.NewSrcFlderTSMnuItem.Size = New System.Drawing.Size(175, 22)
        Me.NewSrcFlderTSMnuItem.Text = "New Source Folder"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(175, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'FileAssocationTsmi
        '
        Me.FileAssocationTsmi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetFileAssocationTsmi, Me.DeleteFileAssocationTsmi})
        Me.FileAssocationTsmi.Name = "FileAssocationTsmi"
        Me.FileAssocationTsmi.Size = New System.Drawing.Size(175, 22)
        Me.FileAssocationTsmi.Text = "File Association"
        '
        'SetFileAssocationTsmi
        '
        Me.SetFileAssocationTsmi.Name = "SetFileAssocationTsmi"
        Me.SetFileAssocationTsmi.Size = New System.Drawing.Size(116, 22)
        Me.SetFileAssocationTsmi.Text = "Set"
        '
        'DeleteFileAssocationTsmi
        '
        Me.DeleteFileAssocationTsmi.Name = "DeleteFileAssocationTsmi"
        Me.DeleteFileAssocationTsmi.Size = New System.Drawing.Size(116, 22)
        Me.DeleteFileAssocationTsmi.Text = "Delete"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'mnuSettings
        '
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_Appearance, Me.mnuDefaultMediaPlayer, Me.mnuDefaultScriptEditor, Me.ClearAllSettingsToolStripMenuItem, Me.saveTempFilesTsmi, Me.ToolStripSeparator10, Me.tsmiEditComskip, Me.GUIForDvdauthorToolStripMenuItem, Me.tsmiAddNewUser, Me.ToolStripSeparator9, Me.tsMI_ProcessPriority, Me.tsmiDelete})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(56, 20)
        Me.mnuSettings.Text = "Options"
        '
        'tsmi_Appearance
        '
        Me.tsmi_Appearance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_miTheme, Me.tsmi_Define, Me.mnuFrmSize})
        Me.tsmi_Appearance.Name = "tsmi_Appearance"
        Me.tsmi_Appearance.Size = New System.Drawing.Size(195, 22)
        Me.tsmi_Appearance.Text = "Appearance"
        '
        'ts_miTheme
        '
        Me.ts_miTheme.Name = "ts_miTheme"
        Me.ts_miTheme.Size = New System.Drawing.Size(166, 22)
        Me.ts_miTheme.Text = "Theme"
        '
        'tsmi_Define
        '
        Me.tsmi_Define.Name = "tsmi_Define"
        Me.tsmi_Define.Size = New System.Drawing.Size(166, 22)
        Me.tsmi_Define.Text = "Edit"
        '
        'mnuFrmSize
        '
        Me.mnuFrmSize.Image = My.Resources.Resources.frmSize
        Me.mnuFrmSize.Name = "mnuFrmSize"
        Me.mnuFrmSize.Size = New System.Drawing.Size(166, 22)
        Me.mnuFrmSize.Text = "Toggle Form Size"
        '
        'mnuDefaultMediaPlayer
        '
        Me.mnuDefaultMediaPlayer.Image = My.Resources.Resources.filePlayer
        Me.mnuDefaultMediaPlayer.Name = "mnuDefaultMediaPlayer"
        Me.mnuDefaultMediaPlayer.Size = New System.Drawing.Size(195, 22)
        Me.mnuDefaultMediaPlayer.Text = "Default File Player"
        '
        'mnuDefaultScriptEditor
        '
        Me.mnuDefaultScriptEditor.Image = My.Resources.Resources.left
        Me.mnuDefaultScriptEditor.Name = "mnuDefaultScriptEditor"
        Me.mnuDefaultScriptEditor.Size = New System.Drawing.Size(195, 22)
        Me.mnuDefaultScriptEditor.Text = "Default Script Editor"
        '
        'ClearAllSettingsToolStripMenuItem
        '
        Me.ClearAllSettingsToolStripMenuItem.Name = "ClearAllSettingsToolStripMenuItem"
        Me.ClearAllSettingsToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ClearAllSettingsToolStripMenuItem.Text = "Load Defaults"
        '
        'saveTempFilesTsmi
        '
        Me.saveTempFilesTsmi.Name = "saveTempFilesTsmi"
        Me.saveTempFilesTsmi.Size = New System.Drawing.Size(195, 22)
        Me.saveTempFilesTsmi.Text = "Save temp files to..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(192, 6)
        '
        'tsmiEditComskip
        '
        Me.tsmiEditComskip.Name = "tsmiEditComskip"
        Me.tsmiEditComskip.Size = New System.Drawing.Size(195, 22)
        Me.tsmiEditComskip.Text = "Edit Comskip.ini"
        '
        'GUIForDvdauthorToolStripMenuItem
        '
        Me.GUIForDvdauthorToolStripMenuItem.Name = "GUIForDvdauthorToolStripMenuItem"
        Me.GUIForDvdauthorToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.GUIForDvdauthorToolStripMenuItem.Text = "GUI for dvdauthor "
        '
        'tsmiAddNewUser
        '
        Me.tsmiAddNewUser.Name = "tsmiAddNewUser"
        Me.tsmiAddNewUser.Size = New System.Drawing.Size(195, 22)
        Me.tsmiAddNewUser.Text = "Add New User"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(192, 6)
        '
        'tsMI_ProcessPriority
        '
        Me.tsMI_ProcessPriority.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HighToolStripMenuItem, Me.NormalToolStripMenuItem, Me.LowToolStripMenuItem})
        Me.tsMI_ProcessPriority.Name = "tsMI_ProcessPriority"
        Me.tsMI_ProcessPriority.Size = New System.Drawing.Size(195, 22)
        Me.tsMI_ProcessPriority.Text = "Process Priority"
        '
        'HighToolStripMenuItem
        '
        Me.HighToolStripMenuItem.CheckOnClick = True
        Me.HighToolStripMenuItem.Name = "HighToolStripMenuItem"
        Me.HighToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.HighToolStripMenuItem.Text = "High"
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Checked = True
        Me.NormalToolStripMenuItem.CheckOnClick = True
        Me.NormalToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.NormalToolStripMenuItem.Text = "Normal"
        '
        'LowToolStripMenuItem
        '
        Me.LowToolStripMenuItem.CheckOnClick = True
        Me.LowToolStripMenuItem.Name = "LowToolStripMenuItem"
        Me.LowToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.LowToolStripMenuItem.Text = "Low"
        '
        'tsmiDelete
        '
        Me.tsmiDelete.Image = My.Resources.Resources.Trash
        Me.tsmiDelete.Name = "tsmiDelete"
        Me.tsmiDelete.Size = New System.Drawing.Size(195, 22)
        Me.tsmiDelete.Text = "Delete Temporary Files"
        '
        'tsmiProjects
        '
        Me.tsmiProjects.Name = "tsmiProjects"
        Me.tsmiProjects.Size = New System.Drawing.Size(58, 20)
        Me.tsmiProjects.Text = "Projects"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuQuickStart, Me.FilesToolStripMenuItem, Me.cmdDonate, Me.tsmiCheckUpdate, Me.ToolStripSeparator8, Me.tsMnuAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuQuickStart
        '
        Me.mnuQuickStart.Name = "mnuQuickStart"
        Me.mnuQuickStart.Size = New System.Drawing.Size(169, 22)
        Me.mnuQuickStart.Text = "Quick Start"
        '
        'FilesToolStripMenuItem
        '
        Me.FilesToolStripMenuItem.Name = "FilesToolStripMenuItem"
        Me.FilesToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.FilesToolStripMenuItem.Text = "View Config"
        '
        'cmdDonate
        '
        Me.cmdDonate.Name = "cmdDonate"
        Me.cmdDonate.Size = New System.Drawing.Size(169, 22)
        Me.cmdDonate.Text = "Donate!"
        '
        'tsmiCheckUpdate
        '
        Me.tsmiCheckUpdate.Name = "tsmiCheckUpdate"
        Me.tsmiCheckUpdate.Size = New System.Drawing.Size(169, 22)
        Me.tsmiCheckUpdate.Text = "Check for Update"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(166, 6)
        '
        'tsMnuAbout
        '
        Me.tsMnuAbout.Name = "tsMnuAbout"
        Me.tsMnuAbout.Size = New System.Drawing.Size(169, 22)
        Me.tsMnuAbout.Text = "About"
        '
        'cMenu1
        '
        Me.cMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditItem, Me.mnuPlaySrc, Me.PlaySourceAsScriptToolStripMenuItem, Me.ToolStripSeparator2, Me.mnuItemAdd, Me.mnuAddToScript, Me.mnuItemDel, Me.tsmiInfo})
        Me.cMenu1.Name = "cMenu1"
        Me.cMenu1.ShowImageMargin = False
        Me.cMenu1.Size = New System.Drawing.Size(196, 164)
        '
        'mnuEditItem
        '
        Me.mnuEditItem.Name = "mnuEditItem"
        Me.mnuEditItem.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditItem.Text = "Edit (.avs)"
        '
        'mnuPlaySrc
        '
        Me.mnuPlaySrc.Name = "mnuPlaySrc"
        Me.mnuPlaySrc.Size = New System.Drawing.Size(195, 22)
        Me.mnuPlaySrc.Text = "Play source"
        '
        'PlaySourceAsScriptToolStripMenuItem
        '
        Me.PlaySourceAsScriptToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoScriptsFoundToolStripMenuItem})
        Me.PlaySourceAsScriptToolStripMenuItem.Name = "PlaySourceAsScriptToolStripMenuItem"
        Me.PlaySourceAsScriptToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.PlaySourceAsScriptToolStripMenuItem.Text = "Play source as script"
        Me.PlaySourceAsScriptToolStripMenuItem.Visible = False
        '
        'NoScriptsFoundToolStripMenuItem
        '
        Me.NoScriptsFoundToolStripMenuItem.Name = "NoScriptsFoundToolStripMenuItem"
        Me.NoScriptsFoundToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.NoScriptsFoundToolStripMenuItem.Text = "No scripts found"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(192, 6)
        '
        'mnuItemAdd
        '
        Me.mnuItemAdd.Name = "mnuItemAdd"
        Me.mnuItemAdd.Size = New System.Drawing.Size(195, 22)
        Me.mnuItemAdd.Text = "Add to Encode List"
        '
        'mnuAddToScript
        '
        Me.mnuAddToScript.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceHolder})
        Me.mnuAddToScript.Name = "mnuAddToScript"
        Me.mnuAddToScript.Size = New System.Drawing.Size(195, 22)
        Me.mnuAddToScript.Text = "Add to Encode List as script "
        '
        'SpaceHolder
        '
        Me.SpaceHolder.Name = "SpaceHolder"
        Me.SpaceHolder.Size = New System.Drawing.Size(166, 22)
        Me.SpaceHolder.Text = " No scripts found"
        '
        'mnuItemDel
        '
        Me.mnuItemDel.Name = "mnuItemDel"
        Me.mnuItemDel.Size = New System.Drawing.Size(195, 22)
        Me.mnuItemDel.Text = "Delete file "
        '
        'tsmiInfo
        '
        Me.tsmiInfo.Enabled = False
        Me.tsmiInfo.Name = "tsmiInfo"
        Me.tsmiInfo.Size = New System.Drawing.Size(195, 22)
        Me.tsmiInfo.Text = "Info"
        '
        'dgcMenu
        '
        Me.dgcMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dgcMI_Edit, Me.dgcMnuItmUni, Me.dgMI_Remove, Me.dgMI_SelectAll})
        Me.dgcMenu.Name = "cMenu1"
        Me.dgcMenu.ShowImageMargin = False
        Me.dgcMenu.Size = New System.Drawing.Size(198, 92)
        '
        'dgcMI_Edit
        '
        Me.dgcMI_Edit.Name = "dgcMI_Edit"
        Me.dgcMI_Edit.Size = New System.Drawing.Size(197, 22)
        Me.dgcMI_Edit.Text = "Quick Edit"
        '
        'dgcMnuItmUni
        '
        Me.dgcMnuItmUni.Name = "dgcMnuItmUni"
        Me.dgcMnuItmUni.Size = New System.Drawing.Size(197, 22)
        Me.dgcMnuItmUni.Text = "Update to Universal Settings"
        Me.dgcMnuItmUni.Visible = False
        '
        'dgMI_Remove
        '
        Me.dgMI_Remove.Name = "dgMI_Remove"
        Me.dgMI_Remove.Size = New System.Drawing.Size(197, 22)
        Me.dgMI_Remove.Text = "Remove from list"
        '
        'dgMI_SelectAll
        '
        Me.dgMI_SelectAll.Name = "dgMI_SelectAll"
        Me.dgMI_SelectAll.Size = New System.Drawing.Size(197, 22)
        Me.dgMI_SelectAll.Text = "Select all"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'cMenu1_Files
        '
        Me.cMenu1_Files.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripSeparator3})
        Me.cMenu1_Files.Name = "cMenu1"
        Me.cMenu1_Files.ShowImageMargin = False
        Me.cMenu1_Files.Size = New System.Drawing.Size(118, 54)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(117, 22)
        Me.ToolStripMenuItem2.Text = "Check All"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(117, 22)
        Me.ToolStripMenuItem3.Text = "Check None"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(114, 6)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuOpenFiles, Me.tsBtnSaveJob, Me.tsBtnRemovePrj, Me.ToolStripSeparator6, Me.tsBnSrcFldr, Me.tsBtnDownloadURI, Me.ToolStripSeparator5, Me.tsBtnGo, Me.tsBtnCancel, Me.tsBtnGoAll, Me.ToolStripSeparator7, Me.tsMnuFilePlayer, Me.tsMnuDefaultEditor, Me.ToolStripSeparator4, Me.tsBtnFrmSize})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 30)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsMnuOpenFiles
        '
        Me.tsMnuOpenFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsMnuOpenFiles.Image = My.Resources.Resources.OpenFldr
        Me.tsMnuOpenFiles.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsMnuOpenFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsMnuOpenFiles.Name = "tsMnuOpenFiles"
        Me.tsMnuOpenFiles.Size = New System.Drawing.Size(28, 27)
        Me.tsMnuOpenFiles.Text = "Open Job"
        '
        'tsBtnSaveJob
        '
        Me.tsBtnSaveJob.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnSaveJob.Image = CType(resources.GetObject("tsBtnSaveJob.Image"), System.Drawing.Image)
        Me.tsBtnSaveJob.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsBtnSaveJob.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnSaveJob.Name = "tsBtnSaveJob"
        Me.tsBtnSaveJob.Size = New System.Drawing.Size(24, 27)
        Me.tsBtnSaveJob.Text = "ToolStripButton2"
        Me.tsBtnSaveJob.ToolTipText = "Save Job "
        '
        'tsBtnRemovePrj
        '
        Me.tsBtnRemovePrj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnRemovePrj.Image = My.Resources.Resources.Delete
        Me.tsBtnRemovePrj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRemovePrj.Name = "tsBtnRemovePrj"
        Me.tsBtnRemovePrj.Size = New System.Drawing.Size(23, 27)
        Me.tsBtnRemovePrj.Text = "ToolStripButton1"
        Me.tsBtnRemovePrj.ToolTipText = "Remove active project"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 30)
        '
        'tsBnSrcFldr
        '
        Me.tsBnSrcFldr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBnSrcFldr.Image = My.Resources.Resources.SrcFldr
        Me.tsBnSrcFldr.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsBnSrcFldr.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBnSrcFldr.Name = "tsBnSrcFldr"
        Me.tsBnSrcFldr.Size = New System.Drawing.Size(25, 27)
        Me.tsBnSrcFldr.Text = "...."
        Me.tsBnSrcFldr.ToolTipText = "New Source Folder"
        '
        'tsBtnDownloadURI
        '
        Me.tsBtnDownloadURI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnDownloadURI.Image = My.Resources.Resources.SrcFldrDnld
        Me.tsBtnDownloadURI.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsBtnDownloadURI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnDownloadURI.Name = "tsBtnDownloadURI"
        Me.tsBtnDownloadURI.Size = New System.Drawing.Size(25, 27)
        Me.tsBtnDownloadURI.ToolTipText = "New Remote Source"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 30)
        '
        'tsBtnGo
        '
        Me.tsBtnGo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnGo.Image = My.Resources.Resources.startBtn
        Me.tsBtnGo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnGo.Name = "tsBtnGo"
        Me.tsBtnGo.Size = New System.Drawing.Size(23, 27)
        Me.tsBtnGo.Tag = ""
        Me.tsBtnGo.Text = "ToolStripButton1"
        Me.tsBtnGo.ToolTipText = "Start current project"
        '
        'tsBtnCancel
        '
        Me.tsBtnCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnCancel.Image = My.Resources.Resources.stopBtn
        Me.tsBtnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnCancel.Name = "tsBtnCancel"
        Me.tsBtnCancel.Size = New System.Drawing.Size(23, 27)
        Me.tsBtnCancel.Text = "ToolStripButton2"
        Me.tsBtnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.tsBtnCancel.ToolTipText = "Cancel"
        '
        'tsBtnGoAll
        '
        Me.tsBtnGoAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnGoAll.Image = My.Resources.Resources.start2
        Me.tsBtnGoAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnGoAll.Name = "tsBtnGoAll"
        Me.tsBtnGoAll.Size = New System.Drawing.Size(23, 27)
        Me.tsBtnGoAll.Tag = ""
        Me.tsBtnGoAll.Text = "ToolStripButton1"
        Me.tsBtnGoAll.ToolTipText = "Run all projects"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 30)
        '
        'tsMnuFilePlayer
        '
        Me.tsMnuFilePlayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsMnuFilePlayer.Image = My.Resources.Resources.filePlayer
        Me.tsMnuFilePlayer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsMnuFilePlayer.Name = "tsMnuFilePlayer"
        Me.tsMnuFilePlayer.Size = New System.Drawing.Size(23, 27)
        Me.tsMnuFilePlayer.Text = "ToolStripButton2"
        Me.tsMnuFilePlayer.ToolTipText = "Select Default File Player"
        '
        'tsMnuDefaultEditor
        '
        Me.tsMnuDefaultEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsMnuDefaultEditor.Image = My.Resources.Resources.left
        Me.tsMnuDefaultEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsMnuDefaultEditor.Name = "tsMnuDefaultEditor"
        Me.tsMnuDefaultEditor.Size = New System.Drawing.Size(23, 27)
        Me.tsMnuDefaultEditor.Text = "ToolStripButton4"
        Me.tsMnuDefaultEditor.ToolTipText = "Select Default Script Editor"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 30)
        '
        'tsBtnFrmSize
        '
        Me.tsBtnFrmSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnFrmSize.Image = My.Resources.Resources.frmSize
        Me.tsBtnFrmSize.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsBtnFrmSize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnFrmSize.Name = "tsBtnFrmSize"
        Me.tsBtnFrmSize.Size = New System.Drawing.Size(28, 27)
        Me.tsBtnFrmSize.Text = "ToolStripButton1"
        Me.tsBtnFrmSize.ToolTipText = "Toggle Form Size"
        '
        'lblDataWrtn
        '
        Me.lblDataWrtn.AutoSize = True
        Me.lblDataWrtn.Location = New System.Drawing.Point(72, 93)
        Me.lblDataWrtn.Name = "lblDataWrtn"
        Me.lblDataWrtn.Size = New System.Drawing.Size(0, 15)
        Me.lblDataWrtn.TabIndex = 60
        '
        'lblFileOut
        '
        Me.lblFileOut.AutoSize = True
        Me.lblFileOut.Location = New System.Drawing.Point(72, 73)
        Me.lblFileOut.Name = "lblFileOut"
        Me.lblFileOut.Size = New System.Drawing.Size(0, 15)
        Me.lblFileOut.TabIndex = 61
        '
        'lblDirectoryOut
        '
        Me.lblDirectoryOut.AutoSize = True
        Me.lblDirectoryOut.Location = New System.Drawing.Point(72, 53)
        Me.lblDirectoryOut.Name = "lblDirectoryOut"
        Me.lblDirectoryOut.Size = New System.Drawing.Size(0, 15)
        Me.lblDirectoryOut.TabIndex = 62
        '
        'lblProgramData
        '
        Me.lblProgramData.AutoSize = True
        Me.lblProgramData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramData.Location = New System.Drawing.Point(4, 91)
        Me.lblProgramData.Margin = New System.Windows.Forms.Padding(3)
        Me.lblProgramData.Name = "lblProgramData"
        Me.lblProgramData.Size = New System.Drawing.Size(75, 13)
        Me.lblProgramData.TabIndex = 63
        Me.lblProgramData.Text = "Saving Frame:"
        '
        'lblVideoData
        '
        Me.lblVideoData.AutoSize = True
        Me.lblVideoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoData.Location = New System.Drawing.Point(16, 70)
        Me.lblVideoData.Name = "lblVideoData"
        Me.lblVideoData.Size = New System.Drawing.Size(63, 13)
        Me.lblVideoData.TabIndex = 64
        Me.lblVideoData.Text = "Video Data:"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Black
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Cyan
        Me.lblStatus.Location = New System.Drawing.Point(260, 28)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(10, 13)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Tag = " "
        Me.lblStatus.Text = " "
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAudioData
        '
        Me.lblAudioData.AutoSize = True
        Me.lblAudioData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioData.Location = New System.Drawing.Point(16, 49)
        Me.lblAudioData.Name = "lblAudioData"
        Me.lblAudioData.Size = New System.Drawing.Size(63, 13)
        Me.lblAudioData.TabIndex = 65
        Me.lblAudioData.Text = "Audio Data:"
        '
        'PGB1
        '
        Me.PGB1.Location = New System.Drawing.Point(80, 105)
        Me.PGB1.MarqueeAnimationSpeed = 1000
        Me.PGB1.Maximum = 103
        Me.PGB1.Name = "PGB1"
        Me.PGB1.Size = New System.Drawing.Size(140, 11)
        Me.PGB1.Step = 3
        Me.PGB1.TabIndex = 66
        Me.PGB1.Visible = False
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Location = New System.Drawing.Point(255, 103)
        Me.lblDuration.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(48, 13)
        Me.lblDuration.TabIndex = 67
        Me.lblDuration.Text = "Elapsed:"
        '
        'lblFileName
        '
        Me.lblFileName.AutoEllipsis = True
        Me.lblFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(22, 28)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(228, 13)
        Me.lblFileName.TabIndex = 68
        Me.lblFileName.Text = "File Name:"
        '
        'lblClip
        '
        Me.lblClip.AutoSize = True
        Me.lblClip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClip.Location = New System.Drawing.Point(276, 28)
        Me.lblClip.Name = "lblClip"
        Me.lblClip.Size = New System.Drawing.Size(27, 13)
        Me.lblClip.TabIndex = 69
        Me.lblClip.Text = "Clip:"
        '
        'lblComSkipV
        '
        Me.lblComSkipV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComSkipV.Location = New System.Drawing.Point(77, 70)
        Me.lblComSkipV.Name = "lblComSkipV"
        Me.lblComSkipV.Size = New System.Drawing.Size(143, 13)
        Me.lblComSkipV.TabIndex = 70
        Me.lblComSkipV.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblComSkipA
        '
        Me.lblComSkipA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComSkipA.Location = New System.Drawing.Point(77, 49)
        Me.lblComSkipA.Name = "lblComSkipA"
        Me.lblComSkipA.Size = New System.Drawing.Size(143, 13)
        Me.lblComSkipA.TabIndex = 71
        Me.lblComSkipA.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTimeLeft
        '
        Me.lblTimeLeft.AutoSize = True
        Me.lblTimeLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeLeft.Location = New System.Drawing.Point(243, 84)
        Me.lblTimeLeft.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTimeLeft.Name = "lblTimeLeft"
        Me.lblTimeLeft.Size = New System.Drawing.Size(60, 13)
        Me.lblTimeLeft.TabIndex = 72
        Me.lblTimeLeft.Text = "Remaining:"
        Me.lblTimeLeft.Visible = False
        '
        'grpStats
        '
        Me.grpStats.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStats.BackColor = System.Drawing.Color.Transparent
        Me.grpStats.Controls.Add(Me.lblTimeLeft)
        Me.grpStats.Controls.Add(Me.lblComSkipA)
        Me.grpStats.Controls.Add(Me.lblComSkipV)
        Me.grpStats.Controls.Add(Me.lblClip)
        Me.grpStats.Controls.Add(Me.lblFileName)
        Me.grpStats.Controls.Add(Me.lblDuration)
        Me.grpStats.Controls.Add(Me.PGB1)
        Me.grpStats.Controls.Add(Me.lblAudioData)
        Me.grpStats.Controls.Add(Me.lblStatus)
        Me.grpStats.Controls.Add(Me.lblVideoData)
        Me.grpStats.Controls.Add(Me.lblProgramData)
        Me.grpStats.Controls.Add(Me.lblDirectoryOut)
        Me.grpStats.Controls.Add(Me.lblFileOut)
        Me.grpStats.Controls.Add(Me.lblDataWrtn)
        Me.grpStats.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStats.Location = New System.Drawing.Point(421, 370)
        Me.grpStats.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.grpStats.Name = "grpStats"
        Me.grpStats.Size = New System.Drawing.Size(366, 136)
        Me.grpStats.TabIndex = 63
        Me.grpStats.TabStop = False
        Me.grpStats.Text = "Statistics"
        '
        'tabCtrlSettings
        '
        Me.tabCtrlSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabCtrlSettings.Controls.Add(Me.tpVideoA)
        Me.tabCtrlSettings.Controls.Add(Me.tpaVideoB)
        Me.tabCtrlSettings.Controls.Add(Me.tpAudio)
        Me.tabCtrlSettings.Controls.Add(Me.tpDevices)
        Me.tabCtrlSettings.Controls.Add(Me.tpSettings)
        Me.tabCtrlSettings.Location = New System.Drawing.Point(9, 19)
        Me.tabCtrlSettings.Name = "tabCtrlSettings"
        Me.tabCtrlSettings.SelectedIndex = 0
        Me.tabCtrlSettings.Size = New System.Drawing.Size(351, 283)
        Me.tabCtrlSettings.TabIndex = 74
        '
        'tpVideoA
        '
        Me.tpVideoA.Controls.Add(Me.txtVideoCodec)
        Me.tpVideoA.Controls.Add(Me.txtVideoFmt)
        Me.tpVideoA.Controls.Add(Me.btnAddPreset)
        Me.tpVideoA.Controls.Add(Me.chkKeepDAR)
        Me.tpVideoA.Controls.Add(Me.hlPad)
        Me.tpVideoA.Controls.Add(Me.chkDuration)
        Me.tpVideoA.Controls.Add(Me.lblCustomRes)
        Me.tpVideoA.Controls.Add(Me.lblFrameRate)
        Me.tpVideoA.Controls.Add(Me.lblClipDurationSecs)
        Me.tpVideoA.Controls.Add(Me.lblFrameRateFPS)
        Me.tpVideoA.Controls.Add(Me.hlCrop)
        Me.tpVideoA.Controls.Add(Me.txtClipDuration)
        Me.tpVideoA.Controls.Add(Me.txtFrameRate)
        Me.tpVideoA.Controls.Add(Me.Label24)
        Me.tpVideoA.Controls.Add(Me.txtCustHeight)
        Me.tpVideoA.Controls.Add(Me.txtCustWidth)
        Me.tpVideoA.Controls.Add(Me.lblGOP_Size)
        Me.tpVideoA.Controls.Add(Me.cmbGOP_Size)
        Me.tpVideoA.Controls.Add(Me.cmbFieldOrder)
        Me.tpVideoA.Controls.Add(Me.chkDnrlce)
        Me.tpVideoA.Controls.Add(Me.chkTwoPass)
        Me.tpVideoA.Controls.Add(Me.chkHighQuality)
        Me.tpVideoA.Controls.Add(Me.lblStandard)
        Me.tpVideoA.Controls.Add(Me.cmbStandard)
        Me.tpVideoA.Controls.Add(Me.lblAspectRatio)
        Me.tpVideoA.Controls.Add(Me.cmbAspectRatio)
        Me.tpVideoA.Controls.Add(Me.lblPresets)
        Me.tpVideoA.Controls.Add(Me.cmbPresets)
        Me.tpVideoA.Controls.Add(Me.lblResolution)
        Me.tpVideoA.Controls.Add(Me.cmbResolution)
        Me.tpVideoA.Controls.Add(Me.lblBitrate)
        Me.tpVideoA.Controls.Add(Me.cmbVideoBitrate)
        Me.tpVideoA.Location = New System.Drawing.Point(4, 24)
        Me.tpVideoA.Name = "tpVideoA"
        Me.tpVideoA.Padding = New System.Windows.Forms.Padding(3)
        Me.tpVideoA.Size = New System.Drawing.Size(343, 255)
        Me.tpVideoA.TabIndex = 0
        Me.tpVideoA.Tag = ""
        Me.tpVideoA.Text = "Video (a)"
        Me.tpVideoA.UseVisualStyleBackColor = True
        '
        'txtVideoCodec
        '
        Me.txtVideoCodec.Location = New System.Drawing.Point(186, 232)
        Me.txtVideoCodec.Name = "txtVideoCodec"
        Me.txtVideoCodec.ReadOnly = True
        Me.txtVideoCodec.Size = New System.Drawing.Size(100, 21)
        Me.txtVideoCodec.TabIndex = 88
        Me.txtVideoCodec.Visible = False
        '
        'txtVideoFmt
        '
        Me.txtVideoFmt.Location = New System.Drawing.Point(6, 232)
        Me.txtVideoFmt.Name = "txtVideoFmt"
        Me.txtVideoFmt.ReadOnly = True
        Me.txtVideoFmt.Size = New System.Drawing.Size(100, 21)
        Me.txtVideoFmt.TabIndex = 87
        Me.txtVideoFmt.Visible = False
        '
        'chkKeepDAR
        '
        Me.chkKeepDAR.AutoSize = True
        Me.chkKeepDAR.Location = New System.Drawing.Point(186, 155)
        Me.chkKeepDAR.Name = "chkKeepDAR"
        Me.chkKeepDAR.Size = New System.Drawing.Size(129, 19)
        Me.chkKeepDAR.TabIndex = 85
        Me.chkKeepDAR.Text = "Keep Aspect Ratio "
        Me.chkKeepDAR.UseVisualStyleBackColor = True
        '
        'hlPad
        '
        Me.hlPad.AutoSize = True
        Me.hlPad.Location = New System.Drawing.Point(47, 235)
        Me.hlPad.Name = "hlPad"
        Me.hlPad.Size = New System.Drawing.Size(29, 15)
        Me.hlPad.TabIndex = 84
        Me.hlPad.TabStop = True
        Me.hlPad.Text = "Pad"
        Me.hlPad.Visible = False
        '
        'chkDuration
        '
        Me.chkDuration.AutoSize = True
        Me.chkDuration.Checked = My.MySettings.Default.sDuration
        Me.chkDuration.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sDuration", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkDuration.Location = New System.Drawing.Point(186, 13)
        Me.chkDuration.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkDuration.Name = "chkDuration"
        Me.chkDuration.Size = New System.Drawing.Size(73, 19)
        Me.chkDuration.TabIndex = 83
        Me.chkDuration.Text = "Duration"
        Me.chkDuration.UseVisualStyleBackColor = True
        '
        'lblCustomRes
        '
        Me.lblCustomRes.AutoSize = True
        Me.lblCustomRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomRes.Location = New System.Drawing.Point(183, 108)
        Me.lblCustomRes.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCustomRes.Name = "lblCustomRes"
        Me.lblCustomRes.Size = New System.Drawing.Size(98, 13)
        Me.lblCustomRes.TabIndex = 82
        Me.lblCustomRes.Text = "Custom Resolution "
        '
        'lblFrameRate
        '
        Me.lblFrameRate.AutoSize = True
        Me.lblFrameRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrameRate.Location = New System.Drawing.Point(183, 62)
        Me.lblFrameRate.Name = "lblFrameRate"
        Me.lblFrameRate.Size = New System.Drawing.Size(62, 13)
        Me.lblFrameRate.TabIndex = 81
        Me.lblFrameRate.Text = "Frame Rate"
        '
        'lblClipDurationSecs
        '
        Me.lblClipDurationSecs.AutoSize = True
        Me.lblClipDurationSecs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClipDurationSecs.Location = New System.Drawing.Point(267, 39)
        Me.lblClipDurationSecs.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.lblClipDurationSecs.Name = "lblClipDurationSecs"
        Me.lblClipDurationSecs.Size = New System.Drawing.Size(37, 13)
        Me.lblClipDurationSecs.TabIndex = 79
        Me.lblClipDurationSecs.Text = "Sec(s)"
        '
        'lblFrameRateFPS
        '
        Me.lblFrameRateFPS.AutoSize = True
        Me.lblFrameRateFPS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrameRateFPS.Location = New System.Drawing.Point(267, 83)
        Me.lblFrameRateFPS.Margin = New System.Windows.Forms.Padding(3)
        Me.lblFrameRateFPS.Name = "lblFrameRateFPS"
        Me.lblFrameRateFPS.Size = New System.Drawing.Size(21, 13)
        Me.lblFrameRateFPS.TabIndex = 78
        Me.lblFrameRateFPS.Text = "fps"
        '
        'hlCrop
        '
        Me.hlCrop.AutoSize = True
        Me.hlCrop.Location = New System.Drawing.Point(6, 235)
        Me.hlCrop.Name = "hlCrop"
        Me.hlCrop.Size = New System.Drawing.Size(33, 15)
        Me.hlCrop.TabIndex = 77
        Me.hlCrop.TabStop = True
        Me.hlCrop.Text = "Crop"
        Me.hlCrop.Visible = False
        '
        'txtClipDuration
        '
        Me.txtClipDuration.DecimalPlaces = 1
        Me.txtClipDuration.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtClipDuration.Location = New System.Drawing.Point(186, 35)
        Me.txtClipDuration.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtClipDuration.Maximum = New Decimal(New Integer() {18000, 0, 0, 0})
        Me.txtClipDuration.Name = "txtClipDuration"
        Me.txtClipDuration.Size = New System.Drawing.Size(80, 21)
        Me.txtClipDuration.TabIndex = 75
        '
        'txtFrameRate
        '
        Me.txtFrameRate.Location = New System.Drawing.Point(186, 79)
        Me.txtFrameRate.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtFrameRate.Name = "txtFrameRate"
        Me.txtFrameRate.Size = New System.Drawing.Size(80, 21)
        Me.txtFrameRate.TabIndex = 74
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(241, 129)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(12, 13)
        Me.Label24.TabIndex = 73
        Me.Label24.Text = "x"
        '
        'txtCustHeight
        '
        Me.txtCustHeight.Enabled = False
        Me.txtCustHeight.Location = New System.Drawing.Point(259, 125)
        Me.txtCustHeight.MaxLength = 4
        Me.txtCustHeight.Name = "txtCustHeight"
        Me.txtCustHeight.Size = New System.Drawing.Size(51, 21)
        Me.txtCustHeight.TabIndex = 72
        Me.txtCustHeight.Text = "480"
        '
        'txtCustWidth
        '
        Me.txtCustWidth.Enabled = False
        Me.txtCustWidth.Location = New System.Drawing.Point(186, 125)
        Me.txtCustWidth.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.txtCustWidth.MaxLength = 4
        Me.txtCustWidth.Name = "txtCustWidth"
        Me.txtCustWidth.Size = New System.Drawing.Size(51, 21)
        Me.txtCustWidth.TabIndex = 71
        Me.txtCustWidth.Text = "720"
        '
        'lblGOP_Size
        '
        Me.lblGOP_Size.AutoSize = True
        Me.lblGOP_Size.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGOP_Size.Location = New System.Drawing.Point(6, 194)
        Me.lblGOP_Size.Margin = New System.Windows.Forms.Padding(3)
        Me.lblGOP_Size.Name = "lblGOP_Size"
        Me.lblGOP_Size.Size = New System.Drawing.Size(53, 13)
        Me.lblGOP_Size.TabIndex = 70
        Me.lblGOP_Size.Text = "GOP Size"
        '
        'chkDnrlce
        '
        Me.chkDnrlce.AutoSize = True
        Me.chkDnrlce.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDnrlce.Location = New System.Drawing.Point(186, 211)
        Me.chkDnrlce.Name = "chkDnrlce"
        Me.chkDnrlce.Size = New System.Drawing.Size(80, 17)
        Me.chkDnrlce.TabIndex = 66
        Me.chkDnrlce.Text = "Deinterlace"
        Me.chkDnrlce.UseVisualStyleBackColor = True
        '
        'chkTwoPass
        '
        Me.chkTwoPass.AutoSize = True
        Me.chkTwoPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTwoPass.Location = New System.Drawing.Point(267, 184)
        Me.chkTwoPass.Name = "chkTwoPass"
        Me.chkTwoPass.Size = New System.Drawing.Size(58, 17)
        Me.chkTwoPass.TabIndex = 65
        Me.chkTwoPass.Text = "2-Pass"
        Me.chkTwoPass.UseVisualStyleBackColor = True
        '
        'chkHighQuality
        '
        Me.chkHighQuality.AutoSize = True
        Me.chkHighQuality.Checked = True
        Me.chkHighQuality.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHighQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighQuality.Location = New System.Drawing.Point(186, 184)
        Me.chkHighQuality.Name = "chkHighQuality"
        Me.chkHighQuality.Size = New System.Drawing.Size(71, 17)
        Me.chkHighQuality.TabIndex = 64
        Me.chkHighQuality.Text = "Hi Quality"
        Me.chkHighQuality.UseVisualStyleBackColor = True
        '
        'lblStandard
        '
        Me.lblStandard.AutoSize = True
        Me.lblStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandard.Location = New System.Drawing.Point(6, 62)
        Me.lblStandard.Margin = New System.Windows.Forms.Padding(3)
        Me.lblStandard.Name = "lblStandard"
        Me.lblStandard.Size = New System.Drawing.Size(50, 13)
        Me.lblStandard.TabIndex = 62
        Me.lblStandard.Text = "Standard"
        '
        'cmbStandard
        '
        Me.cmbStandard.AutoCompleteCustomSource.AddRange(New String() {"NTSC", "PAL"})
        Me.cmbStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStandard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStandard.FormattingEnabled = True
        Me.cmbStandard.Items.AddRange(New Object() {"NTSC", "PAL"})
        Me.cmbStandard.Location = New System.Drawing.Point(6, 79)
        Me.cmbStandard.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmbStandard.Name = "cmbStandard"
        Me.cmbStandard.Size = New System.Drawing.Size(74, 21)
        Me.cmbStandard.TabIndex = 61
        '
        'lblAspectRatio
        '
        Me.lblAspectRatio.AutoSize = True
        Me.lblAspectRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAspectRatio.Location = New System.Drawing.Point(90, 62)
        Me.lblAspectRatio.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAspectRatio.Name = "lblAspectRatio"
        Me.lblAspectRatio.Size = New System.Drawing.Size(68, 13)
        Me.lblAspectRatio.TabIndex = 60
        Me.lblAspectRatio.Text = "Aspect Ratio"
        '
        'cmbAspectRatio
        '
        Me.cmbAspectRatio.AutoCompleteCustomSource.AddRange(New String() {"4:3", "16:9", "2:21", "1:1"})
        Me.cmbAspectRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAspectRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAspectRatio.FormattingEnabled = True
        Me.cmbAspectRatio.Items.AddRange(New Object() {"4:3", "3:2", "16:9", "1.85:1", "2.21:1", "2.39:1", "1:1"})
        Me.cmbAspectRatio.Location = New System.Drawing.Point(91, 79)
        Me.cmbAspectRatio.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmbAspectRatio.Name = "cmbAspectRatio"
        Me.cmbAspectRatio.Size = New System.Drawing.Size(64, 21)
        Me.cmbAspectRatio.TabIndex = 59
        '
        'lblPresets
        '
        Me.lblPresets.AutoSize = True
        Me.lblPresets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPresets.Location = New System.Drawing.Point(6, 19)
        Me.lblPresets.Name = "lblPresets"
        Me.lblPresets.Size = New System.Drawing.Size(42, 13)
        Me.lblPresets.TabIndex = 58
        Me.lblPresets.Text = "Presets"
        '
        'lblResolution
        '
        Me.lblResolution.AutoSize = True
        Me.lblResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResolution.Location = New System.Drawing.Point(6, 106)
        Me.lblResolution.Margin = New System.Windows.Forms.Padding(3)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(57, 13)
        Me.lblResolution.TabIndex = 55
        Me.lblResolution.Text = "Resolution"
        '
        'cmbResolution
        '
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Location = New System.Drawing.Point(6, 123)
        Me.cmbResolution.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(130, 21)
        Me.cmbResolution.TabIndex = 47
        '
        'lblBitrate
        '
        Me.lblBitrate.AutoSize = True
        Me.lblBitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBitrate.Location = New System.Drawing.Point(6, 150)
        Me.lblBitrate.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBitrate.Name = "lblBitrate"
        Me.lblBitrate.Size = New System.Drawing.Size(40, 13)
        Me.lblBitrate.TabIndex = 53
        Me.lblBitrate.Text = "Bitrate "
        '
        'tpaVideoB
        '
        Me.tpaVideoB.Controls.Add(Me.btnShowCropPad)
        Me.tpaVideoB.Controls.Add(Me.chkPad)
        Me.tpaVideoB.Controls.Add(Me.chkCrop)
        Me.tpaVideoB.Controls.Add(Me.Label33)
        Me.tpaVideoB.Controls.Add(Me.txtSequence)
        Me.tpaVideoB.Controls.Add(Me.grpPad)
        Me.tpaVideoB.Controls.Add(Me.grpCrop)
        Me.tpaVideoB.Location = New System.Drawing.Point(4, 24)
        Me.tpaVideoB.Name = "tpaVideoB"
        Me.tpaVideoB.Padding = New System.Windows.Forms.Padding(3)
        Me.tpaVideoB.Size = New System.Drawing.Size(343, 255)
        Me.tpaVideoB.TabIndex = 3
        Me.tpaVideoB.Text = "Video (b)"
        Me.tpaVideoB.UseVisualStyleBackColor = True
        '
        'btnShowCropPad
        '
        Me.btnShowCropPad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowCropPad.Enabled = False
        Me.btnShowCropPad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowCropPad.Location = New System.Drawing.Point(121, 229)
        Me.btnShowCropPad.Name = "btnShowCropPad"
        Me.btnShowCropPad.Size = New System.Drawing.Size(100, 23)
        Me.btnShowCropPad.TabIndex = 86
        Me.btnShowCropPad.TabStop = False
        Me.btnShowCropPad.Text = "OK"
        Me.btnShowCropPad.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 157)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(99, 15)
        Me.Label33.TabIndex = 84
        Me.Label33.Text = "ffmpeg option(s):"
        '
        'txtSequence
        '
        Me.txtSequence.Location = New System.Drawing.Point(15, 176)
        Me.txtSequence.Multiline = True
        Me.txtSequence.Name = "txtSequence"
        Me.txtSequence.ReadOnly = True
        Me.txtSequence.Size = New System.Drawing.Size(313, 50)
        Me.txtSequence.TabIndex = 74
        '
        'grpPad
        '
        Me.grpPad.Controls.Add(Me.CheckBox1)
        Me.grpPad.Controls.Add(Me.chkSyncPad)
        Me.grpPad.Controls.Add(Me.upDnPadRight)
        Me.grpPad.Controls.Add(Me.upDnPadBtm)
        Me.grpPad.Controls.Add(Me.UpDnPadLeft)
        Me.grpPad.Controls.Add(Me.UpDnPadTop)
        Me.grpPad.Location = New System.Drawing.Point(176, 8)
        Me.grpPad.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.grpPad.Name = "grpPad"
        Me.grpPad.Size = New System.Drawing.Size(152, 128)
        Me.grpPad.TabIndex = 70
        Me.grpPad.TabStop = False
        Me.grpPad.Text = "Pad"
        '
        'chkSyncPad
        '
        Me.chkSyncPad.AutoSize = True
        Me.chkSyncPad.Checked = My.MySettings.Default.cSynchPadChecked
        Me.chkSyncPad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyncPad.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "cSynchPadChecked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkSyncPad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSyncPad.Location = New System.Drawing.Point(96, 105)
        Me.chkSyncPad.Name = "chkSyncPad"
        Me.chkSyncPad.Size = New System.Drawing.Size(50, 17)
        Me.chkSyncPad.TabIndex = 68
        Me.chkSyncPad.Text = "Sync"
        Me.chkSyncPad.UseVisualStyleBackColor = True
        '
        'grpCrop
        '
        Me.grpCrop.Controls.Add(Me.chkSyncCrop)
        Me.grpCrop.Controls.Add(Me.upDnCropRight)
        Me.grpCrop.Controls.Add(Me.upDnCropBtm)
        Me.grpCrop.Controls.Add(Me.upDnCropLeft)
        Me.grpCrop.Controls.Add(Me.upDnCropTop)
        Me.grpCrop.Location = New System.Drawing.Point(15, 8)
        Me.grpCrop.Margin = New System.Windows.Forms.Padding(12, 3, 3, 3)
        Me.grpCrop.Name = "grpCrop"
        Me.grpCrop.Size = New System.Drawing.Size(152, 128)
        Me.grpCrop.TabIndex = 69
        Me.grpCrop.TabStop = False
        Me.grpCrop.Text = "Crop"
        '
        'chkSyncCrop
        '
        Me.chkSyncCrop.AutoSize = True
        Me.chkSyncCrop.Checked = My.MySettings.Default.cSyncCropChecked
        Me.chkSyncCrop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyncCrop.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "cSyncCropChecked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkSyncCrop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSyncCrop.Location = New System.Drawing.Point(96, 105)
        Me.chkSyncCrop.Name = "chkSyncCrop"
        Me.chkSyncCrop.Size = New System.Drawing.Size(50, 17)
        Me.chkSyncCrop.TabIndex = 68
        Me.chkSyncCrop.Text = "Sync"
        Me.chkSyncCrop.UseVisualStyleBackColor = True
        '
        'tpAudio
        '
        Me.tpAudio.Controls.Add(Me.ToolTipText)
        Me.tpAudio.Controls.Add(Me.GroupBox2)
        Me.tpAudio.Controls.Add(Me.Label23)
        Me.tpAudio.Controls.Add(Me.Label7)
        Me.tpAudio.Controls.Add(Me.Label5)
        Me.tpAudio.Controls.Add(Me.cmbSamplingFreq)
        Me.tpAudio.Controls.Add(Me.Label12)
        Me.tpAudio.Controls.Add(Me.cmbAudioCodec)
        Me.tpAudio.Controls.Add(Me.Label9)
        Me.tpAudio.Controls.Add(Me.cmbAudioBitrate)
        Me.tpAudio.Controls.Add(Me.Label4)
        Me.tpAudio.Controls.Add(Me.cmbCHs)
        Me.tpAudio.Location = New System.Drawing.Point(4, 24)
        Me.tpAudio.Name = "tpAudio"
        Me.tpAudio.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAudio.Size = New System.Drawing.Size(343, 255)
        Me.tpAudio.TabIndex = 1
        Me.tpAudio.Tag = ""
        Me.tpAudio.Text = "Audio"
        Me.tpAudio.UseVisualStyleBackColor = True
        '
        'ToolTipText
        '
        Me.ToolTipText.Location = New System.Drawing.Point(11, 181)
        Me.ToolTipText.Multiline = True
        Me.ToolTipText.Name = "ToolTipText"
        Me.ToolTipText.ReadOnly = True
        Me.ToolTipText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ToolTipText.Size = New System.Drawing.Size(316, 60)
        Me.ToolTipText.TabIndex = 63
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtOffset)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtAsync)
        Me.GroupBox2.Controls.Add(Me.chkCopyTs)
        Me.GroupBox2.Location = New System.Drawing.Point(198, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(129, 99)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = ""
        Me.GroupBox2.Text = "More Options"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 15)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "-itsoffset"
        Me.Label3.Visible = False
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(62, 76)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(56, 21)
        Me.txtOffset.TabIndex = 64
        Me.txtOffset.Tag = resources.GetString("txtOffset.Tag")
        Me.txtOffset.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "-async"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(164, 110)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 13)
        Me.Label23.TabIndex = 59
        Me.Label23.Text = "KHz"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(164, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "kbps"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Sampling Freq"
        '
        'cmbSamplingFreq
        '
        Me.cmbSamplingFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSamplingFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSamplingFreq.FormattingEnabled = True
        Me.cmbSamplingFreq.Items.AddRange(New Object() {"16000", "22050", "24000", "32000", "44100", "48000"})
        Me.cmbSamplingFreq.Location = New System.Drawing.Point(88, 106)
        Me.cmbSamplingFreq.Margin = New System.Windows.Forms.Padding(10)
        Me.cmbSamplingFreq.Name = "cmbSamplingFreq"
        Me.cmbSamplingFreq.Size = New System.Drawing.Size(73, 21)
        Me.cmbSamplingFreq.TabIndex = 56
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Format"
        '
        'cmbAudioCodec
        '
        Me.cmbAudioCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAudioCodec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAudioCodec.FormattingEnabled = True
        Me.cmbAudioCodec.Items.AddRange(New Object() {"AC3", "MP2"})
        Me.cmbAudioCodec.Location = New System.Drawing.Point(88, 65)
        Me.cmbAudioCodec.Margin = New System.Windows.Forms.Padding(10)
        Me.cmbAudioCodec.Name = "cmbAudioCodec"
        Me.cmbAudioCodec.Size = New System.Drawing.Size(73, 21)
        Me.cmbAudioCodec.TabIndex = 52
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Quality "
        '
        'cmbAudioBitrate
        '
        Me.cmbAudioBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAudioBitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAudioBitrate.FormattingEnabled = True
        Me.cmbAudioBitrate.Location = New System.Drawing.Point(88, 147)
        Me.cmbAudioBitrate.Margin = New System.Windows.Forms.Padding(10)
        Me.cmbAudioBitrate.Name = "cmbAudioBitrate"
        Me.cmbAudioBitrate.Size = New System.Drawing.Size(73, 21)
        Me.cmbAudioBitrate.TabIndex = 51
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "Channels"
        '
        'cmbCHs
        '
        Me.cmbCHs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCHs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCHs.FormattingEnabled = True
        Me.cmbCHs.Items.AddRange(New Object() {"2", "6"})
        Me.cmbCHs.Location = New System.Drawing.Point(88, 24)
        Me.cmbCHs.Margin = New System.Windows.Forms.Padding(10)
        Me.cmbCHs.Name = "cmbCHs"
        Me.cmbCHs.Size = New System.Drawing.Size(73, 21)
        Me.cmbCHs.TabIndex = 50
        '
        'tpDevices
        '
        Me.tpDevices.Controls.Add(Me.lblSendTo)
        Me.tpDevices.Controls.Add(Me.lblBrowser)
        Me.tpDevices.Controls.Add(Me.txtMscPath)
        Me.tpDevices.Controls.Add(Me.btnNewMtpFolder)
        Me.tpDevices.Controls.Add(Me.btnMtpSetup)
        Me.tpDevices.Controls.Add(Me.Label10)
        Me.tpDevices.Controls.Add(Me.rbMsc)
        Me.tpDevices.Controls.Add(Me.btnDeviceInfo)
        Me.tpDevices.Controls.Add(Me.Label6)
        Me.tpDevices.Controls.Add(Me.btnSaveWpdSettings)
        Me.tpDevices.Controls.Add(Me.cmbDeviceList)
        Me.tpDevices.Controls.Add(Me.btnMscPath)
        Me.tpDevices.Controls.Add(Me.chkSendToWpd)
        Me.tpDevices.Controls.Add(Me.cmbDevDir)
        Me.tpDevices.Controls.Add(Me.rbMtp)
        Me.tpDevices.Location = New System.Drawing.Point(4, 24)
        Me.tpDevices.Name = "tpDevices"
        Me.tpDevices.Size = New System.Drawing.Size(343, 255)
        Me.tpDevices.TabIndex = 4
        Me.tpDevices.Text = "Portable Devices"
        Me.tpDevices.UseVisualStyleBackColor = True
        '
        'lblSendTo
        '
        Me.lblSendTo.AutoSize = True
        Me.lblSendTo.Location = New System.Drawing.Point(7, 100)
        Me.lblSendTo.Name = "lblSendTo"
        Me.lblSendTo.Size = New System.Drawing.Size(56, 15)
        Me.lblSendTo.TabIndex = 38
        Me.lblSendTo.Text = "Send To:"
        '
        'lblBrowser
        '
        Me.lblBrowser.Location = New System.Drawing.Point(70, 8)
        Me.lblBrowser.Name = "lblBrowser"
        Me.lblBrowser.Size = New System.Drawing.Size(232, 14)
        Me.lblBrowser.TabIndex = 30
        Me.lblBrowser.Text = "**Read only.  Use file browser button**"
        Me.lblBrowser.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtMscPath
        '
        Me.txtMscPath.Location = New System.Drawing.Point(70, 24)
        Me.txtMscPath.Name = "txtMscPath"
        Me.txtMscPath.ReadOnly = True
        Me.txtMscPath.Size = New System.Drawing.Size(232, 21)
        Me.txtMscPath.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(11, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(320, 2)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Label10"
        '
        'rbMsc
        '
        Me.rbMsc.AutoSize = True
        Me.rbMsc.Checked = True
        Me.rbMsc.Location = New System.Drawing.Point(9, 25)
        Me.rbMsc.Name = "rbMsc"
        Me.rbMsc.Size = New System.Drawing.Size(55, 19)
        Me.rbMsc.TabIndex = 0
        Me.rbMsc.TabStop = True
        Me.rbMsc.Text = "MSC "
        Me.rbMsc.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(11, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(320, 2)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Label6"
        '
        'cmbDeviceList
        '
        Me.cmbDeviceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeviceList.FormattingEnabled = True
        Me.cmbDeviceList.Location = New System.Drawing.Point(70, 62)
        Me.cmbDeviceList.Name = "cmbDeviceList"
        Me.cmbDeviceList.Size = New System.Drawing.Size(182, 23)
        Me.cmbDeviceList.TabIndex = 33
        '
        'btnMscPath
        '
        Me.btnMscPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMscPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMscPath.Location = New System.Drawing.Point(308, 24)
        Me.btnMscPath.Name = "btnMscPath"
        Me.btnMscPath.Size = New System.Drawing.Size(25, 20)
        Me.btnMscPath.TabIndex = 24
        Me.btnMscPath.Text = "..."
        Me.btnMscPath.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMscPath.UseVisualStyleBackColor = True
        '
        'chkSendToWpd
        '
        Me.chkSendToWpd.AutoSize = True
        Me.chkSendToWpd.Location = New System.Drawing.Point(13, 225)
        Me.chkSendToWpd.Name = "chkSendToWpd"
        Me.chkSendToWpd.Size = New System.Drawing.Size(157, 19)
        Me.chkSendToWpd.TabIndex = 25
        Me.chkSendToWpd.Text = "Send to Portable Device"
        Me.chkSendToWpd.UseVisualStyleBackColor = True
        '
        'cmbDevDir
        '
        Me.cmbDevDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDevDir.FormattingEnabled = True
        Me.cmbDevDir.Location = New System.Drawing.Point(70, 96)
        Me.cmbDevDir.Name = "cmbDevDir"
        Me.cmbDevDir.Size = New System.Drawing.Size(182, 23)
        Me.cmbDevDir.TabIndex = 34
        '
        'rbMtp
        '
        Me.rbMtp.AutoSize = True
        Me.rbMtp.Location = New System.Drawing.Point(8, 66)
        Me.rbMtp.Name = "rbMtp"
        Me.rbMtp.Size = New System.Drawing.Size(51, 19)
        Me.rbMtp.TabIndex = 32
        Me.rbMtp.Text = "MTP"
        Me.rbMtp.UseVisualStyleBackColor = True
        '
        'tpSettings
        '
        Me.tpSettings.Controls.Add(Me.Label2)
        Me.tpSettings.Controls.Add(Me.grpProcessing)
        Me.tpSettings.Controls.Add(Me.chkShowExtPro)
        Me.tpSettings.Controls.Add(Me.chkShutDn)
        Me.tpSettings.Controls.Add(Me.btnShowFileTypes)
        Me.tpSettings.Controls.Add(Me.chkOverWriteOn)
        Me.tpSettings.Controls.Add(Me.chkDeleteLgs)
        Me.tpSettings.Location = New System.Drawing.Point(4, 24)
        Me.tpSettings.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.tpSettings.Name = "tpSettings"
        Me.tpSettings.Size = New System.Drawing.Size(343, 255)
        Me.tpSettings.TabIndex = 2
        Me.tpSettings.Tag = ""
        Me.tpSettings.Text = "Settings"
        Me.tpSettings.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(11, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(321, 2)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Label2"
        '
        'grpProcessing
        '
        Me.grpProcessing.Controls.Add(Me.chkDemux)
        Me.grpProcessing.Controls.Add(Me.chkReCode)
        Me.grpProcessing.Controls.Add(Me.chkRemoveAd)
        Me.grpProcessing.Location = New System.Drawing.Point(7, 11)
        Me.grpProcessing.Name = "grpProcessing"
        Me.grpProcessing.Size = New System.Drawing.Size(322, 113)
        Me.grpProcessing.TabIndex = 89
        '
        'chkDemux
        '
        Me.chkDemux.AutoSize = True
        Me.chkDemux.Checked = True
        Me.chkDemux.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDemux.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDemux.Location = New System.Drawing.Point(5, 74)
        Me.chkDemux.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkDemux.Name = "chkDemux"
        Me.chkDemux.Size = New System.Drawing.Size(106, 17)
        Me.chkDemux.TabIndex = 2
        Me.chkDemux.Text = "Demux ( ffmpeg )"
        Me.chkDemux.UseVisualStyleBackColor = True
        '
        'chkReCode
        '
        Me.chkReCode.AutoSize = True
        Me.chkReCode.Checked = True
        Me.chkReCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReCode.Location = New System.Drawing.Point(5, 16)
        Me.chkReCode.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkReCode.Name = "chkReCode"
        Me.chkReCode.Size = New System.Drawing.Size(127, 17)
        Me.chkReCode.TabIndex = 0
        Me.chkReCode.Text = "Re-Encode ( ffmpeg )"
        Me.chkReCode.UseVisualStyleBackColor = True
        '
        'chkRemoveAd
        '
        Me.chkRemoveAd.AutoSize = True
        Me.chkRemoveAd.Checked = True
        Me.chkRemoveAd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoveAd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemoveAd.Location = New System.Drawing.Point(5, 45)
        Me.chkRemoveAd.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkRemoveAd.Name = "chkRemoveAd"
        Me.chkRemoveAd.Size = New System.Drawing.Size(121, 17)
        Me.chkRemoveAd.TabIndex = 1
        Me.chkRemoveAd.Text = "Ad Scan ( comskip )"
        Me.chkRemoveAd.UseVisualStyleBackColor = True
        '
        'chkShowExtPro
        '
        Me.chkShowExtPro.AutoSize = True
        Me.chkShowExtPro.Checked = My.MySettings.Default.sShowExtPro
        Me.chkShowExtPro.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowExtPro.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sShowExtPro", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkShowExtPro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowExtPro.Location = New System.Drawing.Point(12, 193)
        Me.chkShowExtPro.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkShowExtPro.Name = "chkShowExtPro"
        Me.chkShowExtPro.Size = New System.Drawing.Size(146, 17)
        Me.chkShowExtPro.TabIndex = 88
        Me.chkShowExtPro.Text = "Show External Processes"
        Me.chkShowExtPro.UseVisualStyleBackColor = True
        '
        'chkShutDn
        '
        Me.chkShutDn.AutoSize = True
        Me.chkShutDn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShutDn.Location = New System.Drawing.Point(12, 164)
        Me.chkShutDn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkShutDn.Name = "chkShutDn"
        Me.chkShutDn.Size = New System.Drawing.Size(91, 17)
        Me.chkShutDn.TabIndex = 87
        Me.chkShutDn.Text = "Shutdown PC"
        Me.chkShutDn.UseVisualStyleBackColor = True
        '
        'btnShowFileTypes
        '
        Me.btnShowFileTypes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowFileTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowFileTypes.Location = New System.Drawing.Point(290, 162)
        Me.btnShowFileTypes.Name = "btnShowFileTypes"
        Me.btnShowFileTypes.Size = New System.Drawing.Size(25, 20)
        Me.btnShowFileTypes.TabIndex = 86
        Me.btnShowFileTypes.Text = "..."
        Me.btnShowFileTypes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnShowFileTypes.UseVisualStyleBackColor = True
        '
        'chkOverWriteOn
        '
        Me.chkOverWriteOn.AutoSize = True
        Me.chkOverWriteOn.Checked = My.MySettings.Default.sOverWrite
        Me.chkOverWriteOn.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sOverWrite", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkOverWriteOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOverWriteOn.Location = New System.Drawing.Point(184, 193)
        Me.chkOverWriteOn.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkOverWriteOn.Name = "chkOverWriteOn"
        Me.chkOverWriteOn.Size = New System.Drawing.Size(88, 17)
        Me.chkOverWriteOn.TabIndex = 85
        Me.chkOverWriteOn.Text = "Overwrite On"
        Me.chkOverWriteOn.UseVisualStyleBackColor = True
        '
        'chkDeleteLgs
        '
        Me.chkDeleteLgs.AutoSize = True
        Me.chkDeleteLgs.Checked = My.MySettings.Default.sDeleteLogs
        Me.chkDeleteLgs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeleteLgs.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sDeleteLogs", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkDeleteLgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteLgs.Location = New System.Drawing.Point(184, 164)
        Me.chkDeleteLgs.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkDeleteLgs.Name = "chkDeleteLgs"
        Me.chkDeleteLgs.Size = New System.Drawing.Size(108, 17)
        Me.chkDeleteLgs.TabIndex = 84
        Me.chkDeleteLgs.Text = "Delete Extra Files"
        Me.chkDeleteLgs.UseVisualStyleBackColor = True
        '
        'chkAutoResolution
        '
        Me.chkAutoResolution.AutoSize = True
        Me.chkAutoResolution.Checked = My.MySettings.Default.sAutoResolution
        Me.chkAutoResolution.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sAutoResolution", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAutoResolution.Location = New System.Drawing.Point(398, 194)
        Me.chkAutoResolution.Name = "chkAutoResolution"
        Me.chkAutoResolution.Size = New System.Drawing.Size(50, 19)
        Me.chkAutoResolution.TabIndex = 63
        Me.chkAutoResolution.Text = "Auto"
        Me.chkAutoResolution.UseVisualStyleBackColor = True
        Me.chkAutoResolution.Visible = False
        '
        'grpSetting
        '
        Me.grpSetting.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.grpSetting.BackColor = System.Drawing.Color.Transparent
        Me.grpSetting.Controls.Add(Me.Panel1)
        Me.grpSetting.Controls.Add(Me.tabCtrlSettings)
        Me.grpSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSetting.Location = New System.Drawing.Point(421, 60)
        Me.grpSetting.Name = "grpSetting"
        Me.grpSetting.Size = New System.Drawing.Size(367, 308)
        Me.grpSetting.TabIndex = 2
        Me.grpSetting.TabStop = False
        Me.grpSetting.Text = "Universal Settings "
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(339, 17)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(27, 23)
        Me.Panel1.TabIndex = 75
        '
        'cmdGo
        '
        Me.cmdGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGo.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGo.ForeColor = System.Drawing.Color.Green
        Me.cmdGo.Location = New System.Drawing.Point(480, 517)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(117, 38)
        Me.cmdGo.TabIndex = 3
        Me.cmdGo.Text = "Start!"
        Me.cmdGo.UseVisualStyleBackColor = True
        '
        'cmdCancelProcesses
        '
        Me.cmdCancelProcesses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelProcesses.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelProcesses.ForeColor = System.Drawing.Color.Red
        Me.cmdCancelProcesses.Location = New System.Drawing.Point(603, 517)
        Me.cmdCancelProcesses.Name = "cmdCancelProcesses"
        Me.cmdCancelProcesses.Size = New System.Drawing.Size(117, 38)
        Me.cmdCancelProcesses.TabIndex = 64
        Me.cmdCancelProcesses.Text = "Cancel"
        Me.cmdCancelProcesses.UseVisualStyleBackColor = True
        '
        'cmdSelAll
        '
        Me.cmdSelAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelAll.Location = New System.Drawing.Point(2, 213)
        Me.cmdSelAll.Name = "cmdSelAll"
        Me.cmdSelAll.Size = New System.Drawing.Size(76, 23)
        Me.cmdSelAll.TabIndex = 2
        Me.cmdSelAll.Text = "Select All"
        Me.cmdSelAll.UseVisualStyleBackColor = True
        '
        'cmdSelNone
        '
        Me.cmdSelNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelNone.Location = New System.Drawing.Point(160, 213)
        Me.cmdSelNone.Name = "cmdSelNone"
        Me.cmdSelNone.Size = New System.Drawing.Size(76, 23)
        Me.cmdSelNone.TabIndex = 4
        Me.cmdSelNone.Text = "Select None"
        Me.cmdSelNone.UseVisualStyleBackColor = True
        '
        'btnSrcPath
        '
        Me.btnSrcPath.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSrcPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSrcPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSrcPath.Location = New System.Drawing.Point(368, 21)
        Me.btnSrcPath.Name = "btnSrcPath"
        Me.btnSrcPath.Size = New System.Drawing.Size(25, 20)
        Me.btnSrcPath.TabIndex = 1
        Me.btnSrcPath.Text = "..."
        Me.btnSrcPath.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSrcPath.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(242, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 52
        Me.Label8.Text = "Video Stream:"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(271, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(30, 13)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "Size:"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(259, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 54
        Me.Label14.Text = "Format:"
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(258, 95)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 13)
        Me.Label15.TabIndex = 55
        Me.Label15.Text = "Length:"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(261, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "Bitrate:"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(242, 129)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 57
        Me.Label17.Text = "Audio Stream:"
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(247, 162)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(54, 13)
        Me.Label21.TabIndex = 58
        Me.Label21.Text = "Channels:"
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(259, 147)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(42, 13)
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "Format:"
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(258, 177)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 13)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "Length:"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(261, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 61
        Me.Label18.Text = "Bitrate:"
        '
        'lblVideoSize
        '
        Me.lblVideoSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideoSize.AutoSize = True
        Me.lblVideoSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoSize.Location = New System.Drawing.Point(301, 80)
        Me.lblVideoSize.Name = "lblVideoSize"
        Me.lblVideoSize.Size = New System.Drawing.Size(10, 13)
        Me.lblVideoSize.TabIndex = 62
        Me.lblVideoSize.Text = " "
        '
        'lblVideoFormat
        '
        Me.lblVideoFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideoFormat.AutoSize = True
        Me.lblVideoFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoFormat.Location = New System.Drawing.Point(301, 65)
        Me.lblVideoFormat.Name = "lblVideoFormat"
        Me.lblVideoFormat.Size = New System.Drawing.Size(10, 13)
        Me.lblVideoFormat.TabIndex = 63
        Me.lblVideoFormat.Text = " "
        '
        'lblVideoLength
        '
        Me.lblVideoLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideoLength.AutoSize = True
        Me.lblVideoLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoLength.Location = New System.Drawing.Point(301, 95)
        Me.lblVideoLength.Name = "lblVideoLength"
        Me.lblVideoLength.Size = New System.Drawing.Size(10, 13)
        Me.lblVideoLength.TabIndex = 64
        Me.lblVideoLength.Text = " "
        '
        'lblVideoBitrate
        '
        Me.lblVideoBitrate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVideoBitrate.AutoSize = True
        Me.lblVideoBitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoBitrate.Location = New System.Drawing.Point(301, 110)
        Me.lblVideoBitrate.Name = "lblVideoBitrate"
        Me.lblVideoBitrate.Size = New System.Drawing.Size(10, 13)
        Me.lblVideoBitrate.TabIndex = 65
        Me.lblVideoBitrate.Text = " "
        '
        'lblAudioCHs
        '
        Me.lblAudioCHs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAudioCHs.AutoSize = True
        Me.lblAudioCHs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioCHs.Location = New System.Drawing.Point(298, 162)
        Me.lblAudioCHs.Name = "lblAudioCHs"
        Me.lblAudioCHs.Size = New System.Drawing.Size(10, 13)
        Me.lblAudioCHs.TabIndex = 66
        Me.lblAudioCHs.Text = " "
        '
        'lblAudioFormat
        '
        Me.lblAudioFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAudioFormat.AutoSize = True
        Me.lblAudioFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioFormat.Location = New System.Drawing.Point(298, 147)
        Me.lblAudioFormat.Name = "lblAudioFormat"
        Me.lblAudioFormat.Size = New System.Drawing.Size(10, 13)
        Me.lblAudioFormat.TabIndex = 67
        Me.lblAudioFormat.Text = " "
        '
        'lblAudioLength
        '
        Me.lblAudioLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAudioLength.AutoSize = True
        Me.lblAudioLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioLength.Location = New System.Drawing.Point(298, 177)
        Me.lblAudioLength.Name = "lblAudioLength"
        Me.lblAudioLength.Size = New System.Drawing.Size(10, 13)
        Me.lblAudioLength.TabIndex = 68
        Me.lblAudioLength.Text = " "
        '
        'lblAudioBitrate
        '
        Me.lblAudioBitrate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAudioBitrate.AutoSize = True
        Me.lblAudioBitrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioBitrate.Location = New System.Drawing.Point(298, 192)
        Me.lblAudioBitrate.Name = "lblAudioBitrate"
        Me.lblAudioBitrate.Size = New System.Drawing.Size(10, 13)
        Me.lblAudioBitrate.TabIndex = 69
        Me.lblAudioBitrate.Text = " "
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Location = New System.Drawing.Point(81, 213)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(76, 23)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'chkSearchSub
        '
        Me.chkSearchSub.AutoSize = True
        Me.chkSearchSub.Checked = My.MySettings.Default.sSearchType
        Me.chkSearchSub.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "sSearchType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkSearchSub.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSearchSub.Location = New System.Drawing.Point(398, 217)
        Me.chkSearchSub.Name = "chkSearchSub"
        Me.chkSearchSub.Size = New System.Drawing.Size(109, 17)
        Me.chkSearchSub.TabIndex = 73
        Me.chkSearchSub.Text = "Search Sub Dir(s)"
        Me.chkSearchSub.UseVisualStyleBackColor = True
        Me.chkSearchSub.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(239, 213)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(76, 23)
        Me.btnRefresh.TabIndex = 5
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'grpBox1
        '
        Me.grpBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBox1.BackColor = System.Drawing.Color.Transparent
        Me.grpBox1.Controls.Add(Me.btnInfo)
        Me.grpBox1.Controls.Add(Me.cmbSrcPath)
        Me.grpBox1.Controls.Add(Me.btnRefresh)
        Me.grpBox1.Controls.Add(Me.chkSearchSub)
        Me.grpBox1.Controls.Add(Me.chkAutoResolution)
        Me.grpBox1.Controls.Add(Me.cmdAdd)
        Me.grpBox1.Controls.Add(Me.lblAudioBitrate)
        Me.grpBox1.Controls.Add(Me.lblAudioLength)
        Me.grpBox1.Controls.Add(Me.lblAudioFormat)
        Me.grpBox1.Controls.Add(Me.lblAudioCHs)
        Me.grpBox1.Controls.Add(Me.lblVideoBitrate)
        Me.grpBox1.Controls.Add(Me.lblVideoLength)
        Me.grpBox1.Controls.Add(Me.lblVideoFormat)
        Me.grpBox1.Controls.Add(Me.lblVideoSize)
        Me.grpBox1.Controls.Add(Me.Label18)
        Me.grpBox1.Controls.Add(Me.Label19)
        Me.grpBox1.Controls.Add(Me.Label20)
        Me.grpBox1.Controls.Add(Me.Label21)
        Me.grpBox1.Controls.Add(Me.Label17)
        Me.grpBox1.Controls.Add(Me.Label16)
        Me.grpBox1.Controls.Add(Me.Label15)
        Me.grpBox1.Controls.Add(Me.Label14)
        Me.grpBox1.Controls.Add(Me.Label13)
        Me.grpBox1.Controls.Add(Me.Label8)
        Me.grpBox1.Controls.Add(Me.btnSrcPath)
        Me.grpBox1.Controls.Add(Me.cmdSelNone)
        Me.grpBox1.Controls.Add(Me.cmdSelAll)
        Me.grpBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBox1.Location = New System.Drawing.Point(7, 60)
        Me.grpBox1.Name = "grpBox1"
        Me.grpBox1.Size = New System.Drawing.Size(396, 240)
        Me.grpBox1.TabIndex = 0
        Me.grpBox1.TabStop = False
        Me.grpBox1.Text = "Source"
        '
        'btnInfo
        '
        Me.btnInfo.Enabled = False
        Me.btnInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInfo.Location = New System.Drawing.Point(318, 213)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(76, 23)
        Me.btnInfo.TabIndex = 75
        Me.btnInfo.Text = "Info"
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'cmbSrcPath
        '
        Me.cmbSrcPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                      Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSrcPath.DropDownWidth = 357
        Me.cmbSrcPath.FormattingEnabled = True
        Me.cmbSrcPath.Location = New System.Drawing.Point(10, 20)
        Me.cmbSrcPath.Name = "cmbSrcPath"
        Me.cmbSrcPath.Size = New System.Drawing.Size(357, 23)
        Me.cmbSrcPath.TabIndex = 74
        '
        'cmdOutputDir
        '
        Me.cmdOutputDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOutputDir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOutputDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOutputDir.Location = New System.Drawing.Point(368, 204)
        Me.cmdOutputDir.Name = "cmdOutputDir"
        Me.cmdOutputDir.Size = New System.Drawing.Size(25, 20)
        Me.cmdOutputDir.TabIndex = 4
        Me.cmdOutputDir.Text = "..."
        Me.cmdOutputDir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOutputDir.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(196, 189)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(171, 12)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "Double Click on Cell for Quick-Edit Mode"
        '
        'grpOutput
        '
        Me.grpOutput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                      Or System.Windows.Forms.AnchorStyles.Left) _
                                     Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOutput.BackColor = System.Drawing.Color.Transparent
        Me.grpOutput.Controls.Add(Me.lblSelectedFile0)
        Me.grpOutput.Controls.Add(Me.cmbOutputPath)
        Me.grpOutput.Controls.Add(Me.Label26)
        Me.grpOutput.Controls.Add(Me.cmdMoveDn)
        Me.grpOutput.Controls.Add(Me.cmdMoveUp)
        Me.grpOutput.Controls.Add(Me.cmdOutputDir)
        Me.grpOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOutput.Location = New System.Drawing.Point(7, 303)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(396, 232)
        Me.grpOutput.TabIndex = 1
        Me.grpOutput.TabStop = False
        Me.grpOutput.Text = "Output"
        '
        'lblSelectedFile0
        '
        Me.lblSelectedFile0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedFile0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedFile0.Location = New System.Drawing.Point(56, 9)
        Me.lblSelectedFile0.Margin = New System.Windows.Forms.Padding(50, 0, 50, 0)
        Me.lblSelectedFile0.Name = "lblSelectedFile0"
        Me.lblSelectedFile0.Size = New System.Drawing.Size(262, 13)
        Me.lblSelectedFile0.TabIndex = 76
        Me.lblSelectedFile0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbOutputPath
        '
        Me.cmbOutputPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                                         Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOutputPath.FormattingEnabled = True
        Me.cmbOutputPath.Location = New System.Drawing.Point(9, 204)
        Me.cmbOutputPath.Name = "cmbOutputPath"
        Me.cmbOutputPath.Size = New System.Drawing.Size(357, 23)
        Me.cmbOutputPath.TabIndex = 75
        '
        'cmdMoveDn
        '
        Me.cmdMoveDn.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdMoveDn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoveDn.Image = My.Resources.Resources.Dn
        Me.cmdMoveDn.Location = New System.Drawing.Point(368, 104)
        Me.cmdMoveDn.Name = "cmdMoveDn"
        Me.cmdMoveDn.Size = New System.Drawing.Size(23, 29)
        Me.cmdMoveDn.TabIndex = 2
        Me.cmdMoveDn.UseVisualStyleBackColor = True
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdMoveUp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoveUp.Image = My.Resources.Resources.Up
        Me.cmdMoveUp.Location = New System.Drawing.Point(368, 76)
        Me.cmdMoveUp.Name = "cmdMoveUp"
        Me.cmdMoveUp.Size = New System.Drawing.Size(23, 29)
        Me.cmdMoveUp.TabIndex = 1
        Me.cmdMoveUp.UseVisualStyleBackColor = True
        '
        'WaitControl
        '
        Me.WaitControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WaitControl.BackColor = System.Drawing.Color.Transparent
        Me.WaitControl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.WaitControl.Location = New System.Drawing.Point(7, 538)
        Me.WaitControl.Name = "WaitControl"
        Me.WaitControl.Size = New System.Drawing.Size(396, 26)
        Me.WaitControl.TabIndex = 65
        Me.WaitControl.Visible = False
        '
        'MainFrm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = My.MySettings.Default.sBackColor
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.WaitControl)
        Me.Controls.Add(Me.grpOutput)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.grpBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.cmdFrmSize)
        Me.Controls.Add(Me.cmdGo)
        Me.Controls.Add(Me.grpSetting)
        Me.Controls.Add(Me.grpStats)
        Me.Controls.Add(Me.cmdCancelProcesses)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "sMainFrmLoc", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "sBackColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", My.MySettings.Default, "sForeColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.ForeColor = My.MySettings.Default.sForeColor
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.sMainFrmLoc
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximumSize = New System.Drawing.Size(1600, 1200)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "MainFrm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Kiss"
        CType(Me.upDnCropRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDnCropBtm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDnCropLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDnCropTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cMnuPresets.ResumeLayout(False)
        CType(Me.upDnPadRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upDnPadBtm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDnPadLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDnPadTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.cMenu1.ResumeLayout(False)
        Me.dgcMenu.ResumeLayout(False)
        Me.cMenu1_Files.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpStats.ResumeLayout(False)
        Me.grpStats.PerformLayout()
        Me.tabCtrlSettings.ResumeLayout(False)
        Me.tpVideoA.ResumeLayout(False)
        Me.tpVideoA.PerformLayout()
        CType(Me.txtClipDuration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpaVideoB.ResumeLayout(False)
        Me.tpaVideoB.PerformLayout()
        Me.grpPad.ResumeLayout(False)
        Me.grpPad.PerformLayout()
        Me.grpCrop.ResumeLayout(False)
        Me.grpCrop.PerformLayout()
        Me.tpAudio.ResumeLayout(False)
        Me.tpAudio.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpDevices.ResumeLayout(False)
        Me.tpDevices.PerformLayout()
        Me.tpSettings.ResumeLayout(False)
        Me.tpSettings.PerformLayout()
        Me.grpProcessing.ResumeLayout(False)
        Me.grpProcessing.PerformLayout()
        Me.grpSetting.ResumeLayout(False)
        Me.grpBox1.ResumeLayout(False)
        Me.grpBox1.PerformLayout()
        Me.grpOutput.ResumeLayout(False)
        Me.grpOutput.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
