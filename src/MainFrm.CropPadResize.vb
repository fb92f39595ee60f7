' Drives the main form's crop, pad and resize controls and turns them into an option string shown
' in txtSequence, alongside smaller handlers for menus, a grid column menu, a file-type dialog and
' keystroke filtering. Each crop or pad value change, crop/pad checkbox toggle or resolution
' change ends in txtSequenceUpdate, which calls getCropPadResize with its defaults and so takes
' the manual path: CropString, then the "-s" size, then PadString. getNewFrameSize is the other
' path, deriving a height and an even top/bottom crop or pad from aspect ratios. Grid column
' visibility is kept in step between DG1, the cmiDG1 menu items and a text block built by
' SaveHiddenColsMemoryStr.
Imports System.Windows.Forms
Imports System.IO

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Menu Section"

    Private Sub tsmi_Appearance_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmi_Appearance.DropDownOpened
        Dim strTheme As String = My.Settings.sActiveTheme

        ' A saved theme of "None" unchecks the theme item; any other name checks it.
        If strTheme = "None" Then
            ts_miTheme.Checked = False
        Else
            ts_miTheme.Checked = True
        End If

        With ts_miTheme.DropDownItems.Item("tsmi_ThemesComboBox")
            ' The Tag holds "CancelEvent" only while Text is assigned and is cleared right after,
            ' so anything reading the Tag during that assignment sees the update as programmatic.
            .Tag = "CancelEvent"
            .Text = strTheme
            .Tag = Nothing
        End With
    End Sub
#End Region

    Private Sub grpStats_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grpStats.Paint
        ' The rectangle uses lblStatus's own location and size, so the 2-pixel white frame is
        ' drawn around the label on the group's surface.
        Dim lblRec As New Rectangle(lblStatus.Location, lblStatus.Size)
        Dim penWhite As New Pen(Color.White, 2)
        e.Graphics.DrawRectangle(penWhite, lblRec)
        e.Dispose()
        penWhite.Dispose()
    End Sub

    Private Sub lblStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatus.Resize
        ' Repainting the group on every label resize keeps the frame drawn in grpStats_Paint
        ' matched to the label's new size.
        grpStats.Refresh()
    End Sub


    Private Sub upDnCrop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upDnCropBtm.ValueChanged, upDnCropLeft.ValueChanged, upDnCropRight.ValueChanged, upDnCropTop.ValueChanged
        ' With sync on, top and bottom mirror each other, as do left and right. Setting the
        ' partner raises this handler again, but it then writes back an equal value, and
        ' NumericUpDown raises ValueChanged only when the value actually changes, so the echo
        ' stops there.
        If chkSyncCrop.Checked = True Then
            Dim myUpDn As NumericUpDown = CType(sender, NumericUpDown)

            Select Case myUpDn.Name
                Case upDnCropBtm.Name
                    upDnCropTop.Value = myUpDn.Value
                Case upDnCropTop.Name
                    upDnCropBtm.Value = myUpDn.Value

                Case upDnCropRight.Name
                    upDnCropLeft.Value = myUpDn.Value
                Case upDnCropLeft.Name
                    upDnCropRight.Value = myUpDn.Value
            End Select
        End If
        txtSequenceUpdate()
    End Sub

    ''' <summary>
    ''' Emits crop flags in the fixed order top, bottom, left, right, each followed by a space. Only
    ''' values of 1 or more on enabled controls are written. For example top 8 and left 4 give
    ''' "-croptop 8 -cropleft 4 ", while all zeros give an empty string. In WinForms a control
    ''' inside a disabled container also reports Enabled as False.
    ''' </summary>
    Private Function CropString() As String
        Dim crops() As String = New String() {"-croptop ", "-cropbottom ", "-cropleft ", "-cropright "}
        Dim NumUpDns() As NumericUpDown = New NumericUpDown() {Me.upDnCropTop, upDnCropBtm, upDnCropLeft, upDnCropRight}
        Dim rtrnString As String = ""
        Dim indexUpDn As Integer

        For indexUpDn = 0 To NumUpDns.GetUpperBound(0)
            If NumUpDns(indexUpDn).Value >= 1 And NumUpDns(indexUpDn).Enabled = True Then
                rtrnString += crops(indexUpDn) + CStr(NumUpDns(indexUpDn).Value) + Space(1)
            End If
        Next
        Return rtrnString
    End Function

    Private Sub upDnCrop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles upDnCropBtm.Validating, upDnCropLeft.Validating, upDnCropRight.Validating, upDnCropTop.Validating

        Dim MyUpDn As NumericUpDown = CType(sender, NumericUpDown)
        ' Odd crop values are rejected: the user is told, the box resets to 0 and e.Cancel keeps
        ' focus on the control.
        If MyUpDn.Value <= 0 Then e.Cancel = False
        If IsOddNumber(MyUpDn.Value) = True Then
            Dim strMsg As String = "Crop size must be a multiple of 2."
            MessageBox.Show(strMsg, "Crop Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyUpDn.Value = 0
            e.Cancel = True
            Return
        End If
    End Sub


    Private Sub upDnCropClone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' Same odd-value rejection as upDnCrop_Validating, for any NumericUpDown it is attached
        ' to.
        Dim MyUpDn As NumericUpDown = CType(sender, NumericUpDown)
        If MyUpDn.Value <= 0 Then e.Cancel = False
        If IsOddNumber(MyUpDn.Value) = True Then
            Dim strMsg As String = "Crop size must be a multiple of 2."
            MessageBox.Show(strMsg, "Crop Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyUpDn.Value = 0
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub upDnPad_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles upDnPadBtm.ValueChanged, UpDnPadLeft.ValueChanged, upDnPadRight.ValueChanged, UpDnPadTop.ValueChanged
        ' Pad boxes follow the same mirroring as the crop boxes. The ValueChanged echo ends once
        ' the partner already holds the value.
        If chkSyncPad.Checked = True Then
            Dim myUpDn As NumericUpDown = CType(sender, NumericUpDown)

            Select Case myUpDn.Name
                Case upDnPadBtm.Name
                    UpDnPadTop.Value = myUpDn.Value
                Case UpDnPadTop.Name
                    upDnPadBtm.Value = myUpDn.Value

                Case upDnPadRight.Name
                    UpDnPadLeft.Value = myUpDn.Value
                Case UpDnPadLeft.Name
                    upDnPadRight.Value = myUpDn.Value
            End Select
        End If
        txtSequenceUpdate()
    End Sub

    ''' <summary>
    ''' Same rule and order as CropString, with pad flags. For example bottom 16 alone gives
    ''' "-padbottom 16 ".
    ''' </summary>
    Private Function PadString() As String
        Dim pads() As String = New String() {"-padtop ", "-padbottom ", "-padleft ", "-padright "}
        Dim NumUpDns() As NumericUpDown = New NumericUpDown() {Me.UpDnPadTop, upDnPadBtm, UpDnPadLeft, upDnPadRight}

        Dim rtrnString As String = ""
        Dim indexUpDn As Integer

        For indexUpDn = 0 To NumUpDns.GetUpperBound(0)
            If NumUpDns(indexUpDn).Value >= 1 And NumUpDns(indexUpDn).Enabled = True Then
                rtrnString += pads(indexUpDn) + CStr(NumUpDns(indexUpDn).Value) + Space(1)
            End If
        Next
        Return rtrnString

    End Function

    Private Sub upDnPad_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles upDnPadBtm.Validating, UpDnPadLeft.Validating, upDnPadRight.Validating, UpDnPadTop.Validating
        Dim iRtn As Integer
        Dim MyUpDn As NumericUpDown = CType(sender, NumericUpDown)
        If MyUpDn.Value <= 0 Then e.Cancel = False
        ' CInt rounds the decimal first, then Mod 2 flags odd sizes. An odd value shows an error,
        ' resets the box to 0 and cancels leaving the control.
        iRtn = CInt(MyUpDn.Value) Mod 2
        If iRtn >= 1 Then
            Dim strMsg As String = "Pad size must be a multiple of 2."
            MessageBox.Show(strMsg, "Pad Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyUpDn.Value = 0
            e.Cancel = True
            Return
        End If
    End Sub

    ''' <summary>
    ''' One checkable item is added per column in MyConst.dgColumns, except diagnostic columns. Each
    ''' item's Name and Text are the column name, which DG1_tsmiChkChanged and the Show All handler
    ''' use to find the column and item again. The items' check marks start from the grid's current
    ''' column visibility. tsmiDG1 here is the form-level field.
    ''' </summary>
    Private Sub buildContextMenuForDG1()

        Dim tsmiShowAll As ToolStripMenuItem
        For Each colName As String In MyConst.dgColumns
            If DiagnosticColsLst.Contains(colName) Then Continue For
            tsmiDG1 = CType(cmiDG1.Items.Add(colName, Nothing, AddressOf DG1_tsmiChkChanged), ToolStripMenuItem)
            tsmiDG1.CheckOnClick = True
            tsmiDG1.Name = colName
            tsmiDG1.Checked = DG1.Columns(colName).Visible
        Next
        tsmiShowAll = CType(cmiDG1.Items.Add("Show All", Nothing, AddressOf dg1ContextMenuShowAll_Clicked), ToolStripMenuItem)
        tsmiShowAll.Name = "tsmiShowAll" 'used to handle the click event
    End Sub

    Private Sub DG1_tsmiChkChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tsmiDG1 As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' The column is found by the item's Text, which was set to the column name when the item
        ' was added.
        DG1.Columns(tsmiDG1.Text).Visible = tsmiDG1.Checked
        SaveHiddenColsMemoryStr(True)
    End Sub

    Private Sub dg1ContextMenuShowAll_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tsmiShowAll As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim tsmiDG1 As ToolStripMenuItem
        Dim dg1Col As DataGridViewColumn
        ' Every column not in DiagnosticColsLst is made visible and its menu item checked by name
        ' lookup, and the hidden-column list is then rewritten to memory.
        Select Case tsmiShowAll.Name
            Case "tsmiShowAll"
                For Each dg1Col In DG1.Columns
                    If DiagnosticColsLst.Contains(dg1Col.Name) Then Continue For
                    dg1Col.Visible = True
                    tsmiDG1 = CType(cmiDG1.Items(dg1Col.Name), ToolStripMenuItem)
                    tsmiDG1.Checked = True
                Next
                SaveHiddenColsMemoryStr(True)
        End Select
    End Sub

    'saves hidden columns to either settings or memory variable depending on SaveToMemory
    Private Sub SaveHiddenColsMemoryStr(Optional ByVal SaveToMemory As Boolean = False)
        ' The counter starts at 0, so the first entry is HiddenCol1. Unchecked items become
        ' entries. For example unchecked "Size" and "Date" give "<HiddenCols>",
        ' "HiddenCol1:=Size±", "HiddenCol2:=Date±", "</HiddenCols>", each part ending in a CR LF
        ' except the last.
        Dim hiddenColIndex As Int32
        Dim hiddenColsStr = "<HiddenCols>" & vbCrLf
        For Each tsmiDG1 As ToolStripMenuItem In cmiDG1.Items
            If tsmiDG1.Checked Then Continue For
            ' "Show All" is never checked, so without this name test it would be written as a
            ' hidden column.
            Select Case tsmiDG1.Name
                Case "tsmiShowAll"

                Case Else
                    hiddenColIndex += 1
                    hiddenColsStr &= "HiddenCol" & hiddenColIndex & ":=" & tsmiDG1.Text & "±" & vbCrLf
            End Select
        Next

        hiddenColsStr &= "</HiddenCols>"
        If SaveToMemory Then
            MyConst.hiddenColsStr = hiddenColsStr
        Else
            My.Settings.sHiddenCols = hiddenColsStr
        End If

    End Sub

    ''' <summary>
    ''' Only the tab page's direct child controls are switched. A State other than Enable or Disable
    ''' leaves them unchanged. Excluded controls are matched by reference, not by name.
    ''' </summary>
    Private Overloads Sub SetTabPageCtrlState(ByVal tPage As TabPage, ByVal ctrlState As State, _
    Optional ByVal ExcludeControlNames As Control() = Nothing)
        If IsNothing(ExcludeControlNames) Then
            For Each ctrl As Control In tPage.Controls
                Select Case ctrlState
                    Case State.Enable

                        ctrl.Enabled = True
                    Case State.Disable
                        ctrl.Enabled = False
                End Select
            Next

        Else
            Dim skipCtrls As New List(Of Control)
            skipCtrls.AddRange(ExcludeControlNames)
            For Each ctrl As Control In tPage.Controls
                If skipCtrls.Contains(ctrl) Then Continue For
                Select Case ctrlState
                    Case State.Enable
                        ctrl.Enabled = True
                    Case State.Disable
                        ctrl.Enabled = False
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same Enable or Disable choice to each given control. Any other State does
    ''' nothing.
    ''' </summary>
    Private Overloads Sub SetEachCtrlState(ByVal ctrls As Control(), ByVal ctrlState As State)

        For Each ctrl In ctrls
            If ctrlState = State.Enable Then
                ctrl.Enabled = True
            ElseIf ctrlState = State.Disable Then

                ctrl.Enabled = False
            End If
        Next
    End Sub

    Private Sub cmbStandard_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStandard.SelectionChangeCommitted
        ' Only the four NTSC/PAL frame presets react to a standard change. The resolution list is
        ' refilled for the chosen standard and the frame rate text set to 29.97 or 25.0.
        Select Case ActivePresetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full

                Dim myCBX As ComboBox = CType(sender, ComboBox)
                Dim selectResIndex As Integer = Me.cmbResolution.SelectedIndex

                cmbResolution.Items.Clear()
                If myCBX.Text = "NTSC" Then
                    cmbResolution.Items.AddRange(NTSC_Resolutions)
                    txtFrameRate.Text = "29.97"
                    ' The preset is remapped from the preset combo's position: positions 2 and 3
                    ' map to the NTSC wide and full presets, positions 0 and 1 to the PAL ones.
                    Select Case cmbPresets.SelectedIndex
                        Case 2
                            ActivePresetIndex = frameJobType.A_NTSC_Wide

                        Case 3
                            ActivePresetIndex = frameJobType.B_NTSC_Full
                    End Select
                ElseIf myCBX.Text = "PAL" Then
                    cmbResolution.Items.AddRange(PAL_Resolutions)
                    txtFrameRate.Text = "25.0"
                    Select Case cmbPresets.SelectedIndex
                        Case 0
                            ActivePresetIndex = frameJobType.C_PAL_Wide
                        Case 1
                            ActivePresetIndex = frameJobType.D_PAL_Full
                    End Select
                End If

                ' Reselects the position held before the list was refilled, so the same resolution
                ' slot carries across standards.
                cmbResolution.SelectedIndex = selectResIndex
        End Select
    End Sub

    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        Dim presetIndex As frameJobType
        Dim currResSelected As String = cmbResolution.SelectedItem.ToString
        Dim x As String = ""
        Dim y As String = ""

        ' For any entry except "Custom Resolution", getInfoS is given the text with a "±" added at
        ' one end and "±" and "x" as delimiters, once for the part before "x" and once for the
        ' part after it. Resolution changes only when both parts are numeric, so for example "720
        ' x 480" sets 720 by 480 and non-numeric entries leave it as it was.
        If cmbResolution.Text <> "Custom Resolution" Then
            x = getInfoS("±" & cmbResolution.Text, "±", "x").Trim
            y = getInfoS(cmbResolution.Text & "±", "x", "±").Trim
        End If

        presetIndex = ActivePresetIndex
        If (IsNumeric(x) AndAlso IsNumeric(y)) Then Resolution = New Drawing.Size(x, y)

        Select Case presetIndex
            Case frameJobType.A_NTSC_Wide, frameJobType.B_NTSC_Full, frameJobType.C_PAL_Wide, frameJobType.D_PAL_Full
                ' The 352-wide entries lock the aspect ratio at 4:3 and disable its combo.
                ' Keep-DAR is unavailable while "Custom Resolution" is chosen.
                Select Case cmbResolution.Text
                    Case "352 x 480", "352 x 240", "352 x 576", "352 x 288"
                        cmbAspectRatio.SelectedItem = "4:3"
                        cmbAspectRatio.Enabled = False
                    Case Else
                        cmbAspectRatio.Enabled = True
                End Select
                If currResSelected = "Custom Resolution" Then
                    chkKeepDAR.Enabled = False
                Else
                    chkKeepDAR.Enabled = True
                End If

        End Select


        ' The Q and R job types leave the custom-resolution state alone. Every other preset
        ' enables it for "No Change" or "Custom Resolution" and disables it otherwise.
        Select Case presetIndex
            Case frameJobType.Q_Demutiplex, frameJobType.R_AdScan

            Case Else
                Select Case currResSelected
                    Case "No Change", "Custom Resolution"
                        CustResEnabled = True
                    Case Else
                        CustResEnabled = False
                End Select
        End Select

        txtSequenceUpdate()
    End Sub


    Private Sub cropCloneTop_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim MyUpDn As NumericUpDown = CType(sender, NumericUpDown)
        ' On a left click, selects from the start of the box using the length of the control's
        ' ToString as the span.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MyUpDn.Select(0, MyUpDn.ToString.Length)
        End If
    End Sub

    Private Sub ShowGuiDvdauthor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GUIForDvdauthorToolStripMenuItem.Click
        Dim gui As New frmDvdAuthor()
        gui.StartPosition = FormStartPosition.CenterParent
        gui.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Wires the OK button, the list's selection and check handlers and a Load handler onto a new
    ''' frmFiles before showing it modally. frm_load fills the list and btnOk_Clicked saves the
    ''' check states.
    ''' </summary>
    Private Sub ShowFiletypes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFileTypes.Click
        Dim f As New frmFiles()
        Dim cmdOK As Button = CType(f.Controls("cmdOK"), Button)
        Dim chkLstBx As CheckedListBox = f.chkLstBx
        AddHandler cmdOK.Click, AddressOf btnOk_Clicked
        AddHandler chkLstBx.SelectedIndexChanged, AddressOf chkLstBx_SelectedIndexChanged
        AddHandler chkLstBx.ItemCheck, AddressOf chkLstBx_ItemChecked

        AddHandler f.Load, AddressOf frm_load
        With f
            .StartPosition = FormStartPosition.Manual
            Dim Rects() As Rectangle = New Rectangle() {.Bounds, grpSetting.Bounds}
            ' GetCenter and GetMiddle work from the dialog's bounds and grpSetting's bounds. The
            ' resulting point is in form client coordinates and is converted to screen coordinates
            ' for the manual start position.
            .Location = Me.PointToScreen(New Point(GetCenter(Rects), GetMiddle(Rects)))

            .ShowIcon = True
            .ShowInTaskbar = False
            .ShowDialog(Me)
        End With

    End Sub

    Private Sub frm_load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim theForm As Form = CType(sender, Form)
        Dim chkLstBx As CheckedListBox = CType(theForm.Controls("chkLstBx"), CheckedListBox)
        Dim index As Integer
        ' postDeleteFiles, postDeleteFilesChecked and postDeleteFilesDesc are read by the same
        ' index, so the three lists must stay the same length and order.
        For index = 0 To postDeleteFiles.Count - 1
            chkLstBx.Items.Add(postDeleteFiles.Item(index), postDeleteFilesChecked.Item(index))
        Next

    End Sub
    Private Sub btnOk_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim btnOK As Button = CType(sender, Button)
        Dim theForm As Form = CType(btnOK.Parent, Form)
        SaveFileChecked()
        theForm.Close()
    End Sub

    Private Sub chkLstBx_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim chklstbx As CheckedListBox = CType(sender, CheckedListBox)
        ' SelectedIndex is -1 when nothing is selected, and indexing the description list with it
        ' would fail.
        If chklstbx.SelectedIndex < 0 Then Exit Sub
        Dim theForm As Form = CType(chklstbx.Parent, Form)
        Dim lbl As Label = CType(theForm.Controls("lblFileDesc"), Label)
        lbl.Text = postDeleteFilesDesc.Item(chklstbx.SelectedIndex)
    End Sub
    Private Sub chkLstBx_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckEventArgs)
        ' Writes the new check state back into the shared list at the item's index, so
        ' SaveFileChecked sees the user's changes when OK is clicked.
        postDeleteFilesChecked.Item(e.Index) = e.NewValue
    End Sub

    Private Sub lblDuration_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDuration.Move
        If (Me.lblDuration.Text.Length <= 0) Then Exit Sub
        ' Right-aligns lblTimeLeft with lblDuration. For example left 100 and width 80, with
        ' lblTimeLeft 30 wide, give lblTimeLeft.Left = 150.
        lblTimeLeft.Left = lblDuration.Left + (lblDuration.Width - lblTimeLeft.Width)
    End Sub


    Private Sub MainFrm_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Me.Panel1.BackColor = Me.BackColor
    End Sub

    Private Sub textBoxes_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFrameRate.KeyPress, txtCustWidth.KeyPress, txtCustHeight.KeyPress, txtClipDuration.KeyPress, txtAsync.KeyPress
        Const isCancelled As Boolean = True
        Const notCancelled As Boolean = False
        'Sub processes keystrokes of textboxes, denying input of Non-numric values
        If sender.Equals(Me.txtFrameRate) Then
            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = notCancelled
                Case "."
                    ' A second point is refused only while the text already holds one and at most
                    ' one character is selected. Selecting more text lets a replacing point
                    ' through.
                    If txtFrameRate.Text.Contains(".") And txtFrameRate.SelectionLength <= 1 Then
                        e.Handled = isCancelled
                        Beep()
                    End If
                Case Else

                    ' Setting e.Handled to True drops the keystroke. Backspace is always allowed.
                    If Not Char.IsNumber(e.KeyChar) Then
                        'not a number, not a backspace, and not a point so cancel this event
                        e.Handled = isCancelled
                        Beep()
                    End If
            End Select
        ElseIf sender.Equals(Me.txtClipDuration) Then
            'the clip duration box accepts any input
        Else
            Select Case e.KeyChar
                Case ControlChars.Back
                    e.Handled = notCancelled
                Case Else
                    ' Width, height and async boxes accept only digits and backspace, with no
                    ' decimal point.
                    If Not Char.IsNumber(e.KeyChar) Then
                        'not a number and not a backspace so cancel this event
                        e.Handled = isCancelled
                        Beep()
                    End If
            End Select
        End If
    End Sub

    Private Sub txtFrameRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrameRate.Validated
        EP1.Clear()
    End Sub

    Private Sub txtFrameRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFrameRate.Validating
        Dim myTxtBox As TextBox = CType(sender, TextBox)
        ' Rejects text that is not numeric or is below 1. For example "0.5" and "abc" are rejected
        ' and "25.0" passes. On rejection focus stays in the box, the computer beeps and EP1 shows
        ' an error, which txtFrameRate_Validated clears once input passes.
        If IsNumeric(myTxtBox.Text) = False Then
        ElseIf CDbl(myTxtBox.Text) < 1 Then

        Else
            Exit Sub
        End If

        e.Cancel = True
        Beep()
        EP1.SetError(myTxtBox, "Incorrect Value")
    End Sub

    Private Sub chkDuration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDuration.CheckedChanged
        txtClipDuration.Enabled = chkDuration.Checked
    End Sub


#Region "Crop Pad Functions"

    ''' <summary>
    ''' An omitted Double defaults to 0 here. With AutoCalcFrameSize False the result is the crop
    ''' flags, then "-s" with the size from Me(True) and a space, then the pad flags. For example
    ''' top crop 8 and no pad give "-croptop 8 -s " plus that size and a space.
    ''' </summary>
    Private Function getCropPadResize(Optional ByVal AutoCalcFrameSize As Boolean = False, Optional ByVal fDAR As Double = Nothing, _
    Optional ByVal sDAR As Double = Nothing, Optional ByVal TypeOfJob As frameJobType = frameJobType.S_None) As String
        If AutoCalcFrameSize = True Then
            Return getNewFrameSize(fDAR, sDAR, TypeOfJob)
        Else
            Dim rtrn As String = ""
            Dim newFrameSize As String = "-s " + Me(True)
            rtrn = ""
            rtrn += CropString()
            rtrn += newFrameSize + Space(1)
            rtrn += PadString()
            Return rtrn
        End If
    End Function

    Function getNewFrameSize(ByVal OutputDAR As Double, ByVal SourceDAR As Double, Optional ByVal TypeOfJob As frameJobType = frameJobType.S_None) As String

        Dim BackUpSize As String = " -padtop 0 -padbottom 0"
        Try
            ' A DAR passed as Nothing is 0 and is replaced by the current resolution's
            ' width/height ratio.
            If OutputDAR = Nothing Then OutputDAR = Me.Resolution.Width / Me.Resolution.Height
            Dim niFrmWidth As Integer = Me.Resolution.Width
            Dim niFrmHeight As Integer
            Dim difference As Double
            Dim NearestHeight As Integer
            ' For GIF jobs the height comes straight from the width and the source DAR. difference
            ' and niFrmHeight are left at 0, so the Select normally returns only the size string.
            If TypeOfJob = frameJobType.N_GIF Then
                'no padding or cropping for gif images
                NearestHeight = CInt(niFrmWidth / SourceDAR)
                If IsOddNumber(NearestHeight) = True Then NearestHeight -= 1
            Else
                niFrmHeight = Me.Resolution.Height
                ' Scales the target height by the output DAR, then fits the width to the source
                ' DAR. For example 720x480 with output DAR 1.5 and source DAR 2.0 gives
                ' 480*1.5/720 = 1.0, then 1.0*720/2.0 = 360, a difference of 120 and 60 per edge.
                Dim proportionalHeight As Double = niFrmHeight * OutputDAR / niFrmWidth
                NearestHeight = CInt(proportionalHeight * niFrmWidth / SourceDAR)
                difference = niFrmHeight - NearestHeight
            End If
            Dim differenceDivide2 As Double = difference / 2
            ' While the per-edge amount is reported odd, the height drops by one, which moves the
            ' difference by 1 and the per-edge amount by 0.5.
            Do While IsOddNumber(differenceDivide2)
                NearestHeight -= 1
                difference = niFrmHeight - NearestHeight
                differenceDivide2 = difference / 2
            Loop
            Dim sizeString As String = String.Format("-s {0}x{1}", niFrmWidth, NearestHeight)

            Dim croptop As String = ""
            Dim cropbtm As String = ""
            Dim strConcat As String = ""

            ' A negative per-edge amount means the fitted height exceeds the frame, so the flags
            ' become crops. A positive one means padding. Zero returns just the size.
            Select Case differenceDivide2
                Case Is < 0
                    croptop = "-croptop"
                    cropbtm = "-cropbottom"
                Case Is > 0
                    croptop = "-padtop"
                    cropbtm = "-padbottom"
                Case 0
                    Return sizeString
            End Select
            ' The format repeats the per-edge amount for top and bottom. The example above gives
            ' "-s 720x360 -padtop 60 -padbottom 60".
            strConcat = "{0} {2} {1} {3} {1}"
            strConcat = String.Format(strConcat, sizeString, Math.Abs(CInt(differenceDivide2)), croptop, cropbtm)
            Return strConcat
        Catch ex As Exception
            ' Any failure is logged and a zero top/bottom pad string is returned instead of a
            ' size.
            ErrorLogger(ex, "")
            Return BackUpSize
        End Try
    End Function

#End Region

    Private Sub chkCrop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCrop.CheckedChanged, chkPad.CheckedChanged
        Dim myChk As CheckBox = CType(sender, CheckBox)
        ' Each checkbox enables its own group, which in turn decides whether CropString and
        ' PadString see those controls as enabled.
        Select Case myChk.Name
            Case chkCrop.Name
                grpCrop.Enabled = myChk.Checked
            Case chkPad.Name
                grpPad.Enabled = myChk.Checked
        End Select
        txtSequenceUpdate()
    End Sub

    Private Sub txtSequenceUpdate()
        ' Calls getCropPadResize with its defaults, so the manual crop/size/pad path is always
        ' used here.
        txtSequence.Text = getCropPadResize()
    End Sub

    ''' <summary>
    ''' Copies every item of currBox except its current selection into nextBox. For example A, B, C
    ''' with B selected gives A, C. nextBox is enabled when currBox has two or more items and is
    ''' never disabled here. currBox must have a selection.
    ''' </summary>
    Private Sub ClearAdd(ByVal currBox As ComboBox, ByVal nextBox As ComboBox)
        nextBox.Items.Clear()
        Dim listItem
        For Each listItem In currBox.Items
            If currBox.SelectedItem.Equals(listItem) Then Continue For
            nextBox.Items.Add(listItem)
        Next
        If currBox.Items.Count >= 2 Then
            nextBox.Enabled = True
        End If

    End Sub

    Private Sub txtCustWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustWidth.TextChanged, txtCustHeight.TextChanged
        ' Custom width and height only refresh the sequence while "Custom Resolution" or the first
        ' resolution entry is chosen.
        If cmbResolution.Text = "Custom Resolution" Or cmbResolution.SelectedIndex = 0 Then
            txtSequenceUpdate()
        End If
    End Sub

    Private Sub hlCrop_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles hlCrop.LinkClicked, hlPad.LinkClicked
        Dim hlbl As LinkLabel = CType(sender, LinkLabel)
        ' Switches to the tab holding the crop and pad settings and checks the matching box. Its
        ' CheckedChanged handler then enables the group, if the box was not already checked.
        tabCtrlSettings.SelectTab(tpaVideoB)
        Select Case hlbl.Name
            Case hlCrop.Name
                chkCrop.Checked = True
            Case hlPad.Name
                chkPad.Checked = True
        End Select
    End Sub

    Private Sub chkKeepDAR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepDAR.CheckedChanged
        Const bTrue As Boolean = True
        Dim bChecked As Boolean = chkKeepDAR.Checked
        ' Checking Keep DAR disables everything on tpaVideoB. Unchecking enables all of it except
        ' btnShowCropPad.
        Select Case bChecked
            Case False
                Dim ctrlsToSkip As Control() = New Control() {btnShowCropPad}
                SetTabPageCtrlState(tpaVideoB, State.Enable, ctrlsToSkip)
            Case bTrue
                SetTabPageCtrlState(tpaVideoB, State.Disable)

        End Select
        ' The blanket enable or disable above ignores the crop and pad checkboxes, so the group
        ' states are re-applied from them afterwards.
        updateCropPadGrps()
    End Sub
    Private Sub updateCropPadGrps()
        ' Passes Nothing for the event args, which chkCrop_CheckedChanged does not read.
        chkCrop_CheckedChanged(Me.chkCrop, Nothing)
        chkCrop_CheckedChanged(Me.chkPad, Nothing)
    End Sub

    Private Sub SetFileAssocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetFileAssocationTsmi.Click, DeleteFileAssocationTsmi.Click
        Dim myTSMI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim myDialogResult As DialogResult
        Dim strMsg As String = My.Resources.Resources.faMsg
        Dim strCaption As String = myTSMI.Text & " File Association"
        ' Both menu items share this handler. The caption uses the item's text and a No answer
        ' ends without change.
        myDialogResult = MessageBox.Show(strMsg, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If myDialogResult = DialogResult.No Then
            Return

        End If
        Dim myAssoc As FileAssocation
        Select Case myTSMI.Name
            Case SetFileAssocationTsmi.Name
                ' The executable path is rebuilt from the application directory and assembly name.
                ' No member is called on the FileAssocation instance in either branch, and the
                ' reference is released right after construction.
                Dim exePath As String = Path.Combine(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName + ".exe")
                myAssoc = New FileAssocation(".kdp", "Kiss Project File", exePath, WrtProjIcon2Disk(), False)
                myAssoc = Nothing
            Case DeleteFileAssocationTsmi.Name
                ' Removal passes empty description, path and icon values with True as the last
                ' argument.
                myAssoc = New FileAssocation(".kdp", "", "", "", True)
                myAssoc = Nothing


        End Select
    End Sub


End Class
