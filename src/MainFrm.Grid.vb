' Manages the job list grid DG1 on the main form: moving, deleting and numbering rows, showing
' context menus and a status label, and editing a cell through an EditWindow dialog built at run
' time. Row moves and deletions set DG1.Tag to "CancelEvent", so DG1_RowsRemoved skips renumbering
' while rows are being moved. The same marker on a cell's Tag makes that cell not editable.
' Double-clicking a cell leads to DG1_EditItems, which picks an editor by column name through
' showWindow, GetNewValue or OpenCropPadWindow. The shared combo box cmbItem1 is lent to each
' dialog and taken back before the dialog is disposed, and the grid event handlers are attached
' and detached as a set.
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Management


Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ' ----------- Custom Events Region -----------------
#Region " DG1 User Events "

    ''' <summary>
    ''' Swaps the one selected row with its upper or lower neighbour. The row objects move, but
    ''' their column 0 number cells are swapped back, so the numbering stays in sequence.
    ''' </summary>
    Private Sub DG1_MoveUpDn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click, cmdMoveDn.Click

        ' Works only with exactly one selected row and at least two rows in the grid.
        If DG1.SelectedRows.Count >= 2 Then Exit Sub
        If DG1.SelectedRows.Count <= 0 Then Exit Sub
        If DG1.Rows.Count <= 1 Then Exit Sub

        ' Moving the first row up or the last row down asks for a row index outside the
        ' collection, which throws ArgumentOutOfRangeException. The empty Catch turns that into
        ' doing nothing, and it happens before the Tag marker is set.
        Try
            If sender Is cmdMoveUp Then
                Dim TheSelectedRow = DG1.SelectedRows(0)
                Dim TheRowAboveIt = DG1.Rows(TheSelectedRow.Index - 1)
                ' The numbers are read before the move so they can be written back crosswise
                ' afterwards. Example: if the selected row is numbered "4" and the row above is
                ' "3", the selected row ends up with "3".
                Dim selectedNumber As String = CType(TheSelectedRow.Cells(0).Value, String)
                Dim neighbourNumber As String = CType(TheRowAboveIt.Cells(0).Value, String)

                ' The marker makes DG1_RowsRemoved return early, so the Remove below does not
                ' trigger a full renumbering.
                DG1.Tag = "CancelEvent"
                DG1.Rows.Remove(TheRowAboveIt)
                ' Once the upper row is removed, the selected row's Index drops by one, so Index +
                ' 1 puts the removed row directly below it. Example: selected row at 3 and the row
                ' above at 2; after removal the selected row is at 2 and the other row goes back
                ' in at 3.
                DG1.Rows.Insert(TheSelectedRow.Index + 1, TheRowAboveIt)
                DG1.Tag = Nothing

                TheRowAboveIt.Cells(0).Value = selectedNumber
                TheSelectedRow.Cells(0).Value = neighbourNumber
                ' Scrolls so the moved row is the first one displayed.
                DG1.FirstDisplayedCell = TheSelectedRow.Cells(0)

            ElseIf sender Is cmdMoveDn Then
                Dim TheSelectedRow = DG1.SelectedRows(0)
                Dim TheRowBelowIt = DG1.Rows(TheSelectedRow.Index + 1)
                Dim selectedNumber As String = CType(TheSelectedRow.Cells(0).Value, String)
                Dim neighbourNumber As String = CType(TheRowBelowIt.Cells(0).Value, String)

                DG1.Tag = "CancelEvent"
                ' Here the selected row itself is removed, which lowers the lower row's Index by
                ' one, so inserting at its Index + 1 puts the selected row just below it. Example:
                ' selected row at 3 and the row below at 4; the row below moves to 3 and the
                ' selected row is inserted at 4.
                DG1.Rows.Remove(TheSelectedRow)
                DG1.Rows.Insert(TheRowBelowIt.Index + 1, TheSelectedRow)
                DG1.Tag = Nothing


                DG1.CurrentCell = TheSelectedRow.Cells(0) ' this line may be of no use
                TheRowBelowIt.Cells(0).Value = selectedNumber
                TheSelectedRow.Cells(0).Value = neighbourNumber
                DG1.FirstDisplayedCell = TheSelectedRow.Cells(0)

            End If
        Catch ex As ArgumentOutOfRangeException

        End Try
    End Sub


    ''' <summary>
    ''' Header double-clicks arrive with row index -1 and are dropped inside DG1_EditItems.
    ''' </summary>
    Private Sub DG1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        DG1_EditItems(e.RowIndex, e.ColumnIndex)
    End Sub


    Private Sub DG1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' The list cannot be changed while runJobsBGW is busy.
        If runJobsBGW.IsBusy Then
            MessageBox.Show(InProcessErrMsg, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then

            ' Each removal is kept from renumbering. DG1_RowsRemoved is then called once by hand,
            ' with Nothing for its event arguments, so renumbering runs a single time for the
            ' whole deletion.
            DG1.Tag = "CancelEvent"

            For Each row As DataGridViewRow In DG1.SelectedRows
                DG1.Rows.Remove(row)
            Next
            DG1.Tag = Nothing

            DG1_RowsRemoved(sender, Nothing)

        End If

    End Sub


    ''' <summary>
    ''' Renumbers the rows after any removal not marked through DG1.Tag, and disables the save-job
    ''' button once the grid is empty. Nothing here enables the button again.
    ''' </summary>
    Private Sub DG1_RowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs)

        If DG1.Tag Is "CancelEvent" Then Exit Sub

        Call renumberRows(DG1)

        If DG1.RowCount <= 0 Then
            tsBtnSaveJob.Enabled = False
        End If

    End Sub
    ' make odd numbered rows less white for a distinctive style
    Private Sub DataGridRowFormater(ByVal RowIndex As Integer)

        ' Rows for which IsOddNumber is true get a light grey of RGB 240,240,240; the other rows
        ' keep their default colour.
        If IsOddNumber(RowIndex) Then
            DG1.Rows(RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(240, 240, 240)
        End If
    End Sub


    Private Sub DG1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Only buttons other than the left one open a menu; left clicks keep the grid's normal
        ' selection behaviour.
        If e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub
        If DG1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.None Then Exit Sub

        If DG1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader Then

            cmiDG1.Show(DG1, e.X, e.Y) ' show menu strip

        ElseIf DG1.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.Cell Then

            ' The hit test is kept in the form field dgTestInfo, so it outlives this handler.
            dgTestInfo = DG1.HitTest(e.X, e.Y)

            DG1.Tag = "CancelEvent"
            Dim CellClicked = DG1.Rows(dgTestInfo.RowIndex).Cells(dgTestInfo.ColumnIndex)

            ' Cells marked "CancelEvent" are the ones DG1_EditItems refuses to edit, so the Edit
            ' item is greyed out for them.
            If CellClicked.Tag Is "CancelEvent" Then
                dgcMI_Edit.Enabled = False
            Else
                dgcMI_Edit.Enabled = True
            End If

            Try
                ' With one row or none selected, the clicked cell becomes current so the menu acts
                ' on it. A multi-row selection is left as it is.
                If DG1.SelectedRows.Count < 2 Then

                    DG1.Focus()
                    DG1.CurrentCell = CellClicked
                End If
                dgcMenu.Show(DG1, e.X, e.Y) 'show context menu

            Catch ex As ArgumentOutOfRangeException
                Exit Sub
            End Try

            DG1.Tag = Nothing
        End If


    End Sub


    Private Sub DG1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' update label on the tool strip while selected rows change 
        If DG1.SelectedRows.Count >= 1 Then

            ' Only the first selected row feeds the label. The JobType cell holds an index into
            ' cmbPresets.Items, and the label shows the bare file name followed by that preset's
            ' text in angle brackets.
            Dim RowIdx As Integer = DG1.SelectedRows(0).Index
            Dim Filename As String = DG1.Item("Filename", RowIdx).Value.ToString
            Dim JobType As String = cmbPresets.Items.Item(CInt(DG1.Item("JobType", RowIdx).Value)).ToString
            Dim ClipRange As String = DG1.Item("Clip", RowIdx).Value.ToString
            Filename = Path.GetFileName(Filename)

            lblSelectedFile0.Text = String.Format("{0}  < {1} >", Filename, JobType)


        End If

    End Sub

#End Region


#Region " DG1 Related Methods "


    ''' <summary>
    ''' Edits one cell in place: the column name picks the editor, and some columns toggle without
    ''' showing a dialog. The dialog is removed from the shared combo box and disposed at the end.
    ''' </summary>
    Private Sub DG1_EditItems(ByVal rowIndex As Integer, ByVal colIndex As Integer)
        ' ------------ a method that handles editing of an item in the DG1 object --------
        ' ------------------------------------------------------------------------------
        If rowIndex <= -1 Then Exit Sub

        ' The clicked cell is kept in the form field dgCellClicked, so it stays reachable outside
        ' this method.
        dgCellClicked = DG1.Item(colIndex, rowIndex)
        ' The JobType cell is converted to a Byte and then to frameJobType; below it decides
        ' whether the AR column has an editor.
        Dim JobType As frameJobType = CByte(DG1.Rows(rowIndex).Cells("JobType").Value)

        If dgCellClicked.Tag Is "CancelEvent" Then Exit Sub

        Dim cValue As String = dgCellClicked.Value.ToString

        Dim editWin As Form = New EditWindow()
        Dim EW_OK_btn As Button = editWin.Controls("cmdOk")

        ' The OK button is looked up by name in the new window and wired to
        ' EditWindow_CmdOk_Clicked.
        AddHandler EW_OK_btn.Click, AddressOf EditWindow_CmdOk_Clicked

        With editWin
            ' Puts the window's top-left corner at the cell's bottom-left in screen coordinates,
            ' so the window opens just under the cell.
            .Location = DG1.PointToScreen(New Point(DG1.GetCellDisplayRectangle(colIndex, rowIndex, True).Left, DG1.GetCellDisplayRectangle(colIndex, rowIndex, True).Bottom))
            .Text = "Edit " & DG1.Columns(colIndex).Name
            cmbItem1.DropDownStyle = ComboBoxStyle.DropDownList


            Select Case DG1.Columns(colIndex).Name
                Case "Filename"
                    showWindow(editWin, cValue, , , True)

                Case "Resolution"

                    Dim cropPadCell As DataGridViewCell = DG1.Item("CropPadSize", rowIndex)
                    Dim newResolutionArray() As String = GetNewValue(editWin, cValue, True)
                    ' A window closed without OK leaves the cell and its size as they were.
                    If editWin.DialogResult = DialogResult.OK Then
                        dgCellClicked.Value = String.Format("{0} x {1}", newResolutionArray(0), newResolutionArray(1))
                        ' Example: for a new size of 640 by 480, a CropPadSize value holding "-s
                        ' 720x576" becomes "-s 640x480"; without such an option the text stays
                        ' unchanged.
                        cropPadCell.Value = Regex.Replace(cropPadCell.Value.ToString, "-s\s\d*x\d*\b", String.Format("-s {0}x{1}", newResolutionArray(0), newResolutionArray(1)))
                    End If

                Case "BR(v)"
                    showWindow(editWin, cValue, cmbVideoBitrate.Items)

                Case "Hi-Q", "2-Pass"
                    ' Flips the cell's Boolean text directly, without a window.
                    dgCellClicked.Value = (Not CBool(cValue)).ToString

                Case "AR"
                    ' Only frameJobType.E_MPEG2 rows get an aspect ratio editor; for other job
                    ' types the double-click does nothing.
                    Select Case JobType
                        Case frameJobType.E_MPEG2
                            showWindow(editWin, cValue, cmbAspectRatio.Items)
                    End Select

                Case "FPS"
                    Dim newFps As String = GetNewValue(editWin, cValue)(0)
                    If editWin.DialogResult = DialogResult.OK Then dgCellClicked.Value = newFps

                Case "KHz"
                    showWindow(editWin, cValue, cmbSamplingFreq.Items)

                Case "DIL"
                    ' Swaps cmbItem2 out for the shared cmbItem1, which is narrowed to 70 pixels,
                    ' centred and given three fixed choices, with the cell's current text
                    ' preselected.
                    editWin.Controls.Remove(cmbItem2)
                    editWin.Controls.Add(cmbItem1)

                    cmbItem1.Width = 70
                    cmbItem1.Location = New Point((editWin.Width / 2) - (cmbItem1.Width / 2), 10)
                    cmbItem1.Items.Clear()
                    cmbItem1.Items.AddRange(New String() {"Off", "On TFF", "On BFF"})
                    cmbItem1.Text = CStr(dgCellClicked.Value)

                    editWin.ShowDialog(DG1)

                Case "Codec"
                    showWindow(editWin, cValue, cmbAudioCodec.Items)
                Case "BR(a)"
                    showWindow(editWin, cValue, cmbAudioBitrate.Items)
                Case "CHs"
                    showWindow(editWin, cValue, cmbCHs.Items)
                Case "GOP"
                    showWindow(editWin, cValue, cmbGOP_Size.Items)


                Case " - | +"
                    Dim ThisRow As DataGridViewRow = DG1.Rows(rowIndex)
                    ' The crop/pad window opens one row height above the edit window position,
                    ' which lines it up with the clicked row instead of sitting under it.
                    OpenCropPadWindow(ThisRow.Cells("CropPadSize").Value.ToString, cValue, Point.Subtract(.Location, New Size(0, ThisRow.Height)))

                Case "- Ad(s)", "Encode", "Demux"
                    ' After the toggle, the row's three flags are combined. If BinaryToByte gives
                    ' 0 or less, the clicked cell is set back to True, so the last flag that is on
                    ' cannot be switched off. Example: with only Encode on, clicking Encode leaves
                    ' it on.
                    dgCellClicked.Value = (Not CBool(cValue)).ToString
                    Dim cEncode As DataGridViewCell = DG1.Item("Encode", rowIndex)
                    Dim cAds As DataGridViewCell = DG1.Item("- Ad(s)", rowIndex)
                    Dim cDemux As DataGridViewCell = DG1.Item("Demux", rowIndex)
                    Dim cellsValue As Byte = BinaryToByte(CBool(cDemux.Value), CBool(cAds.Value), CBool(cEncode.Value))

                    If cellsValue <= 0 Then dgCellClicked.Value = True

            End Select
        End With
        ' The shared cmbItem1 is taken out first, so that disposing the window leaves it usable.
        editWin.Controls.Remove(cmbItem1)
        editWin.Dispose()

    End Sub


    ''' <summary>
    ''' Detaches the six handlers that DG1_AddHandlers attaches. Calling DG1_AddHandlers twice with
    ''' no removal in between would attach each handler twice, and each would then run twice per
    ''' event.
    ''' </summary>
    Private Sub DG1_RemoveHandlers()

        RemoveHandler DG1.CellDoubleClick, AddressOf DG1_CellDoubleClick
        RemoveHandler DG1.KeyDown, AddressOf DG1_KeyDown
        RemoveHandler DG1.MouseDown, AddressOf DG1_MouseDown
        RemoveHandler DG1.RowsAdded, AddressOf DG1_RowAdded
        RemoveHandler DG1.RowsRemoved, AddressOf DG1_RowsRemoved
        RemoveHandler DG1.SelectionChanged, AddressOf DG1_SelectionChanged

    End Sub


    Private Sub DG1_AddHandlers()

        AddHandler DG1.CellDoubleClick, AddressOf DG1_CellDoubleClick
        AddHandler DG1.KeyDown, AddressOf DG1_KeyDown
        AddHandler DG1.MouseDown, AddressOf DG1_MouseDown
        AddHandler DG1.RowsAdded, AddressOf DG1_RowAdded
        AddHandler DG1.RowsRemoved, AddressOf DG1_RowsRemoved
        AddHandler DG1.SelectionChanged, AddressOf DG1_SelectionChanged

    End Sub


    ''' <summary>
    ''' Loads the crop and pad controls from the row's option text, and shows the window only if at
    ''' least one of the two is on. OnOffState is the " - | +" cell text, where "On |" marks crop as
    ''' on and "| On" marks pad as on.
    ''' </summary>
    Private Sub OpenCropPadWindow(ByVal CellValue As String, ByVal OnOffState As String, ByVal winLocation As Point)
        ' -----------------------------------------------------------------
        ' --------------------- changing a cell text value which 
        ' --------------------- updates checkboxes and numericupdown states
        ' --------------------- based on their values as they are parsed from 'CellValue'.

        Dim doneOnce As Boolean = False

        If OnOffState.Contains("On |") Then ' - if crop is ON

            ' Sync is switched off so the four sides can keep different values.
            chkSyncCrop.Checked = False
            chkCrop.Checked = True
            Dim cropOptions() As String = New String() {"-cropleft", "-cropright", "-croptop", "-cropbottom"}
            Dim cropUpDowns() As NumericUpDown = New NumericUpDown() {upDnCropLeft, upDnCropRight, upDnCropTop, upDnCropBtm}

            For w = 0 To 3
                ' A trailing "-" is appended so the last option in the text still has a closing
                ' delimiter for getInfo.
                cropUpDowns(w).Value = ReplaceWithZero(getInfo(CellValue & "-", cropOptions(w), "-"))

            Next w
            doneOnce = True

        Else
            chkCrop.Checked = False
        End If

        If OnOffState.Contains("| On") Then ' + if pad is on 

            chkSyncPad.Checked = False
            chkPad.Checked = True
            Dim padOptions() As String = New String() {"-padleft", "-padright", "-padtop", "-padbottom"}
            Dim padUpDowns() As NumericUpDown = New NumericUpDown() {UpDnPadLeft, upDnPadRight, UpDnPadTop, upDnPadBtm}


            For w = 0 To 3
                padUpDowns(w).Value = ReplaceWithZero(getInfo(CellValue & "-", padOptions(w), "-"))
            Next w
            doneOnce = True
        Else
            chkPad.Checked = False
        End If

        ' With both crop and pad off, only the check boxes are cleared and no window opens.
        If doneOnce Then Call ShowCropPadWindow(winLocation)
    End Sub


    ''' <summary>
    ''' Builds text boxes in the edit window, shows it modally and returns the texts as typed. It
    ''' returns width and height when CustResType is True, and one frame-rate value otherwise.
    ''' </summary>
    Private Function GetNewValue(ByVal frm As Form, ByVal cValue As String, Optional ByVal CustResType As Boolean = False) As String()

        Dim widthBox As TextBox = New TextBox()
        Dim heightBox As TextBox = New TextBox()
        Dim lbl As New Label
        Dim cntrls() As Control = New Control() {widthBox, heightBox, lbl}

        If CustResType Then
            ' ----- used for reszie width and height. -------

            With widthBox
                .Name = "widthBox"
                .Size = New Size(frm.Width / 3, 40)
                .Location = New Point(10, 10)
                ' Putting "±" in front gives getInfo a start marker, so the width is the part
                ' before "x". The height uses an appended "±" as its end marker, so it is the part
                ' after "x".
                .Text = getInfo("±" & cValue, "±", "x")
                AddHandler .KeyPress, AddressOf textBoxes_KeyPress
                AddHandler .Validating, AddressOf txtCustWidth_Validating
            End With


            With lbl
                .Location = New Point(widthBox.Right, widthBox.Top)
                .Name = "label1"
                .Size = New Size(frm.Width / 10, 40)
                .Text = " x "
            End With

            With heightBox
                .Name = "heightBox"
                .Size = New Size(frm.Width / 3, 40)
                .Location = New Point(lbl.Right, widthBox.Top)
                .Text = getInfo(cValue & "±", "x", "±")
                AddHandler .KeyPress, AddressOf textBoxes_KeyPress
                AddHandler .Validating, AddressOf txtCustWidth_Validating
            End With

            frm.Controls.AddRange(cntrls)
            frm.ShowDialog(DG1)

            ' The handlers are detached once the modal dialog has closed.
            RemoveHandler widthBox.KeyPress, AddressOf textBoxes_KeyPress
            RemoveHandler widthBox.Validating, AddressOf txtCustWidth_Validating
            RemoveHandler heightBox.KeyPress, AddressOf textBoxes_KeyPress
            RemoveHandler heightBox.Validating, AddressOf txtCustWidth_Validating

            ' Returns the box texts as they are once the dialog closes; the caller checks how it closed.
            Return New String() {widthBox.Text, heightBox.Text}

        Else
            ' ------ used for resize frame rate text box. -----
            Dim frameRateBox As TextBox = New TextBox()
            With frameRateBox
                .Name = "Textbox1"
                .Size = New Size(frm.Width - 45, 40)
                frm.Controls.Add(frameRateBox)
                ' The box is added to the window before it is positioned, then centred on the
                ' window width less its left margin.
                .Location = New Point((frm.Width / 2) - (.Width / 2) - .Margin.Left, 10)
                .Text = cValue

                AddHandler .KeyPress, AddressOf tbox_keyPress
                AddHandler .Validating, AddressOf txtFrameRate_Validating

                frm.ShowDialog(DG1)

                RemoveHandler .KeyPress, AddressOf tbox_keyPress
                RemoveHandler .Validating, AddressOf txtFrameRate_Validating
            End With

            Return New String() {frameRateBox.Text}
        End If

    End Function


    ''' <summary>
    ''' Setting e.Handled to True drops the key and sounds a beep. Example: typing "." into "29.97"
    ''' is dropped unless more than one character is selected.
    ''' </summary>
    Private Sub tbox_keyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'This method allows only numbers (0-9) and decimal point (.) to be used in a textbox

        Dim cancel As Boolean = True
        Dim permit As Boolean = False
        Dim txtbox As TextBox = DirectCast(sender, TextBox)

        Select Case e.KeyChar

            Case ChrW(Keys.Back)
                e.Handled = permit

            Case "."c
                If txtbox.Text.Contains(".") And txtbox.SelectionLength <= 1 Then
                    e.Handled = cancel
                    Beep()
                End If

            Case Else ' not Backspace, "." key nor number
                If Not Char.IsNumber(e.KeyChar) Then
                    e.Handled = cancel
                    Beep()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Shows the window modally with either a file-name text box or the shared cmbItem1 filled with
    ''' choices; nothing is returned to the caller.
    ''' </summary>
    Private Sub showWindow(ByVal frm As Form, ByVal cValue As String, _
                           Optional ByVal listItems As ComboBox.ObjectCollection = Nothing, _
                           Optional ByVal resArray() As String = Nothing, Optional ByVal CreateTextBox As Boolean = False)

        Dim tmpBox As TextBox = New TextBox()

        If CreateTextBox Then
            With tmpBox
                .Name = "Textbox1"
                .Size = New Size(frm.Width - 25, 40)
                frm.Controls.Add(tmpBox)
                .Location = New Point((frm.Width / 2) - (.Width / 2) - .Margin.Left, 10)
                .Text = cValue
                AddHandler .KeyPress, AddressOf supressInvalidFilenameKeys
            End With
        Else
            With frm
                ' The shared combo box is resized and centred, and its earlier items are cleared
                ' before the new list is loaded.
                cmbItem1.Size = New Size(.Width - 50, 40)
                .Controls.Add(cmbItem1)
                cmbItem1.Location = New Point((.Width / 2) - (cmbItem1.Width / 2), 10)
                cmbItem1.Items.Clear()
            End With

            ' Exactly one of listItems or resArray is expected; with both set the list stays
            ' empty, and with both Nothing the loop over resArray throws.
            If IsNothing(listItems) Then
                For Each s As String In resArray
                    cmbItem1.Items.Add(s)
                Next
            ElseIf IsNothing(resArray) Then
                For Each cbi As String In listItems
                    cmbItem1.Items.Add(cbi)
                Next
            End If

            cmbItem1.Text = cValue
        End If

        frm.ShowDialog(DG1)
        ' Runs on both paths; when no text box was shown, the handler was never attached and
        ' RemoveHandler does nothing.
        RemoveHandler tmpBox.KeyPress, AddressOf supressInvalidFilenameKeys
    End Sub

#End Region



End Class
