' Code-behind for the main form's ticker list, portfolio files and link buttons. Two helpers
' expand %-placeholders in URL and request templates from a key of the form "exchangeID|symbol".
' getTradeLink uses the same token scheme, and the list-selection handler calls it to fill the
' detail panel. Portfolios are XML files named "ticker-<name>.list" in the preferences folder, and
' the combo box mirrors them with index 0 as the default list. Reordering rows swaps their subitem
' icons and then saves the ticker data through saveTickerData.
Imports System.Net
Imports System.Reflection
Imports System.Text

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expands placeholders in str using only the values passed in, with no key lookups. Example:
    ''' sym "BTC-USD" turns "%sdash0" into "BTC" and "%sdash1" into "USD". With no "/", "%sslash0"
    ''' becomes the whole symbol and "%sslash1" stays unreplaced. Longer tokens must be replaced
    ''' before their prefixes ("%sdash0" before "%s", "%bn" before "%b"), or the short token would
    ''' consume their start.
    ''' </summary>
    Private Function stringSymbolizer(ByVal str As String, ByVal sym As String, Optional ByVal base As String = "", Optional ByVal quote As String = "", Optional ByVal baseName As String = "", Optional ByVal quoteName As String = "")
        Dim finalStr As String = str
        Dim symInDash As String() = Split(sym, "-")
        Dim symInSlash As String() = Split(sym, "/")
        'parse constant value

        finalStr = Replace(finalStr, "%sdash0", symInDash(0))
        ' The second part exists only when the symbol holds a delimiter, so the "1" tokens are
        ' left as literal text otherwise.
        If Not symInDash.Count < 2 Then finalStr = Replace(finalStr, "%sdash1", symInDash(1))

        finalStr = Replace(finalStr, "%sslash0", symInSlash(0))
        If Not symInSlash.Count < 2 Then finalStr = Replace(finalStr, "%sslash1", symInSlash(1))

        ' This runs after the dash and slash tokens because "%s" is a prefix of each of them.
        finalStr = Replace(finalStr, "%s", sym)

        finalStr = Replace(finalStr, "%bn", baseName)
        finalStr = Replace(finalStr, "%qn", quoteName)

        finalStr = Replace(finalStr, "%b", base)
        finalStr = Replace(finalStr, "%q", quote)

        'parse case sensitive value
        finalStr = Replace(finalStr, "%us", sym.ToUpper)
        finalStr = Replace(finalStr, "%ls", sym.ToLower)
        finalStr = Replace(finalStr, "%ub", base.ToUpper)
        finalStr = Replace(finalStr, "%lb", base.ToLower)
        finalStr = Replace(finalStr, "%uq", quote.ToUpper)
        finalStr = Replace(finalStr, "%lq", quote.ToLower)

        Return finalStr
    End Function

    ''' <summary>
    ''' Keyed version of stringSymbolizer. It looks up names, base, quote, manual values and the API
    ''' key from currentKey ("exchangeID|symbol"). A key without "|" throws on the index (1) access.
    ''' Non-empty baseString and quoteString override the looked-up base and quote.
    ''' </summary>
    Private Function stringSymbolizerByKey(ByVal str As String, ByVal currentKey As String, Optional ByVal baseString As String = "", Optional ByVal quoteString As String = "") As String
        Dim excID As String = Split(currentKey, "|")(0)
        Dim sym As String = Split(currentKey, "|")(1)
        Dim finalStr As String = str
        Dim symInDash As String() = Split(sym, "-")
        Dim symInSlash As String() = Split(sym, "/")
        Dim base, quote As String
        ' Names are fetched up front because the upper- and lower-case name tokens below need
        ' them.
        Dim baseName As String = getBaseNameByKey(currentKey)
        Dim quoteName As String = getQuoteNameByKey(currentKey)
        Dim apikey As String
        'parse manual variable
        If isManualExchange(excID) Then
            ' Manual exchanges must have an entry for this key in dic_manualvalues, or the lookup
            ' throws. Each "%_<name>" is replaced first, so any placeholder inside a manual value
            ' is expanded by the later steps too.
            Dim dic_mv As Dictionary(Of String, String) = dic_manualvalues(currentKey)
            For Each kvp As KeyValuePair(Of String, String) In dic_mv
                finalStr = finalStr.Replace("%_" & kvp.Key, kvp.Value)
            Next
        End If

        If baseString <> "" Then
            base = baseString
        Else
            base = getCoinBaseByKey(currentKey)
        End If

        If quoteString <> "" Then
            quote = quoteString
        Else
            quote = getCoinQuoteByKey(currentKey)
        End If

        ' API keys are stored under the lower-cased exchange ID. A missing key yields "", so "%ak"
        ' is removed rather than left in the output.
        If apiKeys.ContainsKey(excID.ToLower) Then
            apikey = apiKeys(excID.ToLower)
        Else
            apikey = ""
        End If

        'parse constant value
        finalStr = Replace(finalStr, "%sdash0", symInDash(0))
        finalStr = Replace(finalStr, "%usdash0", symInDash(0).ToUpper)
        finalStr = Replace(finalStr, "%lsdash0", symInDash(0).ToLower)
        If Not symInDash.Count < 2 Then
            finalStr = Replace(finalStr, "%sdash1", symInDash(1))
            finalStr = Replace(finalStr, "%lsdash1", symInDash(1).ToLower)
            finalStr = Replace(finalStr, "%usdash1", symInDash(1).ToUpper)
        End If
        finalStr = Replace(finalStr, "%sslash0", symInSlash(0))
        finalStr = Replace(finalStr, "%usslash0", symInSlash(0).ToUpper)
        finalStr = Replace(finalStr, "%lsslash0", symInSlash(0).ToLower)
        If Not symInSlash.Count < 2 Then
            finalStr = Replace(finalStr, "%sslash1", symInSlash(1))
            finalStr = Replace(finalStr, "%lsslash1", symInSlash(1).ToLower)
            finalStr = Replace(finalStr, "%usslash1", symInSlash(1).ToUpper)
        End If
        finalStr = Replace(finalStr, "%s", sym)

        finalStr = Replace(finalStr, "%bn", baseName)
        ' Upper- and lower-case name tokens must precede "%ub", "%uq", "%lb" and "%lq" at 108–111,
        ' which are their prefixes. Plain "%bn" and "%qn" likewise precede "%b" and "%q".
        finalStr = Replace(finalStr, "%uqn", quoteName.ToUpper)
        finalStr = Replace(finalStr, "%ubn", baseName.ToUpper)
        finalStr = Replace(finalStr, "%lqn", quoteName.ToLower)
        finalStr = Replace(finalStr, "%lbn", baseName.ToLower)
        finalStr = Replace(finalStr, "%qn", quoteName)

        finalStr = Replace(finalStr, "%b", base)
        finalStr = Replace(finalStr, "%q", quote)

        'parse case sensitive value
        finalStr = Replace(finalStr, "%us", sym.ToUpper)
        finalStr = Replace(finalStr, "%ls", sym.ToLower)
        finalStr = Replace(finalStr, "%ub", base.ToUpper)
        finalStr = Replace(finalStr, "%lb", base.ToLower)
        finalStr = Replace(finalStr, "%uq", quote.ToUpper)
        finalStr = Replace(finalStr, "%lq", quote.ToLower)

        ' Replaced last. An API key value is therefore never scanned for other tokens.
        finalStr = Replace(finalStr, "%ak", apikey)

        Return finalStr
    End Function

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' Errors from Process.Start, such as having no default browser, are ignored so the click
        ' does nothing instead of raising.
        On Error Resume Next
        Process.Start("https://twitter.com/sampletickerapp")
    End Sub

    Private Sub webClient_DownloadResourceCompleted(sender As Object, e As DownloadStringCompletedEventArgs)

    End Sub

    Private Sub btnShareTwitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShareTwitter.Click
        On Error Resume Next
        ' The localized text is appended to the query as is. The fallback is already
        ' percent-encoded, so a translation must be encoded the same way.
        Process.Start("https://twitter.com/intent/tweet?text=" & getLang("TextTwitterMessage", "%23AlsaLor-%20The%20best%20cryptocurrency%20ticker%20widget%20for%20Windows%21%20Try%20it%21%20http%3A%2F%2Ftickerwidget.example%2F%20%40SampleTickerApp"))
    End Sub

    Private Sub picExc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picExc.Click
        ' An empty Tag means no item is selected; the selection handler clears it.
        If picExc.Tag = "" Then Exit Sub
        ' Opens the exchange's "link" value for the exchange ID stored in labExcName.Tag, only
        ' when that value is neither empty nor Nothing.
        If getValueOfKeyFromExcID(labExcName.Tag, "link", "") <> "" AndAlso getValueOfKeyFromExcID(labExcName.Tag, "link", "") <> Nothing Then Process.Start(getValueOfKeyFromExcID(labExcName.Tag, "link", ""))
    End Sub

    Private Sub chkHideIcons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideIcons.CheckedChanged
        If chkHideIcons.Checked = True Then
            ' The preference is stored as the strings "yes" or "no".
            setPref("hideicons", "yes")
        Else
            setPref("hideicons", "no")
        End If
    End Sub

    Private Sub chkBoxWidgetTopmost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBoxWidgetTopmost.CheckedChanged
        ' Any failure while changing the widget window is ignored, so the preference may still be
        ' saved.
        On Error Resume Next
        If chkBoxWidgetTopmost.Checked = True Then
            'show 
            setPref("boxwidget_topmost", "yes")
            ' Sets TopMost on the form's default instance and on the first open frmwidget found in
            ' Application.OpenForms.
            If Application.OpenForms.OfType(Of frmwidget).Any Then
                frmwidget.TopMost = True
                For Each x As Object In Application.OpenForms
                    If TypeOf x Is frmwidget Then
                        CType(x, frmwidget).TopMost = True
                        Exit For
                    End If
                Next
            End If
        Else
            If Application.OpenForms.OfType(Of frmwidget).Any Then
                frmwidget.TopMost = False
                For Each x As Object In Application.OpenForms
                    If TypeOf x Is frmwidget Then
                        CType(x, frmwidget).TopMost = False
                        Exit For
                    End If
                Next
            End If
            ' When unchecking, the preference is written only after the windows are updated. When
            ' checking, it is written first.
            setPref("boxwidget_topmost", "no")
        End If
    End Sub

    Private Sub btnTickerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTickerUp.Click
        On Error Resume Next
        ' A row already at index 0 cannot move up. The button stays disabled while the move runs.
        If listTicker.SelectedItems.Count > 0 AndAlso listTicker.SelectedItems(0).Index > 0 Then
            btnTickerUp.Enabled = False
            MoveTickerItem(listTicker.SelectedItems(0).Index, listTicker.SelectedItems(0).Index - 1)
            btnTickerUp.Enabled = True
        End If
    End Sub

    Private Sub btnTickerDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTickerDown.Click
        On Error Resume Next
        ' The last row cannot move down. Callers only ever pass neighbouring indices to
        ' MoveTickerItem.
        If listTicker.SelectedItems.Count > 0 AndAlso listTicker.SelectedItems(0).Index < listTicker.Items.Count - 1 Then
            btnTickerDown.Enabled = False
            MoveTickerItem(listTicker.SelectedItems(0).Index, listTicker.SelectedItems(0).Index + 1)
            btnTickerDown.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves one row and carries its subitem-1 icon along. Icon numbers are read by position before
    ''' the move, then written swapped: position iFrom gets the icon that was at iTo, and iTo gets
    ''' the one from iFrom. With neighbouring indices this matches the shift. Example: moving row 3
    ''' to 2 pushes old row 2 to 3, so the icons at 2 and 3 trade places.
    ''' </summary>
    Private Sub MoveTickerItem(ByVal iFrom As Integer, ByVal iTo As Integer)
        Dim itemToMove As ListViewItem = listTicker.Items(iFrom)
        'listico var, saving iconnumber
        Dim iconnumberTo As Integer = listTicker.IconNumberForSubitem(iFrom, 1)
        Dim iconnumberFrom As Integer = listTicker.IconNumberForSubitem(iTo, 1)

        ' BeginUpdate/EndUpdate keep the remove, insert and icon writes from redrawing one by one.
        listTicker.BeginUpdate()
        listTicker.Items.RemoveAt(listTicker.Items(iFrom).Index)
        listTicker.Items.Insert(iTo, itemToMove)
        ' Reselecting and refocusing keeps the moved row active, so repeated up or down clicks
        ' keep moving the same item.
        listTicker.Items(iTo).Selected = True
        listTicker.FocusedItem = listTicker.Items(iTo)
        'listico var 
        listTicker.AddIconToSubitem(iFrom, 1, iconnumberFrom)
        listTicker.AddIconToSubitem(iTo, 1, iconnumberTo)
        listTicker.EndUpdate()
        ' Writes the new order to storage after every single step.
        saveTickerData()
    End Sub

    Private Sub SetAllowUnsafeHeaderParsing20()
        'Get the assembly that contains the internal class 
        On Error Resume Next
        ' Any failure along the reflection chain (missing type, property or field) is ignored, and
        ' the setting is then left as it was.
        Dim assembly As Assembly = Assembly.GetAssembly(GetType(System.Net.Configuration.SettingsSection))
        'Use the assembly in order to get the internal type for the internal class 
        Dim settingsSectionType As Type = assembly.[GetType]("System.Net.Configuration.SettingsSectionInternal")
        'Use the internal static property to get an instance of the internal settings class.
        'If the static instance isn't created allready the property will create it for us. 
        Dim anInstance As Object = settingsSectionType.InvokeMember("Section", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.GetProperty, Nothing, Nothing, Nothing)
        'Locate the private bool field that tells the framework is unsafe header parsing should be allowed 
        'Or not. I'ts called useUnsafeHeaderParsing. 
        Dim aUseUnsafeHeaderParsing As FieldInfo = settingsSectionType.GetField("useUnsafeHeaderParsing", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Sets the private flag on the shared settings instance. From then on, System.Net requests
        ' in this process accept responses whose headers do not strictly conform.
        aUseUnsafeHeaderParsing.SetValue(anInstance, True)
    End Sub

    Private Sub btnDeletePortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePortfolio.Click
        ' Index 0 is the default portfolio. It is never deletable, and neither is the last
        ' remaining entry.
        If cboPortfolio.SelectedIndex = 0 OrElse cboPortfolio.Items.Count = 1 Then
            MsgBox(getLang("MsgCannotDeleteDefaultPortfolio", "Default portfolio list cannot be deleted."), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim toDelpf As String = cboPortfolio.Text
        ' A translated message gets the name through "%s". The fallback already has the name built
        ' in.
        If MsgBox(Replace(getLang("MsgDeletePortfolio", "Do you want to delete the portfolio: " & toDelpf & " ?"), "%s", toDelpf), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
            Try
                ' If the file delete fails, the combo box is left untouched and only a log line is
                ' written.
                IO.File.Delete(IO.Path.Combine(dirPref(), "ticker-" & toDelpf & ".list"))
                Try
                    ' After removal the selection jumps to the default portfolio at index 0.
                    ' Errors here are ignored.
                    cboPortfolio.Items.RemoveAt(cboPortfolio.SelectedIndex)
                    cboPortfolio.SelectedIndex = 0
                Catch ex As Exception
                End Try
            Catch ex As Exception
                printLog("[Exception] failed to delete portfolio- " & toDelpf & ", msg=" & ex.ToString, False)
            End Try
        End If
    End Sub

    Private Sub btnCancelAddPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAddPortfolio.Click
        panDialogAddPortfolio.Visible = False
        txtNewPortfolioName.Text = ""
    End Sub

    Private Sub btnAddPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPortfolio.Click
        On Error Resume Next
        ' Shows the naming panel at a fixed vertical offset and puts the caret in the name box.
        panDialogAddPortfolio.Top = 33
        panDialogAddPortfolio.Visible = True
        txtNewPortfolioName.Select()
    End Sub

    Private Sub btnAddPortfolioDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPortfolioDone.Click
        ' Surrounding spaces are trimmed back into the box, so an all-space name is treated as
        ' empty and ignored.
        txtNewPortfolioName.Text = Trim(txtNewPortfolioName.Text)
        If txtNewPortfolioName.Text = "" Then Exit Sub
        ' Besides the file-name check, "-", "." and "=" are rejected. This keeps the name from
        ' adding further separators to the "ticker-<name>.list" file name.
        If validFileName(txtNewPortfolioName.Text) AndAlso Not txtNewPortfolioName.Text.Contains("-") AndAlso Not txtNewPortfolioName.Text.Contains(".") AndAlso Not txtNewPortfolioName.Text.Contains("=") Then
            If Not System.IO.File.Exists(System.IO.Path.Combine(dirPref(), "ticker-" & txtNewPortfolioName.Text & ".list")) Then
                'initialize new list file
                Dim xwsetting = New System.Xml.XmlWriterSettings()
                xwsetting.Encoding = System.Text.Encoding.UTF8
                xwsetting.Indent = True
                'create the xml file

                Dim xwriter As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(dirPref() & "\ticker-" & txtNewPortfolioName.Text & ".list", xwsetting)
                ' The new list is a standalone UTF-8 XML document holding one empty <ticker>
                ' element with a list_version attribute.
                xwriter.WriteStartDocument(True)
                xwriter.WriteComment("AlsaLor XML Property List")
                xwriter.WriteStartElement("ticker")
                xwriter.WriteAttributeString("list_version", (2.69).ToString)
                xwriter.WriteEndElement()
                xwriter.WriteEndDocument()
                xwriter.Close()
                ' Makes the new portfolio current in preferences and selects it as the last combo
                ' entry.
                setPref("portfolio", txtNewPortfolioName.Text)
                cboPortfolio.Items.Add(txtNewPortfolioName.Text)
                cboPortfolio.SelectedIndex = cboPortfolio.Items.Count - 1
                txtNewPortfolioName.Text = ""
                panDialogAddPortfolio.Visible = False
            Else
                MsgBox(getLang("MsgAlreadyExistPortfolioName", "Portfolio name already exists."), MsgBoxStyle.Critical)
            End If
        Else
            MsgBox(getLang("MsgInvalidPortfolioName", "Invalid portfolio name. No special character is allowed."), MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Returns the exchange's "tradelink" template with tokens filled in, or "" when the exchange
    ''' has none. An empty key exits early and returns Nothing, which "=" treats as "". Only "%s",
    ''' "%bn", "%qn", "%b", "%q", the upper/lower symbol, base and quote forms, and "%d"
    ''' (description) are supported.
    ''' </summary>
    Public Function getTradeLink(ByVal currentKey As String) As String
        If currentKey = "" Then Exit Function
        Dim excID As String = Split(currentKey, "|")(0)
        Dim sym As String = Split(currentKey, "|")(1)
        'get link from exc hash 
        Dim tlink As String = getValueOfKeyFromExcID(excID, "tradelink", "")
        If tlink <> "" Then 'exchange has trade link, process variable replacement
            If isManualExchange(excID) Then
                tlink = ReplaceManualVariables(tlink, dic_manualvalues(currentKey))
            End If
            ' Unlike stringSymbolizer, "%s" is replaced first here. A "%sdash0" in a trade link
            ' therefore becomes the symbol followed by "dash0".
            If tlink.Contains("%s") Then tlink = Replace(tlink, "%s", sym)
            ' "%bn" and "%qn" must precede "%b" and "%q", which are their prefixes.
            If tlink.Contains("%bn") Then tlink = Replace(tlink, "%bn", getBaseNameByKey(currentKey))
            If tlink.Contains("%qn") Then tlink = Replace(tlink, "%qn", getQuoteNameByKey(currentKey))
            If tlink.Contains("%b") Then tlink = Replace(tlink, "%b", getCoinBaseByKey(currentKey))
            If tlink.Contains("%q") Then tlink = Replace(tlink, "%q", getCoinQuoteByKey(currentKey))
            If tlink.Contains("%us") Then tlink = Replace(tlink, "%us", sym.ToUpper)
            If tlink.Contains("%ls") Then tlink = Replace(tlink, "%ls", sym.ToLower)
            If tlink.Contains("%ub") Then tlink = Replace(tlink, "%ub", getCoinBaseByKey(currentKey).ToUpper)
            If tlink.Contains("%lb") Then tlink = Replace(tlink, "%lb", getCoinBaseByKey(currentKey).ToLower)
            If tlink.Contains("%uq") Then tlink = Replace(tlink, "%uq", getCoinQuoteByKey(currentKey).ToUpper)
            If tlink.Contains("%lq") Then tlink = Replace(tlink, "%lq", getCoinQuoteByKey(currentKey).ToLower)
            If tlink.Contains("%d") Then tlink = Replace(tlink, "%d", getCoinDescByKey(currentKey))

            Return tlink
        Else 'no trade link
            Return ""
        End If
    End Function

    Private Sub listTicker_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listTicker.SelectedIndexChanged
        picExc.Image = Nothing
        picCoin.Image = Nothing
        ' Separator rows are treated like having nothing selected.
        If listTicker.SelectedItems.Count > 0 AndAlso listTicker.SelectedItems(0).Tag <> separatorKey Then
            'not separator
            'display my portfolio
            Dim currentKey As String = CStr(listTicker.SelectedItems(0).Tag)
            Dim currentKeyObj() As String = Split(currentKey, "|")
            Dim excID As String = currentKeyObj(0)
            Dim sym As String = currentKeyObj(1)
            ' A non-empty Tag on subitem 2 marks an alias, so the button offers removal instead.
            If listTicker.SelectedItems(0).SubItems(2).Tag <> "" Then
                btnSetAlias.Text = getLang("TextRemoveAlias", "Remove alias")
            Else
                btnSetAlias.Text = getLang("TextSetAlias", "Set alias")
            End If
            labCoinName.Text = getCoinDescByKey(currentKey)
            ' Base, quote and symbol are appended only when the key resolves to a base.
            If getCoinBaseByKey(currentKey) <> "" Then labCoinName.Text &= "    " & getLang("TextBase", "Base") & ": " & getCoinBaseByKey(currentKey) & " / " & getLang("TextQuote", "Quote") & ": " & getCoinQuoteByKey(currentKey) & " (" & getLang("TextSymbol", "Symbol") & ": " & sym & ")"
            'gen tradelink
            Dim tradeLink As String = getTradeLink(currentKey)
            If tradeLink = "" Then
                btnTrade.Visible = False
                btnTrade.Tag = ""
            Else
                btnTrade.Visible = True
                btnTrade.Tag = tradeLink
            End If

            ' Coingecko entries show an info button instead of trading. Its tag is the lower-case
            ' description with spaces turned to hyphens, e.g. "Bitcoin Cash" gives "bitcoin-cash".
            If excID = "coingecko" Then
                btnCoinInfo.Visible = True
                btnTrade.Visible = False
                btnCoinInfo.Tag = getCoinDescByKey(currentKey).Replace(" ", "-").ToLower
            Else
                btnCoinInfo.Visible = False
                btnCoinInfo.Tag = ""
            End If
            ' An exchange with no icon falls back to no image, not an error.
            Try
                btnTrade.Image = imgCoins.Images("excicon_" & excID)
            Catch ex As Exception
                btnTrade.Image = Nothing
            End Try
            labExcName.Text = getLang("TextGoTo", "Go to") & " " & getExcNameByKey(currentKey)
            labExcName.Tag = excID
            picExc.Tag = excID
            ' Coin icon lookup order: user icon by symbol, user icon by base, override for the
            ' full key, then the default coin resource. Manual exchanges use the row's own image
            ' key instead.
            If imageKeys.ContainsKey("usericon_" & sym.ToLower & "@" & excID) Then
                'exist key with sym ex. usericon_BTC_USD-BTC@bittrex
                picCoin.Image = imgCoins.Images("usericon_" & sym.ToLower & "@" & excID)
            ElseIf imageKeys.ContainsKey("usericon_" & getCoinBaseByKey(currentKey).ToLower & "@" & excID) Then
                'exist key with base ex. usericon_USD-BTC@bittrex
                picCoin.Image = imgCoins.Images("usericon_" & getCoinBaseByKey(currentKey).ToLower & "@" & excID)
            ElseIf imageKeys.ContainsKey("coin_override_" & currentKey.ToLower) Then 'try coin_override
                picCoin.Image = ResourceToImage("coin_override_" & currentKey.ToLower)
            Else 'try coin_default
                If Not isManualExchange(excID) Then
                    picCoin.Image = ResourceToImage("coin_" & getCoinBaseByKey(currentKey).ToLower)
                Else
                    'manual
                    If listTicker.SelectedItems(0).ImageKey <> "" AndAlso imageKeys.ContainsKey(listTicker.SelectedItems(0).ImageKey) Then picCoin.Image = imgCoins.Images(listTicker.SelectedItems(0).ImageKey)
                End If
            End If
            'set exc icon
            picExc.Image = ResourceToImage("exc_" & excID)
            ' Subitems 6, 10 and 12 hold the amount, price and note shown in the editable panel.
            txtMyAmount.Text = listTicker.SelectedItems(0).SubItems(6).Text
            txtMyPrice.Text = listTicker.SelectedItems(0).SubItems(10).Text
            txtMyNote.Text = listTicker.SelectedItems(0).SubItems(12).Text
            panMyData.Visible = True
            ' Aliases are disabled for manual exchanges; API keys can be set for any real row.
            If isManualExchange(excID) Then
                btnSetAlias.Enabled = False
            Else
                btnSetAlias.Enabled = True
            End If
            btnSetAPIKey.Enabled = True
        Else
            panMyData.Visible = False
            btnCoinInfo.Visible = False
            btnCoinInfo.Tag = ""
            btnTrade.Visible = False
            btnTrade.Tag = ""
            labExcName.Text = ""
            labExcName.Tag = ""
            picExc.Tag = ""
            ' Without a selection the panel resets to the default coin image, and all tags are
            ' cleared so the click handlers exit early.
            picCoin.Image = imgCoins.Images("coin_default")
            labCoinName.Text = getLang("TextSelectItem", "Please select cryptocurrency from the list.")
            btnSetAlias.Enabled = False
            btnSetAPIKey.Enabled = False
        End If
    End Sub

    Private Sub btnAddCrypto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCrypto.Click
        frmadd.Show()
    End Sub

    Private Sub panTreeViewLoading_Paint(sender As Object, e As PaintEventArgs) Handles panTreeViewLoading.Paint
        Dim g As Graphics = e.Graphics
        ' sender is late-bound here, so this handler needs a control with a ClientRectangle.
        Dim rectToDraw As Drawing.Rectangle = sender.ClientRectangle
        ControlPaint.DrawBorder3D(g, rectToDraw, Border3DStyle.Raised)
    End Sub

    Private Sub panFind_Paint(sender As Object, e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' Draws the same raised 3D border as the loading panel, around the sender's client area.
        Dim rectToDraw As Drawing.Rectangle = sender.ClientRectangle
        ControlPaint.DrawBorder3D(g, rectToDraw, Border3DStyle.Raised)
    End Sub
End Class
