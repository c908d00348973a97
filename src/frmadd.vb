''' <summary>
''' Add-coin dialog (btnAddCrypto). Lists the exchanges of the database and the coins of the chosen
''' one; each coin item's Name is its key "excid|symbol", as frmmain.ItemAddToTicker reads it. A
''' manual exchange shows one input per field of the exchange instead, and is added through
''' frmmain.ManualItemAddToTicker. generateTicker disables btnAddToTicker while it runs.
''' </summary>
Public Class frmadd

    ' Exchange IDs in the order of cboExchange.
    Private excIDs As New List(Of String)

    Private Sub frmadd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = modLanguage.getLang("TitleAddCoin", "Add cryptocurrency")
        btnAddToTicker.Text = modLanguage.getLang("TextAdd", "&Add")
        colName.Text = modLanguage.getLang("TextName", "Name")
        colDesc.Text = modLanguage.getLang("TextDescription", "Description")
        colSymbol.Text = modLanguage.getLang("TextSymbol", "Symbol")

        excIDs.Clear()
        cboExchange.Items.Clear()
        For Each excID As String In dic_exc.Keys
            excIDs.Add(excID)
            cboExchange.Items.Add(getExcNameByExcID(excID))
        Next
        If cboExchange.Items.Count > 0 Then cboExchange.SelectedIndex = 0
    End Sub

    ''' <summary>Shows the coins of the chosen exchange, or the inputs of a manual one.</summary>
    Private Sub cboExchange_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboExchange.SelectedIndexChanged
        Dim excID As String = excIDs(cboExchange.SelectedIndex)
        Dim excIndex As Integer = getIndexByExcID(excID)

        listCoins.Items.Clear()
        panManual.Controls.Clear()
        listCoins.Visible = Not isManualExchange(excID)
        panManual.Visible = isManualExchange(excID)

        If isManualExchange(excID) Then
            ' The loader keeps each <field name label> as "field_<name>" = label.
            For Each kvp As KeyValuePair(Of String, String) In dic_exc(excID)
                If kvp.Key.StartsWith("field_") Then
                    panManual.Controls.Add(New Label With {.Text = kvp.Value, .AutoSize = True})
                    panManual.Controls.Add(New TextBox With {.Name = kvp.Key.Substring(6), .Width = 330})
                End If
            Next
        Else
            ' Shorter exchanges leave Nothing at the end of the coin dimension.
            For j As Integer = 0 To exc_symbol.GetUpperBound(1)
                If exc_symbol(excIndex, j) = "" Then Continue For
                Dim item As ListViewItem = listCoins.Items.Add(exc_coinname(excIndex, j))
                item.Name = excID & "|" & exc_symbol(excIndex, j)
                item.SubItems.Add(exc_coindesc(excIndex, j))
                item.SubItems.Add(exc_symbol(excIndex, j))
            Next
        End If
    End Sub

    Private Sub btnAddToTicker_Click(sender As Object, e As EventArgs) Handles btnAddToTicker.Click
        If cboExchange.SelectedIndex < 0 Then Exit Sub
        Dim excID As String = excIDs(cboExchange.SelectedIndex)

        If isManualExchange(excID) Then
            Dim fields As New Dictionary(Of String, String)
            For Each ctl As Control In panManual.Controls
                If TypeOf ctl Is TextBox Then fields(ctl.Name) = ctl.Text
            Next
            fields("__excid__") = excID
            frmmain.ManualItemAddToTicker(fields)
        Else
            frmmain.ItemAddToTicker(listCoins)
        End If
    End Sub
End Class
