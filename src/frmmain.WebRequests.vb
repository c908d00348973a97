Imports Newtonsoft.Json.Linq

Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' GETs url with the client generateTicker prepared and hands the body to digestTicker. In
    ''' batch mode an exchange already answered this cycle (its tree is in temporaryJObject) is
    ''' not asked again. A failed request or an unreadable body gives Nothing, shown as '-'.
    ''' </summary>
    Private Async Function getTickerFromWebAsync(url As String, client As HttpClient, excid As String, symbol As String, batch As Boolean, batchForce As Boolean) As Task(Of Dictionary(Of String, String))
        Return Await getTickerFromWebCoreAsync(url, client, Nothing, excid, symbol, batch, batchForce)
    End Function

    ''' <summary>
    ''' Same as getTickerFromWebAsync, but POSTs the exchange's apicontent, filled for the symbol,
    ''' as a JSON body.
    ''' </summary>
    Private Async Function getTickerFromWebAsyncPOST(url As String, client As HttpClient, bodyTemplate As String, excid As String, symbol As String, batch As Boolean, batchForce As Boolean) As Task(Of Dictionary(Of String, String))
        Return Await getTickerFromWebCoreAsync(url, client, stringSymbolizerByKey(bodyTemplate, excid & "|" & symbol), excid, symbol, batch, batchForce)
    End Function

    Private Async Function getTickerFromWebCoreAsync(url As String, client As HttpClient, body As String, excid As String, symbol As String, batch As Boolean, batchForce As Boolean) As Task(Of Dictionary(Of String, String))
        Dim content As String = ""
        Try
            If batch AndAlso temporaryJObject.ContainsKey(excid) Then
                printLog("Batch data reused, excid=" & excid & ", symbol=" & symbol, False)
            Else
                Dim response As HttpResponseMessage
                If body Is Nothing Then
                    response = Await client.GetAsync(url)
                Else
                    response = Await client.PostAsync(url, New StringContent(body, Encoding.UTF8, "application/json"))
                End If
                If Not response.IsSuccessStatusCode Then
                    printLog("[Error] request failed, status=" & CInt(response.StatusCode) & ", url=" & url, False)
                    Return Nothing
                End If
                content = Await response.Content.ReadAsStringAsync()
            End If
            Return digestTicker(url, content, excid, symbol, batch, batchForce)
        Catch ex As Exception
            printLog("[Exception] could not retrieve ticker, url=" & url & ", msg=" & ex.Message, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills each {path} of an "eval:" expression with the value at that JSON path (symbolized
    ''' like the other data paths) and computes the arithmetic result. Worked example:
    ''' "({$.last} - {$.open}) / {$.open} * 100" with last 110 and open 100 gives 10.
    ''' </summary>
    Private Function ProcessEvalEquation(expression As String, json As JToken, key As String, base As String, quote As String) As String
        Dim equation = expression
        For Each m As Match In regexEvalVars.Matches(expression)
            Dim path = stringSymbolizerByKey(m.Value, key, base, quote)
            ' The token is written as JSON, so a number reads the same in every culture.
            Dim value = Decimal.Parse(json.SelectTokens(path).First.ToString(Newtonsoft.Json.Formatting.None).Trim(""""c), NumberStyles.Any, CultureInfo.InvariantCulture)
            equation = equation.Replace("{" & m.Value & "}", "(" & value.ToString(CultureInfo.InvariantCulture) & ")")
        Next
        Return Convert.ToString(New DataTable().Compute(equation, ""), CultureInfo.InvariantCulture)
    End Function
End Class
