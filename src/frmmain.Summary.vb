Imports Newtonsoft.Json.Linq

Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' Sums the rows' totals (column 7 Tags) per quote and converts each row into the chosen
    ''' currency (thisCurrency): column 15 gets the price, column 9 the total, as text and as a
    ''' number in the Tag, and labTotalBalance the grand total. A quote that cannot be converted
    ''' leaves its rows' cells empty (Tag 0) and its sum out of the grand total. Only the skins
    ''' (forTemplate) read the result, "QUOTE=sum;...;__CUR=grand total"; the window's calls get "".
    ''' </summary>
    Private Async Function calcSummaryAsync(forTemplate As Boolean) As Task(Of String)
        ' The rates from the web service are kept for ten minutes, or until the currency changes.
        ' forex.php?base=CUR gives {"rates":{"USD":1.08,...}}: units of each fiat per one CUR;
        ' coins.php gives each coin's USD price {"BTC":64000,...}.
        Dim nowSeconds As Integer = CInt(DateTimeOffset.UtcNow.ToUnixTimeSeconds())
        If savedForex = "" OrElse savedForexCurrency <> thisCurrency OrElse nowSeconds - savedForexTime > 600 Then
            Try
                Dim hc As New HttpClient(defaultHandler) With {.Timeout = TimeSpan.FromSeconds(defaultTimeOutSeconds)}
                hc.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", defaultUserAgent)
                Dim serviceUrl As String = getPref("service_url", "https://tickerbar.example/api/")
                savedForex = Await hc.GetStringAsync(serviceUrl & "forex.php?base=" & thisCurrency)
                savedCoinGeckoData = Await hc.GetStringAsync(serviceUrl & "coins.php")
                savedForexCurrency = thisCurrency
                savedForexTime = nowSeconds
            Catch ex As Exception
                ' Nothing is kept, so the next call asks again.
                savedForex = ""
                savedCoinGeckoData = ""
                printLog("[Exception] fail to load the exchange rates, msg=" & ex.ToString, False)
            End Try
        End If

        ' One unit of a quote in the chosen currency: fiat by the fiat rates, coins by their USD
        ' price and the USD rate. A quote missing here cannot be converted.
        Dim toCurrency As New Dictionary(Of String, Decimal) From {{thisCurrency, 1}}
        Try
            Dim forex As JObject = JObject.Parse(savedForex)("rates")
            For Each rate As JProperty In forex.Properties
                toCurrency(rate.Name.ToUpper) = 1 / rate.Value.ToObject(Of Decimal)
            Next
            Dim usdRate As Decimal = forex("USD").ToObject(Of Decimal)
            For Each coin As JProperty In JObject.Parse(savedCoinGeckoData).Properties
                If Not toCurrency.ContainsKey(coin.Name.ToUpper) Then toCurrency(coin.Name.ToUpper) = coin.Value.ToObject(Of Decimal) / usdRate
            Next
        Catch ex As Exception
            printLog("[Exception] no exchange rates for " & thisCurrency & ", msg=" & ex.Message, False)
        End Try

        ' Same display rules as the price column: the currency round-off digits, grouping with
        ' chkComma, and a value that rounds to 0 is shown unrounded.
        Dim digits As Integer = If(chkRoundOffCurrency.Checked, Int(txtRoundOffCurrency.Text), 2)
        Dim userNumber As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
        userNumber.NumberDecimalDigits = digits
        Dim formatted = Function(value As Decimal) As String
                            Dim s As String = If(chkComma.Checked, value.ToString("N", userNumber), Math.Round(value, digits).ToString)
                            If Decimal.Parse(s) = 0 Then s = value.ToString
                            If chkTruncateZero.Checked Then s = GetTruncated(s)
                            Return s
                        End Function

        Dim sums As New Dictionary(Of String, Decimal)
        Dim grandTotal As Decimal = 0
        For i As Integer = 0 To listTicker.Items.Count - 1
            If listTicker.Items(i).Tag = separatorKey Then Continue For
            Dim quote As String = listTicker.Items(i).SubItems(5).Text
            Dim total As Decimal = Decimal.Parse(listTicker.Items(i).SubItems(7).Tag)
            If Not sums.ContainsKey(quote) Then sums(quote) = 0
            sums(quote) += total
            If toCurrency.ContainsKey(quote.ToUpper) Then
                Dim rate As Decimal = toCurrency(quote.ToUpper)
                Dim price As Decimal = Decimal.Parse(listTicker.Items(i).SubItems(8).Tag) * rate
                listTicker.Items(i).SubItems(15).Tag = price
                listTicker.Items(i).SubItems(15).Text = formatted(price)
                listTicker.Items(i).SubItems(9).Tag = total * rate
                listTicker.Items(i).SubItems(9).Text = formatted(total * rate)
                grandTotal += total * rate
            Else
                listTicker.Items(i).SubItems(15).Tag = 0
                listTicker.Items(i).SubItems(15).Text = ""
                listTicker.Items(i).SubItems(9).Tag = 0
                listTicker.Items(i).SubItems(9).Text = ""
            End If
        Next

        labTotalBalance.Text = getLang("labTotalBalance", "Total Estimated Balance :") & " " & formatted(grandTotal) & " " & thisCurrency

        If Not forTemplate Then Return ""
        Dim summary As String = ""
        For Each quoteSum In sums
            summary &= quoteSum.Key & "=" & quoteSum.Value.ToString & ";"
        Next
        Return summary & "__" & thisCurrency & "=" & grandTotal.ToString
    End Function
End Class
