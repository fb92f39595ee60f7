' Handles the main form's grid editing, menu commands and progress display. A right-click Edit on
' a grid cell opens an EditWindow, either filled here with an On/Off list for the flag columns or
' by DG1_EditItems, and its OK button is wired to EditWindow_CmdOk_Clicked. That handler writes
' the chosen value into the clicked column of every selected row, with dgCellClicked and cmbItem1
' carrying the column and the choice between the two methods. Row status helpers write into the
' Comments column and count errors in EP1.Tag. Timers that fire while a job runs refresh labels
' and call ShowProgress, which derives percent done and time left from the stopwatches;
' StopAllTimers stops and disposes them.
Imports System.IO
Imports System.Management
Imports System.ComponentModel
Imports KissDejaVu.Mods

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the edit window's value to the same column of each selected row. The column comes
    ''' from dgCellClicked, which must be set before the dialog opens, and the choice comes from
    ''' cmbItem1. The Filename, Resolution and FPS cases read text boxes on the dialog instead. An
    ''' error in the Filename case exits before DialogResult is set, so the dialog stays open for
    ''' another try.
    ''' </summary>
    Private Sub EditWindow_CmdOk_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim colName As String = dgCellClicked.OwningColumn.Name
        Dim sItem1 As String = cmbItem1.Text
        Dim cmdOk As Button = CType(sender, Button)
        Dim winEdit As Form = CType(cmdOk.Parent, Form)

        For Each anyRow As DataGridViewRow In DG1.SelectedRows
            ' A cell that its row's job type locks keeps its value, as it does when clicked.
            If anyRow.Cells(colName).Tag Is "CancelEvent" Then Continue For

            Select Case colName

                Case "Filename"
                    ' Kept as a single instance so the Catch can tell this duplicate-name case, by
                    ' reference, from any exception raised by the file-system test below.
                    Dim FilenameExistsError As New Exception("Name already exists!")

                    Try
                        Dim newName As String = CType(winEdit.Controls.Item("Textbox1"), TextBox).Text
                        Dim checkFilename As New FileInfo(Path.Combine(Path.GetTempPath, newName))

                        ' Entering the current name closes the dialog and stops at once, so any
                        ' later selected rows are left untouched.
                        If newName.Equals(anyRow.Cells(colName).Value) Then
                            winEdit.Close()
                            Exit Sub
                        End If

                        ' The new name is compared against the Filename column of every row in the
                        ' grid, not just the selected ones.
                        If DG1_CellValueExists(newName, colName, DG1.Rows, Nothing) Then Throw FilenameExistsError

                        ' Creating and then deleting an empty file of that name in the temp folder
                        ' tests whether it is a usable file name. An invalid name throws here, and
                        ' the Catch then shows the "valid filename" message.
                        checkFilename.Create.Close()
                        checkFilename.Delete()

                        With anyRow.Cells(colName)
                            .Value = newName
                            ' The tooltip is rebuilt with the new name. The old tooltip, with a
                            ' "±" appended as an end marker, is passed to getInfo together with
                            ' "Source: " and "±", and the result becomes the Source line.
                            .ToolTipText = "  Name: " & newName & vbNewLine & _
                            "Source: " & getInfo(.ToolTipText & "±", "Source: ", "±")
                        End With

                    Catch ex As Exception
                        If ex.Equals(FilenameExistsError) Then
                            MessageBox.Show(ex.Message(), "Filename Error", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Enter a valid filename", _
                                                "Filename Error", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Exit Sub
                    End Try

                Case "Resolution"
                    ' Only the encoder job types listed below accept a typed resolution. The four
                    ' fixed PAL/NTSC frame types keep theirs, and any other job type falls through
                    ' unchanged.
                    Select Case CType(anyRow.Cells("JobType").Value, frameJobType)
                        Case frameJobType.D_PAL_Full, frameJobType.C_PAL_Wide, frameJobType.B_NTSC_Full, frameJobType.A_NTSC_Wide
                            'Do nothing, these should not be able to be changed manually

                        Case frameJobType.E_MPEG2, frameJobType.F_MPEG4, frameJobType.G_SamsungSVI, frameJobType.H_iPod, frameJobType.I_PSP, frameJobType.J_FLV, frameJobType.K_YouTubeSD_Up, frameJobType.L_YouTubeHD_Up, frameJobType.M_YouTubeRaw_Up, frameJobType.N_GIF
                            Dim originalCrop As String = anyRow.Cells("CropPadSize").Value.ToString
                            Dim width As String = CType(winEdit.Controls.Item("widthbox"), TextBox).Text
                            Dim height As String = CType(winEdit.Controls.Item("heightBox"), TextBox).Text
                            ' Width and height are trimmed and joined in the grid's "W x H" form,
                            ' so "720 " and " 576" give "720 x 576".
                            Dim res As String = width.Trim & " x " & height.Trim
                            anyRow.Cells(colName).Value = res
                            ' Only the -s option changes, so the row keeps its crop and pad: "720 x
                            ' 576" turns "-croptop 8 -s 720x480" into "-croptop 8 -s 720x576".
                            anyRow.Cells("CropPadSize").Value = System.Text.RegularExpressions.Regex.Replace(originalCrop, "-s\s\d*x\d*\b", "-s " & res.Replace(" ", ""))
                    End Select

                Case "FPS"

                    ' Holds the position of the current resolution in each standard's list, or -1
                    ' when it is not listed. The two lists are used as parallel arrays, so the
                    ' same index maps a PAL size to its NTSC counterpart and back.
                    Dim indexPAL, indexNTSC As SByte
                    indexPAL = Array.IndexOf(PAL_Resolutions(), anyRow.Cells("Resolution").Value.ToString)
                    indexNTSC = Array.IndexOf(NTSC_Resolutions(), anyRow.Cells("Resolution").Value.ToString)

                    Dim text As String = CType(winEdit.Controls.Item("Textbox1"), TextBox).Text

                    Select Case CType(anyRow.Cells("JobType").Value, frameJobType)

                        ' These two job types store the frame rate as a Single, so a non-numeric
                        ' entry throws from CSng. Every other type stores the text exactly as
                        ' typed.
                        Case frameJobType.J_FLV, frameJobType.N_GIF
                            anyRow.Cells(colName).Value = CSng(text)
                        Case Else
                            anyRow.Cells(colName).Value = text
                            ' Switching the standard also converts the resolution. If the current
                            ' size sits at index i of the NTSC list and "PAL" is chosen, it
                            ' becomes PAL_Resolutions(i), and the reverse happens for "NTSC". A
                            ' size missing from the opposite list is left as it is.
                            Select Case sItem1
                                Case "PAL"

                                    If indexNTSC > -1 Then anyRow.Cells("Resolution").Value = PAL_Resolutions(indexNTSC)

                                Case "NTSC"

                                    If indexPAL > -1 Then anyRow.Cells("Resolution").Value = NTSC_Resolutions(indexPAL)

                            End Select
                    End Select

                Case "BR(a)"
                    anyRow.Cells(colName).Value = sItem1

                Case "CHs"
                    ' A row whose codec is MP2 always gets 2 channels, whatever was chosen.
                    If "MP2".Equals(anyRow.Cells("Codec").Value) Then
                        anyRow.Cells(colName).Value = "2"
                    Else
                        anyRow.Cells(colName).Value = sItem1
                    End If

                Case "Codec"
                    ' Choosing MP2 forces the channel count to 2 before the codec is stored, which
                    ' matches the rule in the CHs case.
                    If sItem1 = "MP2" Then anyRow.Cells("CHs").Value = "2"
                    anyRow.Cells(colName).Value = sItem1

                Case "Hi-Q", "2-Pass", "Encode", "- Ad(s)", "Demux"
                    If sItem1 = "On" Then
                        anyRow.Cells(colName).Value = True
                    Else
                        anyRow.Cells(colName).Value = False
                    End If
                    ' As on a double-click, one of the three processing steps stays on.
                    If BinaryToByte(CBool(anyRow.Cells("Demux").Value), CBool(anyRow.Cells("- Ad(s)").Value), CBool(anyRow.Cells("Encode").Value)) <= 0 Then anyRow.Cells(colName).Value = True

                ' This column has no editable value, so the row is skipped.
                Case " - | +"
                    Continue For

                Case Else
                    anyRow.Cells(colName).Value = sItem1

            End Select
        Next
        ' Closes the modal window as accepted, so the editor can tell OK from a close.
        winEdit.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Rows are removed only while runJobsBGW is idle. DG1.Tag holds "CancelEvent" for the whole
    ''' removal loop and is cleared before DG1_RowsRemoved is called once by hand, with Nothing as
    ''' its event arguments.
    ''' </summary>
    Private Sub dgMI_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMI_Remove.Click
        If runJobsBGW.IsBusy Then
            MessageBox.Show(InProcessErrMsg, "File Error", _
             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        DG1.Tag = "CancelEvent"
        Dim selectedRow As DataGridViewRow
        For Each selectedRow In DG1.SelectedRows
            DG1.Rows.Remove(selectedRow)
        Next

        DG1.Tag = Nothing

        DG1_RowsRemoved(sender, Nothing)
    End Sub
    Private Sub dgMI_SelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMI_SelectAll.Click
        DG1.SelectAll()
    End Sub
    ''' <summary>
    ''' Opens the edit dialog just below the cell found by the dgTestInfo hit test. The five flag
    ''' columns get an On/Off list built here, and every other column is handed to DG1_EditItems.
    ''' </summary>
    Private Sub dgcMI_Edit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles dgcMI_Edit.Click

        Dim dgCell As DataGridViewCell = DG1.Item(dgTestInfo.ColumnIndex, dgTestInfo.RowIndex)
        Dim win As Form = New EditWindow
        Dim cmdOk As Button = CType(win.Controls.Item("cmdOk"), Button)

        AddHandler cmdOk.Click, AddressOf EditWindow_CmdOk_Clicked

        With win
            ' The cell rectangle is in grid coordinates, so PointToScreen converts its bottom-left
            ' corner into the dialog's screen position.
            .Location = DG1.PointToScreen(New Point(DG1.GetCellDisplayRectangle(dgCell.ColumnIndex, dgCell.RowIndex, True).Left, _
                                                    DG1.GetCellDisplayRectangle(dgCell.ColumnIndex, dgCell.RowIndex, True).Bottom))
            .Text = "Edit " & dgCell.OwningColumn.Name
            cmbItem1.DropDownStyle = ComboBoxStyle.DropDownList
            cmbItem2.DropDownStyle = ComboBoxStyle.DropDownList

            Select Case dgCell.OwningColumn.Name
                Case "Hi-Q", "2-Pass", "Encode", "- Ad(s)", "Demux"

                    ' Flag columns use only cmbItem1, so cmbItem2 is removed from the dialog.
                    ' cmbItem1 is then centred 10 pixels from the top; on a 200-wide dialog its
                    ' Left is 200/2 - 70/2 = 65.
                    .Controls.Remove(cmbItem2)

                    .Controls.Add(cmbItem1)
                    cmbItem1.Width = 70
                    cmbItem1.Location = New Point(CInt(.Width / 2 - cmbItem1.Width / 2), 10)
                    cmbItem1.Items.Clear()
                    cmbItem1.Items.AddRange(New String() {"On", "Off"})

                    If CBool(dgCell.Value) Then
                        cmbItem1.Text = "On"
                    Else
                        cmbItem1.Text = "Off"
                    End If
                    ' This must be set before ShowDialog, because EditWindow_CmdOk_Clicked takes
                    ' its column from dgCellClicked.
                    dgCellClicked = dgCell
                    .ShowDialog(DG1)
                Case Else
                    DG1_EditItems(dgTestInfo.RowIndex, dgTestInfo.ColumnIndex)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Marks a row as failed: the message goes into Comments, the row text turns red and the grid
    ''' shows the error icon. EP1.Tag serves as a running error count, so it must already hold a
    ''' number; the progress bar is hidden.
    ''' </summary>
    Private Sub DG_Error(ByVal inMsg As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
        dgvRow.Cells("Comments").Value = inMsg
        dgvRow.DefaultCellStyle.ForeColor = Color.Red
        EP1.SetIconAlignment(DG1, ErrorIconAlignment.TopRight)
        EP1.SetError(DG1, "See comments!")
        EP1.Tag = CInt(EP1.Tag.ToString) + 1
        PGB1.Visible = False
    End Sub
    ''' <summary>
    ''' Works like DG_Error but writes a fixed "Incorrect file type" comment stamped with the
    ''' current time, and names the failed step in the error-icon text.
    ''' </summary>
    Private Sub DG_CommentsNG(ByVal process As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
        dgvRow.Cells("Comments").Value = "Incorrect file type - " & Now
        dgvRow.DefaultCellStyle.ForeColor = Color.Red
        EP1.SetIconAlignment(DG1, ErrorIconAlignment.TopRight)
        EP1.SetError(DG1, process & " failed. See comments for error description")
        EP1.Tag = CInt(EP1.Tag.ToString) + 1
        PGB1.Visible = False
    End Sub
    ''' <summary>
    ''' The success counterpart: it stamps "&lt;process&gt; Done! &lt;time&gt;", resets the row
    ''' colour to black and adds to JobsCompleted instead of the error count.
    ''' </summary>
    Private Sub DG_CommentsOK(ByVal process As String, ByVal dgvRow As System.Windows.Forms.DataGridViewRow)
        dgvRow.Cells("Comments").Value = process & " Done! " & Now
        dgvRow.DefaultCellStyle.ForeColor = Color.Black
        JobsCompleted += 1
        PGB1.Visible = False
    End Sub
    ''' <summary>
    ''' Shows the CountDown form modally, centred on this window, so the caller waits until it
    ''' closes.
    ''' </summary>
    Private Sub StartCountDown()
        Dim win As Form = New CountDown
        win.StartPosition = FormStartPosition.CenterParent
        win.ShowDialog(Me)
    End Sub

    Private Sub tsMnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMnuAbout.Click
        Dim win As Form = New AboutBox
        win.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' One handler serves four menu items. The two toolbar items are mapped to the matching
    ''' main-menu items, so the chosen program, its saved setting and the bracketed name in the
    ''' caption always update on the main-menu item.
    ''' </summary>
    Private Sub SelectFilePlayerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsMnuDefaultEditor.Click, tsMnuFilePlayer.Click, mnuDefaultMediaPlayer.Click, mnuDefaultScriptEditor.Click
        Dim menuItem As ToolStripMenuItem

        If sender Is tsMnuDefaultEditor Then
            menuItem = mnuDefaultScriptEditor
        ElseIf sender Is tsMnuFilePlayer Then
            menuItem = mnuDefaultMediaPlayer
        Else
            menuItem = CType(sender, ToolStripMenuItem)
        End If

        With oFileDialog
            .Filter = "Programs(*.exe)|*.exe"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
            ' FileName is cleared first, so a cancelled dialog leaves it blank and the save step
            ' below is skipped.
            .FileName = ""

            If menuItem.Name = mnuDefaultMediaPlayer.Name Then .Title = "Select Default File Player"
            If menuItem.Name = mnuDefaultScriptEditor.Name Then .Title = "Select Default Script Editor"

            .ShowDialog(Me)

            If .CheckFileExists And Not .FileName = "" Then
                If menuItem.Name = mnuDefaultMediaPlayer.Name Then
                    MediaPlayer = .FileName
                    My.Settings.sMediaPlayer = .FileName
                End If

                If menuItem.Name = mnuDefaultScriptEditor.Name Then
                    ScriptEditor = .FileName
                    My.Settings.sScriptEditor = .FileName
                End If

                menuItem.Text = changeMenuText(menuItem.Text, .FileName)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces the bracketed tail of a menu caption with the new program's file name in upper
    ''' case, so "Player [OLD.EXE]" with "C:\Tools\play.exe" becomes "Player [PLAY.EXE]". Mid is
    ''' 1-based, so charLocation + 1 starts at the "[" and the length runs to the end of the text.
    ''' </summary>
    Private Function changeMenuText(ByVal currentMenuText As String, ByVal newMenuText As String) As String
        Dim bracketedName As String
        Dim charLocation As Integer = currentMenuText.IndexOf("[")

        bracketedName = Mid(currentMenuText, charLocation + 1, currentMenuText.Length + 1 - charLocation)
        Return currentMenuText.Replace(bracketedName, "[" & UCase(Path.GetFileName(newMenuText)) & "]")
    End Function
    Private Sub chkDnrlce_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles chkDnrlce.EnabledChanged, chkDnrlce.CheckedChanged
        ' In VB True is -1, so the product of the two Booleans is nonzero only when both are True.
        ' The field-order list is therefore enabled only while the checkbox is both enabled and
        ' checked.
        cmbFieldOrder.Enabled = CBool(chkDnrlce.Enabled * chkDnrlce.Checked)
    End Sub
    ''' <summary>
    ''' If a job is running and the user closes the window, Yes flags the stop as user-made and
    ''' kills the processes, while No cancels the close. Closes for any other reason go ahead
    ''' without asking. Unless cancelled, the MRU list, the media player and the hidden columns are
    ''' saved and the list view's handlers are detached.
    ''' </summary>
    Private Sub MainFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If BGW1_IsWorking Then
                Select Case e.CloseReason
                    Case Windows.Forms.CloseReason.UserClosing
                        Dim closeAns As DialogResult = MessageBox.Show(CancelMsg, "Close?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                        If closeAns = Windows.Forms.DialogResult.Yes Then
                            processStoppedByUser = True
                            processKiller()
                        Else
                            e.Cancel = True
                        End If
                End Select
            End If

            If Not e.Cancel Then
                SaveMruList()
                My.Settings.sMediaPlayer = MediaPlayer
                SaveHiddenColsMemoryStr(False)
                RemoveHandler lstFileNames.MouseDown, AddressOf lstFileNames_MouseDown
                RemoveHandler lstFileNames.ItemSelectionChanged, AddressOf lstFileNames_ItemSelectionChanged
                RemoveHandler lstFileNames.DoubleClick, AddressOf AddItem
                RemoveHandler lstFileNames.KeyDown, AddressOf DG1_KeyDown

            End If

        Catch ex As Win32Exception
            ErrorLogger(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Maps the bitrate text to a number for the label: "Same(VBR)" becomes Integer.MaxValue, "1:1
    ''' Copy" becomes Integer.MinValue and numbers are used as typed. Any other text leaves 0, and a
    ''' number outside 2–31 and 1000–9000, such as 500, leaves the label unchanged.
    ''' </summary>
    Private Sub cmbVideoBitrate_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVideoBitrate.SelectedValueChanged
        Dim bitrate As Integer
        If Not IsNumeric(cmbVideoBitrate.Text) Then
            If cmbVideoBitrate.Text.ToUpper = "Same(VBR)".ToUpper Then
                bitrate = Integer.MaxValue
            End If
            If cmbVideoBitrate.Text.ToUpper = "1:1 Copy".ToUpper Then
                bitrate = Integer.MinValue
            End If
        Else
            bitrate = CInt(cmbVideoBitrate.Text)
        End If

        Select Case bitrate
            Case Integer.MinValue
                lblBitrate.Text = "Quality - 1:1 Copy"

                ' For a straight copy, every control on the video tab is disabled except the
                ' bitrate, field-order and preset boxes and the labels.
                For Each cControl As Control In tpVideoA.Controls
                    If Not cControl.Equals(cmbVideoBitrate) _
                                AndAlso Not cControl.Equals(cmbFieldOrder) _
                                AndAlso Not cControl.Equals(cmbPresets) _
                                AndAlso Not TypeOf (cControl) Is Label Then

                        cControl.Enabled = False
                    End If
                Next
            Case Integer.MaxValue
                lblBitrate.Text = "Quality - Source Quality"

            Case 2 To 31
                lblBitrate.Text = "Quality - Constant Q"

            Case 1000 To 9000
                lblBitrate.Text = "Quality - Bitrate (kbps)"

        End Select
    End Sub

    ''' <summary>
    ''' A "1:1 Copy" audio bitrate disables the codec, channel and sampling-rate boxes, and any
    ''' other value enables them again.
    ''' </summary>
    Private Sub cmbAudioBitrate_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAudioBitrate.SelectedValueChanged
        If cmbAudioBitrate.Text = "1:1 Copy" Then
            cmbAudioCodec.Enabled = False
            cmbCHs.Enabled = False
            cmbSamplingFreq.Enabled = False
        Else
            cmbAudioCodec.Enabled = True
            cmbCHs.Enabled = True
            cmbSamplingFreq.Enabled = True
        End If

    End Sub
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click, btnRefresh.Click
        FillList("")
    End Sub
    ''' <summary>
    ''' The cmdFrmSize button restores the window to its minimum size, while the toolbar and menu
    ''' items toggle between maximized and normal.
    ''' </summary>
    Private Sub cmdFrmsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnFrmSize.Click, mnuFrmSize.Click, cmdFrmSize.Click
        If sender.Equals(cmdFrmSize) Then
            Me.WindowState = FormWindowState.Normal
            Me.Size = Me.MinimumSize
        Else
            If Not Me.WindowState = FormWindowState.Maximized Then

                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal

            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is saved when the grid is empty. The dialog defaults to the active project name in
    ''' the current directory, and a JobHandler built over DG1 writes the file.
    ''' </summary>
    Private Sub tsMnuSaveJob_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnSaveJob.Click, tsMI_SaveAs.Click

        If DG1.RowCount <= 0 Then Exit Sub
        Dim saveFile As New SaveFileDialog

        With saveFile
            .Filter = "Kiss Job File(*.kdp)|*.kdp"
            .Title = "Save Job File As"
            .InitialDirectory = CurDir()
            .FileName = ActiveProjectName
            .AddExtension = True
            .DefaultExt = ".kdp"
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            If Not .FileName = "" Then
                Dim writeJob As New JobHandler(.FileName, DG1)
                writeJob.WriteGridToDisk()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Several .kdp files may be picked, and each one that exists and ends in ".kdp" is added as
    ''' its own project. A cancelled dialog leaves FileNames empty, so nothing is added.
    ''' </summary>
    Private Sub tsMI_OpenJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuOpenFiles.Click, tsMI_OpenJob.Click
        Dim oFile As New OpenFileDialog

        With oFile
            .Filter = "Kiss project file(*.kdp)|*.kdp"
            .Title = "Select project file to open"
            .InitialDirectory = CurDir()
            .Multiselect = True
            .RestoreDirectory = True
            .ShowDialog(Me)

            For Each currentFile As String In .FileNames
                If File.Exists(currentFile) And currentFile.EndsWith(".kdp") Then
                    AddNewProject(ProjectType.AddNewMultiInstance_DragDrop, _
                                  currentFile)
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Keeps the Save As menu item enabled exactly when the Save toolbar button is.
    ''' </summary>
    Private Sub tsMnuSaveJob_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnSaveJob.EnabledChanged
        tsMI_SaveAs.Enabled = tsBtnSaveJob.Enabled
    End Sub

    ''' <summary>
    ''' Opens the donations page through ProcessStarter.
    ''' </summary>
    Private Sub cmdDonate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDonate.Click
        ProcessStarter("http://download.example/KissEnc/Donations.html")
    End Sub

    ''' <summary>
    ''' Checks only the clicked priority item, then applies its class to this process and to each
    ''' child listed in processesRunning; "Low" maps to BelowNormal. A child that has exited or
    ''' cannot be changed throws, and that ends the loop for the remaining children.
    ''' </summary>
    Private Sub setProcessPriority(ByVal sender As Object, ByVal e As EventArgs) Handles HighToolStripMenuItem.Click, NormalToolStripMenuItem.Click, LowToolStripMenuItem.Click
        Dim newPriClass As ProcessPriorityClass
        Dim sendersProcessPriorityMenuItem As ToolStripMenuItem
        Dim processCount As Integer
        Dim currentApp As Process

        For Each sMenuItem As ToolStripMenuItem In tsMI_ProcessPriority.DropDownItems
            sMenuItem.Checked = False
        Next

        sendersProcessPriorityMenuItem = CType(sender, ToolStripMenuItem)
        sendersProcessPriorityMenuItem.Checked = True

        Select Case sendersProcessPriorityMenuItem.Text
            Case "High"
                newPriClass = ProcessPriorityClass.High
            Case "Normal"
                newPriClass = ProcessPriorityClass.Normal
            Case "Low"
                newPriClass = ProcessPriorityClass.BelowNormal
        End Select

        'set our global variable for new processes.
        tsMI_ProcessPriority.Tag = CType(newPriClass, Integer)

        'set current process priority
        Process.GetCurrentProcess.PriorityClass = newPriClass

        'Set priority for running child processes
        Try
            For processCount = 0 To processesRunning.Count - 1
                currentApp = Process.GetProcessById(processesRunning(processCount))
                Process.GetProcessById(currentApp.Id).PriorityClass = newPriClass
            Next
        Catch ex As System.ComponentModel.Win32Exception
        Catch ex As System.ArgumentException
        End Try

    End Sub

    ''' <summary>
    ''' Percent of the source processed so far, computed as strToSeconds over SrcLengthInSecs; 90 of
    ''' 360 seconds gives 25.
    ''' </summary>
    Private ReadOnly Property PercentDone As Double
        Get
            PercentDone = strToSeconds() / SrcLengthInSecs * 100
        End Get
    End Property

    ''' <summary>
    ''' Animates the scanning labels. Each tick adds one "&lt;" and one "&gt;" around "Scanning",
    ''' and once the left side passes five characters both sides reset, so the display cycles from
    ''' one to six marks.
    ''' </summary>
    Private Sub comskipProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles comskipProgressTimer.Elapsed
        If Not TotalTimeSw.IsRunning Then Exit Sub

        If addDotL.Length > 5 Then
            addDotL = ""
            addDotR = ""
        End If
        addDotL &= "<"
        addDotR &= ">"
        Dim addDot As String = addDotL & "Scanning" & addDotR
        lblComSkipV.Text = addDot
        lblComSkipA.Text = addDot
    End Sub
    ''' <summary>
    ''' Reads how large the demuxed video and audio files have grown and shows each as an average
    ''' rate over the demux stopwatch; a file not yet created counts as 0 bytes. For example,
    ''' 5,000,000 bytes after 10 seconds shows "500.000" kb/s. The rates wait until at least one
    ''' second has passed, which also avoids dividing by zero.
    ''' </summary>
    Private Sub demuxProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles demuxProgressTimer.Elapsed
        Dim audioDataLen As Long
        Dim videoDataLen As Long

        Try
            If File.Exists(DemuxedVideoPath) Then
                Dim videoData As New IO.FileInfo(DemuxedVideoPath)
                videoDataLen = videoData.Length
            End If

            If File.Exists(DemuxedAudioPath) Then
                Dim audioData As New IO.FileInfo(DemuxedAudioPath)
                audioDataLen = audioData.Length
            End If

            If Not TotalTimeSw.IsRunning Then Exit Sub

            Dim demuxSeconds As Integer = CInt(demuxSw.Elapsed.TotalSeconds)
            If IsNumeric(demuxSeconds) AndAlso demuxSeconds >= 1 Then

                'Show the user the number of readbytes from 0 to videoCnt
                lblVideoData.Text = _
                        String.Format("Video Data:  {0} @ {1} kb/s", _
                                      fmtByteToKiloBytes(videoDataLen), _
                                      Math.Round(CDbl(videoDataLen) / CDbl(demuxSeconds) / 1000, 3).ToString("#.##0"))


                lblAudioData.Text = _
                        String.Format("Audio Data:  {0} @ {1} kb/s", _
                                      fmtByteToKiloBytes(audioDataLen), _
                                      Math.Round(CDbl(audioDataLen) / CDbl(demuxSeconds) / 1000, 3).ToString("#.##0"))
                'Show time remaining

                ShowProgress(demuxSw.Elapsed.TotalSeconds)
            End If

        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try

    End Sub
    ''' <summary>
    ''' Audio-only jobs (MP3, AAC) report progress in seconds, while all other jobs report the frame
    ''' count and the rounded fps. Nothing is shown until the encoder output yields a positive
    ''' value.
    ''' </summary>
    Private Sub encodeTimer_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles encodeProgressTimer.Elapsed
        Try
            If Not TotalTimeSw.IsRunning Then Exit Sub

            Select Case ActiveJobType
                Case frameJobType.O_MP3, frameJobType.P_AAC


                    If strToSeconds() <= 0 Then Exit Sub

                    lblProgramData.Text = String.Format("Saving Frame:  @ {0} secs of {1} secs", strToSeconds, SrcLengthInSecs)
                Case Else

                    If strToFPS() <= 0 Then Exit Sub

                    lblProgramData.Text = _
                        String.Format("Saving Frame:  {0} @ {1} fps", _
                        strToFrameCount(), Math.Round(CDec(strToFPS()), 0))
            End Select

            'Show time remaining
            ShowProgress(encodeSw.Elapsed.TotalSeconds)

        Catch ex As Exception
            ErrorLogger(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Elapsed job time is rounded to whole seconds, so 65.4 seconds reads "00:01:05".
    ''' </summary>
    Private Sub TimeElapsed_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles durationProgressTimer.Elapsed

        Dim ts As TimeSpan = TimeSpan.FromSeconds(Math.Round(TotalTimeSw.Elapsed.TotalSeconds, 0))
        lblDuration.Text = "Elapsed:  " & ts.ToString
    End Sub
    Private Sub ShowProgress(ByVal span As Double)
        Dim percentToSeconds As Double
        ' Percent done per second. The remaining time is 100 divided by this rate, minus the
        ' elapsed time: 25% after 60 seconds gives 240 seconds in total, so 180 seconds remain.
        ' With no position yet there is no rate, and the label waits for one.
        percentToSeconds = PercentDone / span
        If percentToSeconds > 0 Then lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(Math.Round(((100 / percentToSeconds) - span), 0)).ToString
        ' The bar is moved only when the rounded percent does not exceed PGB1.Maximum, so a
        ' position past the reported length leaves the bar where it is.
        Dim percentInt As Integer = CInt(Math.Round(PercentDone, 0))
        If percentInt <= PGB1.Maximum Then PGB1.Value = percentInt
    End Sub
    ''' <summary>
    ''' Stops and disposes all four progress timers, skipping any that are Nothing.
    ''' </summary>
    Private Sub StopAllTimers()
        Dim timerArray() As System.Timers.Timer = {durationProgressTimer, demuxProgressTimer, comskipProgressTimer, encodeProgressTimer}
        For Each currentTimer As Timers.Timer In timerArray
            If currentTimer IsNot Nothing Then currentTimer.Stop() : currentTimer.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' Opens the frmFormPainter window modally over this form.
    ''' </summary>
    Private Sub tsmi_Define_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_Define.Click
        Dim win As Form = New frmFormPainter
        win.ShowDialog(Me)
    End Sub

End Class
