''' <summary>
''' Drives the add-coin dialog on the UI thread. It opens the dialog through the main window's
''' private click handler, selects a database coin, then fills a manual exchange's fields, pressing
''' Add each time. Rows are found by their Tag key in the main window's ticker list. The Finally
''' block removes what was added, saves the ticker data and closes the dialog, so later tests start
''' from the same list.
''' </summary>
Public Class AddCoinTests
    ''' <summary>Presses the dialog's add button once generateTicker has enabled it again.</summary>
    Private Sub PressAdd(dialog As AlsaLor.frmadd)
        ' Polls up to 100 times, 100 ms apart, for about ten seconds in all; the click below
        ' happens even if the button never came back enabled.
        For i As Integer = 1 To 100
            If Ui(Function() dialog.btnAddToTicker.Enabled) Then Exit For
            Thread.Sleep(100)
        Next
        Ui(Sub() dialog.btnAddToTicker.PerformClick())
    End Sub

    Private Function Rows(f As AlsaLor.frmmain, key As String) As List(Of ListViewItem)
        ' A row's Tag holds its "exchange|symbol" key; returning a list lets callers check the
        ' count or take Single.
        Return Ui(Function() f.listTicker.Items.Cast(Of ListViewItem).Where(Function(x) x.Tag = key).ToList())
    End Function

    <Fact>
    Public Sub TheDialogAddsADatabaseCoinAndAManualCoinOnce()
        Dim f = TestEnv.Main()
        UiAwait(Function() LoadSettingsAsync(False))
        Dim dialog = Ui(Function()
                            CallPrivate(f, "btnAddCrypto_Click", f, EventArgs.Empty)
                            Return AlsaLor.My.MyProject.Forms.frmadd
                        End Function)
        Try
            ' A coin of the database: choose its exchange and the coin, press Add, then again.
            Ui(Sub()
                   dialog.cboExchange.SelectedItem = "Binance"
                   dialog.listCoins.Items("binance|ETHBTC").Selected = True
               End Sub)
            PressAdd(dialog)
            ' Single fails if the press gave no row or more than one.
            Dim row = Rows(f, "binance|ETHBTC").Single()
            Assert.Equal({"Ethereum", "Binance", "ETHBTC", "ETH", "BTC"}, Ui(Function() {row.Text, row.SubItems(1).Text, row.SubItems(3).Text, row.SubItems(4).Text, row.SubItems(5).Text}))
            ' Cleared under its lock so the "already exists" check below sees only what the second
            ' press produced.
            SyncLock TestEnv.Messages
                TestEnv.Messages.Clear()
            End SyncLock
            PressAdd(dialog)
            Assert.Single(Rows(f, "binance|ETHBTC"))
            Assert.Contains(TestEnv.Messages, Function(m) m.Contains("already exists"))

            ' A manual exchange: one input per field, "__excid__" set by the dialog.
            Ui(Sub()
                   dialog.cboExchange.SelectedItem = getExcNameByExcID("manual")
                   For Each kv In {"symbol=QQQUSD", "base=QQQ", "quote=USD", "url=http://127.0.0.1/q", "path=$.p"}
                       ' Each "name=value" pair is split on "="; the name picks the panManual
                       ' control of that name.
                       dialog.panManual.Controls(Split(kv, "=")(0)).Text = Split(kv, "=")(1)
                   Next
               End Sub)
            PressAdd(dialog)
            row = Rows(f, "manual|QQQUSD").Single()
            Assert.Equal({"QQQ", getExcNameByExcID("manual"), "QQQUSD", "QQQ", "USD"}, Ui(Function() {row.Text, row.SubItems(1).Text, row.SubItems(3).Text, row.SubItems(4).Text, row.SubItems(5).Text}))
            ' The manual fields are kept in dic_manualvalues under the row key.
            Assert.Equal("$.p", dic_manualvalues("manual|QQQUSD")("path"))
        Finally
            Ui(Sub()
                   For Each item As ListViewItem In f.listTicker.Items.Cast(Of ListViewItem).Where(Function(x) x.Tag = "binance|ETHBTC" OrElse x.Tag = "manual|QQQUSD").ToList()
                       item.Remove()
                   Next
                   dic_manualvalues.Remove("manual|QQQUSD")
                   ' Saving after the removal writes the list without this test's rows.
                   CallPrivate(f, "saveTickerData")
                   dialog.Close()
               End Sub)
        End Try
    End Sub
End Class
