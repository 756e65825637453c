<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotifications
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotifications))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statuslabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtEmailBody = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSMTPServer = New System.Windows.Forms.TextBox()
        Me.updownStartNotifying = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.updownNFFrequency = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.btnCertsPlaceholder = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.btnTestEmail = New System.Windows.Forms.Button()
        Me.chkSSLEnabled = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAuthPassword = New System.Windows.Forms.TextBox()
        Me.txtToAddressTest = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAuthUsername = New System.Windows.Forms.TextBox()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkAuthRequired = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkRunNow = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.updownNFSchedule = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkNFEnabled = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.btnSaveSchedule = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.updownStartNotifying, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updownNFFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.updownNFSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(625, 545)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.AliceBlue
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statuslabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 591)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(747, 22)
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statuslabel
        '
        Me.statuslabel.Name = "statuslabel"
        Me.statuslabel.Size = New System.Drawing.Size(0, 17)
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnSave.Location = New System.Drawing.Point(307, 459)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, True)
        Me.btnSave.Size = New System.Drawing.Size(90, 30)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabControl1.Location = New System.Drawing.Point(0, 4)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, True)
        Me.TabControl1.Size = New System.Drawing.Size(747, 528)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtEmailBody)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.txtSMTPServer)
        Me.TabPage1.Controls.Add(Me.updownStartNotifying)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.txtSMTPPort)
        Me.TabPage1.Controls.Add(Me.updownNFFrequency)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txtFromAddress)
        Me.TabPage1.Controls.Add(Me.btnCertsPlaceholder)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.btnSave)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtTimeout)
        Me.TabPage1.Controls.Add(Me.btnTestEmail)
        Me.TabPage1.Controls.Add(Me.chkSSLEnabled)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.txtAuthPassword)
        Me.TabPage1.Controls.Add(Me.txtToAddressTest)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtAuthUsername)
        Me.TabPage1.Controls.Add(Me.txtEmailSubject)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.chkAuthRequired)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, True)
        Me.TabPage1.Size = New System.Drawing.Size(739, 498)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Configure Notifications"
        '
        'txtEmailBody
        '
        Me.txtEmailBody.AcceptsReturn = True
        Me.txtEmailBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtEmailBody, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtEmailBody, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtEmailBody.Location = New System.Drawing.Point(8, 219)
        Me.txtEmailBody.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEmailBody.Multiline = True
        Me.txtEmailBody.Name = "txtEmailBody"
        Me.txtEmailBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HelpProvider1.SetShowHelp(Me.txtEmailBody, True)
        Me.txtEmailBody.Size = New System.Drawing.Size(723, 131)
        Me.txtEmailBody.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(301, 360)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(203, 18)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "days before certificate expires"
        '
        'txtSMTPServer
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtSMTPServer, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtSMTPServer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtSMTPServer.Location = New System.Drawing.Point(114, 8)
        Me.txtSMTPServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.HelpProvider1.SetShowHelp(Me.txtSMTPServer, True)
        Me.txtSMTPServer.Size = New System.Drawing.Size(229, 23)
        Me.txtSMTPServer.TabIndex = 0
        '
        'updownStartNotifying
        '
        Me.updownStartNotifying.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.updownStartNotifying, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.updownStartNotifying, System.Windows.Forms.HelpNavigator.TopicId)
        Me.updownStartNotifying.Location = New System.Drawing.Point(219, 358)
        Me.updownStartNotifying.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.updownStartNotifying.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.updownStartNotifying.Name = "updownStartNotifying"
        Me.HelpProvider1.SetShowHelp(Me.updownStartNotifying, True)
        Me.updownStartNotifying.Size = New System.Drawing.Size(75, 23)
        Me.updownStartNotifying.TabIndex = 11
        Me.updownStartNotifying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updownStartNotifying.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SMTP Server:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.Location = New System.Drawing.Point(16, 360)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(200, 17)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "Start Notifications"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "From Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(301, 392)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 18)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "days"
        '
        'txtSMTPPort
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtSMTPPort, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtSMTPPort, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtSMTPPort.Location = New System.Drawing.Point(445, 9)
        Me.txtSMTPPort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.HelpProvider1.SetShowHelp(Me.txtSMTPPort, True)
        Me.txtSMTPPort.Size = New System.Drawing.Size(122, 23)
        Me.txtSMTPPort.TabIndex = 1
        '
        'updownNFFrequency
        '
        Me.updownNFFrequency.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.updownNFFrequency, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.updownNFFrequency, System.Windows.Forms.HelpNavigator.TopicId)
        Me.updownNFFrequency.Location = New System.Drawing.Point(219, 389)
        Me.updownNFFrequency.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.updownNFFrequency.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.updownNFFrequency.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updownNFFrequency.Name = "updownNFFrequency"
        Me.HelpProvider1.SetShowHelp(Me.updownNFFrequency, True)
        Me.updownNFFrequency.Size = New System.Drawing.Size(75, 23)
        Me.updownNFFrequency.TabIndex = 12
        Me.updownNFFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updownNFFrequency.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(353, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "SMTP Port:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.Location = New System.Drawing.Point(16, 391)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(200, 20)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "Notification frequency: Every"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFromAddress
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtFromAddress, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtFromAddress, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtFromAddress.Location = New System.Drawing.Point(114, 133)
        Me.txtFromAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.HelpProvider1.SetShowHelp(Me.txtFromAddress, True)
        Me.txtFromAddress.Size = New System.Drawing.Size(341, 23)
        Me.txtFromAddress.TabIndex = 7
        '
        'btnCertsPlaceholder
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnCertsPlaceholder, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.btnCertsPlaceholder, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnCertsPlaceholder.Location = New System.Drawing.Point(475, 160)
        Me.btnCertsPlaceholder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCertsPlaceholder.Name = "btnCertsPlaceholder"
        Me.HelpProvider1.SetShowHelp(Me.btnCertsPlaceholder, True)
        Me.btnCertsPlaceholder.Size = New System.Drawing.Size(228, 30)
        Me.btnCertsPlaceholder.TabIndex = 10
        Me.btnCertsPlaceholder.Text = "&Insert Certificates Placeholder"
        Me.btnCertsPlaceholder.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Email Body:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(348, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 18)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "seconds"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Timeout:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTimeout
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtTimeout, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtTimeout, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtTimeout.Location = New System.Drawing.Point(114, 39)
        Me.txtTimeout.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTimeout.Name = "txtTimeout"
        Me.HelpProvider1.SetShowHelp(Me.txtTimeout, True)
        Me.txtTimeout.Size = New System.Drawing.Size(229, 23)
        Me.txtTimeout.TabIndex = 3
        '
        'btnTestEmail
        '
        Me.btnTestEmail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnTestEmail.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnTestEmail, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.btnTestEmail, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnTestEmail.Location = New System.Drawing.Point(584, 420)
        Me.btnTestEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnTestEmail.Name = "btnTestEmail"
        Me.HelpProvider1.SetShowHelp(Me.btnTestEmail, True)
        Me.btnTestEmail.Size = New System.Drawing.Size(119, 30)
        Me.btnTestEmail.TabIndex = 15
        Me.btnTestEmail.Text = "&Test Message"
        Me.btnTestEmail.UseVisualStyleBackColor = True
        '
        'chkSSLEnabled
        '
        Me.chkSSLEnabled.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkSSLEnabled, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.chkSSLEnabled, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkSSLEnabled.Location = New System.Drawing.Point(602, 10)
        Me.chkSSLEnabled.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSSLEnabled.Name = "chkSSLEnabled"
        Me.HelpProvider1.SetShowHelp(Me.chkSSLEnabled, True)
        Me.chkSSLEnabled.Size = New System.Drawing.Size(89, 22)
        Me.chkSSLEnabled.TabIndex = 2
        Me.chkSSLEnabled.Text = "Use SSL"
        Me.chkSSLEnabled.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(37, 425)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "(For Test only) To Address:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAuthPassword
        '
        Me.txtAuthPassword.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.txtAuthPassword, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtAuthPassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtAuthPassword.Location = New System.Drawing.Point(403, 98)
        Me.txtAuthPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthPassword.Name = "txtAuthPassword"
        Me.txtAuthPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.HelpProvider1.SetShowHelp(Me.txtAuthPassword, True)
        Me.txtAuthPassword.Size = New System.Drawing.Size(191, 23)
        Me.txtAuthPassword.TabIndex = 6
        '
        'txtToAddressTest
        '
        Me.txtToAddressTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtToAddressTest, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtToAddressTest, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtToAddressTest.Location = New System.Drawing.Point(240, 423)
        Me.txtToAddressTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtToAddressTest.Name = "txtToAddressTest"
        Me.HelpProvider1.SetShowHelp(Me.txtToAddressTest, True)
        Me.txtToAddressTest.Size = New System.Drawing.Size(327, 23)
        Me.txtToAddressTest.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(311, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 17)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Password:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Email Subject:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAuthUsername
        '
        Me.txtAuthUsername.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.txtAuthUsername, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtAuthUsername, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtAuthUsername.Location = New System.Drawing.Point(114, 97)
        Me.txtAuthUsername.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAuthUsername.Name = "txtAuthUsername"
        Me.HelpProvider1.SetShowHelp(Me.txtAuthUsername, True)
        Me.txtAuthUsername.Size = New System.Drawing.Size(191, 23)
        Me.txtAuthUsername.TabIndex = 5
        '
        'txtEmailSubject
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtEmailSubject, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.txtEmailSubject, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtEmailSubject.Location = New System.Drawing.Point(114, 163)
        Me.txtEmailSubject.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.HelpProvider1.SetShowHelp(Me.txtEmailSubject, True)
        Me.txtEmailSubject.Size = New System.Drawing.Size(341, 23)
        Me.txtEmailSubject.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(19, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 17)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Username:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAuthRequired
        '
        Me.chkAuthRequired.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkAuthRequired, "90")
        Me.HelpProvider1.SetHelpNavigator(Me.chkAuthRequired, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkAuthRequired.Location = New System.Drawing.Point(114, 71)
        Me.chkAuthRequired.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAuthRequired.Name = "chkAuthRequired"
        Me.HelpProvider1.SetShowHelp(Me.chkAuthRequired, True)
        Me.chkAuthRequired.Size = New System.Drawing.Size(232, 22)
        Me.chkAuthRequired.TabIndex = 4
        Me.chkAuthRequired.Text = "Server Requires Authentication"
        Me.chkAuthRequired.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkRunNow)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.updownNFSchedule)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.chkNFEnabled)
        Me.TabPage2.Controls.Add(Me.DateTimePicker3)
        Me.TabPage2.Controls.Add(Me.btnSaveSchedule)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.btnRefresh)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, True)
        Me.TabPage2.Size = New System.Drawing.Size(739, 498)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Notification Scheduler"
        '
        'chkRunNow
        '
        Me.chkRunNow.AutoSize = True
        Me.chkRunNow.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.chkRunNow, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.chkRunNow, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkRunNow.Location = New System.Drawing.Point(454, 64)
        Me.chkRunNow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRunNow.Name = "chkRunNow"
        Me.HelpProvider1.SetShowHelp(Me.chkRunNow, True)
        Me.chkRunNow.Size = New System.Drawing.Size(92, 22)
        Me.chkRunNow.TabIndex = 3
        Me.chkRunNow.Text = "Run Now"
        Me.chkRunNow.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(275, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 18)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "days"
        '
        'updownNFSchedule
        '
        Me.HelpProvider1.SetHelpKeyword(Me.updownNFSchedule, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.updownNFSchedule, System.Windows.Forms.HelpNavigator.TopicId)
        Me.updownNFSchedule.Location = New System.Drawing.Point(192, 62)
        Me.updownNFSchedule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.updownNFSchedule.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.updownNFSchedule.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updownNFSchedule.Name = "updownNFSchedule"
        Me.HelpProvider1.SetShowHelp(Me.updownNFSchedule, True)
        Me.updownNFSchedule.Size = New System.Drawing.Size(75, 23)
        Me.updownNFSchedule.TabIndex = 1
        Me.updownNFSchedule.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updownNFSchedule.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(37, 66)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(148, 18)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Run frequency: Every"
        '
        'chkNFEnabled
        '
        Me.chkNFEnabled.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkNFEnabled, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.chkNFEnabled, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkNFEnabled.Location = New System.Drawing.Point(331, 64)
        Me.chkNFEnabled.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNFEnabled.Name = "chkNFEnabled"
        Me.HelpProvider1.SetShowHelp(Me.chkNFEnabled, True)
        Me.chkNFEnabled.Size = New System.Drawing.Size(83, 22)
        Me.chkNFEnabled.TabIndex = 2
        Me.chkNFEnabled.Text = "Enabled"
        Me.chkNFEnabled.UseVisualStyleBackColor = True
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.HelpProvider1.SetHelpKeyword(Me.DateTimePicker3, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.DateTimePicker3, System.Windows.Forms.HelpNavigator.TopicId)
        Me.DateTimePicker3.Location = New System.Drawing.Point(152, 28)
        Me.DateTimePicker3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker3, True)
        Me.DateTimePicker3.Size = New System.Drawing.Size(262, 23)
        Me.DateTimePicker3.TabIndex = 0
        '
        'btnSaveSchedule
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveSchedule, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveSchedule, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnSaveSchedule.Location = New System.Drawing.Point(499, 108)
        Me.btnSaveSchedule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSaveSchedule.Name = "btnSaveSchedule"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveSchedule, True)
        Me.btnSaveSchedule.Size = New System.Drawing.Size(99, 30)
        Me.btnSaveSchedule.TabIndex = 5
        Me.btnSaveSchedule.Text = "&Save"
        Me.btnSaveSchedule.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 33)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(139, 18)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Notification runtime:"
        '
        'btnRefresh
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnRefresh, "100")
        Me.HelpProvider1.SetHelpNavigator(Me.btnRefresh, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnRefresh.Location = New System.Drawing.Point(67, 108)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.HelpProvider1.SetShowHelp(Me.btnRefresh, True)
        Me.btnRefresh.Size = New System.Drawing.Size(99, 30)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'frmNotifications
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(747, 613)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "90")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(762, 631)
        Me.Name = "frmNotifications"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Configure Notifications"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.updownStartNotifying, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updownNFFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.updownNFSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents txtFromAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEmailBody As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnTestEmail As System.Windows.Forms.Button
    Friend WithEvents txtToAddressTest As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statuslabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkAuthRequired As System.Windows.Forms.CheckBox
    Friend WithEvents txtAuthUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAuthPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkSSLEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnCertsPlaceholder As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents updownNFFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents updownStartNotifying As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents updownNFSchedule As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkNFEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSaveSchedule As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents chkRunNow As System.Windows.Forms.CheckBox
End Class
