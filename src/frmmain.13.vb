' SKELETON (issue 8): summary.
Partial Public Class frmmain
    Inherits Form

    Private Async Function calcSummaryAsync(forTemplate As Boolean) As Task(Of String)
        Return ""
    End Function
End Class
