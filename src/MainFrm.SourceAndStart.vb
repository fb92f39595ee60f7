' Handles how the main form picks its source and output folders, fills the source file list and
' starts encoding. Folder choices go through browse dialogs or typed paths. Each chosen path is
' added to a combo box, and the combo contents are saved to settings as a delimited string that is
' read back on startup. A source entry that is not an existing folder is handed to a background
' thread as a download link, and the result comes back to the UI thread through Invoke. StartWait
' and EndWait bracket every search. Clicking Run validates the output path, resets state in
' clearall and passes the output folder and run mode to the runJobsBGW worker.
Imports System.ComponentModel
Imports System.Timers
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Text.RegularExpressions

Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Variables"
    'Declare Datagridview (dg1) and ErrorProvider (EP1)

#End Region

#Region " Set Dir "

#Region " Output Dir"
    ''' <summary>
    ''' One handler serves four controls, and the sender picks the branch. cmdOutputDir sets the
    ''' output folder; the other three choose the source folder and refill the file list. The dialog
    ''' opens at the combo's current text. ShowDialog's result is not checked, so a cancelled dialog
    ''' leaves SelectedPath at that starting text, and that text is passed on.
    ''' </summary>
    Private Sub SrcOutputDir(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    cmdOutputDir.Click, btnSrcPath.Click, NewSrcFlderTSMnuItem.Click, tsBnSrcFldr.Click

        Dim fd As New FolderBrowserDialog

        With fd
            .Description = "Browse to desired output directory."

            If sender Is cmdOutputDir Then

                .SelectedPath = cmbOutputPath.Text
                .ShowDialog()

                If .SelectedPath <> "" Then
                    AddOutSrcItem(cmbOutputPath, .SelectedPath)
                End If
                cmbOutputPath.Focus()

            ElseIf sender Is btnSrcPath OrElse _
               sender Is NewSrcFlderTSMnuItem OrElse _
               sender Is tsBnSrcFldr Then

                .SelectedPath = cmbSrcPath.Text
                ' The description is rebuilt here so the source dialog lists the accepted
                ' extensions taken from srcFileTypes.
                .Description = String.Format _
                ("Browse to folder that contains your media files.  Acceptable file types are: {0}", _
                 Mods.strFileTypes(srcFileTypes))

                .ShowDialog()

                If .SelectedPath <> "" Then
                    ' FillList clears the list itself as well, so the list is empty before any new
                    ' items are added.
                    lstFileNames.Items.Clear()
                    FillList(.SelectedPath)
                End If
                cmbSrcPath.Focus()

            End If
        End With

        fd = Nothing
    End Sub
#End Region

#Region " Set Src & Destination Dir"
    ''' <summary>
    ''' Writes both combos' items to settings as one string per combo. Each item becomes
    ''' "ItemN:=path±" followed by CRLF, numbered by its index, which is the exact format GetMruList
    ''' parses. For example, two source items "C:\A" and "D:\B" produce "Item0:=C:\A±" + CRLF +
    ''' "Item1:=D:\B±" + CRLF. An empty source combo returns early, so the output setting is not
    ''' rewritten in that case.
    ''' </summary>
    Private Sub SaveMruList()

        '----------------------------------------------------------------------------------------------
        '   Save Recently Used
        '----------------------------------------------------------------------------------------------

        'Declare and Use Recently Used list for Source Path DropDown
        Dim i As Integer
        Dim SrcMRU As String = ""
        Dim OutputMRU As String = ""
        Dim SrcText As String
        Dim OutputText As String

        '----------------------------------------------------------------------------------------------
        'Using (i) as the counter, we will loop through the items in the cmbSrcPath drop down.  Get each item's text and place
        '   it in SrcText.  Then, with additional code, it will be formatted to be saved to the User.Config file
        '----------------------------------------------------------------------------------------------
        i = cmbSrcPath.Items.Count - 1
        ' The setting is blanked before the empty check, so an empty combo leaves an empty setting
        ' behind.
        My.Settings.SrcMRU = ""

        If i <= -1 Then
            Exit Sub
        End If

        For j As Byte = 0 To CByte(i) Step 1
            'loop through items for .SelectedIndex, and create a string
            SrcText = cmbSrcPath.Items(j).ToString
            SrcMRU += "Item" + CStr(j) + ":=" + SrcText + "±" + vbCrLf
        Next
        My.Settings.SrcMRU = SrcMRU


        '----------------------------------------------------------------------------------------------
        i = cmbOutputPath.Items.Count - 1
        My.Settings.OutputMru = ""
        OutputMRU = ""

        If i <= -1 Then
            Exit Sub
        End If

        For j As Byte = 0 To CByte(i) Step 1
            'loop through items for .SelectedIndex, and create a String
            OutputText = cmbOutputPath.Items(j).ToString
            OutputMRU += "Item" + CStr(j) + ":=" + OutputText + "±" + vbCrLf
        Next
        My.Settings.OutputMru = OutputMRU
    End Sub

    ''' <summary>
    ''' Rebuilds a combo's item list from the settings string written by SaveMruList. Only markers
    ''' Item0 through Item4 are looked up, so at most five entries come back. Entries found empty
    ''' are skipped. The function returns Nothing when the stored string is empty, and the caller
    ''' treats that as "use the default directory". A control that is neither combo yields an empty
    ''' array.
    ''' </summary>
    Private Function GetMruList(ByVal ComboBoxControl As System.Windows.Forms.ComboBox) As String()
        Dim MruList As List(Of String) = New List(Of String)(), bytMax As Byte = 4, cmbSrcPathItemText,
            cmbOutputItemText, cmbSrcPath_Settings, cmbOutputPath_Settings As String

        If ComboBoxControl.Equals(cmbSrcPath) Then
            cmbSrcPath_Settings = My.Settings.SrcMRU

            If cmbSrcPath_Settings.Length <= 0 Then
                Return Nothing
            End If

            For i As Byte = 0 To bytMax Step 1
                ' The lookup uses the same "ItemN:=" prefix and "±" terminator that SaveMruList
                ' writes.
                cmbSrcPathItemText = getInfoS(cmbSrcPath_Settings, "Item" & CStr(i) & ":=", "±")

                If cmbSrcPathItemText <> "" Then
                    MruList.Add(cmbSrcPathItemText)
                End If
            Next
        ElseIf ComboBoxControl.Equals(cmbOutputPath) Then
            cmbOutputPath_Settings = My.Settings.OutputMru

            If cmbOutputPath_Settings.Length <= 0 Then
                Return Nothing
            End If

            For i As Byte = 0 To bytMax Step 1
                cmbOutputItemText = getInfoS(cmbOutputPath_Settings, "Item" & CStr(i) & ":=", "±")

                If cmbOutputItemText <> "" Then
                    MruList.Add(cmbOutputItemText)
                End If
            Next
        End If
        Return MruList.ToArray
    End Function
#End Region

#End Region

#Region " Setup MainFrm Controls "
    ''' <summary>
    ''' Loads each combo from its stored list, or from the default directory when nothing is stored.
    ''' It then selects the first item and fills the file list from it. GetMruList is called a
    ''' second time to supply the items, and that call reads the same setting again.
    ''' </summary>
    Private Sub SetupSourceAndOutputDir()
        'Source Directory
        If GetMruList(cmbSrcPath) Is Nothing Then
            cmbSrcPath.Items.Add(GetSrcDir)
        Else
            cmbSrcPath.Items.AddRange(GetMruList(cmbSrcPath))
        End If

        'Output Directory
        If GetMruList(cmbOutputPath) Is Nothing Then
            cmbOutputPath.Items.Add(GetOutputDir)
        Else
            cmbOutputPath.Items.AddRange(GetMruList(cmbOutputPath))
        End If

        'Set the selected index to the last items searched
        cmbOutputPath.SelectedIndex = 0
        cmbSrcPath.SelectedIndex = 0

        'No need to reset files
        Dim prevTag = cmbSrcPath.Tag
        ' The Tag holds this marker only while FillList runs and is then restored, so code that
        ' reads the Tag can tell this startup fill apart from a fill the user started.
        cmbSrcPath.Tag = "SkipFlipComboBoxItems"
        FillList()
        cmbSrcPath.Tag = prevTag
    End Sub

    ''' <summary>
    ''' Returns True when the run must stop, which is the reverse of "valid". A folder that already
    ''' exists is added to the output combo and accepted. A missing folder on an existing drive can
    ''' be created when the user answers Yes.
    ''' </summary>
    Private Function OutputPathNotValid() As Boolean
        Dim strUserOutputPath As String = cmbOutputPath.Text
        Dim strDoesNotExistsMsg As String = String.Format _
            ("Directory {0} does not exists!{1}Create it?", strUserOutputPath, vbCrLf)
        Dim strBadDirInput As String = String.Format _
            ("Enter a valid output directory (i.e. C:\Video).", strUserOutputPath)

        'Directory Exists, exit this function as false for OutputPathNotValid
        If Directory.Exists(strUserOutputPath) = True Then
            AddOutSrcItem(cmbOutputPath, strUserOutputPath)
            Return False
        End If

        Dim strMsg As String = ""

        ' Input of two characters or less, such as "C:", is rejected outright. Longer input has
        ' its root, for example "D:\" or "/", checked against GetLogicalDrives. If the
        ' drive exists, creating the folder is offered; otherwise the input is reported as bad.
        If strUserOutputPath.Length <= 2 Then
            MessageBox.Show(strBadDirInput, "Error", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            cmbOutputPath.Focus()
            Return True
        ElseIf strUserOutputPath.Length >= 3 Then
            Dim PathRoot As String = Path.GetPathRoot(strUserOutputPath)
            Dim Drives As ArrayList = New ArrayList(Directory.GetLogicalDrives())
            Dim DriveExists As Boolean = IsInArrayLst(PathRoot, Drives)

            If DriveExists Then
                strMsg = strDoesNotExistsMsg
            Else
                strMsg = strBadDirInput
            End If
        End If

        'Output path is bad
        If strMsg = strDoesNotExistsMsg Then
            Select Case MessageBox.Show _
                (strMsg, "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    Directory.CreateDirectory(strUserOutputPath)
                    AddOutSrcItem(cmbOutputPath, strUserOutputPath)
                    Return False
                Case DialogResult.No
                    cmbOutputPath.Focus()
                    cmbOutputPath.SelectAll()
                    Return True
            End Select
        ElseIf strMsg = strBadDirInput Then
            MessageBox.Show(strMsg, "Error", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            cmbOutputPath.Focus()
            cmbOutputPath.SelectAll()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Lays out and fills controls that depend on settings or resources. SetupPresets runs before
    ''' InitControls, so the preset combo is filled before the event handlers are first run by hand.
    ''' </summary>
    Private Sub SetupMainFrmCtrls()

        'btnAddPreset
        btnAddPreset.Location = New Point(cmbPresets.Right, cmbPresets.Location.Y)

        'btnShowCropPad
        btnShowCropPad.Location = New Point(121, 229)


        'ts_miTheme
        Dim tscbThemes As New ToolStripComboBox("tsmi_ThemesComboBox")

        With tscbThemes
            .DropDownStyle = ComboBoxStyle.DropDownList

            Dim themes As New Theme()
            For Each themes In themes.Themes
                .Items.Add(themes.ToString)
            Next
            ' The initial theme text is set before the SelectedIndexChanged handler is attached,
            ' so loading the saved theme does not call pTheme.
            tscbThemes.Text = My.Settings.sActiveTheme
        End With

        With ts_miTheme
            .DropDownItems.Add(tscbThemes)
            AddHandler tscbThemes.SelectedIndexChanged, AddressOf pTheme
        End With

        ''VideoBiterateComboBox
        With cmbVideoBitrate
            .Items.Add("Same Quality")
            .Items.Add("1:1 Copy")

            For i As Integer = 2 To 31 Step 1
                .Items.Add(i.ToString)
            Next

            For i As Integer = 300 To 9000 Step 50
                .Items.Add(i.ToString)
            Next
        End With

        'Default Media Player Name
        mnuDefaultMediaPlayer.Text = mnuDefaultMediaPlayer.Text & Space(2) & "[" & _
            UCase(IO.Path.GetFileName(My.Settings.sMediaPlayer)) & "]"

        'Default Script Editor Name
        mnuDefaultScriptEditor.Text = mnuDefaultScriptEditor.Text & Space(2) & "[" & _
            UCase(IO.Path.GetFileName(My.Settings.sScriptEditor)) & "]"

        'Field Order
        cmbFieldOrder.SelectedIndex = 0

        'Setup Presets
        SetupPresets()

        'Setup User Preset ComboBox
        InitControls()

    End Sub
#End Region

#Region " Setup Presets "
    ''' <summary>
    ''' Writes a preset file from the embedded resource template. The regex uses a lookbehind and a
    ''' lookahead, so only the text "Name VersionString" inside the "&lt;!--" and "--&gt;" is
    ''' replaced. The comment markers stay, and the result reads "&lt;!--" + app name + space +
    ''' version + "--&gt;". WriteAllText is called with append set to False, so any existing file is
    ''' overwritten.
    ''' </summary>
    Private Sub CreateNewPreset(ByVal pType As PresetTypes)
        Dim ProductVersion As String = AppInfo.Name & Space(1) & Versioning.Info.GetVersionStr
        Dim xmlContents As String
        Dim presetSubFolderAndName As String

        Select Case pType
            Case PresetTypes.xmlStaticPresets
                presetSubFolderAndName = GetPresetFileName(PresetTypes.xmlStaticPresets)
                xmlContents = System.Text.RegularExpressions.Regex.Replace _
                                (My.Resources.Presets, _
                                 "(?<=<!--)Name\sVersionString(?=-->)", _
                                 ProductVersion, RegexOptions.IgnoreCase)

                My.Computer.FileSystem.WriteAllText(presetSubFolderAndName, xmlContents, False)
            Case PresetTypes.xmlUserPresets
                presetSubFolderAndName = GetPresetFileName(PresetTypes.xmlUserPresets)
                xmlContents = System.Text.RegularExpressions.Regex.Replace _
                                (My.Resources.UserPresets, _
                                 "(?<=<!--)Name\sVersionString(?=-->)", _
                                 ProductVersion, RegexOptions.IgnoreCase)

                My.Computer.FileSystem.WriteAllText(presetSubFolderAndName, xmlContents, False)
        End Select
    End Sub

    ''' <summary>
    ''' Missing preset files are created before anything reads them, so GetPresetList always finds
    ''' both files. Static presets are added to the combo before user presets, which fixes the
    ''' combo's order. The default preset is set only after the items exist.
    ''' </summary>
    Private Sub SetupPresets()
        If File.Exists(GetPresetFileName(PresetTypes.xmlStaticPresets)) = False Then
            CreateNewPreset(PresetTypes.xmlStaticPresets)
        End If

        If File.Exists(GetPresetFileName(PresetTypes.xmlUserPresets)) = False Then
            CreateNewPreset(PresetTypes.xmlUserPresets)
        End If

        alStaticRW = New ArrayList(GetPresetList(PresetTypes.xmlStaticPresets))
        alUserRW = New ArrayList(GetPresetList(PresetTypes.xmlUserPresets))

        'Add items to combobox
        cmbPresets.Items.AddRange(GetPresetList(PresetTypes.xmlStaticPresets).ToArray)
        cmbPresets.Items.AddRange(GetPresetList(PresetTypes.xmlUserPresets).ToArray)
        ActivePreset = My.Settings.sDefaultPreset
    End Sub
#End Region

#Region " Setup Controls On Mainform "
    ''' <summary>
    ''' Calls the CheckedChanged handlers directly so the controls that depend on those checkboxes
    ''' match their initial state before the user changes anything.
    ''' </summary>
    Private Sub InitControls()
        'Setup Events
        chkDnrlce_CheckedChanged(DG1, Nothing)
        buildContextMenuForDG1()

        'Setup Duration
        chkDuration_CheckedChanged(Me, Nothing)

        'Send To WPD and Dirty Check for On (Add red asterisk to Apply Preset checkbox)
        chkSendToWpd_CheckedChanged(Me, Nothing)
    End Sub
#End Region

#Region " Fill List "
    ''' <summary>
    ''' Fills the file list from a folder or a link. A non-empty SelectedText takes priority over
    ''' the combo text, and an empty result does nothing. A folder path of 1 to 255 characters that
    ''' exists is scanned synchronously, one extension at a time, in the top directory only.
    ''' Anything else is treated as a link and resolved on a background thread.
    ''' </summary>
    Private Sub FillList(Optional ByVal SelectedText As String = "")
        lstFileNames.Items.Clear()

        Dim strFromCmbSrcPath As String

        If SelectedText = "" Then
            strFromCmbSrcPath = cmbSrcPath.Text
        Else
            strFromCmbSrcPath = SelectedText
        End If

        If strFromCmbSrcPath = "" Then
            Exit Sub
        End If

        Try
            'Verify Path Exists
            If strFromCmbSrcPath.Length >= 1 AndAlso strFromCmbSrcPath.Length <= 255 AndAlso _
               Directory.Exists(strFromCmbSrcPath) = True Then
                Dim ext, file As String
                Dim i As Integer
                StartWait("Searching for: " & strFromCmbSrcPath)
                listFiles = Directory.GetFiles(CurDir, "XYZ123.2S57", SearchOption.TopDirectoryOnly) '<--empty string
                ' Each ListViewItem carries the file name, then the full path twice, as its first
                ' three columns.
                For i = 0 To srcFileTypes.GetUpperBound(0)
                    ext = "*" & srcFileTypes(i)
                    listFiles = Directory.GetFiles(strFromCmbSrcPath, ext, SearchOption.TopDirectoryOnly)
                    For a As Integer = 0 To listFiles.GetUpperBound(0)
                        file = listFiles(a)
                        lstFileNames.Items.Add(New ListViewItem(New String() {Path.GetFileName(file), file, file}))
                    Next
                Next
                ' The folder is added to the source combo only after it was successfully scanned.
                AddOutSrcItem(cmbSrcPath, strFromCmbSrcPath)
                EndWait()
            Else
                StartWait("Searching for: " & strFromCmbSrcPath)
                ' The thread receives an ArrayList with the address at index 0 and its LinkType at
                ' index 1, which is the layout SetDownloadInfo unpacks.
                Dim al As New ArrayList
                Dim t As New Threading.Thread(AddressOf SetDownloadInfo)
                t.Name = "Download"
                al.Add(strFromCmbSrcPath)

                Select Case WhereIsThisFile(strFromCmbSrcPath)
                    Case LinkType.A_YouTube
                        al.Add(LinkType.A_YouTube)
                        ' EndWait is not called on this branch. The wait state ends when
                        ' dnldUpdate or errorThrown runs on the UI thread.
                        t.Start(al)
                    Case LinkType.C_RemoteFile
                        al.Add(LinkType.C_RemoteFile)
                        t.Start(al)
                    ' Link kinds that cannot be fetched only end the wait state, and the list
                    ' stays empty.
                    Case LinkType.E_Unknown
                        EndWait()
                    Case Else
                        EndWait()
                End Select

            End If

        Catch ex As DirectoryNotFoundException
            ErrorLogger(ex, "")
            EndWait()

        Catch ex As UriFormatException
            ErrorLogger(ex, "")
            lstFileNames.Items.Add("Item could not be found!")
            EndWait()

        Catch ex As Net.WebException
            ErrorLogger(ex, "")
            lstFileNames.Items.Add("Item could not be found!")
            EndWait()
        End Try
    End Sub
#End Region

#Region " Set Download Info "
    ''' <summary>
    ''' Runs on the "Download" thread. The DownloadInfo is built here, off the UI thread, and its
    ''' four display values are then marshalled to dnldUpdate through Invoke, because ListView and
    ''' combo controls may only be touched on the UI thread. The IsHandleCreated check skips the
    ''' Invoke when the form has no window handle. Only WebException and UriFormatException are
    ''' caught here.
    ''' </summary>
    Private Sub SetDownloadInfo(ByVal LinkAndAddress As Object)
        Dim al2 As ArrayList = CType(LinkAndAddress, ArrayList)

        Dim dnldInfo As DownloadInfo
        Try
            ' The link type travels as a boxed value, so it is converted to Byte first and then to
            ' LinkType.
            dnldInfo = New DownloadInfo(al2(0).ToString, CType(CByte(al2(1)), LinkType))

            If IsHandleCreated Then
                Invoke( _
                       New dnldUpdate_Invoker(AddressOf dnldUpdate), _
                       New Object() {dnldInfo.DisplayName, dnldInfo.AbsolutePath, _
                                     dnldInfo.ProcessPath, dnldInfo.FileSize.ToString} _
                       )
            End If

        Catch ex As Exception When TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is UriFormatException
            ' The UI is restored through Invoke before the message box is shown. The message box
            ' itself is shown from this worker thread.
            Invoke(New errorThrown_Invoker(AddressOf errorThrown))
            MessageBox.Show(ex.Message, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region " Download Update "
    Private Sub errorThrown()
        EndWait()
    End Sub

    ''' <summary>
    ''' Replaces the list with the single downloaded item. This item has a fourth column, FileSize,
    ''' that local files do not have. EndWait runs last, so the controls are re-enabled only after
    ''' the list is updated.
    ''' </summary>
    Private Sub dnldUpdate(ByVal displayName As String, ByVal LinkOrFullpath As String, _
                           ByVal ProcessPath As String, _
                           ByVal FileSize As String)
        lstFileNames.Items.Clear()

        lstFileNames.Items.Add( _
                               New ListViewItem(New String() _
                                                {displayName, _
                                                  LinkOrFullpath, _
                                                  ProcessPath, _
                                                  FileSize} _
                                                ))

        AddOutSrcItem(cmbSrcPath, "")
        EndWait()
    End Sub
#End Region

#Region " Wait Control "
    ''' <summary>
    ''' Disables the source combo and the refresh button so no second search can start while one is
    ''' running. Every path through FillList pairs this call with EndWait.
    ''' </summary>
    Private Sub StartWait(ByVal onMsg As String)
        Cursor.Current = Cursors.WaitCursor
        cmbSrcPath.Enabled = False 'cmbSrcPath
        btnRefresh.Enabled = False

        With WaitControl
            .Text = onMsg
            .Visible = True
        End With
    End Sub

    Private Sub EndWait()
        Cursor.Current = Cursors.Default
        cmbSrcPath.Enabled = True 'cmbSrcPath
        btnRefresh.Enabled = True

        With WaitControl
            .Visible = False
            .Text = ""
        End With
    End Sub
#End Region

#Region " Select All Items in ListBox "
    ''' <summary>
    ''' The Tag holds "CancelEvent" only while the loop selects each item, so handlers that fire on
    ''' each selection change can check it. It is cleared afterwards.
    ''' </summary>
    Private Sub cmdSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
        cmdSelAll.Tag = "CancelEvent"
        lstFileNames.Focus()
        For Each item As ListViewItem In lstFileNames.Items
            item.Selected = True
        Next
        cmdSelAll.Tag = Nothing
    End Sub
#End Region

#Region " Process Run Button Clicked "
    ''' <summary>
    ''' Validation comes first, and OutputPathNotValid may create the folder. The worker is started
    ''' only when the encode grid has rows. clearall disables the run buttons before RunWorkerAsync,
    ''' which prevents a second click while the worker is busy. tsBtnGo and cmdGo run once
    ''' ("RunOne"); tsBtnGoAll runs every project ("RunAll").
    ''' </summary>
    Private Sub cmdGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
                                                     cmdGo.Click, tsBtnGo.Click, tsBtnGoAll.Click
        'Make sure output directory valid
        If OutputPathNotValid() Then
            Exit Sub
        End If

        If DG1.Rows.Count >= 1 Then
            TotalTimeSw = Stopwatch.StartNew()

            'Refresh Duration display
            durationProgressTimer = New System.Timers.Timer(1000)

            With durationProgressTimer
                ' SynchronizingObject makes the timer's Elapsed event run on the form's thread, so
                ' its handler can update controls directly.
                .SynchronizingObject = Me
                .Start()
            End With

            ' The console form is created only once and reused by later runs.
            If frmConsole Is Nothing Then
                ConsoleSetup()
            End If

            clearall()

            If sender Is tsBtnGo OrElse sender Is cmdGo Then
                Dim args As String() = {cmbOutputPath.Text, "RunOne"}
                runJobsBGW.RunWorkerAsync(args)
            ElseIf sender Is tsBtnGoAll Then
                Dim args As String() = {cmbOutputPath.Text, "RunAll"}
                runJobsBGW.RunWorkerAsync(args)
            End If
        Else
            Dim msg As String = "No files in encode list!  Please add at least one file from source list."
            MessageBox.Show(msg, "File error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            lstFileNames.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resets the per-run state before the worker starts. It empties the process list and flist,
    ''' sets the completed-job count and EP1.Tag to 0, and sets BGW1_IsWorking. It also disables the
    ''' controls that could change the output folder, the order of the list or start another run.
    ''' </summary>
    Private Sub clearall()
        processesRunning.Clear()

        'disable
        cmdGo.Enabled = False
        cmdMoveUp.Enabled = False
        cmdMoveDn.Enabled = False
        cmdOutputDir.Enabled = False
        cmbOutputPath.Enabled = False

        'Buttons
        tsBtnGo.Enabled = False
        tsBtnGoAll.Enabled = False

        'Reset
        BGW1_IsWorking = True
        processStoppedByUser = False
        EP1.Clear()
        JobsCompleted = 0
        EP1.Tag = 0
        flist.Clear()
    End Sub
#End Region

#Region " Preview "
    ''' <summary>
    ''' Does nothing unless something is selected in the source list, even though the file name is
    ''' passed in. A player setting of "System", with case and surrounding spaces ignored, opens the
    ''' file with ProcessStarter. Any other value is used as a command line followed by the quoted
    ''' file name. Errors are reported in a message box.
    ''' </summary>
    Private Sub PreviewClip(ByVal fileName As String)
        Try
            If lstFileNames.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            If UCase(Trim(MediaPlayer)) = UCase("System") Then
                Call ProcessStarter(fileName)
                Exit Sub
            End If

            Dim c As String

            c = MediaPlayer & Space(1) & Mods.addQuotes(fileName)

            Call Shell(c, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region " Start Next Item "
    ''' <summary>
    ''' Moves the grid focus to the given row and updates the labels. For example, row Clip 3 in a
    ''' grid of 10 rows with passNum "Pass 1" shows "Clip:  3 of 10  Pass 1". The row must have
    ''' non-null "Filename" and "Clip" cells.
    ''' </summary>
    Private Sub prgStatus(ByVal dgRow As DataGridViewRow, ByVal passNum As String)
        DG1.CurrentCell = dgRow.Cells(0)
        dgRow.Selected = True
        lblFileName.Text = "File Name:  " & dgRow.Cells.Item("Filename").Value.ToString
        lblClip.Text = "Clip:  " & dgRow.Cells.Item("Clip").Value.ToString & " of " & _
                       CStr(DG1.RowCount) & Space(2) & passNum
    End Sub
#End Region

#Region " Run Selected Project Preset "
    ''' <summary>
    ''' Wraps projectItemClicked in a single-argument method so the worker can call it through a
    ''' projectSelector_Invoker delegate, passing Nothing for the event args.
    ''' </summary>
    Private Sub projectSelector(ByVal dr As ToolStripMenuItem)
        Call projectItemClicked(dr, Nothing)
    End Sub
#End Region

#Region " Run Jobs "
    ''' <summary>
    ''' Runs on the BackgroundWorker thread. args(0) is the output folder and args(1) is the run
    ''' mode, as packed by cmdGo_Click. "RunOne" runs the jobs once with the current settings. Any
    ''' other mode does nothing.
    ''' </summary>
    Private Sub runJobsBGW_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles runJobsBGW.DoWork
        Dim args As String() = CType(e.Argument, String())
        Dim outputDir As String = args(0)
        Dim runMode As String = args(1)
        Dim projectItem As ToolStripMenuItem

        Select Case runMode
            Case "RunOne"
                RunJob(outputDir)
            Case "RunAll"
                ' Each project is applied on the UI thread through Invoke, which blocks until it
                ' finishes. Because of this, RunJob always runs with that project already
                ' selected.
                For Each projectItem In tsmiProjects.DropDownItems
                    DG1.Invoke(New projectSelector_Invoker(AddressOf projectSelector), _
                               New Object() {projectItem})
                    RunJob(outputDir)
                Next
        End Select
    End Sub
#End Region

End Class
