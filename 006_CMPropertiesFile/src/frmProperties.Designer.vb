<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProperties))
        Me.txtODBCPassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtODBCUserID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtODBCConnection = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnODBCSavePropertiesfile = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.opendlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.btnODBCReadPropertiesFile = New System.Windows.Forms.Button()
        Me.cmbODBCDrivers = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnODBCTest = New System.Windows.Forms.Button()
        Me.txtODBCRetypePassword = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtODBCPortOrSchema = New System.Windows.Forms.TextBox()
        Me.lblODBCInstanceOrPort = New System.Windows.Forms.Label()
        Me.cmbDBType = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtODBCDatabaseName = New System.Windows.Forms.TextBox()
        Me.lblODBCDBName = New System.Windows.Forms.Label()
        Me.txtODBCDatabaseServer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnJDBCTestConnection = New System.Windows.Forms.Button()
        Me.txtCollectorName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtJDBCPort = New System.Windows.Forms.TextBox()
        Me.lblInstanceOrPort = New System.Windows.Forms.Label()
        Me.txtJDBCRetypePassword = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbJDBCDBType = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtJDBCDatabase = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtJDBCServer = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbJDBCDriver = New System.Windows.Forms.ComboBox()
        Me.btnJDBCReadPropertiesFile = New System.Windows.Forms.Button()
        Me.txtJDBCConnection = New System.Windows.Forms.TextBox()
        Me.btnJDBCSavePropertiesfile = New System.Windows.Forms.Button()
        Me.txtJDBCPassword = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJDBCUserID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtODBCPassword
        '
        Me.txtODBCPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCPassword, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCPassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCPassword.Location = New System.Drawing.Point(184, 229)
        Me.txtODBCPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCPassword.Name = "txtODBCPassword"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCPassword, True)
        Me.txtODBCPassword.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCPassword.TabIndex = 7
        Me.txtODBCPassword.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(172, 19)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Database Password:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtODBCUserID
        '
        Me.txtODBCUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCUserID, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCUserID, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCUserID.Location = New System.Drawing.Point(184, 198)
        Me.txtODBCUserID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCUserID.Name = "txtODBCUserID"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCUserID, True)
        Me.txtODBCUserID.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCUserID.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(172, 19)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Database User ID:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtODBCConnection
        '
        Me.txtODBCConnection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCConnection, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCConnection, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCConnection.Location = New System.Drawing.Point(184, 167)
        Me.txtODBCConnection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCConnection.Name = "txtODBCConnection"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCConnection, True)
        Me.txtODBCConnection.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCConnection.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 169)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(172, 19)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Database Connection:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnODBCSavePropertiesfile
        '
        Me.btnODBCSavePropertiesfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btnODBCSavePropertiesfile, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnODBCSavePropertiesfile, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnODBCSavePropertiesfile.Location = New System.Drawing.Point(439, 331)
        Me.btnODBCSavePropertiesfile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnODBCSavePropertiesfile.Name = "btnODBCSavePropertiesfile"
        Me.HelpProvider1.SetShowHelp(Me.btnODBCSavePropertiesfile, True)
        Me.btnODBCSavePropertiesfile.Size = New System.Drawing.Size(99, 30)
        Me.btnODBCSavePropertiesfile.TabIndex = 11
        Me.btnODBCSavePropertiesfile.Text = "&Save"
        Me.btnODBCSavePropertiesfile.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(201, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(178, 29)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Properties file"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(464, 453)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'opendlgOpenFile
        '
        Me.opendlgOpenFile.Filter = "Windows Properties file|CertMgmt.properties|Java Properties file|CertMgmtJ.proper" & _
            "ties"
        '
        'btnODBCReadPropertiesFile
        '
        Me.btnODBCReadPropertiesFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btnODBCReadPropertiesFile, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnODBCReadPropertiesFile, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnODBCReadPropertiesFile.Location = New System.Drawing.Point(163, 331)
        Me.btnODBCReadPropertiesFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnODBCReadPropertiesFile.Name = "btnODBCReadPropertiesFile"
        Me.HelpProvider1.SetShowHelp(Me.btnODBCReadPropertiesFile, True)
        Me.btnODBCReadPropertiesFile.Size = New System.Drawing.Size(99, 30)
        Me.btnODBCReadPropertiesFile.TabIndex = 9
        Me.btnODBCReadPropertiesFile.Text = "&Open File"
        Me.btnODBCReadPropertiesFile.UseVisualStyleBackColor = True
        '
        'cmbODBCDrivers
        '
        Me.cmbODBCDrivers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbODBCDrivers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbODBCDrivers.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbODBCDrivers, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbODBCDrivers, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbODBCDrivers.Location = New System.Drawing.Point(183, 8)
        Me.cmbODBCDrivers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbODBCDrivers.Name = "cmbODBCDrivers"
        Me.HelpProvider1.SetShowHelp(Me.cmbODBCDrivers, True)
        Me.cmbODBCDrivers.Size = New System.Drawing.Size(359, 25)
        Me.cmbODBCDrivers.Sorted = True
        Me.cmbODBCDrivers.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 19)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "ODBC Drivers:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 42)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(571, 399)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnODBCTest)
        Me.TabPage1.Controls.Add(Me.txtODBCRetypePassword)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.txtODBCPortOrSchema)
        Me.TabPage1.Controls.Add(Me.lblODBCInstanceOrPort)
        Me.TabPage1.Controls.Add(Me.cmbDBType)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txtODBCDatabaseName)
        Me.TabPage1.Controls.Add(Me.lblODBCDBName)
        Me.TabPage1.Controls.Add(Me.txtODBCDatabaseServer)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cmbODBCDrivers)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.btnODBCReadPropertiesFile)
        Me.TabPage1.Controls.Add(Me.txtODBCConnection)
        Me.TabPage1.Controls.Add(Me.btnODBCSavePropertiesfile)
        Me.TabPage1.Controls.Add(Me.txtODBCPassword)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtODBCUserID)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Size = New System.Drawing.Size(563, 369)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Windows Connection File"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnODBCTest
        '
        Me.btnODBCTest.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.HelpProvider1.SetHelpKeyword(Me.btnODBCTest, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnODBCTest, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnODBCTest.Location = New System.Drawing.Point(300, 331)
        Me.btnODBCTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnODBCTest.Name = "btnODBCTest"
        Me.HelpProvider1.SetShowHelp(Me.btnODBCTest, True)
        Me.btnODBCTest.Size = New System.Drawing.Size(99, 30)
        Me.btnODBCTest.TabIndex = 10
        Me.btnODBCTest.Text = "&Test"
        Me.btnODBCTest.UseVisualStyleBackColor = True
        '
        'txtODBCRetypePassword
        '
        Me.txtODBCRetypePassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCRetypePassword, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCRetypePassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCRetypePassword.Location = New System.Drawing.Point(183, 260)
        Me.txtODBCRetypePassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCRetypePassword.Name = "txtODBCRetypePassword"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCRetypePassword, True)
        Me.txtODBCRetypePassword.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCRetypePassword.TabIndex = 8
        Me.txtODBCRetypePassword.UseSystemPasswordChar = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 262)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(172, 19)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Retype Password:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtODBCPortOrSchema
        '
        Me.txtODBCPortOrSchema.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtODBCPortOrSchema.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCPortOrSchema, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCPortOrSchema, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCPortOrSchema.Location = New System.Drawing.Point(184, 105)
        Me.txtODBCPortOrSchema.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCPortOrSchema.Name = "txtODBCPortOrSchema"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCPortOrSchema, True)
        Me.txtODBCPortOrSchema.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCPortOrSchema.TabIndex = 3
        '
        'lblODBCInstanceOrPort
        '
        Me.lblODBCInstanceOrPort.Location = New System.Drawing.Point(6, 108)
        Me.lblODBCInstanceOrPort.Name = "lblODBCInstanceOrPort"
        Me.lblODBCInstanceOrPort.Size = New System.Drawing.Size(172, 19)
        Me.lblODBCInstanceOrPort.TabIndex = 36
        Me.lblODBCInstanceOrPort.Text = "Port:"
        Me.lblODBCInstanceOrPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDBType
        '
        Me.cmbDBType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDBType.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbDBType, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbDBType, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbDBType.Items.AddRange(New Object() {"Microsoft SQL Server", "MySQL", "Oracle", "Unknown"})
        Me.cmbDBType.Location = New System.Drawing.Point(183, 41)
        Me.cmbDBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbDBType.Name = "cmbDBType"
        Me.HelpProvider1.SetShowHelp(Me.cmbDBType, True)
        Me.cmbDBType.Size = New System.Drawing.Size(359, 25)
        Me.cmbDBType.Sorted = True
        Me.cmbDBType.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(172, 19)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Database Type:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtODBCDatabaseName
        '
        Me.txtODBCDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCDatabaseName, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCDatabaseName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCDatabaseName.Location = New System.Drawing.Point(184, 136)
        Me.txtODBCDatabaseName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCDatabaseName.Name = "txtODBCDatabaseName"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCDatabaseName, True)
        Me.txtODBCDatabaseName.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCDatabaseName.TabIndex = 4
        '
        'lblODBCDBName
        '
        Me.lblODBCDBName.Location = New System.Drawing.Point(6, 139)
        Me.lblODBCDBName.Name = "lblODBCDBName"
        Me.lblODBCDBName.Size = New System.Drawing.Size(172, 19)
        Me.lblODBCDBName.TabIndex = 32
        Me.lblODBCDBName.Text = "Database:"
        Me.lblODBCDBName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtODBCDatabaseServer
        '
        Me.txtODBCDatabaseServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtODBCDatabaseServer, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtODBCDatabaseServer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtODBCDatabaseServer.Location = New System.Drawing.Point(184, 74)
        Me.txtODBCDatabaseServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtODBCDatabaseServer.Name = "txtODBCDatabaseServer"
        Me.HelpProvider1.SetShowHelp(Me.txtODBCDatabaseServer, True)
        Me.txtODBCDatabaseServer.Size = New System.Drawing.Size(359, 23)
        Me.txtODBCDatabaseServer.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(172, 19)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Database Server:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnJDBCTestConnection)
        Me.TabPage2.Controls.Add(Me.txtCollectorName)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txtJDBCPort)
        Me.TabPage2.Controls.Add(Me.lblInstanceOrPort)
        Me.TabPage2.Controls.Add(Me.txtJDBCRetypePassword)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.cmbJDBCDBType)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.txtJDBCDatabase)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.txtJDBCServer)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.cmbJDBCDriver)
        Me.TabPage2.Controls.Add(Me.btnJDBCReadPropertiesFile)
        Me.TabPage2.Controls.Add(Me.txtJDBCConnection)
        Me.TabPage2.Controls.Add(Me.btnJDBCSavePropertiesfile)
        Me.TabPage2.Controls.Add(Me.txtJDBCPassword)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.txtJDBCUserID)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Size = New System.Drawing.Size(563, 369)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Java Connection File"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnJDBCTestConnection
        '
        Me.btnJDBCTestConnection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnJDBCTestConnection.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnJDBCTestConnection, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnJDBCTestConnection, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnJDBCTestConnection.Location = New System.Drawing.Point(297, 331)
        Me.btnJDBCTestConnection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnJDBCTestConnection.Name = "btnJDBCTestConnection"
        Me.HelpProvider1.SetShowHelp(Me.btnJDBCTestConnection, True)
        Me.btnJDBCTestConnection.Size = New System.Drawing.Size(99, 30)
        Me.btnJDBCTestConnection.TabIndex = 11
        Me.btnJDBCTestConnection.Text = "&Test"
        Me.btnJDBCTestConnection.UseVisualStyleBackColor = True
        '
        'txtCollectorName
        '
        Me.txtCollectorName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtCollectorName, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtCollectorName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtCollectorName.Location = New System.Drawing.Point(183, 291)
        Me.txtCollectorName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCollectorName.Name = "txtCollectorName"
        Me.HelpProvider1.SetShowHelp(Me.txtCollectorName, True)
        Me.txtCollectorName.Size = New System.Drawing.Size(359, 23)
        Me.txtCollectorName.TabIndex = 9
        Me.txtCollectorName.Text = "Java_Collector1"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(54, 293)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 17)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Collector Name:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJDBCPort
        '
        Me.txtJDBCPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCPort, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCPort, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCPort.Location = New System.Drawing.Point(183, 105)
        Me.txtJDBCPort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCPort.Name = "txtJDBCPort"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCPort, True)
        Me.txtJDBCPort.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCPort.TabIndex = 3
        '
        'lblInstanceOrPort
        '
        Me.lblInstanceOrPort.Location = New System.Drawing.Point(12, 107)
        Me.lblInstanceOrPort.Name = "lblInstanceOrPort"
        Me.lblInstanceOrPort.Size = New System.Drawing.Size(165, 19)
        Me.lblInstanceOrPort.TabIndex = 42
        Me.lblInstanceOrPort.Text = "Database Port:"
        Me.lblInstanceOrPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJDBCRetypePassword
        '
        Me.txtJDBCRetypePassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJDBCRetypePassword.BackColor = System.Drawing.SystemColors.Window
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCRetypePassword, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCRetypePassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCRetypePassword.Location = New System.Drawing.Point(183, 260)
        Me.txtJDBCRetypePassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCRetypePassword.Name = "txtJDBCRetypePassword"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCRetypePassword, True)
        Me.txtJDBCRetypePassword.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCRetypePassword.TabIndex = 8
        Me.txtJDBCRetypePassword.UseSystemPasswordChar = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 262)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(165, 19)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Retype Password:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbJDBCDBType
        '
        Me.cmbJDBCDBType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbJDBCDBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJDBCDBType.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbJDBCDBType, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbJDBCDBType, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbJDBCDBType.Items.AddRange(New Object() {"Microsoft SQL Server", "MySQL", "Oracle", "Unknown"})
        Me.cmbJDBCDBType.Location = New System.Drawing.Point(183, 41)
        Me.cmbJDBCDBType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbJDBCDBType.Name = "cmbJDBCDBType"
        Me.HelpProvider1.SetShowHelp(Me.cmbJDBCDBType, True)
        Me.cmbJDBCDBType.Size = New System.Drawing.Size(359, 25)
        Me.cmbJDBCDBType.Sorted = True
        Me.cmbJDBCDBType.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 19)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Database Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJDBCDatabase
        '
        Me.txtJDBCDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCDatabase, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCDatabase, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCDatabase.Location = New System.Drawing.Point(183, 136)
        Me.txtJDBCDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCDatabase.Name = "txtJDBCDatabase"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCDatabase, True)
        Me.txtJDBCDatabase.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCDatabase.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(165, 19)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Database Name:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJDBCServer
        '
        Me.txtJDBCServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCServer, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCServer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCServer.Location = New System.Drawing.Point(183, 74)
        Me.txtJDBCServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCServer.Name = "txtJDBCServer"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCServer, True)
        Me.txtJDBCServer.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCServer.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 76)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(165, 19)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Database Server:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbJDBCDriver
        '
        Me.cmbJDBCDriver.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbJDBCDriver.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbJDBCDriver, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbJDBCDriver, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbJDBCDriver.Items.AddRange(New Object() {"com.mysql.jdbc.Driver", "com.microsoft.sqlserver.jdbc.SQLServerDriver", "java.sql.Driver"})
        Me.cmbJDBCDriver.Location = New System.Drawing.Point(183, 8)
        Me.cmbJDBCDriver.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbJDBCDriver.Name = "cmbJDBCDriver"
        Me.HelpProvider1.SetShowHelp(Me.cmbJDBCDriver, True)
        Me.cmbJDBCDriver.Size = New System.Drawing.Size(359, 25)
        Me.cmbJDBCDriver.TabIndex = 0
        '
        'btnJDBCReadPropertiesFile
        '
        Me.btnJDBCReadPropertiesFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btnJDBCReadPropertiesFile, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnJDBCReadPropertiesFile, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnJDBCReadPropertiesFile.Location = New System.Drawing.Point(163, 331)
        Me.btnJDBCReadPropertiesFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnJDBCReadPropertiesFile.Name = "btnJDBCReadPropertiesFile"
        Me.HelpProvider1.SetShowHelp(Me.btnJDBCReadPropertiesFile, True)
        Me.btnJDBCReadPropertiesFile.Size = New System.Drawing.Size(99, 30)
        Me.btnJDBCReadPropertiesFile.TabIndex = 10
        Me.btnJDBCReadPropertiesFile.Text = "&Open File"
        Me.btnJDBCReadPropertiesFile.UseVisualStyleBackColor = True
        '
        'txtJDBCConnection
        '
        Me.txtJDBCConnection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCConnection, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCConnection, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCConnection.Location = New System.Drawing.Point(183, 167)
        Me.txtJDBCConnection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCConnection.Name = "txtJDBCConnection"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCConnection, True)
        Me.txtJDBCConnection.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCConnection.TabIndex = 5
        '
        'btnJDBCSavePropertiesfile
        '
        Me.btnJDBCSavePropertiesfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btnJDBCSavePropertiesfile, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.btnJDBCSavePropertiesfile, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnJDBCSavePropertiesfile.Location = New System.Drawing.Point(439, 331)
        Me.btnJDBCSavePropertiesfile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnJDBCSavePropertiesfile.Name = "btnJDBCSavePropertiesfile"
        Me.HelpProvider1.SetShowHelp(Me.btnJDBCSavePropertiesfile, True)
        Me.btnJDBCSavePropertiesfile.Size = New System.Drawing.Size(99, 30)
        Me.btnJDBCSavePropertiesfile.TabIndex = 12
        Me.btnJDBCSavePropertiesfile.Text = "&Save"
        Me.btnJDBCSavePropertiesfile.UseVisualStyleBackColor = True
        '
        'txtJDBCPassword
        '
        Me.txtJDBCPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJDBCPassword.BackColor = System.Drawing.SystemColors.Window
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCPassword, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCPassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCPassword.Location = New System.Drawing.Point(183, 229)
        Me.txtJDBCPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCPassword.Name = "txtJDBCPassword"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCPassword, True)
        Me.txtJDBCPassword.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCPassword.TabIndex = 7
        Me.txtJDBCPassword.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 170)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 19)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Database Connection:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 231)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 19)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Database Password:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 19)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Database User ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJDBCUserID
        '
        Me.txtJDBCUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtJDBCUserID, "220")
        Me.HelpProvider1.SetHelpNavigator(Me.txtJDBCUserID, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtJDBCUserID.Location = New System.Drawing.Point(183, 198)
        Me.txtJDBCUserID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJDBCUserID.Name = "txtJDBCUserID"
        Me.HelpProvider1.SetShowHelp(Me.txtJDBCUserID, True)
        Me.txtJDBCUserID.Size = New System.Drawing.Size(359, 23)
        Me.txtJDBCUserID.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(165, 19)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "JDBC Drivers:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 494)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(579, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(559, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "certificatemanagement.chm"
        '
        'frmProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(579, 516)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label12)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "60")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(561, 336)
        Me.Name = "frmProperties"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Properties files"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtODBCPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtODBCUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtODBCConnection As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnODBCSavePropertiesfile As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents opendlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnODBCReadPropertiesFile As System.Windows.Forms.Button
    Friend WithEvents cmbODBCDrivers As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmbJDBCDriver As System.Windows.Forms.ComboBox
    Friend WithEvents txtJDBCConnection As System.Windows.Forms.TextBox
    Friend WithEvents btnJDBCSavePropertiesfile As System.Windows.Forms.Button
    Friend WithEvents txtJDBCPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJDBCUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtODBCDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents lblODBCDBName As System.Windows.Forms.Label
    Friend WithEvents txtODBCDatabaseServer As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJDBCDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtJDBCServer As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmbDBType As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtODBCPortOrSchema As System.Windows.Forms.TextBox
    Friend WithEvents lblODBCInstanceOrPort As System.Windows.Forms.Label
    Friend WithEvents cmbJDBCDBType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtODBCRetypePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJDBCRetypePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtJDBCPort As System.Windows.Forms.TextBox
    Friend WithEvents lblInstanceOrPort As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnODBCTest As System.Windows.Forms.Button
    Friend WithEvents txtCollectorName As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnJDBCReadPropertiesFile As System.Windows.Forms.Button
    Friend WithEvents btnJDBCTestConnection As System.Windows.Forms.Button
End Class
