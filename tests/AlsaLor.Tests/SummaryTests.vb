Public Class SummaryTests
    ''' <summary>Value of one unit in USD, from the stand-in's rate table.</summary>
    Private Shared Function UsdValue(code As String) As Double
        Dim line = File.ReadAllLines(Path.Combine(StubServer.Program.DataDir, "rates.txt")).First(Function(x) x.StartsWith(code & " "))
        Return Double.Parse(line.Split(" "c)(2), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Adds manual rows (symbol, quote, amount, price) with the Tags a fetch leaves, chooses EUR in
    ''' cboCurrency as a user does, and returns calcSummaryAsync(True)'s pairs; the rows and the
    ''' currency are put back afterwards.
    ''' </summary>
    Private Shared Function Summarize(f As AlsaLor.frmmain, rows As Object(,), check As Action(Of Dictionary(Of String, Double))) As Boolean
        setPref("service_url", TestEnv.StubUrl & "service/")
        Dim previous = Ui(Function() f.cboCurrency.SelectedIndex)
        Try
            Ui(Sub()
                   For r = 0 To rows.GetLength(0) - 1
                       f.ManualItemAddToTicker(New Dictionary(Of String, String) From {{"__excid__", "manual"}, {"symbol", rows(r, 0)}, {"base", rows(r, 0)},
                           {"quote", rows(r, 1)}, {"url", "http://127.0.0.1/x"}, {"path", "$.p"}})
                       Dim item = f.listTicker.Items.Cast(Of ListViewItem).First(Function(x) x.Tag = "manual|" & rows(r, 0))
                       item.SubItems(6).Text = rows(r, 2).ToString
                       item.SubItems(8).Tag = CDec(rows(r, 3))
                       item.SubItems(7).Tag = CDec(rows(r, 2)) * CDec(rows(r, 3))
                   Next
                   f.cboCurrency.SelectedIndex = currency_code.IndexOf("EUR")
               End Sub)
            Dim t As Task(Of String) = Nothing
            UiAwait(Function()
                        t = CallPrivate(f, "calcSummaryAsync", True)
                        Return t
                    End Function)
            check(t.Result.Split(";"c).ToDictionary(Function(x) x.Split("="c)(0), Function(x) Double.Parse(x.Split("="c)(1))))
        Finally
            Ui(Sub()
                   f.cboCurrency.SelectedIndex = previous
                   For Each item As ListViewItem In f.listTicker.Items.Cast(Of ListViewItem).Where(Function(x) x.Tag.ToString.StartsWith("manual|SUMT")).ToList()
                       dic_manualvalues.Remove(item.Tag)
                       item.Remove()
                   Next
                   CallPrivate(f, "saveTickerData")
               End Sub)
        End Try
        Return True
    End Function

    Private Shared Sub AssertCell(f As AlsaLor.frmmain, symbol As String, column As Integer, expected As Double)
        Dim tag = Ui(Function() f.listTicker.Items.Cast(Of ListViewItem).First(Function(x) x.Tag = "manual|" & symbol).SubItems(column).Tag)
        Assert.Equal(expected, Double.Parse(tag), 6)
    End Sub

    <Fact>
    Public Sub RowsInUsdAndBtcAreConvertedToEurAndSummed()
        Dim f = TestEnv.Main()
        Dim usd = UsdValue("USD") / UsdValue("EUR")
        Dim btc = UsdValue("BTC") / UsdValue("EUR")
        Summarize(f, {{"SUMTA", "USD", 4, 2.5}, {"SUMTB", "USD", 0.5, 100}, {"SUMTC", "BTC", 2, 0.05}},
                  Sub(summary)
                      ' Column 15: the price, column 9: the total, both in EUR.
                      AssertCell(f, "SUMTA", 15, 2.5 * usd)
                      AssertCell(f, "SUMTA", 9, 10 * usd)
                      AssertCell(f, "SUMTB", 15, 100 * usd)
                      AssertCell(f, "SUMTB", 9, 50 * usd)
                      AssertCell(f, "SUMTC", 15, 0.05 * btc)
                      AssertCell(f, "SUMTC", 9, 0.1 * btc)
                      Assert.Equal(60, summary("USD"), 6)
                      Assert.Equal(0.1, summary("BTC"), 6)
                      Assert.Equal(60 * usd + 0.1 * btc, summary("__EUR"), 6)
                      Assert.Contains(Math.Truncate(60 * usd + 0.1 * btc).ToString & " EUR", Ui(Function() f.labTotalBalance.Text.Replace(",", "").Replace(".00 ", " ")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub AQuoteWithoutRateIsLeftOutOfTheGrandTotal()
        Dim f = TestEnv.Main()
        Summarize(f, {{"SUMTD", "USD", 1, 10}, {"SUMTE", "NORATE", 5, 1}},
                  Sub(summary)
                      AssertCell(f, "SUMTE", 9, 0)
                      AssertCell(f, "SUMTE", 15, 0)
                      Assert.Equal("", Ui(Function() f.listTicker.Items.Cast(Of ListViewItem).First(Function(x) x.Tag = "manual|SUMTE").SubItems(9).Text))
                      Assert.Equal(5, summary("NORATE"), 6)
                      Assert.Equal(10 * UsdValue("USD") / UsdValue("EUR"), summary("__EUR"), 6)
                  End Sub)
    End Sub
End Class
