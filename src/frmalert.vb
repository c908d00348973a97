''' <summary>
''' The alarm pop-up of a conditional (CondMessage): shows the alarm's text until it is closed.
''' </summary>
Public Class frmalert
    Inherits Form

    Friend labMsg As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "AlsaLor"
        Me.Size = New Size(420, 180)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Controls.Add(labMsg)
        Me.Controls.Add(btnOK)
    End Sub

    Public Sub setMsg(msg As String)
        labMsg.Text = msg
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
