Imports System.Runtime.InteropServices
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Win32
Imports Newtonsoft.Json.Linq
Partial Public Class frmmain
    Inherits Form

    Public Delegate Sub setStatusProgressCallBack(ByVal val As Double)
    Public Delegate Function MonitorEnumDelegate(hMonitor As IntPtr, hdcMonitor As IntPtr, ByRef lprcMonitor As RECT, dwData As IntPtr) As Boolean
    Private Async Sub cboInterval_SelectedIndexChangedAsync(sender As Object, e As EventArgs) Handles cboInterval.SelectedIndexChanged
        ' Changes raised while the form is still filling its controls are ignored.
        If inInitializing Then Exit Sub
        setPref("refresh_interval", cboInterval.Text)
        ' This restarts the countdown for the newly chosen interval.
        timeTick = 0
        ' A reload is skipped while one is already running or before the first full load.
        If Not inGeneration AndAlso isFullLoaded Then
            cycleStack = 0
            Debug.WriteLine("GEN: selectedIndexChanged")
            Await generateTicker(False)
        End If
    End Sub
    Private Async Sub tmrTick_TickAsync(sender As Object, e As EventArgs) Handles tmrTick.Tick
        Try
            timeTick += 1
            ' The reload fires when the tick count reaches the interval. The count resets even if
            ' the reload was skipped, so the next countdown starts fresh.
            If timeTick Mod Val(cboInterval.Text) = 0 Then
                If Not inGeneration AndAlso isFullLoaded Then
                    Debug.WriteLine("GEN: timerTick")
                    Await generateTicker(False)
                End If
                timeTick = 0
            End If
            If timeTick Mod 2 = 0 Then
                ' For example, an interval of 30 and a timeTick of 10 give 20 seconds remaining.
                ' The tooltip is refreshed only on even ticks.
                Dim RemainingSeconds As Integer = CInt(Int(Math.Abs(Val(cboInterval.Text) - timeTick)))
                ' The localized text may hold "%s", which is replaced by the seconds count.
                timeToolTip.SetToolTip(btnReloadNow, Replace(getLang("TextNextReload", "About " & RemainingSeconds.ToString & " seconds remaining for the next automatic reload."), "%s", RemainingSeconds.ToString))
            End If
        Catch LastError As Exception
            Debug.Print("Tick exception: " & LastError.Message)
        End Try
    End Sub
End Class

'SORTING
''' <summary>
''' This class is an implementation of the 'IComparer' interface.
''' </summary>
Class ListTickerColumnSorter
    Implements IComparer

    ''' <summary>
    ''' Specifies the column to be sorted
    ''' </summary>
    Private col As Integer
    ''' <summary>
    ''' Specifies the order in which to sort (i.e. 'Ascending').
    ''' </summary>
    Private _sort As SortOrder
    ''' <summary>
    ''' Case insensitive comparer object
    ''' </summary>
    Private stringCompare As Collections.CaseInsensitiveComparer
    Private separatorKey As String

    ''' <summary>
    ''' Class constructor.  Initializes various elements
    ''' </summary>
    Public Sub New()
        ' Initialize the column to '0'.
        col = 0

        ' Initialize the sort order to 'none'.
        _sort = SortOrder.None

        separatorKey = "separator|separator"

        ' Initialize the CaseInsensitiveComparer object.
        stringCompare = New Collections.CaseInsensitiveComparer()
    End Sub

    ''' <summary>
    ''' This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison.
    ''' </summary>
    ''' <param name="x">First object to be compared</param>
    ''' <param name="y">Second object to be compared</param>
    ''' <returns>The result of the comparison. '0' if equal, negative if 'x' is less than 'y' and positive if 'x' is greater than 'y'</returns>
    Public Function Compare(x As Object, y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim compareResult As Integer = -1
        Try
            ' With no sort order, every pair compares equal.
            If _sort = SortOrder.None Then Return 0
            ' Separator rows sort after all other rows. These returns come before the descending
            ' flip, so separators stay at the bottom in both directions.
            If x.tag = separatorKey AndAlso y.tag <> separatorKey Then Return 1
            If y.tag = separatorKey AndAlso x.tag <> separatorKey Then Return -1
            ' Cast the objects to be compared to ListViewItem objects.
            Dim subX As ListViewItem.ListViewSubItem = CType(x, ListViewItem).SubItems(col)
            Dim subY As ListViewItem.ListViewSubItem = CType(y, ListViewItem).SubItems(col)
            ' Empty cells return before the descending flip too, so they stay below filled cells
            ' in either direction.
            If subX.Text = "" Then Return If(subY.Text = "", 0, 1)
            If subY.Text = "" Then Return -1
            If (col >= 0 AndAlso col <= 5) OrElse col = 12 Then
                compareResult = stringCompare.Compare(subX.Text, subY.Text)
            ElseIf col = 6 OrElse col = 10 Then
                compareResult = Decimal.Compare(Decimal.Parse(subX.Text), Decimal.Parse(subY.Text))
            ElseIf col = 7 OrElse col = 8 OrElse col = 9 Then
                compareResult = Decimal.Compare(Decimal.Parse(subX.Tag), Decimal.Parse(subY.Tag))
            ElseIf col = 11 OrElse col = 14 Then
                ' These tags hold text and a number split by "|". Only the part after the first
                ' "|" is compared, so "x|12.5" sorts as 12.5.
                Dim tagX As Decimal = Decimal.Parse(subX.Tag.ToString.Split("|"c)(1))
                Dim tagY As Decimal = Decimal.Parse(subY.Tag.ToString.Split("|"c)(1))
                compareResult = Decimal.Compare(tagX, tagY)
            ElseIf col = 13 Then
                Dim tagX As Decimal = Decimal.Parse(subX.Tag.ToString.Split("|"c)(1))
                Dim tagY As Decimal = Decimal.Parse(subY.Tag.ToString.Split("|"c)(1))
                compareResult = Decimal.Compare(tagX, tagY)
            End If
            ' Determine whether the sort order is descending.
            If _sort = SortOrder.Descending Then
                compareResult *= -1
            End If
        Catch ex As Exception
            Debug.WriteLine("Sort failed: " & ex.ToString)
            ' A parse failure or a missing tag makes the pair compare equal, so the sort goes on
            ' and is not aborted.
            Return 0
        End Try
        Return compareResult
    End Function

    ''' <summary>
    ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
    ''' </summary>
    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            col = Value
        End Set
        Get
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
    ''' </summary>
    Public Property SortingOrder() As SortOrder
        Set(ByVal Value As SortOrder)
            _sort = Value
        End Set
        Get
            Return _sort
        End Get
    End Property
End Class
