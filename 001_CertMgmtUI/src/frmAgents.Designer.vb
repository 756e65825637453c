<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgents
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnReassign = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grdCollectors = New System.Windows.Forms.DataGridView()
        Me.colCollectorGUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCollectorFullName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCollectorJobs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCollectorServer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCollectorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCollectorType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblCollectorID = New System.Windows.Forms.Label()
        Me.lblCollectorServer = New System.Windows.Forms.Label()
        Me.lblCollectorName = New System.Windows.Forms.Label()
        Me.lblServerCollector = New System.Windows.Forms.Label()
        Me.lblCollectorType = New System.Windows.Forms.Label()
        Me.lblScanJobs = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grdCollectors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 18)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Collector Type:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "130")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(339, 225)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnReassign
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnReassign, "130")
        Me.HelpProvider1.SetHelpNavigator(Me.btnReassign, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnReassign.Location = New System.Drawing.Point(81, 225)
        Me.btnReassign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnReassign.Name = "btnReassign"
        Me.HelpProvider1.SetShowHelp(Me.btnReassign, True)
        Me.btnReassign.Size = New System.Drawing.Size(137, 30)
        Me.btnReassign.TabIndex = 0
        Me.btnReassign.Text = "&Reassign Jobs"
        Me.btnReassign.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 18)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Collector ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 18)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Server:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 18)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Collector Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 18)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Server-Collector:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, "130")
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnDelete.Location = New System.Drawing.Point(231, 225)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, True)
        Me.btnDelete.Size = New System.Drawing.Size(99, 30)
        Me.btnDelete.TabIndex = 1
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdCollectors)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblCollectorID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblCollectorServer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblCollectorName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblServerCollector)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblCollectorType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblScanJobs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnReassign)
        Me.SplitContainer1.Size = New System.Drawing.Size(739, 291)
        Me.SplitContainer1.SplitterDistance = 284
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 37
        Me.SplitContainer1.TabStop = False
        '
        'grdCollectors
        '
        Me.grdCollectors.AllowUserToAddRows = False
        Me.grdCollectors.AllowUserToDeleteRows = False
        Me.grdCollectors.AllowUserToResizeRows = False
        Me.grdCollectors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdCollectors.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdCollectors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCollectors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCollectorGUID, Me.colCollectorFullName, Me.colCollectorJobs, Me.colCollectorServer, Me.colCollectorName, Me.colCollectorType})
        Me.grdCollectors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.grdCollectors, "130")
        Me.HelpProvider1.SetHelpNavigator(Me.grdCollectors, System.Windows.Forms.HelpNavigator.TopicId)
        Me.grdCollectors.Location = New System.Drawing.Point(0, 0)
        Me.grdCollectors.MultiSelect = False
        Me.grdCollectors.Name = "grdCollectors"
        Me.grdCollectors.ReadOnly = True
        Me.grdCollectors.RowHeadersVisible = False
        Me.grdCollectors.RowTemplate.Height = 24
        Me.grdCollectors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.grdCollectors, True)
        Me.grdCollectors.Size = New System.Drawing.Size(284, 291)
        Me.grdCollectors.StandardTab = True
        Me.grdCollectors.TabIndex = 0
        '
        'colCollectorGUID
        '
        Me.colCollectorGUID.HeaderText = "GUID"
        Me.colCollectorGUID.Name = "colCollectorGUID"
        Me.colCollectorGUID.ReadOnly = True
        Me.colCollectorGUID.Visible = False
        '
        'colCollectorFullName
        '
        Me.colCollectorFullName.HeaderText = "Collector"
        Me.colCollectorFullName.Name = "colCollectorFullName"
        Me.colCollectorFullName.ReadOnly = True
        Me.colCollectorFullName.Width = 200
        '
        'colCollectorJobs
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCollectorJobs.DefaultCellStyle = DataGridViewCellStyle1
        Me.colCollectorJobs.HeaderText = "Jobs"
        Me.colCollectorJobs.Name = "colCollectorJobs"
        Me.colCollectorJobs.ReadOnly = True
        Me.colCollectorJobs.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCollectorJobs.Width = 45
        '
        'colCollectorServer
        '
        Me.colCollectorServer.HeaderText = "Collector Server"
        Me.colCollectorServer.Name = "colCollectorServer"
        Me.colCollectorServer.ReadOnly = True
        Me.colCollectorServer.Visible = False
        '
        'colCollectorName
        '
        Me.colCollectorName.HeaderText = "Collector Name"
        Me.colCollectorName.Name = "colCollectorName"
        Me.colCollectorName.ReadOnly = True
        Me.colCollectorName.Visible = False
        '
        'colCollectorType
        '
        Me.colCollectorType.HeaderText = "CollectorType"
        Me.colCollectorType.Name = "colCollectorType"
        Me.colCollectorType.ReadOnly = True
        Me.colCollectorType.Visible = False
        '
        'lblCollectorID
        '
        Me.lblCollectorID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCollectorID.Location = New System.Drawing.Point(134, 16)
        Me.lblCollectorID.Name = "lblCollectorID"
        Me.lblCollectorID.Size = New System.Drawing.Size(60, 22)
        Me.lblCollectorID.TabIndex = 44
        '
        'lblCollectorServer
        '
        Me.lblCollectorServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorServer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCollectorServer.Location = New System.Drawing.Point(134, 50)
        Me.lblCollectorServer.Name = "lblCollectorServer"
        Me.lblCollectorServer.Size = New System.Drawing.Size(300, 22)
        Me.lblCollectorServer.TabIndex = 43
        '
        'lblCollectorName
        '
        Me.lblCollectorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCollectorName.Location = New System.Drawing.Point(134, 84)
        Me.lblCollectorName.Name = "lblCollectorName"
        Me.lblCollectorName.Size = New System.Drawing.Size(300, 22)
        Me.lblCollectorName.TabIndex = 42
        '
        'lblServerCollector
        '
        Me.lblServerCollector.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblServerCollector.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblServerCollector.Location = New System.Drawing.Point(134, 118)
        Me.lblServerCollector.Name = "lblServerCollector"
        Me.lblServerCollector.Size = New System.Drawing.Size(300, 22)
        Me.lblServerCollector.TabIndex = 41
        '
        'lblCollectorType
        '
        Me.lblCollectorType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCollectorType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCollectorType.Location = New System.Drawing.Point(134, 152)
        Me.lblCollectorType.Name = "lblCollectorType"
        Me.lblCollectorType.Size = New System.Drawing.Size(300, 22)
        Me.lblCollectorType.TabIndex = 40
        '
        'lblScanJobs
        '
        Me.lblScanJobs.Location = New System.Drawing.Point(135, 184)
        Me.lblScanJobs.Name = "lblScanJobs"
        Me.lblScanJobs.Size = New System.Drawing.Size(51, 17)
        Me.lblScanJobs.TabIndex = 39
        Me.lblScanJobs.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 184)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 18)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Scan Jobs:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 269)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(452, 22)
        Me.StatusStrip1.TabIndex = 37
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'frmAgents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(739, 291)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "130")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(699, 338)
        Me.Name = "frmAgents"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Manage Collectors"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grdCollectors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReassign As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grdCollectors As System.Windows.Forms.DataGridView
    Friend WithEvents lblScanJobs As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblCollectorServer As System.Windows.Forms.Label
    Friend WithEvents lblCollectorName As System.Windows.Forms.Label
    Friend WithEvents lblServerCollector As System.Windows.Forms.Label
    Friend WithEvents lblCollectorType As System.Windows.Forms.Label
    Friend WithEvents colCollectorGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorFullName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorJobs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorServer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCollectorID As System.Windows.Forms.Label
End Class
