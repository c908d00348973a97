' SKELETON (issue 7): replace with the stand-in.
Public Class ExchangeStub
    Public Shared Function Answer(path As String, query As Specialized.NameValueCollection, body As String) As StubResponse
        Return New StubResponse(404, "not found", "text/plain")
    End Function
End Class
