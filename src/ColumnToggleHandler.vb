''' <summary>
''' Click handler of one item of the column header menu (menuStripForTicker): hides column
''' ColumnIndex of Owner's listTicker (width 0) or shows it again at the width it had, which the
''' column keeps in its Tag while hidden. The menu makes one handler per column and hands each the
''' one before; nothing is taken from it, as Owner and ColumnIndex are set right after.
''' </summary>
Public Class ColumnToggleHandler
    Public Owner As frmmain
    Public ColumnIndex As Integer

    Public Sub New(previous As ColumnToggleHandler)
    End Sub

    Public Sub OnToggle(sender As Object, e As EventArgs)
        Dim column As ColumnHeader = Owner.listTicker.Columns(ColumnIndex)
        If column.Width = 0 Then
            column.Width = column.Tag
        Else
            column.Tag = column.Width
            column.Width = 0
        End If
    End Sub
End Class
