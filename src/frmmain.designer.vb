Partial Class frmmain
    Inherits System.Windows.Forms.Form

    'NOTE: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.tmrTick = New System.Windows.Forms.Timer(Me.components)
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.linkNotice = New System.Windows.Forms.LinkLabel()
        Me.btnReloadNow = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabFront = New System.Windows.Forms.TabPage()
        Me.panWB = New System.Windows.Forms.Panel()
        Me.wba = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.wbaTools = New System.Windows.Forms.ToolStrip()
        Me.wbaBtnBack = New System.Windows.Forms.ToolStripButton()
        Me.wbaBtnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.wbaBtnFront = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.labDistance = New System.Windows.Forms.ToolStripLabel()
        Me.tabTicker = New System.Windows.Forms.TabPage()
        Me.panDialogSetAPIKey = New System.Windows.Forms.Panel()
        Me.labDlgSelectedExchangeName = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtNewAPIKey = New System.Windows.Forms.TextBox()
        Me.btnSetAPIKeyDone = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panDialogAddPortfolio = New System.Windows.Forms.Panel()
        Me.btnCancelAddPortfolio = New System.Windows.Forms.Button()
        Me.txtNewPortfolioName = New System.Windows.Forms.TextBox()
        Me.btnAddPortfolioDone = New System.Windows.Forms.Button()
        Me.labDlgAddPortfolio = New System.Windows.Forms.Label()
        Me.panDialogSetAlias = New System.Windows.Forms.Panel()
        Me.labDlgSelectedName = New System.Windows.Forms.Label()
        Me.btnCancelSetAlias = New System.Windows.Forms.Button()
        Me.txtNewAlias = New System.Windows.Forms.TextBox()
        Me.btnSetAliasDone = New System.Windows.Forms.Button()
        Me.labDlgSetAlias = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnTickerDown = New System.Windows.Forms.Button()
        Me.btnTickerUp = New System.Windows.Forms.Button()
        Me.btnSeparator = New System.Windows.Forms.Button()
        Me.btnSetAPIKey = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAddCrypto = New System.Windows.Forms.Button()
        Me.btnRemoveFromTicker = New System.Windows.Forms.Button()
        Me.btnSetAlias = New System.Windows.Forms.Button()
        Me.barFontSize = New System.Windows.Forms.TrackBar()
        Me.btnSort = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.panSummary = New System.Windows.Forms.FlowLayoutPanel()
        Me.labTotalBalance = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.panMyData = New System.Windows.Forms.FlowLayoutPanel()
        Me.labMyAmount = New System.Windows.Forms.Label()
        Me.txtMyAmount = New System.Windows.Forms.TextBox()
        Me.labMyPrice = New System.Windows.Forms.Label()
        Me.txtMyPrice = New System.Windows.Forms.TextBox()
        Me.labMyNote = New System.Windows.Forms.Label()
        Me.txtMyNote = New System.Windows.Forms.TextBox()
        Me.btnSetMyAmount = New System.Windows.Forms.Button()
        Me.btnCalcAverage = New System.Windows.Forms.Button()
        Me.btnTrade = New System.Windows.Forms.Button()
        Me.btnCoinInfo = New System.Windows.Forms.Button()
        Me.labExcName = New System.Windows.Forms.LinkLabel()
        Me.picExc = New System.Windows.Forms.PictureBox()
        Me.labCoinName = New System.Windows.Forms.Label()
        Me.picCoin = New System.Windows.Forms.PictureBox()
        Me.btnDeletePortfolio = New System.Windows.Forms.Button()
        Me.btnAddPortfolio = New System.Windows.Forms.Button()
        Me.cboPortfolio = New System.Windows.Forms.ComboBox()
        Me.labPortfolio = New System.Windows.Forms.Label()
        Me.listTicker = New ListViewEx()
        Me.colTickerName = New System.Windows.Forms.ColumnHeader()
        Me.colTickerExchange = New System.Windows.Forms.ColumnHeader()
        Me.colTickerDesc = New System.Windows.Forms.ColumnHeader()
        Me.colTickerSymbol = New System.Windows.Forms.ColumnHeader()
        Me.colTickerBase = New System.Windows.Forms.ColumnHeader()
        Me.colTickerQuote = New System.Windows.Forms.ColumnHeader()
        Me.colTickerAmount = New System.Windows.Forms.ColumnHeader()
        Me.colTickerTotal = New System.Windows.Forms.ColumnHeader()
        Me.colTickerPrice = New System.Windows.Forms.ColumnHeader()
        Me.colTickerUSD = New System.Windows.Forms.ColumnHeader()
        Me.colTickerMyPrice = New System.Windows.Forms.ColumnHeader()
        Me.colTickerMyProfit = New System.Windows.Forms.ColumnHeader()
        Me.colTickerNote = New System.Windows.Forms.ColumnHeader()
        Me.colTickerChange = New System.Windows.Forms.ColumnHeader()
        Me.colTickerVolume = New System.Windows.Forms.ColumnHeader()
        Me.colTickerLocal = New System.Windows.Forms.ColumnHeader()
        Me.tabMarket = New System.Windows.Forms.TabPage()
        Me.wbm = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.wbmTools = New System.Windows.Forms.ToolStrip()
        Me.wbmBtnBack = New System.Windows.Forms.ToolStripButton()
        Me.wbmBtnForward = New System.Windows.Forms.ToolStripButton()
        Me.wbmBtnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.wbmBtnFront = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tabConditional = New System.Windows.Forms.TabPage()
        Me.btnModifyCond = New System.Windows.Forms.Button()
        Me.panBlank1 = New System.Windows.Forms.Panel()
        Me.chkConditional = New System.Windows.Forms.CheckBox()
        Me.panCondEditor = New System.Windows.Forms.Panel()
        Me.btnModifyCondDone = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.labMessage = New System.Windows.Forms.Label()
        Me.btnCondMake = New System.Windows.Forms.Button()
        Me.labCondCoin = New System.Windows.Forms.Label()
        Me.txtCondValue = New System.Windows.Forms.TextBox()
        Me.cboCondPost = New System.Windows.Forms.ComboBox()
        Me.cboCondPre = New System.Windows.Forms.ComboBox()
        Me.labCondStepPS = New System.Windows.Forms.Label()
        Me.labCondStep2 = New System.Windows.Forms.Label()
        Me.labCondStep1 = New System.Windows.Forms.Label()
        Me.btnRemoveCond = New System.Windows.Forms.Button()
        Me.splitAlarm = New System.Windows.Forms.SplitContainer()
        Me.listCoinCond = New System.Windows.Forms.ListView()
        Me.colCondLeftName = New System.Windows.Forms.ColumnHeader()
        Me.colCondLeftExchange = New System.Windows.Forms.ColumnHeader()
        Me.colCondLeftDesc = New System.Windows.Forms.ColumnHeader()
        Me.listCond = New System.Windows.Forms.ListView()
        Me.colCondName = New System.Windows.Forms.ColumnHeader()
        Me.colCondExchange = New System.Windows.Forms.ColumnHeader()
        Me.colCondCondition = New System.Windows.Forms.ColumnHeader()
        Me.colCondMessage = New System.Windows.Forms.ColumnHeader()
        Me.tabPreference = New System.Windows.Forms.TabPage()
        Me.boxAdvanced = New System.Windows.Forms.GroupBox()
        Me.chkSendStatistics = New System.Windows.Forms.CheckBox()
        Me.btnMoreAdvancedSettings = New System.Windows.Forms.Button()
        Me.btnChangeAlarmSounds = New System.Windows.Forms.Button()
        Me.btnIgnoreExchange = New System.Windows.Forms.Button()
        Me.btnCustomIcons = New System.Windows.Forms.Button()
        Me.btnCustomExchanges = New System.Windows.Forms.Button()
        Me.btnSupplement = New System.Windows.Forms.Button()
        Me.boxData = New System.Windows.Forms.GroupBox()
        Me.chkSaveLog = New System.Windows.Forms.CheckBox()
        Me.btnBackupNow = New System.Windows.Forms.Button()
        Me.chkBackupDaily = New System.Windows.Forms.CheckBox()
        Me.btnOpenBackupFolder = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.boxTemplate = New System.Windows.Forms.GroupBox()
        Me.linkShareTemplate = New System.Windows.Forms.LinkLabel()
        Me.btnOpenUserTemplateFolder = New System.Windows.Forms.Button()
        Me.btnOpenTemplateFolder = New System.Windows.Forms.Button()
        Me.labTemplateMessage = New System.Windows.Forms.Label()
        Me.labTemplate = New System.Windows.Forms.Label()
        Me.cboskin = New System.Windows.Forms.ComboBox()
        Me.labTemplateMessage_Box = New System.Windows.Forms.Label()
        Me.labTemplate_box = New System.Windows.Forms.Label()
        Me.cboskin_box = New System.Windows.Forms.ComboBox()
        Me.labTemplateInfo = New System.Windows.Forms.TextBox()
        Me.boxDisplay = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel13 = New System.Windows.Forms.FlowLayoutPanel()
        Me.labZoomBar = New System.Windows.Forms.Label()
        Me.cboZoomBar = New System.Windows.Forms.ComboBox()
        Me.labZoomBox = New System.Windows.Forms.Label()
        Me.cboZoomBox = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkSetMonitorScale = New System.Windows.Forms.CheckBox()
        Me.labMonitorScale = New System.Windows.Forms.Label()
        Me.cboScaling = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboMonitor = New System.Windows.Forms.ComboBox()
        Me.chkExpandBar = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkShowSummary = New System.Windows.Forms.CheckBox()
        Me.chkHideExcIcons = New System.Windows.Forms.CheckBox()
        Me.chkHideIcons = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.labLanguage = New System.Windows.Forms.Label()
        Me.cboLang = New System.Windows.Forms.ComboBox()
        Me.linkLanguageContribute = New System.Windows.Forms.LinkLabel()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkRoundOffCurrency = New System.Windows.Forms.CheckBox()
        Me.txtRoundOffCurrency = New System.Windows.Forms.DomainUpDown()
        Me.chkRoundOff = New System.Windows.Forms.CheckBox()
        Me.txtRoundOff = New System.Windows.Forms.DomainUpDown()
        Me.chkTruncateZero = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.labCurrency = New System.Windows.Forms.Label()
        Me.cboCurrency = New System.Windows.Forms.ComboBox()
        Me.chkComma = New System.Windows.Forms.CheckBox()
        Me.chkSatoshi = New System.Windows.Forms.CheckBox()
        Me.chkUseMonospace = New System.Windows.Forms.CheckBox()
        Me.labRestartForScaling = New System.Windows.Forms.Label()
        Me.labLanguageComment = New System.Windows.Forms.Label()
        Me.boxApplication = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.labReloadInterval = New System.Windows.Forms.Label()
        Me.cboInterval = New System.Windows.Forms.ComboBox()
        Me.chkLowData = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkAutoHide = New System.Windows.Forms.CheckBox()
        Me.chkAutoLaunch = New System.Windows.Forms.CheckBox()
        Me.chkShowAD = New System.Windows.Forms.CheckBox()
        Me.chkMuteBeep = New System.Windows.Forms.CheckBox()
        Me.btnOpenPreferenceFolder = New System.Windows.Forms.Button()
        Me.labGeneralAttention = New System.Windows.Forms.Label()
        Me.tabAbout = New System.Windows.Forms.TabPage()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.labOfficialDiscord = New System.Windows.Forms.Label()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.labOfficialTelegram = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnGoBinance = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCoinGeckoLink = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnGoBinanceF = New System.Windows.Forms.Button()
        Me.labETH = New System.Windows.Forms.Label()
        Me.labBTC = New System.Windows.Forms.Label()
        Me.txtEthereum = New System.Windows.Forms.TextBox()
        Me.txtBitcoin = New System.Windows.Forms.TextBox()
        Me.labDonation = New System.Windows.Forms.Label()
        Me.btnCopyBTC = New System.Windows.Forms.Button()
        Me.btnCopyETH = New System.Windows.Forms.Button()
        Me.btnForceContentUpdate = New System.Windows.Forms.Button()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.labOfficialTwitter = New System.Windows.Forms.Label()
        Me.btnShareTwitter = New System.Windows.Forms.Button()
        Me.btnReportBug = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.labOfficialEmail = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.labOfficialWebsite = New System.Windows.Forms.Label()
        Me.labAboutDesc = New System.Windows.Forms.Label()
        Me.labVer = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labAboutTitle = New System.Windows.Forms.Label()
        Me.txtShortInfo = New System.Windows.Forms.TextBox()
        Me.btnCheckUpdate = New System.Windows.Forms.Button()
        Me.btnRequestForMore2 = New System.Windows.Forms.Button()
        Me.btnMoreTemplates = New System.Windows.Forms.Button()
        Me.imgTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.panBlank3 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkBoxWidget = New System.Windows.Forms.CheckBox()
        Me.chkBoxWidgetTopmost = New System.Windows.Forms.CheckBox()
        Me.panBlank2 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkBarWidget = New System.Windows.Forms.CheckBox()
        Me.chkBarWidgetTopmost = New System.Windows.Forms.CheckBox()
        Me.btnRequestForMore = New System.Windows.Forms.Button()
        Me.trayMenu = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UpdateTickerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPro1 = New System.Windows.Forms.Button()
        Me.statusBar = New System.Windows.Forms.StatusStrip()
        Me.pBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.labStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panAd = New System.Windows.Forms.Panel()
        Me.wbad = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.panTreeViewLoading = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.labTreeViewFirstTime = New System.Windows.Forms.Label()
        Me.tmrAD = New System.Windows.Forms.Timer(Me.components)
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.panBottom.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabFront.SuspendLayout()
        Me.panWB.SuspendLayout()
        CType(Me.wba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wbaTools.SuspendLayout()
        Me.tabTicker.SuspendLayout()
        Me.panDialogSetAPIKey.SuspendLayout()
        Me.panDialogAddPortfolio.SuspendLayout()
        Me.panDialogSetAlias.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.barFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSummary.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.panMyData.SuspendLayout()
        CType(Me.picExc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCoin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMarket.SuspendLayout()
        CType(Me.wbm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wbmTools.SuspendLayout()
        Me.tabConditional.SuspendLayout()
        Me.panBlank1.SuspendLayout()
        Me.panCondEditor.SuspendLayout()
        CType(Me.splitAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitAlarm.Panel1.SuspendLayout()
        Me.splitAlarm.Panel2.SuspendLayout()
        Me.splitAlarm.SuspendLayout()
        Me.tabPreference.SuspendLayout()
        Me.boxAdvanced.SuspendLayout()
        Me.boxData.SuspendLayout()
        Me.boxTemplate.SuspendLayout()
        Me.boxDisplay.SuspendLayout()
        Me.FlowLayoutPanel13.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.boxApplication.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.tabAbout.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBlank3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.panBlank2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.mnuTray.SuspendLayout()
        Me.statusBar.SuspendLayout()
        Me.panAd.SuspendLayout()
        CType(Me.wbad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTreeViewLoading.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrTick
        '
        Me.tmrTick.Enabled = True
        Me.tmrTick.Interval = 1000
        '
        'panBottom
        '
        Me.panBottom.BackColor = System.Drawing.SystemColors.Control
        Me.panBottom.Controls.Add(Me.linkNotice)
        Me.panBottom.Controls.Add(Me.btnReloadNow)
        Me.panBottom.Controls.Add(Me.btnClose)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 672)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(1008, 35)
        Me.panBottom.TabIndex = 9
        '
        'linkNotice
        '
        Me.linkNotice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkNotice.Location = New System.Drawing.Point(124, 3)
        Me.linkNotice.Name = "linkNotice"
        Me.linkNotice.Size = New System.Drawing.Size(771, 30)
        Me.linkNotice.TabIndex = 2
        Me.linkNotice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.linkNotice.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnReloadNow
        '
        Me.btnReloadNow.AutoSize = True
        Me.btnReloadNow.BackColor = System.Drawing.Color.Transparent
        Me.btnReloadNow.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnReloadNow.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnReloadNow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnReloadNow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnReloadNow.Image = CType(resources.GetObject("btnReloadNow.Image"), System.Drawing.Image)
        Me.btnReloadNow.Location = New System.Drawing.Point(4, 3)
        Me.btnReloadNow.Name = "btnReloadNow"
        Me.btnReloadNow.Size = New System.Drawing.Size(115, 31)
        Me.btnReloadNow.TabIndex = 1
        Me.btnReloadNow.Text = "&Refresh Now"
        Me.btnReloadNow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReloadNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReloadNow.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(901, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(103, 31)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.tabFront)
        Me.tabControl.Controls.Add(Me.tabTicker)
        Me.tabControl.Controls.Add(Me.tabMarket)
        Me.tabControl.Controls.Add(Me.tabConditional)
        Me.tabControl.Controls.Add(Me.tabPreference)
        Me.tabControl.Controls.Add(Me.tabAbout)
        Me.tabControl.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabControl.ImageList = Me.imgTabs
        Me.tabControl.Location = New System.Drawing.Point(0, 21)
        Me.tabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(1008, 557)
        Me.tabControl.TabIndex = 10
        '
        'tabFront
        '
        Me.tabFront.Controls.Add(Me.panWB)
        Me.tabFront.Controls.Add(Me.wbaTools)
        Me.tabFront.ImageIndex = 5
        Me.tabFront.Location = New System.Drawing.Point(4, 24)
        Me.tabFront.Margin = New System.Windows.Forms.Padding(0)
        Me.tabFront.Name = "tabFront"
        Me.tabFront.Size = New System.Drawing.Size(1000, 529)
        Me.tabFront.TabIndex = 4
        Me.tabFront.Text = "Front"
        Me.tabFront.UseVisualStyleBackColor = True
        '
        'panWB
        '
        Me.panWB.Controls.Add(Me.wba)
        Me.panWB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panWB.Location = New System.Drawing.Point(0, 27)
        Me.panWB.Name = "panWB"
        Me.panWB.Size = New System.Drawing.Size(1000, 502)
        Me.panWB.TabIndex = 2
        '
        'wba
        '
        Me.wba.AllowExternalDrop = False
        Me.wba.CreationProperties = Nothing
        Me.wba.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wba.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wba.Location = New System.Drawing.Point(0, 0)
        Me.wba.Margin = New System.Windows.Forms.Padding(0)
        Me.wba.Name = "wba"
        Me.wba.Size = New System.Drawing.Size(1000, 502)
        Me.wba.TabIndex = 0
        Me.wba.Tag = "wba"
        Me.wba.ZoomFactor = 1R
        '
        'wbaTools
        '
        Me.wbaTools.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.wbaTools.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.wbaTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.wbaBtnBack, Me.wbaBtnRefresh, Me.ToolStripSeparator1, Me.wbaBtnFront, Me.ToolStripSeparator2, Me.labDistance})
        Me.wbaTools.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.wbaTools.Location = New System.Drawing.Point(0, 0)
        Me.wbaTools.Name = "wbaTools"
        Me.wbaTools.Padding = New System.Windows.Forms.Padding(0)
        Me.wbaTools.Size = New System.Drawing.Size(1000, 27)
        Me.wbaTools.TabIndex = 1
        Me.wbaTools.Text = "BrowserControl"
        '
        'wbaBtnBack
        '
        Me.wbaBtnBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbaBtnBack.Image = CType(resources.GetObject("wbaBtnBack.Image"), System.Drawing.Image)
        Me.wbaBtnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbaBtnBack.Name = "wbaBtnBack"
        Me.wbaBtnBack.Size = New System.Drawing.Size(24, 24)
        Me.wbaBtnBack.Text = "Back"
        '
        'wbaBtnRefresh
        '
        Me.wbaBtnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbaBtnRefresh.Image = CType(resources.GetObject("wbaBtnRefresh.Image"), System.Drawing.Image)
        Me.wbaBtnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbaBtnRefresh.Name = "wbaBtnRefresh"
        Me.wbaBtnRefresh.Size = New System.Drawing.Size(24, 24)
        Me.wbaBtnRefresh.Text = "Refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'wbaBtnFront
        '
        Me.wbaBtnFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbaBtnFront.Image = CType(resources.GetObject("wbaBtnFront.Image"), System.Drawing.Image)
        Me.wbaBtnFront.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbaBtnFront.Name = "wbaBtnFront"
        Me.wbaBtnFront.Size = New System.Drawing.Size(24, 24)
        Me.wbaBtnFront.Text = "Front"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'labDistance
        '
        Me.labDistance.AutoSize = False
        Me.labDistance.Name = "labDistance"
        Me.labDistance.Size = New System.Drawing.Size(50, 15)
        '
        'tabTicker
        '
        Me.tabTicker.Controls.Add(Me.panDialogSetAPIKey)
        Me.tabTicker.Controls.Add(Me.panDialogAddPortfolio)
        Me.tabTicker.Controls.Add(Me.panDialogSetAlias)
        Me.tabTicker.Controls.Add(Me.FlowLayoutPanel2)
        Me.tabTicker.Controls.Add(Me.FlowLayoutPanel1)
        Me.tabTicker.Controls.Add(Me.panSummary)
        Me.tabTicker.Controls.Add(Me.Panel3)
        Me.tabTicker.Controls.Add(Me.btnDeletePortfolio)
        Me.tabTicker.Controls.Add(Me.btnAddPortfolio)
        Me.tabTicker.Controls.Add(Me.cboPortfolio)
        Me.tabTicker.Controls.Add(Me.labPortfolio)
        Me.tabTicker.Controls.Add(Me.listTicker)
        Me.tabTicker.ImageIndex = 6
        Me.tabTicker.Location = New System.Drawing.Point(4, 24)
        Me.tabTicker.Name = "tabTicker"
        Me.tabTicker.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTicker.Size = New System.Drawing.Size(1000, 529)
        Me.tabTicker.TabIndex = 0
        Me.tabTicker.Text = "Portfolio"
        Me.tabTicker.UseVisualStyleBackColor = True
        '
        'panDialogSetAPIKey
        '
        Me.panDialogSetAPIKey.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panDialogSetAPIKey.BackColor = System.Drawing.SystemColors.Control
        Me.panDialogSetAPIKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDialogSetAPIKey.Controls.Add(Me.labDlgSelectedExchangeName)
        Me.panDialogSetAPIKey.Controls.Add(Me.Button2)
        Me.panDialogSetAPIKey.Controls.Add(Me.txtNewAPIKey)
        Me.panDialogSetAPIKey.Controls.Add(Me.btnSetAPIKeyDone)
        Me.panDialogSetAPIKey.Controls.Add(Me.Label8)
        Me.panDialogSetAPIKey.Location = New System.Drawing.Point(259, 157)
        Me.panDialogSetAPIKey.Name = "panDialogSetAPIKey"
        Me.panDialogSetAPIKey.Size = New System.Drawing.Size(482, 102)
        Me.panDialogSetAPIKey.TabIndex = 46
        Me.panDialogSetAPIKey.Visible = False
        '
        'labDlgSelectedExchangeName
        '
        Me.labDlgSelectedExchangeName.BackColor = System.Drawing.Color.Transparent
        Me.labDlgSelectedExchangeName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDlgSelectedExchangeName.Location = New System.Drawing.Point(302, 41)
        Me.labDlgSelectedExchangeName.Name = "labDlgSelectedExchangeName"
        Me.labDlgSelectedExchangeName.Size = New System.Drawing.Size(172, 17)
        Me.labDlgSelectedExchangeName.TabIndex = 4
        Me.labDlgSelectedExchangeName.Text = "Not selected"
        Me.labDlgSelectedExchangeName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(380, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(97, 28)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'txtNewAPIKey
        '
        Me.txtNewAPIKey.Location = New System.Drawing.Point(3, 61)
        Me.txtNewAPIKey.MaxLength = 500
        Me.txtNewAPIKey.Name = "txtNewAPIKey"
        Me.txtNewAPIKey.Size = New System.Drawing.Size(278, 23)
        Me.txtNewAPIKey.TabIndex = 2
        '
        'btnSetAPIKeyDone
        '
        Me.btnSetAPIKeyDone.BackColor = System.Drawing.Color.Transparent
        Me.btnSetAPIKeyDone.Image = CType(resources.GetObject("btnSetAPIKeyDone.Image"), System.Drawing.Image)
        Me.btnSetAPIKeyDone.Location = New System.Drawing.Point(282, 59)
        Me.btnSetAPIKeyDone.Name = "btnSetAPIKeyDone"
        Me.btnSetAPIKeyDone.Size = New System.Drawing.Size(93, 28)
        Me.btnSetAPIKeyDone.TabIndex = 1
        Me.btnSetAPIKeyDone.Text = "Confirm"
        Me.btnSetAPIKeyDone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetAPIKeyDone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetAPIKeyDone.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(13, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(459, 44)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Set or modify API Key: (For header type authorization, use 'header:' prefix, for " &
    "custom GET parameter, use '&&' prefix, otherwise only KEY)"
        '
        'panDialogAddPortfolio
        '
        Me.panDialogAddPortfolio.BackColor = System.Drawing.SystemColors.Control
        Me.panDialogAddPortfolio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDialogAddPortfolio.Controls.Add(Me.btnCancelAddPortfolio)
        Me.panDialogAddPortfolio.Controls.Add(Me.txtNewPortfolioName)
        Me.panDialogAddPortfolio.Controls.Add(Me.btnAddPortfolioDone)
        Me.panDialogAddPortfolio.Controls.Add(Me.labDlgAddPortfolio)
        Me.panDialogAddPortfolio.Location = New System.Drawing.Point(78, 157)
        Me.panDialogAddPortfolio.Name = "panDialogAddPortfolio"
        Me.panDialogAddPortfolio.Size = New System.Drawing.Size(482, 102)
        Me.panDialogAddPortfolio.TabIndex = 35
        Me.panDialogAddPortfolio.Visible = False
        '
        'btnCancelAddPortfolio
        '
        Me.btnCancelAddPortfolio.BackColor = System.Drawing.Color.Transparent
        Me.btnCancelAddPortfolio.Image = CType(resources.GetObject("btnCancelAddPortfolio.Image"), System.Drawing.Image)
        Me.btnCancelAddPortfolio.Location = New System.Drawing.Point(380, 49)
        Me.btnCancelAddPortfolio.Name = "btnCancelAddPortfolio"
        Me.btnCancelAddPortfolio.Size = New System.Drawing.Size(97, 28)
        Me.btnCancelAddPortfolio.TabIndex = 3
        Me.btnCancelAddPortfolio.Text = "Cancel"
        Me.btnCancelAddPortfolio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelAddPortfolio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelAddPortfolio.UseVisualStyleBackColor = False
        '
        'txtNewPortfolioName
        '
        Me.txtNewPortfolioName.Location = New System.Drawing.Point(5, 51)
        Me.txtNewPortfolioName.MaxLength = 40
        Me.txtNewPortfolioName.Name = "txtNewPortfolioName"
        Me.txtNewPortfolioName.Size = New System.Drawing.Size(276, 23)
        Me.txtNewPortfolioName.TabIndex = 2
        '
        'btnAddPortfolioDone
        '
        Me.btnAddPortfolioDone.BackColor = System.Drawing.Color.Transparent
        Me.btnAddPortfolioDone.Image = CType(resources.GetObject("btnAddPortfolioDone.Image"), System.Drawing.Image)
        Me.btnAddPortfolioDone.Location = New System.Drawing.Point(284, 49)
        Me.btnAddPortfolioDone.Name = "btnAddPortfolioDone"
        Me.btnAddPortfolioDone.Size = New System.Drawing.Size(91, 28)
        Me.btnAddPortfolioDone.TabIndex = 1
        Me.btnAddPortfolioDone.Text = "Confirm"
        Me.btnAddPortfolioDone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddPortfolioDone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddPortfolioDone.UseVisualStyleBackColor = False
        '
        'labDlgAddPortfolio
        '
        Me.labDlgAddPortfolio.AutoSize = True
        Me.labDlgAddPortfolio.Location = New System.Drawing.Point(13, 14)
        Me.labDlgAddPortfolio.Name = "labDlgAddPortfolio"
        Me.labDlgAddPortfolio.Size = New System.Drawing.Size(384, 15)
        Me.labDlgAddPortfolio.TabIndex = 0
        Me.labDlgAddPortfolio.Text = "New portfolio list name (no special character, cannot be changed later):"
        '
        'panDialogSetAlias
        '
        Me.panDialogSetAlias.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panDialogSetAlias.BackColor = System.Drawing.SystemColors.Control
        Me.panDialogSetAlias.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDialogSetAlias.Controls.Add(Me.labDlgSelectedName)
        Me.panDialogSetAlias.Controls.Add(Me.btnCancelSetAlias)
        Me.panDialogSetAlias.Controls.Add(Me.txtNewAlias)
        Me.panDialogSetAlias.Controls.Add(Me.btnSetAliasDone)
        Me.panDialogSetAlias.Controls.Add(Me.labDlgSetAlias)
        Me.panDialogSetAlias.Location = New System.Drawing.Point(142, 357)
        Me.panDialogSetAlias.Name = "panDialogSetAlias"
        Me.panDialogSetAlias.Size = New System.Drawing.Size(482, 102)
        Me.panDialogSetAlias.TabIndex = 42
        Me.panDialogSetAlias.Visible = False
        '
        'labDlgSelectedName
        '
        Me.labDlgSelectedName.AutoSize = True
        Me.labDlgSelectedName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDlgSelectedName.Location = New System.Drawing.Point(13, 34)
        Me.labDlgSelectedName.Name = "labDlgSelectedName"
        Me.labDlgSelectedName.Size = New System.Drawing.Size(78, 15)
        Me.labDlgSelectedName.TabIndex = 4
        Me.labDlgSelectedName.Text = "Not selected"
        '
        'btnCancelSetAlias
        '
        Me.btnCancelSetAlias.BackColor = System.Drawing.Color.Transparent
        Me.btnCancelSetAlias.Image = CType(resources.GetObject("btnCancelSetAlias.Image"), System.Drawing.Image)
        Me.btnCancelSetAlias.Location = New System.Drawing.Point(380, 59)
        Me.btnCancelSetAlias.Name = "btnCancelSetAlias"
        Me.btnCancelSetAlias.Size = New System.Drawing.Size(97, 28)
        Me.btnCancelSetAlias.TabIndex = 3
        Me.btnCancelSetAlias.Text = "Cancel"
        Me.btnCancelSetAlias.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelSetAlias.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelSetAlias.UseVisualStyleBackColor = False
        '
        'txtNewAlias
        '
        Me.txtNewAlias.Location = New System.Drawing.Point(3, 61)
        Me.txtNewAlias.MaxLength = 20
        Me.txtNewAlias.Name = "txtNewAlias"
        Me.txtNewAlias.Size = New System.Drawing.Size(278, 23)
        Me.txtNewAlias.TabIndex = 2
        '
        'btnSetAliasDone
        '
        Me.btnSetAliasDone.BackColor = System.Drawing.Color.Transparent
        Me.btnSetAliasDone.Image = CType(resources.GetObject("btnSetAliasDone.Image"), System.Drawing.Image)
        Me.btnSetAliasDone.Location = New System.Drawing.Point(282, 59)
        Me.btnSetAliasDone.Name = "btnSetAliasDone"
        Me.btnSetAliasDone.Size = New System.Drawing.Size(93, 28)
        Me.btnSetAliasDone.TabIndex = 1
        Me.btnSetAliasDone.Text = "Confirm"
        Me.btnSetAliasDone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetAliasDone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetAliasDone.UseVisualStyleBackColor = False
        '
        'labDlgSetAlias
        '
        Me.labDlgSetAlias.AutoSize = True
        Me.labDlgSetAlias.Location = New System.Drawing.Point(13, 14)
        Me.labDlgSetAlias.Name = "labDlgSetAlias"
        Me.labDlgSetAlias.Size = New System.Drawing.Size(107, 15)
        Me.labDlgSetAlias.TabIndex = 0
        Me.labDlgSetAlias.Text = "Set or modify alias:"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnTickerDown)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnTickerUp)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSeparator)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSetAPIKey)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(657, 107)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(337, 32)
        Me.FlowLayoutPanel2.TabIndex = 45
        '
        'btnTickerDown
        '
        Me.btnTickerDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTickerDown.AutoSize = True
        Me.btnTickerDown.Image = CType(resources.GetObject("btnTickerDown.Image"), System.Drawing.Image)
        Me.btnTickerDown.Location = New System.Drawing.Point(265, 0)
        Me.btnTickerDown.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnTickerDown.Name = "btnTickerDown"
        Me.btnTickerDown.Size = New System.Drawing.Size(72, 32)
        Me.btnTickerDown.TabIndex = 29
        Me.btnTickerDown.Text = "Down"
        Me.btnTickerDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTickerDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTickerDown.UseVisualStyleBackColor = True
        '
        'btnTickerUp
        '
        Me.btnTickerUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTickerUp.AutoSize = True
        Me.btnTickerUp.Image = CType(resources.GetObject("btnTickerUp.Image"), System.Drawing.Image)
        Me.btnTickerUp.Location = New System.Drawing.Point(196, 0)
        Me.btnTickerUp.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnTickerUp.Name = "btnTickerUp"
        Me.btnTickerUp.Size = New System.Drawing.Size(66, 32)
        Me.btnTickerUp.TabIndex = 28
        Me.btnTickerUp.Text = "Up"
        Me.btnTickerUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTickerUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTickerUp.UseVisualStyleBackColor = True
        '
        'btnSeparator
        '
        Me.btnSeparator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSeparator.AutoSize = True
        Me.btnSeparator.Image = CType(resources.GetObject("btnSeparator.Image"), System.Drawing.Image)
        Me.btnSeparator.Location = New System.Drawing.Point(95, 0)
        Me.btnSeparator.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnSeparator.Name = "btnSeparator"
        Me.btnSeparator.Size = New System.Drawing.Size(98, 32)
        Me.btnSeparator.TabIndex = 41
        Me.btnSeparator.Text = "Separator"
        Me.btnSeparator.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSeparator.UseVisualStyleBackColor = True
        '
        'btnSetAPIKey
        '
        Me.btnSetAPIKey.AutoSize = True
        Me.btnSetAPIKey.Image = CType(resources.GetObject("btnSetAPIKey.Image"), System.Drawing.Image)
        Me.btnSetAPIKey.Location = New System.Drawing.Point(59, 0)
        Me.btnSetAPIKey.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.btnSetAPIKey.Name = "btnSetAPIKey"
        Me.btnSetAPIKey.Size = New System.Drawing.Size(30, 32)
        Me.btnSetAPIKey.TabIndex = 46
        Me.btnSetAPIKey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetAPIKey.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetAPIKey.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnAddCrypto)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnRemoveFromTicker)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnSetAlias)
        Me.FlowLayoutPanel1.Controls.Add(Me.barFontSize)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnSort)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(5, 107)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(497, 31)
        Me.FlowLayoutPanel1.TabIndex = 44
        '
        'btnAddCrypto
        '
        Me.btnAddCrypto.AutoSize = True
        Me.btnAddCrypto.Image = CType(resources.GetObject("btnAddCrypto.Image"), System.Drawing.Image)
        Me.btnAddCrypto.Location = New System.Drawing.Point(0, 0)
        Me.btnAddCrypto.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnAddCrypto.Name = "btnAddCrypto"
        Me.btnAddCrypto.Size = New System.Drawing.Size(68, 32)
        Me.btnAddCrypto.TabIndex = 38
        Me.btnAddCrypto.Text = "Add"
        Me.btnAddCrypto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddCrypto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddCrypto.UseVisualStyleBackColor = True
        '
        'btnRemoveFromTicker
        '
        Me.btnRemoveFromTicker.AutoSize = True
        Me.btnRemoveFromTicker.BackColor = System.Drawing.Color.Transparent
        Me.btnRemoveFromTicker.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnRemoveFromTicker.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnRemoveFromTicker.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnRemoveFromTicker.Image = CType(resources.GetObject("btnRemoveFromTicker.Image"), System.Drawing.Image)
        Me.btnRemoveFromTicker.Location = New System.Drawing.Point(71, 0)
        Me.btnRemoveFromTicker.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnRemoveFromTicker.Name = "btnRemoveFromTicker"
        Me.btnRemoveFromTicker.Size = New System.Drawing.Size(68, 32)
        Me.btnRemoveFromTicker.TabIndex = 7
        Me.btnRemoveFromTicker.Text = "Delete"
        Me.btnRemoveFromTicker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRemoveFromTicker.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRemoveFromTicker.UseVisualStyleBackColor = False
        '
        'btnSetAlias
        '
        Me.btnSetAlias.AutoSize = True
        Me.btnSetAlias.Image = CType(resources.GetObject("btnSetAlias.Image"), System.Drawing.Image)
        Me.btnSetAlias.Location = New System.Drawing.Point(147, 0)
        Me.btnSetAlias.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.btnSetAlias.Name = "btnSetAlias"
        Me.btnSetAlias.Size = New System.Drawing.Size(99, 32)
        Me.btnSetAlias.TabIndex = 42
        Me.btnSetAlias.Text = "Set alias"
        Me.btnSetAlias.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSetAlias.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSetAlias.UseVisualStyleBackColor = True
        '
        'barFontSize
        '
        Me.barFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.barFontSize.Location = New System.Drawing.Point(252, 3)
        Me.barFontSize.Maximum = 18
        Me.barFontSize.Minimum = 8
        Me.barFontSize.Name = "barFontSize"
        Me.barFontSize.Size = New System.Drawing.Size(62, 45)
        Me.barFontSize.TabIndex = 45
        Me.barFontSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.barFontSize.Value = 9
        Me.barFontSize.Visible = False
        '
        'btnSort
        '
        Me.btnSort.AutoSize = True
        Me.btnSort.Image = CType(resources.GetObject("btnSort.Image"), System.Drawing.Image)
        Me.btnSort.Location = New System.Drawing.Point(322, 0)
        Me.btnSort.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnSort.Name = "btnSort"
        Me.btnSort.Size = New System.Drawing.Size(73, 32)
        Me.btnSort.TabIndex = 43
        Me.btnSort.Text = "Sort"
        Me.btnSort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSort.UseVisualStyleBackColor = True
        Me.btnSort.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(398, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 18)
        Me.Button1.TabIndex = 44
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'panSummary
        '
        Me.panSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panSummary.BackColor = System.Drawing.SystemColors.Control
        Me.panSummary.Controls.Add(Me.labTotalBalance)
        Me.panSummary.Location = New System.Drawing.Point(6, 499)
        Me.panSummary.Name = "panSummary"
        Me.panSummary.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.panSummary.Size = New System.Drawing.Size(988, 27)
        Me.panSummary.TabIndex = 40
        '
        'labTotalBalance
        '
        Me.labTotalBalance.AutoSize = True
        Me.labTotalBalance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTotalBalance.Location = New System.Drawing.Point(3, 6)
        Me.labTotalBalance.Name = "labTotalBalance"
        Me.labTotalBalance.Size = New System.Drawing.Size(138, 15)
        Me.labTotalBalance.TabIndex = 0
        Me.labTotalBalance.Tag = "system"
        Me.labTotalBalance.Text = "Total Estimated Balance :"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.panMyData)
        Me.Panel3.Controls.Add(Me.btnTrade)
        Me.Panel3.Controls.Add(Me.btnCoinInfo)
        Me.Panel3.Controls.Add(Me.labExcName)
        Me.Panel3.Controls.Add(Me.picExc)
        Me.Panel3.Controls.Add(Me.labCoinName)
        Me.Panel3.Controls.Add(Me.picCoin)
        Me.Panel3.Location = New System.Drawing.Point(6, 35)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(988, 70)
        Me.Panel3.TabIndex = 37
        '
        'panMyData
        '
        Me.panMyData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panMyData.AutoSize = True
        Me.panMyData.Controls.Add(Me.labMyAmount)
        Me.panMyData.Controls.Add(Me.txtMyAmount)
        Me.panMyData.Controls.Add(Me.labMyPrice)
        Me.panMyData.Controls.Add(Me.txtMyPrice)
        Me.panMyData.Controls.Add(Me.labMyNote)
        Me.panMyData.Controls.Add(Me.txtMyNote)
        Me.panMyData.Controls.Add(Me.btnSetMyAmount)
        Me.panMyData.Controls.Add(Me.btnCalcAverage)
        Me.panMyData.Location = New System.Drawing.Point(0, 38)
        Me.panMyData.Name = "panMyData"
        Me.panMyData.Size = New System.Drawing.Size(573, 32)
        Me.panMyData.TabIndex = 13
        Me.panMyData.Visible = False
        '
        'labMyAmount
        '
        Me.labMyAmount.AutoSize = True
        Me.labMyAmount.Location = New System.Drawing.Point(3, 5)
        Me.labMyAmount.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.labMyAmount.Name = "labMyAmount"
        Me.labMyAmount.Size = New System.Drawing.Size(72, 15)
        Me.labMyAmount.TabIndex = 8
        Me.labMyAmount.Text = "My amount:"
        '
        'txtMyAmount
        '
        Me.txtMyAmount.Location = New System.Drawing.Point(81, 3)
        Me.txtMyAmount.MaxLength = 20
        Me.txtMyAmount.Name = "txtMyAmount"
        Me.txtMyAmount.Size = New System.Drawing.Size(67, 23)
        Me.txtMyAmount.TabIndex = 9
        Me.txtMyAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labMyPrice
        '
        Me.labMyPrice.AutoSize = True
        Me.labMyPrice.Location = New System.Drawing.Point(154, 5)
        Me.labMyPrice.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.labMyPrice.Name = "labMyPrice"
        Me.labMyPrice.Size = New System.Drawing.Size(56, 15)
        Me.labMyPrice.TabIndex = 8
        Me.labMyPrice.Text = "My price:"
        '
        'txtMyPrice
        '
        Me.txtMyPrice.Location = New System.Drawing.Point(216, 3)
        Me.txtMyPrice.MaxLength = 20
        Me.txtMyPrice.Name = "txtMyPrice"
        Me.txtMyPrice.Size = New System.Drawing.Size(80, 23)
        Me.txtMyPrice.TabIndex = 9
        Me.txtMyPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labMyNote
        '
        Me.labMyNote.AutoSize = True
        Me.labMyNote.Location = New System.Drawing.Point(302, 5)
        Me.labMyNote.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.labMyNote.Name = "labMyNote"
        Me.labMyNote.Size = New System.Drawing.Size(36, 15)
        Me.labMyNote.TabIndex = 11
        Me.labMyNote.Text = "Note:"
        '
        'txtMyNote
        '
        Me.txtMyNote.BackColor = System.Drawing.Color.Ivory
        Me.txtMyNote.Location = New System.Drawing.Point(344, 3)
        Me.txtMyNote.MaxLength = 50
        Me.txtMyNote.Name = "txtMyNote"
        Me.txtMyNote.Size = New System.Drawing.Size(100, 23)
        Me.txtMyNote.TabIndex = 12
        '
        'btnSetMyAmount
        '
        Me.btnSetMyAmount.Image = CType(resources.GetObject("btnSetMyAmount.Image"), System.Drawing.Image)
        Me.btnSetMyAmount.Location = New System.Drawing.Point(450, 2)
        Me.btnSetMyAmount.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnSetMyAmount.Name = "btnSetMyAmount"
        Me.btnSetMyAmount.Size = New System.Drawing.Size(25, 25)
        Me.btnSetMyAmount.TabIndex = 10
        Me.btnSetMyAmount.UseVisualStyleBackColor = True
        '
        'btnCalcAverage
        '
        Me.btnCalcAverage.Location = New System.Drawing.Point(481, 2)
        Me.btnCalcAverage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.btnCalcAverage.Name = "btnCalcAverage"
        Me.btnCalcAverage.Size = New System.Drawing.Size(69, 25)
        Me.btnCalcAverage.TabIndex = 13
        Me.btnCalcAverage.Text = "Calc."
        Me.btnCalcAverage.UseVisualStyleBackColor = True
        Me.btnCalcAverage.Visible = False
        '
        'btnTrade
        '
        Me.btnTrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTrade.AutoSize = True
        Me.btnTrade.FlatAppearance.BorderSize = 0
        Me.btnTrade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTrade.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTrade.ForeColor = System.Drawing.Color.Blue
        Me.btnTrade.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTrade.ImageKey = "(없음)"
        Me.btnTrade.Location = New System.Drawing.Point(738, 12)
        Me.btnTrade.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.btnTrade.Name = "btnTrade"
        Me.btnTrade.Size = New System.Drawing.Size(78, 40)
        Me.btnTrade.TabIndex = 12
        Me.btnTrade.Text = "Trade"
        Me.btnTrade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTrade.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTrade.UseVisualStyleBackColor = True
        Me.btnTrade.Visible = False
        '
        'btnCoinInfo
        '
        Me.btnCoinInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCoinInfo.AutoSize = True
        Me.btnCoinInfo.FlatAppearance.BorderSize = 0
        Me.btnCoinInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoinInfo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCoinInfo.ForeColor = System.Drawing.Color.Blue
        Me.btnCoinInfo.Image = CType(resources.GetObject("btnCoinInfo.Image"), System.Drawing.Image)
        Me.btnCoinInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCoinInfo.Location = New System.Drawing.Point(723, 12)
        Me.btnCoinInfo.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.btnCoinInfo.Name = "btnCoinInfo"
        Me.btnCoinInfo.Size = New System.Drawing.Size(88, 40)
        Me.btnCoinInfo.TabIndex = 11
        Me.btnCoinInfo.Text = "Coin Info"
        Me.btnCoinInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCoinInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCoinInfo.UseVisualStyleBackColor = True
        Me.btnCoinInfo.Visible = False
        '
        'labExcName
        '
        Me.labExcName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labExcName.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.labExcName.LinkColor = System.Drawing.Color.Blue
        Me.labExcName.Location = New System.Drawing.Point(824, 47)
        Me.labExcName.Name = "labExcName"
        Me.labExcName.Size = New System.Drawing.Size(160, 18)
        Me.labExcName.TabIndex = 5
        Me.labExcName.TabStop = True
        Me.labExcName.Text = "AlsaLor"
        Me.labExcName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labExcName.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'picExc
        '
        Me.picExc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picExc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picExc.Location = New System.Drawing.Point(824, 2)
        Me.picExc.Name = "picExc"
        Me.picExc.Size = New System.Drawing.Size(160, 54)
        Me.picExc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picExc.TabIndex = 6
        Me.picExc.TabStop = False
        '
        'labCoinName
        '
        Me.labCoinName.AutoSize = True
        Me.labCoinName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labCoinName.Location = New System.Drawing.Point(33, 14)
        Me.labCoinName.Name = "labCoinName"
        Me.labCoinName.Size = New System.Drawing.Size(241, 15)
        Me.labCoinName.TabIndex = 4
        Me.labCoinName.Text = "Please select cryptocurrency from the list."
        '
        'picCoin
        '
        Me.picCoin.Location = New System.Drawing.Point(11, 13)
        Me.picCoin.Name = "picCoin"
        Me.picCoin.Size = New System.Drawing.Size(16, 16)
        Me.picCoin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCoin.TabIndex = 7
        Me.picCoin.TabStop = False
        '
        'btnDeletePortfolio
        '
        Me.btnDeletePortfolio.Image = CType(resources.GetObject("btnDeletePortfolio.Image"), System.Drawing.Image)
        Me.btnDeletePortfolio.Location = New System.Drawing.Point(537, 5)
        Me.btnDeletePortfolio.Name = "btnDeletePortfolio"
        Me.btnDeletePortfolio.Size = New System.Drawing.Size(25, 25)
        Me.btnDeletePortfolio.TabIndex = 34
        Me.btnDeletePortfolio.UseVisualStyleBackColor = True
        '
        'btnAddPortfolio
        '
        Me.btnAddPortfolio.Image = CType(resources.GetObject("btnAddPortfolio.Image"), System.Drawing.Image)
        Me.btnAddPortfolio.Location = New System.Drawing.Point(508, 5)
        Me.btnAddPortfolio.Name = "btnAddPortfolio"
        Me.btnAddPortfolio.Size = New System.Drawing.Size(25, 25)
        Me.btnAddPortfolio.TabIndex = 33
        Me.btnAddPortfolio.UseVisualStyleBackColor = True
        '
        'cboPortfolio
        '
        Me.cboPortfolio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPortfolio.FormattingEnabled = True
        Me.cboPortfolio.Location = New System.Drawing.Point(78, 6)
        Me.cboPortfolio.Name = "cboPortfolio"
        Me.cboPortfolio.Size = New System.Drawing.Size(424, 23)
        Me.cboPortfolio.TabIndex = 0
        '
        'labPortfolio
        '
        Me.labPortfolio.AutoSize = True
        Me.labPortfolio.Location = New System.Drawing.Point(3, 9)
        Me.labPortfolio.Name = "labPortfolio"
        Me.labPortfolio.Size = New System.Drawing.Size(59, 15)
        Me.labPortfolio.TabIndex = 31
        Me.labPortfolio.Text = "Portfolio: "
        '
        'listTicker
        '
        Me.listTicker.AllowColumnReorder = True
        Me.listTicker.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listTicker.CheckBoxes = True
        Me.listTicker.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTickerName, Me.colTickerExchange, Me.colTickerDesc, Me.colTickerSymbol, Me.colTickerBase, Me.colTickerQuote, Me.colTickerAmount, Me.colTickerTotal, Me.colTickerPrice, Me.colTickerUSD, Me.colTickerMyPrice, Me.colTickerMyProfit, Me.colTickerNote, Me.colTickerChange, Me.colTickerVolume, Me.colTickerLocal})
        Me.listTicker.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.listTicker.FullRowSelect = True
        Me.listTicker.GridLines = True
        Me.listTicker.HideSelection = False
        Me.listTicker.LabelWrap = False
        Me.listTicker.Location = New System.Drawing.Point(5, 142)
        Me.listTicker.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.listTicker.MultiSelect = False
        Me.listTicker.Name = "listTicker"
        Me.listTicker.ShowGroups = False
        Me.listTicker.ShowItemToolTips = True
        Me.listTicker.Size = New System.Drawing.Size(988, 354)
        Me.listTicker.TabIndex = 27
        Me.listTicker.UseCompatibleStateImageBehavior = False
        Me.listTicker.View = System.Windows.Forms.View.Details
        '
        'colTickerName
        '
        Me.colTickerName.Text = "Show/Name"
        Me.colTickerName.Width = 100
        '
        'colTickerExchange
        '
        Me.colTickerExchange.Text = "Exchange"
        Me.colTickerExchange.Width = 80
        '
        'colTickerDesc
        '
        Me.colTickerDesc.Text = "Description"
        Me.colTickerDesc.Width = 100
        '
        'colTickerSymbol
        '
        Me.colTickerSymbol.DisplayIndex = 11
        Me.colTickerSymbol.Text = "Symbol"
        '
        'colTickerBase
        '
        Me.colTickerBase.DisplayIndex = 9
        Me.colTickerBase.Text = "Base"
        Me.colTickerBase.Width = 40
        '
        'colTickerQuote
        '
        Me.colTickerQuote.DisplayIndex = 10
        Me.colTickerQuote.Text = "Quote"
        Me.colTickerQuote.Width = 40
        '
        'colTickerAmount
        '
        Me.colTickerAmount.DisplayIndex = 4
        Me.colTickerAmount.Text = "My amount"
        Me.colTickerAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerAmount.Width = 80
        '
        'colTickerTotal
        '
        Me.colTickerTotal.Text = "My total"
        Me.colTickerTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerTotal.Width = 110
        '
        'colTickerPrice
        '
        Me.colTickerPrice.DisplayIndex = 3
        Me.colTickerPrice.Text = "Price"
        Me.colTickerPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerPrice.Width = 110
        '
        'colTickerUSD
        '
        Me.colTickerUSD.DisplayIndex = 12
        Me.colTickerUSD.Text = "My USD($)"
        Me.colTickerUSD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerUSD.Width = 80
        '
        'colTickerMyPrice
        '
        Me.colTickerMyPrice.DisplayIndex = 5
        Me.colTickerMyPrice.Text = "My price"
        Me.colTickerMyPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerMyPrice.Width = 80
        '
        'colTickerMyProfit
        '
        Me.colTickerMyProfit.DisplayIndex = 6
        Me.colTickerMyProfit.Text = "My profit"
        Me.colTickerMyProfit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerMyProfit.Width = 100
        '
        'colTickerNote
        '
        Me.colTickerNote.DisplayIndex = 8
        Me.colTickerNote.Text = "Note"
        Me.colTickerNote.Width = 100
        '
        'colTickerChange
        '
        Me.colTickerChange.Text = "Change"
        Me.colTickerChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerChange.Width = 100
        '
        'colTickerVolume
        '
        Me.colTickerVolume.Text = "Volume"
        '
        'colTickerLocal
        '
        Me.colTickerLocal.Text = "In USD"
        Me.colTickerLocal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTickerLocal.Width = 80
        '
        'tabMarket
        '
        Me.tabMarket.Controls.Add(Me.wbm)
        Me.tabMarket.Controls.Add(Me.wbmTools)
        Me.tabMarket.ImageIndex = 7
        Me.tabMarket.Location = New System.Drawing.Point(4, 24)
        Me.tabMarket.Margin = New System.Windows.Forms.Padding(0)
        Me.tabMarket.Name = "tabMarket"
        Me.tabMarket.Size = New System.Drawing.Size(1000, 529)
        Me.tabMarket.TabIndex = 5
        Me.tabMarket.Text = "Market"
        Me.tabMarket.UseVisualStyleBackColor = True
        '
        'wbm
        '
        Me.wbm.AllowExternalDrop = False
        Me.wbm.CreationProperties = Nothing
        Me.wbm.DefaultBackgroundColor = System.Drawing.Color.White
        Me.wbm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbm.Location = New System.Drawing.Point(0, 27)
        Me.wbm.Name = "wbm"
        Me.wbm.Size = New System.Drawing.Size(1000, 502)
        Me.wbm.TabIndex = 4
        Me.wbm.Tag = "wbm"
        Me.wbm.ZoomFactor = 1R
        '
        'wbmTools
        '
        Me.wbmTools.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.wbmTools.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.wbmTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.wbmBtnBack, Me.wbmBtnForward, Me.wbmBtnRefresh, Me.ToolStripSeparator3, Me.wbmBtnFront, Me.ToolStripSeparator4, Me.ToolStripLabel1})
        Me.wbmTools.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.wbmTools.Location = New System.Drawing.Point(0, 0)
        Me.wbmTools.Name = "wbmTools"
        Me.wbmTools.Padding = New System.Windows.Forms.Padding(0)
        Me.wbmTools.Size = New System.Drawing.Size(1000, 27)
        Me.wbmTools.TabIndex = 3
        Me.wbmTools.Text = "BrowserControl"
        '
        'wbmBtnBack
        '
        Me.wbmBtnBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbmBtnBack.Image = CType(resources.GetObject("wbmBtnBack.Image"), System.Drawing.Image)
        Me.wbmBtnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbmBtnBack.Name = "wbmBtnBack"
        Me.wbmBtnBack.Size = New System.Drawing.Size(24, 24)
        Me.wbmBtnBack.Text = "Back"
        '
        'wbmBtnForward
        '
        Me.wbmBtnForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbmBtnForward.Image = CType(resources.GetObject("wbmBtnForward.Image"), System.Drawing.Image)
        Me.wbmBtnForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbmBtnForward.Name = "wbmBtnForward"
        Me.wbmBtnForward.Size = New System.Drawing.Size(24, 24)
        Me.wbmBtnForward.Text = "Forward"
        '
        'wbmBtnRefresh
        '
        Me.wbmBtnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbmBtnRefresh.Image = CType(resources.GetObject("wbmBtnRefresh.Image"), System.Drawing.Image)
        Me.wbmBtnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbmBtnRefresh.Name = "wbmBtnRefresh"
        Me.wbmBtnRefresh.Size = New System.Drawing.Size(24, 24)
        Me.wbmBtnRefresh.Text = "Refresh"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'wbmBtnFront
        '
        Me.wbmBtnFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.wbmBtnFront.Image = CType(resources.GetObject("wbmBtnFront.Image"), System.Drawing.Image)
        Me.wbmBtnFront.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.wbmBtnFront.Name = "wbmBtnFront"
        Me.wbmBtnFront.Size = New System.Drawing.Size(24, 24)
        Me.wbmBtnFront.Text = "Front"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(50, 15)
        '
        'tabConditional
        '
        Me.tabConditional.Controls.Add(Me.btnModifyCond)
        Me.tabConditional.Controls.Add(Me.panBlank1)
        Me.tabConditional.Controls.Add(Me.panCondEditor)
        Me.tabConditional.Controls.Add(Me.labCondStepPS)
        Me.tabConditional.Controls.Add(Me.labCondStep2)
        Me.tabConditional.Controls.Add(Me.labCondStep1)
        Me.tabConditional.Controls.Add(Me.btnRemoveCond)
        Me.tabConditional.Controls.Add(Me.splitAlarm)
        Me.tabConditional.ImageIndex = 1
        Me.tabConditional.Location = New System.Drawing.Point(4, 24)
        Me.tabConditional.Name = "tabConditional"
        Me.tabConditional.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConditional.Size = New System.Drawing.Size(1000, 529)
        Me.tabConditional.TabIndex = 3
        Me.tabConditional.Text = "Alarm"
        Me.tabConditional.UseVisualStyleBackColor = True
        '
        'btnModifyCond
        '
        Me.btnModifyCond.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModifyCond.Image = CType(resources.GetObject("btnModifyCond.Image"), System.Drawing.Image)
        Me.btnModifyCond.Location = New System.Drawing.Point(772, 31)
        Me.btnModifyCond.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnModifyCond.Name = "btnModifyCond"
        Me.btnModifyCond.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnModifyCond.Size = New System.Drawing.Size(109, 32)
        Me.btnModifyCond.TabIndex = 23
        Me.btnModifyCond.Text = "Modify"
        Me.btnModifyCond.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnModifyCond.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnModifyCond.UseVisualStyleBackColor = True
        '
        'panBlank1
        '
        Me.panBlank1.Controls.Add(Me.chkConditional)
        Me.panBlank1.Location = New System.Drawing.Point(9, 8)
        Me.panBlank1.Name = "panBlank1"
        Me.panBlank1.Size = New System.Drawing.Size(280, 37)
        Me.panBlank1.TabIndex = 22
        '
        'chkConditional
        '
        Me.chkConditional.AutoSize = True
        Me.chkConditional.Location = New System.Drawing.Point(10, 10)
        Me.chkConditional.Name = "chkConditional"
        Me.chkConditional.Size = New System.Drawing.Size(99, 19)
        Me.chkConditional.TabIndex = 12
        Me.chkConditional.Text = "Enable alarms"
        Me.chkConditional.UseVisualStyleBackColor = True
        '
        'panCondEditor
        '
        Me.panCondEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCondEditor.Controls.Add(Me.btnModifyCondDone)
        Me.panCondEditor.Controls.Add(Me.txtMessage)
        Me.panCondEditor.Controls.Add(Me.labMessage)
        Me.panCondEditor.Controls.Add(Me.btnCondMake)
        Me.panCondEditor.Controls.Add(Me.labCondCoin)
        Me.panCondEditor.Controls.Add(Me.txtCondValue)
        Me.panCondEditor.Controls.Add(Me.cboCondPost)
        Me.panCondEditor.Controls.Add(Me.cboCondPre)
        Me.panCondEditor.Location = New System.Drawing.Point(9, 429)
        Me.panCondEditor.Name = "panCondEditor"
        Me.panCondEditor.Size = New System.Drawing.Size(985, 94)
        Me.panCondEditor.TabIndex = 21
        '
        'btnModifyCondDone
        '
        Me.btnModifyCondDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModifyCondDone.Enabled = False
        Me.btnModifyCondDone.Image = CType(resources.GetObject("btnModifyCondDone.Image"), System.Drawing.Image)
        Me.btnModifyCondDone.Location = New System.Drawing.Point(866, 49)
        Me.btnModifyCondDone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnModifyCondDone.Name = "btnModifyCondDone"
        Me.btnModifyCondDone.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnModifyCondDone.Size = New System.Drawing.Size(116, 33)
        Me.btnModifyCondDone.TabIndex = 21
        Me.btnModifyCondDone.Text = "Save"
        Me.btnModifyCondDone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnModifyCondDone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnModifyCondDone.UseVisualStyleBackColor = True
        Me.btnModifyCondDone.Visible = False
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.Color.Ivory
        Me.txtMessage.Location = New System.Drawing.Point(473, 33)
        Me.txtMessage.MaxLength = 40
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(263, 23)
        Me.txtMessage.TabIndex = 20
        '
        'labMessage
        '
        Me.labMessage.AutoSize = True
        Me.labMessage.Location = New System.Drawing.Point(411, 37)
        Me.labMessage.Name = "labMessage"
        Me.labMessage.Size = New System.Drawing.Size(36, 15)
        Me.labMessage.TabIndex = 19
        Me.labMessage.Text = "Note:"
        '
        'btnCondMake
        '
        Me.btnCondMake.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCondMake.Image = CType(resources.GetObject("btnCondMake.Image"), System.Drawing.Image)
        Me.btnCondMake.Location = New System.Drawing.Point(866, 8)
        Me.btnCondMake.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCondMake.Name = "btnCondMake"
        Me.btnCondMake.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnCondMake.Size = New System.Drawing.Size(116, 33)
        Me.btnCondMake.TabIndex = 10
        Me.btnCondMake.Text = "Make alarm"
        Me.btnCondMake.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCondMake.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCondMake.UseVisualStyleBackColor = True
        '
        'labCondCoin
        '
        Me.labCondCoin.AutoSize = True
        Me.labCondCoin.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.labCondCoin.Location = New System.Drawing.Point(3, 8)
        Me.labCondCoin.Name = "labCondCoin"
        Me.labCondCoin.Size = New System.Drawing.Size(186, 15)
        Me.labCondCoin.TabIndex = 18
        Me.labCondCoin.Text = "Choose the cryptocurrency first."
        '
        'txtCondValue
        '
        Me.txtCondValue.Location = New System.Drawing.Point(230, 33)
        Me.txtCondValue.Name = "txtCondValue"
        Me.txtCondValue.Size = New System.Drawing.Size(137, 23)
        Me.txtCondValue.TabIndex = 14
        Me.txtCondValue.Text = "0"
        Me.txtCondValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCondValue.WordWrap = False
        '
        'cboCondPost
        '
        Me.cboCondPost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondPost.DropDownWidth = 550
        Me.cboCondPost.Items.AddRange(New Object() {"Change the block style to 'Notice'", "Change the block style to 'Caution'", "Change the block style to 'Remark'", "Show alert message once", "Play alert sound type-1 once", "Play alert sound type-2 once", "Change the block style to 'Profit'", "Change the block style to 'Loss'", "Run .exe file or command once"})
        Me.cboCondPost.Location = New System.Drawing.Point(6, 62)
        Me.cboCondPost.Name = "cboCondPost"
        Me.cboCondPost.Size = New System.Drawing.Size(730, 23)
        Me.cboCondPost.TabIndex = 15
        '
        'cboCondPre
        '
        Me.cboCondPre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondPre.DropDownWidth = 500
        Me.cboCondPre.FormattingEnabled = True
        Me.cboCondPre.Items.AddRange(New Object() {"Price above", "Price below", "Price equal to", "Price gap (1cycle)", "Price gap (5cycle)", "Price gap (10cycle)", "Price gap (50cycle)", "Price gap (100cycle)", "Profit above", "Profit below", "Profit percentage above", "Profit percentage below", "Percentage change above", "Percentage change below", "Price change above", "Price change below"})
        Me.cboCondPre.Location = New System.Drawing.Point(6, 33)
        Me.cboCondPre.MaxDropDownItems = 12
        Me.cboCondPre.Name = "cboCondPre"
        Me.cboCondPre.Size = New System.Drawing.Size(218, 23)
        Me.cboCondPre.TabIndex = 16
        '
        'labCondStepPS
        '
        Me.labCondStepPS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labCondStepPS.AutoSize = True
        Me.labCondStepPS.Location = New System.Drawing.Point(127, 411)
        Me.labCondStepPS.Name = "labCondStepPS"
        Me.labCondStepPS.Size = New System.Drawing.Size(147, 15)
        Me.labCondStepPS.TabIndex = 19
        Me.labCondStepPS.Text = "Use raw value, not Satoshi."
        Me.labCondStepPS.Visible = False
        '
        'labCondStep2
        '
        Me.labCondStep2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labCondStep2.AutoSize = True
        Me.labCondStep2.Location = New System.Drawing.Point(8, 411)
        Me.labCondStep2.Name = "labCondStep2"
        Me.labCondStep2.Size = New System.Drawing.Size(109, 15)
        Me.labCondStep2.TabIndex = 17
        Me.labCondStep2.Text = "2. Set the condition"
        '
        'labCondStep1
        '
        Me.labCondStep1.AutoSize = True
        Me.labCondStep1.Location = New System.Drawing.Point(6, 48)
        Me.labCondStep1.Name = "labCondStep1"
        Me.labCondStep1.Size = New System.Drawing.Size(151, 15)
        Me.labCondStep1.TabIndex = 17
        Me.labCondStep1.Text = "1. Choose a cryptocurrency"
        '
        'btnRemoveCond
        '
        Me.btnRemoveCond.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveCond.Image = CType(resources.GetObject("btnRemoveCond.Image"), System.Drawing.Image)
        Me.btnRemoveCond.Location = New System.Drawing.Point(887, 31)
        Me.btnRemoveCond.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRemoveCond.Name = "btnRemoveCond"
        Me.btnRemoveCond.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.btnRemoveCond.Size = New System.Drawing.Size(107, 32)
        Me.btnRemoveCond.TabIndex = 11
        Me.btnRemoveCond.Text = "Delete"
        Me.btnRemoveCond.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRemoveCond.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRemoveCond.UseVisualStyleBackColor = True
        '
        'splitAlarm
        '
        Me.splitAlarm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitAlarm.Location = New System.Drawing.Point(9, 66)
        Me.splitAlarm.Name = "splitAlarm"
        '
        'splitAlarm.Panel1
        '
        Me.splitAlarm.Panel1.Controls.Add(Me.listCoinCond)
        '
        'splitAlarm.Panel2
        '
        Me.splitAlarm.Panel2.Controls.Add(Me.listCond)
        Me.splitAlarm.Size = New System.Drawing.Size(985, 342)
        Me.splitAlarm.SplitterDistance = 323
        Me.splitAlarm.TabIndex = 24
        '
        'listCoinCond
        '
        Me.listCoinCond.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCondLeftName, Me.colCondLeftExchange, Me.colCondLeftDesc})
        Me.listCoinCond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listCoinCond.FullRowSelect = True
        Me.listCoinCond.GridLines = True
        Me.listCoinCond.HideSelection = False
        Me.listCoinCond.LabelWrap = False
        Me.listCoinCond.Location = New System.Drawing.Point(0, 0)
        Me.listCoinCond.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.listCoinCond.MultiSelect = False
        Me.listCoinCond.Name = "listCoinCond"
        Me.listCoinCond.ShowGroups = False
        Me.listCoinCond.Size = New System.Drawing.Size(323, 342)
        Me.listCoinCond.TabIndex = 20
        Me.listCoinCond.UseCompatibleStateImageBehavior = False
        Me.listCoinCond.View = System.Windows.Forms.View.Details
        '
        'colCondLeftName
        '
        Me.colCondLeftName.Text = "Name"
        Me.colCondLeftName.Width = 112
        '
        'colCondLeftExchange
        '
        Me.colCondLeftExchange.Text = "Exchange"
        Me.colCondLeftExchange.Width = 100
        '
        'colCondLeftDesc
        '
        Me.colCondLeftDesc.Text = "Description"
        Me.colCondLeftDesc.Width = 101
        '
        'listCond
        '
        Me.listCond.CheckBoxes = True
        Me.listCond.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCondName, Me.colCondExchange, Me.colCondCondition, Me.colCondMessage})
        Me.listCond.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listCond.FullRowSelect = True
        Me.listCond.GridLines = True
        Me.listCond.HideSelection = False
        Me.listCond.LabelWrap = False
        Me.listCond.Location = New System.Drawing.Point(0, 0)
        Me.listCond.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.listCond.MultiSelect = False
        Me.listCond.Name = "listCond"
        Me.listCond.ShowGroups = False
        Me.listCond.ShowItemToolTips = True
        Me.listCond.Size = New System.Drawing.Size(658, 342)
        Me.listCond.TabIndex = 9
        Me.listCond.UseCompatibleStateImageBehavior = False
        Me.listCond.View = System.Windows.Forms.View.Details
        '
        'colCondName
        '
        Me.colCondName.Text = "Name"
        Me.colCondName.Width = 112
        '
        'colCondExchange
        '
        Me.colCondExchange.Text = "Exchange"
        Me.colCondExchange.Width = 90
        '
        'colCondCondition
        '
        Me.colCondCondition.Text = "Condition"
        Me.colCondCondition.Width = 500
        '
        'colCondMessage
        '
        Me.colCondMessage.Text = "Note"
        Me.colCondMessage.Width = 200
        '
        'tabPreference
        '
        Me.tabPreference.AutoScroll = True
        Me.tabPreference.Controls.Add(Me.boxAdvanced)
        Me.tabPreference.Controls.Add(Me.boxData)
        Me.tabPreference.Controls.Add(Me.boxTemplate)
        Me.tabPreference.Controls.Add(Me.boxDisplay)
        Me.tabPreference.Controls.Add(Me.boxApplication)
        Me.tabPreference.ImageIndex = 2
        Me.tabPreference.Location = New System.Drawing.Point(4, 24)
        Me.tabPreference.Name = "tabPreference"
        Me.tabPreference.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPreference.Size = New System.Drawing.Size(1000, 529)
        Me.tabPreference.TabIndex = 1
        Me.tabPreference.Text = "Settings"
        Me.tabPreference.UseVisualStyleBackColor = True
        '
        'boxAdvanced
        '
        Me.boxAdvanced.Controls.Add(Me.chkSendStatistics)
        Me.boxAdvanced.Controls.Add(Me.btnMoreAdvancedSettings)
        Me.boxAdvanced.Controls.Add(Me.btnChangeAlarmSounds)
        Me.boxAdvanced.Controls.Add(Me.btnIgnoreExchange)
        Me.boxAdvanced.Controls.Add(Me.btnCustomIcons)
        Me.boxAdvanced.Controls.Add(Me.btnCustomExchanges)
        Me.boxAdvanced.Controls.Add(Me.btnSupplement)
        Me.boxAdvanced.Location = New System.Drawing.Point(39, 660)
        Me.boxAdvanced.Margin = New System.Windows.Forms.Padding(3, 3, 3, 20)
        Me.boxAdvanced.Name = "boxAdvanced"
        Me.boxAdvanced.Size = New System.Drawing.Size(658, 141)
        Me.boxAdvanced.TabIndex = 25
        Me.boxAdvanced.TabStop = False
        Me.boxAdvanced.Text = "Advanced settings"
        '
        'chkSendStatistics
        '
        Me.chkSendStatistics.AutoSize = True
        Me.chkSendStatistics.Location = New System.Drawing.Point(58, 107)
        Me.chkSendStatistics.Name = "chkSendStatistics"
        Me.chkSendStatistics.Size = New System.Drawing.Size(413, 19)
        Me.chkSendStatistics.TabIndex = 4
        Me.chkSendStatistics.Text = "Share anonymous usage statistics with AlsaLor to improve user experience."
        Me.chkSendStatistics.UseVisualStyleBackColor = True
        '
        'btnMoreAdvancedSettings
        '
        Me.btnMoreAdvancedSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoreAdvancedSettings.Location = New System.Drawing.Point(420, 66)
        Me.btnMoreAdvancedSettings.Name = "btnMoreAdvancedSettings"
        Me.btnMoreAdvancedSettings.Size = New System.Drawing.Size(175, 26)
        Me.btnMoreAdvancedSettings.TabIndex = 3
        Me.btnMoreAdvancedSettings.Text = "More advanced settings.."
        Me.btnMoreAdvancedSettings.UseVisualStyleBackColor = True
        '
        'btnChangeAlarmSounds
        '
        Me.btnChangeAlarmSounds.Location = New System.Drawing.Point(239, 66)
        Me.btnChangeAlarmSounds.Name = "btnChangeAlarmSounds"
        Me.btnChangeAlarmSounds.Size = New System.Drawing.Size(175, 26)
        Me.btnChangeAlarmSounds.TabIndex = 2
        Me.btnChangeAlarmSounds.Text = "Change alarm sounds"
        Me.btnChangeAlarmSounds.UseVisualStyleBackColor = True
        '
        'btnIgnoreExchange
        '
        Me.btnIgnoreExchange.Location = New System.Drawing.Point(57, 66)
        Me.btnIgnoreExchange.Name = "btnIgnoreExchange"
        Me.btnIgnoreExchange.Size = New System.Drawing.Size(175, 26)
        Me.btnIgnoreExchange.TabIndex = 1
        Me.btnIgnoreExchange.Text = "Skip load specific exchanges"
        Me.btnIgnoreExchange.UseVisualStyleBackColor = True
        '
        'btnCustomIcons
        '
        Me.btnCustomIcons.Location = New System.Drawing.Point(420, 32)
        Me.btnCustomIcons.Name = "btnCustomIcons"
        Me.btnCustomIcons.Size = New System.Drawing.Size(175, 26)
        Me.btnCustomIcons.TabIndex = 0
        Me.btnCustomIcons.Text = "Custom icons"
        Me.btnCustomIcons.UseVisualStyleBackColor = True
        '
        'btnCustomExchanges
        '
        Me.btnCustomExchanges.Location = New System.Drawing.Point(239, 32)
        Me.btnCustomExchanges.Name = "btnCustomExchanges"
        Me.btnCustomExchanges.Size = New System.Drawing.Size(175, 26)
        Me.btnCustomExchanges.TabIndex = 0
        Me.btnCustomExchanges.Text = "Custom exchanges"
        Me.btnCustomExchanges.UseVisualStyleBackColor = True
        '
        'btnSupplement
        '
        Me.btnSupplement.Location = New System.Drawing.Point(57, 32)
        Me.btnSupplement.Name = "btnSupplement"
        Me.btnSupplement.Size = New System.Drawing.Size(175, 26)
        Me.btnSupplement.TabIndex = 0
        Me.btnSupplement.Text = "Supplement symbols"
        Me.btnSupplement.UseVisualStyleBackColor = True
        '
        'boxData
        '
        Me.boxData.Controls.Add(Me.chkSaveLog)
        Me.boxData.Controls.Add(Me.btnBackupNow)
        Me.boxData.Controls.Add(Me.chkBackupDaily)
        Me.boxData.Controls.Add(Me.btnOpenBackupFolder)
        Me.boxData.Controls.Add(Me.Label4)
        Me.boxData.Location = New System.Drawing.Point(39, 573)
        Me.boxData.Margin = New System.Windows.Forms.Padding(3, 3, 3, 20)
        Me.boxData.Name = "boxData"
        Me.boxData.Size = New System.Drawing.Size(658, 74)
        Me.boxData.TabIndex = 24
        Me.boxData.TabStop = False
        Me.boxData.Text = "Backup settings"
        '
        'chkSaveLog
        '
        Me.chkSaveLog.AutoSize = True
        Me.chkSaveLog.Location = New System.Drawing.Point(196, 34)
        Me.chkSaveLog.Name = "chkSaveLog"
        Me.chkSaveLog.Size = New System.Drawing.Size(70, 19)
        Me.chkSaveLog.TabIndex = 38
        Me.chkSaveLog.Text = "Save log"
        Me.chkSaveLog.UseVisualStyleBackColor = True
        '
        'btnBackupNow
        '
        Me.btnBackupNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBackupNow.Location = New System.Drawing.Point(524, 30)
        Me.btnBackupNow.Name = "btnBackupNow"
        Me.btnBackupNow.Size = New System.Drawing.Size(121, 24)
        Me.btnBackupNow.TabIndex = 37
        Me.btnBackupNow.Text = "Backup now"
        Me.btnBackupNow.UseVisualStyleBackColor = True
        '
        'chkBackupDaily
        '
        Me.chkBackupDaily.AutoSize = True
        Me.chkBackupDaily.Location = New System.Drawing.Point(25, 34)
        Me.chkBackupDaily.Name = "chkBackupDaily"
        Me.chkBackupDaily.Size = New System.Drawing.Size(119, 19)
        Me.chkBackupDaily.TabIndex = 36
        Me.chkBackupDaily.Text = "Backup data daily"
        Me.chkBackupDaily.UseVisualStyleBackColor = True
        '
        'btnOpenBackupFolder
        '
        Me.btnOpenBackupFolder.Location = New System.Drawing.Point(493, 0)
        Me.btnOpenBackupFolder.Name = "btnOpenBackupFolder"
        Me.btnOpenBackupFolder.Size = New System.Drawing.Size(155, 25)
        Me.btnOpenBackupFolder.TabIndex = 35
        Me.btnOpenBackupFolder.Text = "Open backup folder"
        Me.btnOpenBackupFolder.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(108, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 15)
        Me.Label4.TabIndex = 31
        '
        'boxTemplate
        '
        Me.boxTemplate.Controls.Add(Me.linkShareTemplate)
        Me.boxTemplate.Controls.Add(Me.btnOpenUserTemplateFolder)
        Me.boxTemplate.Controls.Add(Me.btnOpenTemplateFolder)
        Me.boxTemplate.Controls.Add(Me.labTemplateMessage)
        Me.boxTemplate.Controls.Add(Me.labTemplate)
        Me.boxTemplate.Controls.Add(Me.cboskin)
        Me.boxTemplate.Controls.Add(Me.labTemplateMessage_Box)
        Me.boxTemplate.Controls.Add(Me.labTemplate_box)
        Me.boxTemplate.Controls.Add(Me.cboskin_box)
        Me.boxTemplate.Controls.Add(Me.labTemplateInfo)
        Me.boxTemplate.Location = New System.Drawing.Point(39, 429)
        Me.boxTemplate.Name = "boxTemplate"
        Me.boxTemplate.Size = New System.Drawing.Size(658, 138)
        Me.boxTemplate.TabIndex = 22
        Me.boxTemplate.TabStop = False
        Me.boxTemplate.Text = "Template settings"
        '
        'linkShareTemplate
        '
        Me.linkShareTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkShareTemplate.AutoSize = True
        Me.linkShareTemplate.Location = New System.Drawing.Point(22, 116)
        Me.linkShareTemplate.Name = "linkShareTemplate"
        Me.linkShareTemplate.Size = New System.Drawing.Size(118, 15)
        Me.linkShareTemplate.TabIndex = 45
        Me.linkShareTemplate.TabStop = True
        Me.linkShareTemplate.Text = "Share your templates"
        Me.linkShareTemplate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.linkShareTemplate.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnOpenUserTemplateFolder
        '
        Me.btnOpenUserTemplateFolder.Location = New System.Drawing.Point(332, 0)
        Me.btnOpenUserTemplateFolder.Name = "btnOpenUserTemplateFolder"
        Me.btnOpenUserTemplateFolder.Size = New System.Drawing.Size(171, 25)
        Me.btnOpenUserTemplateFolder.TabIndex = 36
        Me.btnOpenUserTemplateFolder.Text = "Open user template folder"
        Me.btnOpenUserTemplateFolder.UseVisualStyleBackColor = True
        '
        'btnOpenTemplateFolder
        '
        Me.btnOpenTemplateFolder.Location = New System.Drawing.Point(508, 0)
        Me.btnOpenTemplateFolder.Name = "btnOpenTemplateFolder"
        Me.btnOpenTemplateFolder.Size = New System.Drawing.Size(140, 25)
        Me.btnOpenTemplateFolder.TabIndex = 35
        Me.btnOpenTemplateFolder.Text = "Open template folder"
        Me.btnOpenTemplateFolder.UseVisualStyleBackColor = True
        '
        'labTemplateMessage
        '
        Me.labTemplateMessage.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTemplateMessage.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.labTemplateMessage.Location = New System.Drawing.Point(126, 49)
        Me.labTemplateMessage.Name = "labTemplateMessage"
        Me.labTemplateMessage.Size = New System.Drawing.Size(267, 17)
        Me.labTemplateMessage.TabIndex = 34
        Me.labTemplateMessage.Text = "Template"
        '
        'labTemplate
        '
        Me.labTemplate.AutoSize = True
        Me.labTemplate.Location = New System.Drawing.Point(15, 26)
        Me.labTemplate.Name = "labTemplate"
        Me.labTemplate.Size = New System.Drawing.Size(80, 15)
        Me.labTemplate.TabIndex = 33
        Me.labTemplate.Text = "Bar template :"
        '
        'cboskin
        '
        Me.cboskin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboskin.FormattingEnabled = True
        Me.cboskin.Location = New System.Drawing.Point(126, 23)
        Me.cboskin.Name = "cboskin"
        Me.cboskin.Size = New System.Drawing.Size(192, 23)
        Me.cboskin.TabIndex = 32
        '
        'labTemplateMessage_Box
        '
        Me.labTemplateMessage_Box.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTemplateMessage_Box.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.labTemplateMessage_Box.Location = New System.Drawing.Point(126, 95)
        Me.labTemplateMessage_Box.Name = "labTemplateMessage_Box"
        Me.labTemplateMessage_Box.Size = New System.Drawing.Size(267, 21)
        Me.labTemplateMessage_Box.TabIndex = 31
        Me.labTemplateMessage_Box.Text = "Template"
        '
        'labTemplate_box
        '
        Me.labTemplate_box.AutoSize = True
        Me.labTemplate_box.Location = New System.Drawing.Point(15, 72)
        Me.labTemplate_box.Name = "labTemplate_box"
        Me.labTemplate_box.Size = New System.Drawing.Size(83, 15)
        Me.labTemplate_box.TabIndex = 30
        Me.labTemplate_box.Text = "Box template :"
        '
        'cboskin_box
        '
        Me.cboskin_box.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboskin_box.FormattingEnabled = True
        Me.cboskin_box.Location = New System.Drawing.Point(126, 69)
        Me.cboskin_box.Name = "cboskin_box"
        Me.cboskin_box.Size = New System.Drawing.Size(192, 23)
        Me.cboskin_box.TabIndex = 29
        '
        'labTemplateInfo
        '
        Me.labTemplateInfo.BackColor = System.Drawing.SystemColors.Window
        Me.labTemplateInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.labTemplateInfo.Location = New System.Drawing.Point(400, 31)
        Me.labTemplateInfo.Multiline = True
        Me.labTemplateInfo.Name = "labTemplateInfo"
        Me.labTemplateInfo.ReadOnly = True
        Me.labTemplateInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.labTemplateInfo.Size = New System.Drawing.Size(256, 104)
        Me.labTemplateInfo.TabIndex = 19
        '
        'boxDisplay
        '
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel13)
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel12)
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel11)
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel10)
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel9)
        Me.boxDisplay.Controls.Add(Me.FlowLayoutPanel8)
        Me.boxDisplay.Controls.Add(Me.labRestartForScaling)
        Me.boxDisplay.Controls.Add(Me.labLanguageComment)
        Me.boxDisplay.Location = New System.Drawing.Point(39, 151)
        Me.boxDisplay.Name = "boxDisplay"
        Me.boxDisplay.Size = New System.Drawing.Size(659, 272)
        Me.boxDisplay.TabIndex = 21
        Me.boxDisplay.TabStop = False
        Me.boxDisplay.Text = "Widget display settings"
        '
        'FlowLayoutPanel13
        '
        Me.FlowLayoutPanel13.Controls.Add(Me.labZoomBar)
        Me.FlowLayoutPanel13.Controls.Add(Me.cboZoomBar)
        Me.FlowLayoutPanel13.Controls.Add(Me.labZoomBox)
        Me.FlowLayoutPanel13.Controls.Add(Me.cboZoomBox)
        Me.FlowLayoutPanel13.Location = New System.Drawing.Point(17, 203)
        Me.FlowLayoutPanel13.Name = "FlowLayoutPanel13"
        Me.FlowLayoutPanel13.Size = New System.Drawing.Size(630, 27)
        Me.FlowLayoutPanel13.TabIndex = 51
        '
        'labZoomBar
        '
        Me.labZoomBar.AutoSize = True
        Me.labZoomBar.Location = New System.Drawing.Point(3, 3)
        Me.labZoomBar.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labZoomBar.Name = "labZoomBar"
        Me.labZoomBar.Size = New System.Drawing.Size(60, 15)
        Me.labZoomBar.TabIndex = 43
        Me.labZoomBar.Text = "Bar zoom:"
        '
        'cboZoomBar
        '
        Me.cboZoomBar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoomBar.FormattingEnabled = True
        Me.cboZoomBar.Items.AddRange(New Object() {"50%", "75%", "100%", "125%", "150%", "175%", "200%", "225%", "250%"})
        Me.cboZoomBar.Location = New System.Drawing.Point(66, 0)
        Me.cboZoomBar.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboZoomBar.Name = "cboZoomBar"
        Me.cboZoomBar.Size = New System.Drawing.Size(70, 23)
        Me.cboZoomBar.TabIndex = 44
        '
        'labZoomBox
        '
        Me.labZoomBox.AutoSize = True
        Me.labZoomBox.Location = New System.Drawing.Point(152, 3)
        Me.labZoomBox.Margin = New System.Windows.Forms.Padding(13, 3, 3, 0)
        Me.labZoomBox.Name = "labZoomBox"
        Me.labZoomBox.Size = New System.Drawing.Size(63, 15)
        Me.labZoomBox.TabIndex = 45
        Me.labZoomBox.Text = "Box zoom:"
        '
        'cboZoomBox
        '
        Me.cboZoomBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoomBox.FormattingEnabled = True
        Me.cboZoomBox.Items.AddRange(New Object() {"50%", "75%", "100%", "125%", "150%", "175%", "200%", "225%", "250%"})
        Me.cboZoomBox.Location = New System.Drawing.Point(218, 0)
        Me.cboZoomBox.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboZoomBox.Name = "cboZoomBox"
        Me.cboZoomBox.Size = New System.Drawing.Size(70, 23)
        Me.cboZoomBox.TabIndex = 46
        '
        'FlowLayoutPanel12
        '
        Me.FlowLayoutPanel12.Controls.Add(Me.chkSetMonitorScale)
        Me.FlowLayoutPanel12.Controls.Add(Me.labMonitorScale)
        Me.FlowLayoutPanel12.Controls.Add(Me.cboScaling)
        Me.FlowLayoutPanel12.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel12.Controls.Add(Me.cboMonitor)
        Me.FlowLayoutPanel12.Controls.Add(Me.chkExpandBar)
        Me.FlowLayoutPanel12.Location = New System.Drawing.Point(17, 168)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        Me.FlowLayoutPanel12.Size = New System.Drawing.Size(631, 27)
        Me.FlowLayoutPanel12.TabIndex = 50
        '
        'chkSetMonitorScale
        '
        Me.chkSetMonitorScale.AutoSize = True
        Me.chkSetMonitorScale.Location = New System.Drawing.Point(3, 3)
        Me.chkSetMonitorScale.Name = "chkSetMonitorScale"
        Me.chkSetMonitorScale.Size = New System.Drawing.Size(144, 19)
        Me.chkSetMonitorScale.TabIndex = 49
        Me.chkSetMonitorScale.Text = "Manual monitor scale:"
        Me.chkSetMonitorScale.UseVisualStyleBackColor = True
        Me.chkSetMonitorScale.Visible = False
        '
        'labMonitorScale
        '
        Me.labMonitorScale.AutoSize = True
        Me.labMonitorScale.Location = New System.Drawing.Point(153, 3)
        Me.labMonitorScale.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labMonitorScale.Name = "labMonitorScale"
        Me.labMonitorScale.Size = New System.Drawing.Size(82, 15)
        Me.labMonitorScale.TabIndex = 41
        Me.labMonitorScale.Text = "Monitor scale:"
        '
        'cboScaling
        '
        Me.cboScaling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaling.FormattingEnabled = True
        Me.cboScaling.Items.AddRange(New Object() {"100%", "125%", "150%", "175%", "200%", "225%", "250%"})
        Me.cboScaling.Location = New System.Drawing.Point(238, 0)
        Me.cboScaling.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboScaling.Name = "cboScaling"
        Me.cboScaling.Size = New System.Drawing.Size(70, 23)
        Me.cboScaling.TabIndex = 42
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(324, 3)
        Me.Label6.Margin = New System.Windows.Forms.Padding(13, 3, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 15)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Monitor ID:"
        '
        'cboMonitor
        '
        Me.cboMonitor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonitor.FormattingEnabled = True
        Me.cboMonitor.Location = New System.Drawing.Point(394, 0)
        Me.cboMonitor.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboMonitor.Name = "cboMonitor"
        Me.cboMonitor.Size = New System.Drawing.Size(41, 23)
        Me.cboMonitor.TabIndex = 37
        '
        'chkExpandBar
        '
        Me.chkExpandBar.AutoSize = True
        Me.chkExpandBar.Location = New System.Drawing.Point(451, 3)
        Me.chkExpandBar.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkExpandBar.Name = "chkExpandBar"
        Me.chkExpandBar.Size = New System.Drawing.Size(124, 19)
        Me.chkExpandBar.TabIndex = 45
        Me.chkExpandBar.Text = "Expand bar widget"
        Me.chkExpandBar.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel11
        '
        Me.FlowLayoutPanel11.Controls.Add(Me.chkShowSummary)
        Me.FlowLayoutPanel11.Controls.Add(Me.chkHideExcIcons)
        Me.FlowLayoutPanel11.Controls.Add(Me.chkHideIcons)
        Me.FlowLayoutPanel11.Location = New System.Drawing.Point(17, 131)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        Me.FlowLayoutPanel11.Size = New System.Drawing.Size(632, 29)
        Me.FlowLayoutPanel11.TabIndex = 49
        '
        'chkShowSummary
        '
        Me.chkShowSummary.AutoSize = True
        Me.chkShowSummary.Location = New System.Drawing.Point(3, 3)
        Me.chkShowSummary.Name = "chkShowSummary"
        Me.chkShowSummary.Size = New System.Drawing.Size(108, 19)
        Me.chkShowSummary.TabIndex = 46
        Me.chkShowSummary.Text = "Show summary"
        Me.chkShowSummary.UseVisualStyleBackColor = True
        '
        'chkHideExcIcons
        '
        Me.chkHideExcIcons.AutoSize = True
        Me.chkHideExcIcons.Location = New System.Drawing.Point(127, 3)
        Me.chkHideExcIcons.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkHideExcIcons.Name = "chkHideExcIcons"
        Me.chkHideExcIcons.Size = New System.Drawing.Size(136, 19)
        Me.chkHideExcIcons.TabIndex = 0
        Me.chkHideExcIcons.Text = "Hide exchange icons"
        Me.chkHideExcIcons.UseVisualStyleBackColor = True
        '
        'chkHideIcons
        '
        Me.chkHideIcons.AutoSize = True
        Me.chkHideIcons.Location = New System.Drawing.Point(279, 3)
        Me.chkHideIcons.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkHideIcons.Name = "chkHideIcons"
        Me.chkHideIcons.Size = New System.Drawing.Size(108, 19)
        Me.chkHideIcons.TabIndex = 22
        Me.chkHideIcons.Text = "Hide coin icons"
        Me.chkHideIcons.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel10
        '
        Me.FlowLayoutPanel10.Controls.Add(Me.labLanguage)
        Me.FlowLayoutPanel10.Controls.Add(Me.cboLang)
        Me.FlowLayoutPanel10.Controls.Add(Me.linkLanguageContribute)
        Me.FlowLayoutPanel10.Location = New System.Drawing.Point(17, 95)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        Me.FlowLayoutPanel10.Size = New System.Drawing.Size(632, 25)
        Me.FlowLayoutPanel10.TabIndex = 48
        '
        'labLanguage
        '
        Me.labLanguage.AutoSize = True
        Me.labLanguage.Location = New System.Drawing.Point(3, 3)
        Me.labLanguage.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labLanguage.Name = "labLanguage"
        Me.labLanguage.Size = New System.Drawing.Size(65, 15)
        Me.labLanguage.TabIndex = 17
        Me.labLanguage.Text = "Language :"
        '
        'cboLang
        '
        Me.cboLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLang.FormattingEnabled = True
        Me.cboLang.Location = New System.Drawing.Point(71, 0)
        Me.cboLang.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboLang.Name = "cboLang"
        Me.cboLang.Size = New System.Drawing.Size(286, 23)
        Me.cboLang.TabIndex = 14
        '
        'linkLanguageContribute
        '
        Me.linkLanguageContribute.AutoSize = True
        Me.linkLanguageContribute.Location = New System.Drawing.Point(373, 3)
        Me.linkLanguageContribute.Margin = New System.Windows.Forms.Padding(13, 3, 3, 0)
        Me.linkLanguageContribute.Name = "linkLanguageContribute"
        Me.linkLanguageContribute.Size = New System.Drawing.Size(95, 15)
        Me.linkLanguageContribute.TabIndex = 44
        Me.linkLanguageContribute.TabStop = True
        Me.linkLanguageContribute.Text = "Help us translate"
        Me.linkLanguageContribute.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.Controls.Add(Me.chkRoundOffCurrency)
        Me.FlowLayoutPanel9.Controls.Add(Me.txtRoundOffCurrency)
        Me.FlowLayoutPanel9.Controls.Add(Me.chkRoundOff)
        Me.FlowLayoutPanel9.Controls.Add(Me.txtRoundOff)
        Me.FlowLayoutPanel9.Controls.Add(Me.chkTruncateZero)
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(17, 57)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(632, 29)
        Me.FlowLayoutPanel9.TabIndex = 26
        '
        'chkRoundOffCurrency
        '
        Me.chkRoundOffCurrency.AutoSize = True
        Me.chkRoundOffCurrency.Location = New System.Drawing.Point(3, 3)
        Me.chkRoundOffCurrency.Name = "chkRoundOffCurrency"
        Me.chkRoundOffCurrency.Size = New System.Drawing.Size(119, 19)
        Me.chkRoundOffCurrency.TabIndex = 42
        Me.chkRoundOffCurrency.Text = "Currency decimal"
        Me.chkRoundOffCurrency.UseVisualStyleBackColor = True
        '
        'txtRoundOffCurrency
        '
        Me.txtRoundOffCurrency.Items.Add("9")
        Me.txtRoundOffCurrency.Items.Add("8")
        Me.txtRoundOffCurrency.Items.Add("7")
        Me.txtRoundOffCurrency.Items.Add("6")
        Me.txtRoundOffCurrency.Items.Add("5")
        Me.txtRoundOffCurrency.Items.Add("4")
        Me.txtRoundOffCurrency.Items.Add("3")
        Me.txtRoundOffCurrency.Items.Add("2")
        Me.txtRoundOffCurrency.Items.Add("1")
        Me.txtRoundOffCurrency.Items.Add("0")
        Me.txtRoundOffCurrency.Location = New System.Drawing.Point(128, 0)
        Me.txtRoundOffCurrency.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtRoundOffCurrency.Name = "txtRoundOffCurrency"
        Me.txtRoundOffCurrency.ReadOnly = True
        Me.txtRoundOffCurrency.Size = New System.Drawing.Size(42, 23)
        Me.txtRoundOffCurrency.TabIndex = 43
        '
        'chkRoundOff
        '
        Me.chkRoundOff.AutoSize = True
        Me.chkRoundOff.Location = New System.Drawing.Point(186, 3)
        Me.chkRoundOff.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkRoundOff.Name = "chkRoundOff"
        Me.chkRoundOff.Size = New System.Drawing.Size(97, 19)
        Me.chkRoundOff.TabIndex = 38
        Me.chkRoundOff.Text = "Price decimal"
        Me.chkRoundOff.UseVisualStyleBackColor = True
        '
        'txtRoundOff
        '
        Me.txtRoundOff.Items.Add("9")
        Me.txtRoundOff.Items.Add("8")
        Me.txtRoundOff.Items.Add("7")
        Me.txtRoundOff.Items.Add("6")
        Me.txtRoundOff.Items.Add("5")
        Me.txtRoundOff.Items.Add("4")
        Me.txtRoundOff.Items.Add("3")
        Me.txtRoundOff.Items.Add("2")
        Me.txtRoundOff.Items.Add("1")
        Me.txtRoundOff.Items.Add("0")
        Me.txtRoundOff.Location = New System.Drawing.Point(289, 0)
        Me.txtRoundOff.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.txtRoundOff.Name = "txtRoundOff"
        Me.txtRoundOff.ReadOnly = True
        Me.txtRoundOff.Size = New System.Drawing.Size(42, 23)
        Me.txtRoundOff.TabIndex = 40
        '
        'chkTruncateZero
        '
        Me.chkTruncateZero.AutoSize = True
        Me.chkTruncateZero.Location = New System.Drawing.Point(347, 3)
        Me.chkTruncateZero.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkTruncateZero.Name = "chkTruncateZero"
        Me.chkTruncateZero.Size = New System.Drawing.Size(185, 19)
        Me.chkTruncateZero.TabIndex = 37
        Me.chkTruncateZero.Text = "Truncate zero in decimal place"
        Me.chkTruncateZero.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.labCurrency)
        Me.FlowLayoutPanel8.Controls.Add(Me.cboCurrency)
        Me.FlowLayoutPanel8.Controls.Add(Me.chkComma)
        Me.FlowLayoutPanel8.Controls.Add(Me.chkSatoshi)
        Me.FlowLayoutPanel8.Controls.Add(Me.chkUseMonospace)
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(17, 19)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(632, 29)
        Me.FlowLayoutPanel8.TabIndex = 47
        '
        'labCurrency
        '
        Me.labCurrency.AutoSize = True
        Me.labCurrency.Location = New System.Drawing.Point(3, 3)
        Me.labCurrency.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labCurrency.Name = "labCurrency"
        Me.labCurrency.Size = New System.Drawing.Size(61, 15)
        Me.labCurrency.TabIndex = 18
        Me.labCurrency.Text = "Currency :"
        '
        'cboCurrency
        '
        Me.cboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrency.FormattingEnabled = True
        Me.cboCurrency.Items.AddRange(New Object() {"USD"})
        Me.cboCurrency.Location = New System.Drawing.Point(67, 0)
        Me.cboCurrency.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboCurrency.Name = "cboCurrency"
        Me.cboCurrency.Size = New System.Drawing.Size(74, 23)
        Me.cboCurrency.TabIndex = 41
        '
        'chkComma
        '
        Me.chkComma.AutoSize = True
        Me.chkComma.Location = New System.Drawing.Point(157, 3)
        Me.chkComma.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkComma.Name = "chkComma"
        Me.chkComma.Size = New System.Drawing.Size(133, 19)
        Me.chkComma.TabIndex = 11
        Me.chkComma.Text = "Number localization"
        Me.chkComma.UseVisualStyleBackColor = True
        '
        'chkSatoshi
        '
        Me.chkSatoshi.AutoSize = True
        Me.chkSatoshi.Location = New System.Drawing.Point(306, 3)
        Me.chkSatoshi.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkSatoshi.Name = "chkSatoshi"
        Me.chkSatoshi.Size = New System.Drawing.Size(158, 19)
        Me.chkSatoshi.TabIndex = 15
        Me.chkSatoshi.Text = "Convert BTC to Satoshi(ś)"
        Me.chkSatoshi.UseVisualStyleBackColor = True
        '
        'chkUseMonospace
        '
        Me.chkUseMonospace.AutoSize = True
        Me.chkUseMonospace.Location = New System.Drawing.Point(480, 3)
        Me.chkUseMonospace.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkUseMonospace.Name = "chkUseMonospace"
        Me.chkUseMonospace.Size = New System.Drawing.Size(135, 19)
        Me.chkUseMonospace.TabIndex = 42
        Me.chkUseMonospace.Text = "Use monospace font"
        Me.chkUseMonospace.UseVisualStyleBackColor = True
        '
        'labRestartForScaling
        '
        Me.labRestartForScaling.AutoSize = True
        Me.labRestartForScaling.ForeColor = System.Drawing.Color.Red
        Me.labRestartForScaling.Location = New System.Drawing.Point(419, 239)
        Me.labRestartForScaling.Name = "labRestartForScaling"
        Me.labRestartForScaling.Size = New System.Drawing.Size(227, 15)
        Me.labRestartForScaling.TabIndex = 20
        Me.labRestartForScaling.Text = "After change, restarting AlsaLor is required."
        Me.labRestartForScaling.Visible = False
        '
        'labLanguageComment
        '
        Me.labLanguageComment.AutoSize = True
        Me.labLanguageComment.ForeColor = System.Drawing.SystemColors.GrayText
        Me.labLanguageComment.Location = New System.Drawing.Point(16, 239)
        Me.labLanguageComment.Name = "labLanguageComment"
        Me.labLanguageComment.Size = New System.Drawing.Size(203, 15)
        Me.labLanguageComment.TabIndex = 20
        Me.labLanguageComment.Text = "Restarting the application is required."
        '
        'boxApplication
        '
        Me.boxApplication.Controls.Add(Me.FlowLayoutPanel7)
        Me.boxApplication.Controls.Add(Me.FlowLayoutPanel6)
        Me.boxApplication.Controls.Add(Me.btnOpenPreferenceFolder)
        Me.boxApplication.Controls.Add(Me.labGeneralAttention)
        Me.boxApplication.Location = New System.Drawing.Point(39, 18)
        Me.boxApplication.Name = "boxApplication"
        Me.boxApplication.Size = New System.Drawing.Size(659, 127)
        Me.boxApplication.TabIndex = 20
        Me.boxApplication.TabStop = False
        Me.boxApplication.Text = "Application settings"
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.Controls.Add(Me.labReloadInterval)
        Me.FlowLayoutPanel7.Controls.Add(Me.cboInterval)
        Me.FlowLayoutPanel7.Controls.Add(Me.chkLowData)
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(17, 60)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(632, 27)
        Me.FlowLayoutPanel7.TabIndex = 26
        '
        'labReloadInterval
        '
        Me.labReloadInterval.AutoSize = True
        Me.labReloadInterval.Location = New System.Drawing.Point(3, 3)
        Me.labReloadInterval.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labReloadInterval.Name = "labReloadInterval"
        Me.labReloadInterval.Size = New System.Drawing.Size(104, 15)
        Me.labReloadInterval.TabIndex = 12
        Me.labReloadInterval.Text = "Reload interval (s):"
        '
        'cboInterval
        '
        Me.cboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterval.FormattingEnabled = True
        Me.cboInterval.Items.AddRange(New Object() {"10", "15", "30", "60", "90", "120", "180", "300", "600", "900", "1800", "3600"})
        Me.cboInterval.Location = New System.Drawing.Point(110, 0)
        Me.cboInterval.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cboInterval.Name = "cboInterval"
        Me.cboInterval.Size = New System.Drawing.Size(76, 23)
        Me.cboInterval.TabIndex = 13
        '
        'chkLowData
        '
        Me.chkLowData.AutoSize = True
        Me.chkLowData.Location = New System.Drawing.Point(202, 3)
        Me.chkLowData.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkLowData.Name = "chkLowData"
        Me.chkLowData.Size = New System.Drawing.Size(108, 19)
        Me.chkLowData.TabIndex = 17
        Me.chkLowData.Text = "Low data mode"
        Me.chkLowData.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Controls.Add(Me.chkAutoHide)
        Me.FlowLayoutPanel6.Controls.Add(Me.chkAutoLaunch)
        Me.FlowLayoutPanel6.Controls.Add(Me.chkShowAD)
        Me.FlowLayoutPanel6.Controls.Add(Me.chkMuteBeep)
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(17, 29)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(632, 24)
        Me.FlowLayoutPanel6.TabIndex = 26
        '
        'chkAutoHide
        '
        Me.chkAutoHide.AutoSize = True
        Me.chkAutoHide.Enabled = False
        Me.chkAutoHide.Location = New System.Drawing.Point(3, 3)
        Me.chkAutoHide.Name = "chkAutoHide"
        Me.chkAutoHide.Size = New System.Drawing.Size(205, 19)
        Me.chkAutoHide.TabIndex = 44
        Me.chkAutoHide.Text = "Hide this window at startup [PRO]"
        Me.chkAutoHide.UseVisualStyleBackColor = True
        '
        'chkAutoLaunch
        '
        Me.chkAutoLaunch.AutoSize = True
        Me.chkAutoLaunch.Location = New System.Drawing.Point(224, 3)
        Me.chkAutoLaunch.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkAutoLaunch.Name = "chkAutoLaunch"
        Me.chkAutoLaunch.Size = New System.Drawing.Size(93, 19)
        Me.chkAutoLaunch.TabIndex = 11
        Me.chkAutoLaunch.Text = "Start at login"
        Me.chkAutoLaunch.UseVisualStyleBackColor = True
        '
        'chkShowAD
        '
        Me.chkShowAD.AutoSize = True
        Me.chkShowAD.Location = New System.Drawing.Point(343, 3)
        Me.chkShowAD.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.chkShowAD.Name = "chkShowAD"
        Me.chkShowAD.Size = New System.Drawing.Size(119, 19)
        Me.chkShowAD.TabIndex = 16
        Me.chkShowAD.Text = "Show banner ADs"
        Me.chkShowAD.UseVisualStyleBackColor = True
        '
        'chkMuteBeep
        '
        Me.chkMuteBeep.AutoSize = True
        Me.chkMuteBeep.Location = New System.Drawing.Point(478, 3)
        Me.chkMuteBeep.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.chkMuteBeep.Name = "chkMuteBeep"
        Me.chkMuteBeep.Size = New System.Drawing.Size(83, 19)
        Me.chkMuteBeep.TabIndex = 16
        Me.chkMuteBeep.Text = "Mute beep"
        Me.chkMuteBeep.UseVisualStyleBackColor = True
        '
        'btnOpenPreferenceFolder
        '
        Me.btnOpenPreferenceFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenPreferenceFolder.AutoSize = True
        Me.btnOpenPreferenceFolder.Location = New System.Drawing.Point(494, 0)
        Me.btnOpenPreferenceFolder.Name = "btnOpenPreferenceFolder"
        Me.btnOpenPreferenceFolder.Size = New System.Drawing.Size(155, 25)
        Me.btnOpenPreferenceFolder.TabIndex = 45
        Me.btnOpenPreferenceFolder.Text = "Open preference folder"
        Me.btnOpenPreferenceFolder.UseVisualStyleBackColor = True
        '
        'labGeneralAttention
        '
        Me.labGeneralAttention.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.labGeneralAttention.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labGeneralAttention.Location = New System.Drawing.Point(6, 90)
        Me.labGeneralAttention.Name = "labGeneralAttention"
        Me.labGeneralAttention.Size = New System.Drawing.Size(649, 18)
        Me.labGeneralAttention.TabIndex = 17
        Me.labGeneralAttention.Text = "Some exchanges may block your IP address if the request is made too often accordi" &
    "ng to the policy of each exchange." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.labGeneralAttention.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabAbout
        '
        Me.tabAbout.AutoScroll = True
        Me.tabAbout.Controls.Add(Me.LinkLabel5)
        Me.tabAbout.Controls.Add(Me.labOfficialDiscord)
        Me.tabAbout.Controls.Add(Me.LinkLabel4)
        Me.tabAbout.Controls.Add(Me.labOfficialTelegram)
        Me.tabAbout.Controls.Add(Me.GroupBox1)
        Me.tabAbout.Controls.Add(Me.labETH)
        Me.tabAbout.Controls.Add(Me.labBTC)
        Me.tabAbout.Controls.Add(Me.txtEthereum)
        Me.tabAbout.Controls.Add(Me.txtBitcoin)
        Me.tabAbout.Controls.Add(Me.labDonation)
        Me.tabAbout.Controls.Add(Me.btnCopyBTC)
        Me.tabAbout.Controls.Add(Me.btnCopyETH)
        Me.tabAbout.Controls.Add(Me.btnForceContentUpdate)
        Me.tabAbout.Controls.Add(Me.LinkLabel3)
        Me.tabAbout.Controls.Add(Me.PictureBox1)
        Me.tabAbout.Controls.Add(Me.labOfficialTwitter)
        Me.tabAbout.Controls.Add(Me.btnShareTwitter)
        Me.tabAbout.Controls.Add(Me.btnReportBug)
        Me.tabAbout.Controls.Add(Me.LinkLabel2)
        Me.tabAbout.Controls.Add(Me.labOfficialEmail)
        Me.tabAbout.Controls.Add(Me.LinkLabel1)
        Me.tabAbout.Controls.Add(Me.labOfficialWebsite)
        Me.tabAbout.Controls.Add(Me.labAboutDesc)
        Me.tabAbout.Controls.Add(Me.labVer)
        Me.tabAbout.Controls.Add(Me.Label7)
        Me.tabAbout.Controls.Add(Me.labAboutTitle)
        Me.tabAbout.Controls.Add(Me.txtShortInfo)
        Me.tabAbout.Controls.Add(Me.btnCheckUpdate)
        Me.tabAbout.Controls.Add(Me.btnRequestForMore2)
        Me.tabAbout.Controls.Add(Me.btnMoreTemplates)
        Me.tabAbout.ImageIndex = 3
        Me.tabAbout.Location = New System.Drawing.Point(4, 24)
        Me.tabAbout.Name = "tabAbout"
        Me.tabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAbout.Size = New System.Drawing.Size(1000, 529)
        Me.tabAbout.TabIndex = 2
        Me.tabAbout.Text = "About"
        Me.tabAbout.UseVisualStyleBackColor = True
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(117, 202)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(113, 15)
        Me.LinkLabel5.TabIndex = 28
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "https://discord.com"
        Me.LinkLabel5.Visible = False
        Me.LinkLabel5.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'labOfficialDiscord
        '
        Me.labOfficialDiscord.AutoSize = True
        Me.labOfficialDiscord.Location = New System.Drawing.Point(28, 202)
        Me.labOfficialDiscord.Name = "labOfficialDiscord"
        Me.labOfficialDiscord.Size = New System.Drawing.Size(50, 15)
        Me.labOfficialDiscord.TabIndex = 27
        Me.labOfficialDiscord.Text = "Discord:"
        Me.labOfficialDiscord.Visible = False
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(117, 180)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(127, 15)
        Me.LinkLabel4.TabIndex = 26
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "https://t.me/example_ticker"
        Me.LinkLabel4.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'labOfficialTelegram
        '
        Me.labOfficialTelegram.AutoSize = True
        Me.labOfficialTelegram.Location = New System.Drawing.Point(28, 180)
        Me.labOfficialTelegram.Name = "labOfficialTelegram"
        Me.labOfficialTelegram.Size = New System.Drawing.Size(61, 15)
        Me.labOfficialTelegram.TabIndex = 25
        Me.labOfficialTelegram.Text = "Telegram: "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGoBinance)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnCoinGeckoLink)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnGoBinanceF)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(34, 469)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(267, 118)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'btnGoBinance
        '
        Me.btnGoBinance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGoBinance.Image = CType(resources.GetObject("btnGoBinance.Image"), System.Drawing.Image)
        Me.btnGoBinance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGoBinance.Location = New System.Drawing.Point(90, 21)
        Me.btnGoBinance.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.btnGoBinance.Name = "btnGoBinance"
        Me.btnGoBinance.Size = New System.Drawing.Size(95, 26)
        Me.btnGoBinance.TabIndex = 22
        Me.btnGoBinance.Text = "    Binance"
        Me.btnGoBinance.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 15)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Sign up"
        '
        'btnCoinGeckoLink
        '
        Me.btnCoinGeckoLink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCoinGeckoLink.Image = CType(resources.GetObject("btnCoinGeckoLink.Image"), System.Drawing.Image)
        Me.btnCoinGeckoLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCoinGeckoLink.Location = New System.Drawing.Point(90, 83)
        Me.btnCoinGeckoLink.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.btnCoinGeckoLink.Name = "btnCoinGeckoLink"
        Me.btnCoinGeckoLink.Size = New System.Drawing.Size(95, 26)
        Me.btnCoinGeckoLink.TabIndex = 20
        Me.btnCoinGeckoLink.Text = "CoinGecko"
        Me.btnCoinGeckoLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCoinGeckoLink.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(37, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Sign up"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 15)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Powered by"
        '
        'btnGoBinanceF
        '
        Me.btnGoBinanceF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGoBinanceF.Image = CType(resources.GetObject("btnGoBinanceF.Image"), System.Drawing.Image)
        Me.btnGoBinanceF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGoBinanceF.Location = New System.Drawing.Point(90, 52)
        Me.btnGoBinanceF.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.btnGoBinanceF.Name = "btnGoBinanceF"
        Me.btnGoBinanceF.Size = New System.Drawing.Size(124, 26)
        Me.btnGoBinanceF.TabIndex = 22
        Me.btnGoBinanceF.Text = "Binance Futures"
        Me.btnGoBinanceF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGoBinanceF.UseVisualStyleBackColor = True
        '
        'labETH
        '
        Me.labETH.AutoSize = True
        Me.labETH.Location = New System.Drawing.Point(39, 425)
        Me.labETH.Name = "labETH"
        Me.labETH.Size = New System.Drawing.Size(58, 15)
        Me.labETH.TabIndex = 19
        Me.labETH.Text = "Ethereum"
        '
        'labBTC
        '
        Me.labBTC.AutoSize = True
        Me.labBTC.Location = New System.Drawing.Point(39, 397)
        Me.labBTC.Name = "labBTC"
        Me.labBTC.Size = New System.Drawing.Size(44, 15)
        Me.labBTC.TabIndex = 19
        Me.labBTC.Text = "Bitcoin"
        '
        'txtEthereum
        '
        Me.txtEthereum.Location = New System.Drawing.Point(106, 421)
        Me.txtEthereum.Name = "txtEthereum"
        Me.txtEthereum.ReadOnly = True
        Me.txtEthereum.Size = New System.Drawing.Size(276, 23)
        Me.txtEthereum.TabIndex = 18
        Me.txtEthereum.Text = "0x0000000000000000000000000000000000000000"
        '
        'txtBitcoin
        '
        Me.txtBitcoin.Location = New System.Drawing.Point(106, 394)
        Me.txtBitcoin.Name = "txtBitcoin"
        Me.txtBitcoin.ReadOnly = True
        Me.txtBitcoin.Size = New System.Drawing.Size(276, 23)
        Me.txtBitcoin.TabIndex = 17
        Me.txtBitcoin.Text = "1ExampleDonationAddress0000000000"
        '
        'labDonation
        '
        Me.labDonation.AutoSize = True
        Me.labDonation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDonation.Location = New System.Drawing.Point(34, 370)
        Me.labDonation.Name = "labDonation"
        Me.labDonation.Size = New System.Drawing.Size(116, 15)
        Me.labDonation.TabIndex = 16
        Me.labDonation.Text = "Generous donation:"
        '
        'btnCopyBTC
        '
        Me.btnCopyBTC.Location = New System.Drawing.Point(388, 394)
        Me.btnCopyBTC.Name = "btnCopyBTC"
        Me.btnCopyBTC.Size = New System.Drawing.Size(68, 23)
        Me.btnCopyBTC.TabIndex = 15
        Me.btnCopyBTC.Text = "Copy"
        Me.btnCopyBTC.UseVisualStyleBackColor = True
        '
        'btnCopyETH
        '
        Me.btnCopyETH.Location = New System.Drawing.Point(388, 421)
        Me.btnCopyETH.Name = "btnCopyETH"
        Me.btnCopyETH.Size = New System.Drawing.Size(68, 23)
        Me.btnCopyETH.TabIndex = 15
        Me.btnCopyETH.Text = "Copy"
        Me.btnCopyETH.UseVisualStyleBackColor = True
        '
        'btnForceContentUpdate
        '
        Me.btnForceContentUpdate.Location = New System.Drawing.Point(31, 285)
        Me.btnForceContentUpdate.Name = "btnForceContentUpdate"
        Me.btnForceContentUpdate.Size = New System.Drawing.Size(249, 30)
        Me.btnForceContentUpdate.TabIndex = 14
        Me.btnForceContentUpdate.Text = "Force download the latest contents"
        Me.btnForceContentUpdate.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(117, 159)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(164, 15)
        Me.LinkLabel3.TabIndex = 7
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "https://twitter.com/example_ticker"
        Me.LinkLabel3.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(31, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 30)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'labOfficialTwitter
        '
        Me.labOfficialTwitter.AutoSize = True
        Me.labOfficialTwitter.Location = New System.Drawing.Point(28, 159)
        Me.labOfficialTwitter.Name = "labOfficialTwitter"
        Me.labOfficialTwitter.Size = New System.Drawing.Size(48, 15)
        Me.labOfficialTwitter.TabIndex = 6
        Me.labOfficialTwitter.Text = "Twitter: "
        '
        'btnShareTwitter
        '
        Me.btnShareTwitter.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.btnShareTwitter.Location = New System.Drawing.Point(711, 6)
        Me.btnShareTwitter.Name = "btnShareTwitter"
        Me.btnShareTwitter.Size = New System.Drawing.Size(108, 22)
        Me.btnShareTwitter.TabIndex = 5
        Me.btnShareTwitter.Text = "Share via Twitter"
        Me.btnShareTwitter.UseVisualStyleBackColor = True
        Me.btnShareTwitter.Visible = False
        '
        'btnReportBug
        '
        Me.btnReportBug.Location = New System.Drawing.Point(31, 321)
        Me.btnReportBug.Name = "btnReportBug"
        Me.btnReportBug.Size = New System.Drawing.Size(249, 30)
        Me.btnReportBug.TabIndex = 2
        Me.btnReportBug.Text = "Report bugs or suggestions"
        Me.btnReportBug.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(117, 139)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(93, 15)
        Me.LinkLabel2.TabIndex = 4
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "contact@ticker.example"
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'labOfficialEmail
        '
        Me.labOfficialEmail.AutoSize = True
        Me.labOfficialEmail.Location = New System.Drawing.Point(28, 139)
        Me.labOfficialEmail.Name = "labOfficialEmail"
        Me.labOfficialEmail.Size = New System.Drawing.Size(52, 15)
        Me.labOfficialEmail.TabIndex = 3
        Me.labOfficialEmail.Text = "Contact:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(117, 119)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(91, 15)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "https://ticker.example"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'labOfficialWebsite
        '
        Me.labOfficialWebsite.AutoSize = True
        Me.labOfficialWebsite.Location = New System.Drawing.Point(28, 119)
        Me.labOfficialWebsite.Name = "labOfficialWebsite"
        Me.labOfficialWebsite.Size = New System.Drawing.Size(52, 15)
        Me.labOfficialWebsite.TabIndex = 3
        Me.labOfficialWebsite.Text = "Website:"
        '
        'labAboutDesc
        '
        Me.labAboutDesc.AutoSize = True
        Me.labAboutDesc.Location = New System.Drawing.Point(28, 99)
        Me.labAboutDesc.Name = "labAboutDesc"
        Me.labAboutDesc.Size = New System.Drawing.Size(602, 15)
        Me.labAboutDesc.TabIndex = 3
        Me.labAboutDesc.Text = "AlsaLor is a simple and straightforward app that shows you the current prices of c" &
    "ryptocurrencies on your desktop."
        Me.labAboutDesc.Visible = False
        '
        'labVer
        '
        Me.labVer.AutoSize = True
        Me.labVer.Location = New System.Drawing.Point(28, 78)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(56, 15)
        Me.labVer.TabIndex = 3
        Me.labVer.Text = "Version: ?"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(138, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(212, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "© 2018-2024 AlsaLor. All rights reserved."
        '
        'labAboutTitle
        '
        Me.labAboutTitle.AutoSize = True
        Me.labAboutTitle.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.labAboutTitle.Location = New System.Drawing.Point(137, 27)
        Me.labAboutTitle.Name = "labAboutTitle"
        Me.labAboutTitle.Size = New System.Drawing.Size(361, 20)
        Me.labAboutTitle.TabIndex = 3
        Me.labAboutTitle.Text = "AlsaLor - Cryptocurrency and NFT on your desktop."
        '
        'txtShortInfo
        '
        Me.txtShortInfo.Location = New System.Drawing.Point(299, 249)
        Me.txtShortInfo.Multiline = True
        Me.txtShortInfo.Name = "txtShortInfo"
        Me.txtShortInfo.ReadOnly = True
        Me.txtShortInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtShortInfo.Size = New System.Drawing.Size(371, 102)
        Me.txtShortInfo.TabIndex = 4
        Me.txtShortInfo.Text = resources.GetString("txtShortInfo.Text")
        '
        'btnCheckUpdate
        '
        Me.btnCheckUpdate.Location = New System.Drawing.Point(31, 249)
        Me.btnCheckUpdate.Name = "btnCheckUpdate"
        Me.btnCheckUpdate.Size = New System.Drawing.Size(249, 30)
        Me.btnCheckUpdate.TabIndex = 1
        Me.btnCheckUpdate.Text = "Check for software and database updates"
        Me.btnCheckUpdate.UseVisualStyleBackColor = True
        '
        'btnRequestForMore2
        '
        Me.btnRequestForMore2.Location = New System.Drawing.Point(456, 42)
        Me.btnRequestForMore2.Name = "btnRequestForMore2"
        Me.btnRequestForMore2.Size = New System.Drawing.Size(249, 30)
        Me.btnRequestForMore2.TabIndex = 0
        Me.btnRequestForMore2.Text = "Request for more exchange/cryptos"
        Me.btnRequestForMore2.UseVisualStyleBackColor = True
        Me.btnRequestForMore2.Visible = False
        '
        'btnMoreTemplates
        '
        Me.btnMoreTemplates.Location = New System.Drawing.Point(456, 6)
        Me.btnMoreTemplates.Name = "btnMoreTemplates"
        Me.btnMoreTemplates.Size = New System.Drawing.Size(249, 30)
        Me.btnMoreTemplates.TabIndex = 3
        Me.btnMoreTemplates.Text = "Browse templates && make my own"
        Me.btnMoreTemplates.UseVisualStyleBackColor = True
        Me.btnMoreTemplates.Visible = False
        '
        'imgTabs
        '
        Me.imgTabs.ImageStream = CType(resources.GetObject("imgTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTabs.Images.SetKeyName(0, "window_16.png")
        Me.imgTabs.Images.SetKeyName(1, "alarm_16.png")
        Me.imgTabs.Images.SetKeyName(2, "setting_16.png")
        Me.imgTabs.Images.SetKeyName(3, "info_16.png")
        Me.imgTabs.Images.SetKeyName(4, "feed_16.png")
        Me.imgTabs.Images.SetKeyName(5, "globe_16.png")
        Me.imgTabs.Images.SetKeyName(6, "list_16.png")
        Me.imgTabs.Images.SetKeyName(7, "sphere.png")
        '
        'panBlank3
        '
        Me.panBlank3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panBlank3.AutoSize = True
        Me.panBlank3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panBlank3.Controls.Add(Me.FlowLayoutPanel5)
        Me.panBlank3.Location = New System.Drawing.Point(271, 3)
        Me.panBlank3.Name = "panBlank3"
        Me.panBlank3.Size = New System.Drawing.Size(204, 31)
        Me.panBlank3.TabIndex = 36
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel5.Controls.Add(Me.chkBoxWidget)
        Me.FlowLayoutPanel5.Controls.Add(Me.chkBoxWidgetTopmost)
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(198, 25)
        Me.FlowLayoutPanel5.TabIndex = 13
        '
        'chkBoxWidget
        '
        Me.chkBoxWidget.AutoSize = True
        Me.chkBoxWidget.Location = New System.Drawing.Point(3, 3)
        Me.chkBoxWidget.Name = "chkBoxWidget"
        Me.chkBoxWidget.Size = New System.Drawing.Size(85, 19)
        Me.chkBoxWidget.TabIndex = 26
        Me.chkBoxWidget.Text = "Box widget"
        Me.chkBoxWidget.UseVisualStyleBackColor = True
        '
        'chkBoxWidgetTopmost
        '
        Me.chkBoxWidgetTopmost.AutoSize = True
        Me.chkBoxWidgetTopmost.Location = New System.Drawing.Point(94, 3)
        Me.chkBoxWidgetTopmost.Name = "chkBoxWidgetTopmost"
        Me.chkBoxWidgetTopmost.Size = New System.Drawing.Size(101, 19)
        Me.chkBoxWidgetTopmost.TabIndex = 35
        Me.chkBoxWidgetTopmost.Text = "Always on top"
        Me.chkBoxWidgetTopmost.UseVisualStyleBackColor = True
        '
        'panBlank2
        '
        Me.panBlank2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panBlank2.AutoSize = True
        Me.panBlank2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panBlank2.Controls.Add(Me.FlowLayoutPanel4)
        Me.panBlank2.Location = New System.Drawing.Point(64, 3)
        Me.panBlank2.Name = "panBlank2"
        Me.panBlank2.Size = New System.Drawing.Size(201, 31)
        Me.panBlank2.TabIndex = 36
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.chkBarWidget)
        Me.FlowLayoutPanel4.Controls.Add(Me.chkBarWidgetTopmost)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(195, 25)
        Me.FlowLayoutPanel4.TabIndex = 13
        '
        'chkBarWidget
        '
        Me.chkBarWidget.AutoSize = True
        Me.chkBarWidget.Location = New System.Drawing.Point(3, 3)
        Me.chkBarWidget.Name = "chkBarWidget"
        Me.chkBarWidget.Size = New System.Drawing.Size(82, 19)
        Me.chkBarWidget.TabIndex = 30
        Me.chkBarWidget.Text = "Bar widget"
        Me.chkBarWidget.UseVisualStyleBackColor = True
        '
        'chkBarWidgetTopmost
        '
        Me.chkBarWidgetTopmost.AutoSize = True
        Me.chkBarWidgetTopmost.Location = New System.Drawing.Point(91, 3)
        Me.chkBarWidgetTopmost.Name = "chkBarWidgetTopmost"
        Me.chkBarWidgetTopmost.Size = New System.Drawing.Size(101, 19)
        Me.chkBarWidgetTopmost.TabIndex = 36
        Me.chkBarWidgetTopmost.Text = "Always on top"
        Me.chkBarWidgetTopmost.UseVisualStyleBackColor = True
        '
        'btnRequestForMore
        '
        Me.btnRequestForMore.Location = New System.Drawing.Point(124, -9)
        Me.btnRequestForMore.Name = "btnRequestForMore"
        Me.btnRequestForMore.Size = New System.Drawing.Size(161, 24)
        Me.btnRequestForMore.TabIndex = 9
        Me.btnRequestForMore.Text = "Request for more.."
        Me.btnRequestForMore.UseVisualStyleBackColor = True
        Me.btnRequestForMore.Visible = False
        '
        'trayMenu
        '
        Me.trayMenu.BalloonTipTitle = "AlsaLor"
        Me.trayMenu.ContextMenuStrip = Me.mnuTray
        Me.trayMenu.Icon = CType(resources.GetObject("trayMenu.Icon"), System.Drawing.Icon)
        Me.trayMenu.Text = "AlsaLor"
        Me.trayMenu.Visible = True
        '
        'mnuTray
        '
        Me.mnuTray.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateTickerToolStripMenuItem, Me.PreferenceToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.mnuTray.Name = "mnuTray"
        Me.mnuTray.Size = New System.Drawing.Size(152, 88)
        '
        'UpdateTickerToolStripMenuItem
        '
        Me.UpdateTickerToolStripMenuItem.Image = CType(resources.GetObject("UpdateTickerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UpdateTickerToolStripMenuItem.Name = "UpdateTickerToolStripMenuItem"
        Me.UpdateTickerToolStripMenuItem.Size = New System.Drawing.Size(151, 26)
        Me.UpdateTickerToolStripMenuItem.Text = "&Update Ticker"
        '
        'PreferenceToolStripMenuItem
        '
        Me.PreferenceToolStripMenuItem.Image = CType(resources.GetObject("PreferenceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PreferenceToolStripMenuItem.Name = "PreferenceToolStripMenuItem"
        Me.PreferenceToolStripMenuItem.Size = New System.Drawing.Size(151, 26)
        Me.PreferenceToolStripMenuItem.Text = "&Preference"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(148, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(151, 26)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'btnPro1
        '
        Me.btnPro1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPro1.BackColor = System.Drawing.Color.Maroon
        Me.btnPro1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPro1.FlatAppearance.BorderColor = System.Drawing.Color.Maroon
        Me.btnPro1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPro1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnPro1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPro1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPro1.ForeColor = System.Drawing.Color.White
        Me.btnPro1.Location = New System.Drawing.Point(952, 0)
        Me.btnPro1.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPro1.Name = "btnPro1"
        Me.btnPro1.Size = New System.Drawing.Size(52, 23)
        Me.btnPro1.TabIndex = 11
        Me.btnPro1.Text = "PRO"
        Me.btnPro1.UseVisualStyleBackColor = False
        '
        'statusBar
        '
        Me.statusBar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.statusBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.statusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pBar, Me.labStatus})
        Me.statusBar.Location = New System.Drawing.Point(0, 707)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.Size = New System.Drawing.Size(1008, 22)
        Me.statusBar.TabIndex = 37
        Me.statusBar.Text = "StatusStrip1"
        '
        'pBar
        '
        Me.pBar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(100, 18)
        Me.pBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pBar.Visible = False
        '
        'labStatus
        '
        Me.labStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(39, 17)
        Me.labStatus.Text = "AlsaLor"
        '
        'panAd
        '
        Me.panAd.BackColor = System.Drawing.SystemColors.Control
        Me.panAd.Controls.Add(Me.wbad)
        Me.panAd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panAd.Location = New System.Drawing.Point(0, 575)
        Me.panAd.Margin = New System.Windows.Forms.Padding(0)
        Me.panAd.Name = "panAd"
        Me.panAd.Size = New System.Drawing.Size(1008, 97)
        Me.panAd.TabIndex = 39
        '
        'wbad
        '
        Me.wbad.AllowExternalDrop = False
        Me.wbad.CreationProperties = Nothing
        Me.wbad.DefaultBackgroundColor = System.Drawing.SystemColors.Control
        Me.wbad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbad.Location = New System.Drawing.Point(0, 0)
        Me.wbad.Margin = New System.Windows.Forms.Padding(0)
        Me.wbad.Name = "wbad"
        Me.wbad.Size = New System.Drawing.Size(1008, 97)
        Me.wbad.TabIndex = 0
        Me.wbad.Tag = "wbad"
        Me.wbad.ZoomFactor = 1R
        '
        'panTreeViewLoading
        '
        Me.panTreeViewLoading.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panTreeViewLoading.BackColor = System.Drawing.SystemColors.Control
        Me.panTreeViewLoading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panTreeViewLoading.Controls.Add(Me.ProgressBar1)
        Me.panTreeViewLoading.Controls.Add(Me.labTreeViewFirstTime)
        Me.panTreeViewLoading.Location = New System.Drawing.Point(363, 320)
        Me.panTreeViewLoading.Name = "panTreeViewLoading"
        Me.panTreeViewLoading.Size = New System.Drawing.Size(283, 88)
        Me.panTreeViewLoading.TabIndex = 41
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 73)
        Me.ProgressBar1.MarqueeAnimationSpeed = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(281, 13)
        Me.ProgressBar1.Step = 20
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.Visible = False
        '
        'labTreeViewFirstTime
        '
        Me.labTreeViewFirstTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labTreeViewFirstTime.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTreeViewFirstTime.Location = New System.Drawing.Point(3, 29)
        Me.labTreeViewFirstTime.Name = "labTreeViewFirstTime"
        Me.labTreeViewFirstTime.Size = New System.Drawing.Size(275, 22)
        Me.labTreeViewFirstTime.TabIndex = 0
        Me.labTreeViewFirstTime.Text = "Initializing... wait for a moment.."
        Me.labTreeViewFirstTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrAD
        '
        Me.tmrAD.Enabled = True
        Me.tmrAD.Interval = 1800000
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel3.Controls.Add(Me.panBlank3)
        Me.FlowLayoutPanel3.Controls.Add(Me.panBlank2)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(471, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(478, 37)
        Me.FlowLayoutPanel3.TabIndex = 42
        '
        'frmmain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.Controls.Add(Me.panTreeViewLoading)
        Me.Controls.Add(Me.panAd)
        Me.Controls.Add(Me.btnPro1)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.statusBar)
        Me.Controls.Add(Me.btnRequestForMore)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(1000, 600)
        Me.Name = "frmmain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlsaLor"
        Me.panBottom.ResumeLayout(False)
        Me.panBottom.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabFront.ResumeLayout(False)
        Me.tabFront.PerformLayout()
        Me.panWB.ResumeLayout(False)
        CType(Me.wba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wbaTools.ResumeLayout(False)
        Me.wbaTools.PerformLayout()
        Me.tabTicker.ResumeLayout(False)
        Me.tabTicker.PerformLayout()
        Me.panDialogSetAPIKey.ResumeLayout(False)
        Me.panDialogSetAPIKey.PerformLayout()
        Me.panDialogAddPortfolio.ResumeLayout(False)
        Me.panDialogAddPortfolio.PerformLayout()
        Me.panDialogSetAlias.ResumeLayout(False)
        Me.panDialogSetAlias.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.barFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSummary.ResumeLayout(False)
        Me.panSummary.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.panMyData.ResumeLayout(False)
        Me.panMyData.PerformLayout()
        CType(Me.picExc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCoin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMarket.ResumeLayout(False)
        Me.tabMarket.PerformLayout()
        CType(Me.wbm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wbmTools.ResumeLayout(False)
        Me.wbmTools.PerformLayout()
        Me.tabConditional.ResumeLayout(False)
        Me.tabConditional.PerformLayout()
        Me.panBlank1.ResumeLayout(False)
        Me.panBlank1.PerformLayout()
        Me.panCondEditor.ResumeLayout(False)
        Me.panCondEditor.PerformLayout()
        Me.splitAlarm.Panel1.ResumeLayout(False)
        Me.splitAlarm.Panel2.ResumeLayout(False)
        CType(Me.splitAlarm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitAlarm.ResumeLayout(False)
        Me.tabPreference.ResumeLayout(False)
        Me.boxAdvanced.ResumeLayout(False)
        Me.boxAdvanced.PerformLayout()
        Me.boxData.ResumeLayout(False)
        Me.boxData.PerformLayout()
        Me.boxTemplate.ResumeLayout(False)
        Me.boxTemplate.PerformLayout()
        Me.boxDisplay.ResumeLayout(False)
        Me.boxDisplay.PerformLayout()
        Me.FlowLayoutPanel13.ResumeLayout(False)
        Me.FlowLayoutPanel13.PerformLayout()
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.boxApplication.ResumeLayout(False)
        Me.boxApplication.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.tabAbout.ResumeLayout(False)
        Me.tabAbout.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBlank3.ResumeLayout(False)
        Me.panBlank3.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.panBlank2.ResumeLayout(False)
        Me.panBlank2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.mnuTray.ResumeLayout(False)
        Me.statusBar.ResumeLayout(False)
        Me.statusBar.PerformLayout()
        Me.panAd.ResumeLayout(False)
        CType(Me.wbad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTreeViewLoading.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
