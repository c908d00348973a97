' Builds a short text tag from a 32-bit value by Base64-encoding its four bytes and keeping the
' first five characters that are not '+', '/' or a digit. The result can be shorter than five
' characters, and it can include the '=' padding, since '=' is not filtered out.
Partial Module modHash

    Function GetHash(v As UInteger) As String
        Dim base As String = Convert.ToBase64String(BitConverter.GetBytes(v))
        Dim s As New Text.StringBuilder
        For Each c In base
            If c <> "+"c AndAlso c <> "/"c AndAlso Not (c >= "0"c AndAlso c <= "9"c) Then s.Append(c)
            If s.Length = 5 Then Exit For
        Next
        Return s.ToString
    End Function


End Module
