<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmwidget
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panControl = New System.Windows.Forms.Panel()
        Me.panResize = New System.Windows.Forms.Panel()
        Me.webView = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.menuInfo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'panControl
        '
        Me.panControl.ContextMenuStrip = Me.menuInfo
        Me.panControl.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.panControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.panControl.Name = "panControl"
        Me.panControl.Size = New System.Drawing.Size(240, 10)
        Me.panControl.TabIndex = 0
        '
        'panResize
        '
        Me.panResize.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.panResize.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panResize.Name = "panResize"
        Me.panResize.Size = New System.Drawing.Size(240, 6)
        Me.panResize.TabIndex = 2
        '
        'webView
        '
        Me.webView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webView.Name = "webView"
        Me.webView.TabIndex = 1
        '
        'menuInfo
        '
        Me.menuInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInfo, Me.mnuInfo2})
        Me.menuInfo.Name = "menuInfo"
        '
        'mnuInfo
        '
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Text = "Cycle"
        '
        'mnuInfo2
        '
        Me.mnuInfo2.Name = "mnuInfo2"
        Me.mnuInfo2.Text = "Last"
        '
        'frmwidget
        '
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ContextMenuStrip = Me.menuInfo
        Me.Controls.Add(Me.webView)
        Me.Controls.Add(Me.panResize)
        Me.Controls.Add(Me.panControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmwidget"
        Me.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "AlsaLor"
        Me.menuInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panControl As System.Windows.Forms.Panel
    Friend WithEvents panResize As System.Windows.Forms.Panel
    Friend WithEvents webView As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents menuInfo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInfo2 As System.Windows.Forms.ToolStripMenuItem
End Class
