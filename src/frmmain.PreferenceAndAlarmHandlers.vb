' Event handlers for the main settings window. They save checkbox and combo choices with setPref,
' create or delete the startup shortcut, and edit the ticker and alarm lists, saving them through
' saveTickerData and saveCondData. Link clicks open a browser window or a web page. Closing the
' window only hides it unless tryToExit is set by the Exit menu item or by a shutdown; a real exit
' shows closing pages in the ticker and widget windows, waits while inGeneration is set, then
' closes them. Several handlers return at once while inInitializing is set, so filling controls at
' startup writes no preferences. Without PRO, only one alarm can be added and only the first few
' rows can stay checked.
Imports System.IO
Imports System.Text

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the tag holds an exchange ID, the "link" value for that exchange is opened only if
    ''' IsWebLink accepts it, so a value with any other scheme never reaches Process.Start.
    ''' </summary>
    Private Sub labExcName_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles labExcName.LinkClicked
        ' An empty tag means no exchange is shown. Only the "alsalor" label then opens the home
        ' page.
        If labExcName.Tag = "" Then
            If labExcName.Text.ToLower = "alsalor" Then
                Call Process.Start("https://www.tickerapp.example")
            End If
        Else
            If getValueOfKeyFromExcID(labExcName.Tag, "link", "") <> "" AndAlso getValueOfKeyFromExcID(labExcName.Tag, "link", "") <> Nothing Then
                Dim excLink As String = getValueOfKeyFromExcID(labExcName.Tag, "link", "")
                If IsWebLink(excLink) Then
                    Call Process.Start(excLink)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, so no other open form keeps the application running
    ''' after the main window has closed.
    ''' </summary>
    Private Sub frmmain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        End
    End Sub

    ''' <summary>
    ''' This runs on every change to Checked, including changes made in code. Checking it writes a
    ''' shortcut to the running executable into dirStartUp, and unchecking it deletes that shortcut.
    ''' An error while creating the shortcut shows only the generic error message.
    ''' </summary>
    Private Sub chkAutoLaunch_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoLaunch.CheckedChanged
        Try
            If chkAutoLaunch.Checked Then
                Dim wsh As New IWshRuntimeLibrary.WshShell ' need to be added a reference.
                Dim SC As IWshRuntimeLibrary.IWshShortcut
                SC = wsh.CreateShortcut(Path.Combine(dirStartUp, "AlsaLorLauncher.lnk"))
                SC.TargetPath = Application.ExecutablePath
                SC.Save()
            Else
                Try
                    ' File.Delete does not throw for a missing file. Other failures, such as
                    ' denied access, are swallowed, so unchecking never shows an error.
                    IO.File.Delete(Path.Combine(dirStartUp, "AlsaLorLauncher.lnk"))
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            MsgBox(getLang("MsgUnknownError", "Unknown error(s) has been occurred."), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected item decides which prompt is shown, but every selected item is
    ''' removed once the user confirms. saveTickerData runs whenever something was selected, even if
    ''' the user answered No.
    ''' </summary>
    Private Sub btnRemoveFromTicker_Click(sender As Object, e As EventArgs) Handles btnRemoveFromTicker.Click
        If listTicker.SelectedItems.Count > 0 Then
            If listTicker.SelectedItems.Item(0).Tag = separatorKey Then
                ' The localized text has "%s" replaced by the item name. The built-in fallback
                ' already contains the name, so Replace finds nothing to change there.
                If MsgBox(Replace(getLang("MsgDelete", "Do you want to delete the " & getLang("TextSeparator", "separator") & " ?"), "%s", getLang("TextSeparator", "separator")), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For Each eachLv As ListViewItem In listTicker.SelectedItems
                        listTicker.Items.Remove(eachLv)
                    Next
                End If
            Else
                If MsgBox(Replace(getLang("MsgDelete", "Do you want to delete the " & listTicker.SelectedItems.Item(0).Text & " ?"), "%s", listTicker.SelectedItems.Item(0).Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    For Each eachLv As ListViewItem In listTicker.SelectedItems
                        listTicker.Items.Remove(eachLv)
                    Next
                End If
            End If
            saveTickerData()
        End If
    End Sub

    ''' <summary>
    ''' Saved as "yes" or "no" under "localnumber". There is no inInitializing guard, so setting
    ''' Checked while loading also writes the preference.
    ''' </summary>
    Private Sub chkComma_CheckedChanged(sender As Object, e As EventArgs) Handles chkComma.CheckedChanged
        If chkComma.Checked Then
            Call setPref("localnumber", "yes")
        Else
            Call setPref("localnumber", "no")
        End If
    End Sub

    Private Sub chkSatoshi_CheckedChanged(sender As Object, e As EventArgs) Handles chkSatoshi.CheckedChanged
        If chkSatoshi.Checked Then
            Call setPref("convert_to_satoshi", "yes")
        Else
            Call setPref("convert_to_satoshi", "no")
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to the Auto entry raises this handler again before the rest of this
    ''' call runs. The nested call and this call then both save the choice.
    ''' </summary>
    Private Sub cboScaling_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboScaling.SelectedIndexChanged
        If inInitializing Then Exit Sub
        If cboScaling.SelectedItem.ToString = "" Then cboScaling.SelectedIndex = cboScaling.FindString(getLang("TextAuto", "Auto"))
        ' Val reads only the leading number, so "150%" gives 150. "Auto", or any text without a
        ' leading digit, gives 0, which is saved as "auto".
        Dim listNumber As Integer = Val(cboScaling.SelectedItem.ToString)
        If listNumber = 0 Then
            Call setPref("scaling", "auto")
            ' In auto mode the ticker window recomputes the monitor scale, and global_ini_scaling
            ' is set to 0 to mark auto.
            Call frmticker.getMonitorScaleDiscrepancy()
            global_ini_scaling = 0
        Else
            Call setPref("scaling", listNumber)
            global_ini_scaling = listNumber
        End If

        ' The bar is redocked only when the bar widget is enabled and a ticker window is open.
        ' DoEvents lets the new docking take effect, and the ticker is rebuilt only if no rebuild
        ' is running and loading has finished.
        If chkBarWidget.Checked Then
            If Application.OpenForms.OfType(Of frmticker).Any Then
                frmticker.RefreshDocking()
                Application.DoEvents()
                If Not inGeneration Then
                    If isFullLoaded Then
                        Debug.WriteLine("GEN: scaleChanged")
                        generateTicker(False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The four alarm controls are enabled or disabled together, so the alarm list can't be edited
    ''' while conditionals are off.
    ''' </summary>
    Private Sub chkConditional_CheckedChanged(sender As Object, e As EventArgs) Handles chkConditional.CheckedChanged
        If chkConditional.Checked Then
            Call setPref("conditional_enabled", "yes")
            listCond.Enabled = True
            listCoinCond.Enabled = True
            btnRemoveCond.Enabled = True
            btnCondMake.Enabled = True
        Else
            Call setPref("conditional_enabled", "no")
            listCond.Enabled = False
            listCoinCond.Enabled = False
            btnRemoveCond.Enabled = False
            btnCondMake.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: a coin is selected, the PRO limit, the message characters, the number,
    ''' and the key. Then the zero-change warning may show, the icon is chosen and the row is added.
    ''' saveCondData runs at the end unless a check exits early; it also runs when no coin was
    ''' selected.
    ''' </summary>
    Private Sub btnCondMake_Click(sender As Object, e As EventArgs) Handles btnCondMake.Click
        If listCoinCond.SelectedIndices.Count > 0 Then
            If isPRO() <> "valid" Then
                If listCond.Items.Count >= 1 Then
                    ' Without a valid PRO status, one existing row is enough to block another. The
                    ' 1 is put into "%n" of the localized message.
                    MsgBox(Replace(getLang("MsgPROLimitCond", "To add more than " & 1 & " conditionals, please use PRO version."), "%n", 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            Dim curMessage = Trim(txtMessage.Text)

            ' "|" has to be rejected because the message becomes one field of the pipe-joined tag.
            ' A "|" inside it would shift the fields that follow.
            If curMessage.Contains("<") OrElse curMessage.Contains(">") OrElse curMessage.Contains(Chr(34)) OrElse curMessage.Contains("'") OrElse curMessage.Contains("=") OrElse curMessage.Contains("|") Then
                MsgBox(getLang("MsgNoSpecialCharsNote", "Contains special characters which are not allowed."), MsgBoxStyle.Exclamation)
                Exit Sub
            End If


            Dim inputNumber As Decimal
            Try
                ' This parse is only a check; its result is not reused. Decimal.Parse on
                ' txtCondValue.Text is called again for the label and the tag, and this check
                ' ensures those calls succeed.
                inputNumber = Decimal.Parse(txtCondValue.Text)
            Catch ex As Exception
                MsgBox(getLang("MsgInvalidNumber", "Please input valid numbers."), MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

            ' The coin item's tag has the form "excid|symbol". sp(0) is the exchange ID and sp(1)
            ' is the symbol.
            Dim curID = listCoinCond.SelectedItems.Item(0).Tag.ToString()
            Dim sp = Split(curID, "|")
            Dim excID As String = sp(0)
            Dim coinSymbol As String = sp(1)

            If existCurrentKey(curID) = False Then
                MsgBox(getLang("MsgInvalidItemForAlarm", "This is an invalid item. You cannot make an alarm with it."), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Try
                ' For conditions 12 to 15, the matching ticker row's subitem 13 tag is read as
                ' "change|percent". Percentage conditions (12–13) check field 1 and change
                ' conditions (14–15) check field 0. For example, "0|2.5" passes a percentage
                ' condition silently but asks for confirmation on a change condition. Answering
                ' anything but Yes cancels the alarm.
                If cboCondPre.SelectedIndex >= 12 AndAlso cboCondPre.SelectedIndex <= 15 Then 'change and percentage
                    For Each eachItem As ListViewItem In listTicker.Items
                        If eachItem.Tag = curID Then
                            Dim changeAndPercent = eachItem.SubItems(13).Tag.ToString.Split("|")
                            If changeAndPercent IsNot Nothing Then
                                If changeAndPercent.Length = 2 Then
                                    If cboCondPre.SelectedIndex >= 12 AndAlso cboCondPre.SelectedIndex <= 13 Then 'percentage
                                        If Decimal.Parse(changeAndPercent(1)) = 0 Then
                                            If MsgBox(getLang("MsgAlarmPercentMayNotAvailable", "The prcentile change may not be available in this exchange. Are you sure to proceed?"), MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
                                        End If
                                    ElseIf cboCondPre.SelectedIndex >= 14 AndAlso cboCondPre.SelectedIndex <= 15 Then 'change
                                        If Decimal.Parse(changeAndPercent(0)) = 0 Then
                                            If MsgBox(getLang("MsgAlarmPriceChangeMayNotAvailable", "The price change may not be available in this exchange. Are you sure to proceed?"), MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                ' A missing subitem, an empty tag or a number that can't be parsed is only logged.
                ' The alarm is then still added, without the warning.
                Debug.WriteLine("Change and percentage condition failed: " & ex.ToString)
            End Try

            ' Ranking conditions, indices 3 to 5, reset the shared cycleStack counter to 0.
            If cboCondPre.SelectedIndex >= 3 AndAlso cboCondPre.SelectedIndex <= 5 Then 'ranking
                cycleStack = 0
            End If

            Dim imageKey As String = ""

            ' Icon lookup order: exchange-specific user icon, coin-base user icon, per-key
            ' override, coin-base icon, then default. The two user-icon branches set picCoin and
            ' leave imageKey empty, so the new row gets no image key.
            If imageKeys.ContainsKey("usericon_" & coinSymbol.ToLower & "@" & excID) Then
                picCoin.Image = imgCoins.Images("usericon_" & coinSymbol.ToLower & "@" & excID)
            ElseIf imageKeys.ContainsKey("usericon_" & getCoinBaseByKey(curID).ToLower & "@" & excID) Then
                picCoin.Image = imgCoins.Images("usericon_" & getCoinBaseByKey(curID).ToLower & "@" & excID)
            ElseIf imageKeys.ContainsKey("coin_override_" & curID.ToLower) Then
                imageKey = "coin_override_" & curID.ToLower
            Else
                If getCoinBaseByKey(curID) <> "" Then
                    If imageKeys.ContainsKey("coin_" & getCoinBaseByKey(curID).ToLower) Then
                        imageKey = "coin_" & getCoinBaseByKey(curID).ToLower
                    Else
                        imageKey = "coin_default"
                    End If
                Else
                    imageKey = "coin_default"
                End If

            End If

            ' Adding an item with an empty image key shows no image in that row.
            listCond.Items.Add(getCoinNameByKey(curID), imageKey)
            listCond.Items(listCond.Items.Count - 1).SubItems.Add(getExcNameByKey(curID))
            ' Decimal.Parse keeps the typed scale, so "1.50" appears as 1.50 both here and in the
            ' tag.
            listCond.Items(listCond.Items.Count - 1).SubItems.Add(cboCondPre.Text & " " & Decimal.Parse(txtCondValue.Text) & " → " & cboCondPost.Text)
            listCond.Items(listCond.Items.Count - 1).SubItems.Add(curMessage)
            ' New alarms start checked. Without PRO, listCond_ItemChecked unchecks every row
            ' except the first.
            listCond.Items(listCond.Items.Count - 1).Checked = True
            ' The tag is pipe-joined, and curID already holds "excid|symbol", so it has seven
            ' fields: exchange, symbol, condition index, value, action index, message, state. For
            ' example, a condition at index 2 with value 100.5 and action index 1 gives
            ' "exc|sym|2|100.5|1|msg|on".
            listCond.Items(listCond.Items.Count - 1).Tag = curID & "|" & cboCondPre.SelectedIndex & "|" & Decimal.Parse(txtCondValue.Text) & "|" & cboCondPost.SelectedIndex & "|" & Trim(txtMessage.Text) & "|" & "on"
            listCond.Items(listCond.Items.Count - 1).ToolTipText = getLang("TextTrigger", "Trigger") & ": " & "on"
            ' Only the message is cleared. The value and both combo selections stay, so similar
            ' alarms can be added quickly.
            txtMessage.Text = ""
        Else
            MsgBox(getLang("MsgSelectCryptoFirst", "Please select a cryptocurrency first"), MsgBoxStyle.Exclamation)
        End If
        Call saveCondData()
    End Sub

    ''' <summary>
    ''' The confirm prompt puts the condition text, not the coin name, into "%s". saveCondData runs
    ''' whenever a row was selected, even if the user declined.
    ''' </summary>
    Private Sub btnRemoveCond_Click(sender As Object, e As EventArgs) Handles btnRemoveCond.Click
        If listCond.SelectedItems.Count > 0 Then
            If MsgBox(Replace(getLang("MsgDelete", "Delete " & listCond.SelectedItems.Item(0).Text & " : " & listCond.SelectedItems.Item(0).SubItems(1).Text & "?"), "%s", listCond.SelectedItems.Item(0).SubItems(2).Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each eachLv As ListViewItem In listCond.SelectedItems
                    listCond.Items.Remove(eachLv)
                Next
            End If
            Call saveCondData()
        End If
    End Sub

    Private Sub frmmain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call setStatusCode("StatClosing", "Closing...")
        Call printLog("Application closing", False)
        ' During a Windows shutdown or a Task Manager close, a real exit is forced, because hiding
        ' and cancelling would block that close.
        If e.CloseReason = CloseReason.TaskManagerClosing Or e.CloseReason = CloseReason.WindowsShutDown Then tryToExit = True
        ' An ordinary close by the user cancels and hides the window, so the application keeps
        ' running from the tray.
        If Not tryToExit Then
            e.Cancel = True
            Call Me.Hide()
        Else
            Try
                Dim tempTemplate As String
                If Application.OpenForms.OfType(Of frmticker).Any Then
                    ' Each closing page is read as UTF-8 from the preference folder. A built-in
                    ' page is used when the file is missing, and "%message%" is replaced with the
                    ' localized closing text.
                    If File.Exists(Path.Combine(dirPref(), "template\closing_bar.html")) Then
                        tempTemplate = File.ReadAllText(Path.Combine(dirPref(), "template\closing_bar.html"), Encoding.UTF8)
                    Else
                        tempTemplate = "<html><body><center>Closing... (missing template file)</center></body></html>"
                    End If
                    tempTemplate = tempTemplate.Replace("%message%", getLang("TextClosing", "Closing..."))
                    frmticker.RequestNavigateToString(tempTemplate)
                End If
                If Application.OpenForms.OfType(Of frmwidget).Any Then
                    If File.Exists(Path.Combine(dirPref(), "template\closing_box.html")) Then
                        tempTemplate = File.ReadAllText(Path.Combine(dirPref(), "template\closing_box.html"), Encoding.UTF8)
                    Else
                        tempTemplate = "<html><body><center>Closing... (missing template file)</center></body></html>"
                    End If
                    tempTemplate = tempTemplate.Replace("%message%", getLang("TextClosing", "Closing..."))
                    frmwidget.RequestNavigateToString(tempTemplate)
                End If
                ' DoEvents lets the two pages start loading. The loop then keeps processing
                ' messages until inGeneration is cleared, so a running ticker rebuild can finish
                ' before the windows close.
                Application.DoEvents()
                While inGeneration
                    Application.DoEvents()
                End While
                ' Each teardown step has its own Try, so one failure does not skip the steps after
                ' it.
                Try
                    trayMenu.Dispose()
                Catch ex As Exception
                End Try
                Try
                    frmticker.Close()
                Catch ex As Exception
                End Try
                Try
                    frmwidget.Close()
                Catch ex As Exception
                End Try

            Catch ex As Exception

            End Try
            ' Clearing Cancel lets the close go ahead. FormClosed then ends the process.
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the label and tag for the selected coin and pre-fills the value from prevStack under
    ''' "&lt;key&gt;-value". If the stored text can't be parsed, "0" is shown. If the key exists but
    ''' its value is empty, the text box is left unchanged.
    ''' </summary>
    Private Sub listCoinCond_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listCoinCond.SelectedIndexChanged
        If listCoinCond.SelectedItems.Count > 0 Then
            Dim curID = listCoinCond.SelectedItems.Item(0).Tag.ToString()
            Dim sp = Split(curID, "|")
            Dim curExcID As String = sp(0)
            Dim curSymbol As String = sp(1)
            labCondCoin.Text = getCoinNameByKey(curID) & " (" & getExcNameByKey(curID) & ")"
            labCondCoin.Tag = curID

            If prevStack.ContainsKey(curID & "-value") Then
                If prevStack(curID & "-value") <> "" Then
                    Try
                        txtCondValue.Text = Decimal.Parse(prevStack(curID & "-value"))
                    Catch ex As Exception
                        txtCondValue.Text = "0"
                    End Try
                End If
            Else
                txtCondValue.Text = "0"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plays "alert&lt;type&gt;.wav" from template\_sound, so type 2 plays alert2.wav. Background
    ''' mode returns at once, and any failure is only logged. The overload below plays a named file
    ''' from the same folder.
    ''' </summary>
    Private Sub CondSoundAlert(type As Integer)
        Try
            My.Computer.Audio.Play(Path.Combine(dirPref(), "template\_sound\alert" & type & ".wav"), AudioPlayMode.Background)
        Catch ex As Exception
            Call printLog("Play sound failed: " & ex.ToString, False)
        End Try
    End Sub

    Private Sub CondSoundAlert(filename As String)
        Try
            My.Computer.Audio.Play(Path.Combine(dirPref(), "template\_sound\", filename), AudioPlayMode.Background)
        Catch ex As Exception
            Call printLog("Play sound failed: " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Each call opens a new frmalert, so several alerts can be on screen at once. Show runs before
    ''' setMsg.
    ''' </summary>
    Private Sub CondMessage(msg As String)
        Dim newForm As New frmalert
        newForm.Show()
        newForm.setMsg(msg)
    End Sub

    Private Sub PreferenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreferenceToolStripMenuItem.Click
        Call Me.Show()
    End Sub

    ''' <summary>
    ''' tryToExit is set before Close, so FormClosing runs the full shutdown instead of hiding the
    ''' window.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        If MsgBox(getLang("MsgExitProgram", "Do you want to exit AlsaLor?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, getLang("TextExit", "Exit")) = MsgBoxResult.Yes Then
            tryToExit = True
            Call Me.Close()
        End If

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Call Me.Hide()
    End Sub

    ''' <summary>
    ''' The coin list is rebuilt from the ticker list every time the tab is selected, leaving out
    ''' separators. Items are cloned because a ListViewItem can belong to only one ListView.
    ''' </summary>
    Private Sub tabControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabControl.SelectedIndexChanged
        If tabControl.SelectedTab Is tabConditional Then
            listCoinCond.Items.Clear()
            For i = 0 To listTicker.Items.Count - 1
                If listTicker.Items(i).Tag <> separatorKey Then
                    listCoinCond.Items.Add(listTicker.Items(i).Clone)
                End If
            Next
        End If
    End Sub

    Private Sub btnCheckUpdate_Click(sender As Object, e As EventArgs) Handles btnCheckUpdate.Click
        btnCheckUpdate.Enabled = False
        ' Str gives a positive number a leading space, so "0" is saved as " 1". Val reads it back
        ' as 1, so the counter keeps counting up.
        Call checkUpdateAsync(2)
        Call setPref("log_count_checkupdatebutton", Str(Val(getPref("log_count_checkupdatebutton", "0")) + 1))
    End Sub


    Private Sub btnRequestForMore_Click(sender As Object, e As EventArgs) Handles btnRequestForMore.Click
        'Visit the page for the most requested cryptocurrency to be added.

        On Error Resume Next
        ' On Error Resume Next ignores any failure to open the browser window or load the page.
        Call frmbrowser.Show()
        Call frmbrowser.goURL("https://www.tickerapp.example/request")
    End Sub

    Private Sub btnMoreTemplates_Click(sender As Object, e As EventArgs) Handles btnMoreTemplates.Click
        On Error Resume Next
        Call frmbrowser.Show()
        Call frmbrowser.goURL("https://www.tickerapp.example/templates")
    End Sub

    Private Sub btnRequestForMore2_Click(sender As Object, e As EventArgs) Handles btnRequestForMore2.Click
        'Visit the page for the most requested cryptocurrency to be added.

        Call frmbrowser.Show()
        Call frmbrowser.goURL("https://www.tickerapp.example/request")
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error Resume Next
        Call Process.Start("https://www.tickerapp.example")
    End Sub

    ''' <summary>
    ''' The chosen portfolio's name is saved before loadPortfolioAsync runs.
    ''' </summary>
    Private Sub cboPortfolio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPortfolio.SelectedIndexChanged
        If inInitializing Then Exit Sub
        If cboPortfolio.SelectedIndex >= 0 Then
            Call setPref("portfolio", cboPortfolio.Text)
            Call loadPortfolioAsync()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 saves an empty language and does not reload any strings. Any other choice is saved,
    ''' loaded and applied straight away.
    ''' </summary>
    Private Sub cboLang_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLang.SelectedIndexChanged
        If inInitializing Then Exit Sub
        If cboLang.SelectedIndex >= 0 Then
            If cboLang.SelectedIndex = 0 Then
                Call setPref("language", "")
            Else
                Call setPref("language", cboLang.Text)
                Call loadLanguage(cboLang.Text)
                Call overrideLanguage()
            End If
        End If
    End Sub

    Private Sub trayMenu_DoubleClick(sender As Object, e As EventArgs) Handles trayMenu.DoubleClick
        Call Me.Show()
    End Sub

    ''' <summary>
    ''' Without PRO, every row after the first is unchecked. Each change raises this handler again,
    ''' and saving happens only after initialization while listCondInvalidated is set.
    ''' </summary>
    Private Sub listCond_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listCond.ItemChecked
        If isPRO() <> "valid" Then
            For i = 0 To listCond.Items.Count - 1
                If i > 0 Then listCond.Items(i).Checked = False
            Next
        End If
        If Not inInitializing Then
            If listCondInvalidated Then
                saveCondData()
            End If
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error Resume Next
        Process.Start("mailto:support@tickerapp.example")
    End Sub

    Private Sub btnPro1_Click(sender As Object, e As EventArgs) Handles btnPro1.Click
        Call frmpro.Show()
    End Sub

    Private Sub btnReportBug_Click(sender As Object, e As EventArgs) Handles btnReportBug.Click
        On Error Resume Next
        Dim newBrowser As New frmbrowser
        newBrowser.Show()
        newBrowser.goURL("https://www.tickerapp.example/bugreport")
    End Sub

    ''' <summary>
    ''' A tag starting with "msg=" shows the text after that prefix; Mid is 1-based, so "msg=Hello"
    ''' shows "Hello". Any other tag is opened only if it is an http or https link.
    ''' </summary>
    Private Sub linkNotice_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkNotice.LinkClicked
        On Error Resume Next
        If linkNotice.Tag <> "" Then
            If linkNotice.Tag.ToString.StartsWith("msg=") Then
                MsgBox(Mid(linkNotice.Tag.ToString, 5), MsgBoxStyle.Information)
            ElseIf IsWebLink(linkNotice.Tag.ToString) Then
                Process.Start(linkNotice.Tag.ToString)
            End If
        End If
    End Sub

    Private Shared Function IsWebLink(target As String) As Boolean
        Dim parsed As Uri = Nothing
        Return Uri.TryCreate(target, UriKind.Absolute, parsed) AndAlso
            (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Without PRO, rows from index 4 onward are unchecked, so only the first four can stay
    ''' checked. Saving follows the same rules as the alarm list.
    ''' </summary>
    Private Sub listTicker_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles listTicker.ItemChecked
        If isPRO() <> "valid" Then
            For i = 4 To listTicker.Items.Count - 1
                listTicker.Items(i).Checked = False
            Next
        End If
        If Not inInitializing Then
            If listTickerInvalidated Then
                Call saveTickerData()
            End If
        End If
    End Sub
End Class
