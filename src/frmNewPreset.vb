' A dialog that saves the main form's current audio, video and settings pages as a named preset,
' with an optional target for sending output to a portable device. The caller hands over the tab
' pages, the preset type and the existing preset names through write-only properties before
' showing it. Load then reads those pages by control name to append current values to this form's
' captions, and puts two hidden text boxes on the video page that mirror the format and codec
' chosen here. Saving checks the name, format, codec and device target in turn, then builds a new
' preset node or, after confirmation, replaces an existing one.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Xml

Public Class frmNewPreset
    'AudioControls
    Private tpAudioCtrls As TabPage
    'VideoControls
    Private tpVideoCtrls As TabPage
    'Settings Controls
    Private tpSettingsCtrls As Panel
    'Preset container file
    Private ActivePreset As frameJobType
    'Names of existing presets
    Private CurrentPresets As ArrayList
    'Placeholder textboxes for custom format.  setting stored as hidden textbox
    Dim txtVideoCodec As New TextBox
    Dim txtVideoFmt As New TextBox
    'Name of Preset before being added
    Private NewPreset As String = String.Empty

    ''' <summary>
    ''' The hidden boxes live on a tab page owned by the caller, not by this form, so they are taken
    ''' off here; otherwise every opening of the dialog would leave another pair of same-named
    ''' controls on that page.
    ''' </summary>
    Private Sub frmNewPreset_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler txtCustomFormat.KeyPress, AddressOf supressKeys
        tpVideoCtrls.Controls.Remove(txtVideoCodec)
        tpVideoCtrls.Controls.Remove(txtVideoFmt)
    End Sub

    Private Sub frmNewPreset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paired with the RemoveHandler in FormClosing so the handler is attached once per
        ' opening.
        AddHandler txtCustomFormat.KeyPress, AddressOf supressKeys
        ' Two spaces separate the existing caption from the suffix, for example a caption followed
        ' by "  (MPEG-4)" for an MPEG-4 preset.
        Me.Text = Me.Text & Space(2) & GetSuffix()
        'Copy Settings From MainFrm Controls
        With MainFrm
            ' Each call looks up the control by the main form control's name on the handed-over
            ' page and appends its value to this form's caption, so tpAudio, tpVideo and
            ' SelectedIndex must be set before the form loads.
            SetAudioTxt(.cmbAudioBitrate, Me.cmbAudioBitrate)
            SetAudioTxt(.cmbAudioCodec, Me.cmbAudioCodec)
            SetAudioTxt(.cmbCHs, Me.cmbCHs)
            SetAudioTxt(.cmbSamplingFreq, Me.cmbSamplingFreq)
            SetVideoTxt(.cmbVideoBitrate, Me.cmbVideoBitrate)
            SetVideoTxt(.txtCustWidth, Me.txtCustWidth)
            SetVideoTxt(.txtCustHeight, Me.txtCustHeight)
            SetVideoTxt(.txtFrameRate, Me.txtFrameRate)
            SetVideoTxt(.chkHighQuality, Me.chkHighQuality)
            SetVideoTxt(.chkTwoPass, Me.chkTwoPass)
            'Custom format hid
            txtVideoCodec.Name = MainFrm.txtVideoCodec.Name
            ' The hidden boxes take the main form controls' names, so the video page passed to
            ' UpdatePresetNode carries this dialog's chosen format and codec under those names.
            txtVideoCodec.Visible = False
            txtVideoFmt.Name = MainFrm.txtVideoFmt.Name
            txtVideoFmt.Visible = False
            tpVideoCtrls.Controls.AddRange(New Control() {txtVideoCodec, txtVideoFmt})
        End With
        ' Only F_MPEG4 and E_MPEG2 fill the format list; it must hold at least one item before
        ' index 0 is selected below.
        Select Case ActivePreset
            Case frameJobType.F_MPEG4  'MPEG4
                cmbVideoFormat.Items.AddRange(MyConst.mpeg4Formats)
            Case frameJobType.E_MPEG2   'MPEG2
                cmbVideoFormat.Items.AddRange(MyConst.mpeg2Formats)
        End Select
        ' Selecting index 0 raises SelectedIndexChanged, which fills the codec list and copies the
        ' format into the hidden box; CreatePreset treats index 0 as the unselected entry.
        cmbVideoFormat.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Any other preset type gives an empty suffix, leaving only the two spaces added in Load.
    ''' </summary>
    Private Function GetSuffix() As String
        Select Case ActivePreset
            Case frameJobType.F_MPEG4  'MPEG4
                Return "(MPEG-4)"
            Case frameJobType.E_MPEG2   'MPEG2
                Return "(MPEG-2)"
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' The value comes from the control with the same name on tpAudioCtrls, not from the passed
    ''' control itself, so that name must exist on the page or CtrlVal is Nothing.
    ''' </summary>
    Private Sub SetAudioTxt(ByVal MainFormControl As Control, ByVal thisFormControl As Control)
        '****** Main Form *******
        'Fetch Main Form Control value
        Dim CtrlVal As Control = tpAudioCtrls.Controls(MainFormControl.Name)
        thisFormControl.text &= Space(1) & CtrlVal.Text
    End Sub

    ''' <summary>
    ''' The CheckBox test is made on the passed control, but the value is read from the same-named
    ''' control on tpVideoCtrls, so both must be check boxes for the cast to hold.
    ''' </summary>
    Private Sub SetVideoTxt(ByVal MainFormControl As Control, ByVal thisFormControl As Control)
        '****** Main Form *******
        'Fetch Main Form Control value
        'if checkbox
        If TypeOf MainFormControl Is CheckBox Then
            Dim CtrlVal As CheckBox = tpVideoCtrls.Controls(MainFormControl.Name)
            thisFormControl.text &= Space(1) & strConV(CtrlVal.Checked)
        Else
            Dim CtrlVal As Control = tpVideoCtrls.Controls(MainFormControl.Name)
            thisFormControl.text &= Space(1) & CtrlVal.Text
        End If
    End Sub

    'Sets Format and codec text
    Private Sub SetFmtCodec(ByVal MainFormControl As ComboBox, ByVal thisFormControl As ComboBox)

        '****** Main Form ******
        'Fetch Main Form Control value
        Dim CtrlVal As ComboBox = tpVideoCtrls.Controls(MainFormControl.Name)
        'Set controls Items
        thisFormControl.Items.AddRange(New ArrayList(CtrlVal.Items).ToArray)
        '****** This Form ******
        'Set format and codec to the value of the Main Form control
        thisFormControl.SelectedItem = CtrlVal.SelectedItem
    End Sub
    ''' <summary>
    ''' Turns a check box state into the word appended to a caption, for example "Two Pass" becoming
    ''' "Two Pass On".
    ''' </summary>
    Private Function strConV(ByVal state As Boolean) As String
        Select Case state
            Case True
                Return "On"
            Case False
                Return "Off"
        End Select
    End Function

    'Sets the audio settings tabcontrol
    Public WriteOnly Property tpAudio() As TabPage
        Set(ByVal value As TabPage)
            tpAudioCtrls = value
        End Set
    End Property
    'Sets the video settings tabcontrol
    Public WriteOnly Property tpVideo() As TabPage
        Set(ByVal value As TabPage)
            tpVideoCtrls = value
        End Set
    End Property
    'Sets the video format preset type
    Public WriteOnly Property SelectedIndex() As Integer
        Set(ByVal value As Integer)
            ' The integer is stored straight into the frameJobType field, so it must equal the
            ' numeric value of one of its members to pick a format list.
            ActivePreset = value
        End Set
    End Property
    'Sets the settigns tabpage
    Public WriteOnly Property tpSettings() As Panel
        Set(ByVal value As Panel)
            tpSettingsCtrls = value
        End Set
    End Property

    Public WriteOnly Property PreSetList() As ArrayList
        Set(ByVal value As ArrayList)
            CurrentPresets = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the name returned by MakePreset; it stays empty on cancel, on replacing an existing
    ''' preset, or when the form is closed without saving.
    ''' </summary>
    Public ReadOnly Property PresetAdded() As String
        Get
            Return NewPreset
        End Get
    End Property

#Region "Windows Portable Devices"
    Private Sub btnDeviceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceInfo.Click
        ' The combo index is passed straight through, so it must line up with the order in which
        ' FillDevComboBox filled the list.
        wpdDevices.ShowDeviceInfo(cmbDeviceList.SelectedIndex)
    End Sub

    Private Sub cmbDeviceList_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmbDeviceList.EnabledChanged
        ' Only the enabling side is handled; when the list is disabled, rb_CheckedChanged has
        ' already turned the buttons off.
        If cmbDeviceList.Enabled Then
            If DeviceSelected Then
                btnDeviceInfo.Enabled = True
                btnNewMtpFolder.Enabled = True
            Else
                btnDeviceInfo.Enabled = False
                btnNewMtpFolder.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmbDeviceList_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmbDeviceList.SelectionChangeCommitted
        ' Clearing first stops folders of a previously chosen device from staying in the list when
        ' the new choice is the placeholder.
        cmbDevDir.Items.Clear()
        If DeviceSelected Then
            btnDeviceInfo.Enabled = True
            UpdateDirList()
            cmbDevDir.Focus()
        Else
            btnDeviceInfo.Enabled = False
        End If
    End Sub

    Private Sub UpdateDirList()
        ' DevID is the device combo index, so the folder listing belongs to whichever device is
        ' selected at the moment of the call.
        cmbDevDir.Items.AddRange(wpdDevices.GetDirListing(DevID))
    End Sub

    Private Sub wpdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnMtpSetup.Click
        ' Fills the device list; until then its SelectedItem is Nothing, which CtrlValueOk reports
        ' as a list that needs refreshing.
        wpdDevices.FillDevComboBox(cmbDeviceList)
    End Sub
    Private ReadOnly Property DevID() As Integer
        Get
            Return cmbDeviceList.SelectedIndex
        End Get
    End Property
    Private ReadOnly Property DeviceSelected() As Boolean
        Get
            ' Index 0 is the placeholder entry, so only index 1 and above counts as a real device;
            ' -1, no selection, is also false.
            If cmbDeviceList.SelectedIndex >= 1 Then Return True
            Return False
        End Get
    End Property
    Private Sub chkSendToWpd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSendToWpd.CheckedChanged
        Dim chk As CheckBox = sender
        ' The whole device group follows the check box, and CreatePreset checks the device target
        ' only when it is ticked.
        grpWpdSetup.Enabled = chk.Checked
    End Sub
    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMsc.CheckedChanged, rbMtp.CheckedChanged
        Const CHECKED_MSC As Boolean = True
        ' CHECKED_MSC is True, and it is compared against rbMsc. The first case is therefore MTP
        ' mode and the second is MSC mode. Both radio buttons raise this event on every switch,
        ' but the result depends only on rbMsc, so running twice does no harm.
        Select Case rbMsc.Checked
            Case Not CHECKED_MSC
                'Disable setup path
                txtMscPath.Enabled = False
                btnMscPath.Enabled = False
                cmbDevDir.Enabled = True
                cmbDeviceList.Enabled = True
                btnMtpSetup.Enabled = True
                ' The new-folder button is enabled even without a device chosen; its click handler
                ' checks DeviceSelected and shows a prompt instead.
                btnNewMtpFolder.Enabled = True
                cmbDeviceList.Focus()
            Case CHECKED_MSC
                'Disable Windows Portable Devices Controls
                txtMscPath.Enabled = True
                btnMscPath.Enabled = True
                cmbDevDir.Enabled = False
                cmbDeviceList.Enabled = False
                btnDeviceInfo.Enabled = False
                btnMtpSetup.Enabled = False
                btnNewMtpFolder.Enabled = False
                btnMscPath.Focus()
        End Select
    End Sub

#End Region

    Private Function PresetExists() As Boolean
        ' Compares the typed name against the list handed over through PreSetList, so that
        ' property must be set before saving.
        Return IsInArrayLst(txtPresetName.Text, CurrentPresets)
    End Function
    Private Function UnDeleteable() As Boolean
        ' Names in MyConst.alStaticRW are reserved: they can exist but may not be replaced.
        If IsInArrayLst(txtPresetName.Text, MyConst.alStaticRW) Then Return True
        Return False
    End Function

    Private Sub btnMscPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMscPath.Click
        wpdDevices.FillMscSearchPath(txtMscPath)
    End Sub

    Private Sub CreatePreset(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePreset.Click
        Const CHECKED_MSC As Boolean = True
        Dim NewPresetName As String = txtPresetName.Text
        ' An empty name is the only length that reaches the first case; whitespace-only names pass
        ' this check.
        Select Case NewPresetName.Length
            Case Is <= 0  '##################    NO NAME ENTEREd   **************
                MessageBox.Show("Enter a valid preset name!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPresetName.Focus()
                Exit Sub
            Case Else
                ' Index 0 holds the placeholder format, and -1 means nothing is selected, so both
                ' are rejected.
                If cmbVideoFormat.SelectedIndex <= 0 Then    'default entry of <Select Format> is active
                    MessageBox.Show("Select a valid video format!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbVideoFormat.Focus()
                    Exit Sub
                End If
                'Check if the Codec selected is valid
                If cmbvideoCodec.SelectedItem Is Nothing Then
                    MessageBox.Show("Select a valid video codec!", "Create New Preset", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbvideoCodec.Focus()
                    Exit Sub
                End If

                'Check if Send to Portable Device is checked
                If chkSendToWpd.Checked Then
                    'Check if ready to send to disk run
                    Select Case rbMsc.Checked
                        ' In MSC mode the path must exist; in MTP mode a device and then a folder
                        ' must be chosen, and each failed check shows its own message before
                        ' leaving.
                        Case CHECKED_MSC
                            If Not CtrlValueOk(txtMscPath) Then Exit Sub
                        Case Else
                            'is MTP
                            If Not CtrlValueOk(cmbDeviceList) Then Exit Sub
                            If Not CtrlValueOk(cmbDevDir) Then Exit Sub
                    End Select
                End If

                'Check if Preset already exists
                If PresetExists() Then
                    'Check if file can be deleted
                    If UnDeleteable() Then
                        Dim msg As String = String.Format("Preset '{0}' cannont be overwritten!", NewPresetName)
                        MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        Dim msg As String = String.Format("Preset '{0}' already exists!{1}Replace existing file?", NewPresetName, vbCrLf)
                        ' Any answer other than Yes leaves the dialog open with the name selected
                        ' for editing.
                        Dim choice As DialogResult = MessageBox.Show(msg, "Save Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        Select Case choice
                            Case Windows.Forms.DialogResult.Yes
                                ' Replacing does not set NewPreset, so PresetAdded reports only
                                ' presets created by MakePreset.
                                EditPreset(NewPresetName)
                            Case Else
                                txtPresetName.Focus()
                                txtPresetName.SelectAll()
                                Exit Sub
                        End Select
                    End If
                Else
                    ' The dialog closes below only after one of the two save paths has run; every
                    ' failed check above leaves it open.
                    NewPreset = MakePreset(NewPresetName)
                End If
        End Select
        Me.Close()
    End Sub
    'Makes A preset file
    Private Function MakePreset(ByVal iPreset As String) As String
        'if Preset doe not exists
        'Array of device settings to pass to utility
        Dim WpdControls() As Control = New Control() {rbMsc, rbMtp, txtMscPath, _
                                            cmbDeviceList, cmbDevDir, chkSendToWpd}
        ' The final argument is True here and False in EditPreset; apart from ReplacePreset this
        ' is the only difference between the two save paths, and both build the same six-control
        ' device array, which must be kept in step.
        Dim newPresetNode As XmlNode = UpdatePresetNode(iPreset, _
                                    tpAudioCtrls, _
                                    tpVideoCtrls, _
                                    tpSettingsCtrls, _
                                    WpdControls, _
                                    True)
        ' The returned name is read back from the node's "name" attribute rather than from the
        ' text box.
        Return newPresetNode.Attributes("name").Value
    End Function


    'Edit Preset File and doc
    Private Sub EditPreset(ByVal iPreset As String)
        'Array of device settings to pass to utility
        Dim WpdControls() As Control = New Control() {rbMsc, rbMtp, txtMscPath, _
                                            cmbDeviceList, cmbDevDir, chkSendToWpd}
        ' The node is built first and then handed to ReplacePreset under the same name that was
        ' found to exist.
        ReplacePreset(iPreset, _
             UpdatePresetNode(iPreset, _
            tpAudioCtrls, _
            tpVideoCtrls, _
            tpSettingsCtrls, _
            WpdControls, _
            False))
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the name makes PresetAdded report that nothing was saved, even if a value was
        ' left from before.
        NewPreset = String.Empty
        Me.Close()
    End Sub
    Private Sub txtMscPath_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMscPath.EnabledChanged
        Dim tbox As TextBox = sender
        lblBrowser.Enabled = tbox.Enabled
        If tbox.Enabled Then
            ' The back color is set by hand so the disabled box blends with the form, and the
            ' label follows the box's enabled state.
            tbox.BackColor = SystemColors.Window
        Else
            tbox.BackColor = Me.BackColor
        End If
    End Sub

    Private Sub cmbVideoFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVideoFormat.SelectedIndexChanged
        cmbvideoCodec.Items.Clear()
        ' A format outside these cases leaves the codec list empty, and CreatePreset then rejects
        ' the save because no codec is selected.
        Select Case cmbVideoFormat.SelectedItem.ToString
            Case "mov", "svi", "3gp", "mp4", "avi" 'set mp4 codecs
                cmbvideoCodec.Items.AddRange(MyConst.mp4Codecs)
            Case "mpg"
                cmbvideoCodec.Items.AddRange(MyConst.mpgCodecs)
        End Select
        If cmbvideoCodec.Items.Count >= 1 Then _
            cmbvideoCodec.SelectedIndex = 0
    End Sub

    Private Sub cmbvideoCodec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles cmbvideoCodec.SelectedIndexChanged, cmbVideoFormat.SelectedIndexChanged
        Dim sendr As ComboBox = sender
        ' One handler serves both combos and copies the chosen item into the matching hidden box,
        ' so the preset sees the current format and codec.
        If sendr.Equals(cmbvideoCodec) Then
            txtVideoCodec.Text = sendr.SelectedItem.ToString
        ElseIf sendr.Equals(cmbVideoFormat) Then
            txtVideoFmt.Text = sendr.SelectedItem.ToString
        End If
    End Sub
    'Checks if combobox for device and folder detection has been filled
    'and user enters new folder
    'Message box tells user the operation could not be completed until combo boxes are filled
    Private Sub btnNewWpdFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewMtpFolder.Click
        If DeviceSelected() Then
            CreateNewFolderDialog()
        Else
            ' Called only for its message and focus: with no device it tells the user to pick or
            ' refresh the list, and the result is not used.
            CtrlValueOk(cmbDeviceList)
        End If
    End Sub

    'Checks if a chosen control has a valid value, gives error prompt if not
    'Performs approriate action based on value
    Private Function CtrlValueOk(ByVal control As Control) As Boolean
        ' Each known control maps its state to a message, a caption and the control to focus;
        ' success returns early, and any failure falls through to the shared message and focus at
        ' the end.
        Dim msg As String = ""
        Dim caption As String = ""
        Dim badControl As Control = Nothing
        'Check which control is being checked
        If control.Equals(cmbDeviceList) Then
            Const DEV_LIST_REFRESHED As String = ""
            Dim lst_refreshed As String
            ' An unfilled list has no item, which maps to the empty marker; a filled list left on
            ' index 0 maps to the placeholder text, for example after FillDevComboBox with nothing
            ' chosen.
            If cmbDeviceList.SelectedItem Is Nothing Then
                'Check for null items
                lst_refreshed = DEV_LIST_REFRESHED
            ElseIf Not DeviceSelected Then
                'Check for null selected item
                lst_refreshed = "<Select Device>"
            Else
                lst_refreshed = cmbDeviceList.SelectedItem.ToString
            End If
            ' Any real device name falls to Case Else and passes.
            Select Case lst_refreshed
                Case "<Select Device>"
                    'Has not been selected
                    msg = "Select device from list."
                    caption = "Select Device"
                    badControl = cmbDeviceList
                Case DEV_LIST_REFRESHED
                    'Has yet to be updated
                    msg = String.Format("Device list must be refreshed before adding a new folder.{0}" & _
                                         "Refresh list by clicking the '{1}' button.", vbCrLf, btnMtpSetup.Text)
                    caption = "Refresh Device List"
                    badControl = btnMtpSetup
                Case Else
                    Return True
            End Select
        ElseIf control.Equals(cmbDevDir) Then
            Const NONE_SELECTED As String = ""
            Dim cbText As String = NONE_SELECTED
            'Check if none are selected
            If cmbDevDir.SelectedItem IsNot Nothing Then cbText = cmbDevDir.SelectedItem.ToString
            ' Nothing selected and an item whose text is empty are treated alike as no folder.
            If cbText = NONE_SELECTED Then
                msg = String.Format("Valid destination folder was not selected.")
                caption = "Select Folder"
                badControl = cmbDevDir
            Else
                Return True
            End If
        ElseIf control.Equals(txtMscPath) Then
            Const NO_PATH As String = ""
            Dim mscpath As String = txtMscPath.Text
            caption = "Device Path"
            If mscpath = NO_PATH Then
                msg = String.Format("Valid device path was not found")
            ElseIf Not IO.Directory.Exists(mscpath) Then
                msg = String.Format("Path '{0}' does not exists", mscpath)
            Else
                If IO.Directory.Exists(mscpath) Then
                    Return True
                End If
            End If
            ' Both path failures send focus to the browse button rather than to the text box.
            badControl = btnMscPath
        Else
            ' Controls this function does not know always pass.
            Return True
        End If
        ' Reached only on failure, when msg, caption and badControl have all been set by one
        ' branch above.
        MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        badControl.Focus()
        Return False
    End Function

    Private Sub CreateNewFolderDialog()
        Dim myBox As New MyInputBox
        With myBox
            Dim boxText As TextBox = .txtNewWpdFolder
            ' The handlers are attached to the dialog's own controls and detached after ShowDialog
            ' returns, before the dialog is disposed.
            AddHandler boxText.KeyPress, AddressOf supressKeys
            AddHandler boxText.Validating, AddressOf tbox_validating
            AddHandler .cmdOk.Click, AddressOf OkClicked
            'Position form near the bottom of form, center horiz
            With myBox
                .StartPosition = FormStartPosition.Manual
                Dim r(1) As Rectangle : r(0) = .Bounds : r(1) = grpWpdSetup.Bounds
                ' GetCenter and GetMiddle work on the dialog bounds and the device group bounds,
                ' and PointToScreen turns that point from this form's client area into screen
                ' coordinates.
                .Location = Me.PointToScreen(New Point(GetCenter(r), _
                             GetMiddle(r)))
            End With

            .ShowIcon = False
            .ShowInTaskbar = False
            myBox.Controls.Add(boxText)
            .ShowDialog(Me)
            RemoveHandler boxText.KeyPress, AddressOf supressKeys
            RemoveHandler boxText.Validating, AddressOf tbox_validating
            RemoveHandler .cmdOk.Click, AddressOf OkClicked
        End With
        ' ShowDialog does not dispose the form it shows, so it is disposed here once the handlers
        ' are gone.
        myBox.Dispose()
    End Sub

    'Hides Custom input form when ok btn clicked
    Private Sub OkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As Button = sender
        ' The cast assumes the OK button sits directly on the input form, not inside a panel or
        ' group.
        Dim frm As Form = btn.Parent
        frm.Close()
    End Sub

    'Validates the the entered folder name
    'If does not exists, create on dir listing
    'Select new dir in combobox
    Private Sub tbox_validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        With DirectCast(sender, TextBox)
            Dim newDName As String = .Text
            Select Case newDName
                ' Validating runs when focus leaves the text box, so cancelling here keeps focus
                ' in the box, and the OK click never gets to close the dialog.
                Case "" 'Has no content
                    MessageBox.Show("Please enter a valid folder name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .SelectAll()
                    e.Cancel = True
                Case Else
                    ' The name is checked against the folders already listed for the current
                    ' device, for example typing a folder already in cmbDevDir gives the exists
                    ' error.
                    If Not IsInArrayLst(newDName, New ArrayList(cmbDevDir.Items)) Then
                        'If new name is valid
                        cmbDevDir.Items.Add(wpdDevices.makeWpdDir(DevID, newDName))
                        ' The selection uses the typed name, so it lands on the new entry only
                        ' when makeWpdDir returns that same text.
                        cmbDevDir.SelectedItem = newDName
                        e.Cancel = False
                        Exit Sub
                    End If
                    'Folder already exists
                    MessageBox.Show(String.Format("Folder '{0}' already exists!", newDName), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .SelectAll()
                    e.Cancel = True
            End Select
        End With
    End Sub


End Class
