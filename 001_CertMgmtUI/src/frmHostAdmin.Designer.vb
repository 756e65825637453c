<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHostAdmin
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
        Me.lstHosts = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHostName = New System.Windows.Forms.TextBox
        Me.txtHostIPAddress = New System.Windows.Forms.TextBox
        Me.txtHostID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnAddUpdate = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbOwners = New System.Windows.Forms.ComboBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHostIPv6Address = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTotalCertsOnHost = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstHosts
        '
        Me.lstHosts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHosts.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.lstHosts, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.lstHosts, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstHosts.IntegralHeight = False
        Me.lstHosts.ItemHeight = 17
        Me.lstHosts.Location = New System.Drawing.Point(0, 0)
        Me.lstHosts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstHosts.Name = "lstHosts"
        Me.HelpProvider1.SetShowHelp(Me.lstHosts, True)
        Me.lstHosts.Size = New System.Drawing.Size(177, 282)
        Me.lstHosts.Sorted = True
        Me.lstHosts.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Host Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "IP Address:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHostName
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtHostName, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.txtHostName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtHostName.Location = New System.Drawing.Point(120, 43)
        Me.txtHostName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHostName.Name = "txtHostName"
        Me.HelpProvider1.SetShowHelp(Me.txtHostName, True)
        Me.txtHostName.Size = New System.Drawing.Size(309, 23)
        Me.txtHostName.TabIndex = 0
        '
        'txtHostIPAddress
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtHostIPAddress, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.txtHostIPAddress, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtHostIPAddress.Location = New System.Drawing.Point(120, 74)
        Me.txtHostIPAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHostIPAddress.Name = "txtHostIPAddress"
        Me.HelpProvider1.SetShowHelp(Me.txtHostIPAddress, True)
        Me.txtHostIPAddress.Size = New System.Drawing.Size(309, 23)
        Me.txtHostIPAddress.TabIndex = 1
        '
        'txtHostID
        '
        Me.txtHostID.Enabled = False
        Me.txtHostID.Location = New System.Drawing.Point(120, 13)
        Me.txtHostID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHostID.Name = "txtHostID"
        Me.txtHostID.Size = New System.Drawing.Size(47, 23)
        Me.txtHostID.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Host ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAddUpdate
        '
        Me.btnAddUpdate.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddUpdate, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddUpdate, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnAddUpdate.Location = New System.Drawing.Point(8, 215)
        Me.btnAddUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAddUpdate.Name = "btnAddUpdate"
        Me.HelpProvider1.SetShowHelp(Me.btnAddUpdate, True)
        Me.btnAddUpdate.Size = New System.Drawing.Size(99, 30)
        Me.btnAddUpdate.TabIndex = 4
        Me.btnAddUpdate.Text = "&Add"
        Me.btnAddUpdate.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnClear, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClear, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClear.Location = New System.Drawing.Point(116, 215)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear.Name = "btnClear"
        Me.HelpProvider1.SetShowHelp(Me.btnClear, True)
        Me.btnClear.Size = New System.Drawing.Size(99, 30)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "&New"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(332, 215)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Owner:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOwners
        '
        Me.cmbOwners.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOwners.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbOwners, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbOwners, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbOwners.Location = New System.Drawing.Point(120, 136)
        Me.cmbOwners.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbOwners.Name = "cmbOwners"
        Me.HelpProvider1.SetShowHelp(Me.cmbOwners, True)
        Me.cmbOwners.Size = New System.Drawing.Size(309, 25)
        Me.cmbOwners.TabIndex = 3
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnDelete.Location = New System.Drawing.Point(224, 215)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, True)
        Me.btnDelete.Size = New System.Drawing.Size(99, 30)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstHosts)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHostIPv6Address)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblTotalCertsOnHost)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmbOwners)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHostName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHostIPAddress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHostID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddUpdate)
        Me.SplitContainer1.Size = New System.Drawing.Size(635, 282)
        Me.SplitContainer1.SplitterDistance = 177
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "IPv6 Address:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHostIPv6Address
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtHostIPv6Address, "140")
        Me.HelpProvider1.SetHelpNavigator(Me.txtHostIPv6Address, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtHostIPv6Address.Location = New System.Drawing.Point(120, 105)
        Me.txtHostIPv6Address.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHostIPv6Address.Name = "txtHostIPv6Address"
        Me.HelpProvider1.SetShowHelp(Me.txtHostIPv6Address, True)
        Me.txtHostIPv6Address.Size = New System.Drawing.Size(309, 23)
        Me.txtHostIPv6Address.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 260)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(455, 22)
        Me.StatusStrip1.TabIndex = 19
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'lblTotalCertsOnHost
        '
        Me.lblTotalCertsOnHost.Location = New System.Drawing.Point(121, 171)
        Me.lblTotalCertsOnHost.Name = "lblTotalCertsOnHost"
        Me.lblTotalCertsOnHost.Size = New System.Drawing.Size(211, 23)
        Me.lblTotalCertsOnHost.TabIndex = 18
        Me.lblTotalCertsOnHost.Text = "Total Certs=0"
        '
        'frmHostAdmin
        '
        Me.AcceptButton = Me.btnAddUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(635, 282)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "140")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(634, 291)
        Me.Name = "frmHostAdmin"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Host Administration"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstHosts As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHostName As System.Windows.Forms.TextBox
    Friend WithEvents txtHostIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtHostID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAddUpdate As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbOwners As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTotalCertsOnHost As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHostIPv6Address As System.Windows.Forms.TextBox
End Class
