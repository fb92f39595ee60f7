' Event handlers and helpers for the main form's device output settings, presets, external-process
' console and update check. The output target is either a mass-storage path in txtMscPath or a
' device and folder picked in cmbDeviceList and cmbDevDir, and new device folders are added
' through a modal input box keyed to DevID. Saving writes the current device controls into the
' active preset after a confirmation prompt. ConsoleSetup creates frmConsole and wires the
' visibility checkbox to it, so it must run before UpdateConsoleTitle or the checkbox handler can
' reach the console. Closing the console removes that wiring again. The update helpers compare a
' product GUID and version read from a Data.DataReader with AppInfo.
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Reflection
Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    Private Delegate Sub AsyncMethodCaller(ByVal filename As String, ByRef threadId As Integer)
    Private Delegate Sub DG_CommentsNG_Invoker(ByVal process As String, ByVal dgvRow As DataGridViewRow)
    Private Delegate Sub DG_CommentsOK_Invoker(ByVal process As String, ByVal dgvRow As DataGridViewRow)
    Private Delegate Sub DG_ErrorInvoker(ByVal inMsg As String, ByVal dgvRow As DataGridViewRow)
    Private Delegate Function DeleteMessageBox_Invoker(ByVal userMsg As String) As DialogResult
    Private Delegate Sub DownloadSync_Invoker(ByVal e As FileDownloader.DownloadEventsArgs)
    Private Delegate Sub LocalMediaInfo_Invoker(ByVal filename As String, ByVal cinfo As ffmpegInfo)
    Private Delegate Sub MscCopyUpdate_Invoker(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, ByVal span As Double, ByVal SrcFileLength As Long)
    Private Delegate Sub RemoteMediaInfo_Invoker()
    ''' <summary>
    ''' Its signature matches UpdateConsoleTitle below.
    ''' </summary>
    Private Delegate Sub UpdateConsoleTitle_Invoker(ByVal si As System.Diagnostics.ProcessStartInfo, ByVal ProcessName As String)
    Private Delegate Sub dnldUpdate_Invoker(ByVal displayName As String, ByVal LinkOrFullpath As String, ByVal ProcessPath As String, ByVal FileSize As String)
    Private Delegate Sub errorThrown_Invoker()
    Private Delegate Sub prgStatus_Invoker(ByVal dr As DataGridViewRow, ByVal passNum As String)
    Private Delegate Sub process_Change_Invoker(ByVal str As String)
    Private Delegate Sub projectSelector_Invoker(ByVal dr As ToolStripMenuItem)
    Private Delegate Sub wpdCopyWait_Invoker(ByVal filename As String, ByVal EndCmd As Boolean, ByVal PID As Integer)

    Private Enum State As Byte
        [Enable]
        [Disable]
    End Enum

    Public Enum ProjectType As Byte
        UserAddNew
        FirstInstance
        AddNewMultiInstance_DragDrop
    End Enum

    ''' <summary>
    ''' Handlers are attached just before the modal ShowDialog and detached once it returns, so the
    ''' dialog's textbox and OK button call this form's methods only while the dialog is open.
    ''' </summary>
    Private Sub CreateNewFolderDialog()
        Dim f As New MyInputBox
        With f
            With .txtNewWpdFolder
                AddHandler .KeyPress, AddressOf Mods.supressKeys
                AddHandler .Validating, AddressOf txtNewWpdFolder_validating
            End With
            AddHandler .cmdOk.Click, AddressOf OkClicked
            With CType(f, Form)
                .StartPosition = FormStartPosition.Manual
                ' The point from Mods.GetCenter and Mods.GetMiddle, built from the dialog and
                ' grpSetting bounds, is taken in this form's client coordinates and converted to a
                ' screen position for the manually placed dialog.
                .Location = Me.PointToScreen(New Point(Mods.GetCenter({f.Bounds, Me.grpSetting.Bounds}), Mods.GetMiddle({f.Bounds, Me.grpSetting.Bounds})))
                .ShowIcon = False
                .ShowInTaskbar = False
                .Controls.Add(f.txtNewWpdFolder)
                .ShowDialog(Me)
            End With
            With .txtNewWpdFolder
                RemoveHandler .KeyPress, AddressOf Mods.supressKeys
                RemoveHandler .Validating, AddressOf txtNewWpdFolder_validating
            End With
            RemoveHandler .cmdOk.Click, AddressOf OkClicked
        End With
        f.Dispose()
    End Sub

    Private Sub OkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Closes whatever form is the button's direct parent; the cast fails if the button sits
        ' inside another container.
        CType(CType(sender, Windows.Forms.Button).Parent, Form).Close()
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the textbox until the name is accepted.
    ''' </summary>
    Private Sub txtNewWpdFolder_validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim tb As TextBox = sender
        Dim WpdDir As String = tb.Text
        Select Case WpdDir
            ' An empty name is rejected and its text selected so the user can retype.
            Case ""
                MessageBox.Show("Please enter a valid folder name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                tb.SelectAll()
                e.Cancel = True
            Case Else
                ' Duplicates are checked against the current cmbDevDir items; a new name is added
                ' as the entry built by wpdDevices.makeWpdDir for the current DevID.
                If Not Mods.IsInArrayLst(WpdDir, New ArrayList(cmbDevDir.Items)) Then
                    With cmbDevDir
                        .Items.Add(wpdDevices.makeWpdDir(DevID, WpdDir))
                        .SelectedItem = WpdDir
                    End With
                    e.Cancel = False
                Else
                    MessageBox.Show(String.Format("Folder '{0}' already exists!", WpdDir), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    tb.SelectAll()
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub btnDeviceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceInfo.Click
        wpdDevices.ShowDeviceInfo(DevID)
    End Sub


    Private Sub btnMscPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMscPath.Click
        wpdDevices.FillMscSearchPath(txtMscPath)
    End Sub

    ''' <summary>
    ''' The browse label follows the textbox's enabled state, and a disabled textbox takes the
    ''' form's back colour so it blends in.
    ''' </summary>
    Private Sub txtMscPath_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMscPath.EnabledChanged
        Dim tb As TextBox = sender
        lblBrowser.Enabled = tb.Enabled
        If tb.Enabled Then
            tb.BackColor = SystemColors.Window
        Else
            tb.BackColor = Me.BackColor
        End If
    End Sub

    Private Sub PresetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveWpdSettings.Click, tsMnuPresetSave.Click
        ' Target fields are validated only when sending to a device: the MSC path alone for mass
        ' storage, otherwise both the device and the folder; any failure aborts the save.
        If chkSendToWpd.Checked Then
            Select Case True
                Case rbMsc.Checked
                    If CtrlValueOk(txtMscPath) = False Then
                        Exit Sub
                    End If
                Case Else
                    If CtrlValueOk(cmbDeviceList) = False OrElse _
                        CtrlValueOk(cmbDevDir) = False Then
                        Exit Sub
                    End If
            End Select
        End If
        Dim PresetName As String = ActivePreset
        If SaveSettings(PresetName) Then
            ' ToolTipText and cmbPresets are taken off their tab pages while the preset node is
            ' built from those pages, then put back.
            tpAudio.Controls.Remove(ToolTipText)
            tpVideoA.Controls.Remove(cmbPresets)
            Mods.ReplacePreset(PresetName, _
            Mods.UpdatePresetNode(PresetName, tpAudio, tpVideoA, grpProcessing, New Control() _
                    {rbMsc, rbMtp, txtMscPath, cmbDeviceList, cmbDevDir, chkSendToWpd}, False))
            tpAudio.Controls.Add(ToolTipText)
            tpVideoA.Controls.Add(cmbPresets)
        End If
    End Sub

    Private Function SaveSettings(ByVal PresetName As String) As Boolean
        Const Title As String = "Save Preset '{0}'"
        Const Msg As String = "Are you sure you want to save settings to '{0}'?"

        ' Yes returns True and No returns False; the dialog offers only these two buttons.
        Dim dr As DialogResult = MessageBox.Show( _
        String.Format(Msg, PresetName), String.Format(Title, PresetName), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case dr
            Case Windows.Forms.DialogResult.Yes
                Return True
            Case Windows.Forms.DialogResult.No
                Return False
        End Select
    End Function

    Private Sub cmbPresets_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbPresets.MouseDown
        ' Taking focus on mouse-down makes the control that had focus give it up before the list
        ' opens.
        cmbPresets.Focus()
    End Sub

    Private Sub txtCustWidth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustWidth.Validated, txtCustHeight.Validated
        ' Selects the entry from this form's default indexer with False when the list contains it,
        ' otherwise falls back to FmtRes.KeepCustRes.
        cmbResolution.SelectedItem = If(cmbResolution.Items.Contains(Me(False)), Me(False), FmtRes.KeepCustRes)
    End Sub

    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDelete.Click
        ' The directory is resolved once and shown in the prompt, so the user sees exactly which
        ' folder will be emptied.
        Dim tmpdir As String = GetAppTempDir(tempDirType.SavedToMySettings)
        Dim Msg As String = String.Format("Delete all files in '{0}'", tmpdir)
        Dim dr As Windows.Forms.DialogResult = MessageBox.Show(Msg, "Clear Temporary Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If dr = Windows.Forms.DialogResult.Yes Then
            ClearDirectory(tmpdir)
        End If
    End Sub

    ''' <summary>
    ''' Widens the drop-down to fit its longest item, never narrower than the combo itself. Example:
    ''' combo width 200 with items measuring 150 and 260 gives DropDownWidth 260; a single item
    ''' measuring 150 falls through to SubExit and resets it to 200.
    ''' </summary>
    Private Sub cmbSrcPath_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSrcPath.DropDown, cmbOutputPath.DropDown
        If Not TypeOf sender Is ComboBox Then Return
        Dim w, wNew As Integer
        Dim cmb As ComboBox = sender
        With cmb
            Using g As Graphics = cmb.CreateGraphics
                Select Case cmb.Items.Count
                    ' An empty list also resets any width left from an earlier drop-down.
                    Case Is < 1
                        GoTo SubExit
                    Case Is = 1
                        wNew = g.MeasureString(cmb.Items(0).ToString, cmb.Font).Width
                        If wNew > cmb.Width Then
                            cmb.DropDownWidth = wNew
                        Else
                            GoTo SubExit
                        End If
                    Case Is >= 2
                        w = cmb.Width
                        For i As Integer = 0 To cmb.Items.Count - 1
                            wNew = g.MeasureString(cmb.Items(i).ToString, cmb.Font).Width
                            If wNew > w Then w = wNew
                        Next
                        cmb.DropDownWidth = w
                End Select
            End Using
        End With
        Exit Sub
' Reached by GoTo when there is nothing wider to show.
SubExit:
        cmb.DropDownWidth = cmb.Width
    End Sub

    Private Sub chkDemux_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDemux.CheckedChanged, chkRemoveAd.CheckedChanged, chkReCode.CheckedChanged
        Const err As String = "At least 1 processing option must be selected"
        Const defaultState As State = MainFrm.State.Disable
        Dim cb As CheckBox = sender
        ' Runs for any of the three checkboxes. When the value computed from their states is zero
        ' or less, the box that just changed is set back to checked, because defaultState equals
        ' State.Disable and the comparison yields True.
        Select Case BinaryToByte(chkDemux.Checked, chkRemoveAd.Checked, chkReCode.Checked)
            Case Is <= 0
                cb.Checked = defaultState = State.Disable
            Case Is >= 1
                'ok
        End Select
    End Sub

    Private Sub cmdSelNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelNone.Click

    End Sub

    Private Sub chkShowExtPro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' frmConsole exists only after ConsoleSetup.
        If frmConsole IsNot Nothing Then
            frmConsole.Visible = chkShowExtPro.Checked
        End If
    End Sub

    Private Sub HideConsole_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Goes through the checkbox so its CheckedChanged handler hides the console and the two
        ' stay in step.
        chkShowExtPro.Checked = False
    End Sub

    ''' <summary>
    ''' Creates the console owned by this form at the form's top-left screen corner and wires the
    ''' checkbox, hide button and close event to it.
    ''' </summary>
    Private Sub ConsoleSetup()
        frmConsole = New ProcessConsole
        frmConsole.Owner = Me
        frmConsole.StartPosition = FormStartPosition.Manual
        frmConsole.Location = Me.PointToScreen(New Point(0, 0))
        AddHandler chkShowExtPro.CheckedChanged, AddressOf chkShowExtPro_CheckedChanged
        AddHandler frmConsole.btnHide.Click, AddressOf HideConsole_Clicked
        AddHandler frmConsole.FormClosed, AddressOf Console_Closed
        If chkShowExtPro.Checked Then
            frmConsole.Show()
        Else
            ' When the console starts hidden, it is shown at zero size and hidden at once, so its
            ' window is created without appearing, then its size is restored for later showing.
            Dim mySize As System.Drawing.Size = frmConsole.Size
            frmConsole.Size = New Size(0, 0)
            frmConsole.Show()
            frmConsole.Hide()
            frmConsole.Size = mySize
        End If
    End Sub

    Private Sub Console_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' After this the checkbox no longer drives the closed console, and ConsoleSetup must run
        ' again to get a working console.
        RemoveHandler frmConsole.btnHide.Click, AddressOf HideConsole_Clicked
        RemoveHandler chkShowExtPro.CheckedChanged, AddressOf chkShowExtPro_CheckedChanged
        RemoveHandler frmConsole.FormClosed, AddressOf Console_Closed
    End Sub

    Private Sub UpdateConsoleTitle(ByVal si As System.Diagnostics.ProcessStartInfo, ByVal ProcessName As String)
        ' With no name given, the executable's name is used with quotes and extension removed, so
        ' "C:\tools\ffmpeg.exe" in quotes becomes ffmpeg.
        If ProcessName = "" Then ProcessName = IO.Path.GetFileNameWithoutExtension(si.FileName.Replace(Chr(34), ""))
        frmConsole.Text = String.Format("{0} Output - {1} - Clip#{2} ({3})", ProcessName, ActiveProjectName, ActiveClipNum, ActiveClipName)
        ' The console is cleared first, so it starts with just the command line followed by a
        ' blank line before the process output.
        frmConsole.Clear()
        frmConsole.ConsoleText = String.Format("Command Line:{2}{0} {1} {2}{2}", si.FileName, si.Arguments, vbCrLf)
    End Sub

    Private Sub tsmiAddNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAddNewUser.Click
        Mods.ShowUserMgr(Me)
    End Sub

    Private Sub tsmiCheckUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiCheckUpdate.Click
        ' Only network errors are caught and shown as an information box; any other exception from
        ' the update dialog propagates.
        Try
            Using dlg As New UpdateGui
                dlg.ShowDialog(Me)
            End Using
        Catch wex As System.Net.WebException
            MessageBox.Show(wex.Message, "Network Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Function GetValue(ByVal reader As Data.DataReader, ByVal Item As Data.DataItem.ItemIDs) As String
        Return reader.GetDataItem(Item).Value
    End Function

    Private Function HasSameGUID(ByVal reader As Data.DataReader) As Boolean
        Dim ass As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim guidType As Type = GetType(GuidAttribute)
        Dim myGuid As String = GetValue(reader, Data.DataItem.ItemIDs.ProductGUID)
        ' True only when AppInfo.GUID equals the ProductGUID item from the reader.
        Return AppInfo.GUID = GetValue(reader, Data.DataItem.ItemIDs.ProductGUID)
    End Function

    Private Function OnlineVersionNewer(ByVal reader As Data.DataReader) As Boolean
        ' The Version constructor throws if the ProductVersion text is not a valid version string.
        Dim onlineVersion As New Version(GetValue(reader, Data.DataItem.ItemIDs.ProductVersion))
        ' Only a strictly newer online version counts; equal or older versions return False.
        Return KissDejaVu.Versioning.Info.CompareAtoB(onlineVersion, AppInfo.version) = KissDejaVu.Versioning.Info.VersionCompare.A_NewerThan_B
    End Function

    Private Sub tsmiPresetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPresetDefault.Click
        Dim presetName As String = Me.ActivePreset
        Dim Msg As String = String.Format("Make '{0}' the default preset", presetName)
        Dim dr As DialogResult = MessageBox.Show(Msg, "Change Default Preset", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If dr = Windows.Forms.DialogResult.Yes Then
            ' Stores the preset name in the user settings only after the user confirms.
            My.Settings.sDefaultPreset = Me.ActivePreset
        End If
    End Sub

    ''' <summary>
    ''' HandleCertificationCheck has the shape of a server certificate validation callback.
    ''' </summary>
    Protected Class CertificateHandler
        Public Function HandleCertificationCheck(ByVal sender As Object, _
        ByVal certificate As Security.Cryptography.X509Certificates.X509Certificate, _
        ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, _
        ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
            ' A certificate is accepted only when there are no SSL policy errors at all.
            Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
        End Function
    End Class

End Class
