' Stand-in for the exchanges' web APIs (the ticker addresses of src/data/exchanges.bti), served
' at /exchange/ for the local exchanges of stubs/custom_local.bti. It answers the four request
' shapes of the shipped database:
'   GET  single/ticker?symbol=BTCUSD    one market (single-coin GET)
'   GET  batch/tickers                  every market (batch GET of all symbols)
'   GET  multi/ticker?markets=A,B       the listed markets (delimiter-joined symbol list)
'   POST post/info {"coin":"BTCUSD"}    the market the body names, price in 1e-8 units
' The answers come from the price table data/prices.txt (stubs/prices.txt); every request puts
' the asked prices somewhere within 0.5% of the table price, so cycles differ. An unknown
' symbol gets 404 (400 for POST).
Imports Newtonsoft.Json.Linq

Public Class ExchangeStub
    Private Class Market
        Public Open, Last, High, Low, Volume As Decimal
    End Class

    Private Shared ReadOnly markets As New Dictionary(Of String, Market)
    Private Shared ReadOnly rnd As New Random()

    Public Shared Function Answer(path As String, query As Specialized.NameValueCollection, body As String) As StubResponse
        SyncLock markets
            If markets.Count = 0 Then LoadPrices()
            Select Case path
                Case "single/ticker"
                    Dim symbol = If(query("symbol"), "")
                    If Not markets.ContainsKey(symbol) Then Return Unknown(404, symbol)
                    Return New StubResponse(200, Plain(symbol).ToString())
                Case "batch/tickers"
                    Return New StubResponse(200, New JArray(markets.Keys.ToList().Select(Function(s) Plain(s))).ToString())
                Case "multi/ticker"
                    Dim symbols = If(query("markets"), "").Split(","c)
                    Dim missing = symbols.FirstOrDefault(Function(s) Not markets.ContainsKey(s))
                    If missing IsNot Nothing Then Return Unknown(404, missing)
                    Return New StubResponse(200, New JArray(symbols.Select(Function(s) Listed(s))).ToString())
                Case "post/info"
                    Dim coin = CStr(JObject.Parse(If(body, "{}"))("coin"))
                    If coin Is Nothing OrElse Not markets.ContainsKey(coin) Then Return Unknown(400, coin)
                    Dim m = Move(coin)
                    Return New StubResponse(200, New JObject(New JProperty("coin", coin), New JProperty("pxE8", CLng(m.Last * 100000000D)),
                                                             New JProperty("change", m.Last - m.Open), New JProperty("dayVlm", m.Volume)).ToString())
            End Select
            Return New StubResponse(404, "not found", "text/plain")
        End SyncLock
    End Function

    ''' <summary>Reads "symbol price volume" lines; '#' lines are comments.</summary>
    Private Shared Sub LoadPrices()
        For Each line In File.ReadAllLines(Path.Combine(Program.DataDir, "prices.txt"))
            Dim parts = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length < 3 OrElse parts(0).StartsWith("#") Then Continue For
            Dim price = Decimal.Parse(parts(1), CultureInfo.InvariantCulture)
            markets(parts(0)) = New Market With {.Open = price, .Last = price, .High = price, .Low = price, .Volume = Decimal.Parse(parts(2), CultureInfo.InvariantCulture)}
        Next
    End Sub

    ''' <summary>Sets a market's price up to 0.5% either way of its table price and adds a little volume.</summary>
    Private Shared Function Move(symbol As String) As Market
        Dim m = markets(symbol)
        m.Last = Math.Round(m.Open * CDec(1 + (rnd.NextDouble() - 0.5) / 100), If(m.Open >= 1, 2, 8))
        m.High = Math.Max(m.High, m.Last)
        m.Low = Math.Min(m.Low, m.Last)
        m.Volume = Math.Round(m.Volume * CDec(1 + rnd.NextDouble() / 1000), 4)
        Return m
    End Function

    ''' <summary>Single and batch shape: every number as a string.</summary>
    Private Shared Function Plain(symbol As String) As JObject
        Dim m = Move(symbol)
        Dim text = Function(d As Decimal) d.ToString(CultureInfo.InvariantCulture)
        Return New JObject(New JProperty("symbol", symbol), New JProperty("lastPrice", text(m.Last)), New JProperty("openPrice", text(m.Open)),
                           New JProperty("highPrice", text(m.High)), New JProperty("lowPrice", text(m.Low)), New JProperty("priceChange", text(m.Last - m.Open)),
                           New JProperty("priceChangePercent", text(Math.Round((m.Last - m.Open) / m.Open * 100, 2))), New JProperty("volume", text(m.Volume)),
                           New JProperty("quoteVolume", text(Math.Round(m.Volume * m.Last, 2))), New JProperty("closeTime", DateTimeOffset.UtcNow.ToUnixTimeMilliseconds()))
    End Function

    ''' <summary>Symbol-list shape: numbers, and no percent (the database computes it).</summary>
    Private Shared Function Listed(symbol As String) As JObject
        Dim m = Move(symbol)
        Return New JObject(New JProperty("market", symbol), New JProperty("trade_price", m.Last), New JProperty("prev_closing_price", m.Open),
                           New JProperty("high_price", m.High), New JProperty("low_price", m.Low), New JProperty("signed_change_price", m.Last - m.Open),
                           New JProperty("acc_trade_volume_24h", m.Volume))
    End Function

    Private Shared Function Unknown(status As Integer, symbol As String) As StubResponse
        Return New StubResponse(status, New JObject(New JProperty("error", "unknown symbol: " & symbol)).ToString())
    End Function
End Class
