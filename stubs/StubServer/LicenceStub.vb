' Stand-in for the licence server (preference licence_url, default
' https://tickerbar.example/api/licence.php): it refuses every installation.
Public Class LicenceStub
    Public Shared Function Answer(path As String, query As Specialized.NameValueCollection, body As String) As StubResponse
        Return New StubResponse(200, "invalid", "text/plain")
    End Function
End Class
