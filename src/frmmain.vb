' Holds the state of the main window, which is one part of the partial frmmain form. That state is
' the designer-created controls, a few runtime flags, fonts, an image, a thread reference and
' native Windows imports. The controls are declared WithEvents, so methods of the class can attach
' handlers to them through Handles clauses. The two WinForms timers produce periodic Tick events,
' and the three WebView2 hosts show web content. The native imports cover setting a DWM window
' attribute for the title bar, reading a window's DWM frame, window and client rectangles, and
' enumerating monitors.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    ' Determine when to update coin data and send statistic

    ' Display cycle

    ' Temp variable 
    Private temporaryJObject As Dictionary(Of String, JToken) ' Exchange: data index

    ''' <summary>
    ''' Public, so other classes can read or set it. Like the other Boolean fields, it starts as
    ''' False.
    ''' </summary>
    Public inGeneration As Boolean
    Private inUsingTickerList As Boolean
    Private picAlsaLor As Image
    ''' <summary>
    ''' Only a reference is held here. Assigning a new Thread to the field does not stop one already
    ''' running.
    ''' </summary>
    Private modThread As Thread

    ' TimerAD

    ' Currency and Language

    ' Menu Strip

    ' FONT
    Private fontMonospace As Font
    Private fontDefault As Font

#Region "ListView Columns Sorting"

#End Region

#Region "Theme"

#Region "Dark"

    ' Dark theme

    ' for dark window title bar
    <DllImport("DwmApi")> ' system dll
    Private Shared Function DwmSetWindowAttribute(hwnd As IntPtr, attr As Integer, attrValue As Integer(), attrSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Attribute id for DwmGetWindowAttribute. It yields the window's visible frame in screen
    ''' coordinates, which excludes the invisible resize borders that GetWindowRect includes on
    ''' recent Windows versions. Pass the size of RECT (16 bytes) as cbAttribute.
    ''' </summary>
    Private Const DWMWA_EXTENDED_FRAME_BOUNDS As Integer = 9

#End Region

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WinForms timer raises Tick on the UI thread through the message loop, so its handlers can
    ''' touch controls without Invoke. Ticks are delayed while that thread is busy.
    ''' </summary>
    Friend WithEvents tmrTick As System.Windows.Forms.Timer

    ''' <summary>
    ''' Every control below is WithEvents. Reassigning one of these fields moves any Handles-bound
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents panBottom As Panel
    Friend WithEvents tabControl As TabControl
    Friend WithEvents chkAutoLaunch As CheckBox
    Friend WithEvents btnClose As Button
    Friend WithEvents chkComma As CheckBox
    Friend WithEvents labReloadInterval As Label
    Friend WithEvents cboInterval As ComboBox
    ''' <summary>
    ''' The notification-area icon for the app. Its right-click menu is the ContextMenuStrip mnuTray
    ''' declared below.
    ''' </summary>
    Friend WithEvents trayMenu As NotifyIcon
    Friend WithEvents chkSatoshi As CheckBox
    Friend WithEvents tabPreference As TabPage
    Friend WithEvents tabAbout As TabPage
    Friend WithEvents tabConditional As TabPage
    Friend WithEvents btnRemoveCond As Button
    Friend WithEvents listCond As ListView
    Friend WithEvents colCondExchange As ColumnHeader
    Friend WithEvents colCondName As ColumnHeader
    Friend WithEvents colCondCondition As ColumnHeader
    Friend WithEvents btnCondMake As Button
    Friend WithEvents chkConditional As CheckBox
    Friend WithEvents cboCondPost As ComboBox
    Friend WithEvents txtCondValue As TextBox
    Friend WithEvents labCondStep2 As Label
    Friend WithEvents labCondStep1 As Label
    Friend WithEvents cboCondPre As ComboBox
    Friend WithEvents labCondCoin As Label
    Friend WithEvents labCondStepPS As Label
    Friend WithEvents chkMuteBeep As CheckBox
    Friend WithEvents labTemplateInfo As TextBox
    Friend WithEvents btnMoreTemplates As Button
    Friend WithEvents listCoinCond As ListView
    Friend WithEvents colCondLeftExchange As ColumnHeader
    Friend WithEvents colCondLeftName As ColumnHeader
    Friend WithEvents colCondLeftDesc As ColumnHeader
    Friend WithEvents btnCheckUpdate As Button
    Friend WithEvents boxDisplay As GroupBox
    Friend WithEvents boxApplication As GroupBox
    Friend WithEvents panCondEditor As Panel
    Friend WithEvents mnuTray As ContextMenuStrip
    Friend WithEvents PreferenceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtShortInfo As TextBox
    Friend WithEvents btnRequestForMore2 As Button
    Friend WithEvents btnPro1 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents labAboutTitle As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents labOfficialWebsite As Label
    Friend WithEvents labVer As Label
    Friend WithEvents labAboutDesc As Label
    Friend WithEvents labLanguage As Label
    Friend WithEvents cboLang As ComboBox
    Friend WithEvents labLanguageComment As Label
    Friend WithEvents btnReloadNow As Button
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents labOfficialEmail As Label
    Friend WithEvents btnReportBug As Button
    Friend WithEvents linkLanguageContribute As LinkLabel
    Friend WithEvents linkShareTemplate As LinkLabel
    Friend WithEvents boxAdvanced As GroupBox
    Friend WithEvents btnSupplement As Button
    Friend WithEvents btnSetAlias As Button
    Friend WithEvents panDialogSetAlias As Panel
    Friend WithEvents labDlgSelectedName As Label
    Friend WithEvents btnCancelSetAlias As Button
    Friend WithEvents txtNewAlias As TextBox
    Friend WithEvents btnSetAliasDone As Button
    Friend WithEvents labDlgSetAlias As Label
    Friend WithEvents btnCustomIcons As Button
    Friend WithEvents btnCustomExchanges As Button
    Friend WithEvents btnChangeAlarmSounds As Button
    Friend WithEvents btnIgnoreExchange As Button
    Friend WithEvents chkExpandBar As CheckBox
    Friend WithEvents chkShowSummary As CheckBox
    ''' <summary>
    ''' A second UI-thread timer, independent of tmrTick. Each timer has its own Interval and
    ''' Enabled state.
    ''' </summary>
    Friend WithEvents tmrAD As System.Windows.Forms.Timer
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCoinGeckoLink As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents btnGoBinance As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents btnGoBinanceF As Button
    Friend WithEvents btnTrade As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnMoreAdvancedSettings As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel7 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel11 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel10 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel9 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel8 As FlowLayoutPanel
    Friend WithEvents chkSaveLog As CheckBox
    Friend WithEvents chkLowData As CheckBox
    Friend WithEvents colTickerMyPrice As ColumnHeader
    Friend WithEvents colTickerMyProfit As ColumnHeader
    Friend WithEvents txtMyPrice As TextBox
    Friend WithEvents labMyPrice As Label
    Friend WithEvents colTickerNote As ColumnHeader
    Friend WithEvents panMyData As FlowLayoutPanel
    Friend WithEvents labMyNote As Label
    Friend WithEvents txtMyNote As TextBox
    Friend WithEvents splitAlarm As SplitContainer
    Friend WithEvents labDistance As ToolStripLabel
    Friend WithEvents panWB As Panel
    Friend WithEvents colTickerChange As ColumnHeader
    Friend WithEvents colTickerVolume As ColumnHeader
    Friend WithEvents FlowLayoutPanel12 As FlowLayoutPanel
    Friend WithEvents chkHideExcIcons As CheckBox
    Friend WithEvents chkUseMonospace As CheckBox
    Friend WithEvents btnSort As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents colTickerLocal As ColumnHeader
    ''' <summary>
    ''' A TrackBar reports an Integer Value clamped to its Minimum..Maximum range. Any font size
    ''' derived from it must be mapped from that range.
    ''' </summary>
    Friend WithEvents barFontSize As TrackBar
    Friend WithEvents FlowLayoutPanel13 As FlowLayoutPanel
    Friend WithEvents labZoomBar As Label
    Friend WithEvents cboZoomBar As ComboBox
    Friend WithEvents labZoomBox As Label
    Friend WithEvents cboZoomBox As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents chkSendStatistics As CheckBox
    Friend WithEvents btnCalcAverage As Button
    Friend WithEvents tabMarket As TabPage
    Friend WithEvents wbmTools As ToolStrip
    Friend WithEvents wbmBtnBack As ToolStripButton
    Friend WithEvents wbmBtnRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents wbmBtnFront As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents wbmBtnForward As ToolStripButton
    ''' <summary>
    ''' The CoreWebView2 property of a WebView2 control stays Nothing until EnsureCoreWebView2Async
    ''' completes, or until setting Source starts that initialization. Calls on CoreWebView2 before
    ''' then fail.
    ''' </summary>
    Friend WithEvents wbad As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents wba As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents wbm As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents labOfficialTelegram As Label
    Friend WithEvents LinkLabel5 As LinkLabel
    Friend WithEvents labOfficialDiscord As Label
    Friend WithEvents chkSetMonitorScale As CheckBox
    Friend WithEvents btnSetAPIKey As Button
    Friend WithEvents panDialogSetAPIKey As Panel
    Friend WithEvents labDlgSelectedExchangeName As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents txtNewAPIKey As TextBox
    Friend WithEvents btnSetAPIKeyDone As Button
    Friend WithEvents Label8 As Label

    ''' <summary>
    ''' Windows calls the delegate once for each monitor that intersects the clip region, and
    ''' passing IntPtr.Zero for both hdc and lprcClip covers every monitor. The call is synchronous,
    ''' so the delegate only has to stay referenced until it returns. SetLastError lets
    ''' Marshal.GetLastWin32Error report why a False result happened.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="EnumDisplayMonitors", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function my_EnumDisplayMonitors(hdc As IntPtr, lprcClip As IntPtr, lpfnEnum As MonitorEnumDelegate, dwData As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns an HRESULT where 0 means S_OK. The RECT is filled in place through ByRef, and
    ''' cbAttribute must equal the marshaled size of RECT, or the call fails instead of writing the
    ''' rectangle.
    ''' </summary>
    Public Declare Function DwmGetWindowAttribute Lib "dwmapi" (hwnd As IntPtr, dwAttribute As Integer, ByRef pvAttribute As RECT, cbAttribute As Integer) As Integer

    ''' <summary>
    ''' Fills the whole window rectangle, including the non-client area, in screen coordinates.
    ''' </summary>
    Public Declare Function GetWindowRect Lib "user32" (hWnd As IntPtr, ByRef lpRect As RECT) As Boolean

    ''' <summary>
    ''' Client coordinates always start at 0,0, so Right and Bottom are the width and height. For
    ''' example, a client area 784 pixels wide and 561 tall gives Left 0, Top 0, Right 784 and
    ''' Bottom 561.
    ''' </summary>
    Public Declare Function GetClientRect Lib "user32" (hWnd As IntPtr, ByRef lpRect As RECT) As Boolean

End Class
