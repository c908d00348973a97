' SKELETON (issue 12): replace with the stand-in.
Public Class UpdateStub
    Public Shared Function Answer(name As String, query As Specialized.NameValueCollection) As StubResponse
        Return New StubResponse(404, "not found", "text/plain")
    End Function
End Class
