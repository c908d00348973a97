' Builds rows in the listTicker ListView and writes the ticker and conditional lists out as XML
' files in the preferences folder. The three add routines give every row the same 16-column
' layout, then call saveTickerData once the row is complete. The shared inUsingTickerList flag
' tells saveTickerData to do nothing while a row is half-built, so it must be cleared before that
' call. Both save routines write to a ".tmp" file first and copy it over the real list only after
' the XML is complete, so a failed write leaves the previous list on disk.
Imports System.IO
Imports System.Text
Imports System.Xml

Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' Appends a separator row, which has no coin data. It is built to the same column shape as
    ''' coin rows, so code that indexes SubItems(6), (10) or (12) works on it too. The row is saved
    ''' straight away.
    ''' </summary>
    Private Sub SeparatorAddToTicker()
        ' Only the exact string "valid" unlocks this. Any other value, including empty, shows the
        ' notice and adds nothing.
        If modPRO.isPRO <> "valid" Then
            MsgBox(modLanguage.getLang("MsgPROOnly", "PRO version only"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Try

            ' Keeps saveTickerData from running while this row is incomplete. A save during that
            ' time would see a row that has only some of its columns.
            inUsingTickerList = True

            listTicker.Items.Add(separatorName)
            ' Index 0 is separatorName. These calls create indexes 1 to 5 with empty text, and
            ' index 6 is the first that gets a Tag. By the last call the row has indexes 0 to 15,
            ' the same count as a coin row.
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            ' Columns 11, 13 and 14 hold a "0|0" Tag, column 12 holds "", and columns 6 to 10 and
            ' 15 hold the number 0. The coin-row builders below use the same pattern.
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = ""
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).ToolTipText = modLanguage.getLang("TextSeparator", "Separator")
            ' separatorKey takes the place of the "excid|symbol" key that coin rows carry.
            ' saveCondData skips rows with this Tag, and the duplicate checks compare against Tag.
            listTicker.Items(listTicker.Items.Count - 1).Tag = separatorKey
            listTicker.Items(listTicker.Items.Count - 1).Checked = True

            inUsingTickerList = False
        Catch ex As Exception
            printLog("[Exception] adding a separator failed, msg=" & ex.ToString, False)
        Finally
            inUsingTickerList = False
            saveTickerData()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a row for a manual exchange, built from user-entered field values rather than a chosen
    ''' list entry. The key, name, description, base and quote all come from running the exchange's
    ''' entries through ReplaceManualVariables with these fields. The fields are kept in
    ''' dic_manualvalues so saveTickerData can write them back out.
    ''' </summary>
    Public Sub ManualItemAddToTicker(fields As Dictionary(Of String, String))
        If fields Is Nothing Then Exit Sub

        If modPRO.isPRO <> "valid" Then
            ' The free limit counts every existing row. With 4 rows already present, a fifth is
            ' refused. The "%n" placeholder in the translated message is replaced with 4.
            If listTicker.Items.Count >= 4 Then
                MsgBox(Replace(modLanguage.getLang("MsgPROLimitItem", "To add more than " & 4 & " items, please use PRO version."), "%n", 4), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Try
            ' A dictionary without "__excid__" throws KeyNotFoundException here. The Catch at the
            ' end turns that into the generic error message.
            Dim manExcID As String = fields("__excid__")
            Dim manExcIndex As Integer = getIndexByExcID(manExcID)
            Dim manExcSymbol As String = exc_symbol(manExcIndex, 0)

            ' An empty symbol entry for this exchange means no key can be built, so nothing is
            ' added.
            If manExcSymbol = "" Then
                MsgBox(modLanguage.getLang("MsgManualExchangeSymbolRequired", "The value of symbol variable is required. One of the fields may be the symbol variable."),
                       MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim manCoinSymbol As String = ReplaceManualVariables(exc_symbol(manExcIndex, 0), fields)
            ' The row key joins the exchange ID and the resolved symbol with "|". For example, ID
            ' "m1" and symbol "ABC" give "m1|ABC". saveTickerData later splits on that "|", so a
            ' symbol that itself contains "|" would be cut short there.
            Dim key As String = manExcID & "|" & manCoinSymbol

            ' Rejects a key already present in the ticker. Only the key is compared, so the same
            ' symbol from two exchanges counts as two items.
            For i As Integer = 0 To listTicker.Items.Count - 1
                If listTicker.Items(i).Tag = key Then
                    MsgBox(modLanguage.getLang("MsgAlreadyExists", "The item already exists"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next

            ' Dictionary.Add throws on an existing key. An old entry for this key, with no
            ' matching row since the loop above found none, is dropped first so the new fields
            ' replace it.
            If dic_manualvalues.ContainsKey(key) Then dic_manualvalues.Remove(key)
            dic_manualvalues.Add(key, fields)

            ' Each display value is derived from the same fields, so every one of them agrees with
            ' the key built above.
            Dim manCoinName As String = ReplaceManualVariables(exc_coinname(manExcIndex, 0), fields)
            Dim manCoinBase As String = ReplaceManualVariables(exc_coinbase(manExcIndex, 0), fields)
            Dim manCoinQuote As String = ReplaceManualVariables(exc_coinquote(manExcIndex, 0), fields)
            Dim manCoinDesc As String = ReplaceManualVariables(exc_coindesc(manExcIndex, 0), fields)
            Dim manCoinQuoteName As String = ReplaceManualVariables(exc_coinquotename(manExcIndex, 0), fields)
            Dim manCoinImageKey As String = ReplaceManualVariables(exc_coinimagekey(manExcIndex, 0), fields)
            Dim manCoinAutoBaseName As String = ReplaceManualVariables(exc_coinautobasename(manExcIndex, 0), fields)

            Dim imageKey As String = ""

            ' Chooses the row icon in order: a user icon for the symbol on this exchange, then one
            ' for the base, then a coin override for the key, then the exchange icon, and finally
            ' the default. In the first two branches picCoin.Image is set and imageKey stays "",
            ' so the row is added with an empty image key.
            If imageKeys.ContainsKey("usericon_" & manCoinSymbol.ToLower & "@" & manExcID) Then
                picCoin.Image = imgCoins.Images("usericon_" & manCoinSymbol.ToLower & "@" & manExcID)
            ElseIf imageKeys.ContainsKey("usericon_" & getCoinBaseByKey(key).ToLower & "@" & manExcID) Then
                picCoin.Image = imgCoins.Images("usericon_" & getCoinBaseByKey(key).ToLower & "@" & manExcID)
            ElseIf imageKeys.ContainsKey("coin_override_" & key.ToLower) Then
                imageKey = "coin_override_" & key.ToLower
            ElseIf imageKeys.ContainsKey("excicon_" & manExcID) Then
                imageKey = "excicon_" & manExcID
            Else
                imageKey = "coin_default"
            End If


            ' Set only after the validation and image lookup, so the early Exit Sub paths above
            ' never leave the flag raised.
            inUsingTickerList = True

            listTicker.Items.Add(manCoinName, imageKey)
            listTicker.AddIconToSubitem(listTicker.Items.Count - 1, 1, GetImageNumberByKey(imgCoins, "excicon_" & manExcID))
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getExcNameByExcID(manExcID))
            ' When tags are shown and an alias exists, the visible text gets " [Alias]" and the
            ' plain description is kept in the Tag. Otherwise the Tag is "", which marks that no
            ' alias suffix is present.
            If Not ini_hidetag AndAlso hasAlias(key) Then
                listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(manCoinDesc & " [Alias]")
                listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = manCoinDesc
            Else
                listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(manCoinDesc)
                listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = ""
            End If
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(manCoinSymbol)
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(manCoinBase)
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(manCoinQuote)
            ' Column 6 (amount), column 10 (price) and column 12 (note) are the ones
            ' saveTickerData writes. They start at "0", "0" and "" here.
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = ""
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0


            ' The Tag is the row's identity. The duplicate checks, saveTickerData and the
            ' dic_manualvalues lookup all rely on it matching the key exactly.
            listTicker.Items(listTicker.Items.Count - 1).Tag = key
            listTicker.Items(listTicker.Items.Count - 1).Checked = True

            listTicker.Items(listTicker.Items.Count - 1).ToolTipText = manCoinName & vbCrLf & getExcNameByExcID(manExcID) & vbCrLf & manCoinDesc & vbCrLf &
                    modLanguage.getLang("TextBase", "Base") & ": " & manCoinBase & vbCrLf & modLanguage.getLang("TextQuote", "Quote") & ": " & manCoinQuote

            ' Cleared before saving, because saveTickerData returns at once while the flag is
            ' True.
            inUsingTickerList = False

            saveTickerData()
            Call UseMonospaceFont(chkUseMonospace.Checked)

        Catch ex As Exception
            ' Clears the flag so later saves are not blocked. Any row added before the failure
            ' stays in the list unsaved until the next save.
            inUsingTickerList = False
            printLog("Error on adding: " & ex.ToString(), False)
            MsgBox(modLanguage.getLang("MsgManualExchangeBroadError", "There is an unknown error(s) occurred."),
                     MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the coin selected in lv to the ticker. The selected item's Name is the key
    ''' "excid|symbol" and must contain a "|", or keyParts(1) below throws.
    ''' </summary>
    Public Sub ItemAddToTicker(lv As ListView)
        ' With nothing selected there is no key to read, so the routine returns without a message.
        If lv.SelectedItems.Count <= 0 Then Exit Sub

        If modPRO.isPRO <> "valid" Then
            If listTicker.Items.Count >= 4 Then
                MsgBox(Replace(modLanguage.getLang("MsgPROLimitItem", "To add more than " & 4 & " items, please use PRO version."), "%n", 4), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Dim coinkey As String = lv.SelectedItems(0).Name
        ' The exchange ID and symbol are taken from the key itself. The name, description, base
        ' and quote come from the get...ByKey lookups on the whole key.
        Dim keyParts() As String = Split(coinkey, "|")
        Dim excid As String = keyParts(0)
        Dim excsym As String = keyParts(1)

        ' Matching is on the full "excid|symbol" key, the same test ManualItemAddToTicker uses.
        For i = 0 To listTicker.Items.Count - 1
            If listTicker.Items(i).Tag = coinkey Then
                MsgBox(modLanguage.getLang("MsgAlreadyExists", "The item already exists"), MsgBoxStyle.Information)
                Exit Sub
            End If
        Next

        Dim imageKey As String = ""

        If imageKeys.ContainsKey("usericon_" & excsym.ToLower & "@" & excid) Then
            picCoin.Image = imgCoins.Images("usericon_" & excsym.ToLower & "@" & excid)
        ElseIf imageKeys.ContainsKey("usericon_" & getCoinBaseByKey(coinkey).ToLower & "@" & excid) Then
            picCoin.Image = imgCoins.Images("usericon_" & getCoinBaseByKey(coinkey).ToLower & "@" & excid)
        ElseIf imageKeys.ContainsKey("coin_override_" & coinkey.ToLower) Then
            imageKey = "coin_override_" & coinkey.ToLower
        ElseIf getCoinBaseByKey(coinkey) <> "" AndAlso imageKeys.ContainsKey("coin_" & getCoinBaseByKey(coinkey).ToLower) Then
            imageKey = "coin_" & getCoinBaseByKey(coinkey).ToLower
        Else
            imageKey = "coin_default"
        End If

        ' No Try block guards the steps from here to the reset below. An exception in between
        ' leaves inUsingTickerList True, and saveTickerData then skips every save until the flag
        ' is cleared elsewhere.
        inUsingTickerList = True

        listTicker.Items.Add(getCoinNameByKey(coinkey), imageKey)
        listTicker.AddIconToSubitem(listTicker.Items.Count - 1, 1, GetImageNumberByKey(imgCoins, "excicon_" & excid))
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getExcNameByKey(coinkey))
        If Not ini_hidetag AndAlso hasAlias(coinkey) Then
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getCoinDescByKey(coinkey) & " [Alias]")
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = getCoinDescByKey(coinkey)
        Else
            listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getCoinDescByKey(coinkey))
            listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = ""
        End If
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(excsym)
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getCoinBaseByKey(coinkey))
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add(getCoinQuoteByKey(coinkey))
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = ""
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = "0|0"
        listTicker.Items(listTicker.Items.Count - 1).SubItems.Add("0")
        listTicker.Items(listTicker.Items.Count - 1).SubItems(listTicker.Items(listTicker.Items.Count - 1).SubItems.Count - 1).Tag = 0
        listTicker.Items(listTicker.Items.Count - 1).Tag = coinkey
        listTicker.Items(listTicker.Items.Count - 1).Checked = True

        listTicker.Items(listTicker.Items.Count - 1).ToolTipText = getCoinNameByKey(coinkey) & vbCrLf & getExcNameByKey(coinkey) & vbCrLf & getCoinDescByKey(coinkey) & vbCrLf &
            modLanguage.getLang("TextBase", "Base") & ": " & getCoinBaseByKey(coinkey) & vbCrLf & modLanguage.getLang("TextQuote", "Quote") & ": " & getCoinQuoteByKey(coinkey)

        inUsingTickerList = False

        ' Saves after the flag is cleared so that the new row is written.
        saveTickerData()
        Call UseMonospaceFont(chkUseMonospace.Checked)
    End Sub


    ''' <summary>
    ''' Writes every keyed ticker row to the list file for the selected portfolio. Each row keeps
    ''' its checked state, exchange ID, symbol, manual fields, and the amount, price and note
    ''' columns. The other columns are not written.
    ''' </summary>
    Private Sub saveTickerData()

        ' Leaves without writing while a row is being built. Callers must clear the flag first or
        ' their change is not saved.
        If inUsingTickerList Then Exit Sub

        setStatusCode("StatSavePortfolio", "Saving portfolio")
        printLog("Saving portfolio data", False)

        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Encoding = Encoding.UTF8
        settings.Indent = True

        ' The first portfolio entry always uses "ticker.list". Any other uses the combo text, so a
        ' portfolio named "Long" is saved as "ticker-Long.list".
        Dim portfolio_name As String = cboPortfolio.Text
        Dim fname As String
        If cboPortfolio.SelectedIndex = 0 Then
            fname = "ticker.list"
        Else
            fname = "ticker-" & portfolio_name & ".list"
        End If

        ' Clears a leftover temp file from an earlier failed save. If that delete fails, it is
        ' only logged, and the write below reports its own error if it cannot proceed.
        If System.IO.File.Exists(dirPref() & "\" & fname & ".tmp") Then
            Try
                System.IO.File.Delete(dirPref() & "\" & fname & ".tmp")
            Catch ex As Exception
                printLog("[Exception] could not delete " & fname & ".tmp, msg=" & ex.ToString, False)
            End Try
        End If


        Try
            ' The whole document goes to the temp file. The real list is replaced only after the
            ' Using block has closed the writer without an exception. WriteStartDocument(True)
            ' marks the XML as standalone.
            Using writer As XmlWriter = XmlWriter.Create(Path.Combine(dirPref(), fname & ".tmp"), settings)
            writer.WriteStartDocument(True)
            writer.WriteComment("AlsaLor XML Property List")

            writer.WriteStartElement("ticker")
            writer.WriteAttributeString("list_version", 2.69.ToString)
            For i = 0 To listTicker.Items.Count - 1
                ' Rows with an empty Tag are skipped. Every other Tag is split on "|" below and
                ' must have at least two parts.
                If listTicker.Items(i).Tag <> "" Then
                    writer.WriteStartElement("item")
                    writer.WriteAttributeString("checked", YesNoConvert(listTicker.Items(i).Checked))

                    Dim keyParts() As String = Split(listTicker.Items(i).Tag, "|")
                    Dim excid As String = keyParts(0)
                    Dim excsym As String = keyParts(1)

                    ' Manual rows also need their stored field set. A key missing from
                    ' dic_manualvalues throws, which aborts the whole save and keeps the previous
                    ' file.
                    If isManualExchange(excid) Then

                        Dim manfields As Dictionary(Of String, String) = dic_manualvalues(CStr(listTicker.Items(i).Tag))
                        writer.WriteAttributeString("manual", "yes")

                        ' Each field becomes an element named "manual_" plus its key, so field
                        ' keys must be valid XML names. "__excid__" is skipped because exchange_id
                        ' already records it.
                        For Each entry As KeyValuePair(Of String, String) In manfields
                            If entry.Key = "__excid__" Then Continue For
                            writer.WriteStartElement("manual_" & entry.Key)
                            writer.WriteString(entry.Value)
                            writer.WriteEndElement()
                        Next
                    End If


                    writer.WriteStartElement("exchange_id")
                    writer.WriteString(excid)
                    writer.WriteEndElement()

                    writer.WriteStartElement("coin_symbol")
                    writer.WriteString(excsym)
                    writer.WriteEndElement()

                    ' Columns 6, 10 and 12 match the amount, price and note positions that the row
                    ' builders set up.
                    writer.WriteStartElement("my_amount")
                    writer.WriteString(listTicker.Items(i).SubItems(6).Text)
                    writer.WriteEndElement()

                    writer.WriteStartElement("my_price")
                    writer.WriteString(listTicker.Items(i).SubItems(10).Text)
                    writer.WriteEndElement()

                    writer.WriteStartElement("my_note")
                    writer.WriteString(listTicker.Items(i).SubItems(12).Text)
                    writer.WriteEndElement()

                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()

            writer.WriteEndDocument()
            End Using

            ' If the copy fails, the Catch below reports it. The old list stays, and the .tmp file
            ' is removed on the next save.
            System.IO.File.Copy(Path.Combine(dirPref(), fname & ".tmp"), Path.Combine(dirPref(), fname), True)
            System.IO.File.Delete(Path.Combine(dirPref(), fname & ".tmp"))

        Catch e As Exception

            ' Any failure while writing, copying or deleting ends here. The existing list file is
            ' replaced only by a successful copy.
            printLog("[Exception] error on writing portfolio list name=" & fname & " ,msg=" & e.ToString, False)
            MsgBox("Cannot replace ticker list data. You may lose list if ignored. Please try again.", MsgBoxStyle.Critical)
        End Try

        setStatusCode("StatSavePortfolioDone", "Save portfolio done")
    End Sub

    ''' <summary>
    ''' Writes every conditional row to conditional.list with the same temp-file-then-copy pattern
    ''' as saveTickerData. It has no inUsingTickerList guard.
    ''' </summary>
    Private Sub saveCondData()

        printLog("Saving conditional data", False)
        setStatusCode("StatSaveConditionalData", "Saving conditionals")

        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Encoding = Encoding.UTF8
        settings.Indent = True

        ' As with the ticker list, a stale temp file is removed first and a failed delete is only
        ' logged.
        If System.IO.File.Exists(Path.Combine(dirPref(), "conditional.list.tmp")) Then
            Try
                System.IO.File.Delete(Path.Combine(dirPref(), "conditional.list.tmp"))
            Catch ex As Exception
                printLog("[Exception] could not delete conditional.list.tmp, msg=" & ex.Message, False)
            End Try
        End If

        Try
            Using writer As XmlWriter = XmlWriter.Create(Path.Combine(dirPref(), "conditional.list.tmp"), settings)
            writer.WriteStartDocument(True)
            writer.WriteComment("AlsaLor XML Property List")
            writer.WriteStartElement("conditional")
            writer.WriteAttributeString("list_version", 2.69.ToString)
            For i = 0 To listCond.Items.Count - 1
                ' Null rows, rows with an empty Tag and separator rows are not saved. All other
                ' rows must carry a "|" separated Tag with at least five parts.
                If listCond.Items(i) IsNot Nothing AndAlso listCond.Items(i).Tag <> "" AndAlso listCond.Items(i).Tag <> separatorKey Then
                    writer.WriteStartElement("item")
                    writer.WriteAttributeString("checked", YesNoConvert(listCond.Items(i).Checked))
                    ' The parts are, in order, exchange ID, symbol, condition type, condition
                    ' value, action and, when present, note and trigger. For example, "e|S|t|v|a"
                    ' is written as five elements.
                    Dim tagFields() As String = Split(listCond.Items(i).Tag, "|")

                    writer.WriteStartElement("exchange_id")
                    writer.WriteString(tagFields(0))
                    writer.WriteEndElement()

                    writer.WriteStartElement("coin_symbol")
                    writer.WriteString(tagFields(1))
                    writer.WriteEndElement()

                    writer.WriteStartElement("condition_type")
                    writer.WriteString(tagFields(2))
                    writer.WriteEndElement()

                    writer.WriteStartElement("condition_value")
                    writer.WriteString(tagFields(3))
                    writer.WriteEndElement()

                    writer.WriteStartElement("condition_action")
                    writer.WriteString(tagFields(4))
                    writer.WriteEndElement()

                    ' Short Tags without the note and trigger parts are still saved. They simply
                    ' have no alarm elements.
                    If tagFields.Length >= 6 Then
                        writer.WriteStartElement("alarm_note")
                        writer.WriteString(tagFields(5))
                        writer.WriteEndElement()

                        writer.WriteStartElement("alarm_trigger")
                        writer.WriteString(tagFields(6))
                        writer.WriteEndElement()

                        ' Saving also refreshes the row's tooltip from the trigger part, so the
                        ' tooltip changes on every save.
                        listCond.Items(i).ToolTipText = modLanguage.getLang("TextTrigger", "Trigger") & ": " & tagFields(6)
                    End If
                    writer.WriteEndElement()
                End If
            Next
            writer.WriteEndElement()
            writer.WriteEndDocument()
            End Using

            ' Overwrites conditional.list only after the temp file is complete. If this copy
            ' fails, the old list stays and the Catch reports it.
            System.IO.File.Copy(Path.Combine(dirPref(), "conditional.list.tmp"), Path.Combine(dirPref(), "conditional.list"), True)
            System.IO.File.Delete(Path.Combine(dirPref(), "conditional.list.tmp"))
        Catch e As Exception
            printLog("[Exception] Error on writing conditional list, msg=" & e.ToString, False)
            MsgBox("Cannot replace conditional list data. You may lose your list if ignored. Please try again.", MsgBoxStyle.Critical)
        End Try

        ' The status is set on success and on failure alike, after any error message has been
        ' shown.
        setStatusCode("StatSaveConditionals", "Saving conditionals done")
    End Sub

End Class
