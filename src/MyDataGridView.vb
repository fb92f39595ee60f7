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

    Private Sub dgvDimensions()
        With Me
            Mods.SetDgvSize(Me)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .Anchor = DirectCast((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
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
