' Holds the main form's shared state and the helpers that report status and apply downloaded data.
' The ticker, currency, cache and theme fields declared here are read and written by the form's
' other methods. The status helpers update a label and a progress bar, then pump the message loop
' so the changes show during long synchronous work. When an exchange-list download completes, its
' XML is validated, the current file is backed up, and the new content is written. If writing
' fails, the backup is restored; if it succeeds, settings are reloaded. loadAlias separately
' rebuilds the name alias map from an INI-style file.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Reflection.Emit
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    'Layer 2: Ticker Variables
    '=========================
    Private timeTick As Integer = 0
    Private lastRetrieved As String = "none"
    Private totalCycle As Integer = 0
    Private cycleStack As Integer = 0
    Private prevStack As New Dictionary(Of String, String)
    ''' <summary>
    ''' Fixed array of 111 slots (indices 0 through 110); each slot stays Nothing until a dictionary
    ''' is assigned to it.
    ''' </summary>
    Private historyStack(0 To 110) As Dictionary(Of String, String)
    Private treeViewLoaded As Boolean = False
    ''' <summary>
    ''' Two-level lookup: a string key, then an integer key, leads to a decimal price.
    ''' </summary>
    Private priceHistory As New Dictionary(Of String, Dictionary(Of Integer, Decimal))
    Private savedForex As String = ""
    Private savedForexTime As Integer = 0
    Private savedForexCurrency As String = ""
    Private savedCoinGeckoData As String = ""
    Dim firstTimeTreeView As Boolean = True
    Private picExcCache As New Dictionary(Of String, Image)
    Public tryToExit As Boolean = False
    Private ini_showbox As String = ""
    Private ini_showbar As String = ""
    Private ini_hidetag As Boolean = False

    'v2.2.0.x
    Private lastADLoad As Integer = 0

    'v2.3.1.0
    Private inInitializing As Boolean = True

    'v2.3.2.0
    Private listTickerInvalidated As Boolean = False
    Private listCondInvalidated As Boolean = False

    'v2.3.3.0
    Private wbReady As Boolean = False

    'v2.3.5.0
    Private thisCurrency As String = "USD"
    Private thisCurrencySymbol As String = "$"
    Private thisCurrencyName As String = "United States Dollar"
    Private latestCurrencyIndex As Integer = -1
    Private separatorName As String = "――――"
    Private separatorLong As String = "―――――――――――――――――"
    Private separatorKey As String = "separator|separator"

    Public isFullLoaded As Boolean = False
    Private timeToolTip As New ToolTip()
    Private menuStripForTicker As New ContextMenuStrip()
    ''' <summary>
    ''' Both separators are captured once when the form is constructed, so a culture change later in
    ''' the session is not reflected here.
    ''' </summary>
    Private ReadOnly charDecimal As String = Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator
    Private ReadOnly charThousand As String = Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator
    ''' <summary>
    ''' Captures the text just before each closing brace, e.g. "{a}+{b}" yields "a" and "b"; the "+"
    ''' is not matched because a "{" follows it rather than a "}".
    ''' </summary>
    Private regexEvalVars As New Regex("[^{\}]+(?=})")
    Private apiKeys As New Dictionary(Of String, String)
    Private listTickerColumnSorter As New ListTickerColumnSorter()
    Private accentColor As Color = SystemColors.ActiveBorder
    Private ReadOnly DarkBackColour As Color = Color.FromArgb(0, 0, 0)
    Private ReadOnly DarkForeColour As Color = Color.FromArgb(255, 255, 255)
    Private ReadOnly DarkBackColourLight As Color = Color.FromArgb(64, 64, 64)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shared, so it can be called before any form instance exists; it checks whether the current
    ''' Windows identity belongs to the built-in Administrators role.
    ''' </summary>
    Public Shared Function IsRunningAsAdmin() As Boolean
        Dim principal As New System.Security.Principal.WindowsPrincipal(System.Security.Principal.WindowsIdentity.GetCurrent())
        Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    End Function


    ''' <summary>
    ''' Looks up localized text for code, with txt as the fallback, and calls DoEvents so the label
    ''' repaints even while the UI thread is busy; any error is silently skipped.
    ''' </summary>
    Public Sub setStatusCode(code As String, txt As String)
        On Error Resume Next
        labStatus.Text = modLanguage.getLang(code, txt)
        Application.DoEvents()
    End Sub

    Public Sub setStatusText(txt As String)
        On Error Resume Next
        labStatus.Text = txt
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Maps a percentage onto pBar, whose Maximum is forced to 100; a value of 0 or below resets
    ''' and hides the bar instead.
    ''' </summary>
    Public Sub setStatusProgress(val As Double)
        On Error Resume Next
        If Form.ActiveForm Is Me Then
            If Me.Visible AndAlso WindowState <> FormWindowState.Minimized Then
                ' Calls from a worker thread are marshalled back onto the UI thread, which then
                ' re-enters this method and takes the direct branch.
                If Me.InvokeRequired Then
                    Dim dlg As New setStatusProgressCallBack(AddressOf setStatusProgress)
                    Me.Invoke(dlg, val) ' <<- This can only succeed if window is shown
                    Debug.WriteLine("ProgressBar Invoked")
                Else
                    If val <= 0 Then
                        pBar.Value = 0
                        pBar.Visible = False
                    Else
                        pBar.Visible = True
                        If pBar.Maximum <> 100 Then pBar.Maximum = 100
                        ' Int truncates the fraction, so 37.9 is shown as 37.
                        pBar.Value = Int(val)
                    End If
                End If
            End If
        Else
            ' When this form is not the active form, the bar is updated directly without the
            ' thread check.
            If val <= 0 Then
                pBar.Value = 0
                pBar.Visible = False
            Else
                pBar.Visible = True
                If pBar.Maximum <> 100 Then pBar.Maximum = 100
                pBar.Value = Int(val)
            End If
        End If
    End Sub

    Private Sub webClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        Try

            ' Forwards the WebClient percentage unchanged to the shared progress bar.
            setStatusProgress(e.ProgressPercentage)
        Catch ex As Exception
            Debug.WriteLine("ERR: webClient_DownloadProgressChanged " + Str(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Expects a reply of the form "ok_exchanges|&lt;xml&gt;". Any failure is logged and reported
    ''' with a distinct code: 100 for a bad reply tag, 101 for an unexpected exception, and 200 for
    ''' a failed write.
    ''' </summary>
    Private Sub webClient_DownloadStringCompleted(sender As Object, e As DownloadStringCompletedEventArgs)
        setStatusProgress(0)
        Try


            ' For example, "ok_exchanges|<list/>" gives rx(0) = "ok_exchanges" and rx(1) =
            ' "<list/>". The payload is trimmed and has its tabs removed before use.
            Dim rx() As String = Split(e.Result, "|")
            If rx(0) = "ok_exchanges" AndAlso rx.Count >= 2 Then
                Dim exchangeData As String = Trim(rx(1))
                exchangeData = Replace(exchangeData, vbTab, "")

                'create 'previous' file and copy
                Dim prevFile As Boolean = False

                Try

                    'save previous and backup-folder
                    Try

                        ' The XML is parsed only to check that it is well formed; the document is
                        ' then discarded.
                        Dim xmlTest As New XmlDocument()
                        xmlTest.LoadXml(exchangeData)
                        xmlTest = Nothing
                        GC.Collect()
                    Catch ex As Exception
                        printLog("[Exception] downloaded database may not valid, length=" + exchangeData.Length.ToString + ", msg=" + ex.ToString, False)

                        MsgBox(modLanguage.getLang("MsgExchangeListUpdateFileInvalid", "The downloaded database seems invalid or corrupted. You may try again later.") + vbCrLf + ex.Message, vbCritical)
                        ' Leaving here happens before any file is touched, so the existing
                        ' database stays in place.
                        Exit Sub

                    End Try
                    ' If no current database exists, Copy throws, the surrounding catch ignores
                    ' it, and prevFile stays False, so there is nothing to restore later.
                    File.Copy(Path.Combine(dirPref, "exchanges.bti"), Path.Combine(dirPref, "exchanges_previous.bti"), True)
                    If File.Exists(Path.Combine(dirPref, "exchanges_previous.bti")) Then prevFile = True

                    If Not Directory.Exists(Path.Combine(dirPref, "backup")) Then
                        Directory.CreateDirectory(Path.Combine(dirPref, "backup"))
                    End If
                    ' A second copy of the previous database is kept in the backup subfolder.
                    File.Copy(Path.Combine(dirPref, "exchanges_previous.bti"), Path.Combine(dirPref, "backup\exchanges_previous.bti"), True)

                Catch ex As Exception
                    'ignore the problem creating previous-file
                End Try


                Dim successful As Boolean = True
                Try
                    'save new database
                    Using sw As New StreamWriter(Path.Combine(dirPref, "exchanges.bti"), False, Encoding.UTF8)
                    ' Overwrites exchanges.bti (append is False) with the validated payload in
                    ' UTF-8.
                    sw.WriteLine(exchangeData)
                    End Using

                    linkNotice.Text = modLanguage.getLang("TextListDownloadDone", "Updated contents have been applied.")
                    linkNotice.Tag = "msg=" + modLanguage.getLang("TextListDownloadDoneMessage", "The latest list of exchange and cryptocurrecny has been downloaded and applied.")
                    successful = True
                Catch ex As Exception
                    successful = False
                    printLog("[Exception] fail to update exchange database, msg=" + ex.ToString, False)
                    MsgBox(modLanguage.getLang("MsgExchangeListUpdateFailed", "Downloading new exchange list has been failed. (200)" + vbCrLf + "Try again later"), vbCritical, modLanguage.getLang("TextError", "Error"))
                    ' Restores the previous database only when the backup copy was confirmed to
                    ' exist; a failure during the restore is ignored, but the restore is still
                    ' logged.
                    If prevFile Then
                        Try
                            File.Copy(Path.Combine(dirPref, "exchanges_previous.bti"), Path.Combine(dirPref, "exchanges.bti"), True)
                        Catch ex2 As Exception

                        End Try
                        printLog("[Error] database update failed: restored to previous database", False)
                    End If
                End Try


                ' Settings are reloaded only after a successful write, so the new exchange list
                ' takes effect.
                If successful Then LoadSettingsAsync(True)

            Else
                ' Also reached when the tag is correct but no payload follows the pipe.
                printLog("[Error] invalid response code for exchange database update, code=" & rx(0), False)
                MsgBox(modLanguage.getLang("MsgExchangeListUpdateFailed", "Downloading new exchange list has been failed. (100)" & vbCrLf & "Try again later"), vbCritical, modLanguage.getLang("TextError", "Error"))

            End If
        Catch ex As Exception
            ' Reading e.Result throws if the download failed or was cancelled, which lands here.
            printLog("[Error] exception on download complete: " + ex.ToString, False)
            MsgBox(modLanguage.getLang("MsgExchangeListUpdateFailed", "Downloading new exchange list has been failed. (101)" & vbCrLf & "Try again later"), vbCritical, modLanguage.getLang("TextError", "Error"))

        End Try
    End Sub


    ''' <summary>
    ''' Clears nameAlias and refills it from alias.ini, one key=value pair per CRLF-separated line.
    ''' For example, "BTC = Bitcoin" maps "BTC" to "Bitcoin".
    ''' </summary>
    Private Sub loadAlias()
        Try
            nameAlias.Clear()
            Dim fn As String = Path.Combine(dirPref(), "alias.ini")
            If File.Exists(fn) Then


                Dim all As String = File.ReadAllText(fn, Encoding.UTF8)
                Dim arr() As String
                Dim lines() As String = Split(all, vbCrLf)
                For Each aline In lines

                    ' Section headers, lines starting with # or ;, and blank lines are skipped.
                    If aline.StartsWith("[") OrElse aline.StartsWith("#") OrElse aline = "" OrElse aline.StartsWith(";") Then Continue For

                    arr = Split(aline, "=")
                    If arr.Length < 2 Then Continue For
                    ' A repeated key makes Add throw; the outer catch logs it and stops loading,
                    ' and entries added before that line are kept.
                    nameAlias.Add(Trim(arr(0)), Trim(arr(1)))

                Next


            End If
            ' Alias lookup is switched on only once at least one entry has loaded.
            If nameAlias.Count > 0 Then useAlias = True
        Catch ex As Exception
            printLog("[Exception] failed to lad alias file, msg=" + ex.ToString, False)
        End Try
    End Sub

End Class
