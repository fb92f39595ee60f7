<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateGui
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
        Me.btnDownload = New System.Windows.Forms.Button
        Me.txtChangeLog = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStats = New System.Windows.Forms.Label
        Me.lblTimeLeft = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblOnlineVersion = New System.Windows.Forms.Label
        Me.lblCurrentVersion = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnCheck = New System.Windows.Forms.Button
        Me.btnSaveAs = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WaitCtrl1 = New KissDejaVu.WaitCtrl
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(179, 3)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(82, 31)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "Download"
        '
        'txtChangeLog
        '
        Me.txtChangeLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtChangeLog.Location = New System.Drawing.Point(12, 40)
        Me.txtChangeLog.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.txtChangeLog.Multiline = True
        Me.txtChangeLog.Name = "txtChangeLog"
        Me.txtChangeLog.ReadOnly = True
        Me.txtChangeLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtChangeLog.Size = New System.Drawing.Size(375, 132)
        Me.txtChangeLog.TabIndex = 4
        Me.txtChangeLog.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Enabled = False
        Me.lblName.Location = New System.Drawing.Point(9, 190)
        Me.lblName.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(75, 13)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "Downloading: "
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 231)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(375, 17)
        Me.ProgressBar1.TabIndex = 4
        '
        'lblStats
        '
        Me.lblStats.AutoSize = True
        Me.lblStats.Enabled = False
        Me.lblStats.Location = New System.Drawing.Point(9, 214)
        Me.lblStats.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblStats.Name = "lblStats"
        Me.lblStats.Size = New System.Drawing.Size(34, 13)
        Me.lblStats.TabIndex = 7
        Me.lblStats.Text = "Stats:"
        '
        'lblTimeLeft
        '
        Me.lblTimeLeft.AutoSize = True
        Me.lblTimeLeft.Enabled = False
        Me.lblTimeLeft.Location = New System.Drawing.Point(239, 190)
        Me.lblTimeLeft.Name = "lblTimeLeft"
        Me.lblTimeLeft.Size = New System.Drawing.Size(86, 13)
        Me.lblTimeLeft.TabIndex = 5
        Me.lblTimeLeft.Text = "Time Remaining:"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(12, 178)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(375, 2)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Label2"
        '
        'lblOnlineVersion
        '
        Me.lblOnlineVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOnlineVersion.AutoSize = True
        Me.lblOnlineVersion.Location = New System.Drawing.Point(188, 4)
        Me.lblOnlineVersion.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblOnlineVersion.Name = "lblOnlineVersion"
        Me.lblOnlineVersion.Size = New System.Drawing.Size(78, 13)
        Me.lblOnlineVersion.TabIndex = 2
        Me.lblOnlineVersion.Text = "Online Version:"
        '
        'lblCurrentVersion
        '
        Me.lblCurrentVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCurrentVersion.AutoSize = True
        Me.lblCurrentVersion.Location = New System.Drawing.Point(2, 4)
        Me.lblCurrentVersion.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        Me.lblCurrentVersion.Size = New System.Drawing.Size(82, 13)
        Me.lblCurrentVersion.TabIndex = 5
        Me.lblCurrentVersion.Text = "Current Version:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblCurrentVersion, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOnlineVersion, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(375, 22)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(3, 2)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(82, 31)
        Me.btnCheck.TabIndex = 11
        Me.btnCheck.Text = "Check"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Location = New System.Drawing.Point(91, 3)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(82, 31)
        Me.btnSaveAs.TabIndex = 1
        Me.btnSaveAs.Text = "Save As"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(267, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCheck)
        Me.Panel1.Controls.Add(Me.btnDownload)
        Me.Panel1.Controls.Add(Me.btnSaveAs)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(23, 254)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(353, 37)
        Me.Panel1.TabIndex = 12
        '
        'WaitCtrl1
        '
        Me.WaitCtrl1.BackColor = System.Drawing.Color.Transparent
        Me.WaitCtrl1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.WaitCtrl1.Location = New System.Drawing.Point(12, 190)
        Me.WaitCtrl1.Name = "WaitCtrl1"
        Me.WaitCtrl1.Size = New System.Drawing.Size(375, 36)
        Me.WaitCtrl1.TabIndex = 13
        Me.WaitCtrl1.Visible = False
        '
        'UpdateGui
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 295)
        Me.Controls.Add(Me.WaitCtrl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblTimeLeft)
        Me.Controls.Add(Me.lblStats)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.txtChangeLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateGui"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Check for update"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents txtChangeLog As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTimeLeft As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblStats As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOnlineVersion As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WaitCtrl1 As WaitCtrl
End Class
