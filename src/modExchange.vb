''' <summary>
''' The exchange database: dirPref/exchanges.bti, then every user file dirPref/custom_*.bti beside
''' it, read into dic_exc (settings by excID), exc_api (by exchange index) and the per-coin arrays
''' (exchange index, coin index). Coins are found by the key "excid|symbol".
''' </summary>
Module modExchange
    Public dic_exc As New Dictionary(Of String, Dictionary(Of String, String))
    Public exc_api() As String = {}
    Public exc_symbol(,) As String
    Public exc_coinname(,) As String
    Public exc_coinbase(,) As String
    Public exc_coinquote(,) As String
    Public exc_coindesc(,) As String
    Public exc_coinquotename(,) As String
    Public exc_coinimagekey(,) As String
    Public exc_coinautobasename(,) As String
    ''' <summary>Key of a manual row -> the user's fields (plus "__excid__").</summary>
    Public dic_manualvalues As New Dictionary(Of String, Dictionary(Of String, String))
    Public nameAlias As New Dictionary(Of String, String)
    Public useAlias As Boolean = False
    ' Indexed like cboCurrency, USD first.
    Public currency_code As New List(Of String) From {"USD"}
    Public currency_symbol As New List(Of String) From {"$"}
    Public currency_name As New List(Of String) From {"United States Dollar"}

    ' Exchange index -> excID, and coin key -> coin index, filled with the arrays.
    Private exc_id As New List(Of String)
    Private dic_coinindex As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Reads the database and the custom files. A file that cannot be read is logged and skipped.
    ''' A reload (after a database update) refreshes the rows from the new database.
    ''' </summary>
    Public Async Function LoadSettingsAsync(reload As Boolean) As Task
        Dim exchanges As New List(Of XmlElement)
        Dim files As New List(Of String) From {Path.Combine(dirPref(), "exchanges.bti")}
        files.AddRange(Directory.GetFiles(dirPref(), "custom_*.bti"))
        For Each fn As String In files
            Try
                Dim doc As New XmlDocument()
                doc.Load(fn)
                ' The currencies come from the database only.
                Dim currencies As XmlNodeList = doc.SelectNodes("/database/currencies/currency")
                If fn = files(0) AndAlso currencies.Count > 0 Then
                    currency_code.Clear()
                    currency_symbol.Clear()
                    currency_name.Clear()
                    For Each cur As XmlElement In currencies
                        currency_code.Add(cur.GetAttribute("code"))
                        currency_symbol.Add(cur.GetAttribute("symbol"))
                        currency_name.Add(cur.GetAttribute("name"))
                    Next
                End If
                exchanges.AddRange(doc.SelectNodes("/database/exchange").Cast(Of XmlElement))
            Catch ex As Exception
                frmmain.printLog("[Exception] fail to load exchange file=" & fn & ", msg=" & ex.ToString, False)
            End Try
        Next

        ' The coin dimension is as long as the longest exchange; shorter exchanges leave Nothing.
        Dim maxCoins As Integer = If(exchanges.Count = 0, 0, exchanges.Max(Function(x) x.SelectNodes("coin").Count))
        ReDim exc_api(exchanges.Count - 1)
        ReDim exc_symbol(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinname(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinbase(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinquote(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coindesc(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinquotename(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinimagekey(exchanges.Count - 1, maxCoins - 1)
        ReDim exc_coinautobasename(exchanges.Count - 1, maxCoins - 1)
        dic_exc.Clear()
        exc_id.Clear()
        dic_coinindex.Clear()

        For i As Integer = 0 To exchanges.Count - 1
            Dim excID As String = exchanges(i).GetAttribute("id")
            ' Every child element but api, coin and field is a setting under its element name. A
            ' manual exchange's fields are kept as "field_<name>" = label.
            Dim settings As New Dictionary(Of String, String) From {{"name", exchanges(i).GetAttribute("name")}, {"manual", exchanges(i).GetAttribute("manual")}}
            For Each child As XmlElement In exchanges(i).SelectNodes("*")
                Select Case child.Name
                    Case "api" : exc_api(i) = child.InnerText
                    Case "coin"
                    Case "field" : settings("field_" & child.GetAttribute("name")) = child.GetAttribute("label")
                    Case Else : settings(child.Name) = child.InnerText
                End Select
            Next
            dic_exc(excID) = settings
            exc_id.Add(excID)

            Dim coins As XmlNodeList = exchanges(i).SelectNodes("coin")
            For j As Integer = 0 To coins.Count - 1
                Dim coin As XmlElement = coins(j)
                exc_symbol(i, j) = coin.GetAttribute("symbol")
                exc_coinname(i, j) = coin.GetAttribute("name")
                exc_coinbase(i, j) = coin.GetAttribute("base")
                exc_coinquote(i, j) = coin.GetAttribute("quote")
                exc_coindesc(i, j) = coin.GetAttribute("desc")
                exc_coinquotename(i, j) = coin.GetAttribute("quotename")
                exc_coinimagekey(i, j) = coin.GetAttribute("imagekey")
                exc_coinautobasename(i, j) = coin.GetAttribute("autobasename")
                If Not dic_coinindex.ContainsKey(excID & "|" & exc_symbol(i, j)) Then dic_coinindex.Add(excID & "|" & exc_symbol(i, j), j)
            Next
        Next

        If reload Then Await frmmain.loadPortfolioAsync()
    End Function

    ''' <summary>
    ''' One attribute of the coin by key. A manual row gives the exchange's template at index 0
    ''' filled from its fields. An unknown key gives "".
    ''' </summary>
    Private Function getCoinValueByKey(values(,) As String, key As String) As String
        Dim excID As String = Split(key, "|")(0)
        If dic_coinindex.ContainsKey(key) Then Return values(getIndexByExcID(excID), dic_coinindex(key))
        If isManualExchange(excID) AndAlso dic_manualvalues.ContainsKey(key) Then Return ReplaceManualVariables(values(getIndexByExcID(excID), 0), dic_manualvalues(key))
        Return ""
    End Function

    Public Function getIndexByExcID(excID As String) As Integer
        Return exc_id.IndexOf(excID)
    End Function

    Public Function getExcNameByExcID(excID As String) As String
        If dic_exc.ContainsKey(excID) Then Return dic_exc(excID)("name")
        Return ""
    End Function

    Public Function getExcNameByKey(key As String) As String
        Return getExcNameByExcID(Split(key, "|")(0))
    End Function

    ''' <summary>The coin name, or its alias from alias.ini while aliases are on (as hasAlias).</summary>
    Public Function getCoinNameByKey(key As String) As String
        If useAlias AndAlso nameAlias.ContainsKey(key) Then Return nameAlias(key)
        Return getCoinValueByKey(exc_coinname, key)
    End Function

    Public Function getCoinBaseByKey(key As String) As String
        Return getCoinValueByKey(exc_coinbase, key)
    End Function

    Public Function getCoinQuoteByKey(key As String) As String
        Return getCoinValueByKey(exc_coinquote, key)
    End Function

    Public Function getCoinDescByKey(key As String) As String
        Return getCoinValueByKey(exc_coindesc, key)
    End Function

    ''' <summary>The name of the base: the coin's own name in the database, never the alias.</summary>
    Public Function getBaseNameByKey(key As String) As String
        Return getCoinValueByKey(exc_coinname, key)
    End Function

    Public Function getQuoteNameByKey(key As String) As String
        Return getCoinValueByKey(exc_coinquotename, key)
    End Function

    ''' <summary>
    ''' The name of a quote or currency symbol for the summary: the currency's name, else the quote
    ''' name of the first coin quoted in it, else "".
    ''' </summary>
    Public Function getNameBySymbol(symbol As String) As String
        If currency_code.Contains(symbol.ToUpper) Then Return currency_name(currency_code.IndexOf(symbol.ToUpper))
        For Each key As String In dic_coinindex.Keys.Concat(dic_manualvalues.Keys)
            If getCoinQuoteByKey(key).ToUpper = symbol.ToUpper Then Return getQuoteNameByKey(key)
        Next
        Return ""
    End Function

    ''' <summary>True for a coin of the database or a manual row.</summary>
    Public Function existCurrentKey(key As String) As Boolean
        Return dic_coinindex.ContainsKey(key) OrElse dic_manualvalues.ContainsKey(key)
    End Function

    Public Function isManualExchange(excID As String) As Boolean
        Return dic_exc.ContainsKey(excID) AndAlso dic_exc(excID)("manual") = "yes"
    End Function

    ''' <summary>Fills every "%_&lt;field&gt;" of the template with that field's value.</summary>
    Public Function ReplaceManualVariables(template As String, fields As Dictionary(Of String, String)) As String
        For Each kvp As KeyValuePair(Of String, String) In fields
            template = template.Replace("%_" & kvp.Key, kvp.Value)
        Next
        Return template
    End Function
End Module
