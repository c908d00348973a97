' SKELETON (issue 11): replace with the real form.
Public Class frmbrowser
    Inherits Form
    Public Sub goURL(url As String)
    End Sub
End Class
