' Handles the main form's file list and job grid: menu commands, the list's context menu,
' media-info lookup, and turning selected files into rows of the DG1 job grid. A click on a list
' item sets which context-menu entries are enabled, and a right-click also stores the hit in
' TestInfo, which the context-menu handlers read later. Media info is built on a delegate's worker
' thread and marshalled back with Invoke to fill the labels, while btnInfo_Click pumps messages
' until the work is done. Adding a file goes through ItemsAdder, which reads each setting control
' (a disabled one reads as "-"), builds the extra-options string with GetExtraOptions and appends
' a grid row in the order of its mainObj array. The forms share TestInfo, ActivePresetIndex,
' processesRunning and a "CancelEvent" Tag that makes some handlers do nothing.
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts everything back to defaults in a fixed order: settings are reset, bindings re-read, the
    ''' paths and menu labels refreshed from the reset values, presets rebuilt, and finally all grid
    ''' columns are shown again.
    ''' </summary>
    Private Sub ClearAllSettings_tsmItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearAllSettingsToolStripMenuItem.Click
        cmbPresets.SelectedIndex = 0
        My.Settings.Reset()
        ' Windows' bindings show the reset values at once; Mono's keep the old ones until read.
        For Each settingBinding As Binding In BindingContext(My.Settings).Bindings
            settingBinding.ReadValue()
        Next
        ' Runs only after the bindings have been re-read, so the path boxes are refilled after the
        ' controls hold the reset values.
        RestoreSourceOutputPaths()
        mnuDefaultMediaPlayer.Text = changeMenuText(mnuDefaultMediaPlayer.Text,  _
                                My.Settings.sMediaPlayer)
        mnuDefaultScriptEditor.Text = changeMenuText(mnuDefaultScriptEditor.Text, _
                                My.Settings.sScriptEditor)
        ' The cached MediaPlayer and ScriptEditor fields are updated too, because the context-menu
        ' handlers launch programs from these fields and not from My.Settings.
        MediaPlayer = My.Settings.sMediaPlayer
        ScriptEditor = My.Settings.sScriptEditor
        RestoreFiles(e)

        ' A throwaway menu item named tsmiShowAll is passed as the sender, so
        ' dg1ContextMenuShowAll_Clicked runs as it would for a menu entry of that name. The item
        ' is never added to any menu.
        Dim tsmMyShowAll As New ToolStripMenuItem
        tsmMyShowAll.Name = "tsmiShowAll"
        dg1ContextMenuShowAll_Clicked(tsmMyShowAll, Nothing)
    End Sub

    ''' <summary>
    ''' Empties both path combos and the file list before refilling them. The source combo gets only
    ''' its text back. The output combo gets its one folder as the sole item. FillList is given the
    ''' same source folder.
    ''' </summary>
    Private Sub RestoreSourceOutputPaths()
        cmbSrcPath.Items.Clear()
        cmbOutputPath.Items.Clear()
        lstFileNames.Items.Clear()

        cmbSrcPath.Text = GetSrcDir
        FillList(GetSrcDir)
        cmbOutputPath.Text = GetOutputDir
        cmbOutputPath.Items.Add(GetOutputDir)
    End Sub

    ''' <summary>
    ''' The handler is called directly because setting SelectedIndex to a value it already holds
    ''' raises no event, so the rebuilt presets would otherwise never be applied.
    ''' </summary>
    Private Sub RestoreFiles(ByVal e As System.EventArgs)
        CreateNewPreset(MyConst.PresetTypes.xmlStaticPresets)
        cmbPresets_SelectedIndexChanged(cmbPresets, e)
    End Sub

    Private Sub cmbSrcPath_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                        cmbSrcPath.MouseHover, cmbOutputPath.MouseHover
        Dim cBox As ComboBox = CType(sender, ComboBox)
        ' The tooltip shows the whole path, which can be wider than the combo box itself.
        MainToolTip.SetToolTip(cBox, cBox.Text)
    End Sub
#Region "lstFileNames_MouseDown and Media Info"

    ''' <summary>
    ''' Sets the context-menu entries by the kind of item under the pointer. A local .avs script can
    ''' be edited but not added to a script. Another local file can be added to a script but not
    ''' edited. Delete is offered only for local files. YouTube and Google links can be played and
    ''' added. Any other remote link can only be added.
    ''' </summary>
    Private Sub lstFileNames_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' A click on empty space leaves the menu state and TestInfo as they were.
        If IsNothing(lstFileNames.HitTest(e.Location).Item) Then Exit Sub

        Dim MyListSelection As ListViewHitTestInfo
        Dim FilePath As String
        Dim LType As LinkType
        MyListSelection = lstFileNames.HitTest(e.Location)
        ' The second column holds the full path or link. AddItem passes this same column to
        ' ItemsAdder as the path.
        FilePath = MyListSelection.Item.SubItems(1).Text
        If IsLocalFile(FilePath) Then
            ' The extension is lower-cased before the test, so ".AVS" counts as a script too.
            If System.IO.Path.GetExtension(FilePath).ToLower = ".avs" Then
                SetMnuItems(New Boolean() {True, True, True, False, True})
            Else
                SetMnuItems(New Boolean() {False, True, True, True, True})
            End If
        Else
            LType = WhereIsThisFile(FilePath)
            If LType = LinkType.A_YouTube Or LType = LinkType.B_Google Then
                SetMnuItems(New Boolean() {False, True, True, False, False})
            Else
                SetMnuItems(New Boolean() {False, False, True, False, False})
            End If
        End If

        ' Menu state changes on any button, but TestInfo changes only on a right-click. The
        ' context-menu handlers therefore act on the last item that was right-clicked.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            TestInfo = MyListSelection
            cMenu1.Show(lstFileNames, e.Location)
        End If

    End Sub

    ''' <summary>
    ''' The array order is edit, play, add, add-to-script, delete. It needs at least five elements,
    ''' or an IndexOutOfRangeException is thrown.
    ''' </summary>
    Private Sub SetMnuItems(ByVal setting() As Boolean)
        mnuEditItem.Enabled = setting(0)
        mnuPlaySrc.Enabled = setting(1)
        mnuItemAdd.Enabled = setting(2)
        mnuAddToScript.Enabled = setting(3)
        mnuItemDel.Enabled = setting(4)
    End Sub

    Private Sub btnInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                        btnInfo.Click, tsmiInfo.Click
        ' Stays 0 unless GetMediaInfo handles a local file; EndInvoke copies the ByRef value back.
        Dim ExecutedOnThread As Integer
        Dim MyWorker As New AsyncMethodCaller(AddressOf GetMediaInfo)
        ' Reads the first selected item, so at least one item must be selected. InfoEnabled turns
        ' these buttons on only when exactly one item is selected.
        Dim result As IAsyncResult = MyWorker.BeginInvoke(lstFileNames.SelectedItems(0).SubItems(1).Text, ExecutedOnThread, Nothing, Nothing)
        StartWait("Getting media information")
        ' GetMediaInfo calls Invoke, which waits for the UI thread. A blocking wait here would
        ' therefore never finish. Pumping messages with DoEvents and sleeping 5 ms per pass lets
        ' those calls run while the button handler waits.
        Do While result.IsCompleted = False
            My.Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        ' EndInvoke returns the ByRef thread id and rethrows any exception the worker did not
        ' catch.
        MyWorker.EndInvoke(ExecutedOnThread, result)
        result.AsyncWaitHandle.Close()
        EndWait()
        ' Clearing the selection raises ItemSelectionChanged. Because the labels now hold a
        ' format, that handler keeps the bold item, which marks the file the labels describe.
        lstFileNames.SelectedItems.Clear()
    End Sub

    Private Sub lstFileNames_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        ' When cmdSelAll's Tag is the "CancelEvent" string, selection changes are ignored.
        If Not cmdSelAll.Tag Is "CancelEvent" AndAlso Not IsNothing(e) Then
            If e.IsSelected Then
                ' With several items selected there is no single file to describe, so info is
                ' disabled and no item is bold.
                If lstFileNames.SelectedItems.Count > 1 Then
                    InfoEnabled = False
                    setSelectedItemBold(Nothing)
                Else
                    ClearInfo()
                    InfoEnabled = True
                    setSelectedItemBold(e.Item)
                End If
            End If
            If e.IsSelected = False Then
                InfoEnabled = False
                ' Only unbolds everything when no info is shown. This keeps the bold item pointing
                ' at the file whose details are on screen.
                If lblVideoFormat.Text = "" Then setSelectedItemBold(Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing makes every item regular. Each call gives every item a new Font built from
    ''' the list's font.
    ''' </summary>
    Private Sub setSelectedItemBold(ByVal ItemToKeepBold As ListViewItem)
        For Each lstItem As ListViewItem In lstFileNames.Items
            If Not ItemToKeepBold Is lstItem Then
                lstItem.Font = New Font(lstFileNames.Font, FontStyle.Regular)
            Else
                lstItem.Font = New Font(lstFileNames.Font, FontStyle.Bold)
            End If
        Next
    End Sub

    Private Property InfoEnabled() As Boolean
        Get
            ' Reports enabled only when both the button and the menu item are enabled.
            Return btnInfo.Enabled AndAlso tsmiInfo.Enabled
        End Get
        Set(ByVal value As Boolean)
            btnInfo.Enabled = value
            tsmiInfo.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Runs on the worker thread. Local files are probed there and the labels are then filled
    ''' through Invoke on the UI thread. Unknown links do nothing, and any other link gets its size
    ''' shown.
    ''' </summary>
    Private Sub GetMediaInfo(ByVal filename As String, ByRef threadId As Integer)
        Try
            Select Case WhereIsThisFile(filename)
                Case LinkType.D_LocalFile
                    threadId = System.Threading.Thread.CurrentThread.ManagedThreadId
                    ' The ffmpegInfo is constructed while the argument array is built, which
                    ' happens on the worker thread, so the probe runs before the call reaches the
                    ' UI thread.
                    Invoke(New LocalMediaInfo_Invoker(AddressOf LocalMediaInfo), _
                           New Object() {filename, New ffmpegInfo(filename)})
                Case LinkType.E_Unknown
                    Exit Sub
                Case Else
                    Invoke(New RemoteMediaInfo_Invoker(AddressOf RemoteMediaInfo))
            End Select

        Catch ex As InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' Fills the labels from the probe result. The length is rounded to whole seconds: 125.4 s
    ''' becomes 125, shown as 00:02:05. The display aspect ratio is rounded to four places, so
    ''' 1.777… is shown as [1.7778] after the resolution.
    ''' </summary>
    Private Sub LocalMediaInfo(ByVal filename As String, ByVal cinfo As ffmpegInfo)
        Dim totalsecs As Double = cinfo.pDurationInSec(0)
        Dim ArDar As Double = cinfo.GetDAR()

        With cinfo
            If .HasVideo Then
                lblVideoFormat.Text = .vMediaType
                lblVideoSize.Text = .Resolution & " [" & Math.Round(ArDar, 4, MidpointRounding.AwayFromZero) & "]"


                lblVideoLength.Text = TimeSpan.FromSeconds(CInt(totalsecs)).ToString
                lblVideoBitrate.Text = .vBitRate & " kbps"
            Else
                lblVideoFormat.Text = "No Video Stream"
            End If
            If .HasAudio Then
                lblAudioFormat.Text = .GetAudioFormat(False)
                lblAudioCHs.Text = .aChannels
                ' Reuses the video length label, so for a file without video it shows whatever
                ' that label already held.
                lblAudioLength.Text = lblVideoLength.Text
                lblAudioBitrate.Text = .aBitRate & " kbps"
            Else
                lblAudioFormat.Text = "No Audio Stream"
            End If
        End With
    End Sub

    ''' <summary>
    ''' The fourth column of the selected item must hold a whole number of bytes. It is shown in
    ''' kilobytes in both length labels.
    ''' </summary>
    Private Sub RemoteMediaInfo()
        Dim RemoteLen As Long = CLng(lstFileNames.SelectedItems(0).SubItems(3).Text)
        lblVideoLength.Text = fmtByteToKiloBytes(RemoteLen)
        lblAudioLength.Text = lblVideoLength.Text
    End Sub

#End Region

    Private Sub FilesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilesToolStripMenuItem.Click
        Dim SetupForm As New frmSetup
        SetupForm.fileStatus.Text = ShowFiles.RequiredFilesStatus
        SetupForm.fileHeader.Text = ShowFiles.FileHeader
        SetupForm.featureHeader.Text = ShowFiles.FeatureHeader
        SetupForm.featureStatus.Text = ShowFiles.FeatureStatus
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly.
        SetupForm.ShowDialog(Me)
        SetupForm.Dispose()
    End Sub

#Region "ToolStrip"
    ''' <summary>
    ''' When the selector's Tag is Nothing, the theme with the chosen name is applied to every open
    ''' form and saved as the active theme. Exit For leaves the match in myTheme because the loop
    ''' reuses that outer variable. Any non-Nothing Tag, "CancelEvent" included, applies nothing.
    ''' </summary>
    Private Sub pTheme(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myThemeSelector As ToolStripComboBox = CType(sender, ToolStripComboBox)
        If IsNothing(myThemeSelector.Tag) Then
            Dim myTheme As New Theme
            For Each myTheme In myTheme.Themes
                If myTheme.Name = myThemeSelector.Text Then Exit For
            Next
            For Each frm As Form In My.Application.OpenForms
                frm.BackColor = myTheme.BackGroundColor
                frm.ForeColor = myTheme.ForeGroundColor
            Next
            My.Settings.sActiveTheme = myTheme.Name
        ElseIf myThemeSelector.Tag Is "CancelEvent" Then
            Exit Sub
        End If
    End Sub

#End Region

#Region "Context Menu Click Event"
    Private Sub mnuItemPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPlaySrc.Click
        ' Previews the text in the third column of the last right-clicked item.
        PreviewClip(TestInfo.Item.SubItems(2).Text)
    End Sub

    Private Sub mnuEditAvs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditItem.Click
        ' Both the editor and the script path are quoted so paths with spaces survive. Shell
        ' starts the editor without waiting and returns its process id.
        Dim pss As Integer = Shell(addQuotes(ScriptEditor) & " " & addQuotes(TestInfo.Item.SubItems(1).Text), AppWinStyle.NormalFocus, False)
        Dim prossDone As Process = Process.GetProcessById(pss)
    End Sub

    Private Sub mnuQuickStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuickStart.Click
        Try
            ' A failure to open the page is logged, not shown to the user.
            ProcessStarter("http://download.videohelp.com/KissEnc/QuickStart.html")
        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try
    End Sub

    Private Sub mnuItemDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemDel.Click
        Try
            ' AllDialogs shows the system confirmation and progress dialogs, and the file bypasses
            ' the recycle bin. Cancelling throws OperationCanceledException, which is caught so
            ' the list is not refreshed.
            My.Computer.FileSystem.DeleteFile(TestInfo.Item.SubItems(1).Text, _
                FileIO.UIOption.AllDialogs, FileIO.RecycleOption.DeletePermanently, _
                FileIO.UICancelOption.ThrowException)
            cmdRefresh_Click(sender, Nothing)
        Catch ex As OperationCanceledException
        End Try
    End Sub

#End Region

    Private Sub cmdKill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                        tsBtnCancel.Click, cmdCancelProcesses.Click
        ' Holding Ctrl and Alt while clicking prompts for a value, stores it as a setting and
        ' returns without cancelling anything.
        If My.Computer.Keyboard.AltKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown Then
            Dim myYouTubeKey As String = _
            InputBox("Enter un-hide codes here:")

            KissDejaVu.Data.KissData.AddSetting(KissDejaVu.Data.KissData.eSetting.YouTubeKey).Value = myYouTubeKey
            Exit Sub
        End If
        ' The confirmation appears only while the background worker is busy. A click when it is
        ' idle does nothing.
        If BGW1_IsWorking Then
            Dim result As DialogResult = _
            MessageBox.Show(CancelMsg, _
                            "Close?", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Exclamation)
            If result = Windows.Forms.DialogResult.Yes Then
                ' Timers are stopped and processStoppedByUser is set before the processes are
                ' killed.
                Me.StopAllTimers()
                processStoppedByUser = True
                processKiller()
            End If
        End If
    End Sub

    Private Sub processKiller()
        ' Ends a running trace first, then kills every process id in the list.
        If Not ptrace Is Nothing AndAlso ptrace.IsRunning Then ptrace.Endtrace()
        For i As Integer = 0 To processesRunning.Count - 1
            Try
                ' GetProcessById throws ArgumentException for a process that has already exited,
                ' and Kill can throw Win32Exception. Both are ignored so the remaining ids are
                ' still tried.
                Process.GetProcessById(processesRunning.Item(i)).Kill()
            Catch ex As System.ComponentModel.Win32Exception
            Catch ex As ArgumentException
            End Try
        Next
        ' The list is emptied even when some kills failed.
        processesRunning.Clear()
    End Sub

    ''' <summary>
    ''' Both combos raise this handler, so choosing a channel count while MP2 is selected also snaps
    ''' the count back to 2.
    ''' </summary>
    Private Sub cmbCodec_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) _
                    Handles cmbAudioCodec.SelectionChangeCommitted, cmbCHs.SelectionChangeCommitted
        'Controls the Auto changing of the Audio Channel
        If cmbAudioCodec.Text = "MP2" Then cmbCHs.Text = 2
    End Sub

    ''' <summary>
    ''' Each array holds a display name at index 0 and a path at index 1. The custom resolution is
    ''' checked once before any item is added.
    ''' </summary>
    Private Sub DG_AddUrlItem(ByVal item As List(Of String()))
        Dim MyCurItem() As String
        If cmbResolution.Text = CustomStr Then
            If Not CustResOk(txtCustWidth.Text, True) Then Exit Sub
            If Not CustResOk(txtCustHeight.Text, False) Then Exit Sub
        End If
        For Each MyCurItem In item
            ItemsAdder(MyCurItem(0), MyCurItem(1))
        Next
        EndWait()
    End Sub
#Region "cmdAdd"
    ''' <summary>
    ''' Added "cmdAdd_GetFocus" and "cmdAdd_LoseFocus"
    ''' so ListBoxControl is more Multi-Platform friendly.
    ''' Enables "ClearAllSelections" when focus to "cmdAdd"
    ''' is enabled, "Enter" key is pressed and ListBoxControl
    ''' has focus.
    ''' </summary>

    Private Sub cmdAdd_GetFocus(ByVal sender As Object, ByVal e As EventArgs) _
                        Handles cmdAdd.MouseEnter, cmdAdd.Enter, btnInfo.MouseEnter, btnInfo.Enter
        ' While the pointer or focus is on the add or info button, the list keeps its selection so
        ' the click still acts on it.
        lstFileNames.ClearSelectedItems = False
    End Sub

    Private Sub cmdAdd_LoseFocus(ByVal sender As Object, ByVal e As EventArgs) _
                                Handles cmdAdd.MouseLeave, cmdAdd.Leave, btnInfo.MouseLeave, btnInfo.Leave
        lstFileNames.ClearSelectedItems = True
    End Sub

    Private Sub AddItem(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click, mnuItemAdd.Click
        dgAddItem()
    End Sub

    ''' <summary>
    ''' Checks run in a set order: the device target, then the custom resolution, then that at least
    ''' one file is selected. Any failure returns before anything is added.
    ''' </summary>
    Private Sub dgAddItem()
        Dim MyCurItem As ListViewItem

        'MTP or MSC txtBoxes are not empty.
        If chkSendToWpd.Checked Then
            ' An unchecked MSC button means the MTP route, which needs both a device and a device
            ' folder. MSC needs only its path box.
            Select Case rbMsc.Checked
                Case False
                    If Not CtrlValueOk(cmbDeviceList) OrElse Not CtrlValueOk(cmbDevDir) Then Exit Sub
                Case True
                    If Not CtrlValueOk(txtMscPath) Then Exit Sub
            End Select
        End If
        'If a Custom Resolution was chosen
        'txtBoxes are not empty.
        If cmbResolution.Text = CustomStr Then
            If Not CustResOk(txtCustWidth.Text, True) Then Exit Sub
            If Not CustResOk(txtCustHeight.Text, False) Then Exit Sub
        End If

        If lstFileNames.SelectedIndices.Count <= 0 Then
            MessageBox.Show("Please select at least 1 file.", "File Selection Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' YouTube upload presets go through the uploader dialog, which raises YouTubeClipAdded for
        ' each clip to queue. Every other preset adds the selected files straight away.
        Select Case ActivePresetIndex
            Case Mods.frameJobType.K_YouTubeSD_Up, _
                    Mods.frameJobType.L_YouTubeHD_Up, _
                    Mods.frameJobtype.M_YouTubeRaw_Up
                Dim MyYouTubePanel As New frmYouTubeUploder
                If lstFileNames.SelectedItems.Count >= 1 Then
                    For Each item As ListViewItem In lstFileNames.SelectedItems
                        MyYouTubePanel.addFile(item.SubItems(1).Text)
                    Next
                End If
                MyYouTubePanel.StartPosition = FormStartPosition.CenterParent
                MyYouTubePanel.DefaultPreset = ActivePresetIndex
                ' The handlers are attached only while the dialog is open and are removed before
                ' it is disposed.
                AddHandler MyYouTubePanel.YouTubeClipAdded, AddressOf AddYouTube
                AddHandler MyYouTubePanel.YouTubeClipQualityChanged, AddressOf YouTubeQualityChanged
                MyYouTubePanel.ShowDialog(Me)
                RemoveHandler MyYouTubePanel.YouTubeClipAdded, AddressOf AddYouTube
                RemoveHandler MyYouTubePanel.YouTubeClipQualityChanged, AddressOf YouTubeQualityChanged
                MyYouTubePanel.Dispose()
            Case Else
                For Each MyCurItem In lstFileNames.SelectedItems
                    ' ItemsAdder calls StartWait for each file, so each call is paired with its
                    ' own EndWait.
                    ItemsAdder(MyCurItem.SubItems(0).Text, MyCurItem.SubItems(1).Text)
                    EndWait()
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Raised from the uploader while it is open, so clips added afterwards use the new preset. Any
    ''' other quality string leaves the preset unchanged.
    ''' </summary>
    Private Sub YouTubeQualityChanged(ByVal Quality As String)
        Select Case Quality
            Case "Normal"
                ActivePresetIndex = Mods.frameJobType.K_YouTubeSD_Up
            Case "High Def."
                ActivePresetIndex = Mods.frameJobType.L_YouTubeHD_Up
            Case "Raw Feed"
                ActivePresetIndex = Mods.frameJobType.M_YouTubeRaw_Up
        End Select
    End Sub

    Private Sub AddYouTube(ByVal sender As Object, ByVal e As YouTubeClipAddedEventArgs)
        ' The event args are passed on so the title, description and other upload fields end up in
        ' the extra options. Mono disables this window under the modal upload form, and ItemsAdder
        ' would then read every setting as a disabled one ("-"), so the window is enabled meanwhile.
        Dim underModal As Boolean = Not Enabled
        Enabled = True
        ItemsAdder(e.Filename, e.FullPath, e)
        ' Restores the enabled state the window had before the call.
        Enabled = Not underModal
        EndWait()
    End Sub

    ''' <summary>
    ''' The width must be 16–1920 and the height 16–1080, and both must be even: 720 passes, 721 and
    ''' 8 fail. An empty or non-numeric box fails with the generic message. Focus moves to the box
    ''' that failed.
    ''' </summary>
    Private Function CustResOk(ByVal value As String, ByVal CheckingWidthDim As Boolean) As Boolean
        Dim sMsg As String = "Please enter a valid integer"
        Dim i As Integer
        Dim j As Integer
        If Not Integer.TryParse(value, i) Then
        Else
            If CheckingWidthDim = True Then
                j = 1920
            Else
                j = 1080
            End If

            ' Out-of-range values keep the range message. In-range values first switch to the
            ' evenness message, so an odd value exits with it: 721 Mod 2 is 1, so it fails, while
            ' 720 returns True.
            Select Case i
                Case Is < 16
                    sMsg = "Please enter an integer between 16 and " & j
                Case Is > j
                    sMsg = "Please enter an integer between 16 and " & j
                Case 16 To j
                    sMsg = "Please enter an integer that's a multiple of 2 (i.e. 16,32,48...)"
                    If i Mod 2 >= 1 Then Exit Select
                    Return True
            End Select
        End If
        If CheckingWidthDim = True Then txtCustWidth.Focus() Else txtCustHeight.Focus()
        MessageBox.Show(sMsg, "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' Clears the selection in both the list and the grid, then moves focus to the grid.
    ''' </summary>
    Private Sub ClearSelected()
        lstFileNames.SelectedItems.Clear()
        DG1.ClearSelection()
        DG1.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Shows each tab page whose Tag is empty or Nothing, then tags it "Loaded" so later calls skip
    ''' it.
    ''' </summary>
    Private Sub ScrollTabs()
        Dim i As Integer
        For i = 0 To tabCtrlSettings.TabPages.Count - 1
            If tabCtrlSettings.TabPages.Item(i).Tag Is "" OrElse _
              IsNothing(tabCtrlSettings.TabPages.Item(i).Tag) Then
                tabCtrlSettings.TabPages.Item(i).Show()
                tabCtrlSettings.TabPages.Item(i).Tag = "Loaded"
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the options as "name:=value" pairs, each ended by ±, for example
    ''' "vFormat:=mp4±vCodec:=h264±". The YouTube fields end with the three-character "~±Ç" instead
    ''' of a single ±.
    ''' </summary>
    Private Function GetExtraOptions(Optional ByVal e As YouTubeClipAddedEventArgs = Nothing) As String
        Dim sExtraOptions As String = _
            "vFormat:=" & txtVideoFmt.Text & "±" & _
        "vCodec:=" & txtVideoCodec.Text & "±"
        If chkCopyTs.Checked Then sExtraOptions &= "-copyts:=-copyts±"
        ' -async is added only for values of 1 or more, so 0 leaves it out.
        If CInt(txtAsync.Text) >= 1 Then sExtraOptions &= "-async:=" & txtAsync.Text & "±"
        If Not e Is Nothing Then
            sExtraOptions &= String.Format("uTubeTitle:={0}{1}", e.Title, "~±Ç")
            sExtraOptions &= String.Format("uTubeDescription:={0}{1}", e.Description, "~±Ç")
            sExtraOptions &= String.Format("uTubeCategory:={0}{1}", e.Category, "~±Ç")
            sExtraOptions &= String.Format("uTubeKeywords:={0}{1}", e.Keywords, "~±Ç")
            sExtraOptions &= String.Format("uTubeUsername:={0}{1}", e.Username, "~±Ç")
        End If
        ' Device fields are added only when sending to a device. The early return for the
        ' unchecked case gives the same string as the final return.
        Select Case chkSendToWpd.Checked
            Case False
                Return sExtraOptions
            Case True
                If rbMsc.Checked Then
                    sExtraOptions &= "MscDestPath:=" & txtMscPath.Text & "±"
                ElseIf rbMtp.Checked Then
                    ' The same device entry text feeds both the ID and the name, with ± added at
                    ' the front for one and at the end for the other.
                    sExtraOptions &= "MtpDeviceID:=" & getInfoS("±" & cmbDeviceList.SelectedItem.ToString, "±", ":") & "±"
                    sExtraOptions &= "MtpDeviceName:=" & getInfoS(cmbDeviceList.SelectedItem.ToString & "±", ":", "±") & "±"
                    sExtraOptions &= "MtpDestPath:=" & cmbDevDir.SelectedItem.ToString.Trim & "±"
                End If
        End Select
        Return sExtraOptions
    End Function

    ''' <summary>
    ''' Builds one job row from the current settings and appends it to DG1. Returns the name used
    ''' for the row, or "" when anything fails.
    ''' </summary>
    Friend Function ItemsAdder(ByVal fileName As String, ByVal fullPath As String, Optional ByVal YouTubeInfo As YouTubeClipAddedEventArgs = Nothing) As String
        Dim myMediaNumb As String 'number
        Dim myaChannels As String 'Audio Channels
        Dim myaCodec As String 'Audio Codec
        Dim myaSRateHz As String 'Audio Sampling Rate (Hz)
        Dim myaBitRate As String 'Audio bit rate
        Dim mySelFixes As String 'Custom or Selected Resotution
        Dim myvFrameRate As String 'Video Frame Rate
        Dim myvar As String 'Video Aspect Ratio
        Dim myvBitRate As String 'Video bit rate
        Dim myvGopSize As String 'Video Group of pictures
        Dim myhqMode As Boolean 'High Quality Mode
        Dim myTwoPassMode As Boolean 'Two pass Enable
        Dim myDurationStr As String 'Selected time stamp
        Dim myKar As String 'Keep Aspect Ratio
        Dim myFieldOrderNumb As String 'field order
        Dim myJobType As Mods.frameJobType 'Preset Index
        Dim myReCode As Boolean 'Re-Code
        Dim myRemoveAd As Boolean 'Remove Advertisement
        Dim myDemux As Boolean 'Demux
        Dim myClipDuration As Double 'Selected clip length
        Dim mySourceDuration As Double
        Dim origAspectRatio As Double
        Dim myColSelectionOrder As Integer
        Dim myExtraOptions As String
        Dim mainObj() As String
        Dim MySourceRes As Drawing.Size

        StartWait("Adding " & fileName & "to list.")
        Try
            ' The extension is dropped and getNewName is given the grid's rows. The returned name
            ' is used in the row, the tooltip and the return value.
            fileName = getNewName(System.IO.Path.GetFileNameWithoutExtension(fileName), DG1.Rows, Nothing)

            ' The source is probed only when something needs its data: keeping DAR, a duration
            ' limit, or "No Change" resolution. Otherwise the duration and aspect stay 0 and the
            ' size stays empty.
            If (chkKeepDAR.Checked And chkKeepDAR.Enabled) Or _
                    (chkDuration.Checked And txtClipDuration.Value > 0) Or _
                    cmbResolution.Text = "No Change" Then
                With New ffmpegInfo(fullPath)
                    mySourceDuration = .pDurationInSec(0)
                    origAspectRatio = .GetDAR()
                    MySourceRes = .ResolutionSz()
                End With
            End If

            ' With "No Change", Resolution takes the source size, so ResolutionToString later
            ' reports that size.
            If cmbResolution.Text = "No Change" Then Resolution = MySourceRes

            myColSelectionOrder = DG1.Rows.Count + 1
            ' Rounded to one decimal away from zero, so 12.25 becomes 12.3.
            myClipDuration = Math.Round(Convert.ToDouble(txtClipDuration.Value), 1, MidpointRounding.AwayFromZero)
            myReCode = chkReCode.Checked
            myRemoveAd = chkRemoveAd.Checked
            myDemux = chkDemux.Checked
            myvFrameRate = txtFrameRate.Text
            myvar = getText(cmbAspectRatio)

            myJobType = ActivePresetIndex
            ' Keeping DAR lets getCropPadResize work from the target and source aspect ratios, and
            ' the crop/pad column shows " Off | Off". Otherwise the crop and pad states are read
            ' from whether the returned text contains "-crop" or "-pad".
            If chkKeepDAR.Checked And chkKeepDAR.Enabled Then
                mySelFixes = getCropPadResize(True, AspectRatioStrToDbl(myvar), origAspectRatio, myJobType)
                myKar = Space(1) & "Off" & " | " & "Off"
            Else
                Dim myCropState As String = "Off" 'cropping
                Dim myPadState As String = "Off" 'Padding
                mySelFixes = getCropPadResize(False, 0, 0, Mods.frameJobType.S_None)
                If mySelFixes.Contains("-crop") Then myCropState = "On"
                If mySelFixes.Contains("-pad") Then myPadState = "On"
                myKar = Space(1) & myCropState & " | " & myPadState
            End If
            'call additional function for extra Text Box Items
            myExtraOptions = GetExtraOptions(YouTubeInfo)
            ' Disabled controls read as "-" and disabled checkboxes as False, so the row records
            ' which settings do not apply to this preset.
            myvBitRate = getText(cmbVideoBitrate)
            myvGopSize = getText(cmbGOP_Size)
            myhqMode = getBoolean(chkHighQuality)
            myTwoPassMode = getBoolean(chkTwoPass)
            myaCodec = getText(cmbAudioCodec)
            myaSRateHz = getText(cmbSamplingFreq)
            myaBitRate = getText(cmbAudioBitrate)
            myaChannels = getText(cmbCHs)

            myFieldOrderNumb = ""
            myDurationStr = "-"
            Dim clipDurInSecs As Double = 0
            ' Without a duration limit the row shows "-" and 0 seconds, meaning the whole clip.
            ' With a limit of 90 s on a 60 s source, Yes keeps 90. No shows the 60 s source length
            ' but stores 0.
            If chkDuration.Checked And txtClipDuration.Value > 0 Then
                ' If the user declines a duration longer than the source, the source length is
                ' shown but clipDurInSecs is 0, meaning the whole clip.
                If myClipDuration > mySourceDuration Then
                    Dim sMessage As String = "Entered duration may be more than source file duration.  Keep entered duration?"
                    Dim result As DialogResult = _
                    MessageBox.Show(sMessage, "Source File Duration", MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question)
                    If result = Windows.Forms.DialogResult.Yes Then
                        myDurationStr = SecsToSpanStr(myClipDuration)
                        clipDurInSecs = myClipDuration
                    Else
                        myDurationStr = SecsToSpanStr(mySourceDuration)
                        clipDurInSecs = 0
                    End If
                Else
                    myDurationStr = SecsToSpanStr(myClipDuration)
                    clipDurInSecs = myClipDuration
                End If
            End If

            If chkDnrlce.Checked Then
                myFieldOrderNumb = "On " & cmbFieldOrder.Text
            Else
                myFieldOrderNumb = "Off"
            End If

            ' Cells are filled by position, so this order must match the grid's column order. The
            ' first cell is the 1-based row number. Byte.Parse turns the preset's numeric text
            ' into a byte, so a preset value above 255 would throw.
            mainObj = New String() {(DG1.Rows.Count + 1), fullPath, _
                clipDurInSecs.ToString, _
                Byte.Parse(myJobType), _
                fileName, _
                myDurationStr, _
                mySelFixes, _
                ResolutionToString(False), _
                myvar, _
                myvFrameRate, _
                myvBitRate, _
                myvGopSize, _
                myhqMode, _
                myFieldOrderNumb, _
                myTwoPassMode, _
                myKar, _
                myaCodec, _
                myaSRateHz, _
                myaBitRate, _
                myaChannels, _
                myReCode, _
                myRemoveAd, _
                myDemux, _
                myExtraOptions}


            Application.DoEvents()
            ClearSelected()
            ' The row gets its values before it joins the grid, so the RowsAdded and SelectionChanged
            ' handlers read them under Mono too, whose Rows.Add(values) adds the row first.
            Dim newRow As DataGridViewRow = CType(DG1.RowTemplate.Clone, DataGridViewRow)
            newRow.CreateCells(DG1, mainObj)
            ' Rows.Add returns the new row's index, which is used to set the Filename and DUR
            ' tooltips.
            myMediaNumb = DG1.Rows.Add(newRow)

            DG1.Rows(myMediaNumb).Cells("Filename").ToolTipText = _
                String.Format("  Name: {0}{1}Source: {2}", fileName, vbCrLf, fullPath)
            DG1.Rows(myMediaNumb).Cells("DUR").ToolTipText = _
                "Duration or   "" - "" (minus sign) for whole clip."

            Return fileName
        Catch ex As Exception
            ' On any failure the cursor is reset, the message is shown and logged, and "" is
            ' returned. The caller's EndWait still runs.
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorLogger(ex, "")
            Return ""
        End Try
    End Function

    Private Function getText(ByVal ctrl As Control) As String
        If ctrl.Enabled Then Return ctrl.Text Else Return "-"
    End Function

    Private Function getBoolean(ByVal ctrl As CheckBox) As Boolean
        ' A checked but disabled checkbox counts as False.
        Return ctrl.Enabled AndAlso ctrl.Checked
    End Function

End Class
