' Holds part of the main form: the ticker list's column-toggle context menu and column-order
' reset, applying localized text to controls, turning an exchange's JSON ticker response into a
' dictionary of named fields, and logging session, power and display events. In digestTicker, each
' field is read the same way. It fetches a per-exchange setting through getValueOfKeyFromExcID,
' then either evaluates an "eval:" expression with ProcessEvalEquation or resolves a JSONPath
' template with stringSymbolizerByKey and selects from the parsed token. In batch mode, the parsed
' token is shared across coins through temporaryJObject, keyed by exchange id. overrideLanguage
' first applies langDic by control name, then sets column headers, menu items and combo lists from
' specific keys.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text.Encoding
Imports Newtonsoft.Json.Linq
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Threading
Imports System.Net.Http
Imports System.Linq
Imports Newtonsoft.Json
Imports System.Drawing
Imports System.Data.Odbc
Imports System.ComponentModel.ByteConverter
Imports System.Windows.Forms
Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' Shows the column menu only when the cursor is inside the top strip of the list. The strip's
    ''' height is taken as the larger of the system menu and caption heights, as an estimate of the
    ''' header height. Anywhere else, the menu is cancelled. The items are rebuilt on every opening,
    ''' so they reflect the current column order and widths.
    ''' </summary>
    Private Sub menuStripForTicker_Opening(sender As Object, e As CancelEventArgs)
        Dim p As Point = listTicker.PointToClient(MousePosition)
        If New Rectangle(0, 0, listTicker.Width, Math.Max(SystemInformation.MenuHeight, SystemInformation.CaptionHeight)).Contains(p) Then
            menuStripForTicker.Items.Clear()

            ' Collects each column's DisplayIndex by column position, so that displayIndex(c)
            ' tells where column c is currently shown.
            Dim listDisplayIndex As New List(Of Integer)

            For i = 0 To listTicker.Columns.Count - 1
                listDisplayIndex.Add(listTicker.Columns(i).DisplayIndex)
            Next

            Dim displayIndex = listDisplayIndex.ToArray()

            Dim toggleHandler As ColumnToggleHandler = Nothing
            ' Walks display positions in order. Array.IndexOf finds the column shown at position
            ' i. Example: DisplayIndex values [2,0,1] give columns 1, 2, 0 for i = 0, 1, 2, so the
            ' menu matches the on-screen order.
            For i = 0 To listTicker.Columns.Count - 1
                ' A new handler per column binds each menu item's click delegate to its own
                ' ColumnIndex. The previous handler is passed into each new one's constructor.
                toggleHandler = New ColumnToggleHandler(toggleHandler)
                toggleHandler.Owner = Me
                toggleHandler.ColumnIndex = Array.IndexOf(displayIndex, i)
                menuStripForTicker.Items.Add(listTicker.Columns(toggleHandler.ColumnIndex).Text, Nothing, AddressOf toggleHandler.OnToggle)
                ' A column of width 0 is treated as hidden, so its item is unchecked. The 0/1
                ' result converts to False/True for Checked.
                DirectCast(menuStripForTicker.Items(menuStripForTicker.Items.Count - 1), ToolStripMenuItem).Checked = If(listTicker.Columns(toggleHandler.ColumnIndex).Width = 0, 0, 1)
            Next

            menuStripForTicker.Refresh()
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Restores a fixed column order by assigning display positions 0 to 15 in ascending sequence.
    ''' Moving a column to position k only shifts columns at k or later, so positions already
    ''' assigned stay put and the final order matches this listing. On Error Resume Next lets the
    ''' remaining assignments run if one fails.
    ''' </summary>
    Private Sub ResetColumnOrder()
        On Error Resume Next
        colTickerName.DisplayIndex = 0
        colTickerDesc.DisplayIndex = 1
        colTickerExchange.DisplayIndex = 2
        colTickerPrice.DisplayIndex = 3
        colTickerLocal.DisplayIndex = 4
        colTickerChange.DisplayIndex = 5
        colTickerAmount.DisplayIndex = 6
        colTickerMyPrice.DisplayIndex = 7
        colTickerTotal.DisplayIndex = 8
        colTickerMyProfit.DisplayIndex = 9
        colTickerUSD.DisplayIndex = 10
        colTickerNote.DisplayIndex = 11
        colTickerBase.DisplayIndex = 12
        colTickerQuote.DisplayIndex = 13
        colTickerSymbol.DisplayIndex = 14
        colTickerVolume.DisplayIndex = 15
    End Sub
    ''' <summary>
    ''' Applies the loaded language strings. Column headers and menu items are not found by
    ''' Controls.Find, so they are set explicitly after the langDic pass. Later blocks overwrite
    ''' earlier ones: colTickerExchange first gets TextExchange, then ColTickerExchange if that key
    ''' also exists.
    ''' </summary>
    Private Sub overrideLanguage()
        printLog("Try to override language", False)
        ' Each langDic key is treated as a control name and searched through all nested
        ' containers. Only the first match receives the text. A failed assignment is logged and
        ' the loop moves on to the next key.
        For Each kvp As KeyValuePair(Of String, String) In langDic
            Dim key = kvp.Key
            Dim value = kvp.Value
            Dim objArr = Controls.Find(key, True)
            If Not objArr Is Nothing Then
                If objArr.Length > 0 Then
                    Try
                        objArr(0).Text = value
                    Catch ex As Exception
                        printLog("[Exception] failed to override language to control=" & key & ", with value=" & value, False)
                    End Try
                End If
            End If
        Next

        ' Shared keys set the same caption on ticker, condition and left-side condition columns at
        ' once. The per-column keys further down can then override individual headers.
        If Not getLang("TextExchange") Is Nothing Then
            colTickerExchange.Text = getLang("TextExchange")
            colCondExchange.Text = getLang("TextExchange")
            colCondLeftExchange.Text = getLang("TextExchange")
        End If

        If Not getLang("ColName") Is Nothing Then
            colTickerName.Text = getLang("ColName")
            colCondName.Text = getLang("ColName")
            colCondLeftName.Text = getLang("ColName")
        End If

        If Not getLang("TextSymbol") Is Nothing Then
            colTickerSymbol.Text = getLang("TextSymbol")
            colCondLeftDesc.Text = getLang("TextSymbol")
        End If

        If Not getLang("ColBase") Is Nothing Then
            colTickerBase.Text = getLang("ColBase")
        End If

        If Not getLang("ColQuote") Is Nothing Then
            colTickerQuote.Text = getLang("ColQuote")
        End If

        If Not getLang("TextCondition") Is Nothing Then
            colCondCondition.Text = getLang("TextCondition")
        End If

        If Not getLang("ColDescription") Is Nothing Then
            colTickerDesc.Text = getLang("ColDescription")
        End If

        If Not getLang("TextMyAmount") Is Nothing Then
            colTickerAmount.Text = getLang("TextMyAmount")
        End If

        If Not getLang("ColPrice") Is Nothing Then
            colTickerPrice.Text = getLang("ColPrice")
        End If


        If Not getLang("TextTotal") Is Nothing Then
            colTickerTotal.Text = getLang("TextTotal")
        End If

        If Not getLang("MenuPreference") Is Nothing Then
            PreferenceToolStripMenuItem.Text = getLang("MenuPreference")
        End If

        If Not getLang("MenuExit") Is Nothing Then
            ExitToolStripMenuItem.Text = getLang("MenuExit")
        End If

        If Not getLang("MenuUpdateTicker") Is Nothing Then
            UpdateTickerToolStripMenuItem.Text = getLang("MenuUpdateTicker")
        End If

        ' The pipe-separated translation replaces the list only when it has exactly as many
        ' entries as the existing items, so item positions keep their meaning. Example: "a|b|c" is
        ' applied only to a three-item combo. Any previous selection is lost and reset to the
        ' first item.
        If Not getLang("CboCondPost") Is Nothing Then
            Dim arrLang = Split(getLang("CboCondPost"), "|")
            If arrLang.Count = cboCondPost.Items.Count Then
                cboCondPost.Items.Clear()
                For Each sr In arrLang
                    cboCondPost.Items.Add(sr)
                Next
                cboCondPost.SelectedIndex = 0
            End If
        End If

        If Not getLang("CboCondPre") Is Nothing Then
            Dim arrLang = Split(getLang("CboCondPre"), "|")
            If arrLang.Count = cboCondPre.Items.Count Then
                cboCondPre.Items.Clear()
                For Each sr In arrLang
                    cboCondPre.Items.Add(sr)
                Next
                cboCondPre.SelectedIndex = 0
            End If
        End If

        If Not getLang("ColTickerExchange") Is Nothing Then
            colTickerExchange.Text = getLang("ColTickerExchange")
        End If

        If Not getLang("ColTickerDesc") Is Nothing Then
            colTickerDesc.Text = getLang("ColTickerDesc")
        End If

        If Not getLang("ColTickerSymbol") Is Nothing Then
            colTickerSymbol.Text = getLang("ColTickerSymbol")
        End If

        If Not getLang("ColTickerBase") Is Nothing Then
            colTickerBase.Text = getLang("ColTickerBase")
        End If

        If Not getLang("ColTickerQuote") Is Nothing Then
            colTickerQuote.Text = getLang("ColTickerQuote")
        End If

        If Not getLang("ColTickerAmount") Is Nothing Then
            colTickerAmount.Text = getLang("ColTickerAmount")
        End If

        If Not getLang("ColTickerTotal") Is Nothing Then
            colTickerTotal.Text = getLang("ColTickerTotal")
        End If
        If Not getLang("ColTickerPrice") Is Nothing Then
            colTickerPrice.Text = getLang("ColTickerPrice")
        End If
        ' The header is built from a prefix and the column key. If TextMy is missing, the default
        ' "My" is used, so a ColTickerUSD value of "USD" becomes "My USD".
        If Not getLang("ColTickerUSD") Is Nothing Then
            colTickerUSD.Text = getLang("TextMy", "My") & " " & getLang("ColTickerUSD")
        End If
        ' The same prefix pattern applies here, with "In" as the default when TextIn is missing.
        If Not getLang("ColTickerConv") Is Nothing Then
            colTickerLocal.Text = getLang("TextIn", "In") & " " & getLang("ColTickerConv")
        End If
        If Not getLang("ColTickerMyPrice") Is Nothing Then
            colTickerMyPrice.Text = getLang("ColTickerMyPrice")
        End If
        If Not getLang("ColTickerChange") Is Nothing Then
            colTickerChange.Text = getLang("ColTickerChange")
        End If
        If Not getLang("ColTickerMyProfit") Is Nothing Then
            colTickerMyProfit.Text = getLang("ColTickerMyProfit")
        End If
        If Not getLang("ColTickerVolume") Is Nothing Then
            colTickerVolume.Text = getLang("ColTickerVolume")
        End If


        If Not getLang("ColCondLeftName") Is Nothing Then
            colCondLeftName.Text = getLang("ColCondLeftName")
        End If

        If Not getLang("ColCondLeftExchange") Is Nothing Then
            colCondLeftExchange.Text = getLang("ColCondLeftExchange")
        End If

        If Not getLang("ColCondLeftDesc") Is Nothing Then
            colCondLeftDesc.Text = getLang("ColCondLeftDesc")
        End If

        If Not getLang("ColCondName") Is Nothing Then
            colCondName.Text = getLang("ColCondName")
        End If

        If Not getLang("ColCondExchange") Is Nothing Then
            colCondExchange.Text = getLang("ColCondExchange")
        End If

        If Not getLang("ColCondCondition") Is Nothing Then
            colCondCondition.Text = getLang("ColCondCondition")
        End If

        If Not getLang("ColCondMessage") Is Nothing Then
            colCondMessage.Text = getLang("ColCondMessage")
        End If

    End Sub
    ''' <summary>
    ''' Returns an exchange setting as a string, using "" when the setting is absent or any lookup
    ''' fails. The exchange's settings come from dic_exc. TryGetValue leaves str_val as Nothing on a
    ''' missing key, which is turned into "" below. Any runtime error in the lookups jumps to L0 and
    ''' also yields "".
    ''' </summary>
    Private Function getValueOfKeyFromExcID(excID As String, key As String, Optional symbol As String = "") As Object
        On Error GoTo L0
        Dim dic_val_ex = dic_exc(excID)
        Dim str_val = ""
        dic_val_ex.TryGetValue(key, str_val)

        ' For manual exchanges, and only when a symbol is given, the setting is treated as a
        ' template. Its variables are filled from dic_manualvalues, keyed "excID|symbol". Without
        ' a symbol, the raw template is returned. The calls in this file never pass a symbol.
        If isManualExchange(excID) Then
            If symbol <> "" Then
                Dim dic_val = dic_manualvalues(excID & "|" & symbol)
                str_val = ReplaceManualVariables(str_val, dic_val)
            End If

        End If

        If str_val Is Nothing Then
            Return ""
        End If
        Return str_val
L0:
        Return ""
    End Function
    ''' <summary>
    ''' Builds a field-name to string map for one coin on one exchange. The keys are batch, value,
    ''' volume, volume_quote, change, open, high, low, time and percent. Each field sits in its own
    ''' Try, so a failed field is logged and left out of the map while the other fields are still
    ''' filled. isBatchThanSingle switches every setting name to its "_batch" variant.
    ''' </summary>
    Private Function digestTicker(url As String, content As String, excID As String, coinSymbol As String, Optional isBatchType As Boolean = False, Optional isBatchThanSingle As Boolean = False) As Dictionary(Of String, String)
        ' The status text uses the localized template with %s replaced by the coin description,
        ' falling back to an English message.
        setStatusText(Replace(getLang("StatDigestTicker", "Digesting ticker data : " & getCoinDescByKey(excID & "|" & coinSymbol)), "%s", getCoinDescByKey(excID & "|" & coinSymbol)))
        Dim dicResult As New Dictionary(Of String, String)
        Dim obj As JToken = Nothing
        Dim coinKey = excID & "|" & coinSymbol
        ' In batch mode, an already parsed response for this exchange is reused. This lets several
        ' coins be read from one response without parsing content again.
        If isBatchType Then
            temporaryJObject.TryGetValue(excID, obj)
            If Not obj Is Nothing Then
                Debug.WriteLine("excid=" & excID & " batch available")
            End If
        End If

        If obj Is Nothing Then
            ' Parsing happens outside any Try, so malformed JSON throws out of this method to the
            ' caller. In batch mode, the parsed token is cached for later coins of the same
            ' exchange.
            obj = JToken.Parse(content)
            If isBatchType Then
                temporaryJObject(excID) = obj
            End If
        End If

        If obj Is Nothing Then
            printLog("[Error] abnormal serialized JObject, excid=" & excID, False)
            Return Nothing
        End If

        Dim coin_base = getCoinBaseByKey(coinKey)
        Dim coin_quote = getCoinQuoteByKey(coinKey)

        ' Records whether batch mode was used, alongside the extracted fields.
        dicResult.Add("batch", YesNoConvert(isBatchType))

        Try
            ' The setting is either "eval:" followed by an expression, evaluated against the token
            ' and the coin's base and quote, or a JSONPath template whose coin placeholders are
            ' filled by stringSymbolizerByKey. First throws when the path matches nothing, which
            ' lands in the Catch and leaves "value" absent.
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datacurrent_batch", "datacurrent")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("value", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                Dim price = obj.SelectTokens(finalPath).First.ToString()

                ' An optional setting scales the raw number down by a power of ten. Example: price
                ' "123456" with currentdivide "2" gives 123456 / 10^2 = 1234.56. Because Math.Pow
                ' returns Double, the division and its string form are Double rather than Decimal.
                If getValueOfKeyFromExcID(excID, "currentdivide") <> "" Then
                    Dim dprice = Decimal.Parse(price) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "currentdivide")))))
                    dicResult.Add("value", dprice.ToString)
                Else
                    dicResult.Add("value", price)
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'value' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datavolume_batch", "datavolume")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("volume", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)

                ' An empty resolved path means the field is not configured for this exchange. It
                ' is stored as "" instead of raising an error. The price block above has no such
                ' check.
                If finalPath = "" Then
                    dicResult.Add("volume", "")
                Else
                    Dim volume = obj.SelectTokens(finalPath).First.ToString()

                    If getValueOfKeyFromExcID(excID, "volumedivide") <> "" Then
                        Dim dvolume = Decimal.Parse(volume) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "volumedivide")))))
                        dicResult.Add("volume", dvolume.ToString)
                    Else
                        dicResult.Add("volume", volume)
                    End If
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'volume_base' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datavolume_quote_batch", "datavolume_quote")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("volume_quote", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)

                If finalPath = "" Then
                    dicResult.Add("volume_quote", "")
                Else
                    Dim volume_quote = obj.SelectTokens(finalPath).First.ToString()

                    ' Quote volume is scaled by the same volumedivide setting as base volume; it
                    ' has no setting of its own.
                    If getValueOfKeyFromExcID(excID, "volumedivide") <> "" Then
                        Dim dvolume_quote = Decimal.Parse(volume_quote) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "volumedivide")))))
                        dicResult.Add("volume_quote", dvolume_quote.ToString)
                    Else
                        dicResult.Add("volume_quote", volume_quote)
                    End If
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'volume_quote' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datachange_batch", "datachange")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("change", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                If finalPath = "" Then
                    dicResult.Add("change", "")
                Else
                    Dim change = obj.SelectTokens(finalPath).First.ToString()

                    If getValueOfKeyFromExcID(excID, "changedivide") <> "" Then
                        Dim dchange = Decimal.Parse(change) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "changedivide")))))
                        dicResult.Add("change", dchange.ToString)
                    Else
                        dicResult.Add("change", change)
                    End If
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'change' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try


        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "dataopen_batch", "dataopen")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("open", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                If finalPath = "" Then
                    dicResult.Add("open", "")
                Else
                    Dim open = obj.SelectTokens(finalPath).First.ToString()

                    If getValueOfKeyFromExcID(excID, "opendivide") <> "" Then
                        Dim dopen = Decimal.Parse(open) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "opendivide")))))
                        dicResult.Add("open", dopen.ToString)
                    Else
                        dicResult.Add("open", open)
                    End If
                End If
            End If

        Catch ex As Exception
            printLog("[Exception] could not fetch 'open' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datahigh_batch", "datahigh")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("high", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                If finalPath = "" Then
                    dicResult.Add("high", "")
                Else
                    Dim high = obj.SelectTokens(finalPath).First.ToString()

                    If getValueOfKeyFromExcID(excID, "highdivide") <> "" Then
                        Dim dhigh = Decimal.Parse(high) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "highdivide")))))
                        dicResult.Add("high", dhigh.ToString)
                    Else
                        dicResult.Add("high", high)
                    End If
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'high' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datalow_batch", "datalow")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("low", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                If finalPath = "" Then
                    dicResult.Add("low", "")
                Else
                    Dim low = obj.SelectTokens(finalPath).First.ToString()

                    If getValueOfKeyFromExcID(excID, "lowdivide") <> "" Then
                        Dim dlow = Decimal.Parse(low) / Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "lowdivide")))))
                        dicResult.Add("low", dlow.ToString)
                    Else
                        dicResult.Add("low", low)
                    End If
                End If
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'low' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        ' Time has no eval form and no scaling. The first matching token is stored as its raw
        ' string, or "" when no path is configured.
        Try
            Dim finalPath = ""
            If isBatchThanSingle Then
                finalPath = stringSymbolizerByKey(CStr(getValueOfKeyFromExcID(excID, "datatime_batch")), coinKey, coin_base, coin_quote)
            Else
                finalPath = stringSymbolizerByKey(CStr(getValueOfKeyFromExcID(excID, "datatime")), coinKey, coin_base, coin_quote)
            End If
            If finalPath <> "" Then
                dicResult.Add("time", obj.SelectTokens(finalPath).First.ToString())
            Else
                dicResult.Add("time", "")
            End If
        Catch ex As Exception
            printLog("[Exception] could not fetch 'time' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try

        Try
            Dim json_value = CStr(getValueOfKeyFromExcID(excID, If(isBatchThanSingle, "datapercent_batch", "datapercent")))
            If json_value.StartsWith("eval:") Then
                Dim json_result = ProcessEvalEquation(json_value.Substring(Len("eval:")), obj, coinKey, coin_base, coin_quote)
                dicResult.Add("percent", json_result)
            Else
                Dim finalPath = stringSymbolizerByKey(json_value, coinKey, coin_base, coin_quote)
                If finalPath <> "" Then
                    Dim percent = obj.SelectTokens(finalPath).First.ToString()

                    ' Percent is scaled up rather than down. Example: 0.0125 with percentmultiply
                    ' "2" gives 0.0125 * 10^2 = 1.25.
                    If getValueOfKeyFromExcID(excID, "percentmultiply") <> "" Then
                        Dim dpercent = Decimal.Parse(percent) * Math.Pow(10, CDbl(Decimal.Parse(CStr(getValueOfKeyFromExcID(excID, "percentmultiply")))))
                        dicResult.Add("percent", dpercent.ToString)
                    Else
                        dicResult.Add("percent", percent)
                    End If

                Else
                    dicResult.Add("percent", "")
                End If
            End If


        Catch ex As Exception
            printLog("[Exception] could not fetch 'percent' for symbol=" & coinSymbol & " in excID=" & excID & ", msg=" & ex.ToString, False)
        End Try
        Return dicResult
    End Function

    ''' <summary>
    ''' Has the shape of a Win32 monitor enumeration callback. It only writes each monitor's handle,
    ''' device context, data and rectangle to the debug output. Returning True lets the enumeration
    ''' continue to the next monitor.
    ''' </summary>
    Private Function MonitorEnumProc(ByVal hMonitor As IntPtr, ByVal hdcMonitor As IntPtr, ByRef lprcMonitor As RECT, ByVal dwData As IntPtr) As Boolean
        Debug.WriteLine("Monitor: " & hMonitor.ToString & " / " & hdcMonitor.ToString & " / " & dwData.ToString & "    Rect: " & lprcMonitor.ToString)
        Return True
    End Function
    ''' <summary>
    ''' Lock events are only logged. On unlock or logon, if a ticker window is open or the bar
    ''' widget is enabled, the handler waits one second on the event's thread and then has the
    ''' default frmticker instance reload its size. On Error Resume Next discards any failure in
    ''' that sequence.
    ''' </summary>
    Private Sub SessionSwitch_Event(sender As Object, e As Microsoft.Win32.SessionSwitchEventArgs)
        On Error Resume Next
        If e.Reason = Microsoft.Win32.SessionSwitchReason.SessionLock Then
            Debug.WriteLine(Now.ToLongTimeString & " LOCK")
            printLog("SessionSwitch LOCK", False)
        End If
        If e.Reason = Microsoft.Win32.SessionSwitchReason.SessionUnlock OrElse e.Reason = Microsoft.Win32.SessionSwitchReason.SessionLogon Then
            Debug.WriteLine(Now.ToLongTimeString & " UNLOCK")
            printLog("SessionSwitch UNLOCK", False)

            If (Application.OpenForms.OfType(Of frmticker).Any OrElse chkBarWidget.Checked) Then
                Thread.Sleep(1000)
                frmticker.TickerReloadForSizeChange()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only Resume triggers work: after a one-second pause, the docked bar is refreshed if the bar
    ''' widget is enabled. StatusChange and Suspend are just logged. Errors are ignored through On
    ''' Error Resume Next.
    ''' </summary>
    Private Sub SystemEvents_PowerModeChanged(sender As Object, e As Microsoft.Win32.PowerModeChangedEventArgs)
        On Error Resume Next
        Select Case e.Mode
            Case Microsoft.Win32.PowerModes.Resume
                Debug.WriteLine(Now.ToLongTimeString & " RESUME")
                printLog("PowerModeChanged RESUME", False)

                Thread.Sleep(1000)
                If chkBarWidget.Checked Then
                    frmticker.RefreshDocking()
                End If
            Case Microsoft.Win32.PowerModes.StatusChange
                Debug.WriteLine(Now.ToLongTimeString & " STATUSCHANGE")
                printLog("PowerModeChanged STATUSCHANGE", False)
            Case Microsoft.Win32.PowerModes.Suspend
                Debug.WriteLine(Now.ToLongTimeString & " SUSPEND")
                printLog("PowerModeChanged SUSPEND", False)
        End Select
    End Sub

    ''' <summary>
    ''' Only records that display settings changed; no layout is recalculated here.
    ''' </summary>
    Private Sub SystemEvents_DisplaySettingsChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        Debug.WriteLine(Now.ToLongTimeString & " " & e.ToString)
        printLog("DisplaySettingsChanged " & e.ToString, False)
    End Sub

End Class
