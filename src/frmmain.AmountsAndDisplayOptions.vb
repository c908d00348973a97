' Handles the main form's portfolio entry and display options. It applies a typed note, amount and
' purchase price to the selected ticker row. It also stores display and behaviour preferences,
' switches the currency, and draws panel borders. btnSetMyAmount_Click writes its results into
' fixed sub-item slots of the selected listTicker row: 6 amount, 7 holding value, 10 my price, 11
' gain and 12 note. It calls saveTickerData after each part and calcSummaryAsync at the end. Most
' option handlers only persist "yes"/"no" or numeric text through setPref, and
' CboCurrency_SelectedIndexChanged copies entries from three index-aligned currency arrays into
' the form's current-currency fields.
Imports System.Globalization
Imports System.IO
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a raised 3D border around the panel; sender is typed Object, so ClientRectangle is
    ''' resolved by late binding at run time.
    ''' </summary>
    Private Sub panDialogAddPortfolio_Paint(sender As Object, e As PaintEventArgs) Handles panDialogAddPortfolio.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.Raised)
    End Sub


    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.RaisedOuter)
    End Sub

    Private Sub wbaBtnFront_Click(sender As Object, e As EventArgs) Handles wbaBtnFront.Click
        Try
            ' Opens the in-app front page, passing a fixed build number and the isPRO() result as
            ' query values; any exception, such as the web view core not being created yet, is
            ' swallowed and the click does nothing.
            wba.CoreWebView2.Navigate("https://tickerapp.example/inapp_front.php?bver=" & 41 & "&ispro=" & isPRO())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub wbaBtnRefresh_Click(sender As Object, e As EventArgs) Handles wbaBtnRefresh.Click
        ' Any failure of the reload is ignored.
        On Error Resume Next
        wba.Reload()
    End Sub

    Private Sub wbaBtnBack_Click(sender As Object, e As EventArgs) Handles wbaBtnBack.Click
        On Error Resume Next
        wba.GoBack()
    End Sub

    Private Sub panBlank1_Paint(sender As Object, e As PaintEventArgs) Handles panBlank1.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.RaisedOuter)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.RaisedOuter)
    End Sub

    Private Sub panBlank2_Paint(sender As Object, e As PaintEventArgs) Handles panBlank2.Paint, panBlank3.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.Etched)
    End Sub

    Private Sub btnForceContentUpdate_Click(sender As Object, e As EventArgs) Handles btnForceContentUpdate.Click
        ' The button is disabled before the update check starts, so repeated clicks cannot queue
        ' more checks; it is not re-enabled here.
        btnForceContentUpdate.Enabled = False
        checkUpdateAsync(3)
        ' Increments a usage counter kept as text. Str puts a leading space on non-negative
        ' numbers, so a stored "4" becomes " 5", and Val ignores that space on the next read.
        setPref("log_count_forceupdatebutton", Str(Val(getPref("log_count_forceupdatebutton", "0")) + 1))
    End Sub

    Private Sub picCoin_Click(sender As Object, e As EventArgs) Handles picCoin.Click

    End Sub

    Private Sub txtFind_KeyDown(sender As Object, e As KeyEventArgs)


    End Sub

    ''' <summary>
    ''' Applies the note, amount and price fields to the first selected row in three separate Try
    ''' blocks. A failure in one block shows a message but does not stop the later blocks, and the
    ''' summary is recalculated after all three.
    ''' </summary>
    Private Sub btnSetMyAmount_Click(sender As Object, e As EventArgs) Handles btnSetMyAmount.Click
        If listTicker.SelectedItems.Count > 0 Then
            Dim amount As Decimal = 0
            Dim price As Decimal = 0
            Dim _mynote As String
            ' Values are shown with 8 decimal places unless round-off is enabled, in which case
            ' the spinner's digit count is used.
            Dim RoundOffAt As Integer = 8
            If chkRoundOff.Checked = True Then
                RoundOffAt = Integer.Parse(txtRoundOff.Text)
            End If
            Try


                ' A note containing any of these characters aborts the whole handler, so the
                ' amount and price are not applied either.
                If txtMyNote.Text.Contains("<") OrElse txtMyNote.Text.Contains(">") OrElse txtMyNote.Text.Contains("""") OrElse txtMyNote.Text.Contains("'") OrElse txtMyNote.Text.Contains("=") OrElse txtMyNote.Text.Contains("|") Then
                    MsgBox(getLang("MsgNoSpecialCharsNote", "Contains special characters which are not allowed."), vbExclamation)
                    Exit Sub
                End If
                ' The trimmed note is written back to the text box and to sub-item 12 before
                ' saving.
                _mynote = Trim(txtMyNote.Text)
                txtMyNote.Text = _mynote
                listTicker.SelectedItems(0).SubItems(12).Text = txtMyNote.Text()

                Call saveTickerData()
            Catch ex As Exception
                printLog("[Exception] exception on mynote=" & txtMyNote.Text & ", msg=" & ex.ToString, False)
                _mynote = ""
                txtMyNote.SelectAll()
            End Try
            ' Check my amount
            Try
                ' Parsing uses the current culture. Invalid text jumps to the Catch, which resets
                ' amount to 0, and that 0 is used again by the price block below.
                amount = Decimal.Parse(txtMyAmount.Text)
                ' Round-tripping normalises the text, for example "0012.5" becomes "12.5", before
                ' it is stored in sub-item 6.
                txtMyAmount.Text = amount.ToString()
                listTicker.SelectedItems(0).SubItems(6).Text = txtMyAmount.Text()
                ' Holding value = amount × current price held in sub-item 8's Tag. For example,
                ' amount 2 and price tag "30000.5" give 60001.0.
                listTicker.SelectedItems(0).SubItems(7).Tag = Decimal.Multiply(amount, Decimal.Parse(listTicker.SelectedItems(0).SubItems(8).Tag))
                Call saveTickerData()

                ' A new CultureInfo is built from the current culture's name so that its
                ' NumberFormat can be changed without altering the shared current-culture object.
                Dim nfi As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
                If RoundOffAt >= 0 Then
                    nfi.NumberDecimalDigits = RoundOffAt
                End If
                If amount > 0 Then
                    If chkComma.Checked = True Then
                        ' "N" formatting adds group separators and RoundOffAt decimals. In en-US
                        ' with 2 digits, 60001.0 becomes "60,001.00".
                        Dim s As String = Decimal.Parse(listTicker.SelectedItems(0).SubItems(7).Tag).ToString("N", nfi)
                        ' If rounding hides a tiny value, for example 0.0000004 at 2 digits
                        ' showing "0.00", the unrounded Tag text is shown instead so a small
                        ' holding is not displayed as zero.
                        If Decimal.Parse(s) = 0 Then
                            s = listTicker.SelectedItems(0).SubItems(7).Tag.ToString()
                        End If
                        ' Truncation of the formatted text is applied after the zero fallback, so
                        ' it also acts on the unrounded text.
                        If chkTruncateZero.Checked = True Then s = GetTruncated(s)
                        listTicker.SelectedItems(0).SubItems(7).Text = s & " " & listTicker.SelectedItems(0).SubItems(5).Text
                    Else
                        ' Math.Round on a Decimal rounds half to even, so 2.345 at 2 digits gives
                        ' 2.34.
                        Dim s As String = Math.Round(Decimal.Parse(listTicker.SelectedItems(0).SubItems(7).Tag), RoundOffAt).ToString
                        If Decimal.Parse(s) = 0 Then
                            s = listTicker.SelectedItems(0).SubItems(7).Tag.ToString()
                        End If
                        If chkTruncateZero.Checked = True Then s = GetTruncated(s)
                        listTicker.SelectedItems(0).SubItems(7).Text = s & " " & listTicker.SelectedItems(0).SubItems(5).Text
                    End If
                Else
                    ' A zero or negative amount shows just "0" without the suffix, while the Tag
                    ' still holds the computed product.
                    listTicker.SelectedItems(0).SubItems(7).Text = "0"
                End If
            Catch ex As Exception
                MsgBox(getLang("MsgInvalidMyAmount", "Invalid number pattern (only number and dot can be used)"), vbExclamation)
                printLog("[Exception] invalid double number of myamount=" & txtMyAmount.Text & ", msg=" & ex.ToString, False)
                amount = 0
                txtMyAmount.SelectAll()
            End Try

            ' check my value
            Try
                price = Decimal.Parse(txtMyPrice.Text)
                txtMyPrice.Text = price.ToString
                listTicker.SelectedItems(0).SubItems(10).Text = txtMyPrice.Text()
                ' Recomputes the value Tag from the amount variable, which is the parsed amount or
                ' 0 if the amount block failed.
                listTicker.SelectedItems(0).SubItems(7).Tag = Decimal.Multiply(amount, Decimal.Parse(listTicker.SelectedItems(0).SubItems(8).Tag))
                Call saveTickerData()

                Dim nfi As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
                If RoundOffAt >= 0 Then
                    nfi.NumberDecimalDigits = RoundOffAt
                End If
                If price > 0 Then
                    Dim curPrice As Decimal = Decimal.Parse(listTicker.SelectedItems(0).SubItems(8).Tag)
                    ' The amount is read back from sub-item 6, which holds the text just written,
                    ' or the previous text if the amount block failed.
                    Dim curAmount As Decimal = Decimal.Parse(listTicker.SelectedItems(0).SubItems(6).Text)

                    If curAmount > 0 Then
                        ' Gain is (current price − my price) × amount. With current price 120, my
                        ' price 100 and amount 2: curValue 240, myValue 200, diff 40.
                        Dim curValue As Decimal = Decimal.Parse(Decimal.Multiply(curPrice, curAmount))
                        Dim myValue As Decimal = Decimal.Parse(Decimal.Multiply(curAmount, price))
                        Dim diff As Decimal = Decimal.Parse(Decimal.Subtract(curValue, myValue))

                        Dim diffText As String
                        If chkComma.Checked = True Then
                            diffText = diff.ToString("N", nfi)
                        Else
                            diffText = Math.Round(diff, RoundOffAt).ToString
                        End If
                        ' As with the value column, a difference that rounds to zero is shown
                        ' unrounded.
                        If Decimal.Parse(diffText) = 0 Then
                            diffText = diff.ToString()
                        End If

                        If chkTruncateZero.Checked = True Then diffText = GetTruncated(diffText)

                        ' The percentage is rounded to one decimal place, and price is above zero
                        ' in this branch, so there is no division by zero. 120/100 gives 100 × 0.2
                        ' = 20.0.
                        Dim gainPercent As Decimal = Decimal.Parse(Math.Round(100 * ((curPrice / price) - 1), 1))

                        listTicker.SelectedItems(0).SubItems(11).Text = diffText & " " & listTicker.SelectedItems(0).SubItems(5).Text & " (" & gainPercent & "%)"
                        ' The Tag keeps the raw difference and percentage joined by "|", e.g.
                        ' "40|20.0".
                        listTicker.SelectedItems(0).SubItems(11).Tag = diff & "|" & gainPercent
                    Else
                        ' Without a holding, only the percentage is displayed and the Tag records
                        ' the difference as 0.
                        Dim gainPercent As Decimal = Decimal.Parse(Math.Round(100 * ((curPrice / price) - 1), 1))
                        listTicker.SelectedItems(0).SubItems(11).Text = gainPercent & "%"
                        listTicker.SelectedItems(0).SubItems(11).Tag = "0|" & gainPercent
                    End If
                Else
                    ' A zero or negative price clears the gain column to "0".
                    listTicker.SelectedItems(0).SubItems(11).Text = "0"
                End If
            Catch ex As Exception
                MsgBox(getLang("MsgInvalidMyPrice", "Invalid number pattern (only number and dot can be used)"), vbExclamation)
                printLog("[Exception] invalid double number of myprice=" & txtMyPrice.Text & ", msg=" & ex.ToString, False)
                price = 0
                txtMyPrice.SelectAll()
            End Try
            Try
                ' Summary errors are swallowed so they do not surface from the click.
                calcSummaryAsync(False)
            Catch ex As Exception
            End Try
        Else
            ' no item selected..
            Debug.WriteLine("none selected")
            MsgBox(getLang("MsgSelectItemFirst", "Please select an item first to apply the amount."), vbInformation)
        End If
    End Sub

    Private Sub panSummary_Paint(sender As Object, e As PaintEventArgs) Handles panSummary.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.Bump)

    End Sub

    Private Sub chkTruncateZero_CheckedChanged(sender As Object, e As EventArgs) Handles chkTruncateZero.CheckedChanged
        If chkTruncateZero.Checked = True Then
            setPref("truncate_zero", "yes")
        Else
            setPref("truncate_zero", "no")
        End If
    End Sub

    Private Sub btnCopyETH_Click(sender As Object, e As EventArgs) Handles btnCopyETH.Click
        On Error GoTo ErrorHandler
        ' Clipboard.SetText throws for an empty string or when the clipboard is unavailable, and
        ' either case shows the manual-copy message.
        Clipboard.SetText(txtEthereum.Text)
        MsgBox(getLang("MsgCopyETHDone", "Copied ETH address. Thank you."), vbInformation)
        Exit Sub
ErrorHandler:
        MsgBox(getLang("MsgCopyFailed", "Cannot copy the address. Please copy the address in the textbox manually. Thank you."), vbOKOnly)
        Exit Sub
    End Sub

    Private Sub btnCopyBTC_Click(sender As Object, e As EventArgs) Handles btnCopyBTC.Click
        On Error GoTo ErrorHandler
        Clipboard.SetText(txtBitcoin.Text)
        MsgBox(getLang("MsgCopyBTCDone", "Copied BTC address. Thank you."), vbInformation)
        Exit Sub
ErrorHandler:
        MsgBox(getLang("MsgCopyFailed", "Cannot copy the address. Please copy the address in the textbox manually. Thank you."), vbOKOnly)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns False if the name contains any invalid path character or any of * ? \ / $ &amp; : ;
    ''' | # % ^ or "." (so "my-list" passes and "my.list" fails). An empty string passes every check
    ''' and returns True, while Nothing makes Contains throw and the Catch returns False.
    ''' </summary>
    Public Function validFileName(ByVal fileName As String) As Boolean

        Try
            ' The system's invalid path characters are checked first; the explicit tests below
            ' cover further characters one by one.
            Dim invalidPathChars As Char() = Path.GetInvalidPathChars()
            For Each invalidChar As Char In invalidPathChars
                If InStr(fileName, invalidChar) > 0 Then
                    validFileName = False
                    Exit Function
                End If
            Next

            If fileName.Contains("*") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("?") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("\") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("/") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("$") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("&") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains(":") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains(";") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("|") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("#") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("%") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains("^") Then
                validFileName = False
                Exit Function
            End If
            If fileName.Contains(".") Then
                validFileName = False
                Exit Function
            End If
        Catch ex As Exception
            validFileName = False
            Exit Function
        End Try
        Return True
    End Function

    Private Sub ChkRoundOff_CheckedChanged(sender As Object, e As EventArgs) Handles chkRoundOff.CheckedChanged
        If chkRoundOff.Checked = True Then
            ' When enabled, the spinner's current text is stored as the digit count together with
            ' the flag.
            setPref("roundoff", "yes")
            setPref("roundoff_at", txtRoundOff.Text)
        Else
            setPref("roundoff", "no")
        End If
    End Sub

    Private Sub TxtRoundOff_SelectedItemChanged(sender As Object, e As EventArgs) Handles txtRoundOff.SelectedItemChanged
        ' Only counts from 0 to 9 are saved, so an out-of-range value leaves the last stored count
        ' in place.
        If Int(txtRoundOff.Text) >= 0 AndAlso Int(txtRoundOff.Text) < 10 Then
            setPref("roundoff_at", Int(txtRoundOff.Text))
        End If
    End Sub


    Private Sub CboCurrency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCurrency.SelectedIndexChanged
        ' A cleared selection (-1) exits before SelectedItem, which would be Nothing, is used.
        If cboCurrency.SelectedIndex = -1 Then Exit Sub
        Debug.WriteLine(">> curr sel:" & cboCurrency.SelectedIndex & " SelItem=" & cboCurrency.SelectedItem.ToString & " / Text=" & cboCurrency.Text & " CurrSym()=" & currency_symbol(cboCurrency.SelectedIndex))
        ' While the form is initialising, the selection is only logged; no preference or
        ' current-currency field is changed.
        If (inInitializing = True) Then Exit Sub

        ' The preference stores the displayed item text in upper case, while the code, symbol and
        ' name come from three arrays read at the same index as the combo.
        setPref("currency", cboCurrency.SelectedItem.ToString.ToUpper)
        Try
            thisCurrency = currency_code(cboCurrency.SelectedIndex).ToUpper
            thisCurrencySymbol = currency_symbol(cboCurrency.SelectedIndex)
            thisCurrencyName = currency_name(cboCurrency.SelectedIndex)
        Catch ex As Exception
            ' If an array has no entry at the selected index, the selection falls back to item 0.
            ' When the index actually changes, this assignment re-enters the handler, which stores
            ' item 0 as the preference before the retry below runs.
            cboCurrency.SelectedIndex = 0
            Try
                thisCurrency = currency_code(cboCurrency.SelectedIndex).ToUpper
                thisCurrencySymbol = currency_symbol(cboCurrency.SelectedIndex)
                thisCurrencyName = currency_name(cboCurrency.SelectedIndex)
            Catch ex2 As Exception
                printLog("[Exception] error on currency selection, msg=" & ex2.ToString, False)
            End Try
        End Try
    End Sub

    Private Sub ChkRoundOffCurrency_CheckedChanged(sender As Object, e As EventArgs) Handles chkRoundOffCurrency.CheckedChanged
        If chkRoundOffCurrency.Checked = True Then
            ' Same pattern as the price round-off, kept under separate currency keys.
            setPref("roundoff_currency", "yes")
            setPref("roundoff_currency_at", txtRoundOffCurrency.Text)
        Else
            setPref("roundoff_currency", "no")
        End If
    End Sub

    Private Sub TxtRoundOffCurrency_SelectedItemChanged(sender As Object, e As EventArgs) Handles txtRoundOffCurrency.SelectedItemChanged
        ' As above, only counts from 0 to 9 are stored.
        If Int(txtRoundOffCurrency.Text) >= 0 AndAlso Int(txtRoundOffCurrency.Text) < 10 Then
            setPref("roundoff_currency_at", Int(txtRoundOffCurrency.Text))
        End If
    End Sub

    Private Sub btnSeparator_Click(sender As Object, e As EventArgs) Handles btnSeparator.Click
        SeparatorAddToTicker()
    End Sub
    Private Sub chkMuteBeep_CheckedChanged(sender As Object, e As EventArgs) Handles chkMuteBeep.CheckedChanged
        If chkMuteBeep.Checked = True Then
            setPref("mute_beep", "yes")
        Else
            setPref("mute_beep", "no")
        End If
    End Sub

    Private Sub chkAutoHide_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoHide.CheckedChanged
        If chkAutoHide.Checked = True Then
            setPref("autohide", "yes")
        Else
            setPref("autohide", "no")
        End If
    End Sub

    Private Sub chkBarWidgetTopmost_CheckedChanged(sender As Object, e As EventArgs) Handles chkBarWidgetTopmost.CheckedChanged
        If chkBarWidgetTopmost.Checked = True Then
            setPref("barwidget_topmost", "yes")
            ' If a ticker bar form is open, TopMost is set on the default frmticker instance and
            ' on the first open frmticker found; Exit For stops after that first match.
            If (Application.OpenForms().OfType(Of frmticker).Any) Then
                frmticker.TopMost = True
                For Each Currentfrmticker In Application.OpenForms
                    If Currentfrmticker.GetType Is GetType(frmticker) Then
                        CType(Currentfrmticker, frmticker).TopMost = True
                        Exit For
                    End If
                Next
            End If
        Else
            If (Application.OpenForms().OfType(Of frmticker).Any) Then
                frmticker.TopMost = False
                For Each Currentfrmticker In Application.OpenForms
                    If Currentfrmticker.GetType Is GetType(frmticker) Then
                        CType(Currentfrmticker, frmticker).TopMost = False
                        Exit For
                    End If
                Next
            End If
            setPref("barwidget_topmost", "no")
        End If
    End Sub

    Private Sub txtEthereum_Click(sender As Object, e As EventArgs) Handles txtEthereum.Click
        ' Clicking the address box selects it and copies it; copy failures are ignored silently.
        On Error Resume Next
        txtEthereum.SelectAll()
        Clipboard.SetText(txtEthereum.Text)
    End Sub

    Private Sub chkShowAD_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAD.CheckedChanged
        If chkShowAD.Checked = True Then
            setPref("showad", "yes")
            panAd.Visible = True
            ' The tab control shrinks so it ends above the ad panel. With panBottom.Top 600,
            ' tabControl.Top 40 and panAd.Height 90, the height becomes 470.
            tabControl.Height = panBottom.Top - tabControl.Top - panAd.Height
            ' The ad page is only loaded once the form has fully loaded; before that, the panel is
            ' shown but not navigated from here.
            If isFullLoaded Then
                Try
                    wbad.CoreWebView2.Navigate("https://tickerapp.example/inapp_ad.php?bver=" & 41 & "&ispro=" & isPRO())
                Catch ex As Exception
                    Debug.WriteLine("WBAD loading postponed")
                End Try
            Else
            End If
        Else
            'disable ad
            setPref("showad", "no")
            panAd.Visible = False
            ' With the ad hidden, the tab control extends down to panBottom.
            tabControl.Height = panBottom.Top - tabControl.Top
        End If
    End Sub
    ''' <summary>
    ''' Switches the numeric columns (sub-items 6 to 10, 13 and 15) of every row between the
    ''' monospace and default fonts. On Error Resume Next lets the loop continue past a row whose
    ''' sub-item is missing.
    ''' </summary>
    Private Sub UseMonospaceFont(mono As Boolean)
        On Error Resume Next
        Dim fontToBeUsed As Font
        If mono Then fontToBeUsed = fontMonospace Else fontToBeUsed = fontDefault

        For Each x As ListViewItem In listTicker.Items
            x.SubItems(6).Font = fontToBeUsed
            x.SubItems(7).Font = fontToBeUsed
            x.SubItems(8).Font = fontToBeUsed
            x.SubItems(9).Font = fontToBeUsed
            x.SubItems(15).Font = fontToBeUsed

            x.SubItems(10).Font = fontToBeUsed
            x.SubItems(13).Font = fontToBeUsed
        Next
    End Sub

    Private Sub btnCoinInfo_Click(sender As Object, e As EventArgs) Handles btnCoinInfo.Click
        On Error Resume Next
        ' Opens the coin information page for the symbol kept in the button's Tag; a failure,
        ' including a Tag of Nothing, is ignored.
        Process.Start("https://tickerapp.example/getcoin.php?s=" & btnCoinInfo.Tag.ToString)
    End Sub

    Private Sub btnOpenTemplateFolder_Click(sender As Object, e As EventArgs) Handles btnOpenTemplateFolder.Click
        On Error Resume Next
        ' Opens the template folder under the preference directory in the shell; errors are
        ' ignored.
        Process.Start(Path.Combine(dirPref(), "template"))
    End Sub

    Private Sub txtBitcoin_Click(sender As Object, e As EventArgs) Handles txtBitcoin.Click
        On Error Resume Next
        txtBitcoin.SelectAll()
        Clipboard.SetText(txtBitcoin.Text)
    End Sub

    Private Sub txtRoundOff_KeyPress(sender As Object, e As KeyPressEventArgs)
    End Sub

    ''' <summary>
    ''' Loads the selected condition into the editor for changing. Its Tag must hold at least six
    ''' "|"-separated fields: coin key parts, pre index, value, post index and message.
    ''' </summary>
    Private Sub btnModifyCond_Click(sender As Object, e As EventArgs) Handles btnModifyCond.Click
        If listCond.SelectedItems.Count <= 0 Then
            Exit Sub
        End If
        Dim curCondIndex As Integer = listCond.SelectedItems(0).Index
        Dim condFields() As String = Split(listCond.SelectedItems(0).Tag, "|")
        ' The coin key is rebuilt from the first two fields, for example "A|B", as used by the
        ' name lookups below.
        Dim coinkey As String = condFields(0) & "|" & condFields(1)
        panCondEditor.BackColor = Color.AntiqueWhite
        ' The Make button is hidden, and the Done button takes its place at the same location.
        btnCondMake.Enabled = False
        btnCondMake.Visible = False
        btnModifyCond.Enabled = False
        btnModifyCondDone.Location = btnCondMake.Location
        btnModifyCondDone.Enabled = True
        btnModifyCondDone.Visible = True

        ' Both lists and the remove button are locked, so the selection cannot change while a
        ' condition is being edited.
        listCoinCond.Enabled = False
        listCond.Enabled = False
        btnRemoveCond.Enabled = False

        ' Val turns the stored text into a combo index, so "2" selects the third entry.
        cboCondPre.SelectedIndex = Val(condFields(2))
        cboCondPost.SelectedIndex = Val(condFields(4))
        txtCondValue.Text = condFields(3)
        txtMessage.Text = condFields(5)

        labCondCoin.Text = getCoinNameByKey(coinkey) & " (" & getExcNameByKey(coinkey) & ")"
        ' The coin key is kept in the label's Tag alongside the readable name.
        labCondCoin.Tag = coinkey
    End Sub

End Class
