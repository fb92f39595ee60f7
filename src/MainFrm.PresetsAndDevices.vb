' Part of the main form: builds AviSynth scripts from templates for the selected files, switches
' the project grids shown in the output group, and lends the crop/pad tab page to a temporary
' window. It also loads, adds and deletes presets held in XML files, and sends finished files to a
' device. A device is reached either by a chunked file copy (mass storage) or through the external
' WMDMCMD tool (MTP), with progress shown by a tracer polled on a one-second timer. DG1 always
' points at the grid most recently added or removed, and preset state flows through
' ActivePresetIndex. Each transfer calls wpdCopyWait with DoEndWait False before its work and True
' after it, which starts and then tears down the wait state, ptrace and wpdInsertTimer.
Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports KissDejaVu.Mods
Imports System.Threading
Imports System.Timers

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Button Add UserPreset, Delete UserPreset"

    ''' <summary>
    ''' Rebuilds the submenu on every hover, so templates dropped into the relative Scripts folder
    ''' show up without a restart. Each entry shares one click handler, which reads the template
    ''' name back from the item's text.
    ''' </summary>
    Private Sub mnuAddToScript_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddToScript.MouseHover
        Dim avs_Files As String() = Directory.GetFiles("Scripts", "*.avs", SearchOption.TopDirectoryOnly)

        mnuAddToScript.DropDownItems.Clear()
        Select Case avs_Files.Length
            ' With no templates, a placeholder item keeps the submenu from being empty.
            Case 0 : mnuAddToScript.DropDownItems.Add(SpaceHolder)
            Case Is >= 1
                For Each fname As String In avs_Files
                    mnuAddToScript.DropDownItems.Add(Path.GetFileName(fname), Nothing, New EventHandler(AddressOf addToScriptDropDownItems_Click))
                Next
        End Select

    End Sub

    Private Sub addToScriptDropDownItems_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The clicked entry's text is the template's file name inside Scripts.
        Dim itmSelected As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim storageDir As String = GetAppTempDir(tempDirType.SavedToMySettings)

        For Each itm As ListViewItem In lstFileNames.SelectedItems
            ' Column 1 holds the file path, and rows that are already scripts are skipped so a
            ' script is never wrapped in another script.
            If Not itm.SubItems(1).Text.EndsWith(".avs") Then
                Dim vidfullpath As String = Path.GetFullPath(itm.SubItems(1).Text)
                Dim script As String = Path.GetFullPath(Path.Combine("Scripts", itmSelected.Text))
                Dim strScript As String = ReadFile(script)

                ' The template's %SourceFile% marker receives the quoted full path of the video,
                ' so paths with spaces survive.
                Dim avsScript As String = strScript.Replace("%SourceFile%", AddQuotes(vidfullpath))
                ' The script takes the video's base name with an .avs extension, for example
                ' clip.mp4 gives clip.avs in the storage folder. A second video with the same base
                ' name writes to the same script file.
                Dim avsScriptName As String = Path.GetFileName(changeFileExt(vidfullpath, ".avs"))
                Dim avsScriptPathName As String = Path.GetFullPath(Path.Combine(storageDir, avsScriptName))

                WriteFile(avsScriptPathName, avsScript)

                ' The new script is added to the file list by name and full path, like any other
                ' input.
                ItemsAdder(avsScriptName, avsScriptPathName, Nothing)
            End If
        Next
        EndWait()

    End Sub

    ''' <summary>
    ''' The temp-files window is modal and centred on this form.
    ''' </summary>
    Private Sub saveTempFilesTsmi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles saveTempFilesTsmi.Click

        Dim tfForm As New TempFilesWindow
        tfForm.StartPosition = FormStartPosition.CenterParent
        tfForm.ShowDialog(Me)

    End Sub

    Private Sub NewProjectTsmi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewProjectTsmi.Click
        ' Removing a grid raises grpOutput.ControlRemoved, which detaches DG1's handlers before
        ' the new project is created.
        For Each ctl As Control In grpOutput.Controls
            If TypeOf (ctl) Is DataGridView Then
                grpOutput.Controls.Remove(ctl)
            End If
        Next
        AddNewProject(ProjectType.UserAddNew, "")
    End Sub
#End Region

#Region "Project Add_Remove, Events"
    ''' <summary>
    ''' DG1 is pointed at the leaving grid first, because DG1_RemoveHandlers works on DG1.
    ''' </summary>
    Private Sub grpOutput_Control_Project_Removed(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlRemoved
        If TypeOf (e.Control) Is DataGridView Then
            DG1 = CType(e.Control, DataGridView)
            DG1_RemoveHandlers()
        End If
    End Sub

    ''' <summary>
    ''' Every grid added to the output group becomes DG1, gets the handlers, is resized, and hides
    ''' the columns listed in the saved hidden-column list.
    ''' </summary>
    Private Sub grpOutput_Control_Project_Added(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles grpOutput.ControlAdded
        If TypeOf (e.Control) Is DataGridView Then
            UpdateTitle(MyConst.ActiveProjectName)
            DG1 = CType(e.Control, DataGridView)
            DG1_AddHandlers()
            SetDgvSize(DG1)
            For Each col As DataGridViewColumn In DG1.Columns
                If SavedHiddenColsLst(True).Contains(col.Name) Then
                    col.Visible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The last remaining project can't be removed. Each project's menu item carries its grid in
    ''' Tag, so both go together.
    ''' </summary>
    Private Sub tsBtnRemovePrj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnRemovePrj.Click
        Dim cnt As Integer = tsmiProjects.DropDownItems.Count
        If cnt >= 2 Then
            tsmiProjects.DropDownItems.Remove(MyConst.ActivePrjTsmi)
            grpOutput.Controls.Remove(DirectCast(MyConst.ActivePrjTsmi.Tag, DataGridView))
            ' After removal, index cnt - 2 is the last item left. For example, with three projects
            ' cnt is 3 and index 1 is the new last one, which becomes active.
            projectItemClicked(tsmiProjects.DropDownItems(cnt - 2), Nothing)
        End If
    End Sub

    Private Sub txtAsync_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAsync.MouseHover, txtOffset.MouseHover, chkCopyTs.MouseHover
        ' These controls keep their help text in Tag, which is shown in the ToolTipText box.
        ToolTipText.Text = CType(sender, Control).Tag.ToString()
    End Sub
#End Region

    Private Sub tsmiEditComskip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEditComskip.Click

        ' EngFolder is joined by plain concatenation, so it has to end with a path separator.
        ' ProcessStarter opens the ini file.
        ProcessStarter(EngFolder & "Comskip.ini")

    End Sub

#Region "Video Box - Edit Size Functions"

    ''' <summary>
    ''' Shared by both size boxes, so the message names width and height together.
    ''' </summary>
    Private Sub txtCustWidth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCustWidth.Validating, txtCustHeight.Validating
        Dim textbox As TextBox = CType(sender, TextBox)
        ' A value is rejected if it isn't numeric, if IsOddNumber flags it, or if it is zero or
        ' below. For example, 721 is rejected and 720 passes. Setting e.Cancel keeps the focus in
        ' the box until it is fixed.
        If Not IsNumeric(textbox.Text) OrElse IsOddNumber(CType(textbox.Text, Double)) = True OrElse CType(textbox.Text, Double) <= 0 Then
            MessageBox.Show("Frame width and height must be a multiple of 2.", "Frame Size Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            textbox.SelectAll()
            e.Cancel = True
        End If
    End Sub

    Private Sub ShowCropPadWindow(ByVal WinLoc As System.Drawing.Point)
        ' The current crop and pad values are saved so they can be put back when the window
        ' closes. Edits made in the window therefore reach only the rows the apply button writes
        ' to.
        Dim CropBtm As Integer = Convert.ToInt32(upDnCropBtm.Value)
        Dim CropTop As Integer = Convert.ToInt32(upDnCropTop.Value)
        Dim CropLeft As Integer = Convert.ToInt32(upDnCropLeft.Value)
        Dim CropRight As Integer = Convert.ToInt32(upDnCropRight.Value)
        Dim PadBtm As Integer = Convert.ToInt32(upDnPadBtm.Value)
        Dim PadTop As Integer = Convert.ToInt32(UpDnPadTop.Value)
        Dim PadLeft As Integer = Convert.ToInt32(UpDnPadLeft.Value)
        Dim PadRight As Integer = Convert.ToInt32(upDnPadRight.Value)
        Dim CropOn As Boolean = chkCrop.Checked
        Dim PadOn As Boolean = chkPad.Checked
        ' The window matches the settings tab control, plus 20 pixels of height for its title bar.
        Dim frmSZ As Size = Size.Add(tabCtrlSettings.Size, New Size(0, 20))
        Dim cropPadForm As New Form

        With cropPadForm
            .Text = "Edit Crop/Pad Settings"
            .FormBorderStyle = FormBorderStyle.FixedToolWindow
            .Size = frmSZ
            .StartPosition = FormStartPosition.Manual
            ' Subtracting the form's height places its bottom edge at WinLoc, so the window opens
            ' above that point.
            .Location = Point.Subtract(WinLoc, New Size(0, .Height))
            ' The apply button is enabled only while the window is open, and its click handler
            ' disables it again.
            btnShowCropPad.Enabled = True
            .ShowInTaskbar = False
            .ShowIcon = False
        End With

        Dim Tbc As New TabControl
        With Tbc
            .Size = tabCtrlSettings.Size
            ' Adding tpaVideoB to the new tab control takes it out of tabCtrlSettings. A control
            ' has only one parent.
            .Controls.Add(tpaVideoB)
            ' Mono leaves a page hidden when it leaves a tab control, here and on its way back.
            tpaVideoB.Show()
        End With
        cropPadForm.Controls.Add(Tbc)

        ' Blocks until btnShowCropPad_Click closes the window, or until the user closes it.
        cropPadForm.ShowDialog(Me)

        ' The page goes back at index 1, its slot among the settings tabs.
        tabCtrlSettings.TabPages.Insert(1, tpaVideoB)
        tabCtrlSettings.SelectedTab.Show()

        'restore values
        upDnCropBtm.Value = CropBtm
        upDnCropTop.Value = CropTop
        upDnCropLeft.Value = CropLeft
        upDnCropRight.Value = CropRight

        upDnPadBtm.Value = PadBtm
        UpDnPadTop.Value = PadTop
        UpDnPadLeft.Value = PadLeft
        upDnPadRight.Value = PadRight

        chkCrop.Checked = CropOn
        chkPad.Checked = PadOn
    End Sub

    Private Sub btnShowCropPad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnShowCropPad.Click

        ' getCropPadResize builds the crop/pad/resize argument string from the page's current
        ' values.
        Dim CropPadResize As String = getCropPadResize(False, 0, 0, frameJobType.S_None)
        Dim CropSetting As String = "Off"
        Dim PadSetting As String = "Off"

        If CropPadResize.Contains("-crop") Then CropSetting = "On"
        If CropPadResize.Contains("-pad") Then PadSetting = "On"

        ' Builds the summary column text, for example " On | Off" when only cropping is active.
        Dim CropPadSettings As String = Space(1) & CropSetting & " | " & PadSetting

        ' Only the selected grid rows receive the new setting.
        For Each item As DataGridViewRow In DG1.SelectedRows

            item.Cells("CropPadSize").Value = CropPadResize
            item.Cells(" - | +").Value = CropPadSettings
        Next

        btnShowCropPad.Enabled = False
        ' The button now sits on the borrowed page inside the crop/pad window, so its top-level
        ' form is that window. Closing it resumes ShowCropPadWindow after its ShowDialog.
        DirectCast(btnShowCropPad.TopLevelControl, Form).Close()

    End Sub

#End Region

#Region "Preset Functions"


    Private Sub btnAddPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnAddPreset.Click, tsMnuPresetAddNew.Click

        ' The dialog gets the current preset index, the existing preset names and the live
        ' settings pages, so a new preset starts from the current settings.
        Dim frmPre As New frmNewPreset
        frmPre.SelectedIndex = ActivePresetIndex
        frmPre.tpSettings = grpProcessing
        frmPre.PreSetList = New ArrayList(cmbPresets.Items)
        ' These controls are detached from the pages for the dialog's lifetime and re-added once
        ' it closes.
        tpAudio.Controls.Remove(ToolTipText)

        tpVideoA.Controls.Remove(cmbPresets)
        tpVideoA.Controls.Remove(txtVideoCodec)
        tpVideoA.Controls.Remove(txtVideoFmt)

        frmPre.tpAudio = tpAudio
        frmPre.tpVideo = tpVideoA
        frmPre.ShowDialog(Me)

        tpAudio.Controls.Add(ToolTipText)

        tpVideoA.Controls.Add(cmbPresets)
        tpVideoA.Controls.Add(txtVideoCodec)
        tpVideoA.Controls.Add(txtVideoFmt)

        ' The dialog reports the added preset's name, or nothing if none was saved.
        AddPresetToList(frmPre.PresetAdded)

    End Sub

    Private Sub AddPresetToList(ByVal PreSetAdded As String)

        ' In VB, comparing a string to Nothing is also true for an empty string, so a blank name
        ' adds nothing.
        If PreSetAdded = Nothing Then
        Else
            ' Items.Add returns the new item's index, which is parsed as a frameJobType and made
            ' the active preset.
            ActivePresetIndex = DirectCast([Enum].Parse(GetType(frameJobType), cmbPresets.Items.Add(PreSetAdded), True), frameJobType)
            MyConst.alUserRW.Add(PreSetAdded)
        End If

    End Sub

    ''' <summary>
    ''' Applies a named preset from its XML file to the settings controls.
    ''' </summary>
    Private Sub Read_XML_Settings(ByVal PresetName As String)

        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(GetPresetFileNameByPreset(PresetName))

        'Select single node value
        Dim xmlSetting As XmlNodeList = xmlDoc.SelectNodes("//Preset").Cast(Of XmlElement)().FirstOrDefault(Function(n) n.GetAttribute("name") = PresetName).ChildNodes
        Dim ctr As Control.ControlCollection

        For Each node As XmlNode In xmlSetting

            ' Each group maps to the control collection of one page, and its children are looked
            ' up by control name inside that collection.
            ctr = Nothing
            'Get the name of the control from the Node in order to manipulate contents later on

            Select Case node.Name

                Case "Audio" : ctr = tpAudio.Controls
                Case "Video" : ctr = tpVideoA.Controls
                Case "Settings" : ctr = grpProcessing.Controls
                Case "WPD" : ctr = tpDevices.Controls

            End Select

            Dim cname As String
            Dim cvalue As String
            Dim cc As Control

            For Each Subnode As XmlNode In node.ChildNodes

                ' Process the attributes for the SubNode
                cname = Subnode.Attributes.GetNamedItem("name").Value
                cvalue = Subnode.InnerText
                cc = ctr.Item(cname)

                If TypeOf cc Is ComboBox Then
                    With DirectCast(cc, ComboBox)
                        Select Case cvalue
                            Case "ControlOff"
                                .Enabled = False
                            Case Else
                                .Enabled = True
                                ' A value missing from the list is added, then selected, so a
                                ' preset can carry values the combo box didn't offer.
                                .SelectedItem = cvalue
                                If .SelectedItem Is Nothing Then
                                    .Items.Add(cvalue)
                                    .SelectedItem = cvalue
                                End If
                        End Select
                    End With

                ElseIf TypeOf cc Is TextBox Then
                    With DirectCast(cc, TextBox)
                        Select Case cvalue
                            Case "ControlOff" : .Enabled = False
                            Case Else
                                .Enabled = True
                                .Text = cvalue
                        End Select
                    End With

                ElseIf TypeOf cc Is CheckBox Then
                    With DirectCast(cc, CheckBox)

                        Select Case cvalue
                            Case "ControlOff"
                                ' Turning off the send-to-device box disables every control on the
                                ' devices page, including the box itself.
                                If .Equals(chkSendToWpd) Then

                                    For Each z As Control In tpDevices.Controls
                                        z.Enabled = False
                                    Next

                                Else
                                    .Enabled = False
                                End If

                            ' ControlOn only enables the control and leaves its checked state
                            ' unchanged.
                            Case "ControlOn"
                                .Enabled = True

                            Case Else
                                .Enabled = True
                                ' The text must convert with CBool, for example True or False.
                                .Checked = CBool(cvalue)

                                ' An unchecked send box disables the other device controls but
                                ' leaves itself usable, as chkSendToWpd_CheckedChanged does.
                                If .Equals(chkSendToWpd) AndAlso .Checked = False Then
                                    For Each z As Control In tpDevices.Controls
                                        If Not (z.Equals(chkSendToWpd)) Then
                                            z.Enabled = False
                                        End If
                                    Next
                                End If
                        End Select

                    End With

                ElseIf TypeOf cc Is RadioButton Then
                    With DirectCast(cc, RadioButton)
                        Select Case cvalue
                            Case "ControlOff"
                                .Enabled = False
                            Case "ControlOn"
                                .Enabled = True
                            Case Else
                                .Enabled = True
                                .Checked = CBool(cvalue)
                        End Select
                    End With
                End If
            Next

        Next
    End Sub

    Private Sub cmbPresets_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles cmbPresets.KeyDown

        Dim pName As String = ActivePreset
        ' Built-in presets listed in alStaticRW can't be deleted from the keyboard.
        If IsInArrayLst(pName, MyConst.alStaticRW) Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then
            DelActivePreset()
        End If

    End Sub

    Private Sub DelActivePreset()
        ' The index is read before the preset changes, because it is the item to remove.
        Dim index As Integer = ActivePresetIndex
        Dim result As DialogResult

        Dim pName As String = ActivePreset
        result = MessageBox.Show(String.Format("Delete Preset '{0}'", pName), "Delete Preset", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The previous preset is selected first, as removing the selected item leaves none selected.
        ActivePresetIndex = DirectCast([Enum].Parse(GetType(frameJobType), index - 1, True), frameJobType)
        ' PresetDeleter gets the preset's name, and its result is taken out of the user preset
        ' list.
        cmbPresets.Items.RemoveAt(index)
        MyConst.alUserRW.Remove(PresetDeleter(pName))

    End Sub

    Private Sub DeleteItem_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuPresetDelete.Click

        Dim pName As String = ActivePreset

        ' Built-in presets listed in alStaticRW are also protected from menu deletion.
        If IsInArrayLst(pName, MyConst.alStaticRW) Then
            Exit Sub
        End If

        DelActivePreset()

    End Sub

#End Region

#Region "WPD_MTP Functions"

#Region "WPD, MSC Transfer process"
    ''' <summary>
    ''' Copies a file to a mass-storage device in chunks, checking for cancellation and reporting
    ''' progress after each chunk.
    ''' </summary>
    Private Sub WpdMscMove(ByVal SrcFileName As String, ByVal DestFileName As String)

        Dim chunked As Long
        ' Each read takes up to 800000 bytes. For example, a 2,000,000-byte file is written in
        ' three chunks, reported as 40%, 80% and 100%.
        Const ChunkLimit As Integer = 8000 * 100 '800000

        Dim binW As New BinaryWriter(File.Create(DestFileName))
        Dim binR As New BinaryReader(File.OpenRead(SrcFileName))
        Dim flSz As Long = binR.BaseStream.Length


        Dim timer As Stopwatch = Stopwatch.StartNew()
        ' Invoke runs the wait display on the form's thread. PID -1 tells wpdCopyWait not to start
        ' a process tracer.
        Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), SrcFileName, False, -1)

        Do
            ' On cancel, both streams are closed before the partial destination file is deleted,
            ' and the exception ends the transfer.
            If processStoppedByUser Then
                timer.Stop()
                binR.Close()
                binW.Close()
                File.Delete(DestFileName)
                Throw New ProcessStoppedByUserException("Transfer canceled by user!")
            End If

            binW.Write(binR.ReadBytes(ChunkLimit))
            ' The destination's length is the running total of bytes written.
            chunked = binW.BaseStream.Length

            ' Bytes per millisecond equals kilobytes (1000 bytes) per second. For example, 800000
            ' bytes in 400 ms gives 2000 KB/s.
            Dim writeRate As Double = chunked / timer.ElapsedMilliseconds
            Dim percentWritten As Integer = chunked / flSz * 100
            Invoke(New MscCopyUpdate_Invoker(AddressOf MscCopyUpdate), percentWritten, chunked, CSng(writeRate), timer.Elapsed.TotalSeconds, flSz)

        Loop While chunked < flSz
        ' Only reached when the loop completes, so a cancelled copy never runs this end step.
        Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), SrcFileName, True, -1)

        timer.Stop()
        binR.Close()
        binW.Close()

    End Sub

    Private Sub MscCopyUpdate(ByVal pctWritten As Integer, ByVal bytesWritten As Long, ByVal writeRate As Single, _
                   ByVal span As Double, ByVal SrcFileLength As Long)

        PGB1.Value = pctWritten

        lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", pctWritten, writeRate)
        ' The remaining time is the projected total time minus the time spent so far. For example,
        ' 8,000,000 bytes at 2000 KB/s takes 4 s in total, and after 0.4 s about 3.6 s are left,
        ' shown as 00:00:04.
        lblTimeLeft.Text = "Remaining:  " & TimeSpan.FromSeconds(Math.Round(SrcFileLength / (writeRate * 1000) - span, 0)).ToString

    End Sub

    ''' <summary>
    ''' Sends a file to an MTP device through the WMDMCMD tool from the Engines folder. The tool's
    ''' PID is kept in processesRunning while it runs.
    ''' </summary>
    Private Sub WpdMtpMove(ByVal filename As String, ByVal DeviceID As Integer, ByVal DestDir As String)

        Dim WmdmCmd As New Process
        Dim output As String = ""

        Try
            With WmdmCmd.StartInfo
                .WindowStyle = ProcessWindowStyle.Hidden
                .UseShellExecute = False
                .CreateNoWindow = True
                .FileName = IO.Path.Combine("Engines", "WMDMCMD.exe")
                .RedirectStandardOutput = True
            End With

            'handles process.Exited to fire EventHandler to method: killProcess()
            AddHandler WmdmCmd.Exited, AddressOf killProcess
            WmdmCmd.EnableRaisingEvents = True

            With WmdmCmd
                ' filename arrives quoted. For example, "a.mp4", 2 and "My Videos" give
                ' copy /O /I "a.mp4" "2\My Videos".
                .StartInfo.Arguments = String.Format("copy /O /I {0} ""{1}\{2}""", filename, DeviceID, DestDir)
                .Start()
            End With
            ' Registering the PID lets the rest of the program find and stop the tool while it
            ' runs.
            processesRunning.Add(WmdmCmd.Id)

            ' Passing the real PID makes wpdCopyWait start a tracer and the one-second progress
            ' timer.
            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), filename, False, WmdmCmd.Id)

            ' The output is read to its end, so that the tool never waits on a full pipe.
            output = WmdmCmd.StandardOutput.ReadToEnd
            WmdmCmd.WaitForExit()

            ' The empty name and PID 0 are unused when ending the wait.
            Invoke(New wpdCopyWait_Invoker(AddressOf wpdCopyWait), "", True, 0)
            processesRunning.Remove(WmdmCmd.Id)

        Catch ex As Exception
            ' The log entry includes whatever the tool had printed before the failure.
            ErrorLogger(ex, output)
            ' The job fails, so the clip is neither reported sent nor removed with its folder.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' A one-second timer created anew for each MTP transfer that has a tracer, and stopped and
    ''' closed when that transfer ends.
    ''' </summary>
    Private WithEvents wpdInsertTimer As Timers.Timer

#End Region

#Region "wpdCopyWait Start, End Wait"

    Private Sub wpdCopyWait(ByVal filename As String, ByVal DoEndWait As Boolean, ByVal PID As Integer)
        ' File names can arrive quoted for the command line, so the quotes are stripped before any
        ' path or FileInfo call.
        filename = filename.Replace(Chr(34), "")
        If DoEndWait = True Then
            EndWait()
            ' ptrace exists only for transfers that started a tracer, and its timer is shut down
            ' with it.
            If Not ptrace Is Nothing Then
                ptrace.Endtrace()

                wpdInsertTimer.Stop()
                wpdInsertTimer.Close()
            End If
        Else
            'Sending %1% to %2%
            StartWait(String.Format("Do not disconnect!!! Sending {0} to {1}", Path.GetFileName(filename), "device"))
            ' lblStatus.Invoke runs process_Change on the label's thread.
            lblStatus.Invoke(New process_Change_Invoker(AddressOf process_Change), "T")
            ' Mass-storage copies pass -1 and report their own progress through MscCopyUpdate, so
            ' no tracer is made.
            If PID >= 1 Then
                Try
                    ' The tracer is given the tool's PID and the source file size, which it uses
                    ' to derive its percentage and rate.
                    ptrace = New processTracer(PID, New FileInfo(filename).Length)
                Catch ex As Exception
                    ' WMI is a Windows host (Mono throws NotImplementedException): the copy goes on
                    ' without progress.
                    ErrorLogger(ex)
                    Return
                End Try

                wpdInsertTimer = New Timers.Timer(1000)
                ' With Me as synchronizing object, Elapsed is raised on the UI thread, so
                ' wpdInsertTimer_Elapsed can set controls directly.
                wpdInsertTimer.SynchronizingObject = Me
                wpdInsertTimer.Start()
            End If
        End If
    End Sub

    Private Sub wpdInsertTimer_Elapsed(ByVal sender As System.Object, ByVal e As ElapsedEventArgs) Handles wpdInsertTimer.Elapsed
        With ptrace
            ' The update is skipped until the tracer reports a rate, which also keeps the
            ' remaining-time division from using zero, and once it reaches 100%.
            If (.writeRate <= 0) Or (.PctRead >= 100) Then Return

            PGB1.Value() = .PctRead
            lblProgramData.Text = String.Format("   Transferring: {0}% to device @ {1} KB/s", .PctRead, Math.Round(.writeRate, 3))
            ' Uses the same remaining-time formula as MscCopyUpdate, with the tracer's figures.
            lblTimeLeft.Text = "Remaining:  " & _
                               TimeSpan.FromSeconds(Math.Round(.fileSize / (.writeRate * 1000) - .ElapsedSeconds, 0)).ToString
        End With
    End Sub

#End Region

#End Region

#Region "Download Form Controls"
    Private Sub tsBtnDownloadURI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnDownloadURI.Click

        Dim urlListForm As New UrlList
        ' The URL list opens at the mouse pointer.
        urlListForm.Location = MousePosition
        ' The handler is attached only while the dialog is open, and detached after it closes so
        ' repeated openings don't stack handlers.
        AddHandler urlListForm.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked
        urlListForm.ShowDialog(Me)
        RemoveHandler urlListForm.btnAdd2Grid.Click, AddressOf btnAdd2Grid_Clicked

    End Sub

    Private Sub btnAdd2Grid_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The add button sits directly on the URL list form, whose Tag holds the rows to add as
        ' string arrays.
        Dim urlListForm = CType(DirectCast(sender, System.Windows.Forms.Button).Parent, Form)
        If Not urlListForm.Tag Is Nothing Then
            ' Mono disables this window while the list is shown modally, and ItemsAdder reads
            ' disabled settings as "-", so the window is enabled for the adding.
            Dim wasEnabled As Boolean = Enabled
            Enabled = True
            DG_AddUrlItem(CType(urlListForm.Tag, List(Of String())))
            ' The earlier enabled state is restored so the modal dialog keeps working as before.
            Enabled = wasEnabled
        End If
    End Sub

#End Region

#Region "WPD Groupbox"
    Private Sub chkSendToWpd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendToWpd.CheckedChanged
        ' Case Not IsChecked matches False, so the two cases split on the box's state.
        Dim IsChecked As Boolean = True
        Select Case chkSendToWpd.Checked
            Case Not IsChecked
                For Each ctl As Control In tpDevices.Controls
                    ' Every control but the box itself is disabled, so the box can turn device
                    ' mode back on.
                    If Not (ctl.Equals(chkSendToWpd)) Then ctl.Enabled = False
                Next
            Case IsChecked
                rbMtp.Enabled = True
                rbMsc.Enabled = True
                ' Reapplies the MSC/MTP split, so only the controls for the current mode come back
                ' enabled.
                rb_CheckedChanged(rbMsc, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this on every switch. Both calls read rbMsc.Checked, so they reach
    ''' the same result.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMtp.CheckedChanged, _
                rbMsc.CheckedChanged
        Dim IsChecked As Boolean = True
        Select Case rbMsc.Checked
            Case Not IsChecked
                txtMscPath.Enabled = False
                btnMscPath.Enabled = False

                'MTP
                cmbDevDir.Enabled = True
                cmbDeviceList.Enabled = True
                lblSendTo.Enabled = True
                btnMtpSetup.Enabled = True
                btnNewMtpFolder.Enabled = True
                btnSaveWpdSettings.Enabled = True
                cmbDeviceList.Focus()
            ' MSC mode needs only a folder path, so every MTP control is disabled.
            Case IsChecked
                txtMscPath.Enabled = True
                btnMscPath.Enabled = True
                cmbDevDir.Enabled = False
                cmbDeviceList.Enabled = False
                btnDeviceInfo.Enabled = False
                lblSendTo.Enabled = False
                btnMtpSetup.Enabled = False
                btnNewMtpFolder.Enabled = False
                btnSaveWpdSettings.Enabled = True
                btnMscPath.Focus()
        End Select
    End Sub

    Private Sub btnMtpSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMtpSetup.Click
        ' The folder list belongs to the previously chosen device, so it is cleared before the
        ' device list is refilled.
        cmbDevDir.Items.Clear()
        wpdDevices.FillDevComboBox(cmbDeviceList)
    End Sub

    Private Sub cmbDeviceList_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmbDeviceList.SelectionChangeCommitted

        ' Folders from an earlier device are cleared on every committed choice.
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
        ' The listing comes from the device identified by DevID.
        cmbDevDir.Items.AddRange(wpdDevices.GetDirListing(DevID))
    End Sub

    Private Sub btnNewWpdFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewMtpFolder.Click
        If DeviceSelected Then
            CreateNewFolderDialog()
        Else
            ' Without a device, this only shows the explanation, and the return value is ignored.
            CtrlValueOk(cmbDeviceList)
        End If
    End Sub

    ''' <summary>
    ''' Checks one of three device controls. On a problem it shows a message, focuses the control
    ''' that fixes it, switches to the devices tab and returns False. A control that is none of the
    ''' three returns True.
    ''' </summary>
    Private Function CtrlValueOk(ByVal control As Control) As Boolean

        Dim usrMsg As String = ""
        Dim usrCaption As String = ""
        Dim fCtrlFocus As Control = Nothing

        If control.Equals(cmbDeviceList) Then

            ' No selected item means the list is empty or stale, so the user is sent to refresh
            ' it.
            If cmbDeviceList.SelectedItem Is Nothing Then
                GoTo DeviceNotFound
            End If

            If Not DeviceSelected Then
                GoTo SelectDevice
            End If

            Dim DeviceName As String = cmbDeviceList.SelectedItem.ToString()

            ' The prompt entry counts as no choice, and a blank name as a missing device.
            Select Case DeviceName
                Case "<Select Device>"
                    GoTo SelectDevice

                Case ""
                    GoTo DeviceNotFound
            End Select
            GoTo ReturnTrue

SelectDevice:
            usrMsg = "Select device from list."
            usrCaption = "Select Device"
            fCtrlFocus = cmbDeviceList
            GoTo ShowMsg

DeviceNotFound:
            ' {0} is a line break, {1} the setup button's caption and {2} the send-to-device box's
            ' caption, so the text follows any relabelling.
            usrMsg = String.Format("Device was not found.  Update device list by clicking the '{1}' button.{0}" & _
                                    "Or disable device mode by un-checking the '{2}' option.", vbNewLine, btnMtpSetup.Text, chkSendToWpd.Text)
            usrCaption = "Device not found!"
            fCtrlFocus = btnMtpSetup
            GoTo ShowMsg

        ElseIf control.Equals(cmbDevDir) Then

            If cmbDevDir.SelectedItem Is Nothing Then
                GoTo NoFolder
            End If

            Dim dirName As String = cmbDevDir.SelectedItem.ToString
            Select Case dirName
                Case ""
                    GoTo NoFolder
            End Select
            GoTo ReturnTrue

NoFolder:
            usrMsg = String.Format("Valid destination folder was not selected.")
            usrCaption = "Select Folder"
            fCtrlFocus = cmbDevDir
            GoTo ShowMsg

        ElseIf control.Equals(txtMscPath) Then
            Dim dirName As String = txtMscPath.Text
            usrCaption = "Device Path"

            If dirName = "" Then
                usrMsg = String.Format("Valid device path was not found")
            ElseIf Not Directory.Exists(dirName) Then
                usrMsg = String.Format("Path '{0}' does not exists", dirName)
            ElseIf Directory.Exists(dirName) Then
                GoTo ReturnTrue
            End If

            fCtrlFocus = btnMscPath
            GoTo ShowMsg
        End If
' Every passing check jumps here, and so does a control that matches none of the branches.
ReturnTrue:
        Return True

ShowMsg:
        MessageBox.Show(usrMsg, usrCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' fCtrlFocus is set on every path that reaches this label.
        fCtrlFocus.Focus()
        tabCtrlSettings.SelectTab(tpDevices)

        Return False
    End Function

#End Region

End Class
