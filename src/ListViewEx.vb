''' <summary>
''' The ticker list: a ListView that also shows an icon in a sub-item (the exchange icon in column
''' 1) and a sort mark in a column header. It draws itself (OwnerDraw), so it needs no Win32
''' list-view messages and works under Mono; all else is drawn in the default look. The icons
''' come from SmallImageList. A sub-item icon is kept with its row's item and addressed by the
''' row index.
''' </summary>
Public Class ListViewEx
    Inherits ListView

    Private ReadOnly subitemIcons As New Dictionary(Of Tuple(Of ListViewItem, Integer), Integer)
    Private sortColumn As Integer = -1
    Private sortOrder As SortOrder = SortOrder.None

    Public Sub New()
        OwnerDraw = True
    End Sub

    Public Sub AddIconToSubitem(row As Integer, col As Integer, iconIndex As Integer)
        subitemIcons(Tuple.Create(Items(row), col)) = iconIndex
        Invalidate()
    End Sub

    ''' <summary>The icon index of the sub-item, -1 when it has none.</summary>
    Public Function IconNumberForSubitem(row As Integer, col As Integer) As Integer
        Dim iconIndex As Integer
        If subitemIcons.TryGetValue(Tuple.Create(Items(row), col), iconIndex) Then Return iconIndex
        Return -1
    End Function

    ''' <summary>Marks col as the sorted column (an up or down triangle); SortOrder.None clears the mark.</summary>
    Public Sub SetSortIcon(col As Integer, order As SortOrder)
        sortColumn = col
        sortOrder = order
        Invalidate(True)
    End Sub

    Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)
        MyBase.OnDrawColumnHeader(e)
        e.DrawBackground()
        e.DrawText()
        If e.ColumnIndex = sortColumn AndAlso sortOrder <> SortOrder.None Then
            Dim x As Integer = e.Bounds.Right - 12
            Dim y As Integer = e.Bounds.Top + e.Bounds.Height \ 2
            If sortOrder = SortOrder.Ascending Then
                e.Graphics.FillPolygon(SystemBrushes.ControlDark, {New Point(x, y + 2), New Point(x + 8, y + 2), New Point(x + 4, y - 2)})
            Else
                e.Graphics.FillPolygon(SystemBrushes.ControlDark, {New Point(x, y - 2), New Point(x + 8, y - 2), New Point(x + 4, y + 2)})
            End If
        End If
    End Sub

    ' The item itself is left undrawn (DrawDefault False), so that in Details view every sub-item,
    ' column 0 with its check box and icon included, comes to OnDrawSubItem.
    Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)
        MyBase.OnDrawSubItem(e)
        Dim iconIndex As Integer
        If e.ColumnIndex = 0 OrElse SmallImageList Is Nothing OrElse Not subitemIcons.TryGetValue(Tuple.Create(e.Item, e.ColumnIndex), iconIndex) _
            OrElse iconIndex < 0 OrElse iconIndex >= SmallImageList.Images.Count Then
            e.DrawDefault = True
            Exit Sub
        End If
        ' A selected row is marked as the default look marks it: highlighted while the list has the
        ' focus, in the control colour otherwise.
        Dim selected As Boolean = e.Item.Selected AndAlso (Focused OrElse Not HideSelection)
        If selected Then
            e.Graphics.FillRectangle(If(Focused, SystemBrushes.Highlight, SystemBrushes.Control), e.Bounds)
        Else
            e.DrawBackground()
        End If
        e.Graphics.DrawImage(SmallImageList.Images(iconIndex), e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - 16) \ 2, 16, 16)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.SubItem.Font, New Rectangle(e.Bounds.Left + 20, e.Bounds.Top, e.Bounds.Width - 20, e.Bounds.Height),
                              If(selected AndAlso Focused, SystemColors.HighlightText, e.SubItem.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
