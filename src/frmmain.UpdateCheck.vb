Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' Asks the web service (service_url + "version.php") for the latest software build and
    ''' database version, answered as "ok_version|&lt;build&gt;|&lt;database version&gt;". The database
    ''' (service_url + "database.php") is downloaded when its version is newer than the version
    ''' attribute of exchanges.bti (mode 2, the check button) or always (mode 3, forced content
    ''' update); webClient_DownloadStringCompleted applies it. The buttons are enabled again at the end.
    ''' </summary>
    Private Async Function checkUpdateAsync(mode As Integer) As Task
        Dim serviceUrl As String = getPref("service_url", "https://tickerbar.example/api/")
        Try
            Dim hc As New HttpClient(defaultHandler) With {.Timeout = TimeSpan.FromSeconds(defaultTimeOutSeconds)}
            hc.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", defaultUserAgent)
            Dim rx() As String = Split(Await hc.GetStringAsync(serviceUrl & "version.php?bver=" & 41), "|")
            If rx(0) <> "ok_version" OrElse rx.Count < 3 Then Throw New Exception("invalid response code for version check, code=" & rx(0))

            Dim xmlDb As New XmlDocument()
            xmlDb.Load(Path.Combine(dirPref, "exchanges.bti"))
            Dim databaseNewer As Boolean = String.CompareOrdinal(Trim(rx(2)), xmlDb.DocumentElement.GetAttribute("version")) > 0

            If Val(rx(1)) > 41 Then
                MsgBox(modLanguage.getLang("MsgNewSoftwareVersion", "A new version of the software is available. Please download it from the website."), MsgBoxStyle.Information)
            ElseIf mode = 2 AndAlso Not databaseNewer Then
                MsgBox(modLanguage.getLang("MsgUpToDate", "You are using the latest software and database."), MsgBoxStyle.Information)
            End If

            If mode = 3 OrElse databaseNewer Then
                Dim webClient As New WebClient With {.Encoding = Encoding.UTF8}
                webClient.Headers.Add("User-Agent", defaultUserAgent)
                AddHandler webClient.DownloadProgressChanged, AddressOf webClient_DownloadProgressChanged
                AddHandler webClient.DownloadStringCompleted, AddressOf webClient_DownloadStringCompleted
                Try
                    Await webClient.DownloadStringTaskAsync(New Uri(serviceUrl & "database.php?bver=" & 41))
                Catch ex As Exception
                    ' webClient_DownloadStringCompleted has already told the user.
                End Try
            End If
        Catch ex As Exception
            printLog("[Error] update check failed: " + ex.ToString, False)
            MsgBox(modLanguage.getLang("MsgUpdateCheckFailed", "Checking for updates has been failed." & vbCrLf & "Try again later"), vbCritical, modLanguage.getLang("TextError", "Error"))
        End Try
        btnCheckUpdate.Enabled = True
        btnForceContentUpdate.Enabled = True
    End Function
End Class
