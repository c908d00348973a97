' Handles the main window's settings and editing actions. These cover finishing an alarm-condition
' edit, setting per-ticker aliases and per-exchange API keys, copying preference files into backup
' folders, writing optional log files, and saving window size. Each alarm condition is kept in its
' listCond row's Tag as a pipe-separated record and persisted by saveCondData. Aliases are kept in
' alias.ini under dirPref as key=alias lines; editAlias rewrites that file, reloads it through
' loadAlias, then updates the matching listTicker row. Each Set button shows a dialog panel and
' stores the target key in the text box's Tag, which the matching Done handler reads back.
Imports System.Management
Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.Text

Partial Public Class frmmain
    Inherits Form

    ''' <summary>
    ''' Unlocks the editor controls before any validation, so the editor leaves edit mode even when
    ''' a check below exits early and leaves the row unchanged.
    ''' </summary>
    Private Sub btnModifyCondDone_Click(sender As Object, e As EventArgs) Handles btnModifyCondDone.Click
        btnCondMake.Enabled = True
        btnCondMake.Visible = True
        btnModifyCond.Enabled = True
        panCondEditor.BackColor = SystemColors.Window
        btnModifyCondDone.Enabled = False
        btnModifyCondDone.Visible = False
        listCoinCond.Enabled = True
        listCond.Enabled = True
        btnRemoveCond.Enabled = True
        Try
            Dim cmessage As String = Trim(txtMessage.Text)
            ' The pipe is the field separator of the row Tag built below and "=" is rejected too,
            ' so a message holding either would corrupt the stored record.
            If cmessage.Contains("<") Or cmessage.Contains(">") Or cmessage.Contains("""") Or cmessage.Contains("'") Or cmessage.Contains("=") Or cmessage.Contains("|") Then
                MsgBox(getLang("MsgNoSpecialCharsNote", "Contains special characters which are not allowed."), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Try
                ' Parsed only to validate; the value is parsed again where it is stored.
                Dim cnumcondvalue As Decimal = Decimal.Parse(txtCondValue.Text)
            Catch ex As Exception
                MsgBox(getLang("MsgInvalidNumber", "Please input valid numbers."), MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            ' Edits the first selected row; with no selection this throws, the outer Catch
            ' swallows it and only saveCondData runs.
            Dim curIndex As Integer = listCond.SelectedItems.Item(0).Index
            ' labCondCoin.Tag holds the exchange id and pair symbol joined by "|"; a key without a
            ' pipe makes cspl(1) throw, which is swallowed by the outer Catch.
            Dim curTargetKey As String = labCondCoin.Tag
            Dim cspl = Split(curTargetKey, "|")
            Dim cexcid As String = cspl(0)
            Dim cpairsymbol As String = cspl(1)


            ' Condition indexes 12 and 13 check the percentage change and 14 and 15 check the
            ' price change; a zero reported for the ticker asks the user to confirm. Any failure
            ' here is only logged and does not block the save.
            Try
                'check percentage condition of new coin tickers
                If cboCondPre.SelectedIndex >= 12 And cboCondPre.SelectedIndex <= 15 Then
                    For Each itemL As ListViewItem In listTicker.Items
                        If itemL.Tag = curTargetKey Then
                            ' Column 13's Tag is read as "priceChange|percentChange", going by
                            ' which part each message checks.
                            Dim changeParts = itemL.SubItems.Item(13).Tag.ToString.Split("|"c)
                            If changeParts IsNot Nothing AndAlso changeParts.Length = 2 Then
                                If cboCondPre.SelectedIndex >= 12 And cboCondPre.SelectedIndex <= 13 Then
                                    If Decimal.Parse(changeParts(1)) = 0 Then
                                        If MsgBox(getLang("MsgAlarmPercentMayNotAvailable", "The prcentile change may not be available in this exchange. Are you sure to proceed?"), MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                                            Exit Sub
                                        End If
                                    End If
                                ElseIf cboCondPre.SelectedIndex >= 14 And cboCondPre.SelectedIndex <= 15 Then
                                    If Decimal.Parse(changeParts(0)) = 0 Then
                                        If MsgBox(getLang("MsgAlarmPriceChangeMayNotAvailable", "The price change may not be available in this exchange. Are you sure to proceed?"), MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                            ' Only the first ticker whose Tag matches the key is checked.
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Debug.WriteLine("Change and percentage condition failed: " & ex.ToString)
            End Try
            ' Condition indexes 3 to 5 reset the shared cycleStack counter to 0.
            If cboCondPre.SelectedIndex >= 3 And cboCondPre.SelectedIndex <= 5 Then
                cycleStack = 0
            End If
            ' Column 2 shows the readable form "pre value → post", using the dropdown texts.
            listCond.Items.Item(curIndex).SubItems.Item(2).Text = cboCondPre.Text & " " & Decimal.Parse(txtCondValue.Text) & " → " & cboCondPost.Text
            listCond.Items.Item(curIndex).SubItems.Item(3).Text = cmessage
            ' For example, key "ex1|PAIR", pre index 2, value 100, post index 1 and message "hi"
            ' give "ex1|PAIR|2|100|1|hi|on". The record always ends in "on", so saving an edit
            ' switches the condition on.
            listCond.Items.Item(curIndex).Tag = curTargetKey & "|" & cboCondPre.SelectedIndex & "|" & Decimal.Parse(txtCondValue.Text) & "|" & cboCondPost.SelectedIndex & "|" & Trim(txtMessage.Text) & "|on"
            txtMessage.Text = ""
        Catch ex As Exception
        Finally
            ' Finally also runs after the early Exit Sub calls and after swallowed exceptions, so
            ' the list is saved as it stands on every path.
            saveCondData()
        End Try

    End Sub


    Private Sub btnOpenPreferenceFolder_Click(sender As Object, e As EventArgs) Handles btnOpenPreferenceFolder.Click
        ' If the folder cannot be opened, the error is ignored and nothing happens.
        On Error Resume Next
        Process.Start(dirPref)
    End Sub

    Private Sub btnOpenUserTemplateFolder_Click(sender As Object, e As EventArgs) Handles btnOpenUserTemplateFolder.Click
        On Error Resume Next
        Process.Start(Path.Combine(dirPref(), "usertemplate"))
    End Sub

    Private Sub btnOpenBackupFolder_Click(sender As Object, e As EventArgs) Handles btnOpenBackupFolder.Click
        On Error Resume Next
        Process.Start(Path.Combine(dirPref(), "backup"))
    End Sub

    ''' <summary>
    ''' Checking the box also runs a backup at once, which doDailyBackup skips when today's folder
    ''' already exists.
    ''' </summary>
    Private Sub chkBackupDaily_CheckedChanged(sender As Object, e As EventArgs) Handles chkBackupDaily.CheckedChanged
        If chkBackupDaily.Checked Then
            setPref("backupdaily", "yes")
            doDailyBackup()
        Else
            setPref("backupdaily", "no")
        End If
    End Sub

    Private Sub cboScaling_Click(sender As Object, e As EventArgs) Handles cboScaling.Click
        labRestartForScaling.Visible = True
    End Sub

    Private Sub btnBackupNow_Click(sender As Object, e As EventArgs) Handles btnBackupNow.Click
        doDailyBackup(True)
        ' The counter is stored as text. Val reads it and Str writes it back with a leading space,
        ' e.g. "0" becomes " 1".
        setPref("log_count_backupnowbutton", Str(Val(getPref("log_count_backupnowbutton", "0")) + 1))
    End Sub

    ''' <summary>
    ''' Opens the page in the in-app browser form; goURL is called after Show, and any error is
    ''' ignored.
    ''' </summary>
    Private Sub linkLanguageContribute_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLanguageContribute.LinkClicked
        On Error Resume Next
        Dim f As New frmbrowser
        f.Show()
        f.goURL("https://tickerbar.example/inapp_translation.php")
    End Sub

    Private Sub linkShareTemplate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkShareTemplate.LinkClicked
        On Error Resume Next
        Dim f As New frmbrowser
        f.Show()
        f.goURL("https://tickerbar.example/inapp_sharetemplate.php")
    End Sub

    ''' <summary>
    ''' Returns True only when aliases are enabled through useAlias and the key is in nameAlias.
    ''' While aliases are disabled it returns False even for keys that have one.
    ''' </summary>
    Private Function hasAlias(valKey As String) As Boolean
        If useAlias Then
            If nameAlias.ContainsKey(valKey) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Every message goes to debug output; it is appended to a per-day file only when chkSaveLog is
    ''' checked and noFile is False. Write failures go to debug output only.
    ''' </summary>
    Public Sub printLog(s As String, Optional noFile As Boolean = False)
        Debug.WriteLine(s)
        If chkSaveLog.Checked AndAlso Not noFile Then
            Try
                If Not Directory.Exists(Path.Combine(dirPref(), "log")) Then Directory.CreateDirectory(Path.Combine(dirPref(), "log"))
                ' In a .NET format pattern "/" stands for the culture's date separator, so
                ' replacing it forces literal hyphens in the file name. Patterns using another
                ' separator keep it.
                Dim curdate = Trim(Date.Now.ToString(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.Replace("/", "-")))
                Using str As New StreamWriter(Path.Combine(dirPref(), "log\" & curdate & ".log"), True)
                    ' Each entry is stamped with the local time and UTC offset, then a tab and a
                    ' colon.
                    str.WriteLine(Date.Now.ToString("yyyy-MM-dd HH:mm:ss K") & vbTab & ":" & s)
                    str.Close()
                End Using
            Catch ex As Exception
                Debug.WriteLine("Log file out error: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the top-level *.ini, *.list and custom_*.bti files of dirPref into a folder under
    ''' backup. Automatic backups use a date-only folder name and skip when it exists, so they run
    ''' at most once per day. Manual backups get a prefixed date-and-time name, always copy, and
    ''' open the folder afterwards. A failed copy is logged and the rest continue.
    ''' </summary>
    Private Sub doDailyBackup(Optional manualBackup As Boolean = False)
        setStatusCode("StatStartBackup", "Starting data backup...")
        Dim curdate As String
        If manualBackup Then
            ' Colons and slashes are replaced in both patterns because neither can appear in a
            ' folder name.
            curdate = "manual-backup-" & Trim(Date.Now.ToString(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.Replace("/", "-").Replace(":", "-")) & " " & Date.Now.ToString(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern.Replace(":", "-").Replace("/", "-")))
        Else
            curdate = Trim(Date.Now.ToString(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.Replace("/", "-")))
        End If

        Try
            ' OrElse lets a manual backup proceed even if the folder exists; CreateDirectory does
            ' nothing for an existing folder, and File.Copy overwrites.
            If manualBackup OrElse Not Directory.Exists(Path.Combine(dirPref(), "backup\" & curdate)) Then
                Directory.CreateDirectory(Path.Combine(dirPref(), "backup\" & curdate))
                ' GetFiles searches only the top directory here, so the backup and log subfolders
                ' are not copied into the backup.
                Dim files As String() = Directory.GetFiles(dirPref(), "*.ini")
                For Each sFile As String In files
                    Try
                        File.Copy(sFile, Path.Combine(dirPref(), "backup\" & curdate & "\" & Path.GetFileName(sFile)), True)
                    Catch ex As Exception
                        Debug.WriteLine("File copy failed: " & sFile & " : " & ex.Message)
                        printLog("[Exception] fail to copy file=" & sFile & ", msg=" & ex.ToString)
                    End Try
                Next
                Dim filesF As String() = Directory.GetFiles(dirPref(), "*.list")
                For Each sFile As String In filesF
                    Try
                        File.Copy(sFile, Path.Combine(dirPref(), "backup\" & curdate & "\" & Path.GetFileName(sFile)), True)
                    Catch ex As Exception
                        Debug.WriteLine("File copy failed: " & sFile & " : " & ex.Message)
                        printLog("[Exception] fail to copy file=" & sFile & ", msg=" & ex.ToString)
                    End Try
                Next
                ' Only .bti files whose names begin with custom_ are backed up.
                Dim filesG As String() = Directory.GetFiles(dirPref(), "custom_*.bti")
                For Each sFile As String In filesG
                    Try
                        File.Copy(sFile, Path.Combine(dirPref(), "backup\" & curdate & "\" & Path.GetFileName(sFile)), True)
                    Catch ex As Exception
                        Debug.WriteLine("File copy failed: " & sFile & " : " & ex.Message)
                        printLog("[Exception] fail to copy file=" & sFile & ", msg=" & ex.ToString)
                    End Try
                Next

            Else
                Debug.WriteLine("Already exist backup")
            End If
        Catch ex As Exception
            printLog("[Exception] unknown error on backup, msg=" & ex.ToString)
        Finally
            ' The folder is opened even if the backup failed, and an error while opening it is
            ' ignored.
            If manualBackup Then
                Try
                    Process.Start(Path.Combine(dirPref(), "backup\", curdate))
                Catch ex As Exception
                End Try
            End If
        End Try
        ' This status is set even when the outer Catch logged a failure.
        setStatusCode("StatBackupDone", "Backup data done.")
    End Sub

    ''' <summary>
    ''' Acts as a toggle. A non-empty SubItems(2).Tag means editAlias has stored the coin's own name
    ''' there, so the alias is offered for removal. Otherwise the dialog opens prefilled, with the
    ''' ticker key kept in txtNewAlias.Tag for btnSetAliasDone.
    ''' </summary>
    Private Sub btnSetAlias_Click(sender As Object, e As EventArgs) Handles btnSetAlias.Click
        If listTicker.SelectedItems.Count = 1 Then
            Dim targetCoinName As String = listTicker.SelectedItems(0).Text
            If listTicker.SelectedItems(0).SubItems(2).Tag <> "" Then
                ' The localized text carries a %s placeholder that Replace fills; the fallback
                ' text already contains the name.
                If MsgBox(Replace(getLang("MsgRemoveAlias", "Do you want to remove the alias of " & targetCoinName & "?"), "%s", targetCoinName), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    editAlias("", listTicker.SelectedItems(0).Tag, True)
                End If
            Else
                panDialogSetAlias.Visible = True
                ' Places the dialog above the vertical center: a form 800 high with a panel 100
                ' high gives Top = 400 − 200 = 200. frmmain_Resize repeats this formula.
                panDialogSetAlias.Top = Me.Height / 2 - panDialogSetAlias.Height * 2
                panDialogSetAlias.Left = Me.Width / 2 - panDialogSetAlias.Width / 2
                labDlgSelectedName.Text = listTicker.SelectedItems(0).Text & " (" & listTicker.SelectedItems(0).SubItems(1).Text & ")"
                txtNewAlias.Text = listTicker.SelectedItems(0).Text
                txtNewAlias.Tag = listTicker.SelectedItems(0).Tag
                txtNewAlias.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' API keys are per exchange: the exchange id is the first pipe field of the ticker's Tag, and
    ''' it is stored in txtNewAPIKey.Tag for the Done handler. An empty id opens nothing.
    ''' </summary>
    Private Sub btnSetAPIKey_Click(sender As Object, e As EventArgs) Handles btnSetAPIKey.Click
        If listTicker.SelectedItems.Count = 1 Then
            Dim keyTargetKey As String = listTicker.SelectedItems(0).Tag.ToString
            Dim keyParts = Split(keyTargetKey, "|")
            Dim targetExchangeKey As String = keyParts(0)
            If targetExchangeKey <> "" Then
                panDialogSetAPIKey.Visible = True
                panDialogSetAPIKey.Top = Me.Height / 2 - panDialogSetAPIKey.Height * 2
                panDialogSetAPIKey.Left = Me.Width / 2 - panDialogSetAPIKey.Width / 2
                labDlgSelectedExchangeName.Text = getExcNameByExcID(targetExchangeKey)
                txtNewAPIKey.Text = If(apiKeys.ContainsKey(targetExchangeKey), apiKeys.Item(targetExchangeKey), "")
                txtNewAPIKey.Tag = targetExchangeKey
                txtNewAPIKey.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Non-empty text adds or overwrites the key, and empty text removes it. Keys are saved and the
    ''' dialog closes in every case, since On Error Resume Next continues past any failing step.
    ''' </summary>
    Private Sub btnSetAPIKeyDone_Click(sender As Object, e As EventArgs) Handles btnSetAPIKeyDone.Click
        On Error Resume Next
        If txtNewAPIKey.Tag <> "" AndAlso txtNewAPIKey.Text <> "" Then
            If apiKeys.ContainsKey(txtNewAPIKey.Tag.ToString) Then
                apiKeys.Item(txtNewAPIKey.Tag.ToString) = txtNewAPIKey.Text
            Else
                apiKeys.Add(txtNewAPIKey.Tag.ToString, txtNewAPIKey.Text)
            End If
        Else
            If txtNewAPIKey.Text = "" Then
                If apiKeys.ContainsKey(txtNewAPIKey.Tag.ToString) Then
                    apiKeys.Remove(txtNewAPIKey.Tag.ToString)
                End If
            End If
        End If
        saveAPIKeys()
        panDialogSetAPIKey.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds alias.ini line by line: the line for targetKey is replaced, or dropped when
    ''' removing. If no line matched and nothing is being removed, a new line is appended. Pipes and
    ''' "=" are stripped from the alias so each line stays a parseable key=alias pair.
    ''' </summary>
    Private Sub editAlias(aliasName As String, targetKey As String, Optional removeAlias As Boolean = False)
        ' Creates an empty file first so the read below always has a file.
        If Not IO.File.Exists(Path.Combine(dirPref(), "alias.ini")) Then
            IO.File.WriteAllText(Path.Combine(dirPref(), "alias.ini"), "", Encoding.UTF8)
        End If
        Try
            Dim str As String = IO.File.ReadAllText(Path.Combine(dirPref(), "alias.ini"), Encoding.UTF8)
            ' Lines are split on CRLF, matching the separator this method writes.
            Dim lines() As String = Split(str, vbCrLf)
            Dim aliasString As String = ""
            Dim isModified As Boolean = False 'is add or modify
            aliasName = Trim(aliasName)
            aliasName = aliasName.Replace("|", "")
            aliasName = aliasName.Replace("=", "")
            For Each line As String In lines
                Dim curLine As String = line
                Dim parts() As String = Split(curLine, "=")
                ' Lines without "=", including blank ones, are not copied, so they vanish from the
                ' rewritten file.
                If parts.Count >= 2 Then
                    If removeAlias AndAlso Trim(parts(0)) = targetKey Then
                        GoTo skipLine
                    Else
                        If Trim(parts(0)) = targetKey Then
                            aliasString &= targetKey & "=" & aliasName & vbCrLf
                            isModified = True
                        Else
                            aliasString &= curLine & vbCrLf
                        End If
                    End If
skipLine:
                End If
            Next
            ' For example, a file with "a|X=Foo" plus target "b|Y" and alias "Bar" becomes
            ' "a|X=Foo" and "b|Y=Bar" on two lines.
            If Not isModified AndAlso Not removeAlias Then aliasString &= targetKey & "=" & aliasName & vbCrLf

            'write file
            IO.File.WriteAllText(Path.Combine(dirPref(), "alias.ini"), Trim(aliasString), Encoding.UTF8)

            'check tickers
            panDialogSetAlias.Visible = False
            ' Reloads aliases from the file just written before the matching row is updated.
            loadAlias()

            For Each item As ListViewItem In listTicker.Items
                If Not removeAlias AndAlso item.Tag = targetKey Then
                    ' Stores the coin's own name in SubItems(2).Tag, which btnSetAlias reads to
                    ' choose between adding and removing; removal empties it.
                    item.SubItems.Item(2).Tag = getCoinNameByKey(targetKey)
                    item.Text = aliasName
                    ' Reselects the edited row so the selection stays on it after its text
                    ' changes.
                    listTicker.SelectedIndices.Clear()
                    listTicker.SelectedIndices.Add(item.Index)
                    Exit For
                ElseIf removeAlias AndAlso item.Tag = targetKey Then
                    item.SubItems.Item(2).Tag = ""
                    item.Text = getCoinNameByKey(targetKey)
                    listTicker.SelectedIndices.Clear()
                    listTicker.SelectedIndices.Add(item.Index)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any failure is logged, and the row is left unchanged.
            printLog("[Exception] fail to modify alias=" & aliasName & " for key=" & targetKey & ", msg=" & ex.ToString)
        End Try

    End Sub

    Private Sub btnCancelSetAlias_Click(sender As Object, e As EventArgs) Handles btnCancelSetAlias.Click
        panDialogSetAlias.Visible = False
    End Sub

    ''' <summary>
    ''' An empty alias is never saved. In that branch the dialog closes only when the text equals
    ''' the coin's own name; otherwise it stays open.
    ''' </summary>
    Private Sub btnSetAliasDone_Click(sender As Object, e As EventArgs) Handles btnSetAliasDone.Click
        On Error Resume Next
        If txtNewAlias.Tag <> "" AndAlso txtNewAlias.Text <> "" Then
            editAlias(txtNewAlias.Text, txtNewAlias.Tag)
        Else
            If txtNewAlias.Text = getCoinNameByKey(txtNewAlias.Tag) Then
                panDialogSetAlias.Visible = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws a raised 3D border so the panel looks like a dialog.
    ''' </summary>
    Private Sub panDialogSetAlias_Paint(sender As Object, e As PaintEventArgs) Handles panDialogSetAlias.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.Raised)
    End Sub

    Private Sub panDialogSetAPIKey_Paint(sender As Object, e As PaintEventArgs) Handles panDialogSetAPIKey.Paint
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, Border3DStyle.Raised)
    End Sub

    ''' <summary>
    ''' Opens the documentation page in the default browser; errors are ignored.
    ''' </summary>
    Private Sub btnSupplement_Click(sender As Object, e As EventArgs) Handles btnSupplement.Click
        On Error Resume Next
        Process.Start("https://tickerbar.example/documentation#Supplement")
    End Sub

    Private Sub btnCustomExchanges_Click(sender As Object, e As EventArgs) Handles btnCustomExchanges.Click
        On Error Resume Next
        Process.Start("https://tickerbar.example/documentation#CustomExchanges")
    End Sub

    Private Sub btnCustomIcons_Click(sender As Object, e As EventArgs) Handles btnCustomIcons.Click
        On Error Resume Next
        Process.Start("https://tickerbar.example/documentation#CustomIcons")
    End Sub

    Private Sub btnIgnoreExchange_Click(sender As Object, e As EventArgs) Handles btnIgnoreExchange.Click
        On Error Resume Next
        Process.Start("https://tickerbar.example/documentation#IgnoreExchanges")
    End Sub

    Private Sub btnChangeAlarmSound_Click(sender As Object, e As EventArgs) Handles btnChangeAlarmSounds.Click
        On Error Resume Next
        Process.Start("https://tickerbar.example/documentation#ChangeAlarmSounds")
    End Sub

    ''' <summary>
    ''' This trims trailing zeros only after charDecimal. For example, "12.500" becomes "12.5" and
    ''' "12.000" becomes "12", while "1200" is unchanged. Text without charDecimal, and exponent
    ''' forms such as "1.5E-10", are returned as is.
    ''' </summary>
    Private Function GetTruncated(fromValue As String) As String
        Dim converted As String = fromValue
        Try
            If converted.Contains(charDecimal) AndAlso Not converted.ToUpper.Contains("E") Then
                converted = converted.TrimEnd("0"c)
                ' The decimal mark is trimmed only once every trailing zero is gone, so "12.000"
                ' becomes "12", not "12.".
                If converted.EndsWith(charDecimal) Then converted = converted.TrimEnd(CChar(charDecimal))
            End If
            Return converted
        Catch ex As Exception
            Return fromValue
        End Try
    End Function

    Private Function GetTruncated(fromValue As Decimal) As String
        ' Decimal.ToString keeps the value's scale, so 12.500D gives "12.500", which is trimmed to
        ' "12.5".
        Return GetTruncated(fromValue.ToString)
    End Function

    Private Function GetTruncated(fromValue As Double) As String
        ' Double.ToString can give exponent text for very small or large values, which the string
        ' overload returns unchanged.
        Return GetTruncated(fromValue.ToString)
    End Function

    ''' <summary>
    ''' The warning shows only once isFullLoaded is set, so restoring the setting while loading
    ''' shows no message box.
    ''' </summary>
    Private Sub chkExpandBar_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpandBar.CheckedChanged
        If chkExpandBar.Checked Then
            setPref("expandbar", "yes")
            global_ini_expandbar = True
            If isFullLoaded Then
                MsgBox(getLang("MsgBarExpandWarning", "This feature is in the experimental stage. To expand the ticker bar to other screens properly, set the bar widget to the left screen, and all the screens should have the same scale values and the same screen heights in pixel."), MsgBoxStyle.Information)
            End If
        Else
            setPref("expandbar", "no")
            global_ini_expandbar = False
        End If
        ' Checks OpenForms first, because touching the frmticker default instance would otherwise
        ' create that form.
        If Application.OpenForms.OfType(Of frmticker).Any Then
            frmticker.RefreshDocking()
        End If
    End Sub

    Private Sub chkShowSummary_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSummary.CheckedChanged
        If chkShowSummary.Checked Then
            setPref("showsummary", "yes")
        Else
            setPref("showsummary", "no")
        End If
    End Sub

    ''' <summary>
    ''' The ad view reloads only while the ad panel is visible and this window is active, visible
    ''' and not minimized. The alive request runs on every tick; it is not awaited and its result is
    ''' ignored.
    ''' </summary>
    Private Sub tmrAD_Tick(sender As Object, e As EventArgs) Handles tmrAD.Tick
        On Error Resume Next
        ' On Error Resume Next keeps a failed navigation from stopping the alive request below.
        If panAd.Visible AndAlso (Form.ActiveForm Is Me) AndAlso Me.Visible AndAlso Me.WindowState <> FormWindowState.Minimized Then
            Debug.WriteLine("AD refresh")
            wbad.CoreWebView2.Navigate("https://tickerbar.example/inapp_ad.php?bver=" & 41 & "&ispro=" & isPRO())
        End If
        Dim hc As New Net.Http.HttpClient(defaultHandler) With {.Timeout = TimeSpan.FromSeconds(30)}
        hc.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", defaultUserAgent)
        hc.GetStringAsync("https://tickerbar.example/api/_alive.php?bver=" & 41 & "&ispro=" & isPRO())
    End Sub

    Private Sub btnCoinGeckoLink_Click(sender As Object, e As EventArgs) Handles btnCoinGeckoLink.Click
        On Error Resume Next
        Process.Start("https://coingecko.com/")
    End Sub

    ''' <summary>
    ''' Opens the exchange site in the default browser; errors are ignored.
    ''' </summary>
    Private Sub btnGoBinance_Click(sender As Object, e As EventArgs) Handles btnGoBinance.Click
        On Error Resume Next
        Process.Start("https://www.binance.com/?ref=REFERRAL_ID")
    End Sub

    Private Sub btnGoBinanceF_Click(sender As Object, e As EventArgs) Handles btnGoBinanceF.Click
        On Error Resume Next
        Process.Start("https://www.binance.com/en/futures/ref/REFERRAL_ID")
    End Sub

    ''' <summary>
    ''' The pair text in btnTrade.Tag is URL-encoded and appended to params_tradeurl_prefix. The
    ''' usage counter still increments if the launch fails, because errors are skipped.
    ''' </summary>
    Private Sub btnTrade_Click(sender As Object, e As EventArgs) Handles btnTrade.Click
        On Error Resume Next
        Process.Start(params_tradeurl_prefix & WebUtility.UrlEncode(btnTrade.Tag.ToString))
        setPref("log_count_tradebutton", Str(Val(getPref("log_count_tradebutton", "0")) + 1))
    End Sub

    Private Sub listCond_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' ResizeEnd fires once a user resize ends, so the size is stored once per drag instead of on
    ''' every step.
    ''' </summary>
    Private Sub frmmain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        On Error Resume Next
        setPref("window_width", Me.Width)
        setPref("window_height", Me.Height)
    End Sub

    Private Sub frmmain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Size changes while inInitializing is set do not overwrite the stored maximized
        ' preference.
        If inInitializing Then Exit Sub
        If Me.WindowState = FormWindowState.Maximized Then
            setPref("window_maximized", "yes")
        Else
            setPref("window_maximized", "no")
        End If
    End Sub

    ''' <summary>
    ''' Recenters the alias dialog, but not the API key dialog, and centers each settings box within
    ''' tabControl: a width of 600 and a box of 400 give Left = 100.
    ''' </summary>
    Private Sub frmmain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        If panDialogSetAlias.Visible Then
            panDialogSetAlias.Top = Me.Height / 2 - panDialogSetAlias.Height * 2
            panDialogSetAlias.Left = Me.Width / 2 - panDialogSetAlias.Width / 2
        End If
        boxApplication.Left = tabControl.Width / 2 - boxApplication.Width / 2
        boxData.Left = tabControl.Width / 2 - boxData.Width / 2
        boxAdvanced.Left = tabControl.Width / 2 - boxAdvanced.Width / 2
        boxDisplay.Left = tabControl.Width / 2 - boxDisplay.Width / 2
        boxTemplate.Left = tabControl.Width / 2 - boxTemplate.Width / 2
    End Sub

    ''' <summary>
    ''' Builds a string of iLength characters, each picked at random from the character table; an
    ''' iLength of 0 or less returns an empty string.
    ''' </summary>
    Public Function GenerateRandomString(ByRef iLength As Integer) As String
        Dim _rdm As New Random
        Dim _allowableChars() As Char = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLOMNOPQRSTUVWXYZ0123456789".ToCharArray
        Dim tmp = ""
        For i As Integer = 0 To iLength - 1
            tmp += _allowableChars(_rdm.Next(0, _allowableChars.Length))
        Next
        Return tmp
    End Function

End Class
