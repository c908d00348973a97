' SKELETON (issue 11): replace with the real form.
Public Class frmalert
    Inherits Form
    Public Sub setMsg(msg As String)
    End Sub
End Class
