<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHostScanList
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.lblPortPath = New System.Windows.Forms.Label()
		Me.txtHostName = New System.Windows.Forms.TextBox()
		Me.txtHostIPAddress = New System.Windows.Forms.TextBox()
		Me.txtHostPort = New System.Windows.Forms.TextBox()
		Me.txtHostID = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.btnAddUpdate = New System.Windows.Forms.Button()
		Me.btnClear = New System.Windows.Forms.Button()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.chkScanYN = New System.Windows.Forms.CheckBox()
		Me.cmbHostType = New System.Windows.Forms.ComboBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.cmbOwners = New System.Windows.Forms.ComboBox()
		Me.cmbAgents = New System.Windows.Forms.ComboBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.chkTrustedRootCAs = New System.Windows.Forms.CheckBox()
		Me.chkTrustedPublishers = New System.Windows.Forms.CheckBox()
		Me.chkThirdPartyCAs = New System.Windows.Forms.CheckBox()
		Me.chkIntermediateCAs = New System.Windows.Forms.CheckBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.datetimeNextRun = New System.Windows.Forms.DateTimePicker()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.updownScanFrequency = New System.Windows.Forms.NumericUpDown()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.btnCopy = New System.Windows.Forms.Button()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.grdScanList = New System.Windows.Forms.DataGridView()
		Me.colGUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colScanName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAgentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.colNextRun = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.btnRefresh = New System.Windows.Forms.Button()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lstIndividualCerts = New System.Windows.Forms.ListBox()
		Me.txtSingleCertificate = New System.Windows.Forms.TextBox()
		Me.lblIndividualCert = New System.Windows.Forms.Label()
		Me.btnAddSingleCert = New System.Windows.Forms.Button()
		Me.btnRemoveSingleCert = New System.Windows.Forms.Button()
		Me.btnClearSingleCertList = New System.Windows.Forms.Button()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.chkPersonalCerts = New System.Windows.Forms.CheckBox()
		Me.chkRunNow = New System.Windows.Forms.CheckBox()
		CType(Me.updownScanFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdScanList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label1.Location = New System.Drawing.Point(10, 273)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(153, 17)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Scan Name:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label2.Location = New System.Drawing.Point(10, 302)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(153, 17)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "IP Address(es)/Host:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblPortPath
		'
		Me.lblPortPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPortPath.Location = New System.Drawing.Point(10, 456)
		Me.lblPortPath.Name = "lblPortPath"
		Me.lblPortPath.Size = New System.Drawing.Size(153, 17)
		Me.lblPortPath.TabIndex = 3
		Me.lblPortPath.Text = "Port(s):"
		Me.lblPortPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtHostName
		'
		Me.txtHostName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpProvider1.SetHelpKeyword(Me.txtHostName, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.txtHostName, System.Windows.Forms.HelpNavigator.TopicId)
		Me.txtHostName.Location = New System.Drawing.Point(165, 269)
		Me.txtHostName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtHostName.Name = "txtHostName"
		Me.HelpProvider1.SetShowHelp(Me.txtHostName, True)
		Me.txtHostName.Size = New System.Drawing.Size(339, 23)
		Me.txtHostName.TabIndex = 0
		'
		'txtHostIPAddress
		'
		Me.txtHostIPAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpProvider1.SetHelpKeyword(Me.txtHostIPAddress, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.txtHostIPAddress, System.Windows.Forms.HelpNavigator.TopicId)
		Me.txtHostIPAddress.Location = New System.Drawing.Point(165, 298)
		Me.txtHostIPAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtHostIPAddress.Name = "txtHostIPAddress"
		Me.HelpProvider1.SetShowHelp(Me.txtHostIPAddress, True)
		Me.txtHostIPAddress.Size = New System.Drawing.Size(339, 23)
		Me.txtHostIPAddress.TabIndex = 2
		'
		'txtHostPort
		'
		Me.txtHostPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtHostPort.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.txtHostPort, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.txtHostPort, System.Windows.Forms.HelpNavigator.TopicId)
		Me.txtHostPort.Location = New System.Drawing.Point(165, 452)
		Me.txtHostPort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtHostPort.Name = "txtHostPort"
		Me.HelpProvider1.SetShowHelp(Me.txtHostPort, True)
		Me.txtHostPort.Size = New System.Drawing.Size(337, 23)
		Me.txtHostPort.TabIndex = 14
		'
		'txtHostID
		'
		Me.txtHostID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtHostID.Enabled = False
		Me.txtHostID.Location = New System.Drawing.Point(165, 241)
		Me.txtHostID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtHostID.Name = "txtHostID"
		Me.txtHostID.Size = New System.Drawing.Size(47, 23)
		Me.txtHostID.TabIndex = 7
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.Location = New System.Drawing.Point(10, 244)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(153, 17)
		Me.Label4.TabIndex = 8
		Me.Label4.Text = "Scan ID:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'btnAddUpdate
		'
		Me.btnAddUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAddUpdate.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnAddUpdate, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnAddUpdate, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnAddUpdate.Location = New System.Drawing.Point(16, 614)
		Me.btnAddUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnAddUpdate.Name = "btnAddUpdate"
		Me.HelpProvider1.SetShowHelp(Me.btnAddUpdate, True)
		Me.btnAddUpdate.Size = New System.Drawing.Size(99, 30)
		Me.btnAddUpdate.TabIndex = 20
		Me.btnAddUpdate.Text = "&Add"
		Me.btnAddUpdate.UseVisualStyleBackColor = True
		'
		'btnClear
		'
		Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpProvider1.SetHelpKeyword(Me.btnClear, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnClear, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnClear.Location = New System.Drawing.Point(232, 614)
		Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnClear.Name = "btnClear"
		Me.HelpProvider1.SetShowHelp(Me.btnClear, True)
		Me.btnClear.Size = New System.Drawing.Size(99, 30)
		Me.btnClear.TabIndex = 22
		Me.btnClear.Text = "&New"
		Me.btnClear.UseVisualStyleBackColor = True
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnClose.Location = New System.Drawing.Point(719, 614)
		Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnClose.Name = "btnClose"
		Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
		Me.btnClose.Size = New System.Drawing.Size(99, 30)
		Me.btnClose.TabIndex = 24
		Me.btnClose.Text = "&Close"
		Me.btnClose.UseVisualStyleBackColor = True
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label5.Location = New System.Drawing.Point(10, 333)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(153, 17)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "Scan Type:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'chkScanYN
		'
		Me.chkScanYN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkScanYN.AutoSize = True
		Me.HelpProvider1.SetHelpKeyword(Me.chkScanYN, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkScanYN, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkScanYN.Location = New System.Drawing.Point(240, 244)
		Me.chkScanYN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkScanYN.Name = "chkScanYN"
		Me.HelpProvider1.SetShowHelp(Me.chkScanYN, True)
		Me.chkScanYN.Size = New System.Drawing.Size(119, 22)
		Me.chkScanYN.TabIndex = 1
		Me.chkScanYN.Text = "Scan enabled"
		Me.chkScanYN.UseVisualStyleBackColor = True
		'
		'cmbHostType
		'
		Me.cmbHostType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmbHostType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbHostType.FormattingEnabled = True
		Me.HelpProvider1.SetHelpKeyword(Me.cmbHostType, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.cmbHostType, System.Windows.Forms.HelpNavigator.TopicId)
		Me.cmbHostType.Location = New System.Drawing.Point(166, 329)
		Me.cmbHostType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbHostType.Name = "cmbHostType"
		Me.HelpProvider1.SetShowHelp(Me.cmbHostType, True)
		Me.cmbHostType.Size = New System.Drawing.Size(335, 25)
		Me.cmbHostType.TabIndex = 3
		'
		'Label6
		'
		Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label6.Location = New System.Drawing.Point(10, 487)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(153, 17)
		Me.Label6.TabIndex = 17
		Me.Label6.Text = "Owner:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmbOwners
		'
		Me.cmbOwners.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmbOwners.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbOwners.FormattingEnabled = True
		Me.HelpProvider1.SetHelpKeyword(Me.cmbOwners, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.cmbOwners, System.Windows.Forms.HelpNavigator.TopicId)
		Me.cmbOwners.Location = New System.Drawing.Point(165, 483)
		Me.cmbOwners.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbOwners.Name = "cmbOwners"
		Me.HelpProvider1.SetShowHelp(Me.cmbOwners, True)
		Me.cmbOwners.Size = New System.Drawing.Size(236, 25)
		Me.cmbOwners.TabIndex = 15
		'
		'cmbAgents
		'
		Me.cmbAgents.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmbAgents.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbAgents.FormattingEnabled = True
		Me.HelpProvider1.SetHelpKeyword(Me.cmbAgents, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.cmbAgents, System.Windows.Forms.HelpNavigator.TopicId)
		Me.cmbAgents.Location = New System.Drawing.Point(166, 517)
		Me.cmbAgents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.cmbAgents.Name = "cmbAgents"
		Me.HelpProvider1.SetShowHelp(Me.cmbAgents, True)
		Me.cmbAgents.Size = New System.Drawing.Size(235, 25)
		Me.cmbAgents.TabIndex = 16
		'
		'Label7
		'
		Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label7.Location = New System.Drawing.Point(10, 522)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(153, 17)
		Me.Label7.TabIndex = 19
		Me.Label7.Text = "Collector:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'chkTrustedRootCAs
		'
		Me.chkTrustedRootCAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkTrustedRootCAs.AutoSize = True
		Me.chkTrustedRootCAs.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.chkTrustedRootCAs, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkTrustedRootCAs, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkTrustedRootCAs.Location = New System.Drawing.Point(166, 362)
		Me.chkTrustedRootCAs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkTrustedRootCAs.Name = "chkTrustedRootCAs"
		Me.HelpProvider1.SetShowHelp(Me.chkTrustedRootCAs, True)
		Me.chkTrustedRootCAs.Size = New System.Drawing.Size(149, 22)
		Me.chkTrustedRootCAs.TabIndex = 4
		Me.chkTrustedRootCAs.Text = "Trusted Root CAs"
		Me.chkTrustedRootCAs.UseVisualStyleBackColor = True
		'
		'chkTrustedPublishers
		'
		Me.chkTrustedPublishers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkTrustedPublishers.AutoSize = True
		Me.chkTrustedPublishers.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.chkTrustedPublishers, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkTrustedPublishers, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkTrustedPublishers.Location = New System.Drawing.Point(322, 362)
		Me.chkTrustedPublishers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkTrustedPublishers.Name = "chkTrustedPublishers"
		Me.HelpProvider1.SetShowHelp(Me.chkTrustedPublishers, True)
		Me.chkTrustedPublishers.Size = New System.Drawing.Size(153, 22)
		Me.chkTrustedPublishers.TabIndex = 5
		Me.chkTrustedPublishers.Text = "Trusted Publishers"
		Me.chkTrustedPublishers.UseVisualStyleBackColor = True
		'
		'chkThirdPartyCAs
		'
		Me.chkThirdPartyCAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkThirdPartyCAs.AutoSize = True
		Me.chkThirdPartyCAs.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.chkThirdPartyCAs, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkThirdPartyCAs, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkThirdPartyCAs.Location = New System.Drawing.Point(322, 392)
		Me.chkThirdPartyCAs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkThirdPartyCAs.Name = "chkThirdPartyCAs"
		Me.HelpProvider1.SetShowHelp(Me.chkThirdPartyCAs, True)
		Me.chkThirdPartyCAs.Size = New System.Drawing.Size(133, 22)
		Me.chkThirdPartyCAs.TabIndex = 7
		Me.chkThirdPartyCAs.Text = "Third Party CAs"
		Me.chkThirdPartyCAs.UseVisualStyleBackColor = True
		'
		'chkIntermediateCAs
		'
		Me.chkIntermediateCAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkIntermediateCAs.AutoSize = True
		Me.chkIntermediateCAs.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.chkIntermediateCAs, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkIntermediateCAs, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkIntermediateCAs.Location = New System.Drawing.Point(166, 392)
		Me.chkIntermediateCAs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkIntermediateCAs.Name = "chkIntermediateCAs"
		Me.HelpProvider1.SetShowHelp(Me.chkIntermediateCAs, True)
		Me.chkIntermediateCAs.Size = New System.Drawing.Size(142, 22)
		Me.chkIntermediateCAs.TabIndex = 6
		Me.chkIntermediateCAs.Text = "Intermediate CAs"
		Me.chkIntermediateCAs.UseVisualStyleBackColor = True
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label3.Location = New System.Drawing.Point(10, 555)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(153, 17)
		Me.Label3.TabIndex = 21
		Me.Label3.Text = "Next runtime:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'datetimeNextRun
		'
		Me.datetimeNextRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.datetimeNextRun.CustomFormat = ""
		Me.datetimeNextRun.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.HelpProvider1.SetHelpKeyword(Me.datetimeNextRun, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.datetimeNextRun, System.Windows.Forms.HelpNavigator.TopicId)
		Me.datetimeNextRun.Location = New System.Drawing.Point(165, 551)
		Me.datetimeNextRun.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.datetimeNextRun.Name = "datetimeNextRun"
		Me.HelpProvider1.SetShowHelp(Me.datetimeNextRun, True)
		Me.datetimeNextRun.Size = New System.Drawing.Size(236, 23)
		Me.datetimeNextRun.TabIndex = 17
		'
		'Label8
		'
		Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(298, 587)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(39, 18)
		Me.Label8.TabIndex = 34
		Me.Label8.Text = "days"
		'
		'updownScanFrequency
		'
		Me.updownScanFrequency.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpProvider1.SetHelpKeyword(Me.updownScanFrequency, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.updownScanFrequency, System.Windows.Forms.HelpNavigator.TopicId)
		Me.updownScanFrequency.Location = New System.Drawing.Point(216, 583)
		Me.updownScanFrequency.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.updownScanFrequency.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
		Me.updownScanFrequency.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.updownScanFrequency.Name = "updownScanFrequency"
		Me.HelpProvider1.SetShowHelp(Me.updownScanFrequency, True)
		Me.updownScanFrequency.Size = New System.Drawing.Size(75, 23)
		Me.updownScanFrequency.TabIndex = 18
		Me.updownScanFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.updownScanFrequency.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'Label9
		'
		Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(54, 587)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(155, 18)
		Me.Label9.TabIndex = 32
		Me.Label9.Text = "Scan frequency: Every"
		'
		'btnCopy
		'
		Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnCopy.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnCopy, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnCopy, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnCopy.Location = New System.Drawing.Point(125, 614)
		Me.btnCopy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnCopy.Name = "btnCopy"
		Me.HelpProvider1.SetShowHelp(Me.btnCopy, True)
		Me.btnCopy.Size = New System.Drawing.Size(99, 30)
		Me.btnCopy.TabIndex = 21
		Me.btnCopy.Text = "C&opy"
		Me.btnCopy.UseVisualStyleBackColor = True
		'
		'btnDelete
		'
		Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnDelete.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnDelete.Location = New System.Drawing.Point(339, 614)
		Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnDelete.Name = "btnDelete"
		Me.HelpProvider1.SetShowHelp(Me.btnDelete, True)
		Me.btnDelete.Size = New System.Drawing.Size(99, 30)
		Me.btnDelete.TabIndex = 23
		Me.btnDelete.Text = "&Delete"
		Me.btnDelete.UseVisualStyleBackColor = True
		'
		'grdScanList
		'
		Me.grdScanList.AllowUserToAddRows = False
		Me.grdScanList.AllowUserToDeleteRows = False
		Me.grdScanList.AllowUserToResizeRows = False
		Me.grdScanList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grdScanList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.grdScanList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colGUID, Me.colScanName, Me.colAgentName, Me.colEnabled, Me.colNextRun})
		Me.HelpProvider1.SetHelpKeyword(Me.grdScanList, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.grdScanList, System.Windows.Forms.HelpNavigator.TopicId)
		Me.grdScanList.Location = New System.Drawing.Point(3, 2)
		Me.grdScanList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.grdScanList.MultiSelect = False
		Me.grdScanList.Name = "grdScanList"
		Me.grdScanList.ReadOnly = True
		Me.grdScanList.RowHeadersVisible = False
		Me.grdScanList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.HelpProvider1.SetShowHelp(Me.grdScanList, True)
		Me.grdScanList.Size = New System.Drawing.Size(829, 234)
		Me.grdScanList.TabIndex = 23
		'
		'colGUID
		'
		Me.colGUID.HeaderText = "GUID"
		Me.colGUID.Name = "colGUID"
		Me.colGUID.ReadOnly = True
		Me.colGUID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.colGUID.Visible = False
		'
		'colScanName
		'
		Me.colScanName.HeaderText = "Scan Name"
		Me.colScanName.Name = "colScanName"
		Me.colScanName.ReadOnly = True
		Me.colScanName.Width = 200
		'
		'colAgentName
		'
		Me.colAgentName.HeaderText = "Collector"
		Me.colAgentName.Name = "colAgentName"
		Me.colAgentName.ReadOnly = True
		Me.colAgentName.Width = 200
		'
		'colEnabled
		'
		Me.colEnabled.HeaderText = "Enabled"
		Me.colEnabled.Name = "colEnabled"
		Me.colEnabled.ReadOnly = True
		Me.colEnabled.Width = 75
		'
		'colNextRun
		'
		Me.colNextRun.HeaderText = "Next Schedule"
		Me.colNextRun.Name = "colNextRun"
		Me.colNextRun.ReadOnly = True
		Me.colNextRun.Width = 175
		'
		'btnRefresh
		'
		Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpProvider1.SetHelpKeyword(Me.btnRefresh, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnRefresh, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnRefresh.Location = New System.Drawing.Point(560, 244)
		Me.btnRefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnRefresh.Name = "btnRefresh"
		Me.HelpProvider1.SetShowHelp(Me.btnRefresh, True)
		Me.btnRefresh.Size = New System.Drawing.Size(99, 30)
		Me.btnRefresh.TabIndex = 24
		Me.btnRefresh.Text = "&Refresh"
		Me.btnRefresh.UseVisualStyleBackColor = True
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 655)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
		Me.StatusStrip1.Size = New System.Drawing.Size(835, 22)
		Me.StatusStrip1.TabIndex = 35
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'stsLabel
		'
		Me.stsLabel.Name = "stsLabel"
		Me.stsLabel.Size = New System.Drawing.Size(0, 17)
		'
		'lstIndividualCerts
		'
		Me.lstIndividualCerts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lstIndividualCerts.Enabled = False
		Me.lstIndividualCerts.FormattingEnabled = True
		Me.HelpProvider1.SetHelpKeyword(Me.lstIndividualCerts, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.lstIndividualCerts, System.Windows.Forms.HelpNavigator.TopicId)
		Me.lstIndividualCerts.ItemHeight = 17
		Me.lstIndividualCerts.Location = New System.Drawing.Point(525, 418)
		Me.lstIndividualCerts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.lstIndividualCerts.Name = "lstIndividualCerts"
		Me.lstIndividualCerts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.HelpProvider1.SetShowHelp(Me.lstIndividualCerts, True)
		Me.lstIndividualCerts.Size = New System.Drawing.Size(151, 174)
		Me.lstIndividualCerts.TabIndex = 11
		'
		'txtSingleCertificate
		'
		Me.txtSingleCertificate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtSingleCertificate.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.txtSingleCertificate, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.txtSingleCertificate, System.Windows.Forms.HelpNavigator.TopicId)
		Me.txtSingleCertificate.Location = New System.Drawing.Point(525, 384)
		Me.txtSingleCertificate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.txtSingleCertificate.Name = "txtSingleCertificate"
		Me.HelpProvider1.SetShowHelp(Me.txtSingleCertificate, True)
		Me.txtSingleCertificate.Size = New System.Drawing.Size(151, 23)
		Me.txtSingleCertificate.TabIndex = 9
		'
		'lblIndividualCert
		'
		Me.lblIndividualCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblIndividualCert.Enabled = False
		Me.lblIndividualCert.Location = New System.Drawing.Point(521, 361)
		Me.lblIndividualCert.Name = "lblIndividualCert"
		Me.lblIndividualCert.Size = New System.Drawing.Size(246, 18)
		Me.lblIndividualCert.TabIndex = 38
		Me.lblIndividualCert.Text = "Enter Single Certificate Extension"
		'
		'btnAddSingleCert
		'
		Me.btnAddSingleCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAddSingleCert.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnAddSingleCert, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnAddSingleCert, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnAddSingleCert.Location = New System.Drawing.Point(687, 384)
		Me.btnAddSingleCert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnAddSingleCert.Name = "btnAddSingleCert"
		Me.HelpProvider1.SetShowHelp(Me.btnAddSingleCert, True)
		Me.btnAddSingleCert.Size = New System.Drawing.Size(80, 30)
		Me.btnAddSingleCert.TabIndex = 10
		Me.btnAddSingleCert.Text = "Add"
		Me.btnAddSingleCert.UseVisualStyleBackColor = True
		'
		'btnRemoveSingleCert
		'
		Me.btnRemoveSingleCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnRemoveSingleCert.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnRemoveSingleCert, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnRemoveSingleCert, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnRemoveSingleCert.Location = New System.Drawing.Point(687, 457)
		Me.btnRemoveSingleCert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnRemoveSingleCert.Name = "btnRemoveSingleCert"
		Me.HelpProvider1.SetShowHelp(Me.btnRemoveSingleCert, True)
		Me.btnRemoveSingleCert.Size = New System.Drawing.Size(80, 30)
		Me.btnRemoveSingleCert.TabIndex = 12
		Me.btnRemoveSingleCert.Text = "R&emove"
		Me.btnRemoveSingleCert.UseVisualStyleBackColor = True
		'
		'btnClearSingleCertList
		'
		Me.btnClearSingleCertList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnClearSingleCertList.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.btnClearSingleCertList, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.btnClearSingleCertList, System.Windows.Forms.HelpNavigator.TopicId)
		Me.btnClearSingleCertList.Location = New System.Drawing.Point(687, 537)
		Me.btnClearSingleCertList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.btnClearSingleCertList.Name = "btnClearSingleCertList"
		Me.HelpProvider1.SetShowHelp(Me.btnClearSingleCertList, True)
		Me.btnClearSingleCertList.Size = New System.Drawing.Size(80, 30)
		Me.btnClearSingleCertList.TabIndex = 13
		Me.btnClearSingleCertList.Text = "C&lear"
		Me.btnClearSingleCertList.UseVisualStyleBackColor = True
		'
		'chkPersonalCerts
		'
		Me.chkPersonalCerts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkPersonalCerts.AutoSize = True
		Me.chkPersonalCerts.Enabled = False
		Me.HelpProvider1.SetHelpKeyword(Me.chkPersonalCerts, "70")
		Me.HelpProvider1.SetHelpNavigator(Me.chkPersonalCerts, System.Windows.Forms.HelpNavigator.TopicId)
		Me.chkPersonalCerts.Location = New System.Drawing.Point(166, 422)
		Me.chkPersonalCerts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.chkPersonalCerts.Name = "chkPersonalCerts"
		Me.HelpProvider1.SetShowHelp(Me.chkPersonalCerts, True)
		Me.chkPersonalCerts.Size = New System.Drawing.Size(237, 22)
		Me.chkPersonalCerts.TabIndex = 8
		Me.chkPersonalCerts.Text = "Computer Personal Certificates"
		Me.chkPersonalCerts.UseVisualStyleBackColor = True
		'
		'chkRunNow
		'
		Me.chkRunNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkRunNow.AutoSize = True
		Me.chkRunNow.Enabled = False
		Me.chkRunNow.Location = New System.Drawing.Point(367, 583)
		Me.chkRunNow.Name = "chkRunNow"
		Me.chkRunNow.Size = New System.Drawing.Size(92, 22)
		Me.chkRunNow.TabIndex = 19
		Me.chkRunNow.Text = "Run Now"
		Me.chkRunNow.UseVisualStyleBackColor = True
		'
		'frmHostScanList
		'
		Me.AcceptButton = Me.btnAddUpdate
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(835, 677)
		Me.Controls.Add(Me.chkRunNow)
		Me.Controls.Add(Me.chkPersonalCerts)
		Me.Controls.Add(Me.btnClearSingleCertList)
		Me.Controls.Add(Me.btnRemoveSingleCert)
		Me.Controls.Add(Me.btnAddSingleCert)
		Me.Controls.Add(Me.lblIndividualCert)
		Me.Controls.Add(Me.txtSingleCertificate)
		Me.Controls.Add(Me.lstIndividualCerts)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.btnRefresh)
		Me.Controls.Add(Me.grdScanList)
		Me.Controls.Add(Me.btnDelete)
		Me.Controls.Add(Me.btnCopy)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.updownScanFrequency)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.datetimeNextRun)
		Me.Controls.Add(Me.chkThirdPartyCAs)
		Me.Controls.Add(Me.chkIntermediateCAs)
		Me.Controls.Add(Me.chkTrustedPublishers)
		Me.Controls.Add(Me.chkTrustedRootCAs)
		Me.Controls.Add(Me.cmbAgents)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.cmbOwners)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.cmbHostType)
		Me.Controls.Add(Me.chkScanYN)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnClear)
		Me.Controls.Add(Me.btnAddUpdate)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtHostID)
		Me.Controls.Add(Me.txtHostPort)
		Me.Controls.Add(Me.txtHostIPAddress)
		Me.Controls.Add(Me.txtHostName)
		Me.Controls.Add(Me.lblPortPath)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
		Me.HelpProvider1.SetHelpKeyword(Me, "70")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MinimumSize = New System.Drawing.Size(850, 631)
		Me.Name = "frmHostScanList"
		Me.HelpProvider1.SetShowHelp(Me, True)
		Me.Text = "Scan Jobs"
		CType(Me.updownScanFrequency, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grdScanList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents lblPortPath As System.Windows.Forms.Label
	Friend WithEvents txtHostName As System.Windows.Forms.TextBox
	Friend WithEvents txtHostIPAddress As System.Windows.Forms.TextBox
	Friend WithEvents txtHostPort As System.Windows.Forms.TextBox
	Friend WithEvents txtHostID As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents btnAddUpdate As System.Windows.Forms.Button
	Friend WithEvents btnClear As System.Windows.Forms.Button
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents chkScanYN As System.Windows.Forms.CheckBox
	Friend WithEvents cmbHostType As System.Windows.Forms.ComboBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cmbOwners As System.Windows.Forms.ComboBox
	Friend WithEvents cmbAgents As System.Windows.Forms.ComboBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents chkTrustedRootCAs As System.Windows.Forms.CheckBox
	Friend WithEvents chkTrustedPublishers As System.Windows.Forms.CheckBox
	Friend WithEvents chkThirdPartyCAs As System.Windows.Forms.CheckBox
	Friend WithEvents chkIntermediateCAs As System.Windows.Forms.CheckBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents datetimeNextRun As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents updownScanFrequency As System.Windows.Forms.NumericUpDown
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents btnCopy As System.Windows.Forms.Button
	Friend WithEvents btnDelete As System.Windows.Forms.Button
	Friend WithEvents grdScanList As System.Windows.Forms.DataGridView
	Friend WithEvents btnRefresh As System.Windows.Forms.Button
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lstIndividualCerts As System.Windows.Forms.ListBox
	Friend WithEvents txtSingleCertificate As System.Windows.Forms.TextBox
	Friend WithEvents lblIndividualCert As System.Windows.Forms.Label
	Friend WithEvents btnAddSingleCert As System.Windows.Forms.Button
	Friend WithEvents btnRemoveSingleCert As System.Windows.Forms.Button
	Friend WithEvents btnClearSingleCertList As System.Windows.Forms.Button
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents colGUID As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colScanName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colAgentName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents colNextRun As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents chkPersonalCerts As System.Windows.Forms.CheckBox
	Friend WithEvents chkRunNow As System.Windows.Forms.CheckBox
End Class
