Imports Microsoft.Web.WebView2.WinForms

''' <summary>
''' A plain browser window for the maker's pages (request, templates, bug report, translation,
''' shared templates). goURL shows a page in its WebView2.
''' </summary>
Public Class frmbrowser
    Inherits Form

    Friend WithEvents wb As New WebView2 With {.Dock = DockStyle.Fill}
    ' The page last asked for; shown when the engine becomes ready after goURL was called.
    Private lastURL As String = ""

    Public Sub New()
        Me.Text = "AlsaLor"
        Me.Size = New Size(1000, 700)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.Add(wb)
    End Sub

    Private Async Sub frmbrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Await wb.EnsureCoreWebView2Async()
            If lastURL <> "" Then wb.CoreWebView2.Navigate(lastURL)
        Catch ex As Exception
            ' Without the engine the window stays open and blank.
            Call frmmain.printLog("Browser engine failed to start: " & ex.Message, False)
        End Try
    End Sub

    Public Sub goURL(url As String)
        lastURL = url
        Me.Text = url
        If wb.CoreWebView2 IsNot Nothing Then wb.CoreWebView2.Navigate(url)
    End Sub
End Class
