Partial Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdAllCertificates As System.Windows.Forms.DataGridView
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnExpiringOnly As System.Windows.Forms.Button
    Friend WithEvents lstCertView As System.Windows.Forms.ListBox
    Friend WithEvents cmbCertView As System.Windows.Forms.ComboBox
    Friend WithEvents txtNotifyDate As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEndDate As System.Windows.Forms.TextBox
    Friend WithEvents txtStartDate As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkIgnored As System.Windows.Forms.CheckBox
    Friend WithEvents cmbOwner As System.Windows.Forms.ComboBox
    Friend WithEvents txtIssuer As System.Windows.Forms.TextBox
    Friend WithEvents txtIssuedBy As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtIssuedTo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSelectedCerts As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManagePropertiesFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnklblManageKeystorePwds As System.Windows.Forms.LinkLabel
    Friend WithEvents lblScanList As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblAgents As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblScheduleProcessEngine As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblAdminNotifications As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblAdminOwners As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblAdminHosts As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents mnuRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents lblTotalCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnFirstPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPreviousPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtCurrentPage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents lblTotalPages As System.Windows.Forms.ToolStripLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManagePropertiesFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContactUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SolroVikToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TotalResultSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.lblTotalCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFirstPage = New System.Windows.Forms.ToolStripButton()
        Me.btnPreviousPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.txtCurrentPage = New System.Windows.Forms.ToolStripTextBox()
        Me.lblTotalPages = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNextPage = New System.Windows.Forms.ToolStripButton()
        Me.btnLastPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblRowsPerPage = New System.Windows.Forms.ToolStripLabel()
        Me.cmbRowsPerPage = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmbCertView = New System.Windows.Forms.ComboBox()
        Me.lstCertView = New System.Windows.Forms.ListBox()
        Me.grdAllCertificates = New System.Windows.Forms.DataGridView()
        Me.grdGUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdHost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAlias = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIssuedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIssuer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIssuedTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSubject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdAlgorithm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdIgnored = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdIgnoreEverywhere = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.grdStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdNotifyDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdLastScanDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdHash = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAlias = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbOwner = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIssuedBy = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIssuedTo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIssuer = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStartDate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEndDate = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNotifyDate = New System.Windows.Forms.TextBox()
        Me.chkIgnored = New System.Windows.Forms.CheckBox()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDeleteSelectedCerts = New System.Windows.Forms.Button()
        Me.btnDeleteAll = New System.Windows.Forms.Button()
        Me.btnExpiringOnly = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lnklblAdminHosts = New System.Windows.Forms.LinkLabel()
        Me.lnklblAdminOwners = New System.Windows.Forms.LinkLabel()
        Me.lblScanList = New System.Windows.Forms.LinkLabel()
        Me.lnklblAgents = New System.Windows.Forms.LinkLabel()
        Me.lnklblAdminNotifications = New System.Windows.Forms.LinkLabel()
        Me.lnklblScheduleProcessEngine = New System.Windows.Forms.LinkLabel()
        Me.lnklblManageKeystorePwds = New System.Windows.Forms.LinkLabel()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnTest2 = New System.Windows.Forms.Button()
        Me.txtTest = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grdAllCertificates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1120, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Text = "&File"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentPageToolStripMenuItem, Me.TotalResultSetToolStripMenuItem})
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Text = "&Print"
        Me.PrintToolStripMenuItem.Visible = False
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        Me.PrintPreviewToolStripMenuItem.Visible = False
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Text = "Print Set&up"
        Me.PrintSetupToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManagePropertiesFilesToolStripMenuItem, Me.ViewLogToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Text = "&Tools"
        '
        'ManagePropertiesFilesToolStripMenuItem
        '
        Me.ManagePropertiesFilesToolStripMenuItem.Name = "ManagePropertiesFilesToolStripMenuItem"
        Me.ManagePropertiesFilesToolStripMenuItem.Text = "&Manage Properties Files"
        '
        'ViewLogToolStripMenuItem
        '
        Me.ViewLogToolStripMenuItem.Name = "ViewLogToolStripMenuItem"
        Me.ViewLogToolStripMenuItem.Text = "&View Log"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.ToolStripSeparator8, Me.ContactUsToolStripMenuItem, Me.SolroVikToolStripMenuItem, Me.mnuRegistration, Me.ToolStripSeparator7, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'ContactUsToolStripMenuItem
        '
        Me.ContactUsToolStripMenuItem.Name = "ContactUsToolStripMenuItem"
        Me.ContactUsToolStripMenuItem.Text = "Contact &Us"
        '
        'SolroVikToolStripMenuItem
        '
        Me.SolroVikToolStripMenuItem.Name = "SolroVikToolStripMenuItem"
        Me.SolroVikToolStripMenuItem.Text = "&Web Site"
        '
        'mnuRegistration
        '
        Me.mnuRegistration.Name = "mnuRegistration"
        Me.mnuRegistration.Text = "&Registration"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'CurrentPageToolStripMenuItem
        '
        Me.CurrentPageToolStripMenuItem.Name = "CurrentPageToolStripMenuItem"
        Me.CurrentPageToolStripMenuItem.Text = "&Current Page"
        '
        'TotalResultSetToolStripMenuItem
        '
        Me.TotalResultSetToolStripMenuItem.Name = "TotalResultSetToolStripMenuItem"
        Me.TotalResultSetToolStripMenuItem.Text = "&Total Result Set"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblTotalCount, Me.ToolStripSeparator1, Me.btnFirstPage, Me.btnPreviousPage, Me.ToolStripSeparator2, Me.txtCurrentPage, Me.lblTotalPages, Me.ToolStripSeparator3, Me.btnNextPage, Me.btnLastPage, Me.ToolStripSeparator6, Me.lblRowsPerPage, Me.cmbRowsPerPage, Me.tsbRefresh})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1120, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'lblTotalCount
        '
        Me.lblTotalCount.Name = "lblTotalCount"
        Me.lblTotalCount.Text = "Total Certificates=0"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'btnFirstPage
        '
        Me.btnFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFirstPage.Enabled = False
        Me.btnFirstPage.Name = "btnFirstPage"
        Me.btnFirstPage.Text = "<<"
        '
        'btnPreviousPage
        '
        Me.btnPreviousPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPreviousPage.Enabled = False
        Me.btnPreviousPage.Name = "btnPreviousPage"
        Me.btnPreviousPage.Text = "<"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'txtCurrentPage
        '
        Me.txtCurrentPage.Size = New System.Drawing.Size(40, 25)
        Me.txtCurrentPage.Name = "txtCurrentPage"
        Me.txtCurrentPage.Text = "1"
        '
        'lblTotalPages
        '
        Me.lblTotalPages.Name = "lblTotalPages"
        Me.lblTotalPages.Text = "of 1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'btnNextPage
        '
        Me.btnNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnNextPage.Enabled = False
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.Text = ">"
        '
        'btnLastPage
        '
        Me.btnLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnLastPage.Enabled = False
        Me.btnLastPage.Name = "btnLastPage"
        Me.btnLastPage.Text = ">>"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'lblRowsPerPage
        '
        Me.lblRowsPerPage.Name = "lblRowsPerPage"
        Me.lblRowsPerPage.Text = "Rows per page:"
        '
        'cmbRowsPerPage
        '
        Me.cmbRowsPerPage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRowsPerPage.Items.AddRange(New Object() {"25", "50", "100", "250", "500"})
        Me.cmbRowsPerPage.Size = New System.Drawing.Size(75, 25)
        Me.cmbRowsPerPage.Name = "cmbRowsPerPage"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Text = "Refresh"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 738)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1120, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(39, 17)
        Me.stsLabel.Text = "Ready"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdAllCertificates)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstCertView)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbCertView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHost)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtLocation)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtAlias)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label12)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmbOwner)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtIssuedBy)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtIssuedTo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtIssuer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSubject)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtStartDate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtEndDate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtNotifyDate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkIgnored)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblGUID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnUpdate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDeleteSelectedCerts)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDeleteAll)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnExpiringOnly)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblAdminHosts)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblAdminOwners)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblScanList)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblAgents)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblAdminNotifications)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblScheduleProcessEngine)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lnklblManageKeystorePwds)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnTest)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnTest2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtTest)
        Me.SplitContainer1.Size = New System.Drawing.Size(1120, 689)
        Me.SplitContainer1.SplitterDistance = 440
        Me.SplitContainer1.TabIndex = 2
        '
        'cmbCertView
        '
        Me.cmbCertView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCertView.Location = New System.Drawing.Point(3, 3)
        Me.cmbCertView.Name = "cmbCertView"
        Me.cmbCertView.Size = New System.Drawing.Size(200, 21)
        Me.cmbCertView.TabIndex = 0
        '
        'lstCertView
        '
        Me.lstCertView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCertView.IntegralHeight = False
        Me.lstCertView.Location = New System.Drawing.Point(3, 30)
        Me.lstCertView.Name = "lstCertView"
        Me.lstCertView.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCertView.Size = New System.Drawing.Size(200, 407)
        Me.lstCertView.Sorted = True
        Me.lstCertView.TabIndex = 1
        '
        'grdAllCertificates
        '
        Me.grdAllCertificates.AllowUserToAddRows = False
        Me.grdAllCertificates.AllowUserToDeleteRows = False
        Me.grdAllCertificates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAllCertificates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdGUID, Me.grdHost, Me.grdLocation, Me.grdOwner, Me.grdAlias, Me.grdIssuedBy, Me.grdIssuer, Me.grdIssuedTo, Me.grdSubject, Me.grdAlgorithm, Me.grdIgnored, Me.grdIgnoreEverywhere, Me.grdStartDate, Me.grdEndDate, Me.grdNotifyDate, Me.grdLastScanDate, Me.grdHash})
        Me.grdAllCertificates.Location = New System.Drawing.Point(209, 3)
        Me.grdAllCertificates.Name = "grdAllCertificates"
        Me.grdAllCertificates.ReadOnly = True
        Me.grdAllCertificates.RowHeadersWidth = 24
        Me.grdAllCertificates.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAllCertificates.Size = New System.Drawing.Size(908, 434)
        Me.grdAllCertificates.TabIndex = 2
        '
        'grdGUID
        '
        Me.grdGUID.HeaderText = "GUID"
        Me.grdGUID.Name = "grdGUID"
        Me.grdGUID.Visible = False
        Me.grdGUID.Width = 60
        '
        'grdHost
        '
        Me.grdHost.HeaderText = "Host"
        Me.grdHost.Name = "grdHost"
        Me.grdHost.Width = 120
        '
        'grdLocation
        '
        Me.grdLocation.HeaderText = "Location"
        Me.grdLocation.Name = "grdLocation"
        Me.grdLocation.Width = 150
        '
        'grdOwner
        '
        Me.grdOwner.HeaderText = "Owner"
        Me.grdOwner.Name = "grdOwner"
        Me.grdOwner.Width = 100
        '
        'grdAlias
        '
        Me.grdAlias.HeaderText = "Alias"
        Me.grdAlias.Name = "grdAlias"
        Me.grdAlias.Width = 100
        '
        'grdIssuedBy
        '
        Me.grdIssuedBy.HeaderText = "Issued By"
        Me.grdIssuedBy.Name = "grdIssuedBy"
        Me.grdIssuedBy.Width = 140
        '
        'grdIssuer
        '
        Me.grdIssuer.HeaderText = "Issuer"
        Me.grdIssuer.Name = "grdIssuer"
        Me.grdIssuer.Visible = False
        Me.grdIssuer.Width = 200
        '
        'grdIssuedTo
        '
        Me.grdIssuedTo.HeaderText = "Issued To"
        Me.grdIssuedTo.Name = "grdIssuedTo"
        Me.grdIssuedTo.Width = 140
        '
        'grdSubject
        '
        Me.grdSubject.HeaderText = "Subject"
        Me.grdSubject.Name = "grdSubject"
        Me.grdSubject.Visible = False
        Me.grdSubject.Width = 200
        '
        'grdAlgorithm
        '
        Me.grdAlgorithm.HeaderText = "Algorithm"
        Me.grdAlgorithm.Name = "grdAlgorithm"
        Me.grdAlgorithm.Width = 90
        '
        'grdIgnored
        '
        Me.grdIgnored.HeaderText = "Ignored"
        Me.grdIgnored.Name = "grdIgnored"
        Me.grdIgnored.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdIgnored.Width = 55
        '
        'grdIgnoreEverywhere
        '
        Me.grdIgnoreEverywhere.HeaderText = "Everywhere"
        Me.grdIgnoreEverywhere.Name = "grdIgnoreEverywhere"
        Me.grdIgnoreEverywhere.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.grdIgnoreEverywhere.Width = 70
        '
        'grdStartDate
        '
        Me.grdStartDate.HeaderText = "Start Date"
        Me.grdStartDate.Name = "grdStartDate"
        Me.grdStartDate.Width = 80
        '
        'grdEndDate
        '
        Me.grdEndDate.HeaderText = "End Date"
        Me.grdEndDate.Name = "grdEndDate"
        Me.grdEndDate.Width = 80
        '
        'grdNotifyDate
        '
        Me.grdNotifyDate.HeaderText = "Notify Date"
        Me.grdNotifyDate.Name = "grdNotifyDate"
        Me.grdNotifyDate.Width = 130
        '
        'grdLastScanDate
        '
        Me.grdLastScanDate.HeaderText = "Last Scan Date"
        Me.grdLastScanDate.Name = "grdLastScanDate"
        Me.grdLastScanDate.Width = 130
        '
        'grdHash
        '
        Me.grdHash.HeaderText = "Hash"
        Me.grdHash.Name = "grdHash"
        Me.grdHash.Width = 180
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Host:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHost
        '
        Me.txtHost.Location = New System.Drawing.Point(95, 8)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.ReadOnly = True
        Me.txtHost.Size = New System.Drawing.Size(330, 20)
        Me.txtHost.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Location:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(95, 36)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(330, 20)
        Me.txtLocation.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(5, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 18)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Alias:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAlias
        '
        Me.txtAlias.Location = New System.Drawing.Point(95, 64)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.ReadOnly = True
        Me.txtAlias.Size = New System.Drawing.Size(330, 20)
        Me.txtAlias.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Owner:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOwner
        '
        Me.cmbOwner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOwner.Enabled = False
        Me.cmbOwner.Location = New System.Drawing.Point(95, 92)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(330, 20)
        Me.cmbOwner.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(435, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Issued By:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIssuedBy
        '
        Me.txtIssuedBy.Location = New System.Drawing.Point(525, 8)
        Me.txtIssuedBy.Name = "txtIssuedBy"
        Me.txtIssuedBy.ReadOnly = True
        Me.txtIssuedBy.Size = New System.Drawing.Size(330, 20)
        Me.txtIssuedBy.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(435, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 18)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Issued To:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIssuedTo
        '
        Me.txtIssuedTo.Location = New System.Drawing.Point(525, 36)
        Me.txtIssuedTo.Name = "txtIssuedTo"
        Me.txtIssuedTo.ReadOnly = True
        Me.txtIssuedTo.Size = New System.Drawing.Size(330, 20)
        Me.txtIssuedTo.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(435, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Issuer:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIssuer
        '
        Me.txtIssuer.Location = New System.Drawing.Point(525, 64)
        Me.txtIssuer.Name = "txtIssuer"
        Me.txtIssuer.ReadOnly = True
        Me.txtIssuer.Size = New System.Drawing.Size(330, 20)
        Me.txtIssuer.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(435, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 18)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Subject:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(525, 92)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.Size = New System.Drawing.Size(330, 20)
        Me.txtSubject.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(865, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 18)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Start Date:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStartDate
        '
        Me.txtStartDate.Location = New System.Drawing.Point(955, 8)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.ReadOnly = True
        Me.txtStartDate.Size = New System.Drawing.Size(140, 20)
        Me.txtStartDate.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(865, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 18)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "End Date:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEndDate
        '
        Me.txtEndDate.Location = New System.Drawing.Point(955, 36)
        Me.txtEndDate.Name = "txtEndDate"
        Me.txtEndDate.ReadOnly = True
        Me.txtEndDate.Size = New System.Drawing.Size(140, 20)
        Me.txtEndDate.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(865, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 18)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Notify Date:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNotifyDate
        '
        Me.txtNotifyDate.Location = New System.Drawing.Point(955, 64)
        Me.txtNotifyDate.Name = "txtNotifyDate"
        Me.txtNotifyDate.ReadOnly = True
        Me.txtNotifyDate.Size = New System.Drawing.Size(140, 20)
        Me.txtNotifyDate.TabIndex = 21
        '
        'chkIgnored
        '
        Me.chkIgnored.Enabled = False
        Me.chkIgnored.Location = New System.Drawing.Point(95, 120)
        Me.chkIgnored.Name = "chkIgnored"
        Me.chkIgnored.Size = New System.Drawing.Size(120, 22)
        Me.chkIgnored.TabIndex = 22
        Me.chkIgnored.Text = "Ignored"
        Me.chkIgnored.UseVisualStyleBackColor = True
        '
        'lblGUID
        '
        Me.lblGUID.Location = New System.Drawing.Point(865, 95)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(230, 18)
        Me.lblGUID.TabIndex = 23
        '
        'btnUpdate
        '
        Me.btnUpdate.Enabled = False
        Me.btnUpdate.Location = New System.Drawing.Point(95, 160)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(125, 28)
        Me.btnUpdate.TabIndex = 24
        Me.btnUpdate.Text = "&Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnDeleteSelectedCerts
        '
        Me.btnDeleteSelectedCerts.Enabled = False
        Me.btnDeleteSelectedCerts.Location = New System.Drawing.Point(230, 160)
        Me.btnDeleteSelectedCerts.Name = "btnDeleteSelectedCerts"
        Me.btnDeleteSelectedCerts.Size = New System.Drawing.Size(125, 28)
        Me.btnDeleteSelectedCerts.TabIndex = 25
        Me.btnDeleteSelectedCerts.Text = "&Delete Selected"
        Me.btnDeleteSelectedCerts.UseVisualStyleBackColor = True
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Location = New System.Drawing.Point(365, 160)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(170, 28)
        Me.btnDeleteAll.TabIndex = 26
        Me.btnDeleteAll.Text = "Delete &All Unprocessed"
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'btnExpiringOnly
        '
        Me.btnExpiringOnly.Location = New System.Drawing.Point(545, 160)
        Me.btnExpiringOnly.Name = "btnExpiringOnly"
        Me.btnExpiringOnly.Size = New System.Drawing.Size(150, 28)
        Me.btnExpiringOnly.TabIndex = 27
        Me.btnExpiringOnly.Text = "&Send Notices Now"
        Me.btnExpiringOnly.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(965, 160)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(125, 28)
        Me.btnClose.TabIndex = 28
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(5, 205)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 18)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "Administration:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnklblAdminHosts
        '
        Me.lnklblAdminHosts.AutoSize = True
        Me.lnklblAdminHosts.Location = New System.Drawing.Point(95, 208)
        Me.lnklblAdminHosts.Name = "lnklblAdminHosts"
        Me.lnklblAdminHosts.TabIndex = 30
        Me.lnklblAdminHosts.TabStop = True
        Me.lnklblAdminHosts.Text = "Hosts"
        '
        'lnklblAdminOwners
        '
        Me.lnklblAdminOwners.AutoSize = True
        Me.lnklblAdminOwners.Location = New System.Drawing.Point(155, 208)
        Me.lnklblAdminOwners.Name = "lnklblAdminOwners"
        Me.lnklblAdminOwners.TabIndex = 31
        Me.lnklblAdminOwners.TabStop = True
        Me.lnklblAdminOwners.Text = "Owners"
        '
        'lblScanList
        '
        Me.lblScanList.AutoSize = True
        Me.lblScanList.Location = New System.Drawing.Point(222, 208)
        Me.lblScanList.Name = "lblScanList"
        Me.lblScanList.TabIndex = 32
        Me.lblScanList.TabStop = True
        Me.lblScanList.Text = "Scan Jobs"
        '
        'lnklblAgents
        '
        Me.lnklblAgents.AutoSize = True
        Me.lnklblAgents.Location = New System.Drawing.Point(310, 208)
        Me.lnklblAgents.Name = "lnklblAgents"
        Me.lnklblAgents.TabIndex = 33
        Me.lnklblAgents.TabStop = True
        Me.lnklblAgents.Text = "Collectors"
        '
        'lnklblAdminNotifications
        '
        Me.lnklblAdminNotifications.AutoSize = True
        Me.lnklblAdminNotifications.Location = New System.Drawing.Point(405, 208)
        Me.lnklblAdminNotifications.Name = "lnklblAdminNotifications"
        Me.lnklblAdminNotifications.TabIndex = 34
        Me.lnklblAdminNotifications.TabStop = True
        Me.lnklblAdminNotifications.Text = "Notifications"
        '
        'lnklblScheduleProcessEngine
        '
        Me.lnklblScheduleProcessEngine.AutoSize = True
        Me.lnklblScheduleProcessEngine.Location = New System.Drawing.Point(521, 208)
        Me.lnklblScheduleProcessEngine.Name = "lnklblScheduleProcessEngine"
        Me.lnklblScheduleProcessEngine.TabIndex = 35
        Me.lnklblScheduleProcessEngine.TabStop = True
        Me.lnklblScheduleProcessEngine.Text = "Schedule"
        '
        'lnklblManageKeystorePwds
        '
        Me.lnklblManageKeystorePwds.AutoSize = True
        Me.lnklblManageKeystorePwds.Location = New System.Drawing.Point(602, 208)
        Me.lnklblManageKeystorePwds.Name = "lnklblManageKeystorePwds"
        Me.lnklblManageKeystorePwds.TabIndex = 36
        Me.lnklblManageKeystorePwds.TabStop = True
        Me.lnklblManageKeystorePwds.Text = "Keystore Passwords"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(1000, 200)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.TabIndex = 37
        Me.btnTest.Text = "Test"
        Me.btnTest.Visible = False
        '
        'btnTest2
        '
        Me.btnTest2.Location = New System.Drawing.Point(1000, 200)
        Me.btnTest2.Name = "btnTest2"
        Me.btnTest2.TabIndex = 38
        Me.btnTest2.Text = "Test 2"
        Me.btnTest2.Visible = False
        '
        'txtTest
        '
        Me.txtTest.Location = New System.Drawing.Point(1000, 200)
        Me.txtTest.Name = "txtTest"
        Me.txtTest.TabIndex = 39
        Me.txtTest.Visible = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "csv"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "certificatemanagement.chm"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'frmManageCertificates
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1120, 760)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmManageCertificates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SSL Certificate Management"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grdAllCertificates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
