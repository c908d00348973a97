Imports System.Runtime.InteropServices

''' <summary>
''' The bar widget: a borderless bar across the top of the chosen screen. generateTicker colours
''' it from the skin, sets TICKER_HEIGHT and hands it the generated page.
''' </summary>
Public Class frmticker

    Public TICKER_HEIGHT As Integer = 30
    ' Scale percent of the chosen screen against the system's, for the auto scaling.
    Private monitorScale As Integer = 100
    ' The last page asked for, shown once the web engine is ready.
    Private lastRequest As String = Nothing
    Private lastRequestIsHtml As Boolean = False

    <DllImport("user32.dll")>
    Private Shared Function MonitorFromPoint(pt As Point, dwFlags As Integer) As IntPtr
    End Function
    <DllImport("shcore.dll")>
    Private Shared Function GetDpiForMonitor(hmonitor As IntPtr, dpiType As Integer, ByRef dpiX As UInteger, ByRef dpiY As UInteger) As Integer
    End Function

    Private Sub frmticker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TopMost = YesNoConvert(getPref("barwidget_topmost", "yes"))
        RefreshDocking()
        startWebView()
    End Sub

    ''' <summary>
    ''' The web engine is started once; until it is ready the last request waits. Where it cannot
    ''' start, the failure is logged and the bar stays without a page.
    ''' </summary>
    Private Async Sub startWebView()
        Try
            Await webView.EnsureCoreWebView2Async(Nothing)
            showLastRequest()
        Catch ex As Exception
            frmmain.printLog("[Exception] bar widget web engine could not start, msg=" + ex.Message, False)
        End Try
    End Sub

    Private Sub showLastRequest()
        If webView.CoreWebView2 Is Nothing OrElse lastRequest Is Nothing Then Exit Sub
        If lastRequestIsHtml Then
            webView.CoreWebView2.NavigateToString(lastRequest)
        Else
            webView.CoreWebView2.Navigate(New Uri(lastRequest).AbsoluteUri)
        End If
    End Sub

    Public Sub RequestNavigateTo(path As String)
        lastRequest = path
        lastRequestIsHtml = False
        showLastRequest()
    End Sub

    Public Sub RequestNavigateToString(html As String)
        lastRequest = html
        lastRequestIsHtml = True
        showLastRequest()
    End Sub

    ''' <summary>
    ''' The handle shows the skin's networkcolor while rows are fetched and its cyclecolor when the
    ''' page is written.
    ''' </summary>
    Public Sub tickCycle(c As Color)
        panControl.BackColor = c
        panControl.Refresh()
    End Sub

    Public Sub TickerReloadForSizeChange()
        RefreshDocking()
        showLastRequest()
    End Sub

    ''' <summary>
    ''' Places the bar at the top of the screen whose index the "monitor" preference holds,
    ''' TICKER_HEIGHT high. With expandbar it reaches from that screen's left edge to the right
    ''' edge of all screens. The page is zoomed by the bar zoom and back by the monitor scale, so
    ''' it fits the bar's pixels.
    ''' </summary>
    Public Sub RefreshDocking()
        Dim scr As Screen = chosenScreen()
        Dim barWidth As Integer = scr.Bounds.Width
        If global_ini_expandbar Then barWidth = Screen.AllScreens.Max(Function(x) x.Bounds.Right) - scr.Bounds.Left
        Bounds = New Rectangle(scr.Bounds.Left, scr.Bounds.Top, barWidth, TICKER_HEIGHT)
        If global_ini_scaling = 0 Then getMonitorScaleDiscrepancy()
        webView.ZoomFactor = global_ini_zoomfactor_bar / If(global_ini_scaling = 0, monitorScale, global_ini_scaling)
    End Sub

    Private Function chosenScreen() As Screen
        Dim index As Integer = Val(getPref("monitor", "0"))
        If index >= 0 AndAlso index < Screen.AllScreens.Length Then Return Screen.AllScreens(index)
        Return Screen.PrimaryScreen
    End Function

    ''' <summary>
    ''' Works out the chosen screen's scale against the system's, in percent: 144 dpi on a 96 dpi
    ''' system gives 150. Where the system cannot tell it, 100 is used.
    ''' </summary>
    Public Sub getMonitorScaleDiscrepancy()
        Try
            Dim dpiX, dpiY As UInteger
            GetDpiForMonitor(MonitorFromPoint(chosenScreen().Bounds.Location, 2), 0, dpiX, dpiY)
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                monitorScale = CInt(dpiX * 100 / g.DpiX)
            End Using
        Catch ex As Exception
            monitorScale = 100
        End Try
        If monitorScale <= 0 Then monitorScale = 100
    End Sub

End Class
