' SKELETON (issue 5): replace with the real class.
Public Class ColumnToggleHandler
    Public Owner As frmmain
    Public ColumnIndex As Integer

    Public Sub New(previous As ColumnToggleHandler)
    End Sub

    Public Sub OnToggle(sender As Object, e As EventArgs)
    End Sub
End Class
