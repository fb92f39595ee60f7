' Fills the form's audio and resolution combo boxes with fixed option lists for each output
' preset, and reacts to preset changes by switching menu commands on or off, choosing the list
' builder and then loading that preset's stored settings. When the form's handle is created,
' install and uninstall command-line switches are handled first: they create shortcuts or delete
' the install, user-data and config folders, then end the process. Dropped files are routed by
' extension, so .kdp files open as projects and other supported files go to a project's item list.
' Settings helpers read and rewrite a delimited delete-file-type string in My.Settings, and
' AddOutSrcItem keeps a combo box's entries in most-recent-first order.
Imports System.IO
Imports System.Configuration
Imports KissDejaVu.RenveRel.Samples.ShellLink.VB

Partial Friend Class MainFrm
    Inherits Form

#Region "State's Methods"
    Private Function hdYouTubeResolutions() As String()
        ' The "Custom Resolution" text here must match exactly the literal that the raw-upload,
        ' demultiplex and ad-scan presets select.
        Return {"No Change", "480 x 360", "Custom Resolution"}
    End Function

    ''' <summary>
    ''' Replaces all five combo lists in one call; the audio lists come from the matching hdYouTube
    ''' functions.
    ''' </summary>
    Private Sub sethdYouTube_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, hdYouTubeAudioBitrate())
            setLimit(.cmbAudioCodec, hdYouTubeAudioCodec())
            setLimit(.cmbCHs, hdYouTubeCHs())
            setLimit(.cmbSamplingFreq, hdYouTubeSamplingFreq())
            setLimit(.cmbResolution, hdYouTubeResolutions())
        End With
    End Sub

    Private Function SamsungSamplingFreqs() As String()
        Return {"16000", "22050", "24000", "32000", "44100", "48000"}
    End Function

    Private Function SamsungAudioBitrates() As String()
        ' The first entry, "1:1 Copy", is not numeric, so code reading the selected bitrate cannot
        ' assume every item parses as a number.
        Return {"1:1 Copy", "48", "56", "64", "96", "112", "128", "160", "256", "384"}
    End Function

    Private Function SamsungAudioCodec() As String()
        Return {"MP3"}
    End Function

    Private Function SamsungCHs() As String()
        Return {"1", "2"}
    End Function

    ''' <summary>
    ''' Unlike the other builders, this one takes the resolution list from WPD_Resolutions rather
    ''' than CustomResolution.
    ''' </summary>
    Private Sub setSamsung_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, SamsungAudioBitrates())
            setLimit(.cmbAudioCodec, SamsungAudioCodec())
            setLimit(.cmbCHs, SamsungCHs())
            setLimit(.cmbSamplingFreq, SamsungSamplingFreqs())
            setLimit(cmbResolution, WPD_Resolutions())
        End With
    End Sub

    Private Function MPEG2_SamplingFreqs() As String()
        Return {"16000", "22050", "24000", "32000", "44100", "48000"}
    End Function

    Private Function MPEG2_AudioBitrates() As String()
        Return {"1:1 Copy", "48", "56", "64", "96", "112", "128", "160", "256", "384"}
    End Function

    Private Function MPEG2_AudioCodec() As String()
        ' Differs from the MPEG4 codec list only in leaving out "AAC".
        Return {"AC3", "MP2", "MP3"}
    End Function

    Private Function MPEG2_CHs() As String()
        Return {"1", "2"}
    End Function

    Private Sub SetMPEG2_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, MPEG2_AudioBitrates())
            setLimit(.cmbAudioCodec, MPEG2_AudioCodec())
            setLimit(.cmbCHs, MPEG2_CHs())
            setLimit(.cmbSamplingFreq, MPEG2_SamplingFreqs())
            setLimit(cmbResolution, CustomResolution())
        End With
    End Sub

    Private Function MPEG4_SamplingFreqs() As String()
        Return {"16000", "22050", "24000", "32000", "44100", "48000"}
    End Function

    Private Function MPEG4_AudioBitrates() As String()
        Return {"1:1 Copy", "48", "56", "64", "96", "112", "128", "160", "256", "384"}
    End Function

    Private Function MPEG4_AudioCodec() As String()
        Return {"AC3", "MP2", "MP3", "AAC"}
    End Function

    Private Function MPEG4_CHs() As String()
        Return {"1", "2"}
    End Function

    Private Sub SetMPEG4_AV_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, MPEG4_AudioBitrates())
            setLimit(.cmbAudioCodec, MPEG4_AudioCodec())
            setLimit(.cmbCHs, MPEG4_CHs())
            setLimit(.cmbSamplingFreq, MPEG4_SamplingFreqs())
            setLimit(cmbResolution, CustomResolution())
        End With
    End Sub

    Private Function MP3_SamplingFreqs() As String()
        ' Adds 11025 and 12000 below the lowest rate the video presets offer.
        Return {"11025", "12000", "16000", "22050", "24000", "32000", "44100", "48000"}
    End Function

    Private Function MP3_AudioBitrates() As String()
        ' Runs from 32 up to 320; unlike the video presets, it drops 384 and adds 192, 224 and
        ' 320.
        Return {"1:1 Copy", "32", "48", "56", "64", "96", "112", "128", "160", "192", "224", "256", "320"}
    End Function

    Private Function MP3_AudioCodec() As String()
        Return {"MP3"}
    End Function

    Private Function MP3_CHs() As String()
        Return {"1", "2"}
    End Function

    Private Sub SetMP3_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, MP3_AudioBitrates())
            setLimit(.cmbAudioCodec, MP3_AudioCodec())
            setLimit(.cmbCHs, MP3_CHs())
            setLimit(.cmbSamplingFreq, MP3_SamplingFreqs())
            setLimit(cmbResolution, CustomResolution())
        End With
    End Sub

    Private Function aac_SamplingFreqs() As String()
        Return {"11025", "12000", "16000", "22050", "24000", "32000", "44100", "48000"}
    End Function

    Private Function aac_AudioBitrates() As String()
        ' Starts lower than the MP3 list (24) and tops out at 256.
        Return {"1:1 Copy", "24", "32", "48", "56", "64", "96", "112", "128", "160", "192", "224", "256"}
    End Function

    Private Function aac_AudioCodec() As String()
        Return {"AAC"}
    End Function

    Private Function AAC_CHs() As String()
        Return {"1", "2"}
    End Function

    Private Sub SetAAC_ComboBoxItems()
        With Me
            setLimit(.cmbAudioBitrate, aac_AudioBitrates())
            setLimit(.cmbAudioCodec, aac_AudioCodec())
            setLimit(.cmbCHs, AAC_CHs())
            setLimit(.cmbSamplingFreq, aac_SamplingFreqs())
            setLimit(cmbResolution, CustomResolution())
        End With
    End Sub

    ''' <summary>
    ''' Clearing the items also drops the combo's current selection, so each builder leaves its
    ''' combos with nothing selected. An empty array leaves the combo empty.
    ''' </summary>
    Private Sub setLimit(ByVal cBox As ComboBox, ByVal items() As String)
        With cBox.Items
            .Clear()
            .AddRange(items)
        End With
    End Sub

#End Region

#Region "Presets"
    ''' <summary>
    ''' Steps run in a set order: menu states, then the DVD audio lists, then the preset's own
    ''' lists, and Read_XML_Settings last, so stored values are applied to combos that already hold
    ''' their new items.
    ''' </summary>
    Private Sub cmbPresets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPresets.SelectedIndexChanged
        Dim PresetIndex As frameJobType = ActivePresetIndex

        ' Reset-to-default is turned off when the selected preset is already the default saved in
        ' My.Settings.
        tsmiPresetDefault.Enabled = ActivePreset <> My.Settings.sDefaultPreset
        Select Case PresetIndex
            ' Presets with this value are not saveable; "Is =" applies only to the first value,
            ' and the second is a plain equality match.
            Case Is = frameJobType.Q_Demutiplex, frameJobType.R_AdScan
                tsMnuPresetSave.Enabled = False
            Case Else
                tsMnuPresetSave.Enabled = True
        End Select

        Select Case PresetIndex
            ' This range relies on enum order: every index from A_NTSC_Wide through R_AdScan
            ' counts as built in and cannot be deleted, while any index outside that numeric range
            ' enables deletion.
            Case frameJobType.A_NTSC_Wide To frameJobType.R_AdScan
                tsMnuPresetDelete.Enabled = False
            Case Else
                tsMnuPresetDelete.Enabled = True
        End Select

        Select Case PresetIndex
            ' New presets can be added only while the MPEG2 or MPEG4 preset is selected.
            Case frameJobType.E_MPEG2, frameJobType.F_MPEG4
                btnAddPreset.Enabled = True
                tsMnuPresetAddNew.Enabled = True
            Case Else
                btnAddPreset.Enabled = False
                tsMnuPresetAddNew.Enabled = False
        End Select

        Select Case PresetIndex
            ' The four DVD presets share one set of audio lists, and below they split into NTSC
            ' and PAL resolution lists.
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                setDvdAudioComboBoxItems()
        End Select

        Select Case PresetIndex
            Case frameJobType.A_NTSC_Wide
                setLimit(cmbResolution, NTSC_Resolutions())
            Case frameJobType.B_NTSC_Full
                setLimit(cmbResolution, NTSC_Resolutions())
            Case frameJobType.C_PAL_Wide
                setLimit(cmbResolution, PAL_Resolutions())
            Case frameJobType.D_PAL_Full
                setLimit(cmbResolution, PAL_Resolutions())
            Case frameJobType.E_MPEG2
                SetMPEG2_AV_ComboBoxItems()
            Case frameJobType.F_MPEG4
                SetMPEG4_AV_ComboBoxItems()
            Case frameJobType.J_FLV
                setFlv_AV_ComboBoxItems()
            Case frameJobType.K_YouTubeSD_Up
                setYouTube_AV_ComboBoxItems()
            Case frameJobType.L_YouTubeHD_Up
                sethdYouTube_AV_ComboBoxItems()
            Case frameJobType.N_GIF
                setLimit(cmbResolution, CustomResolution)
            Case frameJobType.O_MP3
                SetMP3_ComboBoxItems()
            Case frameJobType.P_AAC
                SetAAC_ComboBoxItems()
            Case frameJobType.G_SamsungSVI
                setSamsung_AV_ComboBoxItems()
            Case frameJobType.M_YouTubeRaw_Up, frameJobType.Q_Demutiplex, frameJobType.R_AdScan
                ' The resolution list is not refilled for these presets, so this selection depends
                ' on the item already being in the combo. The size boxes and the combo are then
                ' locked.
                cmbResolution.SelectedItem = "Custom Resolution"
                CustResEnabled = False
                cmbResolution.Enabled = False
            Case Else
                ' Any unmatched index, including those past R_AdScan, gets the MPEG2 lists.
                SetMPEG2_AV_ComboBoxItems()
        End Select
        Read_XML_Settings(ActivePreset)
    End Sub

    Private Property ActivePreset() As String
        Get
            ' A preset must be selected; with none, SelectedItem is Nothing and the ToString call
            ' fails.
            Return cmbPresets.SelectedItem.ToString
        End Get
        Set(ByVal text As String)
            ' Text that is not among the combo's items falls back to the first preset, so an
            ' unknown saved name still leaves a preset selected.
            If IsInArrayLst(text, New Collections.ArrayList(cmbPresets.Items)) Then
                cmbPresets.SelectedItem = text
            Else
                cmbPresets.SelectedIndex = 0
            End If
        End Set
    End Property

    Private Property ActivePresetIndex() As frameJobType
        Get
            ' Converts the index by parsing its decimal string; index 4 gives the member whose
            ' value is 4. Enum.Parse also accepts numbers that match no named member, so indices
            ' beyond the last member still convert.
            Return DirectCast([Enum].Parse(GetType(frameJobType), cmbPresets.SelectedIndex.ToString, True), frameJobType)
        End Get
        Set(ByVal index As frameJobType)
            ' Assigns the enum's numeric value as the index, so the member order must match the
            ' order of the combo's items.
            cmbPresets.SelectedIndex = index
        End Set
    End Property

#End Region

#Region " Resolution "
    ''' <summary>
    ''' Enables or disables both custom size text boxes together.
    ''' </summary>
    Private WriteOnly Property CustResEnabled() As Boolean
        Set(ByVal value As Boolean)
            txtCustWidth.Enabled = value
            txtCustHeight.Enabled = value
        End Set
    End Property

    Private Property Resolution() As Size
        Get
            ' Both boxes must pass IsNumeric; otherwise the result is 0 x 0 rather than an
            ' exception.
            If IsNumeric(txtCustWidth.Text) AndAlso IsNumeric(txtCustHeight.Text) Then
                ' Relies on implicit String-to-Integer conversion of the text box contents.
                Return New Size(txtCustWidth.Text, txtCustHeight.Text)
            Else
                Return New Size(0, 0)
            End If
        End Get
        Set(ByVal value As Size)
            txtCustWidth.Text = value.Width.ToString
            txtCustHeight.Text = value.Height.ToString
        End Set
    End Property

    ''' <summary>
    ''' Default property, so the form can be indexed with a Boolean: with 720 and 480 in the boxes,
    ''' True gives "720x480" and False gives "720 x 480". Resolution is read twice, re-parsing the
    ''' boxes each time.
    ''' </summary>
    Default Friend ReadOnly Property ResolutionToString(ByVal TrimSpaces As Boolean) As String
        Get
            If TrimSpaces = True Then
                Return Resolution.Width & "x" & Resolution.Height
            Else
                Return Resolution.Width & " x " & Resolution.Height
            End If
        End Get
    End Property
#End Region

#Region "Get Device Info"
    Private ReadOnly Property DevID() As Integer
        Get
            ' The raw combo index; index 0 is the entry that DeviceSelected does not count as a
            ' device.
            Return cmbDeviceList.SelectedIndex
        End Get
    End Property

    Private ReadOnly Property DeviceSelected() As Boolean
        Get
            ' Requires index 1 or higher, so the first list entry is never reported as a selected
            ' device.
            If cmbDeviceList.SelectedIndex >= 1 AndAlso cmbDeviceList.SelectedItem IsNot Nothing Then
                If cmbDeviceList.SelectedItem.ToString <> "" OrElse cmbDeviceList.SelectedItem.ToString <> "<Select Device>" Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property
#End Region

#Region " Get App Directories "
    Private ReadOnly Property GetOutputDir() As String
        Get
            ' Only builds the path of a fixed subfolder under My Documents; nothing here creates
            ' the folder.
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Kiss Videos")
        End Get
    End Property

    Private ReadOnly Property GetSrcDir() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Get
    End Property
#End Region

#Region " tabCtrlSettings "

    Private Sub tabCtrlSettings_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabCtrlSettings.Selected
        ' Runs once: the first time tab B is shown, it matches the crop and pad groups to their
        ' check boxes and disables btnShowCropPad, then clears the flag.
        If (e.TabPage.Equals(tpaVideoB) AndAlso tPageB_NotShown = True) Then
            grpCrop.Enabled = chkCrop.Checked
            grpPad.Enabled = chkPad.Checked
            SetEachCtrlState(New Control() {btnShowCropPad}, State.Disable)
            tPageB_NotShown = False
        End If
    End Sub
#End Region

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        ' Argument layout for both switches: argument 1 is the install folder with a leading "/",
        ' and argument 2 is a further path. Contains matches only a whole argument equal to the
        ' switch.
        Dim InstallDir, RegAppPath, uInstallLnkPath, SysDir, MsiExec As String
        If My.Application.CommandLineArgs.Contains("/Install") Then
            SysDir = Environment.GetFolderPath(Environment.SpecialFolder.System)
            MsiExec = System.IO.Path.Combine(SysDir, "msiexec.exe")
            ' TrimStart removes every leading slash, so "/C:\App" becomes "C:\App".
            InstallDir = My.Application.CommandLineArgs(1).TrimStart("/"c)
            uInstallLnkPath = System.IO.Path.Combine(InstallDir, "Uninstall.lnk")
            RegAppPath = My.Application.CommandLineArgs(2)
            ' The uninstall shortcut runs msiexec.exe from the system folder and passes argument 2
            ' as its argument string.
            CreateFileShortCut(uInstallLnkPath, MsiExec, RegAppPath)
            CreateUrlShortcut(My.Resources.HomePage, System.IO.Path.Combine(InstallDir, "Visit The Website.url"))
            End 'terminating the process is preferred than reloading the form
        ElseIf My.Application.CommandLineArgs.Contains("/Uninstall") Then
            ' The question is asked before CleanUp runs, and user files are removed only on Yes;
            ' both branches end the process, so the base handler below runs only on a normal
            ' start.
            Dim result As DialogResult = MessageBox.Show("Delete user data", AppInfo.Name & " Uninstall", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            CleanUp()
            If result = Windows.Forms.DialogResult.Yes Then
                DeleteUserFiles()
            End If
            End 'terminating the process is preferred than reloading the form
        End If
        MyBase.OnHandleCreated(e)
    End Sub

    Private Sub CleanUp()
        ' Uses the same argument-1 convention as install and deletes the whole folder tree if it
        ' exists.
        Dim InstallDir As String = My.Application.CommandLineArgs(1).TrimStart("/"c)
        If System.IO.Directory.Exists(InstallDir) Then
            My.Computer.FileSystem.DeleteDirectory(InstallDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
    End Sub

    Private Sub DeleteUserFiles()
        ' Here argument 2 names the user-data folder. Only files matching the three extensions
        ' directly inside it are deleted, since GetFiles with a pattern does not search
        ' subfolders; the config folders are removed afterwards.
        Dim AppDataDir As String = My.Application.CommandLineArgs(2).TrimStart("/"c)
        Dim extension As String
        For Each extension In {".kps", ".log", ".kdp"}
            For Each f1 As IO.FileInfo In New IO.DirectoryInfo(AppDataDir).GetFiles("*" & extension)
                f1.Delete()
            Next
        Next
        DeleteConfigFiles()
    End Sub

    Private Sub DeleteConfigFiles()
        Dim UserDir2, UserDir3, dir As String
        ' Takes the file paths of the roaming and the roaming-plus-local user config, passes each
        ' to GetParentDir with 2, and deletes each resulting folder with all its contents if it
        ' exists.
        UserDir2 = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoaming).FilePath
        UserDir2 = GetParentDir(UserDir2, 2)
        UserDir3 = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath
        UserDir3 = GetParentDir(UserDir3, 2)
        For Each dir In {UserDir2, UserDir3}
            If System.IO.Directory.Exists(dir) Then
                My.Computer.FileSystem.DeleteDirectory(dir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Next
    End Sub

    Private Sub CreateUrlShortcut(address As String, SaveAs As String)
        ' Writes a two-line internet shortcut ("[InternetShortcut]" then "URL=address") in ASCII,
        ' replacing any existing file because append is False.
        My.Computer.FileSystem.WriteAllText(SaveAs, String.Format("[InternetShortcut]{0}URL={1}", vbCrLf, address), False, System.Text.Encoding.ASCII)
    End Sub

    Private Sub CreateFileShortCut(ByVal LinkPath As String, ByVal SourcePath As String, ByVal Args As String)
        ' The working directory is the folder of the target executable; Save writes the .lnk file
        ' to LinkPath.
        Dim shortcut As New ShellShortcut(LinkPath)
        With shortcut
            .Path = SourcePath
            .WorkingDirectory = System.IO.Path.GetDirectoryName(SourcePath)
            .Arguments = Args
            .Description = AppInfo.Name & " Uninstaller"
            .WindowStyle = ProcessWindowStyle.Normal
            .Save()
        End With
    End Sub

    Private Sub MakeSetupVersion()
        ' Hides the file-association menu item.
        FileAssocationTsmi.Visible = False
    End Sub

#Region "Project Handle"

    Private Sub AddNewProject(ByVal NewProjectType As ProjectType, Optional ByVal projectFile As String = "")
        Select Case NewProjectType
            Case ProjectType.UserAddNew
                ' Only the constructor call matters here; the instance is not kept in this method.
                Dim newProject As New KissProject
            Case ProjectType.FirstInstance
                If My.Application.CommandLineArgs.Count <= 0 Then
                    'program is starting normally by clicking on the shortcut (not opened by project)
                    Dim newProject As New KissProject
                Else
                    'program was started by double clicking on a project file(.kdp)
                    For Each Item As String In My.Application.CommandLineArgs
                        ' "And" evaluates both tests. EndsWith is case-sensitive, so a file named
                        ' "x.KDP" is skipped.
                        If System.IO.File.Exists(Item) And (Item.EndsWith(".kdp")) Then
                            Dim defaultProject As New KissProject(Item)
                        End If
                    Next
                    ' Switches such as /ShowAll open no project file, so the first project is made.
                    If tsmiProjects.DropDownItems.Count = 0 Then Dim newProject As New KissProject
                End If
            Case ProjectType.AddNewMultiInstance_DragDrop
                Dim newProject As New KissProject(projectFile)
        End Select
    End Sub
#End Region

#Region "Drag&Drop"
    'do it this way so multifile can be dropped in at once
    Private Sub MainFrm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Only the first dropped path decides the effect. GetDataPresent is tested first through
        ' AndAlso, so a drop that is not a file drop never reaches GetValue on a Nothing array.
        Dim CHECKstring() As String = e.Data.GetData(DataFormats.FileDrop)
        Dim SrcArray_AppType As New ArrayList
        SrcArray_AppType.AddRange(srcFileTypes)
        SrcArray_AppType.Add(".kdp")
        Dim outputArray() As String = DirectCast(SrcArray_AppType.ToArray(GetType(String)), String())
        If e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso FileTypeOk(CHECKstring.GetValue(0).ToString, outputArray) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub MainFrm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim DraggedItem As String
        ' Each path is handled in drop order: .kdp files become new projects, and other supported
        ' types are added as items.
        Dim SrcArray As New List(Of String)(DirectCast(e.Data.GetData(DataFormats.FileDrop), String()))
        Dim SrcArray_allSupported As New ArrayList(srcFileTypes)

        Dim SrcArray_AppType() As String = {".kdp"}

        Dim SrcArray_AllTypes As New ArrayList(SrcArray_allSupported)
        SrcArray_AllTypes.AddRange(SrcArray_AppType)
        Dim outputArray() As String = DirectCast(SrcArray_AllTypes.ToArray(GetType(String)), String())
        For Each DraggedItem In SrcArray
            If FileTypeOk(DraggedItem, SrcArray_AppType) Then
                If (".kdp".Length = 3) Then
                    Dim ExtensionCheck As String = Microsoft.VisualBasic.Right(DraggedItem, 4)
                    If ExtensionCheck = "..kdp" Then
                        Continue For
                    End If
                ElseIf (".kdp".Length = 4) Then
                    Dim ExtensionCheck As String = Microsoft.VisualBasic.Right(DraggedItem, 4)
                    If ExtensionCheck = ".kdp" Then
                        AddNewProject(ProjectType.AddNewMultiInstance_DragDrop, DraggedItem)
                    End If
                End If
            ElseIf FileTypeOk(DraggedItem, DirectCast(SrcArray_allSupported.ToArray(GetType(String)), String())) Then
                ' Checked against the whole drop, so a single .kdp anywhere in it changes where
                ' every other file goes.
                Dim DropFiles_ContainsAppType As Boolean = SrcArray.Exists(Function(f) FileTypeOk(f, SrcArray_AppType))
                If DropFiles_ContainsAppType = False Then
                Else
                    If DropFiles_ContainsAppType = True Then
                        ' Files dropped together with a project go to the first project in the
                        ' menu, which must exist. The active project is saved before the switch
                        ' and restored afterwards, so the user's current view is kept.
                        Dim PrjTsmi As ToolStripMenuItem = DirectCast(tsmiProjects.DropDownItems(0), ToolStripMenuItem)
                        Dim ActivePrjTsmi As ToolStripMenuItem = MyConst.ActivePrjTsmi
                        projectItemClicked(PrjTsmi, Nothing)
                        ItemsAdder(System.IO.Path.GetFileName(DraggedItem), DraggedItem, Nothing)
                        projectItemClicked(ActivePrjTsmi, Nothing)
                        Continue For
                    End If
                End If
                ' In a drop with no .kdp file, items go to the currently active project.
                ItemsAdder(System.IO.Path.GetFileName(DraggedItem), DraggedItem, Nothing)
            End If
        Next
        ' Called once, after every dropped path has been handled.
        EndWait()
    End Sub
#End Region

#Region " lstFileNames "
    Private Sub lstFileNames_Setup()
        ' The list view is built at runtime inside grpBox1, directly below cmbSrcPath, and shares
        ' key handling with DG1_KeyDown while double-click adds an item.
        lstFileNames = New MyListView
        With lstFileNames
            ' The top equals the combo's bottom plus both margins; with default margins of 3, a
            ' combo bottom of 40 gives a top of 46.
            .Location = New Point(cmbSrcPath.Left, cmbSrcPath.Bottom + cmbSrcPath.Margin.Bottom + lstFileNames.Margin.Top)
            .Size = New Size(220, 150)
            ' Width is read after Size is set, so the single column is 216 pixels wide.
            .Columns.Add("", .Width - 4, HorizontalAlignment.Left)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            grpBox1.Controls.Add(lstFileNames)
            .ForeColor = Color.Black
            AddHandler .MouseDown, AddressOf lstFileNames_MouseDown
            AddHandler .ItemSelectionChanged, AddressOf lstFileNames_ItemSelectionChanged
            AddHandler .DoubleClick, AddressOf AddItem
            AddHandler .KeyDown, AddressOf DG1_KeyDown
        End With
    End Sub
#End Region

#Region " Settings Handle "

    ''' <summary>
    ''' Updates each Checked flag in place: the old value is read with getInfo, then
    ''' "Checked2:=True±" becomes "Checked2:=False±" when flag 2 is now cleared. The ":=" after the
    ''' index keeps key 1 from matching key 11.
    ''' </summary>
    Private Sub SaveFileChecked()
        Dim savedSettings As String = My.Settings.DeleteFileTypes
        Dim cboxChecked As Boolean
        ' At most 256 entries are loaded, so at most 256 are written back.
        For i As Integer = 0 To postDeleteFilesChecked.Count - 1
            ' getInfo's text is converted implicitly to Boolean, and the stored text must equal
            ' CStr of that Boolean for the Replace below to find it.
            cboxChecked = getInfo(savedSettings, "Checked" & CStr(i) & ":=", "±")
            savedSettings = savedSettings.Replace("Checked" & CStr(i) & ":=" & CStr(cboxChecked) & "±", "Checked" & CStr(i) & ":=" & CStr(postDeleteFilesChecked(i)) & "±")
        Next
        My.Settings.DeleteFileTypes = savedSettings
    End Sub

    Private Sub getDelFileTypesAndDesc()
        Dim settings As String = My.Settings.DeleteFileTypes
        Dim extDesc, extName As String
        Dim checked As Boolean
        ' Reads entries 0, 1, 2 and so on until the one whose Type is "EndMark", appending to
        ' three parallel lists so that the same index links type, description and flag.
        For i As Byte = 0 To 255
            extName = getInfo(settings, "Type" & CStr(i) & ":=", "±")
            If extName = "EndMark" Then Exit For
            extDesc = getInfo(settings, "Desc" & CStr(i) & ":=", "±")
            checked = getInfo(settings, "Checked" & CStr(i) & ":=", "±")
            postDeleteFiles.Add(extName)
            postDeleteFilesDesc.Add(extDesc)
            postDeleteFilesChecked.Add(checked)
        Next i
    End Sub
#End Region

#Region " ClearInfo "
    Private Sub cmbSrcPath_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSrcPath.SelectionChangeCommitted
        ' Old media details are cleared before the list is filled from the newly chosen path.
        ClearInfo()
        FillList(cmbSrcPath.SelectedItem.ToString)
    End Sub

    Private Sub ClearInfo()
        ' Blanks all eight media-info labels.
        For Each Ctrl As Label In New Label() {lblVideoFormat, lblVideoSize, lblVideoLength, lblVideoBitrate, _
        lblAudioFormat, lblAudioCHs, lblAudioLength, lblAudioBitrate}
            Ctrl.Text = ""
        Next
    End Sub

#End Region

    Private Sub AddOutSrcItem(ByVal cmbControl As ComboBox, Optional ByVal NewItemSelected As String = "")
        If cmbSrcPath.Tag Is "SkipFlipComboBoxItems" Then
            Exit Sub 'when cmbWithhistory_previewkeydown() /drop_down closes  flipcmboboxitems() is called to move the selected to the top
            'this tag is to prevent it when FillListSrcOutPath()(just after) cmbOutPath gets filled it would trigger it twice
        End If
        ' With no explicit item, the combo's current text is used.
        If NewItemSelected = "" Then
            NewItemSelected = cmbControl.Text
        End If
        Dim lastIndex As Integer = cmbControl.Items.Count - 1 'gets the count and subtracts 1
        Dim Result As Boolean
        Result = IsInArrayLst(NewItemSelected, New ArrayList(cmbControl.Items)) 'creates array from combobox items and checks if the text is in the array
        If Result = False Then
            ' A new item goes to the top: with five items a to e (last index 4), adding f removes
            ' e and gives f, a, b, c, d. An empty combo just gets the item, and past last index 4
            ' no case matches, so nothing is added.
            Select Case lastIndex
                Case Is <= -1 'zero minus 1
                    cmbControl.Items.Add(NewItemSelected)
                Case 0 To 3 ', nothing should be selected b4 this triggers.
                    cmbControl.Items.Insert(0, NewItemSelected)
                Case 4
                    cmbControl.Items.RemoveAt(4)
                    cmbControl.Items.Insert(0, NewItemSelected)
            End Select
        Else
            ' An existing entry is moved to the top instead of being duplicated.
            cmbControl.Items.Remove(NewItemSelected)
            cmbControl.Items.Insert(0, NewItemSelected)
        End If
        ' Selecting the item raises the combo's selection events. Mono keeps index 0 selected through
        ' the insert above, with the old text, so the selection is cleared first.
        cmbControl.SelectedIndex = -1
        ' Selects by value, which now sits at index 0 when the insert took place.
        cmbControl.SelectedItem = NewItemSelected
    End Sub
End Class
