<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmadd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cboExchange = New System.Windows.Forms.ComboBox()
        Me.listCoins = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSymbol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.panManual = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAddToTicker = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cboExchange
        '
        Me.cboExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExchange.Location = New System.Drawing.Point(12, 12)
        Me.cboExchange.Name = "cboExchange"
        Me.cboExchange.Size = New System.Drawing.Size(360, 21)
        Me.cboExchange.TabIndex = 0
        '
        'listCoins
        '
        Me.listCoins.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colDesc, Me.colSymbol})
        Me.listCoins.FullRowSelect = True
        Me.listCoins.HideSelection = False
        Me.listCoins.Location = New System.Drawing.Point(12, 40)
        Me.listCoins.MultiSelect = False
        Me.listCoins.Name = "listCoins"
        Me.listCoins.Size = New System.Drawing.Size(360, 260)
        Me.listCoins.TabIndex = 1
        Me.listCoins.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 110
        '
        'colDesc
        '
        Me.colDesc.Text = "Description"
        Me.colDesc.Width = 140
        '
        'colSymbol
        '
        Me.colSymbol.Text = "Symbol"
        Me.colSymbol.Width = 90
        '
        'panManual
        '
        Me.panManual.AutoScroll = True
        Me.panManual.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.panManual.Location = New System.Drawing.Point(12, 40)
        Me.panManual.Name = "panManual"
        Me.panManual.Size = New System.Drawing.Size(360, 260)
        Me.panManual.TabIndex = 2
        Me.panManual.Visible = False
        Me.panManual.WrapContents = False
        '
        'btnAddToTicker
        '
        Me.btnAddToTicker.Location = New System.Drawing.Point(272, 308)
        Me.btnAddToTicker.Name = "btnAddToTicker"
        Me.btnAddToTicker.Size = New System.Drawing.Size(100, 28)
        Me.btnAddToTicker.TabIndex = 3
        Me.btnAddToTicker.Text = "&Add"
        '
        'frmadd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 346)
        Me.Controls.Add(Me.cboExchange)
        Me.Controls.Add(Me.listCoins)
        Me.Controls.Add(Me.panManual)
        Me.Controls.Add(Me.btnAddToTicker)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmadd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add cryptocurrency"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboExchange As System.Windows.Forms.ComboBox
    Friend WithEvents listCoins As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSymbol As System.Windows.Forms.ColumnHeader
    Friend WithEvents panManual As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnAddToTicker As System.Windows.Forms.Button
End Class
