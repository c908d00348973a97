''' <summary>
''' The box widget: a borderless box the user moves by panControl and sizes by panResize. Its
''' place and size are kept in the preferences. generateTicker colours it from the box skin and
''' hands it the generated page.
''' </summary>
Public Class frmwidget

    ' The last page asked for, shown once the web engine is ready.
    Private lastRequest As String = Nothing
    Private lastRequestIsHtml As Boolean = False
    ' Cursor position and the box's place and size when a drag began.
    Private dragCursor As Point
    Private dragBounds As Rectangle

    ''' <summary>
    ''' The skin's shadow=yes (global_ini_shadow) gives the box a drop shadow; it is read when the
    ''' window is created.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If global_ini_shadow = "yes" Then cp.ClassStyle = cp.ClassStyle Or &H20000 ' CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Sub frmwidget_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TopMost = YesNoConvert(getPref("boxwidget_topmost", "yes"))
        ' The first time, the box stands at the top right of the main screen.
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Bounds = New Rectangle(Val(getPref("boxwidget_left", area.Right - 260)), Val(getPref("boxwidget_top", area.Top + 60)),
                               Val(getPref("boxwidget_width", 240)), Val(getPref("boxwidget_height", 320)))
        startWebView()
    End Sub

    ''' <summary>
    ''' The web engine is started once; until it is ready the last request waits. Where it cannot
    ''' start, the failure is logged and the box stays without a page.
    ''' </summary>
    Private Async Sub startWebView()
        Try
            Await webView.EnsureCoreWebView2Async(Nothing)
            showLastRequest()
        Catch ex As Exception
            frmmain.printLog("[Exception] box widget web engine could not start, msg=" + ex.Message, False)
        End Try
    End Sub

    Private Sub showLastRequest()
        ' The box page is zoomed as cboZoomBox says (preference zoomfactor_box, percent).
        webView.ZoomFactor = Val(getPref("zoomfactor_box", "100")) / 100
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

    Private Sub panDrag_MouseDown(sender As Object, e As MouseEventArgs) Handles panControl.MouseDown, panResize.MouseDown
        dragCursor = Cursor.Position
        dragBounds = Bounds
    End Sub

    ' Dragging panControl moves the box, dragging panResize sizes it.
    Private Sub panControl_MouseMove(sender As Object, e As MouseEventArgs) Handles panControl.MouseMove
        If e.Button <> MouseButtons.Left Then Exit Sub
        Location = dragBounds.Location + New Size(Cursor.Position.X - dragCursor.X, Cursor.Position.Y - dragCursor.Y)
    End Sub

    Private Sub panResize_MouseMove(sender As Object, e As MouseEventArgs) Handles panResize.MouseMove
        If e.Button <> MouseButtons.Left Then Exit Sub
        Size = dragBounds.Size + New Size(Cursor.Position.X - dragCursor.X, Cursor.Position.Y - dragCursor.Y)
    End Sub

    Private Sub panDrag_MouseUp(sender As Object, e As MouseEventArgs) Handles panControl.MouseUp, panResize.MouseUp
        setPref("boxwidget_left", Left)
        setPref("boxwidget_top", Top)
        setPref("boxwidget_width", Width)
        setPref("boxwidget_height", Height)
    End Sub

End Class
