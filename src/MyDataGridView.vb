''' <summary>
''' Job queue grid with a fixed layout: users cannot add, delete or resize, cells are edited only
''' from code, and selection is by whole row.
''' </summary>
Public Class MyDataGridView
    Inherits DataGridView
    Public Sub New()
        dgvDimensions()
        dgvFormat()
    End Sub

    ''' <summary>
    ''' No cell is edited in place. Mono's grid starts an in-place edit on a click on the current
    ''' cell whatever the EditMode, and its editor would then write the old text over a value that
    ''' the edit window set.
    ''' </summary>
    Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
        e.Cancel = True
        MyBase.OnCellBeginEdit(e)
    End Sub

    ''' <summary>
    ''' A right-click keeps a selection of several rows for the cell menu's Quick Edit, as on
    ''' Windows; Mono's grid would select the clicked row alone.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim keptRows As DataGridViewRow() = If(e.Button = MouseButtons.Left, New DataGridViewRow() {}, SelectedRows.Cast(Of DataGridViewRow).ToArray)
        MyBase.OnMouseDown(e)
        If keptRows.Length >= 2 Then Array.ForEach(keptRows, Sub(r) r.Selected = True)
    End Sub

    ''' <summary>
    ''' Keeps the text "True" or "False" that rows are made of as a Boolean. Windows converts the
    ''' text when it paints the box; Mono's check box paints only a Boolean value as ticked.
    ''' </summary>
    Friend Class CheckBoxCell
        Inherits DataGridViewCheckBoxCell
        Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
            Dim ticked As Boolean
            If TypeOf value Is String AndAlso Boolean.TryParse(value, ticked) Then value = ticked
            Return MyBase.SetValue(rowIndex, value)
        End Function
    End Class

    Private Sub dgvDimensions()
        With Me
            Mods.SetDgvSize(Me)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .GridColor = SystemColors.ControlLight
            .Location = New Point(9, 24)

            .RowHeadersVisible = False
            .RowHeadersWidth = 15
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .TabIndex = 0
            .Name = "DG1"
            .DoubleBuffered = True
        End With
    End Sub

    Private Sub dgvFormat()
        With Me
            For index = 0 To MyConst.dgColumns.GetUpperBound(0)
                ' These columns are built as two-state check boxes. Every other name in dgColumns
                ' gets a text column.
                If MyConst.dgColumns(index).Equals("2-Pass") Or MyConst.dgColumns(index).Equals("Hi-Q") Or MyConst.dgColumns(index).Equals("Encode") _
                    Or MyConst.dgColumns(index).Equals("- Ad(s)") Or MyConst.dgColumns(index).Equals("Demux") Then
                    Dim dgcb As New DataGridViewCheckBoxColumn(False)
                    dgcb.CellTemplate = New CheckBoxCell
                    dgcb.Name = MyConst.dgColumns(index)
                    .Columns.Add(dgcb)
                Else
                    .Columns.Add(MyConst.dgColumns(index), MyConst.dgColumns(index))
                End If
                ' All columns except Filename and Comments size to their shown cells. Those two
                ' share the remaining width in a 500:300 ratio.
                If .Columns(index).Name <> "Filename" And .Columns(index).Name <> "Comments" Then
                    .Columns(index).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                End If
                .Columns(index).ToolTipText = getColToolTips(.Columns(index).Name)
                .Columns(index).SortMode = DataGridViewColumnSortMode.NotSortable
            Next index
            ' Diagnostic columns are hidden only after all columns exist, while indices still
            ' match dgColumns.
            HideDiagnosticCols(.Columns)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' These lines need Filename and Comments in dgColumns. Without them the lookup finds
            ' no column and fails.
            .Columns("Filename").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Filename").MinimumWidth = 65
            .Columns("Filename").FillWeight = 500.0!
            .Columns("Comments").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns("Comments").MinimumWidth = 65
            .Columns("Comments").FillWeight = 300.0!
            .ForeColor = Color.Black
        End With
    End Sub

End Class
