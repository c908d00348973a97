' SKELETON (issue 3): replace with the real module.
Module modLanguage
    Public langDic As New Dictionary(Of String, String)

    Public Function getLang(key As String, Optional defaultText As String = Nothing) As String
        Return defaultText
    End Function

    Public Sub loadLanguage(name As String)
    End Sub
End Module
