' SKELETON (issue 12): update check.
Partial Public Class frmmain
    Inherits Form

    Private Async Function checkUpdateAsync(mode As Integer) As Task
    End Function
End Class
