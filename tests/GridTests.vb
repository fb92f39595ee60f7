Imports System.Reflection
Imports Microsoft.Win32
Imports KissDejaVu

''' <summary>
''' The job grid's editing, projects, .kdp job files and the .kdp association, each test in a
''' project of its own that it removes again.
''' </summary>
Public Class GridTests
    ''' <summary>A new project with one MPEG-2 job per clip name, added as Select All and Add do.</summary>
    Private Shared Function NewProjectWith(ByVal frm As MainFrm, ByVal ParamArray names() As String) As DataGridView
        ' Each call makes a fresh clip folder named by a new GUID in "N" form (32 hex digits, no
        ' dashes), so the source list shows only this call's clips and the rows carry only the
        ' names passed in.
        Dim clips As String = Path.Combine(Folder, System.Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(clips)
        For Each clipName In names
            File.WriteAllText(Path.Combine(clips, clipName & ".mpg"), "")
        Next
        ' A new project comes first so the rows land in a grid of their own; each test removes
        ' that project again with tsBtnRemovePrj at its end.
        frm.NewProjectTsmi.PerformClick()
        frm.cmbPresets.SelectedIndex = 4
        ' These settings are fixed before Add so the added rows do not depend on what an earlier
        ' test left on the shared window.
        frm.chkKeepDAR.Checked = False
        ' Refresh lists this folder, Select All marks every listed clip and Add turns the marked
        ' clips into rows, so the three clicks below must come in this order.
        frm.cmbSrcPath.Text = clips
        ' A wait that an earlier test left open keeps Refresh disabled, and a disabled button ignores PerformClick.
        frm.btnRefresh.Enabled = True
        frm.btnRefresh.PerformClick()
        frm.cmdSelAll.PerformClick()
        frm.cmdAdd.PerformClick()
        Return ActiveGrid(frm)
    End Function

    ''' <summary>
    ''' Single throws unless the output group holds exactly one grid, so a project switch that left
    ''' two grids, or none, fails the calling test here rather than later.
    ''' </summary>
    Private Shared Function ActiveGrid(ByVal frm As MainFrm) As DataGridView
        Return frm.grpOutput.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>
    ''' Values come out top to bottom in row order, so two grids or an expected array compare row
    ''' for row; three rows a, b, c give {"a", "b", "c"}.
    ''' </summary>
    Private Shared Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(name).Value)).ToArray()
    End Function

    ''' <summary>Raises a control's event as the window system does, through its On... method.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal onMethod As String, ByVal args As EventArgs)
        ' GetMethod looks for a non-public instance On... method whose one parameter is exactly
        ' the args' run-time type, so a DragEventArgs finds OnDragDrop; with no such overload it
        ' returns Nothing and Invoke fails with a NullReferenceException.
        ctl.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(ctl, {args})
    End Sub

    ''' <summary>Answers the next message box with the given caption, and notes that it came.</summary>
    Private Shared Sub Answer(ByVal caption As String, ByVal result As DialogResult, ByVal seen As List(Of String))
        ' Only a form whose caption matches exactly is answered; its caption is noted first, and
        ' setting DialogResult on a form shown modally closes it and hands that result to the code
        ' that opened it.
        WhenShown(Function(f) f.Text = caption, Sub(f)
                                                   seen.Add(f.Text)
                                                   f.DialogResult = result
                                               End Sub)
    End Sub

    <Fact>
    Public Sub SavedJobDroppedWithAClipOpensAsProjectWithTheSameRows()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a", "b")
                 Dim kdp As String = Path.Combine(Folder, "saved.kdp")
                 Assert.Equal(1, New JobHandler(kdp, grid).WriteGridToDisk())
                 ' The first project and its row count are taken before the drop, so the row the
                 ' dropped clip adds can be found at index firstRows.
                 Dim first = frm.tsmiProjects.DropDownItems(0)
                 ' A project's menu item carries its grid in Tag.
                 Dim firstRows As Integer = CType(first.Tag, DataGridView).RowCount
                 Dim clip As String = Path.Combine(Folder, "dropped.mpg")
                 File.WriteAllText(clip, "")

                 ' One drop carries both the job file and a clip, so a single drop has to open the
                 ' job as a project and also add the clip.
                 Raise(frm, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {kdp, clip}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))

                 Dim opened = ActiveGrid(frm)
                 ' The opened project is named after the job file without its extension, and
                 ' Single also fails if more than one project is ticked.
                 Assert.Equal("saved", frm.tsmiProjects.DropDownItems.Cast(Of ToolStripMenuItem)().Single(Function(i) i.Checked).Text)
                 For Each col As DataGridViewColumn In grid.Columns
                     ' Every column except Comments must match the saved grid value for value and
                     ' row for row.
                     If col.Name <> "Comments" Then Assert.Equal(Column(grid, col.Name), Column(opened, col.Name))
                 Next
                 ' The clip dropped beside the job file went to the first project.
                 Dim firstGrid = CType(first.Tag, DataGridView)
                 Assert.Equal(firstRows + 1, firstGrid.RowCount)
                 Assert.Equal("dropped", CStr(firstGrid.Rows(firstRows).Cells("Filename").Value))
                 ' The added row is removed so the first project is back to its earlier size for
                 ' later tests.
                 firstGrid.Rows.RemoveAt(firstRows)
                 ' Two clicks, one for each project this test added.
                 frm.tsBtnRemovePrj.PerformClick()
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub QuickEditOfFpsReachesEverySelectedRow()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a", "b", "c")
                 grid.SelectAll()
                 ' With cutOverflow True the rectangle is the visible part of the FPS cell in row
                 ' 1; the 2-pixel offset puts the click inside the cell, off its border.
                 Dim cell As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("FPS").Index, 1, True)
                 Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, cell.X + 2, cell.Y + 2, 0))
                 ' The right click opens the grid's context menu, which is closed again; the
                 ' assertion then shows the right click kept all three rows selected.
                 frm.dgcMenu.Close()
                 Assert.Equal(3, grid.SelectedRows.Count)
                 ' The answer is set up before the click that opens the edit window: it types 25
                 ' and presses OK.
                 WhenShown(Function(f) TypeOf f Is EditWindow, Sub(f)
                                                                   f.Controls("Textbox1").Text = "25"
                                                                   CType(f, EditWindow).cmdOk.PerformClick()
                                                               End Sub)
                 frm.dgcMI_Edit.PerformClick()
                 ' The value reaches all three selected rows, not only the row that was
                 ' right-clicked.
                 Assert.Equal({"25", "25", "25"}, Column(grid, "FPS"))
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub RenameRefusesAnExistingNameAndTakesANewOne()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a", "b")
                 Dim names = Column(grid, "Filename")
                 Dim col As Integer = grid.Columns("Filename").Index
                 Dim seen As New List(Of String)
                 ' The first pass tries row 1's name, which is already taken; the second tries a
                 ' name no row has.
                 For Each newName In {names(1), "renamed"}
                     ' A local copy made on each pass gives each handler its own name to type.
                     Dim tryName As String = newName
                     WhenShown(Function(f) TypeOf f Is EditWindow, Sub(f)
                                                                       f.Controls("Textbox1").Text = tryName
                                                                       ' Only the clashing name arms an answer for
                                                                       ' "Filename Error", and it is armed before OK so it
                                                                       ' catches the box that OK brings up.
                                                                       If tryName = names(1) Then Answer("Filename Error", DialogResult.OK, seen)
                                                                       CType(f, EditWindow).cmdOk.PerformClick()
                                                                       f.Close()
                                                                   End Sub)
                     ' Only row 0 is selected, and the double-click on its Filename cell opens the
                     ' edit window.
                     grid.ClearSelection()
                     grid.Rows(0).Selected = True
                     Raise(grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(col, 0))
                     ' After the refused name, row 0 still has its old name.
                     If tryName = names(1) Then Assert.Equal(names(0), CStr(grid.Rows(0).Cells(col).Value))
                 Next
                 ' The error box came once, for the clash only; the new name raised none.
                 Assert.Single(seen)
                 ' Row 0 took the new name while row 1 kept its own.
                 Assert.Equal({"renamed", names(1)}, Column(grid, "Filename"))
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub ResolutionEditClosedWithoutOkLeavesTheRow()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim row = NewProjectWith(frm, "a").Rows(0)
                 ' Resolution and CropPadSize are both recorded, so a change to either one would
                 ' show.
                 Dim before = {CStr(row.Cells("Resolution").Value), CStr(row.Cells("CropPadSize").Value)}
                 WhenShown(Function(f) TypeOf f Is EditWindow, Sub(f)
                                                                   ' A width is typed but the window is closed without
                                                                   ' OK.
                                                                   f.Controls("widthBox").Text = "320"
                                                                   f.Close()
                                                               End Sub)
                 Raise(row.DataGridView, "OnCellDoubleClick", New DataGridViewCellEventArgs(row.Cells("Resolution").ColumnIndex, 0))
                 Assert.Equal(before, {CStr(row.Cells("Resolution").Value), CStr(row.Cells("CropPadSize").Value)})
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub ACustomSizeThatIsNoNumberIsRefusedOnAdd()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a")
                 ' The resolution choice and width are saved so they can be put back on the shared
                 ' window afterwards.
                 Dim resolution As Integer = frm.cmbResolution.SelectedIndex, width As String = frm.txtCustWidth.Text
                 frm.cmbResolution.SelectedItem = "Custom Resolution"
                 frm.txtCustWidth.Text = "abc"
                 Dim seen As New List(Of String)
                 ' The answer for "Invalid Entry" is armed before Add, the click that brings up
                 ' the box.
                 Answer("Invalid Entry", DialogResult.OK, seen)
                 frm.cmdSelAll.PerformClick()
                 frm.cmdAdd.PerformClick()
                 ' The settings are restored before the asserts, so a failing assert does not
                 ' leave the "abc" width for later tests.
                 frm.cmbResolution.SelectedIndex = resolution
                 frm.txtCustWidth.Text = width
                 Assert.Equal({"Invalid Entry"}, seen)
                 ' Still one row: the refused Add added nothing for clip "a".
                 Assert.Equal(1, grid.Rows.Count)
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub MoveAndRemoveKeepTheClipsNumbered()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a", "b", "c")
                 Dim names = Column(grid, "Filename")
                 grid.ClearSelection()
                 ' Only the last row is selected, so Move Up swaps it with the row above.
                 grid.Rows(2).Selected = True
                 frm.cmdMoveUp.PerformClick()
                 Assert.Equal({names(0), names(2), names(1)}, Column(grid, "Filename"))
                 ' After the move the Clip column is renumbered 1 to 3 in the new order.
                 Assert.Equal({"1", "2", "3"}, Column(grid, "Clip"))
                 grid.ClearSelection()
                 grid.Rows(0).Selected = True
                 ' Removing the first row must renumber the rest without a gap: {"1", "2"}.
                 frm.dgMI_Remove.PerformClick()
                 Assert.Equal({names(2), names(1)}, Column(grid, "Filename"))
                 Assert.Equal({"1", "2"}, Column(grid, "Clip"))
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    ''' <summary>Which of a row's check boxes are drawn ticked: those with more dark pixels than the row's emptiest box.</summary>
    Private Shared Function DrawnTicked(ByVal grid As DataGridView, ByVal row As Integer) As Boolean()
        ' One rectangle for each check-box column, in column order, for the given row.
        Dim boxes = grid.Columns.OfType(Of DataGridViewCheckBoxColumn)().Select(Function(c) grid.GetCellDisplayRectangle(c.Index, row, True)).ToArray()
        Using shot As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(shot, New Rectangle(Point.Empty, grid.Size))
            ' For each box it counts pixels darker than brightness 0.3, leaving a 2-pixel margin
            ' to skip the border; a 20 by 18 box scans 16 by 14, or 224 pixels.
            Dim dark = boxes.Select(Function(b) Enumerable.Range(b.Left + 2, b.Width - 4).Sum(Function(x) Enumerable.Range(b.Top + 2, b.Height - 4).Count(Function(y) shot.GetPixel(x, y).GetBrightness() < 0.3))).ToArray()
            ' A box reads as ticked only if it has more dark pixels than the row's emptiest box,
            ' so a row whose boxes are all ticked, or all clear, reads as all False.
            Return dark.Select(Function(d) d > dark.Min()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub CheckBoxesShowEachRowsStepsAndADoubleClickTogglesDemux()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim grid = NewProjectWith(frm, "a")
                 grid.Width = 1200 ' every column shown
                 ' Each pass adds the single clip again under another preset, so the grid ends
                 ' with rows 0, 1 and 2 for MPEG-2, MP3 and NTSC Wide.
                 For Each preset In {"MP3", "NTSC Wide"}
                     frm.cmbPresets.SelectedItem = preset
                     frm.chkKeepDAR.Checked = False
                     frm.cmdSelAll.PerformClick()
                     frm.cmdAdd.PerformClick()
                 Next
                 ' Each row's boxes show its values (an earlier test may have left the MPEG-2 and MP3
                 ' rows' steps otherwise); NTSC Wide is Hi-Q, Encode and Demux.
                 For Each row As DataGridViewRow In grid.Rows
                     ' For every row, what is drawn must match the boolean cell values, box by
                     ' box.
                     Assert.Equal(grid.Columns.OfType(Of DataGridViewCheckBoxColumn)().Select(Function(c) CBool(row.Cells(c.Index).Value)), DrawnTicked(grid, row.Index))
                 Next
                 Assert.Equal({True, False, True, False, True}, DrawnTicked(grid, 2))
                 ' The first double-click on Demux turns it off and the second turns it back on,
                 ' so the last expected box goes False, then True, while the other four stay as
                 ' they were.
                 For Each demux In {False, True}
                     grid.ClearSelection()
                     ' Row 2 is selected alone before each double-click.
                     grid.Rows(2).Selected = True
                     Raise(grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(grid.Columns("Demux").Index, 2))
                     Assert.Equal({True, False, True, False, demux}, DrawnTicked(grid, 2))
                 Next
                 frm.tsBtnRemovePrj.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub FileAssociationWritesThenRemovesItsKeys()
        OnUi(Sub()
                 Dim frm = MainWindow()
                 Dim seen As New List(Of String)
                 ' The Yes answer is armed before the menu click that asks for confirmation.
                 Answer("Set File Association", DialogResult.Yes, seen)
                 frm.SetFileAssocationTsmi.PerformClick()
                 ' The keys are per user, under HKEY_CURRENT_USER\Software\Classes.
                 Dim classes = Registry.CurrentUser.OpenSubKey("Software\Classes")
                 ' The default value of .kdp names the file type key that holds the description,
                 ' icon and open command.
                 Dim fileType As String = CStr(classes.OpenSubKey(".kdp").GetValue(""))
                 Dim typeKey = classes.OpenSubKey(fileType)
                 Assert.Equal("Kiss Project File", typeKey.GetValue(""))
                 ' The icon is written into the tests' folder, and its path is what DefaultIcon
                 ' points to.
                 Assert.Equal(Path.Combine(Folder, "ProjectIcon.ico"), typeKey.OpenSubKey("DefaultIcon").GetValue(""))
                 Assert.True(File.Exists(Path.Combine(Folder, "ProjectIcon.ico")))
                 ' The open command ends with the quoted program path followed by the quoted "%1".
                 Assert.EndsWith(".exe"" ""%1""", CStr(typeKey.OpenSubKey("shell\open\command").GetValue("")))

                 Answer("Delete File Association", DialogResult.Yes, seen)
                 frm.DeleteFileAssocationTsmi.PerformClick()
                 ' Both keys are gone: the .kdp extension and its file type.
                 Assert.Null(classes.OpenSubKey(".kdp"))
                 Assert.Null(classes.OpenSubKey(fileType))
                 ' Both confirmation boxes came, one for setting the association and one for
                 ' deleting it.
                 Assert.Equal(2, seen.Count)
             End Sub)
    End Sub
End Class
