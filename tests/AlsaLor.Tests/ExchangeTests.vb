''' <summary>
''' Checks the shared lookup functions against what LoadSettingsAsync builds from the shipped
''' database and from a custom .bti file written to the preference folder. It also checks that a
''' manual row added through ManualItemAddToTicker is filled from its field dictionary. The first
''' test deletes its custom file and reloads afterwards, so later tests see only the shipped data.
''' The second removes its row and manual values and saves the ticker data.
''' </summary>
Public Class ExchangeTests
    ''' <summary>
    ''' One exchange, "testexc", with one coin; the coin's quotename is what getNameBySymbol gives
    ''' for BBB.
    ''' </summary>
    Private Const CustomFile As String = "<database><exchange id=""testexc"" name=""Test Exchange""><api>http://127.0.0.1/t?s=%s</api>" &
        "<datacurrent>$.last</datacurrent><coin symbol=""AAA-BBB"" name=""Aaa Coin"" base=""AAA"" quote=""BBB"" desc=""Aaa / Bbb"" quotename=""Bbb Coin"" /></exchange></database>"

    <Fact>
    Public Sub TheDatabaseAndACustomFileGiveTheLookups()
        Dim f = TestEnv.Main()
        ' Written before loading, so the load includes this exchange, as the assertions below
        ' show.
        Dim custom = Path.Combine(dirPref(), "custom_exchangetests.bti")
        File.WriteAllText(custom, CustomFile)
        Try
            UiAwait(Function() LoadSettingsAsync(False))
            ' The shipped database
            Assert.Equal("Binance", getExcNameByKey("binance|ETHBTC"))
            Assert.Equal("Ethereum", getCoinNameByKey("binance|ETHBTC"))
            Assert.Equal("ETH", getCoinBaseByKey("binance|ETHBTC"))
            Assert.Equal("BTC", getCoinQuoteByKey("binance|ETHBTC"))
            Assert.Equal("USD", currency_code(0))
            Assert.Equal("South Korean Won", getNameBySymbol("KRW"))
            ' The custom file adds its exchange
            Assert.Equal("Test Exchange", getExcNameByKey("testexc|AAA-BBB"))
            Assert.Equal("Aaa / Bbb", getCoinDescByKey("testexc|AAA-BBB"))
            Assert.Equal("AAA", getCoinBaseByKey("testexc|AAA-BBB"))
            Assert.Equal("BBB", getCoinQuoteByKey("testexc|AAA-BBB"))
            Assert.Equal("Bbb Coin", getNameBySymbol("BBB"))
            Assert.Equal("$.last", dic_exc("testexc")("datacurrent"))
            Assert.Equal("http://127.0.0.1/t?s=%s", exc_api(getIndexByExcID("testexc")))
            ' An unknown exchange id gives -1, and a symbol the exchange does not list is not a
            ' current key.
            Assert.Equal(-1, getIndexByExcID("nosuchexchange"))
            Assert.False(existCurrentKey("testexc|ZZZ"))
            ' An alias set in the window names the coin; the base name stays the database's.
            Ui(Sub() CallPrivate(f, "editAlias", "My Coin", "testexc|AAA-BBB", False))
            Assert.Equal("My Coin", getCoinNameByKey("testexc|AAA-BBB"))
            Assert.Equal("Aaa Coin", getBaseNameByKey("testexc|AAA-BBB"))
            ' An empty alias with True puts the database name back, as the next assertion checks.
            Ui(Sub() CallPrivate(f, "editAlias", "", "testexc|AAA-BBB", True))
            Assert.Equal("Aaa Coin", getCoinNameByKey("testexc|AAA-BBB"))
        Finally
            File.Delete(custom)
            ' Reloading after the delete drops testexc from the lookups for later tests.
            UiAwait(Function() LoadSettingsAsync(False))
        End Try
    End Sub

    <Fact>
    Public Sub AManualRowIsFilledFromItsFields()
        Dim f = TestEnv.Main()
        UiAwait(Function() LoadSettingsAsync(False))
        ' The key becomes "manual|" plus the symbol; the other names match the dialog's manual
        ' inputs.
        Dim fields As New Dictionary(Of String, String) From {{"__excid__", "manual"}, {"symbol", "XYZEUR"}, {"base", "XYZ"}, {"quote", "EUR"},
            {"url", "http://127.0.0.1/x"}, {"path", "$.p"}}
        Try
            Ui(Sub() f.ManualItemAddToTicker(fields))
            Dim row = Ui(Function() f.listTicker.Items.Cast(Of ListViewItem).First(Function(x) x.Tag = "manual|XYZEUR"))
            Assert.Equal("XYZ", Ui(Function() row.Text))
            ' The description column joins base and quote with " / ".
            Assert.Equal("XYZ / EUR", Ui(Function() row.SubItems(2).Text))
            Assert.Equal("EUR", getCoinQuoteByKey("manual|XYZEUR"))
            Assert.True(existCurrentKey("manual|XYZEUR"))
        Finally
            Ui(Sub()
                   For Each item As ListViewItem In f.listTicker.Items.Cast(Of ListViewItem).Where(Function(x) x.Tag = "manual|XYZEUR").ToList()
                       item.Remove()
                   Next
                   dic_manualvalues.Remove("manual|XYZEUR")
                   ' Persists the list without the test row, so the next load does not bring it
                   ' back.
                   CallPrivate(f, "saveTickerData")
               End Sub)
        End Try
    End Sub
End Class
