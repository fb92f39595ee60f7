<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class frmYouTubeUploder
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYouTubeUploder))
        Me.cmbCategory = New System.Windows.Forms.ComboBox
        Me.lnkYoutube = New System.Windows.Forms.LinkLabel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTags = New System.Windows.Forms.TextBox
        Me.btnCheck = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnAddToGrid = New System.Windows.Forms.Button
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnBrowse1 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbQuality = New System.Windows.Forms.ComboBox
        Me.lblQuality = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblDisclamer = New System.Windows.Forms.Label
        Me.lblFile = New System.Windows.Forms.Label
        Me.AppUsersBindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmbUsers = New System.Windows.Forms.ComboBox
        Me.btnUtubeMgr = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.AppUsersBindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbCategory
        '
        Me.cmbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(79, 266)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(157, 21)
        Me.cmbCategory.TabIndex = 3
        '
        'lnkYoutube
        '
        Me.lnkYoutube.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkYoutube.Image = My.Resources.Resources.SilverBadge
        Me.lnkYoutube.Location = New System.Drawing.Point(17, 9)
        Me.lnkYoutube.Name = "lnkYoutube"
        Me.lnkYoutube.Size = New System.Drawing.Size(122, 68)
        Me.lnkYoutube.TabIndex = 11
        Me.lnkYoutube.Tag = "http://www.youtube.com"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(2, 82)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(40, 13)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.Text = "Status:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(79, 155)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(280, 20)
        Me.txtTitle.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(79, 181)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(327, 79)
        Me.txtDescription.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "*Title:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "*Description:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 309)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "*Tags:"
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(79, 306)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(280, 20)
        Me.txtTags.TabIndex = 4
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(287, 36)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(92, 26)
        Me.btnCheck.TabIndex = 9
        Me.btnCheck.Text = "Check"
        Me.btnCheck.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(215, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "User:"
        '
        'btnAddToGrid
        '
        Me.btnAddToGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddToGrid.Location = New System.Drawing.Point(0, 7)
        Me.btnAddToGrid.Name = "btnAddToGrid"
        Me.btnAddToGrid.Size = New System.Drawing.Size(92, 26)
        Me.btnAddToGrid.TabIndex = 0
        Me.btnAddToGrid.Text = "Add to Grid"
        Me.btnAddToGrid.UseVisualStyleBackColor = True
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(79, 464)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(327, 20)
        Me.txtSource.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(21, 467)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Filename:"
        '
        'btnBrowse1
        '
        Me.btnBrowse1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowse1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse1.Location = New System.Drawing.Point(412, 464)
        Me.btnBrowse1.Name = "btnBrowse1"
        Me.btnBrowse1.Size = New System.Drawing.Size(25, 20)
        Me.btnBrowse1.TabIndex = 25
        Me.btnBrowse1.Text = "..."
        Me.btnBrowse1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBrowse1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(12, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(434, 2)
        Me.Label11.TabIndex = 29
        '
        'cmbQuality
        '
        Me.cmbQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuality.FormattingEnabled = True
        Me.cmbQuality.Location = New System.Drawing.Point(79, 128)
        Me.cmbQuality.Name = "cmbQuality"
        Me.cmbQuality.Size = New System.Drawing.Size(157, 21)
        Me.cmbQuality.TabIndex = 0
        '
        'lblQuality
        '
        Me.lblQuality.AutoSize = True
        Me.lblQuality.Location = New System.Drawing.Point(31, 131)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(42, 13)
        Me.lblQuality.TabIndex = 32
        Me.lblQuality.Text = "Quality:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 269)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Category:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(304, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(133, 13)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "*Indicates Required Fields."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(76, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(356, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Tags are keywords used to help people find your video. (space separated)"
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(98, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 26)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAddToGrid)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Location = New System.Drawing.Point(134, 490)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(190, 36)
        Me.Panel1.TabIndex = 37
        '
        'lblDisclamer
        '
        Me.lblDisclamer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDisclamer.Location = New System.Drawing.Point(12, 332)
        Me.lblDisclamer.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDisclamer.Name = "lblDisclamer"
        Me.lblDisclamer.Size = New System.Drawing.Size(434, 126)
        Me.lblDisclamer.TabIndex = 38
        Me.lblDisclamer.Text = resources.GetString("lblDisclamer.Text")
        Me.lblDisclamer.UseMnemonic = False
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(12, 502)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(0, 13)
        Me.lblFile.TabIndex = 39
        '
        'cmbUsers
        '
        Me.cmbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsers.FormattingEnabled = True
        Me.cmbUsers.Location = New System.Drawing.Point(253, 9)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(161, 21)
        Me.cmbUsers.TabIndex = 40
        '
        'btnUtubeMgr
        '
        Me.btnUtubeMgr.Location = New System.Drawing.Point(287, 68)
        Me.btnUtubeMgr.Name = "btnUtubeMgr"
        Me.btnUtubeMgr.Size = New System.Drawing.Size(92, 26)
        Me.btnUtubeMgr.TabIndex = 41
        Me.btnUtubeMgr.Text = "User Mgr."
        Me.btnUtubeMgr.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.lnkYoutube)
        Me.pnlTop.Controls.Add(Me.btnUtubeMgr)
        Me.pnlTop.Controls.Add(Me.btnCheck)
        Me.pnlTop.Controls.Add(Me.cmbUsers)
        Me.pnlTop.Controls.Add(Me.lblStatus)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Location = New System.Drawing.Point(12, 12)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(434, 100)
        Me.pnlTop.TabIndex = 42
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(181, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(2, 50)
        Me.Label1.TabIndex = 43
        '
        'frmYouTubeUploder
        '
        Me.AcceptButton = Me.btnAddToGrid
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 536)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.lblDisclamer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblQuality)
        Me.Controls.Add(Me.cmbQuality)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnBrowse1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTags)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.cmbCategory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYouTubeUploder"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "YouTube Uploder"
        Me.Panel1.ResumeLayout(False)
        CType(Me.AppUsersBindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lnkYoutube As System.Windows.Forms.LinkLabel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTags As System.Windows.Forms.TextBox
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnAddToGrid As System.Windows.Forms.Button
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse1 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbQuality As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDisclamer As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents AppUsersBindingSource2 As System.Windows.Forms.BindingSource
    Friend WithEvents cmbUsers As System.Windows.Forms.ComboBox
    Friend WithEvents btnUtubeMgr As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
