' Holds the application's shared names and global state. It covers the grid column names, the
' command-line switches, the preset and project file names, the format lists and the currently
' active project, clip and job type. Since everything here sits at module level, each value is
' shared by every form and class that reads it. The column-name strings must match the
' DataGridView column names exactly, because other code looks columns up by these literals.
Option Explicit On
Option Strict On

Module MyConst

  Friend Const uTubeNormalStr As String = "Normal"
  Friend Const uTubeHiQualityStr As String = "High Def."
  Friend Const uTubeRawStr As String = "Raw Feed"
  Friend Const dbname As String = "pData.dto"
  Friend Const CustomStr As String = "Custom Resolution"
  Friend Const ResNoChange As String = "No Change"

  ''' <summary>
  ''' The order matches CLA_s, so an enum value is also the index of its switch in claLst; for
  ''' example, claShowCPR (3) gives "/ShowCPR".
  ''' </summary>
  Friend Enum CLAs As Byte
    claRestore
    claRestoreAll
    claShowAllCols
    claShowCPR
    claShowExOptions
    claShowJobType
  End Enum
  Friend Enum PresetTypes As Byte
    xmlStaticPresets
    xmlUserPresets
  End Enum
  ''' <summary>
  ''' The array has two slots, indices 0 and 1, which match the two PresetTypes values. Any other
  ''' value cast into the enum throws IndexOutOfRangeException.
  ''' </summary>
  Friend Function GetPresetFileName(ByVal Preset As PresetTypes) As String
    Dim fns(1) As String
    fns(PresetTypes.xmlStaticPresets) = "Presets.kps"
    fns(PresetTypes.xmlUserPresets) = "UserPresets.kps"

    Return fns(Preset)
  End Function

  Friend mpgCodecs() As String = {"MPEG-2", "MPEG-1"}
  Friend mp4Codecs() As String = {"MPEG-4"}
  ''' <summary>
  ''' Index 0 of each format list is a placeholder prompt rather than a format, so a real choice
  ''' starts at index 1.
  ''' </summary>
  Friend mpeg4Formats() As String = {"<Select Format>", "mp4", "avi", "mov", "svi", "3gp"}
  Friend mpeg2Formats() As String = {"<Select Format>", "mpg"}
  Friend flist As New List(Of String)
  Private CLA_s() As String = {"/Restore", "/RestoreAll", "/ShowAll", "/ShowCPR", "/ShowExtraOptions", "/ShowJobType"}
  ''' <summary>
  ''' Module fields are set up in the order they appear in the source. CLA_s must therefore stay
  ''' above this line, or the List would be built from Nothing.
  ''' </summary>
  Friend claLst As New List(Of String)(CLA_s)
  Friend fileList As New List(Of String)
  Friend hiddenColsStr As String = String.Empty
  ''' <summary>
  ''' The Active* properties only store and return their backing fields; setting one triggers
  ''' nothing else.
  ''' </summary>
  Public Property ActivePrjTsmi As ToolStripMenuItem
    Get
      Return _ActivePrjTsmi
    End Get
    Set(ByVal value As ToolStripMenuItem)
      _ActivePrjTsmi = value
    End Set
  End Property

  Public Property ActiveProjectName As String
    Get
      Return _ActiveProjectName
    End Get
    Set(ByVal value As String)
      _ActiveProjectName = value
    End Set
  End Property
  Public Property ActiveClipName As String
    Get
      Return _ActiveClipName
    End Get
    Set(ByVal value As String)
      _ActiveClipName = value
    End Set
  End Property
  Public Property ActiveJobType As Mods.frameJobType
    Get
      Return _ActiveJobType
    End Get
    Set(ByVal value As Mods.frameJobType)
      _ActiveJobType = value
    End Set
  End Property
  Public Property ActiveClipNum() As Integer
    Get
      Return _ActiveClipNum
    End Get
    Set(ByVal value As Integer)
      _ActiveClipNum = value
    End Set
  End Property
  Private _ActiveProjectName As String
  Private _ActiveClipNum As Integer
  Private _ActiveClipName As String
  Private _ActiveJobType As Mods.frameJobType
  Private _ActivePrjTsmi As ToolStripMenuItem

#Region "dataGridView columns"

  ' columns of data grid
  Friend Const dgClipNum As String = "Clip"
  Friend Const dgFullPath As String = "FullPath"
  Friend Const dgClipDurInSecs As String = "ClipDurInSecs"
  Friend Const dgJobType As String = "JobType"
  Friend Const dgFileName As String = "Filename"
  Friend Const dgDUR As String = "DUR"
  Friend Const dgCropPadSize As String = "CropPadSize"
  Friend Const dgResolution As String = "Resolution"
  Friend Const dgAR As String = "AR"
  Friend Const dgFPS As String = "FPS"
  Friend Const dg_vBR As String = "BR(v)"
  Friend Const dgGOP As String = "GOP"
  Friend Const dgHiQ As String = "Hi-Q"
  Friend Const dgDIL As String = "DIL"
  Friend Const dgTwoPass As String = "2-Pass"
  Friend Const dgCropPad As String = " - | +"
  Friend Const dgAudioCodec As String = "Codec"
  Friend Const dgKHz As String = "KHz"
  Friend Const dg_aBR As String = "BR(a)"
  Friend Const dgCHs As String = "CHs"
  Friend Const dgEncode As String = "Encode"
  Friend Const dgAds As String = "- Ad(s)"
  Friend Const dgDemux As String = "Demux"
  Friend Const dgExOptions As String = "Options"
  Friend Const dgComments As String = "Comments"

  Friend exceptionHolder As Exception

  Friend Const ColText As String = "HiddenCol"
  ''' <summary>
  ''' This array repeats the dg column constants in the same order, 25 names ending with Comments.
  ''' Any change to a constant must also be made here.
  ''' </summary>
  Friend dgColumns() As String = { _
  "Clip", _
  "FullPath", "ClipDurInSecs", "JobType", _
  "Filename", _
  "DUR", _
  "CropPadSize", "Resolution", "AR", "FPS", _
  "BR(v)", "GOP", _
  "Hi-Q", _
  "DIL", _
  "2-Pass", _
  " - | +", _
  "Codec", "KHz", _
  "BR(a)", "CHs", _
  "Encode", _
  "- Ad(s)", _
  "Demux", _
  "Options", _
  "Comments"}

#End Region

  ''' <summary>
  ''' ControlOff and ControlOn below are marker strings only; this module gives them no behaviour.
  ''' </summary>
  Friend Const ZeroItemsFound As String = "Item could not be found!"
  Friend Const ControlOff As String = "ControlOff"
  Friend Const ControlOn As String = "ControlOn"

#Region "Globals"
  Friend alStaticRW As ArrayList
  Friend alUserRW As ArrayList
#End Region

#Region " menu item strings "

#Region "ToolTip Text Strings"
  Friend Const ToolTxtTpName As String = "  Name: "
  ''' <summary>
  ''' The preset extension matches the file names that GetPresetFileName returns.
  ''' </summary>
  Friend Const presetExt As String = ".kps"
  Friend Const ToolTxtTpSrc As String = "Source: "
  Friend Const fileExt As String = ".kdp"
  Friend Const scriptTemplateFolder As String = "Scripts\"

  Friend Const fileConst As String = "%SourceFile%"
  Friend Const tmpDirName As String = "ktmp1"
  Friend Const CancelString As String = "Process was cancelled by user."
  ''' <summary>
  ''' Opens the header line that JobHandler writes and then strips on load; the version number and a
  ''' closing '&gt;' follow it.
  ''' </summary>
  Friend Const fVersionStr As String = "<FileVersion="
  Friend Const sameQuality As String = "Same Quality"
  Friend Const OneToOneCopy As String = "1:1 Copy"
  Friend Const CancelEvent As String = "CancelEvent"

#End Region

#End Region

End Module
