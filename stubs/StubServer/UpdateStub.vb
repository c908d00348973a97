' Stand-in for the program's own web service's update answers (service_url + "version.php" and
' "database.php"). version.php answers "ok_version|<build>|<database version>", database.php
' answers "ok_exchanges|<xml>" with the database kept in stubs/database.xml. With the environment
' variable STUB_UPDATE_INVALID=1, database.php answers a cut-off database (invalid XML).
Public Class UpdateStub
    Public Shared Function Answer(name As String, query As Specialized.NameValueCollection) As StubResponse
        Dim xml As String = File.ReadAllText(Path.Combine(Program.DataDir, "database.xml"), Encoding.UTF8)
        If name = "version.php" Then
            Dim doc As New Xml.XmlDocument()
            doc.LoadXml(xml)
            Return New StubResponse(200, "ok_version|41|" & doc.DocumentElement.GetAttribute("version"), "text/plain")
        End If
        If name = "database.php" Then
            If Environment.GetEnvironmentVariable("STUB_UPDATE_INVALID") = "1" Then xml = xml.Substring(0, xml.Length \ 2)
            Return New StubResponse(200, "ok_exchanges|" & xml, "text/plain")
        End If
        Return New StubResponse(404, "not found", "text/plain")
    End Function
End Class
