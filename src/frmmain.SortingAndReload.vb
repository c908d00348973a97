' Sorts the portfolio ticker list and starts ticker regeneration from a button, a menu item or a
' public call. Every regeneration entry point exits early while inGeneration is True, so a second
' run is not started while one is in progress. The reload button also calls wbad.Reload(), at most
' once every 600 seconds, before regenerating. A RECT structure holds screen rectangle edges.
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports Microsoft.VisualBasic.Conversion
Imports System.Net.NetworkInformation
Imports System.DateTime
Imports System.Threading
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Math
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class frmmain
    Inherits System.Windows.Forms.Form

    Private Sub SortTickerListWithConfirm()
        If MsgBoxResult.Ok = MsgBox(modLanguage.getLang("MsgSortRearrangeQuestion", "This will rearrange the portfolio list items permanently."), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) Then
            ' Choosing column 0 in ascending order before calling Sort makes the list's sorter
            ' order rows by the first column; the sort icon is then set to match.
            listTickerColumnSorter.SortColumn = 0
            listTickerColumnSorter.SortingOrder = System.Windows.Forms.SortOrder.Ascending
            listTicker.Sort()
            listTicker.SetSortIcon(listTickerColumnSorter.SortColumn, listTickerColumnSorter.SortingOrder)
        End If
    End Sub

    ''' <summary>
    ''' Does the same confirm-then-sort as SortTickerListWithConfirm, but runs from the button
    ''' click.
    ''' </summary>
    Private Sub SortTickerListOnRequest() Handles btnSort.Click
        If MsgBoxResult.Ok = MsgBox(modLanguage.getLang("MsgSortRearrangeQuestion", "This will rearrange the portfolio list items permanently."), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) Then
            listTickerColumnSorter.SortColumn = 0
            listTickerColumnSorter.SortingOrder = System.Windows.Forms.SortOrder.Ascending
            listTicker.Sort()
            listTicker.SetSortIcon(listTickerColumnSorter.SortColumn, listTickerColumnSorter.SortingOrder)
        End If
    End Sub

    Private Async Sub btnReloadNow_Click(sender As Object, e As EventArgs) Handles btnReloadNow.Click
        If inGeneration = True Then Exit Sub

        Dim nowdate As Integer
        Try
            ' Gives seconds since 1970 UTC; any failure here, such as CInt overflowing, is
            ' swallowed so the ticker still regenerates.
            nowdate = CInt((DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)
            ' For example, with lastADLoad 1000 and nowdate 1700 the gap is 700, so the reload
            ' runs and 1700 is stored.
            If nowdate - lastADLoad > 600 Then
                lastADLoad = nowdate
                wbad.Reload()
            End If
        Catch enew As Exception
        End Try

        printLog("Manual reload pressed", False)
        Await generateTicker(False)


    End Sub

    Public Async Sub updateTickerNow()
        If inGeneration = True Then Exit Sub
        ' Unlike the click handlers, this call is also ignored until isFullLoaded is True.
        If isFullLoaded = False Then Exit Sub
        printLog("Update fetch and generation requested", False)
        Await generateTicker(False)
    End Sub
    Private Async Sub UpdateTickerToolStripMenuItem_ClickAsync(sender As Object, e As EventArgs) Handles UpdateTickerToolStripMenuItem.Click
        If inGeneration = True Then Exit Sub
        Debug.WriteLine("GEN: UpdateTickerMenuClick")
        Await generateTicker(False)
    End Sub


#Region "WINAPI calls for monitor scale, dpi support"

    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer

        Public Overrides Function ToString() As String
            ' Prints width and height, not right and bottom: left 10 and right 110 give 100.
            Return left.ToString() & ", " & top.ToString() & ", " & (right - left).ToString() & ", " & (bottom - top).ToString() & " >"
        End Function
    End Structure

#End Region


End Class
