' SKELETON (issue 5): replace with the real control.
Public Class ListViewEx
    Inherits ListView

    Public Sub AddIconToSubitem(row As Integer, col As Integer, iconIndex As Integer)
    End Sub

    Public Function IconNumberForSubitem(row As Integer, col As Integer) As Integer
        Return -1
    End Function

    Public Sub SetSortIcon(col As Integer, order As SortOrder)
    End Sub
End Class
