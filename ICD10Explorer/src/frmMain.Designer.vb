Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabTvw As System.Windows.Forms.TabControl
    Friend WithEvents Tabular As System.Windows.Forms.TabPage
    Friend WithEvents tvwTab As System.Windows.Forms.TreeView
    Friend WithEvents Alpha As System.Windows.Forms.TabPage
    Friend WithEvents tvwAlpha As System.Windows.Forms.TreeView
    Friend WithEvents cmdCollapse As System.Windows.Forms.Button
    Friend WithEvents External As System.Windows.Forms.TabPage
    Friend WithEvents tvwExternal As System.Windows.Forms.TreeView
    Friend WithEvents tvwATemp As System.Windows.Forms.TreeView
    Friend WithEvents Neoplasms As System.Windows.Forms.TabPage
    Friend WithEvents tvwNeo As System.Windows.Forms.TreeView
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents rtfNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents txtDxSub4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSection As System.Windows.Forms.Label
    Friend WithEvents lblChapter As System.Windows.Forms.Label
    Friend WithEvents txtDxSub3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDxSub2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSubsections As System.Windows.Forms.Label
    Friend WithEvents txtDxSub1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDxSection As System.Windows.Forms.TextBox
    Friend WithEvents txtDxChapter As System.Windows.Forms.TextBox
    Friend WithEvents txtDx As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tvwETemp As System.Windows.Forms.TreeView
    Friend WithEvents lblNeo1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblNeo0 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNeo2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblNeo4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblNeo3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNeo5 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Drug As System.Windows.Forms.TabPage
    Friend WithEvents lblDrug5 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDrug4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblDrug3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDrug2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblDrug1 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblDrug0 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tvwDrug As System.Windows.Forms.TreeView
    Friend WithEvents ICD9 As System.Windows.Forms.TabPage
    Friend WithEvents rtfICD9 As System.Windows.Forms.RichTextBox
    Friend WithEvents lblLong As System.Windows.Forms.Label
    Friend WithEvents lblShort As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtICD9 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblIcd9 As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents tvwTSearch As System.Windows.Forms.TreeView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuICDYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuICDYearLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuICDYearCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuICDYearNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRptLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRptTicket = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpBar1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuActDeact = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.tabTvw = New System.Windows.Forms.TabControl()
        Me.Tabular = New System.Windows.Forms.TabPage()
        Me.tvwTab = New System.Windows.Forms.TreeView()
        Me.tvwTSearch = New System.Windows.Forms.TreeView()
        Me.Alpha = New System.Windows.Forms.TabPage()
        Me.tvwAlpha = New System.Windows.Forms.TreeView()
        Me.tvwASearch = New System.Windows.Forms.TreeView()
        Me.tvwATemp = New System.Windows.Forms.TreeView()
        Me.External = New System.Windows.Forms.TabPage()
        Me.tvwExternal = New System.Windows.Forms.TreeView()
        Me.tvwESearch = New System.Windows.Forms.TreeView()
        Me.tvwETemp = New System.Windows.Forms.TreeView()
        Me.Neoplasms = New System.Windows.Forms.TabPage()
        Me.tvwNeo = New System.Windows.Forms.TreeView()
        Me.tvwNSearch = New System.Windows.Forms.TreeView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblNeo0 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNeo1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblNeo2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNeo3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblNeo4 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblNeo5 = New System.Windows.Forms.Label()
        Me.Drug = New System.Windows.Forms.TabPage()
        Me.tvwDrug = New System.Windows.Forms.TreeView()
        Me.tvwDSearch = New System.Windows.Forms.TreeView()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblDrug0 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblDrug1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblDrug2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblDrug3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblDrug4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDrug5 = New System.Windows.Forms.Label()
        Me.ICD9 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtICD9 = New System.Windows.Forms.TextBox()
        Me.cmdGoICD9 = New System.Windows.Forms.Button()
        Me.lblIcd9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblShort = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblLong = New System.Windows.Forms.Label()
        Me.rtfICD9 = New System.Windows.Forms.RichTextBox()
        Me.tabNew = New System.Windows.Forms.TabPage()
        Me.tvwNew = New System.Windows.Forms.TreeView()
        Me.lblNewNotes = New System.Windows.Forms.Label()
        Me.rtfNew = New System.Windows.Forms.RichTextBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.cmdClearSearch = New System.Windows.Forms.Button()
        Me.lstSearch = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDx = New System.Windows.Forms.TextBox()
        Me.lblChapter = New System.Windows.Forms.Label()
        Me.txtDxChapter = New System.Windows.Forms.TextBox()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.txtDxSection = New System.Windows.Forms.TextBox()
        Me.lblSubsections = New System.Windows.Forms.Label()
        Me.txtDxSub1 = New System.Windows.Forms.TextBox()
        Me.txtDxSub2 = New System.Windows.Forms.TextBox()
        Me.txtDxSub3 = New System.Windows.Forms.TextBox()
        Me.txtDxSub4 = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.rtfNotes = New System.Windows.Forms.RichTextBox()
        Me.cmdCollapse = New System.Windows.Forms.Button()
        Me.cmdReturnSelected = New System.Windows.Forms.Button()
        Me.lblTrialVersion = New System.Windows.Forms.Label()
        Me.cmdExtendTrial = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.tabTvw.SuspendLayout()
        Me.Tabular.SuspendLayout()
        Me.Alpha.SuspendLayout()
        Me.External.SuspendLayout()
        Me.Neoplasms.SuspendLayout()
        Me.Drug.SuspendLayout()
        Me.ICD9.SuspendLayout()
        Me.tabNew.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuICDYear, Me.mnuReport, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuICDYear
        '
        Me.mnuICDYear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuICDYearLast, Me.mnuICDYearCurrent, Me.mnuICDYearNext})
        Me.mnuICDYear.Name = "mnuICDYear"
        Me.mnuICDYear.Size = New System.Drawing.Size(63, 20)
        Me.mnuICDYear.Text = "ICD Year"
        '
        'mnuICDYearLast
        '
        Me.mnuICDYearLast.Name = "mnuICDYearLast"
        Me.mnuICDYearLast.Size = New System.Drawing.Size(116, 22)
        Me.mnuICDYearLast.Text = "Last"
        '
        'mnuICDYearCurrent
        '
        Me.mnuICDYearCurrent.Name = "mnuICDYearCurrent"
        Me.mnuICDYearCurrent.Size = New System.Drawing.Size(116, 22)
        Me.mnuICDYearCurrent.Text = "Current"
        '
        'mnuICDYearNext
        '
        Me.mnuICDYearNext.Name = "mnuICDYearNext"
        Me.mnuICDYearNext.Size = New System.Drawing.Size(116, 22)
        Me.mnuICDYearNext.Text = "Next"
        '
        'mnuReport
        '
        Me.mnuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRptLedger, Me.mnuRptTicket})
        Me.mnuReport.Name = "mnuReport"
        Me.mnuReport.Size = New System.Drawing.Size(59, 20)
        Me.mnuReport.Text = "Reports"
        '
        'mnuRptLedger
        '
        Me.mnuRptLedger.Name = "mnuRptLedger"
        Me.mnuRptLedger.Size = New System.Drawing.Size(253, 22)
        Me.mnuRptLedger.Text = "Ledger Diagnosis Report"
        '
        'mnuRptTicket
        '
        Me.mnuRptTicket.Name = "mnuRptTicket"
        Me.mnuRptTicket.Size = New System.Drawing.Size(253, 22)
        Me.mnuRptTicket.Text = "Charge Ticket Validation Report"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuHelpBar1, Me.mnuActDeact, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(179, 22)
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelpBar1
        '
        Me.mnuHelpBar1.Name = "mnuHelpBar1"
        Me.mnuHelpBar1.Size = New System.Drawing.Size(176, 6)
        '
        'mnuActDeact
        '
        Me.mnuActDeact.Name = "mnuActDeact"
        Me.mnuActDeact.Size = New System.Drawing.Size(179, 22)
        Me.mnuActDeact.Text = "Activate/Deactivate"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'pnl1
        '
        Me.pnl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl1.Location = New System.Drawing.Point(6, 27)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(592, 647)
        Me.pnl1.TabIndex = 2
        '
        'tabTvw
        '
        Me.tabTvw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTvw.Controls.Add(Me.Tabular)
        Me.tabTvw.Controls.Add(Me.Alpha)
        Me.tabTvw.Controls.Add(Me.External)
        Me.tabTvw.Controls.Add(Me.Neoplasms)
        Me.tabTvw.Controls.Add(Me.Drug)
        Me.tabTvw.Controls.Add(Me.ICD9)
        Me.tabTvw.Controls.Add(Me.tabNew)
        Me.tabTvw.Location = New System.Drawing.Point(10, 31)
        Me.tabTvw.Name = "tabTvw"
        Me.tabTvw.SelectedIndex = 0
        Me.tabTvw.Size = New System.Drawing.Size(584, 639)
        Me.tabTvw.TabIndex = 1
        '
        'Tabular
        '
        Me.Tabular.Controls.Add(Me.tvwTab)
        Me.Tabular.Controls.Add(Me.tvwTSearch)
        Me.Tabular.Location = New System.Drawing.Point(4, 22)
        Me.Tabular.Name = "Tabular"
        Me.Tabular.Padding = New System.Windows.Forms.Padding(3)
        Me.Tabular.Size = New System.Drawing.Size(576, 613)
        Me.Tabular.TabIndex = 0
        Me.Tabular.Text = "Tabular"
        Me.Tabular.UseVisualStyleBackColor = True
        '
        'tvwTab
        '
        Me.tvwTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTab.HideSelection = False
        Me.tvwTab.Location = New System.Drawing.Point(3, 3)
        Me.tvwTab.Name = "tvwTab"
        Me.tvwTab.Size = New System.Drawing.Size(570, 607)
        Me.tvwTab.TabIndex = 0
        '
        'tvwTSearch
        '
        Me.tvwTSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwTSearch.HideSelection = False
        Me.tvwTSearch.Location = New System.Drawing.Point(3, 3)
        Me.tvwTSearch.Name = "tvwTSearch"
        Me.tvwTSearch.Size = New System.Drawing.Size(570, 607)
        Me.tvwTSearch.TabIndex = 1
        Me.tvwTSearch.Visible = False
        '
        'Alpha
        '
        Me.Alpha.Controls.Add(Me.tvwAlpha)
        Me.Alpha.Controls.Add(Me.tvwASearch)
        Me.Alpha.Controls.Add(Me.tvwATemp)
        Me.Alpha.Location = New System.Drawing.Point(4, 22)
        Me.Alpha.Name = "Alpha"
        Me.Alpha.Padding = New System.Windows.Forms.Padding(3)
        Me.Alpha.Size = New System.Drawing.Size(576, 613)
        Me.Alpha.TabIndex = 1
        Me.Alpha.Text = "Alpha"
        Me.Alpha.UseVisualStyleBackColor = True
        '
        'tvwAlpha
        '
        Me.tvwAlpha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwAlpha.HideSelection = False
        Me.tvwAlpha.Location = New System.Drawing.Point(3, 3)
        Me.tvwAlpha.Name = "tvwAlpha"
        Me.tvwAlpha.Size = New System.Drawing.Size(570, 607)
        Me.tvwAlpha.TabIndex = 0
        '
        'tvwASearch
        '
        Me.tvwASearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwASearch.HideSelection = False
        Me.tvwASearch.Location = New System.Drawing.Point(3, 3)
        Me.tvwASearch.Name = "tvwASearch"
        Me.tvwASearch.Size = New System.Drawing.Size(570, 607)
        Me.tvwASearch.TabIndex = 1
        Me.tvwASearch.Visible = False
        '
        'tvwATemp
        '
        Me.tvwATemp.Location = New System.Drawing.Point(3, 3)
        Me.tvwATemp.Name = "tvwATemp"
        Me.tvwATemp.Size = New System.Drawing.Size(570, 607)
        Me.tvwATemp.TabIndex = 2
        Me.tvwATemp.TabStop = False
        Me.tvwATemp.Visible = False
        '
        'External
        '
        Me.External.Controls.Add(Me.tvwExternal)
        Me.External.Controls.Add(Me.tvwESearch)
        Me.External.Controls.Add(Me.tvwETemp)
        Me.External.Location = New System.Drawing.Point(4, 22)
        Me.External.Name = "External"
        Me.External.Padding = New System.Windows.Forms.Padding(3)
        Me.External.Size = New System.Drawing.Size(576, 613)
        Me.External.TabIndex = 2
        Me.External.Text = "External"
        Me.External.UseVisualStyleBackColor = True
        '
        'tvwExternal
        '
        Me.tvwExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwExternal.HideSelection = False
        Me.tvwExternal.Location = New System.Drawing.Point(3, 3)
        Me.tvwExternal.Name = "tvwExternal"
        Me.tvwExternal.Size = New System.Drawing.Size(570, 607)
        Me.tvwExternal.TabIndex = 0
        '
        'tvwESearch
        '
        Me.tvwESearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwESearch.HideSelection = False
        Me.tvwESearch.Location = New System.Drawing.Point(3, 3)
        Me.tvwESearch.Name = "tvwESearch"
        Me.tvwESearch.Size = New System.Drawing.Size(570, 607)
        Me.tvwESearch.TabIndex = 1
        Me.tvwESearch.Visible = False
        '
        'tvwETemp
        '
        Me.tvwETemp.Location = New System.Drawing.Point(3, 3)
        Me.tvwETemp.Name = "tvwETemp"
        Me.tvwETemp.Size = New System.Drawing.Size(570, 607)
        Me.tvwETemp.TabIndex = 2
        Me.tvwETemp.TabStop = False
        Me.tvwETemp.Visible = False
        '
        'Neoplasms
        '
        Me.Neoplasms.Controls.Add(Me.tvwNeo)
        Me.Neoplasms.Controls.Add(Me.tvwNSearch)
        Me.Neoplasms.Controls.Add(Me.Label6)
        Me.Neoplasms.Controls.Add(Me.lblNeo0)
        Me.Neoplasms.Controls.Add(Me.Label3)
        Me.Neoplasms.Controls.Add(Me.lblNeo1)
        Me.Neoplasms.Controls.Add(Me.Label8)
        Me.Neoplasms.Controls.Add(Me.lblNeo2)
        Me.Neoplasms.Controls.Add(Me.Label10)
        Me.Neoplasms.Controls.Add(Me.lblNeo3)
        Me.Neoplasms.Controls.Add(Me.Label12)
        Me.Neoplasms.Controls.Add(Me.lblNeo4)
        Me.Neoplasms.Controls.Add(Me.Label14)
        Me.Neoplasms.Controls.Add(Me.lblNeo5)
        Me.Neoplasms.Location = New System.Drawing.Point(4, 22)
        Me.Neoplasms.Name = "Neoplasms"
        Me.Neoplasms.Padding = New System.Windows.Forms.Padding(3)
        Me.Neoplasms.Size = New System.Drawing.Size(576, 613)
        Me.Neoplasms.TabIndex = 3
        Me.Neoplasms.Text = "Neoplasms"
        Me.Neoplasms.UseVisualStyleBackColor = True
        '
        'tvwNeo
        '
        Me.tvwNeo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwNeo.HideSelection = False
        Me.tvwNeo.Location = New System.Drawing.Point(3, 3)
        Me.tvwNeo.Name = "tvwNeo"
        Me.tvwNeo.Size = New System.Drawing.Size(570, 497)
        Me.tvwNeo.TabIndex = 0
        '
        'tvwNSearch
        '
        Me.tvwNSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwNSearch.HideSelection = False
        Me.tvwNSearch.Location = New System.Drawing.Point(3, 3)
        Me.tvwNSearch.Name = "tvwNSearch"
        Me.tvwNSearch.Size = New System.Drawing.Size(570, 497)
        Me.tvwNSearch.TabIndex = 1
        Me.tvwNSearch.Visible = False
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 510)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Malignant Primary"
        '
        'lblNeo0
        '
        Me.lblNeo0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo0.Location = New System.Drawing.Point(6, 526)
        Me.lblNeo0.Name = "lblNeo0"
        Me.lblNeo0.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo0.TabIndex = 3
        Me.lblNeo0.Text = ""
        Me.lblNeo0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(196, 510)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Malignant Secondary"
        '
        'lblNeo1
        '
        Me.lblNeo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo1.Location = New System.Drawing.Point(196, 526)
        Me.lblNeo1.Name = "lblNeo1"
        Me.lblNeo1.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo1.TabIndex = 5
        Me.lblNeo1.Text = ""
        Me.lblNeo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(386, 510)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Ca in situ"
        '
        'lblNeo2
        '
        Me.lblNeo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo2.Location = New System.Drawing.Point(386, 526)
        Me.lblNeo2.Name = "lblNeo2"
        Me.lblNeo2.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo2.TabIndex = 7
        Me.lblNeo2.Text = ""
        Me.lblNeo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 556)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Benign"
        '
        'lblNeo3
        '
        Me.lblNeo3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo3.Location = New System.Drawing.Point(6, 572)
        Me.lblNeo3.Name = "lblNeo3"
        Me.lblNeo3.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo3.TabIndex = 9
        Me.lblNeo3.Text = ""
        Me.lblNeo3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(196, 556)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Uncertain Behavior"
        '
        'lblNeo4
        '
        Me.lblNeo4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo4.Location = New System.Drawing.Point(196, 572)
        Me.lblNeo4.Name = "lblNeo4"
        Me.lblNeo4.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo4.TabIndex = 11
        Me.lblNeo4.Text = ""
        Me.lblNeo4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(386, 556)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Unspecified Behavior"
        '
        'lblNeo5
        '
        Me.lblNeo5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNeo5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNeo5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNeo5.Location = New System.Drawing.Point(386, 572)
        Me.lblNeo5.Name = "lblNeo5"
        Me.lblNeo5.Size = New System.Drawing.Size(184, 20)
        Me.lblNeo5.TabIndex = 13
        Me.lblNeo5.Text = ""
        Me.lblNeo5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Drug
        '
        Me.Drug.Controls.Add(Me.tvwDrug)
        Me.Drug.Controls.Add(Me.tvwDSearch)
        Me.Drug.Controls.Add(Me.Label20)
        Me.Drug.Controls.Add(Me.lblDrug0)
        Me.Drug.Controls.Add(Me.Label18)
        Me.Drug.Controls.Add(Me.lblDrug1)
        Me.Drug.Controls.Add(Me.Label16)
        Me.Drug.Controls.Add(Me.lblDrug2)
        Me.Drug.Controls.Add(Me.Label13)
        Me.Drug.Controls.Add(Me.lblDrug3)
        Me.Drug.Controls.Add(Me.Label9)
        Me.Drug.Controls.Add(Me.lblDrug4)
        Me.Drug.Controls.Add(Me.Label5)
        Me.Drug.Controls.Add(Me.lblDrug5)
        Me.Drug.Location = New System.Drawing.Point(4, 22)
        Me.Drug.Name = "Drug"
        Me.Drug.Padding = New System.Windows.Forms.Padding(3)
        Me.Drug.Size = New System.Drawing.Size(576, 613)
        Me.Drug.TabIndex = 4
        Me.Drug.Text = "Drug"
        Me.Drug.UseVisualStyleBackColor = True
        '
        'tvwDrug
        '
        Me.tvwDrug.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwDrug.HideSelection = False
        Me.tvwDrug.Location = New System.Drawing.Point(3, 3)
        Me.tvwDrug.Name = "tvwDrug"
        Me.tvwDrug.Size = New System.Drawing.Size(570, 497)
        Me.tvwDrug.TabIndex = 0
        '
        'tvwDSearch
        '
        Me.tvwDSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwDSearch.HideSelection = False
        Me.tvwDSearch.Location = New System.Drawing.Point(3, 3)
        Me.tvwDSearch.Name = "tvwDSearch"
        Me.tvwDSearch.Size = New System.Drawing.Size(570, 497)
        Me.tvwDSearch.TabIndex = 1
        Me.tvwDSearch.Visible = False
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 510)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(180, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Poisoning Accidental (unintentional)"
        '
        'lblDrug0
        '
        Me.lblDrug0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug0.Location = New System.Drawing.Point(6, 526)
        Me.lblDrug0.Name = "lblDrug0"
        Me.lblDrug0.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug0.TabIndex = 3
        Me.lblDrug0.Text = ""
        Me.lblDrug0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(196, 510)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(158, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Poisoning Intentional self-harm"
        '
        'lblDrug1
        '
        Me.lblDrug1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug1.Location = New System.Drawing.Point(196, 526)
        Me.lblDrug1.Name = "lblDrug1"
        Me.lblDrug1.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug1.TabIndex = 5
        Me.lblDrug1.Text = ""
        Me.lblDrug1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(386, 510)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(92, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Poisoning Assault"
        '
        'lblDrug2
        '
        Me.lblDrug2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug2.Location = New System.Drawing.Point(386, 526)
        Me.lblDrug2.Name = "lblDrug2"
        Me.lblDrug2.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug2.TabIndex = 7
        Me.lblDrug2.Text = ""
        Me.lblDrug2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 556)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(122, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Poisoning Undetermined"
        '
        'lblDrug3
        '
        Me.lblDrug3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug3.Location = New System.Drawing.Point(6, 572)
        Me.lblDrug3.Name = "lblDrug3"
        Me.lblDrug3.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug3.TabIndex = 9
        Me.lblDrug3.Text = ""
        Me.lblDrug3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(196, 556)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Adverse effect"
        '
        'lblDrug4
        '
        Me.lblDrug4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug4.Location = New System.Drawing.Point(196, 572)
        Me.lblDrug4.Name = "lblDrug4"
        Me.lblDrug4.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug4.TabIndex = 11
        Me.lblDrug4.Text = ""
        Me.lblDrug4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(386, 556)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Underdosing"
        '
        'lblDrug5
        '
        Me.lblDrug5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDrug5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDrug5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrug5.Location = New System.Drawing.Point(386, 572)
        Me.lblDrug5.Name = "lblDrug5"
        Me.lblDrug5.Size = New System.Drawing.Size(184, 20)
        Me.lblDrug5.TabIndex = 13
        Me.lblDrug5.Text = ""
        Me.lblDrug5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ICD9
        '
        Me.ICD9.Controls.Add(Me.Label4)
        Me.ICD9.Controls.Add(Me.txtICD9)
        Me.ICD9.Controls.Add(Me.cmdGoICD9)
        Me.ICD9.Controls.Add(Me.lblIcd9)
        Me.ICD9.Controls.Add(Me.Label7)
        Me.ICD9.Controls.Add(Me.lblShort)
        Me.ICD9.Controls.Add(Me.Label11)
        Me.ICD9.Controls.Add(Me.lblLong)
        Me.ICD9.Controls.Add(Me.rtfICD9)
        Me.ICD9.Location = New System.Drawing.Point(4, 22)
        Me.ICD9.Name = "ICD9"
        Me.ICD9.Padding = New System.Windows.Forms.Padding(3)
        Me.ICD9.Size = New System.Drawing.Size(576, 613)
        Me.ICD9.TabIndex = 5
        Me.ICD9.Text = "ICD9"
        Me.ICD9.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "ICD-9 Code"
        '
        'txtICD9
        '
        Me.txtICD9.Location = New System.Drawing.Point(80, 10)
        Me.txtICD9.MaxLength = 7
        Me.txtICD9.Name = "txtICD9"
        Me.txtICD9.Size = New System.Drawing.Size(80, 20)
        Me.txtICD9.TabIndex = 1
        '
        'cmdGoICD9
        '
        Me.cmdGoICD9.Location = New System.Drawing.Point(166, 8)
        Me.cmdGoICD9.Name = "cmdGoICD9"
        Me.cmdGoICD9.Size = New System.Drawing.Size(44, 23)
        Me.cmdGoICD9.TabIndex = 2
        Me.cmdGoICD9.Text = "Go"
        Me.cmdGoICD9.UseVisualStyleBackColor = True
        '
        'lblIcd9
        '
        Me.lblIcd9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIcd9.Location = New System.Drawing.Point(222, 10)
        Me.lblIcd9.Name = "lblIcd9"
        Me.lblIcd9.Size = New System.Drawing.Size(90, 20)
        Me.lblIcd9.TabIndex = 3
        Me.lblIcd9.Text = ""
        Me.lblIcd9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Short"
        '
        'lblShort
        '
        Me.lblShort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShort.Location = New System.Drawing.Point(80, 40)
        Me.lblShort.Name = "lblShort"
        Me.lblShort.Size = New System.Drawing.Size(488, 20)
        Me.lblShort.TabIndex = 5
        Me.lblShort.Text = ""
        Me.lblShort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Long"
        '
        'lblLong
        '
        Me.lblLong.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLong.Location = New System.Drawing.Point(80, 66)
        Me.lblLong.Name = "lblLong"
        Me.lblLong.Size = New System.Drawing.Size(488, 40)
        Me.lblLong.TabIndex = 7
        Me.lblLong.Text = ""
        '
        'rtfICD9
        '
        Me.rtfICD9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfICD9.BackColor = System.Drawing.SystemColors.Window
        Me.rtfICD9.Location = New System.Drawing.Point(8, 114)
        Me.rtfICD9.Name = "rtfICD9"
        Me.rtfICD9.ReadOnly = True
        Me.rtfICD9.Size = New System.Drawing.Size(560, 493)
        Me.rtfICD9.TabIndex = 8
        Me.rtfICD9.Text = ""
        '
        'tabNew
        '
        Me.tabNew.Controls.Add(Me.tvwNew)
        Me.tabNew.Controls.Add(Me.lblNewNotes)
        Me.tabNew.Controls.Add(Me.rtfNew)
        Me.tabNew.Location = New System.Drawing.Point(4, 22)
        Me.tabNew.Name = "tabNew"
        Me.tabNew.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNew.Size = New System.Drawing.Size(576, 613)
        Me.tabNew.TabIndex = 6
        Me.tabNew.Text = "New"
        Me.tabNew.UseVisualStyleBackColor = True
        '
        'tvwNew
        '
        Me.tvwNew.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwNew.HideSelection = False
        Me.tvwNew.Location = New System.Drawing.Point(3, 3)
        Me.tvwNew.Name = "tvwNew"
        Me.tvwNew.Size = New System.Drawing.Size(570, 430)
        Me.tvwNew.TabIndex = 0
        '
        'lblNewNotes
        '
        Me.lblNewNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNewNotes.AutoSize = True
        Me.lblNewNotes.Location = New System.Drawing.Point(6, 440)
        Me.lblNewNotes.Name = "lblNewNotes"
        Me.lblNewNotes.Size = New System.Drawing.Size(35, 13)
        Me.lblNewNotes.TabIndex = 1
        Me.lblNewNotes.Text = "Notes"
        '
        'rtfNew
        '
        Me.rtfNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfNew.BackColor = System.Drawing.SystemColors.Window
        Me.rtfNew.Location = New System.Drawing.Point(3, 456)
        Me.rtfNew.Name = "rtfNew"
        Me.rtfNew.ReadOnly = True
        Me.rtfNew.Size = New System.Drawing.Size(570, 154)
        Me.rtfNew.TabIndex = 2
        Me.rtfNew.Text = ""
        '
        'lblSearch
        '
        Me.lblSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(610, 34)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(41, 13)
        Me.lblSearch.TabIndex = 3
        Me.lblSearch.Text = "Search"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(610, 50)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(378, 20)
        Me.txtSearch.TabIndex = 4
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.Enabled = False
        Me.cmdSearch.Location = New System.Drawing.Point(610, 76)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(90, 23)
        Me.cmdSearch.TabIndex = 5
        Me.cmdSearch.Text = "Search"
        Me.ToolTip1.SetToolTip(Me.cmdSearch, "Search the current tab for the words typed above")
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'cmdClearSearch
        '
        Me.cmdClearSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClearSearch.Location = New System.Drawing.Point(706, 76)
        Me.cmdClearSearch.Name = "cmdClearSearch"
        Me.cmdClearSearch.Size = New System.Drawing.Size(90, 23)
        Me.cmdClearSearch.TabIndex = 6
        Me.cmdClearSearch.Text = "Clear Search"
        Me.ToolTip1.SetToolTip(Me.cmdClearSearch, "Clear the search and show the full trees again")
        Me.cmdClearSearch.UseVisualStyleBackColor = True
        '
        'lstSearch
        '
        Me.lstSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSearch.FormattingEnabled = True
        Me.lstSearch.IntegralHeight = False
        Me.lstSearch.Location = New System.Drawing.Point(610, 105)
        Me.lstSearch.Name = "lstSearch"
        Me.lstSearch.Size = New System.Drawing.Size(378, 82)
        Me.lstSearch.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(610, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Diagnosis"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(610, 221)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "ICD-10 Code"
        '
        'txtDx
        '
        Me.txtDx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDx.Location = New System.Drawing.Point(690, 218)
        Me.txtDx.Name = "txtDx"
        Me.txtDx.Size = New System.Drawing.Size(120, 20)
        Me.txtDx.TabIndex = 10
        '
        'lblChapter
        '
        Me.lblChapter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChapter.AutoSize = True
        Me.lblChapter.Location = New System.Drawing.Point(610, 246)
        Me.lblChapter.Name = "lblChapter"
        Me.lblChapter.Size = New System.Drawing.Size(44, 13)
        Me.lblChapter.TabIndex = 11
        Me.lblChapter.Text = "Chapter"
        '
        'txtDxChapter
        '
        Me.txtDxChapter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxChapter.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxChapter.Location = New System.Drawing.Point(610, 262)
        Me.txtDxChapter.Name = "txtDxChapter"
        Me.txtDxChapter.ReadOnly = True
        Me.txtDxChapter.Size = New System.Drawing.Size(378, 20)
        Me.txtDxChapter.TabIndex = 12
        Me.txtDxChapter.TabStop = False
        '
        'lblSection
        '
        Me.lblSection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSection.AutoSize = True
        Me.lblSection.Location = New System.Drawing.Point(610, 288)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(43, 13)
        Me.lblSection.TabIndex = 13
        Me.lblSection.Text = "Section"
        '
        'txtDxSection
        '
        Me.txtDxSection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxSection.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxSection.Location = New System.Drawing.Point(610, 304)
        Me.txtDxSection.Name = "txtDxSection"
        Me.txtDxSection.ReadOnly = True
        Me.txtDxSection.Size = New System.Drawing.Size(378, 20)
        Me.txtDxSection.TabIndex = 14
        Me.txtDxSection.TabStop = False
        '
        'lblSubsections
        '
        Me.lblSubsections.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubsections.AutoSize = True
        Me.lblSubsections.Location = New System.Drawing.Point(610, 330)
        Me.lblSubsections.Name = "lblSubsections"
        Me.lblSubsections.Size = New System.Drawing.Size(65, 13)
        Me.lblSubsections.TabIndex = 15
        Me.lblSubsections.Text = "Subsections"
        '
        'txtDxSub1
        '
        Me.txtDxSub1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxSub1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxSub1.Location = New System.Drawing.Point(610, 346)
        Me.txtDxSub1.Name = "txtDxSub1"
        Me.txtDxSub1.ReadOnly = True
        Me.txtDxSub1.Size = New System.Drawing.Size(378, 20)
        Me.txtDxSub1.TabIndex = 16
        Me.txtDxSub1.TabStop = False
        '
        'txtDxSub2
        '
        Me.txtDxSub2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxSub2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxSub2.Location = New System.Drawing.Point(610, 370)
        Me.txtDxSub2.Name = "txtDxSub2"
        Me.txtDxSub2.ReadOnly = True
        Me.txtDxSub2.Size = New System.Drawing.Size(378, 20)
        Me.txtDxSub2.TabIndex = 17
        Me.txtDxSub2.TabStop = False
        '
        'txtDxSub3
        '
        Me.txtDxSub3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxSub3.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxSub3.Location = New System.Drawing.Point(610, 394)
        Me.txtDxSub3.Name = "txtDxSub3"
        Me.txtDxSub3.ReadOnly = True
        Me.txtDxSub3.Size = New System.Drawing.Size(378, 20)
        Me.txtDxSub3.TabIndex = 18
        Me.txtDxSub3.TabStop = False
        '
        'txtDxSub4
        '
        Me.txtDxSub4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDxSub4.BackColor = System.Drawing.SystemColors.Window
        Me.txtDxSub4.Location = New System.Drawing.Point(610, 418)
        Me.txtDxSub4.Name = "txtDxSub4"
        Me.txtDxSub4.ReadOnly = True
        Me.txtDxSub4.Size = New System.Drawing.Size(378, 20)
        Me.txtDxSub4.TabIndex = 19
        Me.txtDxSub4.TabStop = False
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(610, 444)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(35, 13)
        Me.lblNotes.TabIndex = 20
        Me.lblNotes.Text = "Notes"
        '
        'rtfNotes
        '
        Me.rtfNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfNotes.BackColor = System.Drawing.SystemColors.Window
        Me.rtfNotes.Location = New System.Drawing.Point(610, 460)
        Me.rtfNotes.Name = "rtfNotes"
        Me.rtfNotes.ReadOnly = True
        Me.rtfNotes.Size = New System.Drawing.Size(378, 152)
        Me.rtfNotes.TabIndex = 21
        Me.rtfNotes.Text = ""
        '
        'cmdCollapse
        '
        Me.cmdCollapse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCollapse.Location = New System.Drawing.Point(610, 620)
        Me.cmdCollapse.Name = "cmdCollapse"
        Me.cmdCollapse.Size = New System.Drawing.Size(90, 23)
        Me.cmdCollapse.TabIndex = 22
        Me.cmdCollapse.Text = "Collapse"
        Me.ToolTip1.SetToolTip(Me.cmdCollapse, "Collapse every branch of the current tree")
        Me.cmdCollapse.UseVisualStyleBackColor = True
        '
        'cmdReturnSelected
        '
        Me.cmdReturnSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReturnSelected.Location = New System.Drawing.Point(706, 620)
        Me.cmdReturnSelected.Name = "cmdReturnSelected"
        Me.cmdReturnSelected.Size = New System.Drawing.Size(110, 23)
        Me.cmdReturnSelected.TabIndex = 23
        Me.cmdReturnSelected.Text = "Return Selected"
        Me.ToolTip1.SetToolTip(Me.cmdReturnSelected, "Return the selected diagnosis code")
        Me.cmdReturnSelected.UseVisualStyleBackColor = True
        '
        'lblTrialVersion
        '
        Me.lblTrialVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTrialVersion.AutoSize = True
        Me.lblTrialVersion.ForeColor = System.Drawing.Color.Red
        Me.lblTrialVersion.Location = New System.Drawing.Point(610, 655)
        Me.lblTrialVersion.Name = "lblTrialVersion"
        Me.lblTrialVersion.Size = New System.Drawing.Size(65, 13)
        Me.lblTrialVersion.TabIndex = 24
        Me.lblTrialVersion.Text = "Trial Version"
        '
        'cmdExtendTrial
        '
        Me.cmdExtendTrial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExtendTrial.Location = New System.Drawing.Point(898, 650)
        Me.cmdExtendTrial.Name = "cmdExtendTrial"
        Me.cmdExtendTrial.Size = New System.Drawing.Size(90, 23)
        Me.cmdExtendTrial.TabIndex = 25
        Me.cmdExtendTrial.Text = "Extend Trial"
        Me.cmdExtendTrial.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.cmdClearSearch)
        Me.Controls.Add(Me.lstSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDx)
        Me.Controls.Add(Me.lblChapter)
        Me.Controls.Add(Me.txtDxChapter)
        Me.Controls.Add(Me.lblSection)
        Me.Controls.Add(Me.txtDxSection)
        Me.Controls.Add(Me.lblSubsections)
        Me.Controls.Add(Me.txtDxSub1)
        Me.Controls.Add(Me.txtDxSub2)
        Me.Controls.Add(Me.txtDxSub3)
        Me.Controls.Add(Me.txtDxSub4)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.rtfNotes)
        Me.Controls.Add(Me.cmdCollapse)
        Me.Controls.Add(Me.cmdReturnSelected)
        Me.Controls.Add(Me.lblTrialVersion)
        Me.Controls.Add(Me.cmdExtendTrial)
        Me.Controls.Add(Me.tabTvw)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1016, 640)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ICD-10 Explorer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tabTvw.ResumeLayout(False)
        Me.Tabular.ResumeLayout(False)
        Me.Alpha.ResumeLayout(False)
        Me.External.ResumeLayout(False)
        Me.Neoplasms.ResumeLayout(False)
        Me.Neoplasms.PerformLayout()
        Me.Drug.ResumeLayout(False)
        Me.Drug.PerformLayout()
        Me.ICD9.ResumeLayout(False)
        Me.ICD9.PerformLayout()
        Me.tabNew.ResumeLayout(False)
        Me.tabNew.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
