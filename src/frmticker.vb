' SKELETON (issue 9): replace with the real form.
Public Class frmticker
    Inherits Form
    Public panControl As New Panel()
    Public panResize As New Panel()
    Public mnuInfo As New ToolStripMenuItem()
    Public mnuInfo2 As New ToolStripMenuItem()
    Public TICKER_HEIGHT As Integer
    Public Sub RefreshDocking()
    End Sub
    Public Sub TickerReloadForSizeChange()
    End Sub
    Public Sub getMonitorScaleDiscrepancy()
    End Sub
    Public Sub tickCycle(c As Color)
    End Sub
    Public Sub RequestNavigateTo(path As String)
    End Sub
    Public Sub RequestNavigateToString(html As String)
    End Sub
End Class
