' SKELETON (issue 11): replace with the real module.
Module modPRO
    Public Function isPRO() As String
        Return "invalid"
    End Function
End Module
