''' <summary>
''' The PRO window: shows the licence status (modPRO.isPRO) and the way to buy PRO.
''' </summary>
Public Class frmpro
    Inherits Form

    Friend labStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Friend WithEvents btnBuyPRO As New Button With {.Dock = DockStyle.Bottom, .Height = 32}

    Public Sub New()
        Me.Text = "AlsaLor PRO"
        Me.Size = New Size(420, 180)
        Me.StartPosition = FormStartPosition.CenterScreen
        ' The button is added last, so docking lays it out first along the bottom and the Fill
        ' label takes only the space above it.
        Me.Controls.Add(labStatus)
        Me.Controls.Add(btnBuyPRO)
    End Sub

    Private Sub frmpro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' isPRO asks the licence server on its first call of the session and blocks until the
        ' server answers or the request times out. Later loads reuse that answer.
        If isPRO() = "valid" Then
            labStatus.Text = getLang("TextPROValid", "PRO version is active.")
        Else
            labStatus.Text = getLang("TextPROInvalid", "Free version: up to 4 items, 1 conditional and no separators.")
        End If
        btnBuyPRO.Text = getLang("TextBuyPRO", "Buy PRO")
    End Sub

    Private Sub btnBuyPRO_Click(sender As Object, e As EventArgs) Handles btnBuyPRO.Click
        ' Any error while opening the browser window or navigating is passed over, so the click
        ' ends without a message.
        On Error Resume Next
        Dim newBrowser As New frmbrowser
        newBrowser.Show()
        newBrowser.goURL("https://www.tickerapp.example/pro")
    End Sub
End Class
