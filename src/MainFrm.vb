' Declares the main window's controls and the working state shared by its methods, and runs the
' window's start-up sequence. The controls are declared WithEvents so their events can be handled
' in this class. The fields hold a grid, a grid row, rate and path strings, hit-test results, a
' file list and a console window, all kept at class level between calls. On load, the saved
' hidden-column list is restored first, then a first project is added, and the file list, main
' controls, folders and deletable file types are set up in that order.
Imports System.Threading
Imports System.Timers
Imports KissDejaVu.ColorChooser
Imports KissDejaVu.DGV_GridBorders
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Components"
    
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method of this class handle these controls' events through a Handles
    ''' clause instead of wiring them up with AddHandler.
    ''' </summary>
    Friend WithEvents WaitControl As KissDejaVu.WaitCtrl
    Friend WithEvents cmbSrcPath As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOutputPath As System.Windows.Forms.ComboBox
    Friend WithEvents tsBtnDownloadURI As System.Windows.Forms.ToolStripButton
    Friend WithEvents tpDevices As System.Windows.Forms.TabPage
    Friend WithEvents chkSendToWpd As System.Windows.Forms.CheckBox
    Friend WithEvents btnMscPath As System.Windows.Forms.Button
    Friend WithEvents rbMsc As System.Windows.Forms.RadioButton
    Friend WithEvents txtMscPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveWpdSettings As System.Windows.Forms.Button
    Friend WithEvents txtVideoCodec As System.Windows.Forms.TextBox
    Friend WithEvents txtVideoFmt As System.Windows.Forms.TextBox
    Friend WithEvents cMnuPresets As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsMnuPresetAddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuPresetSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBrowser As System.Windows.Forms.Label
    Friend WithEvents chkReCode As System.Windows.Forms.CheckBox
    Friend WithEvents grpProcessing As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedFile0 As System.Windows.Forms.Label
    Friend WithEvents lblSendTo As System.Windows.Forms.Label
    Friend WithEvents btnNewMtpFolder As System.Windows.Forms.Button
    Friend WithEvents btnMtpSetup As System.Windows.Forms.Button
    Friend WithEvents btnDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents cmbDeviceList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDevDir As System.Windows.Forms.ComboBox
    Friend WithEvents rbMtp As System.Windows.Forms.RadioButton
    Friend WithEvents mnuDefaultMediaPlayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDefaultScriptEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAddNewUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents tsmiInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCheckUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPresetDefault As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Fields"
    ''' <summary>
    ''' A class-level Dim is Private, and with no initializer each reference field here is Nothing
    ''' until some method assigns it.
    ''' </summary>
    Dim DG1 As DataGridView
    Dim PassVideoInfo As DvdAuthorFw
    Dim Job As DataGridViewRow

    Dim programDataRate As String
    Dim AudioDataRate As String
    Dim DemuxedVideoPath As String
    Dim DemuxedAudioPath As String
    ''' <summary>
    ''' The clicked cell and the hit-test results are kept as fields, so a value set in one event
    ''' handler is still there when a later handler runs.
    ''' </summary>
    Dim dgCellClicked As DataGridViewCell
    Dim testInfo As ListViewHitTestInfo
    Dim dgTestInfo As DataGridView.HitTestInfo
    ''' <summary>
    ''' The array is declared without a size, so it is Nothing rather than empty until it is
    ''' assigned.
    ''' </summary>
    Dim listFiles() As String
    Dim MovieOutputDir As String
    Dim lstFileNames As MyListView
    Dim tsmiDG1 As ToolStripMenuItem
    Dim frmConsole As ProcessConsole

    Dim ptrace As processTracer
#Region "WPD"
#End Region

#End Region

    ''' <summary>
    ''' The first project comes first, so DG1 exists for the grid menus that InitControls builds;
    ''' the source list must exist before the source folder fills it. The columns hidden at the
    ''' last close are hidden again in every project grid.
    ''' </summary>
    Private Sub MainFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The saved setting is copied into MyConst before AddNewProject runs, so it is already in
        ' place when the first project grid is created.
        MyConst.hiddenColsStr = My.Settings.sHiddenCols
        AddNewProject(ProjectType.FirstInstance)
        lstFileNames_Setup()
        SetupMainFrmCtrls()
        SetupSourceAndOutputDir()
        ' Runs last, after the source and output folders have been set up.
        getDelFileTypesAndDesc()
    End Sub

End Class
