' Stand-in for the rate answers of the program's own web service (service_url): forex.php (fiat
' rates) and coins.php (the coins' USD prices), computed from the table in stubs/rates.txt.
Public Class RatesStub
    ''' <summary>
    ''' forex.php?base=EUR gives {"base":"EUR","rates":{"USD":1.25,...}}: how many units of each fiat
    ''' currency one unit of the base is worth. coins.php gives {"BTC":64000,...}: each coin's price
    ''' in USD. An unknown base is answered 404.
    ''' </summary>
    Public Shared Function Answer(name As String, query As Specialized.NameValueCollection) As StubResponse
        ' code -> (kind, value in USD)
        Dim table As New Dictionary(Of String, Tuple(Of String, Decimal))
        For Each line As String In File.ReadAllLines(Path.Combine(Program.DataDir, "rates.txt"))
            Dim parts = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length = 3 AndAlso Not line.StartsWith("#") Then table(parts(0)) = Tuple.Create(parts(1), Decimal.Parse(parts(2), Globalization.CultureInfo.InvariantCulture))
        Next
        Dim result As New Newtonsoft.Json.Linq.JObject()
        If name.StartsWith("forex") Then
            Dim base As String = If(query("base"), "USD").ToUpper
            If Not table.ContainsKey(base) OrElse table(base).Item1 <> "fiat" Then Return New StubResponse(404, "unknown base", "text/plain")
            Dim rates As New Newtonsoft.Json.Linq.JObject()
            For Each kv In table.Where(Function(x) x.Value.Item1 = "fiat")
                rates(kv.Key) = table(base).Item2 / kv.Value.Item2
            Next
            result("base") = base
            result("rates") = rates
        Else
            For Each kv In table.Where(Function(x) x.Value.Item1 = "coin")
                result(kv.Key) = kv.Value.Item2
            Next
        End If
        Return New StubResponse(200, result.ToString(Newtonsoft.Json.Formatting.None))
    End Function
End Class
