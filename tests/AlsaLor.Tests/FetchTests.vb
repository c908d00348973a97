Imports Newtonsoft.Json.Linq

''' <summary>
''' Fetching prices through generateTicker's own path, from the exchange stand-in, on rows of the
''' local exchanges of stubs/custom_local.bti.
''' </summary>
Public Class FetchTests
    ''' <summary>The program's shared handler with a count of the requests sent through it.</summary>
    Private Class CountingHandler
        Inherits HttpClientHandler
        Public ReadOnly Requests As New List(Of String)
        ''' <summary>While set, every request is answered 503 without reaching the stand-in.</summary>
        Public Failing As Boolean

        Protected Overrides Function SendAsync(request As HttpRequestMessage, cancellationToken As Threading.CancellationToken) As Task(Of HttpResponseMessage)
            SyncLock Requests
                Requests.Add(request.Method.ToString() & " " & request.RequestUri.ToString())
            End SyncLock
            If Failing Then Return Task.FromResult(New HttpResponseMessage(Net.HttpStatusCode.ServiceUnavailable))
            Return MyBase.SendAsync(request, cancellationToken)
        End Function
    End Class

    ''' <summary>Loads the local exchanges, adds the rows, runs cycles, and removes the rows again.</summary>
    Private Sub RunCycles(keys As String(), cycles As Integer, check As Action(Of AlsaLor.frmmain, CountingHandler, Integer))
        Dim f = TestEnv.Main()
        UseLocalExchanges()
        Dim saved = AlsaLor.modPref.defaultHandler
        Dim counting As New CountingHandler()
        Dim added As New List(Of ListViewItem)
        Dim wasBar As Boolean
        Try
            Ui(Sub()
                   ' The bar is open, so each cycle writes its page.
                   wasBar = f.chkBarWidget.Checked
                   f.chkBarWidget.Checked = True
                   For Each key In keys
                       ' As frmadd's list: a created ListView whose selected item is named by the key.
                       Using lv As New ListView()
                           lv.CreateControl()
                           lv.Items.Add(key, key, "").Selected = True
                           f.ItemAddToTicker(lv)
                       End Using
                       Dim last = f.listTicker.Items(f.listTicker.Items.Count - 1)
                       If CStr(last.Tag) = key Then added.Add(last)
                   Next
               End Sub)
            Assert.Equal(keys, added.Select(Function(it) CStr(it.Tag)).ToArray())
            For c = 1 To cycles
                ' A cycle the timer started runs to its end first; the next starts 30 ticks later.
                UiAwait(Async Function()
                            While f.inGeneration
                                Await Task.Delay(50)
                            End While
                            AlsaLor.modPref.defaultHandler = counting
                            Await f.generateTicker()
                        End Function)
                Ui(Sub() check(f, counting, c))
            Next
        Finally
            AlsaLor.modPref.defaultHandler = saved
            Ui(Sub()
                   For Each it In added
                       f.listTicker.Items.Remove(it)
                   Next
                   CallPrivate(f, "saveTickerData")
                   f.chkBarWidget.Checked = wasBar
               End Sub)
        End Try
    End Sub

    Private Shared Function Row(f As AlsaLor.frmmain, key As String) As ListViewItem
        Return f.listTicker.Items.Cast(Of ListViewItem).First(Function(it) CStr(it.Tag) = key)
    End Function

    Private Shared Function Num(text As String) As Decimal
        Return Decimal.Parse(text, NumberStyles.Any, CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub CycleFillsColumnsFromTheAnswersAndAsksABatchExchangeOnce()
        Dim prices As New List(Of Decimal)
        RunCycles({"local_batch|BTCUSD", "local_batch|ETHUSD", "local_single|ETHBTC"}, 2,
                  Sub(f, counting, cycle)
                      ' One request per exchange and cycle: the batch answer serves both its rows.
                      Assert.Equal(cycle, counting.Requests.Where(Function(r) r.Contains("/exchange/batch/tickers")).Count())
                      Assert.Equal(cycle, counting.Requests.Where(Function(r) r.Contains("/exchange/single/ticker?symbol=ETHBTC")).Count())
                      Dim answer = CType(GetPrivate(f, "temporaryJObject"), Dictionary(Of String, JToken))("local_batch")
                      For Each symbol In {"BTCUSD", "ETHUSD"}
                          Dim m = answer.SelectToken("$[?(@.symbol=='" & symbol & "')]")
                          Dim it = Row(f, "local_batch|" & symbol)
                          Assert.Equal(Num(m("lastPrice")), CDec(it.SubItems(8).Tag))
                          Assert.EndsWith(" USD", it.SubItems(8).Text)
                          Assert.Equal(Num(m("priceChange")) & "|" & Num(m("priceChangePercent")), CStr(it.SubItems(13).Tag))
                          Assert.Contains("%", it.SubItems(13).Text)
                          Assert.Equal(Num(m("volume")) & "|" & Num(m("quoteVolume")), CStr(it.SubItems(14).Tag))
                          prices.Add(CDec(it.SubItems(8).Tag))
                      Next
                      Assert.InRange(CDec(Row(f, "local_single|ETHBTC").SubItems(8).Tag), 0.0487D, 0.0497D)
                  End Sub)
        ' The stand-in moves its prices on every request, so the second cycle shows new ones.
        Assert.NotEqual(prices(0), prices(2))
    End Sub

    <Fact>
    Public Sub FailedRequestShowsDashWhilePostAndEvalRowsAreFilled()
        RunCycles({"local_single|NOPEUSD", "local_post|SOLUSD", "local_multi|LTCUSD"}, 1,
                  Sub(f, counting, cycle)
                      ' The POST body names the coin; pxE8 with currentdivide 8 is the price.
                      Assert.Contains("POST " & TestEnv.StubUrl & "exchange/post/info", counting.Requests)
                      Assert.InRange(CDec(Row(f, "local_post|SOLUSD").SubItems(8).Tag), 148D, 152D)
                      ' The percent of local_multi is an eval: expression over price and previous close.
                      Dim multi = Row(f, "local_multi|LTCUSD")
                      Dim price = CDec(multi.SubItems(8).Tag)
                      Dim parts = CStr(multi.SubItems(13).Tag).Split("|"c)
                      Assert.InRange(price, 84D, 86D)
                      Assert.Equal(Math.Round((price - 85D) / 85D * 100, 6), Math.Round(CDec(parts(1)), 6))
                      ' The unknown coin's request is answered 404: the bar shows '-' for it.
                      Dim page = File.ReadAllText(Path.Combine(TestEnv.DataDir, "template", f.cboskin.Text, "_generated_bar.html"))
                      Assert.Contains("<span class=""name"">Nope Coin</span><span class=""value"">- USD</span>", page)
                      Assert.Contains("<span class=""name"">Solana</span><span class=""value"">1", page)
                  End Sub)
    End Sub

    <Fact>
    Public Sub MyAmountAndPriceGiveTotalAndProfitAndAreKept()
        Dim listFile = Path.Combine(TestEnv.DataDir, "ticker.list")
        RunCycles({"local_single|BTCUSD"}, 1,
                  Sub(f, counting, cycle)
                      Dim it = Row(f, "local_single|BTCUSD")
                      Dim price = CDec(it.SubItems(8).Tag)
                      Dim handle = f.listTicker.Handle
                      f.listTicker.SelectedItems.Clear()
                      it.Selected = True
                      f.txtMyAmount.Text = "2"
                      f.txtMyPrice.Text = "60000"
                      f.txtMyNote.Text = "long"
                      CallPrivate(f, "btnSetMyAmount_Click", f.btnSetMyAmount, EventArgs.Empty)
                      Assert.Equal(2 * price, CDec(it.SubItems(7).Tag))
                      Assert.Equal(2 * (price - 60000D), CDec(CStr(it.SubItems(11).Tag).Split("|"c)(0)))
                      ' A non-number amount is refused with a message; the stored one stays.
                      SyncLock Messages
                          Messages.Clear()
                      End SyncLock
                      f.txtMyAmount.Text = "two"
                      CallPrivate(f, "btnSetMyAmount_Click", f.btnSetMyAmount, EventArgs.Empty)
                      Assert.Contains(Messages, Function(m) m.StartsWith("Invalid number pattern"))
                      Dim doc As New XmlDocument()
                      doc.Load(listFile)
                      Dim saved = doc.SelectSingleNode("/ticker/item[exchange_id='local_single' and coin_symbol='BTCUSD']")
                      Assert.Equal("2|60000|long", saved("my_amount").InnerText & "|" & saved("my_price").InnerText & "|" & saved("my_note").InnerText)
                  End Sub)
    End Sub

    <Fact>
    Public Sub UserExchangeFillsSplitSymbolsAndNamesInItsAddresses()
        ' The symbol's parts and the base's name fill the request; the trade link names base and quote.
        Dim userFile = Path.Combine(TestEnv.DataDir, "custom_split.bti")
        File.WriteAllText(userFile, "<database version=""1""><exchange id=""local_split"" name=""Local Split"">" &
            "<api>" & TestEnv.StubUrl & "exchange/single/ticker?symbol=%sdash0%sdash1&amp;name=%bn</api><link>" & TestEnv.StubUrl & "</link>" &
            "<tradelink>" & TestEnv.StubUrl & "trade/%bn/%qn/%b</tradelink><datacurrent>$.lastPrice</datacurrent>" &
            "<coin symbol=""BTC-USD"" name=""Bitcoin"" base=""BTC"" quote=""USD"" desc=""Bitcoin"" quotename=""US Dollar"" /></exchange></database>")
        Try
            RunCycles({"local_split|BTC-USD"}, 1,
                      Sub(f, counting, cycle)
                          Assert.Contains("GET " & TestEnv.StubUrl & "exchange/single/ticker?symbol=BTCUSD&name=Bitcoin", counting.Requests)
                          Dim it = Row(f, "local_split|BTC-USD")
                          Assert.InRange(CDec(it.SubItems(8).Tag), 64000D, 66000D)
                          Dim handle = f.listTicker.Handle
                          f.listTicker.SelectedItems.Clear()
                          it.Selected = True
                          Assert.Equal(TestEnv.StubUrl & "trade/Bitcoin/US Dollar/BTC", CStr(f.btnTrade.Tag))
                      End Sub)
        Finally
            File.Delete(userFile)
        End Try
    End Sub

    <Fact>
    Public Sub TrimmingZerosLeavesExponentFormsWhole()
        Dim trim = GetType(AlsaLor.frmmain).GetMethod("GetTruncated", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(String)}, Nothing)
        Dim f = TestEnv.Main()
        Assert.Equal("12.5", trim.Invoke(f, {"12.500"}))
        Assert.Equal("1.5E-10", trim.Invoke(f, {"1.5E-10"}))
    End Sub

    ''' <summary>Calls run with one alarm (a conditional.list Tag) in force, then removes the alarm.</summary>
    Private Sub WithAlarm(tag As String, run As Action)
        Dim f = TestEnv.Main()
        Dim cond As New ListViewItem("cond") With {.Tag = tag}
        Dim wasConditional As Boolean
        Ui(Sub()
               wasConditional = f.chkConditional.Checked
               f.chkConditional.Checked = True
               f.listCond.Items.Add(cond).Checked = True
           End Sub)
        Try
            run()
        Finally
            Ui(Sub()
                   f.listCond.Items.Remove(cond)
                   CallPrivate(f, "saveCondData")
                   f.chkConditional.Checked = wasConditional
               End Sub)
        End Try
    End Sub

    ''' <summary>Closes the newest alarm pop-up and returns its text; Nothing when none is open.</summary>
    Private Shared Function TakeAlert() As String
        Dim alert = Application.OpenForms.OfType(Of AlsaLor.frmalert).LastOrDefault()
        If alert Is Nothing Then Return Nothing
        alert.Close()
        Return alert.labMsg.Text
    End Function

    <Fact>
    Public Sub PriceAboveAnAlarmOpensThePopUpAndTurnsTheAlarmOff()
        WithAlarm("local_single|BTCUSD|0|1|3|sell now|on",
                  Sub()
                      RunCycles({"local_single|BTCUSD"}, 1,
                                Sub(g, counting, cycle)
                                    Dim text = TakeAlert()
                                    Assert.StartsWith("[Bitcoin] of [Local Single] is now above 1 USD (", text)
                                    Assert.EndsWith("sell now", text)
                                End Sub)
                      Dim doc As New XmlDocument()
                      doc.Load(Path.Combine(TestEnv.DataDir, "conditional.list"))
                      Assert.Equal("off", doc.SelectSingleNode("/conditional/item[exchange_id='local_single' and coin_symbol='BTCUSD']/alarm_trigger").InnerText)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ChangeAlarmAfterAFailedFetchKeepsTheRowOnTheBar()
        ' Cycle 2 fails, so cycle 3 finds no price of the previous cycle to compare with.
        WithAlarm("local_single|BTCUSD|3|1000000|3|moved|on",
                  Sub() RunCycles({"local_single|BTCUSD"}, 3,
                                  Sub(f, counting, cycle)
                                      counting.Failing = (cycle = 1)
                                      Dim page = File.ReadAllText(Path.Combine(TestEnv.DataDir, "template", f.cboskin.Text, "_generated_bar.html"))
                                      Assert.Contains("<span class=""name"">Bitcoin</span><span class=""value"">" & If(cycle = 2, "- ", "6"), page)
                                  End Sub))
    End Sub

    <Fact>
    Public Sub HundredCycleChangeAlarmFiresAHundredCyclesAfterTheFirstPrice()
        Dim fired As Integer = 0
        ' The cycle counter may stand anywhere when the row comes in: the alarm fires once the
        ' counter has come round to the slot that holds the row's price of 100 cycles before.
        WithAlarm("local_single|BTCUSD|7|0|3|moved|on",
                  Sub() RunCycles({"local_single|BTCUSD"}, 202,
                                  Sub(f, counting, cycle)
                                      If TakeAlert() IsNot Nothing AndAlso fired = 0 Then fired = cycle
                                  End Sub))
        Assert.InRange(fired, 101, 202)
    End Sub
End Class
