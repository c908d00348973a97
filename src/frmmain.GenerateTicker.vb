' Builds the HTML for the bar widget (frmticker) and the box widget (frmwidget) on each refresh,
' fetching one quote per row of listTicker. A run first loads each active widget's skin files and
' settings.ini, then walks the list in order. For each row it fetches data through
' getTickerFromWebAsync or getTickerFromWebAsyncPOST, writes formatted numbers back into the row's
' sub-items, fills one HTML block per checked row by placeholder replacement, records values in
' historyStack and prevStack, and tests the user's conditions from listCond. After the loop it
' adds summary and grand-total blocks, writes _generated_bar.html and _generated_box.html into the
' skin folders, and asks each widget to navigate to its file. The inGeneration flag keeps
' overlapping runs out, cycleStack indexes the history ring, totalCycle counts runs, and most
' input controls stay disabled from the start of the loop until it ends.
Imports System.Globalization
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Partial Public Class frmmain
    Inherits Form

#Region "Main Routines"

    '//
    '// GRAND function
    '//

    Public Async Function generateTicker(Optional reloadOnly As Boolean = False) As Task
        ' ** Cycle 1 - fetch data from internet
        If Not isFullLoaded Then GoTo endgenerate ' wait until page is created

        ' Both skin lists must hold entries before anything can be loaded. This return happens
        ' before inGeneration is set, so no flag needs resetting.
        If cboskin.Items.Count = 0 OrElse cboskin_box.Items.Count = 0 Then
            GoTo endgenerate
        End If

        ' The status text is set before the re-entry test below, so a call that is then refused
        ' still shows this message.
        setStatusCode("StatGenerateTicker", "Starting to generate ticker")
        ' The two flags choose which widget's output is built in this run. Both can be true, and
        ' every later piece of bar or box work is gated by its own flag.
        Dim generate_bar, generate_box As Boolean
        generate_bar = False : generate_box = False
        ' The method awaits network calls and pumps messages with Application.DoEvents, so a timer
        ' tick or button handler can call it again while an earlier run is suspended. This flag
        ' makes the second call return at once instead of starting a second loop over the same
        ' list and shared stacks.
        If inGeneration Then ' if it's still refreshing don't start another one
            GoTo endgenerate
        End If

        ' From here on every exit must clear inGeneration again, which is why the skin and
        ' template failure paths below reset it before jumping to endgenerate. A missed reset
        ' would make every later call return at the check above.
        inGeneration = True
        ' timeTick is zeroed only when a run actually starts, not when a call is turned away by
        ' the guards above.
        timeTick = 0

        printLog("Fetching and generation started, cycle=" & cycleStack, False)

        ' Or, unlike OrElse, evaluates all three tests. Any one of an open frmticker, a checked
        ' bar checkbox, or ini_showbar passed through YesNoConvert is enough to build the bar
        ' page. The next line applies the same rule to the box with frmwidget.
        If Application.OpenForms.OfType(Of frmticker).Any Or chkBarWidget.Checked Or YesNoConvert(ini_showbar) Then generate_bar = True
        If Application.OpenForms.OfType(Of frmwidget).Any Or chkBoxWidget.Checked Or YesNoConvert(ini_showbox) Then generate_box = True

        ' Skin names are read from the list text once at the start, and every path below is built
        ' from these copies.
        Dim current_skin, current_skinbox As String
        current_skin = cboskin.Text
        current_skinbox = cboskin_box.Text

        ' The lists can hold items while their Text is still empty, for example when nothing is
        ' selected. With either name empty there is no folder to read, so the run stops after
        ' clearing the flag it just set.
        If current_skin = "" OrElse current_skinbox = "" Then
            ' no skin load
            inGeneration = False
            GoTo endgenerate
        End If

        Dim current_skinpath As String
        ' A user template folder with the skin's name takes priority over the built-in template
        ' folder of the same name. Only the folder's existence is checked. If neither folder
        ' exists, the built-in path is still chosen; the ReadAllText calls below then raise into
        ' their Catch, which shows the template message.
        If IO.Directory.Exists(IO.Path.Combine(dirPref(), "usertemplate\", current_skin)) Then
            current_skinpath = IO.Path.Combine(dirPref(), "usertemplate\", current_skin)
        Else
            current_skinpath = IO.Path.Combine(dirPref(), "template\", current_skin)
        End If

        Dim current_skinboxpath As String
        ' Box skins live one level deeper, under _boxwidget in either the user or the built-in
        ' template folder, with the same priority rule as the bar skin above.
        If IO.Directory.Exists(IO.Path.Combine(dirPref(), "usertemplate\_boxwidget", current_skinbox)) Then
            current_skinboxpath = IO.Path.Combine(dirPref(), "usertemplate\_boxwidget", current_skinbox)
        Else
            current_skinboxpath = IO.Path.Combine(dirPref(), "template\_boxwidget", current_skinbox)
        End If

        ' These defaults apply when a skin has no optional file. The box page falls back to a
        ' stylesheet that only clears the body margin and padding, and both widgets fall back to
        ' an empty separator div. The bar's script and stylesheet strings are declared below
        ' without a starting value.
        Dim strJSAppLoad As String = ""
        Dim strInitialCSS As String = "body {margin:0; padding:0}"
        Dim strTickerSeparator As String = "<div class=""separator""></div>"
        Dim strTickerSeparatorBox As String = "<div class=""separator""></div>"
        Dim strTemplateBarTicker, strTemplateBarBlock As String
        Dim strJSAppLoadBar, strInitialCSSBar As String
        Dim strTemplateBoxTicker, strTemplateBoxBlock As String
        Dim thisNewColorNetwork, thisNewColorNetworkBox As Color

        ' get template for bar
        If generate_bar Then

            ' ticker.html (the page shell) and block.html (the per-row block) are required, so
            ' their reads are not guarded by File.Exists and an absent file raises into the Catch.
            ' javascript.js, style.css and separator.html are optional and are read as UTF-8 only
            ' when present.
            Try
                strTemplateBarTicker = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "ticker.html"))
                strTemplateBarBlock = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "block.html"))
                If IO.File.Exists(IO.Path.Combine(current_skinpath, "javascript.js")) Then strJSAppLoadBar = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "javascript.js"), System.Text.Encoding.UTF8)
                If IO.File.Exists(IO.Path.Combine(current_skinpath, "style.css")) Then strInitialCSSBar = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "style.css"), System.Text.Encoding.UTF8)

                ' load separator file
                If IO.File.Exists(IO.Path.Combine(current_skinpath, "separator.html")) Then strTickerSeparator = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "separator.html"), System.Text.Encoding.UTF8)

            Catch ex As Exception
                ' The message names the bar widget. The whole run is abandoned here even when the
                ' box skin would load, because the jump skips the box section and the fetch loop.
                MsgBox(modLanguage.getLang("MsgNoTemplate", "Template file not found. Please correctly place the template files.") + " [BAR WIDGET]", MsgBoxStyle.Critical, modLanguage.getLang("TextError", "Error"))
                ' endgenerate lies past the normal reset near the end of the method, so the flag
                ' has to be cleared before leaving.
                inGeneration = False
                GoTo endgenerate
            End Try


            Dim colorbar As String
            ' settings.ini holds colours as "R,G,B" text. Split gives three parts and Val reads
            ' the leading number of each, so "40, 40, 40" gives 40, 40 and 40, an opaque dark
            ' grey. Each part has to land in 0 to 255, or Color.FromArgb throws.
            colorbar = getPrefFrom("bordercolor", IO.Path.Combine(current_skinpath, "settings.ini"))
            Dim rgbbar As String() = Split(colorbar, ",")
            Dim thisNewColor As Color = Color.FromArgb(Val(rgbbar(0)), Val(rgbbar(1)), Val(rgbbar(2)))
            ' frmticker is used through its default form instance, so the border colour applies to
            ' the same form object that is shown and navigated later in this method.
            frmticker.BackColor = thisNewColor


            Dim colorhandlebar As String
            colorhandlebar = getPrefFrom("handlecolor", IO.Path.Combine(current_skinpath, "settings.ini"))
            Dim rgbhandle As String() = Split(colorhandlebar, ",")
            thisNewColor = Color.FromArgb(Val(rgbhandle(0)), Val(rgbhandle(1)), Val(rgbhandle(2)))
            ' The handle colour goes to panControl, using the same "R,G,B" format as the border
            ' colour.
            frmticker.panControl.BackColor = thisNewColor

            Dim colornetworkbar As String
            colornetworkbar = getPrefFrom("networkcolor", IO.Path.Combine(current_skinpath, "settings.ini"))
            Dim rgbnetwork As String() = Split(colornetworkbar, ",")
            ' The network colour is only stored here. It is passed to frmticker.tickCycle after
            ' every row's fetch, while the cyclecolor read at the end of the run is passed once
            ' after the page is published.
            thisNewColorNetwork = Color.FromArgb(Val(rgbnetwork(0)), Val(rgbnetwork(1)), Val(rgbnetwork(2)))


            Dim tickerheight, tickerheight_real As Integer
            ' The skin height is scaled by the bar zoom percentage and cut to a whole number by
            ' Int: height 30 at zoom 150 gives 45, and at zoom 75 gives 22.5, which Int turns into
            ' 22. Zoom 100 skips the multiplication and keeps the value exactly.
            tickerheight = Val(getPrefFrom("height", IO.Path.Combine(current_skinpath, "settings.ini")))
            If global_ini_zoomfactor_bar = 100 Then
                tickerheight_real = tickerheight
            Else
                tickerheight_real = Int(tickerheight * (global_ini_zoomfactor_bar / 100))
            End If
            ' TICKER_HEIGHT receives the zoomed height, not the raw skin value.
            frmticker.TICKER_HEIGHT = tickerheight_real

            ' The form is resized and TickerReloadForSizeChange is called only when the height
            ' really differs, so an ordinary refresh with unchanged settings does not trigger that
            ' reload.
            If frmticker.Height <> tickerheight_real Then
                frmticker.Height = tickerheight_real
                frmticker.TickerReloadForSizeChange()
            End If
            ' Invalidate asks the form to repaint with the colours and height just applied.
            frmticker.Invalidate()


            ' assemble final form
            strTemplateBarTicker = Replace(strTemplateBarTicker, "%javascript%", strJSAppLoadBar)
            ' Script and stylesheet are merged into the page shell once per run, before any row is
            ' processed. The rows are joined separately and placed into %block% only when the page
            ' is written out. Because %javascript% is replaced first, a "%stylesheet%" text inside
            ' the script would also receive the stylesheet.
            strTemplateBarTicker = Replace(strTemplateBarTicker, "%stylesheet%", strInitialCSSBar)

        End If

        ' bar or box
        If generate_box Then

            ' The same loading rules as the bar section apply, reading from the box skin folder.
            ' Here the script and stylesheet replace the defaults declared at the top.
            Try
                strTemplateBoxTicker = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "ticker.html"))
                strTemplateBoxBlock = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "block.html"))
                If IO.File.Exists(IO.Path.Combine(current_skinboxpath, "javascript.js")) Then strJSAppLoad = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "javascript.js"), System.Text.Encoding.UTF8)
                If IO.File.Exists(IO.Path.Combine(current_skinboxpath, "style.css")) Then strInitialCSS = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "style.css"), System.Text.Encoding.UTF8)

                ' load separator file
                If IO.File.Exists(IO.Path.Combine(current_skinboxpath, "separator.html")) Then strTickerSeparatorBox = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "separator.html"), System.Text.Encoding.UTF8)

            Catch ex As Exception
                ' This failure names the box widget. The run ends even if the bar template loaded,
                ' so no page is written for either widget in this run.
                MsgBox(modLanguage.getLang("MsgNoTemplate", "Template file not found. Please correctly place the template files.") + " [BOX WIDGET]", MsgBoxStyle.Critical, modLanguage.getLang("TextError", "Error"))
                inGeneration = False
                GoTo endgenerate
            End Try

            Dim block_height As Integer


            Dim colorbox As String
            colorbox = getPrefFrom("bordercolor", IO.Path.Combine(current_skinboxpath, "settings.ini"))
            Dim rgbbox As String() = Split(colorbox, ",")
            Dim thisNewColor As Color = Color.FromArgb(Val(rgbbox(0)), Val(rgbbox(1)), Val(rgbbox(2)))
            ' frmwidget is also used through its default instance, so these colours reach the box
            ' form that is later navigated.
            frmwidget.BackColor = thisNewColor


            Dim colorhandlebox As String
            colorhandlebox = getPrefFrom("handlecolor", IO.Path.Combine(current_skinboxpath, "settings.ini"))
            Dim rgbhandlebox As String() = Split(colorhandlebox, ",")
            thisNewColor = Color.FromArgb(Val(rgbhandlebox(0)), Val(rgbhandlebox(1)), Val(rgbhandlebox(2)))
            frmwidget.panControl.BackColor = thisNewColor
            ' The resize grip panel takes the border colour assigned two steps earlier. It must
            ' follow that assignment to pick up this run's value rather than the previous one.
            frmwidget.panResize.BackColor = frmwidget.BackColor

            Dim colornetworkbox As String
            colornetworkbox = getPrefFrom("networkcolor", IO.Path.Combine(current_skinboxpath, "settings.ini"))
            Dim rgbnetworkbox As String() = Split(colornetworkbox, ",")
            ' As for the bar, the box network colour is kept for the frmwidget.tickCycle call made
            ' after each row's fetch.
            thisNewColorNetworkBox = Color.FromArgb(Val(rgbnetworkbox(0)), Val(rgbnetworkbox(1)), Val(rgbnetworkbox(2)))

            block_height = Val(getPrefFrom("blockheight", IO.Path.Combine(current_skinboxpath, "settings.ini")))


            ' assemble final form
            strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%javascript%", strJSAppLoad)
            strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%stylesheet%", strInitialCSS)

            ' The shadow setting is reduced to exactly "yes" or "no". Any other text, including
            ' "Yes" in another case or an empty value, becomes "no", so readers of
            ' global_ini_shadow only ever see those two values.
            global_ini_shadow = getPrefFrom("shadow", IO.Path.Combine(current_skinboxpath, "settings.ini"))
            If global_ini_shadow = "yes" Then global_ini_shadow = "yes" Else global_ini_shadow = "no"

            ' Getting a Graphics object needs the form's window handle, so this call makes sure
            ' frmwidget has one. The Graphics itself is released at once.
            frmwidget.CreateGraphics().Dispose()

        End If

        ' --- do data generate

        If cycleStack >= 101 Then
            ' cycleStack runs from 1 to 101 and then wraps: 100 becomes 101, and 101 becomes 1, so
            ' the 100-cycle condition can reach slot 1. historyStack therefore needs slots up to
            ' index 101, and slot 0 is never written.
            ' totalCycle keeps counting and is what the menus show.
            cycleStack = 0
        End If
        cycleStack = cycleStack + 1
        totalCycle = totalCycle + 1 ' doesn't reset

        If generate_bar Then
            ' The menu shows totalCycle, not cycleStack, so the user sees a count that keeps
            ' rising rather than one that wraps, e.g. "Cycle: 257" while cycleStack is 55.
            frmticker.mnuInfo.Text = modLanguage.getLang("TextCycle", "Cycle") + ": " + totalCycle.ToString
        End If
        If generate_box Then
            frmwidget.mnuInfo.Text = modLanguage.getLang("TextCycle", "Cycle") + ": " + totalCycle.ToString
        End If

        ' clear current stack
        If Not historyStack(cycleStack) Is Nothing Then
            ' The slot being reused holds the data of the cycle 101 runs back. It is cleared
            ' because the history and prevStack writes use Add, which throws on a key that is
            ' already present.
            historyStack(cycleStack).Clear()
        Else
            ' During the first lap each slot is still Nothing and gets its own dictionary. From
            ' then on the slot is only cleared and reused.
            historyStack(cycleStack) = New Dictionary(Of String, String)
        End If
        ' prevStack keeps only this run's values. It is cleared here but not created in this
        ' method, and the Add calls further down rely on it existing.
        If Not prevStack Is Nothing Then prevStack.Clear()

        ' Row blocks are appended to these two strings in list order and placed into the page's
        ' %block% placeholder when the files are written.
        Dim blockTickerBar As String = ""
        Dim blockTickerBox As String = ""
        Dim i As Integer, p As Integer

        ' Controls that change the list, skins, currency, portfolio or language are disabled for
        ' the whole loop. The loop reads listTicker rows by index and lets the message loop run at
        ' every DoEvents and Await. All of them are enabled again after the loop, which every path
        ' out of the loop reaches.
        cboInterval.Enabled = False
        cboMonitor.Enabled = False
        cboZoomBar.Enabled = False
        cboZoomBox.Enabled = False
        cboCurrency.Enabled = False
        cboskin.Enabled = False
        cboskin_box.Enabled = False
        btnCheckUpdate.Enabled = False
        btnForceContentUpdate.Enabled = False
        btnRemoveCond.Enabled = False
        btnCondMake.Enabled = False
        ' OpenForms is checked first, so frmadd's default instance is only touched when that form
        ' is actually open.
        If Application.OpenForms.OfType(Of frmadd).Any Then
            frmadd.btnAddToTicker.Enabled = False
        End If
        btnAddCrypto.Enabled = False
        btnRemoveFromTicker.Enabled = False
        btnSetAlias.Enabled = False
        btnSetAPIKey.Enabled = False
        btnSeparator.Enabled = False
        btnTickerDown.Enabled = False
        btnTickerUp.Enabled = False
        btnCondMake.Enabled = False
        btnAddPortfolio.Enabled = False
        btnDeletePortfolio.Enabled = False
        btnReloadNow.Enabled = False
        cboPortfolio.Enabled = False
        cboLang.Enabled = False
        cboMonitor.Enabled = False
        chkBarWidget.Enabled = False
        chkBoxWidget.Enabled = False
        chkBarWidgetTopmost.Enabled = False
        chkBoxWidgetTopmost.Enabled = False

        ' temporaryJObject is created on first use and emptied at the start of every run, so
        ' nothing stored in it during the previous cycle is visible to this one.
        If temporaryJObject Is Nothing Then temporaryJObject = New Dictionary(Of String, JToken)
        temporaryJObject.Clear()

        ' The row count is captured before the loop. Inside the loop a different count ends the
        ' walk early, and after the loop a different count stops the pages from being written.
        Dim ticker_count = listTicker.Items.Count
        ' ticker_position counts checked coin rows, and ticker_position_raw also counts checked
        ' separators. Both start at -1, so the first counted row gets 0. For coin A (checked), a
        ' separator (checked), coin B (unchecked) and coin C (checked): A gets index 0 and raw 0,
        ' the separator raises raw to 1, B adds nothing, and C gets index 1, raw 2 and
        ' %index_item% 3.
        Dim ticker_position = -1, ticker_position_raw = -1 ' used for conditional
        ' The upper bound of a For loop is evaluated once, so removed rows would still be visited
        ' by index. The count check two lines down is what ends the loop in that case.
        For i = 0 To listTicker.Items.Count - 1

            ' Progress is the share of rows started so far: with four rows it reports 25, 50, 75
            ' and 100.
            setStatusProgress(((i + 1) / (listTicker.Items.Count)) * 100.0)

            ' This test runs at the top of every pass, after the previous row's awaits and
            ' DoEvents calls have let other events run. Exit For still reaches the cleanup after
            ' the loop, which re-enables the controls. The count mismatch there means no page is
            ' published for this run.
            If ticker_count <> listTicker.Items.Count Then Exit For ' cancel generating if user change something from tickers

            ' Separator rows carry separatorKey as their Tag and are never fetched. A checked
            ' separator adds the skin's separator HTML and moves ticker_position_raw forward; an
            ' unchecked one adds nothing. Both go to skipconversion, which resets the row colours.
            If listTicker.Items(i).Tag = separatorKey Then
                If listTicker.Items(i).Checked Then
                    ' it's separator
                    ticker_position_raw = ticker_position_raw + 1
                    If generate_bar Then
                        blockTickerBar += strTickerSeparator
                    End If
                    If generate_box Then
                        blockTickerBox += strTickerSeparatorBox
                    End If
                End If
                GoTo skipconversion
            End If

            ' A ListView sub-item's own BackColor only shows when UseItemStyleForSubItems is
            ' False. The price column 8 is always highlighted while its row is fetched. The total
            ' column 7 is highlighted only when its stored total is above zero, and the profit
            ' column 11 only when column 10's Tag is above zero. The colours return to the window
            ' colour at skipconversion.
            listTicker.Items(i).UseItemStyleForSubItems = False
            listTicker.Items(i).SubItems(8).BackColor = SystemColors.ActiveCaption
            If Decimal.Parse(listTicker.Items(i).SubItems(7).Tag) > 0 Then
                listTicker.Items(i).SubItems(7).BackColor = SystemColors.ActiveCaption
            End If
            If Decimal.Parse(listTicker.Items(i).SubItems(10).Tag) > 0 Then
                listTicker.Items(i).SubItems(11).BackColor = SystemColors.ActiveCaption
            End If
            ' DoEvents lets the highlight paint before the row's network work starts.
            Application.DoEvents()

            ' Each row gets its own HttpClient, so the User-Agent and API key headers added below
            ' apply only to this exchange's request. The shared defaultHandler is passed to every
            ' one of them, and the timeout comes from defaultTimeOutSeconds.
            Dim ticker_httpclient As New HttpClient(defaultHandler) With {.Timeout = TimeSpan.FromSeconds(defaultTimeOutSeconds)}
            Dim current_key As String
            current_key = listTicker.Items(i).Tag.ToString
            ' Row keys have the form "exchangeId|symbol": "7|ABCXYZ" gives exchange id "7" and
            ' symbol "ABCXYZ". Base, quote and description come from separate lookups on the whole
            ' key.
            Dim current_keysplit As String() = Split(current_key, "|")
            Dim current_excid As String = current_keysplit(0)
            Dim current_symbol As String = current_keysplit(1)
            Dim current_base As String = getCoinBaseByKey(current_key)
            Dim current_quote As String = getCoinQuoteByKey(current_key)
            Dim current_coindesc As String = getCoinDescByKey(current_key)
            ' The three batch flags pick the request. current_batch marks the reply as holding
            ' many tickers. current_batch_force makes the URL come from the exchange's
            ' apilink_batch template instead of its usual one. current_batch_partialforce makes
            ' that template receive a delimited symbol list in place of the row key.
            Dim current_batch As Boolean = False
            Dim current_batch_force As Boolean = False
            Dim current_batch_partialforce As Boolean = False
            Dim current_batch_symbols As String = ""
            ' The exchange setting defaultua set to "yes" leaves the client's own User-Agent
            ' untouched; any other value sends defaultUserAgent. TryAddWithoutValidation adds the
            ' header without the strict format check.
            If getValueOfKeyFromExcID(current_excid, "defaultua", "") <> "yes" Then
                ticker_httpclient.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", defaultUserAgent)
            End If
            ' An API key written as "header:Name:Value" becomes a request header.
            ' "header:X-Key:abc" loses its first seven characters to give "X-Key:abc", which
            ' splits into header name X-Key and value abc. Text that splits into any other number
            ' of parts, such as a value containing another colon, is only reported to the debug
            ' output and adds no header. Keys beginning with "&" are used for the URL further
            ' down.
            If apiKeys.ContainsKey(current_excid) Then
                If apiKeys(current_excid).StartsWith("header:") Then
                    Dim apiparts = apiKeys(current_excid).Substring(7).Split(New Char() {":"c})
                    If apiparts.Count = 2 Then
                        Dim headerName = Trim(apiparts(0))
                        Dim headerValue = Trim(apiparts(1))
                        ticker_httpclient.DefaultRequestHeaders.TryAddWithoutValidation(headerName, headerValue)
                    Else
                        Debug.WriteLine("invalid header pair: " & apiKeys(current_excid))
                    End If
                End If
            End If
            Dim exc_index As Integer
            exc_index = getIndexByExcID(current_excid)
            ' A negative index means the exchange id is no longer known, and a blank symbol leaves
            ' nothing to ask for. The jump to skiptheprocess passes over skipconversion, so the
            ' highlight colours set above stay on this row.
            If exc_index < 0 OrElse Trim(current_symbol) = "" Then
                ' ticker isn't available anymore for particular coin
                printLog("[Error] no appropriate coin or exchange, key=" + current_key, False)
                GoTo skiptheprocess
            End If

            ' The language text is expected to carry %s, which is replaced with the coin
            ' description. The built-in fallback already contains the description, so in that case
            ' the replacement finds nothing.
            setStatusText(Replace(modLanguage.getLang("StatInflateTicker", "Inflating ticker data : " + getCoinDescByKey(current_key)), "%s", getCoinDescByKey(current_key)))

            ' CORE PROCESS
            Try

                ' The debug line and the log both record the running total, the ring slot and the
                ' list position, which ties log entries to history slots.
                Debug.WriteLine("ROUTINE: try total cycle=" + totalCycle.ToString + "  current=" + cycleStack.ToString + "  key=" + current_key + "  i=" + i.ToString)
                printLog("Retrieving.. total cycle=" + totalCycle.ToString + ", current stack=" + cycleStack.ToString + ", key=" + current_key + ", position=" + i.ToString, False)
                Application.DoEvents()

                Dim dic_result As Dictionary(Of String, String) = Nothing

                ' An exchange whose apitype is "batch" answers its usual API with many tickers at
                ' once, so current_batch is set while the normal URL stays in use. Other exchanges
                ' switch to the batch URL only when they define apilink_batch, through one of the
                ' two modes below.
                If getValueOfKeyFromExcID(current_excid, "apitype", "") = "batch" Then

                    ' coin batch process
                    current_batch = True

                Else
                    ' coin-based single only

                    If getValueOfKeyFromExcID(current_excid, "apilink_batch", "") <> "" Then

                        ' In "multiple" mode the batch URL lists symbols joined by
                        ' batch_delimiter. Take rows X, Y and Z on one exchange, with X as the
                        ' current row and "," as the delimiter. The loop gathers "Y,Z,", and the
                        ' target is added last to give "Y,Z,X", with countother 2.
                        If getValueOfKeyFromExcID(current_excid, "batch_type", "") = "multiple" Then
                            ' batch with mode separated symbol by some selected delimiter

                            ' get other symbols
                            Dim delimiter As String
                            delimiter = getValueOfKeyFromExcID(current_excid, "batch_delimiter", "")
                            Dim countother As Integer = 0
                            ' All rows of the same exchange are gathered whether or not they are
                            ' checked, so hidden rows also widen the batch request.
                            For p = 0 To listTicker.Items.Count - 1
                                Dim ticker_array_internal = Split(listTicker.Items(p).Tag, "|")
                                If ticker_array_internal(0) = current_excid Then ' same excid
                                    ' but different item
                                    If i <> p Then
                                        current_batch_symbols &= ticker_array_internal(1) & delimiter
                                        countother = countother + 1
                                    End If
                                End If
                            Next
                            ' Batching is used only when at least one other symbol was found and
                            ' their number does not exceed batch_limit. With a limit of 2, the two
                            ' extra symbols in the example above pass; a third would leave the row
                            ' on the single-symbol URL.
                            If current_batch_symbols <> "" AndAlso countother <= Int(getValueOfKeyFromExcID(current_excid, "batch_limit", "")) Then
                                current_batch_force = True
                                current_batch = True
                                current_batch_partialforce = True
                                current_batch_symbols &= current_symbol ' append it's target too, last
                                Debug.WriteLine("Batch (multiple) data is available for excID=" + current_excid + ", symbols=" + current_batch_symbols)
                            End If

                        Else
                            ' batch (default)

                            ' check for min count
                            If chkLowData.Checked Then
                                current_batch_force = False
                                current_batch = False
                            Else
                                ' countother starts at 1 to count the current row itself. Three
                                ' rows on the same exchange give 3, which passes a batch_mincount
                                ' of "3" and uses the batch URL. A row alone gives 1 and fails the
                                ' test that needs at least 2. Val of an empty setting is 0, so
                                ' without batch_mincount any two or more rows batch.
                                Dim countother As Integer = 1
                                For p = 0 To listTicker.Items.Count - 1
                                    Dim ticker_array_internal = Split(listTicker.Items(p).Tag, "|")
                                    If ticker_array_internal(0) = current_excid Then ' same excid
                                        ' but different item
                                        If i <> p Then
                                            countother = countother + 1
                                        End If
                                    End If
                                Next
                                If countother >= 2 AndAlso countother >= Val(getValueOfKeyFromExcID(current_excid, "batch_mincount", "").ToString) Then
                                    current_batch_force = True
                                    current_batch = True
                                Else
                                    current_batch_force = False
                                    current_batch = False
                                End If
                            End If

                        End If
                    End If

                End If

                ' As above, the language text's %s takes the coin description, with the exchange
                ' name in brackets.
                setStatusText(Replace(modLanguage.getLang("StatRetrieveTicker", "Retrieving ticker data from exchange server : " +
                                                                 getCoinDescByKey(current_key) +
                                                                 " (" + getExcNameByExcID(current_excid) + ")"),
                                                           "%s", getCoinDescByKey(current_key) + " (" + getExcNameByExcID(current_excid) + ")"))

                Dim url As String

                '***************************************
                If current_batch_force Then
                    '***************************************

                    ' do force batch, reload anyway

                    url = stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "apilink_batch", ""), If(current_batch_partialforce, current_excid + "|" + current_batch_symbols, current_key), current_base, current_quote)
                    ' ability to append the api key as query string
                    If apiKeys.ContainsKey(current_excid) Then
                        ' An API key beginning with "&" is added to the URL as query text without
                        ' the "&". For a URL ending in "/", the key "&k=1" gives ".../?k=1".
                        If apiKeys(current_excid).StartsWith("&") Then
                            If url.EndsWith("/") Then
                                url &= "?" & apiKeys(current_excid).Substring(1)
                            Else
                                url &= apiKeys(current_excid).Substring(1)
                            End If
                        End If
                    End If
                    ' An apimethod of "post" sends the apicontent setting as the request body
                    ' template; every other value makes a GET request. Both calls receive the same
                    ' batch flags, so the reply parsing knows which form to expect.
                    If getValueOfKeyFromExcID(current_excid, "apimethod", "") = "post" Then

                        ' if POST method
                        Dim robj_templ As String
                        robj_templ = getValueOfKeyFromExcID(current_excid, "apicontent", current_symbol)
                        ' Await hands control back to the UI message loop until the reply arrives.
                        ' The result is a dictionary of text fields such as value, volume and
                        ' percent, or Nothing when nothing could be read.
                        dic_result = Await getTickerFromWebAsyncPOST(url, ticker_httpclient, robj_templ, current_excid, current_symbol, current_batch, current_batch_force)

                    Else

                        ' if GET method
                        dic_result = Await getTickerFromWebAsync(url, ticker_httpclient, current_excid, current_symbol, current_batch, current_batch_force)

                    End If

                Else

                    ' Without forced batching, the exchange's usual API template exc_api is filled
                    ' from the row key. For apitype "batch" exchanges current_batch is still true
                    ' here, so the reply from this URL is read as a batch reply.
                    url = stringSymbolizerByKey(exc_api(exc_index), current_key, current_base, current_quote)
                    If apiKeys.ContainsKey(current_excid) Then
                        If apiKeys(current_excid).StartsWith("&") Then
                            If url.EndsWith("/") Then
                                url &= "?" & apiKeys(current_excid).Substring(1)
                            Else
                                url &= apiKeys(current_excid).Substring(1)
                            End If
                        End If
                    End If
                    If getValueOfKeyFromExcID(current_excid, "apimethod", "") = "post" Then

                        ' if POST method
                        Dim robj_templ As String
                        robj_templ = getValueOfKeyFromExcID(current_excid, "apicontent", current_symbol)
                        dic_result = Await getTickerFromWebAsyncPOST(url, ticker_httpclient, robj_templ, current_excid, current_symbol, current_batch, current_batch_force)

                    Else

                        ' if GET method
                        dic_result = Await getTickerFromWebAsync(url, ticker_httpclient, current_excid, current_symbol, current_batch, current_batch_force)

                    End If

                End If

                ' A second DoEvents after the await lets queued paint and input messages run
                ' before the block is built.
                Application.DoEvents()

                ' Each row starts from a fresh copy of the block templates. Replace returns new
                ' strings, so the templates stay intact for the next row.
                Dim block_bar As String = strTemplateBarBlock
                Dim block_box As String = strTemplateBoxBlock
                ' tickCycle is called with the network colour after every fetch. The same call is
                ' made once more with the skin's cyclecolor after the page has been written.
                If generate_bar Then frmticker.tickCycle(thisNewColorNetwork)
                If generate_box Then frmwidget.tickCycle(thisNewColorNetworkBox)

                ' ** data manipulation

                If dic_result Is Nothing Then
                    Debug.WriteLine("ERR: cannot retrieve getTickerFromWeb=Null")
                    Debug.WriteLine("KEY: " + current_key)
                    printLog("[Error] empty result for key=" + current_key, False)

                    ' we find for icon here
                    Dim iconmanual As String = ""
                    If dic_resource.ContainsKey("usericon_" + current_symbol.ToLower + "@" + current_excid) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("usericon_" + current_symbol.ToLower + "@" + current_excid)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf dic_resource.ContainsKey("usericon_" + getCoinBaseByKey(current_key).ToLower + "@" + current_excid) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("usericon_" + getCoinBaseByKey(current_key).ToLower + "@" + current_excid)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf dic_resource.ContainsKey("coin_override_" + current_key.ToLower) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("coin_override_" + current_key.ToLower)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf isManualExchange(current_excid) Then
                        ' For a manual exchange, the exchange's image key template is filled from
                        ' the row's manual values. A result starting with "http" is used as an
                        ' image address. Otherwise it is tried as a coin_ resource name, then as
                        ' the base's coin_ entry, then as the exchange's own excicon_ entry.
                        If Not exc_coinimagekey(exc_index, 0) = "" Then
                            iconmanual = ReplaceManualVariables(exc_coinimagekey(exc_index, 0), dic_manualvalues(current_key))
                        End If
                        If Not iconmanual.StartsWith("http") AndAlso Not iconmanual = "" AndAlso dic_resource.ContainsKey("coin_" + iconmanual) Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("coin_" + iconmanual)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        ElseIf Not iconmanual.StartsWith("http") AndAlso Not current_base.ToLower = "" AndAlso dic_resource.ContainsKey("coin_" + current_base.ToLower) Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("coin_" + current_base.ToLower)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        ElseIf Not iconmanual.StartsWith("http") Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("excicon_" + current_excid)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        End If
                    ElseIf dic_resource.ContainsKey("coin_" + current_base.ToLower) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("coin_" + current_base.ToLower)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    Else
                        If dic_resource.ContainsKey("coin_default") Then
                            dic_resource("coin_default").TryGetValue("data", iconmanual)
                        End If
                    End If

                    ' Unchecked rows are still fetched and have their list columns updated, but
                    ' they add no block and do not move either position counter.
                    If listTicker.Items(i).Checked Then

                        ticker_position = ticker_position + 1
                        ticker_position_raw = ticker_position_raw + 1

                        If generate_bar Then
                            ' Every placeholder the success path fills is also replaced here, so
                            ' no raw %name%-style text reaches the page. %value_raw% gets 0 so it
                            ' stays numeric for template scripts.
                            block_bar = Replace(block_bar, "%cond%", "")
                            block_bar = Replace(block_bar, "%value%", "-")
                            block_bar = Replace(block_bar, "%value_raw%", "0")
                            block_bar = Replace(block_bar, "%name%", getCoinNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lname%", getCoinNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%uname%", getCoinNameByKey(current_key).ToUpper)
                            block_bar = Replace(block_bar, "%exchange%", getExcNameByKey(current_key))
                            ' %url% is the exchange's link template filled for this coin and
                            ' preceded by params_gopage_prefix; %url_raw% is the same link without
                            ' the prefix.
                            block_bar = Replace(block_bar, "%url%", params_gopage_prefix + stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_bar = Replace(block_bar, "%url_raw%", stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_bar = Replace(block_bar, "%symbol%", current_symbol)
                            block_bar = Replace(block_bar, "%lsymbol%", current_symbol.ToLower)
                            block_bar = Replace(block_bar, "%usymbol%", current_symbol.ToUpper)
                            ' %api_url% carries the exact URL that was requested, including any
                            ' appended key text.
                            block_bar = Replace(block_bar, "%api_url%", url)
                            block_bar = Replace(block_bar, "%trade_url%", params_tradeurl_prefix + getTradeLink(current_key))
                            block_bar = Replace(block_bar, "%volume%", "")
                            block_bar = Replace(block_bar, "%rvolume%", "")
                            block_bar = Replace(block_bar, "%quotevolume%", "")
                            block_bar = Replace(block_bar, "%rquotevolume%", "")
                            block_bar = Replace(block_bar, "%percent%", "")
                            block_bar = Replace(block_bar, "%rpercent%", "")
                            block_bar = Replace(block_bar, "%time%", "")
                            block_bar = Replace(block_bar, "%base%", current_base)
                            block_bar = Replace(block_bar, "%lbase%", current_base.ToLower)
                            block_bar = Replace(block_bar, "%ubase%", current_base.ToUpper)
                            block_bar = Replace(block_bar, "%quote%", current_quote)
                            block_bar = Replace(block_bar, "%lquote%", current_quote.ToLower)
                            block_bar = Replace(block_bar, "%uquote%", current_quote.ToUpper)
                            block_bar = Replace(block_bar, "%desc%", current_coindesc)
                            block_bar = Replace(block_bar, "%ldesc%", current_coindesc.ToLower)
                            block_bar = Replace(block_bar, "%udesc%", current_coindesc.ToUpper)
                            block_bar = Replace(block_bar, "%basename%", getBaseNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lbasename%", getBaseNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%ubasename%", getBaseNameByKey(current_key).ToUpper)
                            block_bar = Replace(block_bar, "%quotename%", getQuoteNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lquotename%", getQuoteNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%uquotename%", getQuoteNameByKey(current_key).ToUpper)
                            ' The three index placeholders use the counters explained at their
                            ' declaration: checked coins only, checked coins plus checked
                            ' separators, and the plain list row.
                            block_bar = Replace(block_bar, "%index%", ticker_position.ToString)
                            block_bar = Replace(block_bar, "%index_raw%", ticker_position_raw.ToString)
                            block_bar = Replace(block_bar, "%index_item%", i.ToString)
                            block_bar = Replace(block_bar, "%myamount%", "")
                            block_bar = Replace(block_bar, "%myprice%", "")
                            block_bar = Replace(block_bar, "%myprofit%", "")
                            block_bar = Replace(block_bar, "%mypercent%", "")
                            block_bar = Replace(block_bar, "%mynote%", "")
                            block_bar = Replace(block_bar, "%total_value%", "")
                            block_bar = Replace(block_bar, "%total_text%", "")
                            block_bar = Replace(block_bar, "%conv_value%", "")
                            block_bar = Replace(block_bar, "%conv_text%", "")
                            block_bar = Replace(block_bar, "%myconv%", "")
                            block_bar = Replace(block_bar, "%local%", "")
                            block_bar = Replace(block_bar, "%local_raw%", "")
                            block_bar = Replace(block_bar, "%curr_code%", "")
                            block_bar = Replace(block_bar, "%curr_symbol%", "")
                            block_bar = Replace(block_bar, "%open%", "")
                            block_bar = Replace(block_bar, "%low%", "")
                            block_bar = Replace(block_bar, "%high%", "")
                            block_bar = Replace(block_bar, "%change%", "")
                            ' With chkHideIcons checked, the icon placeholders are cleared.
                            ' Otherwise text beginning with "http" goes into %iconsrc% as an
                            ' address. Any other text is taken as base64 PNG data: %icon% and
                            ' %icondata% get the bare data, and %iconsrc% gets it behind a
                            ' "data:image/png;base64, " prefix.
                            If chkHideIcons.Checked Then
                                block_bar = Replace(block_bar, "%icon%", "")
                                block_bar = Replace(block_bar, "%iconsrc%", "")
                            Else
                                If iconmanual.StartsWith("http") Then
                                    block_bar = Replace(block_bar, "%iconsrc%", iconmanual)
                                Else
                                    block_bar = Replace(block_bar, "%icon%", iconmanual)
                                    block_bar = Replace(block_bar, "%icondata%", iconmanual)
                                    block_bar = Replace(block_bar, "%iconsrc%", "data:image/png;base64, " + iconmanual)
                                End If
                            End If
                            ' The finished block is appended after any earlier blocks and
                            ' separators, so the page shows rows in list order.
                            blockTickerBar += block_bar
                        End If

                        ' The box block is filled with the same values as the bar block above,
                        ' from the box skin's own block.html.
                        If generate_box Then
                            block_box = Replace(block_box, "%cond%", "")
                            block_box = Replace(block_box, "%value%", "-")
                            block_box = Replace(block_box, "%value_raw%", "0")
                            block_box = Replace(block_box, "%name%", getCoinNameByKey(current_key))
                            block_box = Replace(block_box, "%lname%", getCoinNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%uname%", getCoinNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%exchange%", getExcNameByKey(current_key))
                            block_box = Replace(block_box, "%url%", params_gopage_prefix + stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_box = Replace(block_box, "%url_raw%", stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_box = Replace(block_box, "%symbol%", current_symbol)
                            block_box = Replace(block_box, "%lsymbol%", current_symbol.ToLower)
                            block_box = Replace(block_box, "%usymbol%", current_symbol.ToUpper)
                            block_box = Replace(block_box, "%api_url%", url)
                            block_box = Replace(block_box, "%trade_url%", params_tradeurl_prefix + getTradeLink(current_key))
                            block_box = Replace(block_box, "%volume%", "")
                            block_box = Replace(block_box, "%rvolume%", "")
                            block_box = Replace(block_box, "%quotevolume%", "")
                            block_box = Replace(block_box, "%rquotevolume%", "")
                            block_box = Replace(block_box, "%percent%", "")
                            block_box = Replace(block_box, "%rpercent%", "")
                            block_box = Replace(block_box, "%time%", "")
                            block_box = Replace(block_box, "%base%", current_base)
                            block_box = Replace(block_box, "%lbase%", current_base.ToLower)
                            block_box = Replace(block_box, "%ubase%", current_base.ToUpper)
                            block_box = Replace(block_box, "%quote%", current_quote)
                            block_box = Replace(block_box, "%lquote%", current_quote.ToLower)
                            block_box = Replace(block_box, "%uquote%", current_quote.ToUpper)
                            block_box = Replace(block_box, "%desc%", current_coindesc)
                            block_box = Replace(block_box, "%ldesc%", current_coindesc.ToLower)
                            block_box = Replace(block_box, "%udesc%", current_coindesc.ToUpper)
                            block_box = Replace(block_box, "%basename%", getBaseNameByKey(current_key))
                            block_box = Replace(block_box, "%lbasename%", getBaseNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%ubasename%", getBaseNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%quotename%", getQuoteNameByKey(current_key))
                            block_box = Replace(block_box, "%lquotename%", getQuoteNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%uquotename%", getQuoteNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%index%", ticker_position.ToString)
                            block_box = Replace(block_box, "%index_raw%", ticker_position_raw.ToString)
                            block_box = Replace(block_box, "%index_item%", i.ToString)
                            block_box = Replace(block_box, "%myamount%", "")
                            block_box = Replace(block_box, "%myprice%", "")
                            block_box = Replace(block_box, "%myprofit%", "")
                            block_box = Replace(block_box, "%mypercent%", "")
                            block_box = Replace(block_box, "%mynote%", "")
                            block_box = Replace(block_box, "%total_value%", "")
                            block_box = Replace(block_box, "%total_text%", "")
                            block_box = Replace(block_box, "%conv_value%", "")
                            block_box = Replace(block_box, "%conv_text%", "")
                            block_box = Replace(block_box, "%myconv%", "")
                            block_box = Replace(block_box, "%local%", "")
                            block_box = Replace(block_box, "%local_raw%", "")
                            block_box = Replace(block_box, "%total_value%", "")
                            block_box = Replace(block_box, "%total_text%", "")
                            block_box = Replace(block_box, "%curr_code%", "")
                            block_box = Replace(block_box, "%curr_symbol%", "")
                            block_box = Replace(block_box, "%open%", "")
                            block_box = Replace(block_box, "%low%", "")
                            block_box = Replace(block_box, "%high%", "")
                            block_box = Replace(block_box, "%change%", "")
                            If chkHideIcons.Checked Then
                                block_box = Replace(block_box, "%icon%", "")
                                block_box = Replace(block_box, "%iconsrc%", "")
                            Else
                                If iconmanual.StartsWith("http") Then
                                    block_box = Replace(block_box, "%iconsrc%", iconmanual)
                                Else
                                    block_box = Replace(block_box, "%icon%", iconmanual)
                                    block_box = Replace(block_box, "%icondata%", iconmanual)
                                    block_box = Replace(block_box, "%iconsrc%", "data:image/png;base64, " + iconmanual)
                                End If
                            End If
                            ' As for the bar, blocks collect in list order for the box page.
                            blockTickerBox += block_box
                        End If

                    End If

                Else
                    ' separation id = __[quote]
                    ' grand total = __
                    Dim decimal_convert As Integer
                    ' Prices are shown with 8 decimals unless the quote is a fiat currency, which
                    ' gets 2. A quote counts as fiat when currency_code contains its upper-case
                    ' code: "usd" becomes "USD", is found, and gets 2 digits, while an unlisted
                    ' crypto quote gets 8. Each default can be overridden by its round-off
                    ' checkbox and text box.
                    Dim decimal_convert_currency As Integer
                    decimal_convert = 8
                    decimal_convert_currency = 2
                    If chkRoundOff.Checked Then
                        decimal_convert = Int(txtRoundOff.Text)
                    End If
                    If chkRoundOffCurrency.Checked Then
                        decimal_convert_currency = Int(txtRoundOffCurrency.Text)
                    End If

                    Dim userCulture As CultureInfo = CultureInfo.CurrentCulture
                    ' Both NumberFormatInfo objects come from a new CultureInfo built from the
                    ' current culture's name, which gives writable copies. Changing
                    ' NumberDecimalDigits here does not affect the culture used elsewhere.
                    ' userNumber gets the fiat digits and userNumber2 the crypto digits.
                    Dim userNumber As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
                    Dim userNumber2 As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
                    ' A negative round-off setting leaves the culture's own decimal digits in
                    ' place.
                    If decimal_convert_currency >= 0 Then
                        userNumber.NumberDecimalDigits = decimal_convert_currency
                    End If
                    If decimal_convert >= 0 Then
                        userNumber2.NumberDecimalDigits = decimal_convert
                    End If

                    Dim current_value As String = "-" ' if not supplied via api
                    Dim current_value_num As Decimal = 0
                    Dim current_volume As String = ""
                    Dim current_volume_dec As String = ""
                    Dim current_volume_num As Decimal = 0
                    Dim current_volume_quote As String = ""
                    Dim current_volume_quote_dec As String = ""
                    Dim current_volume_quote_num As Decimal = 0
                    Dim current_percent As String = ""
                    Dim current_percent_nonexp As String = ""
                    Dim current_percent_num As Decimal = 0
                    Dim current_change As String = ""
                    Dim current_change_num As Decimal = 0
                    Dim current_time As String = ""
                    Dim iconmanual As String = ""
                    Dim current_myprofit As Decimal = 0
                    Dim current_myprofit_pct As Decimal = 0

                    ' Fields arrive as text. A decimal comma is turned into a point before parsing
                    ' with en-US rules, so "1234,5" is read as 1234.5. Text holding both marks,
                    ' such as "1,234.5", becomes "1.234.5" and fails to parse; the Catch logs it
                    ' and the text is kept.
                    If dic_result.ContainsKey("value") Then
                        current_value = dic_result("value")
                        If current_value.Contains(",") Then
                            current_value = current_value.Replace(",", ".")
                        End If
                        Dim rawresult As String
                        rawresult = current_value
                        Try
                            ' The default Decimal.Parse style rejects an exponent, so text with
                            ' "e" or "E" is parsed with NumberStyles.Any: "1.5E-05" becomes
                            ' 0.000015. That branch turns the result into text and back into a
                            ' Decimal on assignment.
                            If current_value.Contains("e") OrElse current_value.Contains("E") Then
                                current_value_num = Decimal.Parse(current_value, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_value_num = Decimal.Parse(current_value, New CultureInfo("en-US"))
                            End If

                            ' The value is rounded with the digit count chosen above, so
                            ' 43210.5678 with a USD quote gives 43210.57. When rounding gives 0,
                            ' as 0.00001234 would with 2 digits, the unrounded number is kept so
                            ' small prices do not show as zero.
                            Dim current_value_check = Math.Round(current_value_num, If(currency_code.Contains(current_quote.ToUpper), decimal_convert_currency, decimal_convert)).ToString
                            If Decimal.Parse(current_value_check) > 0 Then
                                current_value = current_value_check
                            Else
                                current_value = current_value_num.ToString
                            End If
                        Catch ex As Exception
                            Debug.WriteLine("Result value not match format")
                            printLog("[Exception] invalid exponential format resulted, key=value, msg=" + ex.ToString, False)
                        End Try
                        Try
                            ' current_value is text here and is compared with 0 as a number. With
                            ' chkComma, 43210.57 is rewritten with group separators and the crypto
                            ' digit count, giving "43,210.57000000" in an en-US culture; if that
                            ' reads back as 0, the plain value is used. Column 8 gets the value
                            ' plus column 5's text right-aligned in four characters, so "USD"
                            ' becomes " USD".
                            If current_value > 0 AndAlso chkComma.Checked Then
                                Dim current_value_check2 = Convert.ToDecimal(current_value).ToString("N", userNumber2)
                                If Decimal.Parse(current_value_check2) = 0 Then current_value_check2 = current_value
                                If chkTruncateZero.Checked Then current_value_check2 = GetTruncated(current_value_check2)
                                listTicker.Items(i).SubItems(8).Text = current_value_check2 + " " + String.Format("{0,4}", listTicker.Items(i).SubItems(5).Text)

                            Else
                                Dim current_value_check2 = current_value
                                If chkTruncateZero.Checked Then current_value_check2 = GetTruncated(current_value_check2)
                                listTicker.Items(i).SubItems(8).Text = current_value_check2 + " " + String.Format("{0,4}", listTicker.Items(i).SubItems(5).Text)

                            End If

                            ' Column 8's Tag keeps the unformatted Decimal. Column 11's Tag is
                            ' reset to "0|0" before the profit step, so a profit from an earlier
                            ' cycle never outlives a row that now has no amount or buy price.
                            listTicker.Items(i).SubItems(8).Tag = current_value_num
                            listTicker.Items(i).SubItems(11).Tag = "0|0"

                            ' Column 6 holds the amount owned. When both it and the price are
                            ' positive, the holding's worth goes into column 7: price 2.5 and
                            ' amount 4 give a total of 10.
                            If current_value_num > 0 AndAlso Decimal.Parse(listTicker.Items(i).SubItems(6).Text) > 0 Then
                                Dim current_totalprice As Decimal = Decimal.Parse(current_value_num * Decimal.Parse(listTicker.Items(i).SubItems(6).Text))
                                If chkComma.Checked Then
                                    Dim current_totalprice_check = current_totalprice.ToString("N", userNumber2)
                                    If Decimal.Parse(current_totalprice_check) = 0 Then current_totalprice_check = current_totalprice.ToString
                                    If chkTruncateZero.Checked Then current_totalprice_check = GetTruncated(current_totalprice_check)
                                    listTicker.Items(i).SubItems(7).Text = current_totalprice_check + " " + String.Format("{0,4}", listTicker.Items(i).SubItems(5).Text)
                                Else
                                    ' Without chkComma, the total is rounded with the same
                                    ' fiat-or-crypto digit choice as the price, falling back to
                                    ' the unrounded total when rounding gives 0.
                                    Dim current_totalprice_check = Math.Round(current_totalprice, If(currency_code.Contains(current_quote.ToUpper), decimal_convert_currency, decimal_convert)).ToString
                                    If Decimal.Parse(current_totalprice_check) = 0 Then current_totalprice_check = current_totalprice.ToString
                                    If chkTruncateZero.Checked Then current_totalprice_check = GetTruncated(current_totalprice_check)
                                    listTicker.Items(i).SubItems(7).Text = current_totalprice_check + " " + String.Format("{0,4}", listTicker.Items(i).SubItems(5).Text)
                                End If
                                ' Column 7's Tag keeps the unrounded total for the %total_value%
                                ' and %conv_value% placeholders.
                                listTicker.Items(i).SubItems(7).Tag = current_totalprice

                                ' Column 10 holds the buy price. Profit is the current total minus
                                ' amount times buy price, and the percent is 100 × (price / buy
                                ' price − 1) rounded to one decimal. With amount 4, buy price 2
                                ' and price 2.5: total 10.0, cost 8, profit 2.0, and percent 100 ×
                                ' (1.25 − 1) = 25.0. The Tag stores "2.0|25.0".
                                If Decimal.Parse(listTicker.Items(i).SubItems(10).Text) > 0 Then
                                    Dim yourprice As Decimal = Decimal.Parse(listTicker.Items(i).SubItems(10).Text)
                                    Dim yourprice_total As Decimal = Decimal.Parse(Decimal.Parse(listTicker.Items(i).SubItems(6).Text) * yourprice)
                                    current_myprofit = Decimal.Parse(current_totalprice - yourprice_total)
                                    Dim current_myprofit_check As String
                                    If chkComma.Checked Then
                                        current_myprofit_check = current_myprofit.ToString("N", userNumber2)
                                    Else
                                        current_myprofit_check = Math.Round(current_myprofit, If(currency_code.Contains(current_quote.ToUpper), decimal_convert_currency, decimal_convert)).ToString
                                    End If
                                    If Decimal.Parse(current_myprofit_check) = 0 Then current_myprofit_check = current_myprofit.ToString
                                    If chkTruncateZero.Checked Then current_myprofit_check = GetTruncated(current_myprofit_check)
                                    ' Only the percent is rounded here; the profit amount keeps
                                    ' its full precision in the Tag.
                                    current_myprofit_pct = Decimal.Parse(Math.Round(100 * ((current_value_num / yourprice) - 1), 1))
                                    listTicker.Items(i).SubItems(11).Text = current_myprofit_check + " " + listTicker.Items(i).SubItems(5).Text + " (" + current_myprofit_pct.ToString + "%)"
                                    listTicker.Items(i).SubItems(11).Tag = current_myprofit.ToString + "|" + current_myprofit_pct.ToString
                                End If

                            Else
                                ' no amount, only the profit percent from the bought price
                                If current_value_num > 0 AndAlso Decimal.Parse(listTicker.Items(i).SubItems(10).Text) > 0 Then
                                    If Decimal.Parse(listTicker.Items(i).SubItems(10).Text) > 0 Then
                                        Dim yourprice As Decimal = Decimal.Parse(listTicker.Items(i).SubItems(10).Text)
                                        current_myprofit_pct = Decimal.Parse(Math.Round(100 * ((current_value_num / yourprice) - 1), 1))
                                        listTicker.Items(i).SubItems(11).Text = current_myprofit_pct.ToString + "%"
                                        listTicker.Items(i).SubItems(11).Tag = "0|" + current_myprofit_pct.ToString
                                    End If
                                End If
                            End If
                            ' When the amount is not positive, the total column shows plain "0".
                            If Not Decimal.Parse(listTicker.Items(i).SubItems(6).Text) > 0 Then listTicker.Items(i).SubItems(7).Text = "0"

                        Catch ex As Exception
                            ' A parse failure anywhere in this block is logged, and the row
                            ' carries on with the text value and whatever numbers were already
                            ' set.
                            printLog("[Exception] invalid number format resulted, key=value, msg=" + ex.ToString, False)
                        End Try

                    End If

                    ' Replies without a time field show the local clock time of this run.
                    If dic_result.ContainsKey("time") Then
                        current_time = dic_result("time")
                    Else
                        current_time = Date.Now.ToLongTimeString
                    End If

                    ' Volume is kept twice: %volume% gets 8 decimals and %rvolume% gets 2, so
                    ' 1234.567891234 gives "1234.56789123" and "1234.57". This block has no local
                    ' Try, so text that cannot be parsed ends the row at the outer Catch and no
                    ' block is added for it.
                    If dic_result.ContainsKey("volume") AndAlso Not dic_result("volume") = "" Then
                        current_volume = dic_result("volume")
                        If current_volume.Contains(",") Then
                            current_volume = current_volume.Replace(",", ".")
                        End If
                        If Not current_volume = "" Then
                            If current_volume.Contains("e") OrElse current_volume.Contains("E") Then
                                current_volume_num = Decimal.Parse(current_volume, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_volume_num = Decimal.Parse(current_volume, New CultureInfo("en-US")).ToString
                            End If
                            current_volume = Math.Round(current_volume_num, 8).ToString
                            current_volume_dec = Math.Round(current_volume_num, 2).ToString
                        End If
                    Else
                        current_volume = ""
                        current_volume_num = 0
                    End If

                    ' Quote volume follows the same rules as the base volume, with its own
                    ' 8-decimal and 2-decimal strings.
                    If dic_result.ContainsKey("volume_quote") AndAlso Not dic_result("volume_quote") = "" Then
                        current_volume_quote = dic_result("volume_quote")
                        If current_volume_quote.Contains(",") Then
                            current_volume_quote = current_volume_quote.Replace(",", ".")
                        End If
                        If Not current_volume_quote = "" Then
                            If current_volume_quote.Contains("e") OrElse current_volume_quote.Contains("E") Then
                                current_volume_quote_num = Decimal.Parse(current_volume_quote, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_volume_quote_num = Decimal.Parse(current_volume_quote, New CultureInfo("en-US")).ToString
                            End If
                            current_volume_quote = Math.Round(current_volume_quote_num, 8).ToString
                            current_volume_quote_dec = Math.Round(current_volume_quote_num, 2).ToString ' currency digit
                        End If
                    Else
                        current_volume_quote = ""
                        current_volume_quote_num = 0
                    End If

                    ' Change uses the price rounding rule. The test on Math.Abs lets a negative
                    ' change such as −12.347 round to −12.35 for a fiat quote; only a rounded
                    ' result of exactly 0 falls back to the unrounded number.
                    If dic_result.ContainsKey("change") AndAlso Not dic_result("change") = "" Then
                        current_change = dic_result("change")
                        If current_change.Contains(",") Then
                            current_change = current_change.Replace(",", ".")
                        End If
                        Try
                            If current_change.Contains("e") OrElse current_change.Contains("E") Then
                                current_change_num = Decimal.Parse(current_change, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_change_num = Decimal.Parse(current_change, New CultureInfo("en-US"))
                            End If

                            Dim current_change_check = Math.Round(current_change_num, If(currency_code.Contains(current_quote.ToUpper), decimal_convert_currency, decimal_convert)).ToString
                            If Math.Abs(Decimal.Parse(current_change_check)) > 0 Then
                                current_change = current_change_check
                            Else
                                current_change = current_change_num.ToString
                            End If
                            ' Group separators are applied only to positive changes; a negative
                            ' change keeps its rounded plain form.
                            If current_change_num > 0 AndAlso chkComma.Checked Then
                                Dim currect_change_check2 = current_change_num.ToString("N", userNumber2)
                                If Decimal.Parse(currect_change_check2) > 0 Then
                                    current_change = currect_change_check2
                                End If
                                If chkTruncateZero.Checked Then current_change = GetTruncated(current_change)
                            Else
                                If chkTruncateZero.Checked Then current_change = GetTruncated(current_change)
                            End If

                        Catch ex As Exception
                            Debug.WriteLine("Result change not match format")
                            printLog("[Exception] invalid exponential format resulted, key=change, msg=" + ex.ToString, False)
                        End Try
                    Else
                        current_change = ""
                        current_change_num = 0
                    End If

                    ' A trailing "%" is removed before parsing, so "-3.5%" is read as −3.5 and
                    ' shown with two decimals as "-3.50" in an en-US culture.
                    If dic_result.ContainsKey("percent") AndAlso Not dic_result("percent") = "" Then
                        current_percent = dic_result("percent")
                        If current_percent.Contains(",") Then
                            current_percent = current_percent.Replace(",", ".")
                        End If
                        If Not current_percent = "" Then
                            If current_percent.Contains("%") Then current_percent = current_percent.Replace("%", "")
                            If current_percent.Contains("e") OrElse current_percent.Contains("E") Then
                                current_percent_num = Decimal.Parse(current_percent, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_percent_num = Decimal.Parse(current_percent, New CultureInfo("en-US")).ToString
                            End If

                            current_percent = current_percent_num.ToString("N2", userNumber2)

                            ' for condition data
                            current_percent_nonexp = current_percent_num.ToString("N2", userNumber2)

                        End If

                    Else
                        ' With no percent in the reply, %percent% is blank while %rpercent%
                        ' becomes "0".
                        current_percent = ""
                        current_percent_nonexp = 0
                    End If

                    ' CHANGE AND PERCENT COLUMN
                    Try
                        ' Column 13 combines signed change and percent. Change 12.35 and percent
                        ' 1.5 give "+12.35", then "+1.50" right-aligned to eight characters, then
                        ' "%": "+12.35   +1.50%". A reply with only a percent gives just the
                        ' padded percent part.
                        Dim diff As String = ""
                        If current_change <> "" Then
                            diff = (If(current_change_num >= 0, "+", "")) + current_change
                        End If
                        If current_percent <> "" Then
                            If diff <> "" Then
                                diff += String.Format("{0,8}", ((If(current_percent_num >= 0, "+", "")) + current_percent)) + "%"
                            Else
                                diff = String.Format("{0,8}", ((If(current_percent_num >= 0, "+", "")) + current_percent)) + "%"
                            End If
                        End If
                        listTicker.Items(i).SubItems(13).Text = diff
                        ' The Tag keeps both raw numbers as "change|percent", e.g. "12.35|1.5",
                        ' however the text was formatted.
                        listTicker.Items(i).SubItems(13).Tag = current_change_num.ToString + "|" + current_percent_num.ToString

                    Catch ex As Exception
                        printLog("[Exception] invalid number format resulted, key=change+percent, msg=" + ex.ToString, False)
                    End Try

                    ' volumes
                    Try
                        Dim diffvol As String = ""
                        ' Column 14 shows the 2-decimal volumes followed by column 4's and column
                        ' 5's text. It uses the "N2" format when chkComma is checked and "0.##"
                        ' otherwise. Volumes 1234.57 and 5000 give "1,234.57 ABC, 5,000.00 USD"
                        ' with chkComma and "1234.57 ABC, 5000 USD" without.
                        Dim diffreadvol As String = If(chkComma.Checked, "N2", "0.##")
                        If current_volume_num > 0 Then
                            diffvol = Convert.ToDecimal(current_volume_dec).ToString(diffreadvol, userNumber2) + " " + listTicker.Items(i).SubItems(4).Text
                        End If
                        ' converted currency based
                        If current_volume_quote_num > 0 Then
                            If diffvol <> "" Then
                                diffvol = diffvol + ", " + Convert.ToDecimal(current_volume_quote_dec).ToString(diffreadvol, userNumber2) + " " + listTicker.Items(i).SubItems(5).Text
                            Else
                                diffvol = Convert.ToDecimal(current_volume_quote_dec).ToString(diffreadvol, userNumber2) + " " + listTicker.Items(i).SubItems(5).Text
                            End If
                        End If
                        listTicker.Items(i).SubItems(14).Text = diffvol
                        listTicker.Items(i).SubItems(14).Tag = current_volume_num.ToString + "|" + current_volume_quote_num.ToString

                    Catch ex As Exception
                        printLog("[Exception] invalid number format resulted, key=volumes, msg=" + ex.ToString, False)
                    End Try

                    ' fetch low high open
                    Dim current_low As String = ""
                    ' Low, high and open each go through the same steps: the decimal comma is
                    ' swapped for a point, the text is parsed with en-US rules and exponent
                    ' support, group separators are added only to positive values with chkComma,
                    ' and zeros are trimmed if chosen.
                    If dic_result.ContainsKey("low") AndAlso Not dic_result("low") = "" Then
                        Dim current_low_num As Decimal = 0
                        current_low = dic_result("low")
                        If current_low.Contains(",") Then
                            current_low = current_low.Replace(",", ".")
                        End If
                        If Not current_low = "" Then
                            If current_low.Contains("e") OrElse current_low.Contains("E") Then
                                current_low_num = Decimal.Parse(current_low, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_low_num = Decimal.Parse(current_low, New CultureInfo("en-US")).ToString
                            End If

                            If current_low_num > 0 AndAlso chkComma.Checked Then
                                Dim current_low_check = current_low_num.ToString("N", userNumber2)
                                If Decimal.Parse(current_low_check) > 0 Then
                                    current_low = current_low_check
                                End If
                                If chkTruncateZero.Checked Then current_low = GetTruncated(current_low)
                            Else
                                If chkTruncateZero.Checked Then current_low = GetTruncated(current_low)
                            End If
                        End If
                    End If
                    Dim current_high As String = ""
                    If dic_result.ContainsKey("high") AndAlso Not dic_result("high") = "" Then
                        Dim current_high_num As Decimal = 0
                        current_high = dic_result("high")
                        If current_high.Contains(",") Then
                            current_high = current_high.Replace(",", ".")
                        End If
                        If Not current_high = "" Then
                            If current_high.Contains("e") OrElse current_high.Contains("E") Then
                                current_high_num = Decimal.Parse(current_high, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_high_num = Decimal.Parse(current_high, New CultureInfo("en-US")).ToString
                            End If

                            If current_high_num > 0 AndAlso chkComma.Checked Then
                                Dim current_high_check = current_high_num.ToString("N", userNumber2)
                                If Decimal.Parse(current_high_check) > 0 Then
                                    current_high = current_high_check
                                End If
                                If chkTruncateZero.Checked Then current_high = GetTruncated(current_high)
                            Else
                                If chkTruncateZero.Checked Then current_high = GetTruncated(current_high)
                            End If
                        End If
                    End If

                    ' The High and Low lines are added to the tooltip only when it does not
                    ' already contain the "High: " label. They are written once per row and not
                    ' stacked every cycle, so later cycles leave the first values there.
                    If Not current_low = "" AndAlso Not current_high = "" Then
                        If Not listTicker.Items(i).ToolTipText.Contains(modLanguage.getLang("TextHigh", "High") + ": ") Then
                            listTicker.Items(i).ToolTipText += vbCrLf + modLanguage.getLang("TextHigh", "High") + ": " + current_high + vbCrLf + modLanguage.getLang("TextLow", "Low") + ": " + current_low
                        End If
                    End If

                    ' The batch mode line is added once per row in the same way, using the reply's
                    ' "batch" field.
                    If Not listTicker.Items(i).ToolTipText.Contains(modLanguage.getLang("TextBatchMode", "Batch mode") + ": ") Then
                        listTicker.Items(i).ToolTipText += vbCrLf + modLanguage.getLang("TextBatchMode", "Batch mode") + ": " + dic_result("batch")
                    End If

                    Dim current_open As String = ""
                    If dic_result.ContainsKey("open") AndAlso Not dic_result("open") = "" Then
                        Dim current_open_num As Decimal = 0
                        current_open = dic_result("open")
                        If current_open.Contains(",") Then current_open = current_open.Replace(",", ".")
                        If Not current_open = "" Then
                            If current_open.Contains("e") OrElse current_open.Contains("E") Then
                                current_open_num = Decimal.Parse(current_open, NumberStyles.Any, New CultureInfo("en-US")).ToString
                            Else
                                current_open_num = Decimal.Parse(current_open, New CultureInfo("en-US")).ToString
                            End If

                            If current_open_num > 0 AndAlso chkComma.Checked Then
                                Dim current_open_check = current_open_num.ToString("N", userNumber2)
                                If Decimal.Parse(current_open_check) > 0 Then
                                    current_open = current_open_check
                                End If
                                If chkTruncateZero.Checked Then current_open = GetTruncated(current_open)
                            Else
                                If chkTruncateZero.Checked Then current_open = GetTruncated(current_open)
                            End If
                        End If
                    End If

                    ' Icon lookup repeats the order used for failed fetches above.
                    If dic_resource.ContainsKey("usericon_" + current_symbol.ToLower + "@" + current_excid) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("usericon_" + current_symbol.ToLower + "@" + current_excid)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf dic_resource.ContainsKey("usericon_" + getCoinBaseByKey(current_key).ToLower + "@" + current_excid) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("usericon_" + getCoinBaseByKey(current_key).ToLower + "@" + current_excid)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf dic_resource.ContainsKey("coin_override_" + current_key.ToLower) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("coin_override_" + current_key.ToLower)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    ElseIf isManualExchange(current_excid) Then
                        If Not exc_coinimagekey(exc_index, 0) = "" Then
                            iconmanual = ReplaceManualVariables(exc_coinimagekey(exc_index, 0), dic_manualvalues(current_key))
                        End If
                        If Not iconmanual.StartsWith("http") AndAlso Not iconmanual = "" AndAlso dic_resource.ContainsKey("coin_" + iconmanual) Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("coin_" + iconmanual)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        ElseIf Not iconmanual.StartsWith("http") AndAlso Not current_base.ToLower = "" AndAlso dic_resource.ContainsKey("coin_" + current_base.ToLower) Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("coin_" + current_base.ToLower)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        ElseIf Not iconmanual.StartsWith("http") Then
                            Dim res As Dictionary(Of String, String)
                            res = dic_resource("excicon_" + current_excid)
                            If res.ContainsKey("data") Then
                                iconmanual = res("data")
                            End If
                        End If
                    ElseIf dic_resource.ContainsKey("coin_" + current_base.ToLower) Then
                        Dim res As Dictionary(Of String, String)
                        res = dic_resource("coin_" + current_base.ToLower)
                        If res.ContainsKey("data") Then
                            iconmanual = res("data")
                        End If
                    Else
                        If dic_resource.ContainsKey("coin_default") Then
                            dic_resource("coin_default").TryGetValue("data", iconmanual)
                        End If
                    End If

                    ' remember the previous history
                    historyStack(cycleStack).Add(current_key + "-value", current_value)
                    historyStack(cycleStack).Add(current_key + "-volume", current_volume)
                    historyStack(cycleStack).Add(current_key + "-percent", current_percent)

                    ' remember the previous data
                    prevStack.Add(current_key + "-value", current_value)
                    prevStack.Add(current_key + "-volume", current_volume)
                    prevStack.Add(current_key + "-percent", current_percent)

                    ' TEST CONDITIONAL using all accumulated data including prev stack

                    Dim conditional As Boolean = chkConditional.Checked
                    Dim current_prepend_condition As String = ""
                    If conditional Then

                        ' Checked conditions are copied out before any are tested, because the
                        ' tests below may rewrite and save the Tags. Unchecked ones become empty
                        ' strings and are skipped.
                        Dim condbackup(listCond.Items.Count - 1) As String
                        Dim zz As Integer
                        For zz = 0 To listCond.Items.Count - 1
                            If listCond.Items(zz).Checked Then
                                condbackup(zz) = listCond.Items(zz).Tag
                            Else
                                condbackup(zz) = "" ' don't process it
                            End If
                        Next
                        ' The list is walked from the bottom up. Each triggered highlight
                        ' overwrites current_prepend_condition, so when several conditions on the
                        ' same coin trigger, the one highest in the list sets the class.
                        For zz = listCond.Items.Count - 1 To 0 Step -1

                            If Not condbackup(zz) = "" Then

                                ' A condition Tag reads
                                ' "exchangeId|symbol|type|value|alert|note|status". The types are:
                                ' 0 above, 1 below, 2 equal, 3 to 7 change against 1, 5, 10, 50 or
                                ' 100 cycles ago, 8 and 9 profit above or below, 10 and 11 profit
                                ' percent above or below, 12 and 13 percent change above or below,
                                ' and 14 and 15 price change above or below.
                                Dim cond_prepro = Split(condbackup(zz), "|")
                                If cond_prepro.Count >= 5 Then ' only accept 5 size array

                                    Dim cond_excid, cond_symbol, cond_both As String
                                    cond_excid = cond_prepro(0)
                                    cond_symbol = cond_prepro(1)
                                    cond_both = cond_excid + "|" + cond_symbol

                                    ' Only conditions for this row's exchange and symbol are
                                    ' tested.
                                    If cond_both = current_key Then
                                        Dim cond_type As Integer = Val(cond_prepro(2)) ' 0 = exceed 1 = under 2 = equal
                                        ' The threshold is parsed as a Decimal and compared as a
                                        ' Double, as are the current values in every test below.
                                        Dim cond_value As Double = Convert.ToDouble(Decimal.Parse(cond_prepro(3)))
                                        Dim cond_alert As Integer = Val(cond_prepro(4))
                                        Dim cond_note As String = cond_prepro(5)
                                        Dim cond_status As String = cond_prepro(6)

                                        Dim cond_postproc As Integer = -1
                                        ' Threshold types set cond_postproc while the test holds.
                                        ' When it no longer holds and a popup had switched the
                                        ' status off, the status is set back to "on" and saved.
                                        ' With threshold 100 and prices 101, 102, 99, 103: a popup
                                        ' at 101, none at 102 because the status is off, re-armed
                                        ' at 99, another popup at 103. Highlights ignore the
                                        ' status and show whenever the test holds.
                                        If cond_type = 0 Then
                                            If Convert.ToDouble(current_value_num) > cond_value Then
                                                cond_postproc = 0 ' exceeded
                                            ElseIf Convert.ToDouble(current_value_num) <= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If
                                        ElseIf cond_type = 1 Then
                                            If Convert.ToDouble(current_value_num) < cond_value Then
                                                cond_postproc = 1 ' lower
                                            ElseIf Convert.ToDouble(current_value_num) >= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If
                                        ElseIf cond_type = 2 Then
                                            If Convert.ToDouble(current_value_num) = cond_value Then
                                                cond_postproc = 2 ' equal
                                            ElseIf Convert.ToDouble(current_value_num) <> cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If
                                        ElseIf cond_type = 3 Then
                                            ' change since previous cycle

                                            ' really need to exist at least 1 previous
                                            If cycleStack - 1 >= 1 AndAlso historyStack(cycleStack - 1).ContainsKey(current_key + "-value") AndAlso
                                                    Convert.ToDouble(Math.Abs(current_value_num - Decimal.Parse(historyStack(cycleStack - 1)(current_key + "-value")))) >= Math.Abs(cond_value) Then
                                                cond_postproc = 3 ' changed since previous cycle
                                            End If

                                        ElseIf cond_type = 4 Then
                                            ' change since 5 cycles ago

                                            ' really need to exist at least 5 previous
                                            If cycleStack - 5 >= 1 AndAlso historyStack(cycleStack - 5).ContainsKey(current_key + "-value") AndAlso
                                                    Convert.ToDouble(Math.Abs(current_value_num - Decimal.Parse(historyStack(cycleStack - 5)(current_key + "-value")))) >= Math.Abs(cond_value) Then
                                                cond_postproc = 4 ' changed since 5 cycles ago
                                            End If

                                        ElseIf cond_type = 5 Then
                                            ' change since 10 cycles ago

                                            ' really need to exist at least 10 previous
                                            If cycleStack - 10 >= 1 AndAlso historyStack(cycleStack - 10).ContainsKey(current_key + "-value") AndAlso
                                                    Convert.ToDouble(Math.Abs(current_value_num - Decimal.Parse(historyStack(cycleStack - 10)(current_key + "-value")))) >= Math.Abs(cond_value) Then
                                                cond_postproc = 5 ' changed since 10 cycles ago
                                            End If

                                        ElseIf cond_type = 6 Then
                                            ' change since 50 cycles ago

                                            ' really need to exist at least 50 previous
                                            If cycleStack - 50 >= 1 AndAlso historyStack(cycleStack - 50).ContainsKey(current_key + "-value") AndAlso
                                                    Convert.ToDouble(Math.Abs(current_value_num - Decimal.Parse(historyStack(cycleStack - 50)(current_key + "-value")))) >= Math.Abs(cond_value) Then
                                                cond_postproc = 6 ' changed since 50 cycles ago
                                            End If

                                        ElseIf cond_type = 7 Then
                                            ' change since 100 cycles ago

                                            ' really need to exist at least 100 previous
                                            If cycleStack - 100 >= 1 AndAlso historyStack(cycleStack - 100).ContainsKey(current_key + "-value") AndAlso
                                                    Convert.ToDouble(Math.Abs(current_value_num - Decimal.Parse(historyStack(cycleStack - 100)(current_key + "-value")))) >= Math.Abs(cond_value) Then
                                                cond_postproc = 7 ' changed since 100 cycles ago
                                            End If

                                        ElseIf cond_type = 8 Then
                                            ' mine profit

                                            If Convert.ToDouble(current_myprofit) > cond_value Then
                                                cond_postproc = 8 ' exceeded
                                            ElseIf Convert.ToDouble(current_myprofit) <= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 9 Then
                                            ' mine profit

                                            If Convert.ToDouble(current_myprofit) < cond_value Then
                                                cond_postproc = 9 ' lower
                                            ElseIf Convert.ToDouble(current_myprofit) >= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 10 Then
                                            ' mine profit percent

                                            If Convert.ToDouble(current_myprofit_pct) > cond_value Then
                                                cond_postproc = 10 ' exceeded
                                            ElseIf Convert.ToDouble(current_myprofit_pct) <= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 11 Then
                                            ' mine profit percent

                                            If Convert.ToDouble(current_myprofit_pct) < cond_value Then
                                                cond_postproc = 11 ' lower
                                            ElseIf Convert.ToDouble(current_myprofit_pct) >= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                If Not cond_status = "always" Then
                                                    ' turn ON back
                                                    cond_prepro(6) = "on"
                                                    listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                    saveCondData()
                                                End If
                                            End If

                                        ElseIf cond_type = 12 Then
                                            ' percent change exceed

                                            If Convert.ToDouble(current_percent_num) > cond_value Then
                                                cond_postproc = 12 ' exceeded
                                            ElseIf Convert.ToDouble(current_percent_num) <= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 13 Then
                                            ' percent change lower

                                            If Convert.ToDouble(current_percent_num) < cond_value Then
                                                cond_postproc = 13 ' lower
                                            ElseIf Convert.ToDouble(current_percent_num) >= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 14 Then
                                            ' change exceed

                                            If Convert.ToDouble(current_change_num) > cond_value Then
                                                cond_postproc = 14 ' exceeded
                                            ElseIf Convert.ToDouble(current_change_num) <= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        ElseIf cond_type = 15 Then
                                            ' change lower

                                            If Convert.ToDouble(current_change_num) < cond_value Then
                                                cond_postproc = 15 ' lower
                                            ElseIf Convert.ToDouble(current_change_num) >= cond_value AndAlso cond_status <> "always" AndAlso cond_status <> "on" Then
                                                ' turn ON back
                                                cond_prepro(6) = "on"
                                                listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                saveCondData()
                                            End If

                                        End If

                                        'Condition MSG & SOUND
                                        If Not cond_postproc < 0 Then

                                            ' Alerts 0 to 2 become the classes " cond1" to "
                                            ' cond3", and alerts 6 and 7 become " cond4" and "
                                            ' cond5". Alert 1 gives " cond2" and alert 7 gives "
                                            ' cond5". The leading space lets the block template
                                            ' place %cond% right after another class name.
                                            If cond_alert <= 2 OrElse (cond_alert >= 6 AndAlso cond_alert <= 7) Then ' highlight in the template
                                                If cond_alert <= 2 Then
                                                    current_prepend_condition = " cond" & (cond_alert + 1)
                                                ElseIf cond_alert >= 6 Then
                                                    current_prepend_condition = " cond" & (cond_alert - 2)
                                                End If

                                            ElseIf cond_alert = 3 AndAlso Not cond_status = "off" Then ' notification popup
                                                ' A popup switches its condition off unless the
                                                ' status is "always". The re-arm branches above undo
                                                ' this once the value moves back.
                                                If Not cond_status = "always" Then
                                                    ' turn it off back when triggered, unless always status
                                                    cond_prepro(6) = "off"
                                                    listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                    saveCondData()
                                                End If
                                                ' The message names the coin and exchange and shows
                                                ' the current value read back from the rounded text.
                                                If cond_postproc = 0 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextNowAbove", "is now above") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " (" + Decimal.Parse(current_value).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 1 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextNowBelow", "is now below") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " (" + Decimal.Parse(current_value).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 2 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextNowEqual", "is now equal to") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " (" + Decimal.Parse(current_value).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 3 Then
                                                    ' The built-in fallback texts already contain the
                                                    ' cycle count, so the %n replacement only changes a
                                                    ' translated text that carries %n. The difference
                                                    ' shown is taken against the same history slot the
                                                    ' test used.
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextChangedMoreThan", "have been changed more than") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " " + Replace(modLanguage.getLang("TextForCycle", "for 1 cycle"), "%n", "1") + vbCrLf + " (Current: " + Decimal.Parse(current_value).ToString + " Difference: " + (current_value_num - Decimal.Parse(historyStack(cycleStack - 1)(current_key + "-value"))).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 4 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextChangedMoreThan", "have been changed more than") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " " + Replace(modLanguage.getLang("TextForCycle", "for 5 cycles"), "%n", "5") + vbCrLf + " (Current: " + Decimal.Parse(current_value).ToString + " Difference: " + (current_value_num - Decimal.Parse(historyStack(cycleStack - 5)(current_key + "-value"))).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 5 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextChangedMoreThan", "have been changed more than") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " " + Replace(modLanguage.getLang("TextForCycle", "for 10 cycles"), "%n", "10") + vbCrLf + " (Current: " + Decimal.Parse(current_value).ToString + " Difference: " + (current_value_num - Decimal.Parse(historyStack(cycleStack - 10)(current_key + "-value"))).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 6 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextChangedMoreThan", "have been changed more than") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " " + Replace(modLanguage.getLang("TextForCycle", "for 50 cycles"), "%n", "50") + vbCrLf + " (Current: " + Decimal.Parse(current_value).ToString + " Difference: " + (current_value_num - Decimal.Parse(historyStack(cycleStack - 50)(current_key + "-value"))).ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 7 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextChangedMoreThan", "have been changed more than") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " " + Replace(modLanguage.getLang("TextForCycle", "for 100 cycles"), "%n", "100") + vbCrLf + " (Current: " + Decimal.Parse(current_value).ToString + " Difference: " + (current_value_num - Decimal.Parse(historyStack(cycleStack - 100)(current_key + "-value"))).ToString + ")" + vbCrLf + cond_note)

                                                ElseIf cond_postproc = 8 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextProfitNowAbove", "profit is now above") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " (" + current_myprofit.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 9 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextProfitNowBelow", "profit is now below") + " " + CStr(cond_value) + " " + getCoinQuoteByKey(cond_both) + " (" + current_myprofit.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 10 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextProfitPercentNowAbove", "profit percent is now above") + " " + CStr(cond_value) + "% (" + current_myprofit_pct.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 11 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextProfitPercentNowBelow", "profit percent is now below") + " " + CStr(cond_value) + "% (" + current_myprofit_pct.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 12 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextPercentChangeNowAbove", "percent change is now above") + " " + CStr(cond_value) + "% (" + current_percent_num.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 13 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextPercentChangeNowBelow", "percent change is now below") + " " + CStr(cond_value) + "% (" + current_percent_num.ToString + ")" + vbCrLf + cond_note)

                                                ElseIf cond_postproc = 14 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextPriceChangeNowAbove", "price change is now above") + " " + CStr(cond_value) + " (" + current_change_num.ToString + ")" + vbCrLf + cond_note)
                                                ElseIf cond_postproc = 15 Then
                                                    CondMessage("[" + getCoinNameByKey(cond_both) + "] " + modLanguage.getLang("TextOf", "of") + " [" + getExcNameByKey(cond_both) + "] " + modLanguage.getLang("TextPriceChangeNowBelow", "price change is now below") + " " + CStr(cond_value) + " (" + current_change_num.ToString + ")" + vbCrLf + cond_note)

                                                End If

                                            ElseIf cond_alert = 4 Then ' sound alert 1
                                                ' Alert 4 plays the first sound and alert 5 the
                                                ' second whenever the test holds. For result types 3
                                                ' and up, a triggered sound also switches the
                                                ' condition off unless its status is "always".
                                                CondSoundAlert(1)
                                                If cond_postproc >= 3 Then
                                                    If Not cond_status = "always" Then
                                                        ' turn it off back when triggered
                                                        cond_prepro(6) = "off"
                                                        listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                        saveCondData()
                                                    End If
                                                End If
                                            ElseIf cond_alert = 5 Then ' sound alert 2
                                                CondSoundAlert(2)
                                                If cond_postproc >= 3 Then
                                                    If Not cond_status = "always" Then
                                                        ' turn it off back when triggered
                                                        cond_prepro(6) = "off"
                                                        listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                        saveCondData()
                                                    End If
                                                End If
                                            ElseIf cond_alert = 8 Then ' custom run

                                                ' Alert 8 starts the program or command stored in
                                                ' the ConditionalRunPathOrCommand preference. An
                                                ' empty setting or a start failure shows the same
                                                ' warning. As with the sounds, result types 3 and up
                                                ' also switch the condition off.
                                                If Not getPref("ConditionalRunPathOrCommand", "") = "" Then
                                                    Try
                                                        System.Diagnostics.Process.Start(getPref("ConditionalRunPathOrCommand", ""))
                                                    Catch ex As Exception
                                                        Debug.WriteLine("No valid path for run")
                                                        MsgBox(modLanguage.getLang("MsgNoValidPathOrCommand", "There is no valid .exe path or command to execute.") + vbCrLf + getPref("ConditionalRunPathOrCommand", ""), MsgBoxStyle.Exclamation)
                                                    End Try
                                                Else
                                                    MsgBox(modLanguage.getLang("MsgNoValidPathOrCommand", "There is no valid .exe path or command to execute.") + vbCrLf + getPref("ConditionalRunPathOrCommand", ""), MsgBoxStyle.Exclamation)
                                                End If

                                                If cond_postproc >= 3 Then
                                                    If Not cond_status = "always" Then
                                                        ' turn it off back when triggered
                                                        cond_prepro(6) = "off"
                                                        listCond.Items(zz).Tag = String.Join("|", cond_prepro)
                                                        saveCondData()
                                                    End If
                                                End If
                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        Next

                    End If


                    ' post process only
                    If current_value_num > 1 AndAlso chkComma.Checked Then
                        Dim current_value_check As String
                        current_value_check = current_value_num.ToString("N", userNumber2)
                        If Val(current_value_check) > 0 Then
                            current_value = current_value_check
                        End If
                    End If

                    ' special case for satoshi
                    If chkSatoshi.Checked AndAlso current_quote.ToLower = "btc" Then
                        current_value = Int(current_value_num * 100000000).ToString + modLanguage.getLang("TextSymbolSatoshi", "ś")
                    End If

                    ' finalise the truncate method
                    If chkTruncateZero.Checked Then
                        ' Trailing zeros are trimmed only after a decimal mark, so "1200" is
                        ' untouched. "43,210.56780000" becomes "43,210.5678", and "12.000" becomes
                        ' "12." and then "12".
                        If current_value.Contains(charDecimal) Then
                            current_value = current_value.TrimEnd(New Char() {"0"})
                            If current_value.EndsWith(charDecimal) Then
                                current_value = current_value.TrimEnd(New Char() {charDecimal})
                            End If
                        End If
                    End If

                    If Not current_volume = "" Then
                        current_volume = current_volume
                    End If
                    ' Percent text gets an arrow: 1.50 becomes "1.50%▲", −3.50 becomes "-3.50%▼",
                    ' and 0 becomes "0.00%".
                    If Not current_percent = "" Then
                        Try
                            If current_percent_num > 0 Then
                                current_percent += "%▲"
                            ElseIf current_percent_num < 0 Then
                                current_percent += "%▼"
                            Else
                                current_percent += "%"
                            End If
                        Catch ex As Exception
                            printLog("[Exception] invalid percent format resulted, value=" + current_percent + ", msg=" + ex.ToString, False)
                        End Try
                    End If

                    ' Checked rows get the full block. The value, time and change strings are
                    ' HTML-encoded before insertion.
                    If listTicker.Items(i).Checked Then

                        ticker_position = ticker_position + 1
                        ticker_position_raw = ticker_position_raw + 1

                        If generate_bar Then
                            block_bar = Replace(block_bar, "%cond%", current_prepend_condition)
                            block_bar = Replace(block_bar, "%value%", System.Net.WebUtility.HtmlEncode(current_value))
                            ' %value_raw% is the plain number, e.g. 43210.5678, without grouping
                            ' or units.
                            block_bar = Replace(block_bar, "%value_raw%", Double.Parse(current_value_num.ToString))
                            block_bar = Replace(block_bar, "%name%", getCoinNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lname%", getCoinNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%uname%", getCoinNameByKey(current_key).ToUpper)
                            block_bar = Replace(block_bar, "%exchange%", getExcNameByKey(current_key))
                            block_bar = Replace(block_bar, "%url%", params_gopage_prefix + stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_bar = Replace(block_bar, "%url_raw%", stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_bar = Replace(block_bar, "%symbol%", current_symbol)
                            block_bar = Replace(block_bar, "%lsymbol%", current_symbol.ToLower)
                            block_bar = Replace(block_bar, "%usymbol%", current_symbol.ToUpper)
                            block_bar = Replace(block_bar, "%api_url%", url)
                            block_bar = Replace(block_bar, "%trade_url%", params_tradeurl_prefix + getTradeLink(current_key))
                            block_bar = Replace(block_bar, "%volume%", current_volume)
                            block_bar = Replace(block_bar, "%rvolume%", current_volume_dec)
                            block_bar = Replace(block_bar, "%quotevolume%", current_volume_quote)
                            block_bar = Replace(block_bar, "%rquotevolume%", current_volume_quote_dec)
                            block_bar = Replace(block_bar, "%percent%", current_percent)
                            block_bar = Replace(block_bar, "%rpercent%", current_percent_nonexp)
                            block_bar = Replace(block_bar, "%time%", System.Net.WebUtility.HtmlEncode(current_time))
                            block_bar = Replace(block_bar, "%base%", current_base)
                            block_bar = Replace(block_bar, "%lbase%", current_base.ToLower)
                            block_bar = Replace(block_bar, "%ubase%", current_base.ToUpper)
                            block_bar = Replace(block_bar, "%quote%", current_quote)
                            block_bar = Replace(block_bar, "%lquote%", current_quote.ToLower)
                            block_bar = Replace(block_bar, "%uquote%", current_quote.ToUpper)
                            block_bar = Replace(block_bar, "%desc%", current_coindesc)
                            block_bar = Replace(block_bar, "%ldesc%", current_coindesc.ToLower)
                            block_bar = Replace(block_bar, "%udesc%", current_coindesc.ToUpper)
                            block_bar = Replace(block_bar, "%basename%", getBaseNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lbasename%", getBaseNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%ubasename%", getBaseNameByKey(current_key).ToUpper)
                            block_bar = Replace(block_bar, "%quotename%", getQuoteNameByKey(current_key))
                            block_bar = Replace(block_bar, "%lquotename%", getQuoteNameByKey(current_key).ToLower)
                            block_bar = Replace(block_bar, "%uquotename%", getQuoteNameByKey(current_key).ToUpper)
                            block_bar = Replace(block_bar, "%index%", ticker_position.ToString)
                            block_bar = Replace(block_bar, "%index_raw%", ticker_position_raw.ToString)
                            block_bar = Replace(block_bar, "%index_item%", i.ToString)
                            ' Amount and buy price come from columns 6 and 10 as shown in the
                            ' list.
                            block_bar = Replace(block_bar, "%myamount%", listTicker.Items(i).SubItems(6).Text)
                            block_bar = Replace(block_bar, "%myprice%", listTicker.Items(i).SubItems(10).Text)
                            ' The profit Tag "2.0|25.0" gives %myprofit% 2 and %mypercent% 25.0.
                            ' The Tag was set to "0|0" earlier once the price parsed.
                            If Not listTicker.Items(i).SubItems(11).Tag Is Nothing Then
                                If listTicker.Items(i).SubItems(11).Tag.ToString.Contains("|") Then
                                    Dim listarr As String()
                                    listarr = Split(listTicker.Items(i).SubItems(11).Tag.ToString, "|")
                                    block_bar = Replace(block_bar, "%myprofit%", Double.Parse(listarr(0)))
                                    block_bar = Replace(block_bar, "%mypercent%", listarr(1))
                                End If
                            End If
                            block_bar = Replace(block_bar, "%mynote%", listTicker.Items(i).SubItems(12).Text)
                            ' %total_value% and %conv_value% both take column 7's raw total.
                            ' Columns 9 and 15 are not written by this method; their Tags and text
                            ' are read as they stand.
                            block_bar = Replace(block_bar, "%total_value%", Double.Parse(listTicker.Items(i).SubItems(7).Tag))
                            block_bar = Replace(block_bar, "%total_text%", listTicker.Items(i).SubItems(7).Text)
                            block_bar = Replace(block_bar, "%conv_value%", Double.Parse(listTicker.Items(i).SubItems(7).Tag))
                            block_bar = Replace(block_bar, "%conv_text%", listTicker.Items(i).SubItems(7).Text)
                            block_bar = Replace(block_bar, "%myconv%", Double.Parse(listTicker.Items(i).SubItems(9).Tag))
                            block_bar = Replace(block_bar, "%local%", listTicker.Items(i).SubItems(15).Text)
                            block_bar = Replace(block_bar, "%local_raw%", Double.Parse(listTicker.Items(i).SubItems(15).Tag))
                            ' %curr_code% is the selected currency in upper case and %curr_symbol%
                            ' is its symbol.
                            block_bar = Replace(block_bar, "%curr_code%", thisCurrency.ToUpper)
                            block_bar = Replace(block_bar, "%curr_symbol%", thisCurrencySymbol)
                            block_bar = Replace(block_bar, "%open%", current_open)
                            block_bar = Replace(block_bar, "%low%", current_low)
                            block_bar = Replace(block_bar, "%high%", current_high)
                            block_bar = Replace(block_bar, "%change%", System.Net.WebUtility.HtmlEncode(current_change))
                            If chkHideIcons.Checked Then
                                block_bar = Replace(block_bar, "%icon%", "")
                                block_bar = Replace(block_bar, "%iconsrc%", "")
                            Else
                                If iconmanual.StartsWith("http") Then
                                    block_bar = Replace(block_bar, "%iconsrc%", iconmanual)
                                Else
                                    block_bar = Replace(block_bar, "%icon%", iconmanual)
                                    block_bar = Replace(block_bar, "%icondata%", iconmanual)
                                    block_bar = Replace(block_bar, "%iconsrc%", "data:image/png;base64, " + iconmanual)
                                End If
                            End If
                            blockTickerBar += block_bar

                        End If

                        ' The box block is filled with the same values as the bar block above.
                        If generate_box Then
                            block_box = Replace(block_box, "%cond%", current_prepend_condition)
                            block_box = Replace(block_box, "%value%", System.Net.WebUtility.HtmlEncode(current_value))
                            block_box = Replace(block_box, "%value_raw%", Double.Parse(current_value_num.ToString))
                            block_box = Replace(block_box, "%name%", getCoinNameByKey(current_key))
                            block_box = Replace(block_box, "%lname%", getCoinNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%uname%", getCoinNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%exchange%", getExcNameByKey(current_key))
                            block_box = Replace(block_box, "%url%", params_gopage_prefix + stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_box = Replace(block_box, "%url_raw%", stringSymbolizerByKey(getValueOfKeyFromExcID(current_excid, "link", ""), current_key, current_base, current_quote))
                            block_box = Replace(block_box, "%symbol%", current_symbol)
                            block_box = Replace(block_box, "%lsymbol%", current_symbol.ToLower)
                            block_box = Replace(block_box, "%usymbol%", current_symbol.ToUpper)
                            block_box = Replace(block_box, "%api_url%", url)
                            block_box = Replace(block_box, "%trade_url%", params_tradeurl_prefix + getTradeLink(current_key))
                            block_box = Replace(block_box, "%volume%", current_volume)
                            block_box = Replace(block_box, "%rvolume%", current_volume_dec)
                            block_box = Replace(block_box, "%quotevolume%", current_volume_quote)
                            block_box = Replace(block_box, "%rquotevolume%", current_volume_quote_dec)
                            block_box = Replace(block_box, "%percent%", current_percent)
                            block_box = Replace(block_box, "%rpercent%", current_percent_nonexp)
                            block_box = Replace(block_box, "%time%", System.Net.WebUtility.HtmlEncode(current_time))
                            block_box = Replace(block_box, "%base%", current_base)
                            block_box = Replace(block_box, "%lbase%", current_base.ToLower)
                            block_box = Replace(block_box, "%ubase%", current_base.ToUpper)
                            block_box = Replace(block_box, "%quote%", current_quote)
                            block_box = Replace(block_box, "%lquote%", current_quote.ToLower)
                            block_box = Replace(block_box, "%uquote%", current_quote.ToUpper)
                            block_box = Replace(block_box, "%desc%", current_coindesc)
                            block_box = Replace(block_box, "%ldesc%", current_coindesc.ToLower)
                            block_box = Replace(block_box, "%udesc%", current_coindesc.ToUpper)
                            block_box = Replace(block_box, "%basename%", getBaseNameByKey(current_key))
                            block_box = Replace(block_box, "%lbasename%", getBaseNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%ubasename%", getBaseNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%quotename%", getQuoteNameByKey(current_key))
                            block_box = Replace(block_box, "%lquotename%", getQuoteNameByKey(current_key).ToLower)
                            block_box = Replace(block_box, "%uquotename%", getQuoteNameByKey(current_key).ToUpper)
                            block_box = Replace(block_box, "%index%", ticker_position.ToString)
                            block_box = Replace(block_box, "%index_raw%", ticker_position_raw.ToString)
                            block_box = Replace(block_box, "%index_item%", i.ToString)
                            block_box = Replace(block_box, "%myamount%", listTicker.Items(i).SubItems(6).Text)
                            block_box = Replace(block_box, "%myprice%", listTicker.Items(i).SubItems(10).Text)
                            If Not listTicker.Items(i).SubItems(11).Tag Is Nothing Then
                                If listTicker.Items(i).SubItems(11).Tag.ToString.Contains("|") Then
                                    Dim listarr As String()
                                    listarr = Split(listTicker.Items(i).SubItems(11).Tag.ToString, "|")
                                    block_box = Replace(block_box, "%myprofit%", Double.Parse(listarr(0)))
                                    block_box = Replace(block_box, "%mypercent%", listarr(1))
                                End If
                            End If
                            block_box = Replace(block_box, "%mynote%", listTicker.Items(i).SubItems(12).Text)
                            block_box = Replace(block_box, "%total_value%", Double.Parse(listTicker.Items(i).SubItems(7).Tag))
                            block_box = Replace(block_box, "%total_text%", listTicker.Items(i).SubItems(7).Text)
                            block_box = Replace(block_box, "%conv_value%", Double.Parse(listTicker.Items(i).SubItems(7).Tag))
                            block_box = Replace(block_box, "%conv_text%", listTicker.Items(i).SubItems(7).Text)
                            block_box = Replace(block_box, "%myconv%", Double.Parse(listTicker.Items(i).SubItems(9).Tag))
                            block_box = Replace(block_box, "%local%", listTicker.Items(i).SubItems(15).Text)
                            block_box = Replace(block_box, "%local_raw%", Double.Parse(listTicker.Items(i).SubItems(15).Tag))
                            block_box = Replace(block_box, "%curr_code%", thisCurrency.ToUpper)
                            block_box = Replace(block_box, "%curr_symbol%", thisCurrencySymbol)
                            block_box = Replace(block_box, "%open%", current_open)
                            block_box = Replace(block_box, "%low%", current_low)
                            block_box = Replace(block_box, "%high%", current_high)
                            block_box = Replace(block_box, "%change%", System.Net.WebUtility.HtmlEncode(current_change))
                            If chkHideIcons.Checked Then
                                block_box = Replace(block_box, "%icon%", "")
                                block_box = Replace(block_box, "%iconsrc%", "")
                            Else
                                If iconmanual.StartsWith("http") Then
                                    block_box = Replace(block_box, "%iconsrc%", iconmanual)
                                Else
                                    block_box = Replace(block_box, "%icon%", iconmanual)
                                    block_box = Replace(block_box, "%icondata%", iconmanual)
                                    block_box = Replace(block_box, "%iconsrc%", "data:image/png;base64, " + iconmanual)
                                End If
                            End If
                            blockTickerBox += block_box
                        End If

                    End If

                End If

            Catch ex As Exception
                ' Any other failure for this row is logged and the loop moves on to the next row.
                ' This row adds no block.
                printLog("[Exception] unknown exception, msg=" + ex.ToString, False)
            End Try

skipconversion:

            ' The highlight reset is inside a Try, so a failure on one row's sub-items is only
            ' logged.
            Try
                listTicker.Items(i).SubItems(8).BackColor = SystemColors.Window
                listTicker.Items(i).SubItems(7).BackColor = SystemColors.Window
                listTicker.Items(i).SubItems(11).BackColor = SystemColors.Window
            Catch ex As Exception
                Debug.WriteLine("ERR: BackColor Fail " + ex.Message)
            End Try

skiptheprocess:
            ' Rows with an unknown exchange or a blank symbol jump here and keep their highlight
            ' colours.
            Continue For

        Next
        ' The controls disabled before the loop are enabled again from here, also after an early
        ' Exit For.
        printLog("Fetching and generation finished", False)
        setStatusProgress(0)
        btnRemoveCond.Enabled = True
        btnCondMake.Enabled = True
        cboInterval.Enabled = True
        cboMonitor.Enabled = True
        cboZoomBar.Enabled = True
        cboZoomBox.Enabled = True
        cboCurrency.Enabled = True
        cboskin.Enabled = True
        cboskin_box.Enabled = True
        btnCheckUpdate.Enabled = True
        btnForceContentUpdate.Enabled = True
        If Application.OpenForms.OfType(Of frmadd).Any Then
            frmadd.btnAddToTicker.Enabled = True
        End If
        btnAddCrypto.Enabled = True
        btnRemoveFromTicker.Enabled = True
        btnSetAlias.Enabled = True
        btnSetAPIKey.Enabled = True
        btnSeparator.Enabled = True
        btnTickerDown.Enabled = True
        btnTickerUp.Enabled = True
        btnCondMake.Enabled = True

        cboPortfolio.Enabled = True
        btnAddPortfolio.Enabled = True
        btnDeletePortfolio.Enabled = True
        btnReloadNow.Enabled = True
        cboPortfolio.Enabled = True
        cboLang.Enabled = True
        cboMonitor.Enabled = True
        chkBarWidget.Enabled = True
        chkBoxWidget.Enabled = True
        chkBarWidgetTopmost.Enabled = True
        chkBoxWidgetTopmost.Enabled = True

        ' DoEvents lets the re-enabled controls repaint before the summary and file work.
        Application.DoEvents()

        ' final after "fetch finish"
        If ticker_count = listTicker.Items.Count Then

            ' success generate
            Me.lastRetrieved = Now.ToString

            If chkShowSummary.Checked Then

                ' CALL CALCULATE SUMMARY GRAND TOTAL
                Dim cyclesum As String = Await calcSummaryAsync(True)
                Dim ticker_summary As String() = Split(cyclesum, ";")

                Dim summary_text_bar As String = ""
                Dim summary_text_box As String = ""
                Dim grand_total_bar As String = ""
                Dim grand_total_box As String = ""
                Dim block_summary_bar As String = ""
                Dim block_summary_box As String = ""
                Dim block_total_bar As String = ""
                Dim block_total_box As String = ""

                Try
                    ' block_summary.html and block_total.html are optional. When a file is absent
                    ' its string stays empty, and that part of the page comes out blank.
                    If IO.File.Exists(IO.Path.Combine(current_skinpath, "block_summary.html")) Then block_summary_bar = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "block_summary.html"))
                    If IO.File.Exists(IO.Path.Combine(current_skinboxpath, "block_summary.html")) Then block_summary_box = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "block_summary.html"))
                    If IO.File.Exists(IO.Path.Combine(current_skinpath, "block_total.html")) Then block_total_bar = IO.File.ReadAllText(IO.Path.Combine(current_skinpath, "block_total.html"))
                    If IO.File.Exists(IO.Path.Combine(current_skinboxpath, "block_total.html")) Then block_total_box = IO.File.ReadAllText(IO.Path.Combine(current_skinboxpath, "block_total.html"))
                Catch ex As Exception
                    printLog("[Exception] fail to load block_summary.html, msg=" + ex.ToString, False)
                End Try

                For Each line As String In ticker_summary
                    Dim temp_bar As String = block_summary_bar
                    Dim temp_box As String = block_summary_box
                    Dim summary_pair As String()
                    summary_pair = Split(line, "=")
                    ' Entries without "=" are skipped, and so are totals of zero or less.
                    If summary_pair.Count >= 2 Then
                        If Decimal.Parse(summary_pair(1)) > 0 Then
                            If generate_bar Then
                                If summary_pair(0).StartsWith("__") Then
                                    ' grand total handler
                                    block_total_bar = Replace(block_total_bar, "%total%", GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOffCurrency.Text))))
                                    block_total_bar = Replace(block_total_bar, "%value%", GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOffCurrency.Text))))
                                    block_total_bar = Replace(block_total_bar, "%total_raw%", summary_pair(1))
                                    block_total_bar = Replace(block_total_bar, "%value_raw%", summary_pair(1))
                                    block_total_bar = Replace(block_total_bar, "%quote%", summary_pair(0).Substring(2))
                                    block_total_bar = Replace(block_total_bar, "%selected_currency_symbol%", thisCurrencySymbol)
                                    block_total_bar = Replace(block_total_bar, "%selected_currency_name%", thisCurrencyName)
                                    ' When the currency symbol matches its code apart from case,
                                    ' the conditional symbol placeholder is left empty so the code
                                    ' is not shown twice.
                                    If thisCurrencySymbol.ToLower = thisCurrency.ToLower Then
                                        block_total_bar = Replace(block_total_bar, "%selected_currency_symbol_cond%", "")
                                    Else
                                        block_total_bar = Replace(block_total_bar, "%selected_currency_symbol_cond%", thisCurrencySymbol)
                                    End If
                                    block_total_bar = Replace(block_total_bar, "%selected_currency_code%", thisCurrency.ToUpper)
                                    grand_total_bar += block_total_bar

                                Else
                                    Dim temp_total As String
                                    ' Per-quote sums use the txtRoundOff digits and leave the
                                    ' selected-currency placeholders empty, since each sum is in
                                    ' its own quote.
                                    temp_total = GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOff.Text)))
                                    temp_bar = Replace(temp_bar, "%sum%", temp_total)
                                    temp_bar = Replace(temp_bar, "%value%", temp_total)
                                    temp_bar = Replace(temp_bar, "%total_raw%", summary_pair(1))
                                    temp_bar = Replace(temp_bar, "%value_raw%", summary_pair(1))
                                    temp_bar = Replace(temp_bar, "%quote%", summary_pair(0))
                                    temp_bar = Replace(temp_bar, "%quote_name%", getNameBySymbol(summary_pair(0)))
                                    temp_bar = Replace(temp_bar, "%selected_currency_symbol%", "")
                                    temp_bar = Replace(temp_bar, "%selected_currency_symbol_cond%", "")
                                    temp_bar = Replace(temp_bar, "%selected_currency_code%", "")
                                    summary_text_bar += temp_bar
                                End If
                            End If

                            ' The box summary lines follow the same rules, using the box skin's
                            ' summary and total templates.
                            If generate_box Then
                                If summary_pair(0).StartsWith("__") Then
                                    ' grand total handler
                                    block_total_box = Replace(block_total_box, "%total%", GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOffCurrency.Text))))
                                    block_total_box = Replace(block_total_box, "%value%", GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOffCurrency.Text))))
                                    block_total_box = Replace(block_total_box, "%total_raw%", summary_pair(1))
                                    block_total_box = Replace(block_total_box, "%value_raw%", summary_pair(1))
                                    block_total_box = Replace(block_total_box, "%quote%", summary_pair(0).Substring(2))
                                    block_total_box = Replace(block_total_box, "%selected_currency_symbol%", thisCurrencySymbol)
                                    block_total_box = Replace(block_total_box, "%selected_currency_name%", thisCurrencyName)
                                    If thisCurrencySymbol.ToLower = thisCurrency.ToLower Then
                                        block_total_box = Replace(block_total_box, "%selected_currency_symbol_cond%", "")
                                    Else
                                        block_total_box = Replace(block_total_box, "%selected_currency_symbol_cond%", thisCurrencySymbol)
                                    End If
                                    block_total_box = Replace(block_total_box, "%selected_currency_code%", thisCurrency.ToUpper)
                                    grand_total_box += block_total_box

                                Else
                                    Dim temp_total As String
                                    temp_total = GetTruncated(Decimal.Parse(summary_pair(1)).ToString("N" & Integer.Parse(txtRoundOff.Text)))
                                    temp_box = Replace(temp_box, "%sum%", temp_total)
                                    temp_box = Replace(temp_box, "%value%", temp_total)
                                    temp_box = Replace(temp_box, "%total_raw%", summary_pair(1))
                                    temp_box = Replace(temp_box, "%value_raw%", summary_pair(1))
                                    temp_box = Replace(temp_box, "%quote%", summary_pair(0))
                                    temp_box = Replace(temp_box, "%quote_name%", getNameBySymbol(summary_pair(0)))
                                    temp_box = Replace(temp_box, "%selected_currency_symbol%", "")
                                    temp_box = Replace(temp_box, "%selected_currency_symbol_cond%", "")
                                    temp_box = Replace(temp_box, "%selected_currency_code%", "")
                                    summary_text_box += temp_box
                                End If
                            End If

                        End If
                    End If
                Next

                ' replace grand total
                If generate_bar Then
                    ' The summary, grand total and currency placeholders in the page shell are
                    ' filled after all summary lines are built.
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%grandtotal%", grand_total_bar)
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%summary%", summary_text_bar)
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%selected_currency_symbol%", thisCurrencySymbol)
                    If thisCurrencySymbol.ToLower = thisCurrency.ToLower Then
                        strTemplateBarTicker = Replace(strTemplateBarTicker, "%selected_currency_symbol_cond%", "")
                    Else
                        strTemplateBarTicker = Replace(strTemplateBarTicker, "%selected_currency_symbol_cond%", thisCurrencySymbol)
                    End If
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%selected_currency_code%", thisCurrency.ToUpper)
                End If
                ' The box page shell receives the same summary and currency values.
                If generate_box Then
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%grandtotal%", grand_total_box)
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%summary%", summary_text_box)
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%selected_currency_symbol%", thisCurrencySymbol)
                    If thisCurrencySymbol.ToLower = thisCurrency.ToLower Then
                        strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%selected_currency_symbol_cond%", "")
                    Else
                        strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%selected_currency_symbol_cond%", thisCurrencySymbol)
                    End If
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%selected_currency_code%", thisCurrency.ToUpper)
                End If

            Else


                ' With the summary hidden, both page placeholders are removed, so no raw
                ' %grandtotal% or %summary% text reaches the widget.
                If generate_bar Then
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%grandtotal%", "")
                    strTemplateBarTicker = Replace(strTemplateBarTicker, "%summary%", "")
                End If
                If generate_box Then
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%grandtotal%", "")
                    strTemplateBoxTicker = Replace(strTemplateBoxTicker, "%summary%", "")
                End If

            End If

            If generate_bar Then
                ' The "Last" menu shows the time of this publish in 12-hour form with AM/PM.
                frmticker.mnuInfo2.Text = modLanguage.getLang("TextLastLoad", "Last") + ": " + Date.Now.ToString("hh:mm:ss tt")
                Dim initial As String
                initial = Replace(strTemplateBarTicker, "%block%", blockTickerBar)

                ' The finished page is written as UTF-8 into the skin folder itself, beside the
                ' skin's other files. Only after the write returns is the widget asked to navigate
                ' to it. The skin's cyclecolor then goes to tickCycle.
                IO.File.WriteAllText(IO.Path.Combine(current_skinpath, "_generated_bar.html"), initial, System.Text.Encoding.UTF8)
                frmticker.RequestNavigateTo(IO.Path.Combine(current_skinpath, "_generated_bar.html"))
                Dim newcyclecolor As String
                newcyclecolor = getPrefFrom("cyclecolor", IO.Path.Combine(current_skinpath, "settings.ini"))
                Dim rgbcycle As String() = Split(newcyclecolor, ",")
                Dim thisNewCycleColor As Color = Color.FromArgb(Val(rgbcycle(0)), Val(rgbcycle(1)), Val(rgbcycle(2)))
                frmticker.tickCycle(thisNewCycleColor)
            End If
            Application.DoEvents()
            If generate_box Then
                ' The box page is published the same way, into the box skin folder as
                ' _generated_box.html.
                frmwidget.mnuInfo2.Text = modLanguage.getLang("TextLastLoad", "Last") + ": " + Date.Now.ToString("hh:mm:ss tt")
                Dim initial As String
                initial = Replace(strTemplateBoxTicker, "%block%", blockTickerBox)

                IO.File.WriteAllText(IO.Path.Combine(current_skinboxpath, "_generated_box.html"), initial, System.Text.Encoding.UTF8)
                frmwidget.RequestNavigateTo(IO.Path.Combine(current_skinboxpath, "_generated_box.html"))
                Dim newcyclecolor As String
                newcyclecolor = getPrefFrom("cyclecolor", IO.Path.Combine(current_skinboxpath, "settings.ini"))
                Dim rgbcycle As String() = Split(newcyclecolor, ",")
                Dim thisNewCycleColor As Color = Color.FromArgb(Val(rgbcycle(0)), Val(rgbcycle(1)), Val(rgbcycle(2)))
                frmwidget.tickCycle(thisNewCycleColor)
            End If

        End If

        ' The summary is still computed when it is not shown. The call is not awaited, so the
        ' method continues to the cleanup without waiting for it.
        If Not chkShowSummary.Checked Then

            ' not generate cause we don't show it in the html
            calcSummaryAsync(False)

        End If

        ' The flag is cleared only after both pages are published, so the next call can start a
        ' new run.
        inGeneration = False

        Try
            ' Collecting, waiting for finalizers and collecting again also reclaims objects that
            ' only become free once their finalizers have run.
            System.GC.Collect()
            GC.WaitForPendingFinalizers()
            System.GC.Collect()
        Catch ex As Exception
            printLog("[Exception] garbage collection failed, msg=" + ex.Message, False)
        End Try

        ' The fetch counter is stored as text. Str(5) gives " 5", with a leading space for the
        ' sign, which Val reads back as 5 on the next run.
        setPref("log_count_fetch", Str(Val(getPref("log_count_fetch", "0")) + 1))

' Every early exit jumps here. Those taken after inGeneration was set clear it before jumping.
endgenerate:

    End Function


#End Region

End Class
