<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswords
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPasswords))
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.grdKeystorePasswords = New System.Windows.Forms.DataGridView()
        Me.colGUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPassword = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnMaskedPassword = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblPasswordGUID = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkShowPasswords = New System.Windows.Forms.CheckBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.grdKeystorePasswords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.txtPassword, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.txtPassword, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtPassword.Location = New System.Drawing.Point(13, 344)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.Name = "txtPassword"
        Me.HelpProvider1.SetShowHelp(Me.txtPassword, True)
        Me.txtPassword.Size = New System.Drawing.Size(291, 23)
        Me.txtPassword.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(13, 323)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Enter password:"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnAdd, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.btnAdd, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnAdd.Location = New System.Drawing.Point(13, 378)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, True)
        Me.btnAdd.Size = New System.Drawing.Size(99, 30)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'grdKeystorePasswords
        '
        Me.grdKeystorePasswords.AllowUserToAddRows = False
        Me.grdKeystorePasswords.AllowUserToDeleteRows = False
        Me.grdKeystorePasswords.AllowUserToResizeRows = False
        Me.grdKeystorePasswords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdKeystorePasswords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdKeystorePasswords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colGUID, Me.colPassword, Me.colUnMaskedPassword})
        Me.HelpProvider1.SetHelpKeyword(Me.grdKeystorePasswords, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.grdKeystorePasswords, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grdKeystorePasswords.Location = New System.Drawing.Point(3, 2)
        Me.grdKeystorePasswords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdKeystorePasswords.MultiSelect = False
        Me.grdKeystorePasswords.Name = "grdKeystorePasswords"
        Me.grdKeystorePasswords.ReadOnly = True
        Me.grdKeystorePasswords.RowHeadersVisible = False
        Me.grdKeystorePasswords.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.grdKeystorePasswords, True)
        Me.grdKeystorePasswords.Size = New System.Drawing.Size(447, 276)
        Me.grdKeystorePasswords.StandardTab = True
        Me.grdKeystorePasswords.TabIndex = 6
        '
        'colGUID
        '
        Me.colGUID.HeaderText = "GUID"
        Me.colGUID.Name = "colGUID"
        Me.colGUID.ReadOnly = True
        Me.colGUID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colGUID.Visible = False
        '
        'colPassword
        '
        Me.colPassword.HeaderText = "Password"
        Me.colPassword.Name = "colPassword"
        Me.colPassword.ReadOnly = True
        Me.colPassword.Width = 230
        '
        'colUnMaskedPassword
        '
        Me.colUnMaskedPassword.HeaderText = "colUnMaskedPassword"
        Me.colUnMaskedPassword.Name = "colUnMaskedPassword"
        Me.colUnMaskedPassword.ReadOnly = True
        Me.colUnMaskedPassword.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colUnMaskedPassword.Visible = False
        '
        'lblPasswordGUID
        '
        Me.lblPasswordGUID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordGUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPasswordGUID.Location = New System.Drawing.Point(241, 283)
        Me.lblPasswordGUID.Name = "lblPasswordGUID"
        Me.lblPasswordGUID.Size = New System.Drawing.Size(66, 30)
        Me.lblPasswordGUID.TabIndex = 6
        Me.lblPasswordGUID.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnDelete.Location = New System.Drawing.Point(227, 378)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, True)
        Me.btnDelete.Size = New System.Drawing.Size(99, 30)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(336, 378)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkShowPasswords
        '
        Me.chkShowPasswords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPasswords.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkShowPasswords, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.chkShowPasswords, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkShowPasswords.Location = New System.Drawing.Point(13, 287)
        Me.chkShowPasswords.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkShowPasswords.Name = "chkShowPasswords"
        Me.HelpProvider1.SetShowHelp(Me.chkShowPasswords, True)
        Me.chkShowPasswords.Size = New System.Drawing.Size(218, 22)
        Me.chkShowPasswords.TabIndex = 1
        Me.chkShowPasswords.Text = "Show Passwords Decrypted"
        Me.chkShowPasswords.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.btnClear, "200")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClear, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClear.Location = New System.Drawing.Point(120, 378)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear.Name = "btnClear"
        Me.HelpProvider1.SetShowHelp(Me.btnClear, True)
        Me.btnClear.Size = New System.Drawing.Size(99, 30)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "&New"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 419)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(451, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'frmPasswords
        '
        Me.AcceptButton = Me.btnAdd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(451, 441)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.chkShowPasswords)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblPasswordGUID)
        Me.Controls.Add(Me.grdKeystorePasswords)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPassword)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "120")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(467, 444)
        Me.Name = "frmPasswords"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Keystore Passwords"
        CType(Me.grdKeystorePasswords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents grdKeystorePasswords As System.Windows.Forms.DataGridView
    Friend WithEvents lblPasswordGUID As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chkShowPasswords As System.Windows.Forms.CheckBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents colGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPassword As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnMaskedPassword As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
