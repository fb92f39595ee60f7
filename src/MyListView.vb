''' <summary>
''' Owner-drawn, single-column list with no header. Selection is cleared when focus is lost unless
''' ClearSelectedItems is False.
''' </summary>
Public Class MyListView
    Inherits ListView
    Protected iClearItems As Boolean = True

    Public Sub New()
        OwnerDraw = True
        Scrollable = True
        FullRowSelect = True
        View = View.Details
        HeaderStyle = ColumnHeaderStyle.None
        DoubleBuffered = True
        MultiSelect = True
        HideSelection = True
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Me.Columns.Count > 0 Then
            ' Column 0 follows the control width so that the single column fills each row.
            Me.Columns(0).Width = Me.Width
        End If
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawListViewItemEventArgs)
        e.DrawBackground()
        ' ForeColor is set on the item itself while drawing, so the item keeps the last colour
        ' used. It is set only when it changes: setting it repaints the item, and under Mono every
        ' repaint would come back here without end.
        If (e.State And ListViewItemStates.Selected) = ListViewItemStates.Selected Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
            If e.Item.ForeColor <> SystemColors.HighlightText Then e.Item.ForeColor = SystemColors.HighlightText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        Else
            If e.Item.ForeColor <> SystemColors.WindowText Then e.Item.ForeColor = SystemColors.WindowText
            e.DrawText(TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
        End If
    End Sub

    Public Property ClearSelectedItems() As Boolean
        Get
            Return iClearItems
        End Get
        Set(ByVal value As Boolean)
            iClearItems = value
        End Set
    End Property
    ''' <summary>
    ''' ClearSelectedItems defaults to True.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        If Me.ClearSelectedItems Then Me.SelectedItems.Clear()
    End Sub
End Class
