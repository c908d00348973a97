''' <summary>
''' The PRO status that lifts the free edition's limits (4 rows, 1 conditional, no separators).
''' </summary>
Module modPRO
    ' The licence server's answer for this session; Nothing until it has been asked.
    Private proStatus As String = Nothing

    ''' <summary>
    ''' "valid" only when the licence server (preference licence_url) answers "valid" for this
    ''' installation; a refusal or any failure gives "invalid". The server is asked once per
    ''' session, since this is called for every row.
    ''' </summary>
    Public Function isPRO() As String
        If proStatus Is Nothing Then
            Try
                Dim hc As New Net.Http.HttpClient(defaultHandler) With {.Timeout = TimeSpan.FromSeconds(defaultTimeOutSeconds)}
                hc.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", defaultUserAgent)
                Dim url = getPref("licence_url", "https://tickerbar.example/api/licence.php")
                proStatus = If(Trim(Task.Run(Function() hc.GetStringAsync(url)).Result) = "valid", "valid", "invalid")
            Catch ex As Exception
                proStatus = "invalid"
            End Try
        End If
        Return proStatus
    End Function
End Module
