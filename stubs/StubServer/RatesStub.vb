' SKELETON (issue 8): replace with the stand-in.
Public Class RatesStub
    Public Shared Function Answer(name As String, query As Specialized.NameValueCollection) As StubResponse
        Return New StubResponse(404, "not found", "text/plain")
    End Function
End Class
