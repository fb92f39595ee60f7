Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("None")> _
        Public Property sActiveTheme() As String
            Get
                Return CType(Me("sActiveTheme"), String)
            End Get
            Set(ByVal value As String)
                Me("sActiveTheme") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property sHiddenCols() As String
            Get
                Return CType(Me("sHiddenCols"), String)
            End Get
            Set(ByVal value As String)
                Me("sHiddenCols") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property sDefaultTempPath() As String
            Get
                Return CType(Me("sDefaultTempPath"), String)
            End Get
            Set(ByVal value As String)
                Me("sDefaultTempPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property schkSystemTmp() As Boolean
            Get
                Return CType(Me("schkSystemTmp"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("schkSystemTmp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SrcMRU() As String
            Get
                Return CType(Me("SrcMRU"), String)
            End Get
            Set(ByVal value As String)
                Me("SrcMRU") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property OutputMru() As String
            Get
                Return CType(Me("OutputMru"), String)
            End Get
            Set(ByVal value As String)
                Me("OutputMru") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("System")> _
        Public Property sMediaPlayer() As String
            Get
                Return CType(Me("sMediaPlayer"), String)
            End Get
            Set(ByVal value As String)
                Me("sMediaPlayer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("xdg-open")> _
        Public Property sScriptEditor() As String
            Get
                Return CType(Me("sScriptEditor"), String)
            End Get
            Set(ByVal value As String)
                Me("sScriptEditor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("NTSC Wide")> _
        Public Property sDefaultPreset() As String
            Get
                Return CType(Me("sDefaultPreset"), String)
            End Get
            Set(ByVal value As String)
                Me("sDefaultPreset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ExtraInfoText:=Kiss DejaVu±txtMovieFnt:=Arial±txtMovieFntSz:=16±txtMovieFntStyle:=1±txtMovieColor:=-1±txtMovieLocX:=Center±txtMovieLocY:=Top±txtMovieText:=My Movie±txtPlayFnt:=Arial±txtPlayFntSz:=12±txtPlayFntStyle:=0±txtPlayColor:=-256±txtPlayLocX:=Center±txtPlayLocY:=Middle±txtPlayText:=Play±txtExtraInfoFnt:=Arial±txtExtraInfoFntSz:=9±txtExtraInfoFntStyle:=2±txtExtraInfoColor:=-1±txtExtraInfoLocX:=Center±txtExtraInfoLocY:=Bottom±txtExtraInfoText:=Kiss DejaVu±BackGroundColor:=-16777088±")> _
        Public Property TabSettings0() As String
            Get
                Return CType(Me("TabSettings0"), String)
            End Get
            Set(ByVal value As String)
                Me("TabSettings0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ExtraInfoText:=Kiss DejaVu±txtMovieFnt:=Arial±txtMovieFntSz:=16±txtMovieFntStyle:=1±txtMovieColor:=-1±txtMovieLocX:=Center±txtMovieLocY:=Top±txtMovieText:=My Movie±txtPlayFnt:=Arial±txtPlayFntSz:=12±txtPlayFntStyle:=0±txtPlayColor:=-256±txtPlayLocX:=Center±txtPlayLocY:=Middle±txtPlayText:=Play±txtExtraInfoFnt:=Arial±txtExtraInfoFntSz:=9±txtExtraInfoFntStyle:=2±txtExtraInfoColor:=-1±txtExtraInfoLocX:=Center±txtExtraInfoLocY:=Bottom±txtExtraInfoText:=Kiss DejaVu±BackGroundColor:=-16777088±")> _
        Public Property TabSettings1() As String
            Get
                Return CType(Me("TabSettings1"), String)
            End Get
            Set(ByVal value As String)
                Me("TabSettings1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ExtraInfoText:=Kiss DejaVu±txtMovieFnt:=Arial±txtMovieFntSz:=16±txtMovieFntStyle:=1±txtMovieColor:=-1±txtMovieLocX:=Center±txtMovieLocY:=Top±txtMovieText:=My Movie±txtPlayFnt:=Arial±txtPlayFntSz:=12±txtPlayFntStyle:=0±txtPlayColor:=-256±txtPlayLocX:=Center±txtPlayLocY:=Middle±txtPlayText:=Play±txtExtraInfoFnt:=Arial±txtExtraInfoFntSz:=9±txtExtraInfoFntStyle:=2±txtExtraInfoColor:=-1±txtExtraInfoLocX:=Center±txtExtraInfoLocY:=Bottom±txtExtraInfoText:=Kiss DejaVu±BackGroundColor:=-16777088±")> _
        Public Property TabSettings2() As String
            Get
                Return CType(Me("TabSettings2"), String)
            End Get
            Set(ByVal value As String)
                Me("TabSettings2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ExtraInfoText:=Kiss DejaVu±txtMovieFnt:=Arial±txtMovieFntSz:=16±txtMovieFntStyle:=1±txtMovieColor:=-1±txtMovieLocX:=Center±txtMovieLocY:=Top±txtMovieText:=My Movie±txtPlayFnt:=Arial±txtPlayFntSz:=12±txtPlayFntStyle:=0±txtPlayColor:=-256±txtPlayLocX:=Center±txtPlayLocY:=Middle±txtPlayText:=Play±txtExtraInfoFnt:=Arial±txtExtraInfoFntSz:=9±txtExtraInfoFntStyle:=2±txtExtraInfoColor:=-1±txtExtraInfoLocX:=Center±txtExtraInfoLocY:=Bottom±txtExtraInfoText:=Kiss DejaVu±BackGroundColor:=-16777088±")> _
        Public Property TabSettings3() As String
            Get
                Return CType(Me("TabSettings3"), String)
            End Get
            Set(ByVal value As String)
                Me("TabSettings3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("White")> _
        Public Property sDVD_txtColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sDVD_txtColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("sDVD_txtColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Navy")> _
        Public Property sDVD_bgColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sDVD_bgColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("sDVD_bgColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property sApplyToAll() As Boolean
            Get
                Return CType(Me("sApplyToAll"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sApplyToAll") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property cCropFirst() As Boolean
            Get
                Return CType(Me("cCropFirst"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("cCropFirst") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property cPadFirst() As Boolean
            Get
                Return CType(Me("cPadFirst"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("cPadFirst") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property cPadBeforeResize() As Boolean
            Get
                Return CType(Me("cPadBeforeResize"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("cPadBeforeResize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property sCopyts() As Boolean
            Get
                Return CType(Me("sCopyts"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sCopyts") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property sDuration() As Boolean
            Get
                Return CType(Me("sDuration"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sDuration") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property cSynchPadChecked() As Boolean
            Get
                Return CType(Me("cSynchPadChecked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("cSynchPadChecked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property cSyncCropChecked() As Boolean
            Get
                Return CType(Me("cSyncCropChecked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("cSyncCropChecked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property sShowExtPro() As Boolean
            Get
                Return CType(Me("sShowExtPro"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sShowExtPro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property sOverWrite() As Boolean
            Get
                Return CType(Me("sOverWrite"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sOverWrite") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property sDeleteLogs() As Boolean
            Get
                Return CType(Me("sDeleteLogs"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sDeleteLogs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property sAutoResolution() As Boolean
            Get
                Return CType(Me("sAutoResolution"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sAutoResolution") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property sSearchType() As Boolean
            Get
                Return CType(Me("sSearchType"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("sSearchType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Control")> _
        Public Property sBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sBackColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("sBackColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlText")> _
        Public Property sForeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("sForeColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("sForeColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("40, 40")> _
        Public Property sMainFrmLoc() As Global.System.Drawing.Point
            Get
                Return CType(Me("sMainFrmLoc"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("sMainFrmLoc") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Type0:=*.log±Desc0:=Log files of ffmpeg and comskip±Checked0:=True±Type1:=*.txt±Desc1:=Comskip ad list±Checked1:=False±Type2:=*.d2v±Desc2:=DGIndex project from comskip±Checked2:=True±Type3:=*.cpf±Desc3:=Cuttermaran project from comskip±Checked3:=False±Type4:=*.m2v±Desc4:=Demultiplexed MPEG-2 video±Checked4:=False±Type5:=*.ac3±Desc5:=Demultiplexed AC3 audio±Checked5:=False±Type6:=*.mp2±Desc6:=Demultiplexed MPEG audio±Checked6:=False±Type7:=EndMark±")> _
        Public Property DeleteFileTypes() As String
            Get
                Return CType(Me("DeleteFileTypes"), String)
            End Get
            Set(ByVal value As String)
                Me("DeleteFileTypes") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ftp://download.example/public_html")> _
        Public ReadOnly Property sUpdateFtpFolder() As String
            Get
                Return CType(Me("sUpdateFtpFolder"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.google.com/youtube/accounts/ClientLogin")> _
        Public ReadOnly Property sYouTubeLoginUrl() As String
            Get
                Return CType(Me("sYouTubeLoginUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://uploads.gdata.youtube.com/feeds/api/users/{0}/uploads")> _
        Public ReadOnly Property sYouTubeUploadUrl() As String
            Get
                Return CType(Me("sYouTubeUploadUrl"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.KissDejaVu.My.MySettings
            Get
                Return Global.KissDejaVu.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
