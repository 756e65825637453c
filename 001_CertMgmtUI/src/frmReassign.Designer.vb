<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReassign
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCurrentCollector = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnReassignJobs = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkSelectAllScanJobs = New System.Windows.Forms.CheckBox
        Me.grdScanJobs = New System.Windows.Forms.DataGridView
        Me.colScanGUID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colScanJobs = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCollectors = New System.Windows.Forms.DataGridView
        Me.colCollectorGUID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCollector = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCollectorJobs = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblCollectorType = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.stslblStatus = New System.Windows.Forms.ToolStripStatusLabel
        CType(Me.grdScanJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCollectors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current Collector:"
        '
        'lblCurrentCollector
        '
        Me.lblCurrentCollector.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurrentCollector.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblCurrentCollector.Location = New System.Drawing.Point(139, 9)
        Me.lblCurrentCollector.Name = "lblCurrentCollector"
        Me.lblCurrentCollector.Size = New System.Drawing.Size(344, 25)
        Me.lblCurrentCollector.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "New Collector:"
        '
        'btnReassignJobs
        '
        Me.btnReassignJobs.Enabled = False
        Me.btnReassignJobs.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnReassignJobs.Location = New System.Drawing.Point(360, 250)
        Me.btnReassignJobs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnReassignJobs.Name = "btnReassignJobs"
        Me.btnReassignJobs.Size = New System.Drawing.Size(125, 30)
        Me.btnReassignJobs.TabIndex = 3
        Me.btnReassignJobs.Text = "Reassign Jobs"
        Me.btnReassignJobs.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(572, 250)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(355, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Scan Jobs:"
        '
        'chkSelectAllScanJobs
        '
        Me.chkSelectAllScanJobs.AutoSize = True
        Me.chkSelectAllScanJobs.Checked = True
        Me.chkSelectAllScanJobs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelectAllScanJobs.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.chkSelectAllScanJobs.Location = New System.Drawing.Point(557, 35)
        Me.chkSelectAllScanJobs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSelectAllScanJobs.Name = "chkSelectAllScanJobs"
        Me.chkSelectAllScanJobs.Size = New System.Drawing.Size(120, 22)
        Me.chkSelectAllScanJobs.TabIndex = 1
        Me.chkSelectAllScanJobs.Text = "All Scan Jobs"
        Me.chkSelectAllScanJobs.UseVisualStyleBackColor = True
        '
        'grdScanJobs
        '
        Me.grdScanJobs.AllowUserToAddRows = False
        Me.grdScanJobs.AllowUserToDeleteRows = False
        Me.grdScanJobs.AllowUserToResizeColumns = False
        Me.grdScanJobs.AllowUserToResizeRows = False
        Me.grdScanJobs.BackgroundColor = System.Drawing.Color.White
        Me.grdScanJobs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdScanJobs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdScanJobs.ColumnHeadersVisible = False
        Me.grdScanJobs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colScanGUID, Me.colScanJobs})
        Me.grdScanJobs.Enabled = False
        Me.grdScanJobs.GridColor = System.Drawing.Color.White
        Me.grdScanJobs.Location = New System.Drawing.Point(358, 61)
        Me.grdScanJobs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdScanJobs.Name = "grdScanJobs"
        Me.grdScanJobs.ReadOnly = True
        Me.grdScanJobs.RowHeadersVisible = False
        Me.grdScanJobs.RowTemplate.Height = 24
        Me.grdScanJobs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdScanJobs.Size = New System.Drawing.Size(318, 181)
        Me.grdScanJobs.TabIndex = 2
        '
        'colScanGUID
        '
        Me.colScanGUID.HeaderText = "Scan GUID"
        Me.colScanGUID.Name = "colScanGUID"
        Me.colScanGUID.ReadOnly = True
        Me.colScanGUID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colScanGUID.Visible = False
        '
        'colScanJobs
        '
        Me.colScanJobs.HeaderText = "Scan Jobs"
        Me.colScanJobs.Name = "colScanJobs"
        Me.colScanJobs.ReadOnly = True
        Me.colScanJobs.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colScanJobs.Width = 260
        '
        'grdCollectors
        '
        Me.grdCollectors.AllowUserToAddRows = False
        Me.grdCollectors.AllowUserToDeleteRows = False
        Me.grdCollectors.AllowUserToResizeColumns = False
        Me.grdCollectors.AllowUserToResizeRows = False
        Me.grdCollectors.BackgroundColor = System.Drawing.Color.White
        Me.grdCollectors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdCollectors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCollectors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCollectorGUID, Me.colCollector, Me.colCollectorJobs})
        Me.grdCollectors.GridColor = System.Drawing.Color.White
        Me.grdCollectors.Location = New System.Drawing.Point(9, 61)
        Me.grdCollectors.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCollectors.MultiSelect = False
        Me.grdCollectors.Name = "grdCollectors"
        Me.grdCollectors.ReadOnly = True
        Me.grdCollectors.RowHeadersVisible = False
        Me.grdCollectors.RowTemplate.Height = 24
        Me.grdCollectors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdCollectors.Size = New System.Drawing.Size(339, 181)
        Me.grdCollectors.TabIndex = 0
        '
        'colCollectorGUID
        '
        Me.colCollectorGUID.HeaderText = "Collector GUID"
        Me.colCollectorGUID.Name = "colCollectorGUID"
        Me.colCollectorGUID.ReadOnly = True
        Me.colCollectorGUID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCollectorGUID.Visible = False
        '
        'colCollector
        '
        Me.colCollector.HeaderText = "Collector"
        Me.colCollector.Name = "colCollector"
        Me.colCollector.ReadOnly = True
        Me.colCollector.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCollector.Width = 250
        '
        'colCollectorJobs
        '
        Me.colCollectorJobs.HeaderText = "Jobs"
        Me.colCollectorJobs.Name = "colCollectorJobs"
        Me.colCollectorJobs.ReadOnly = True
        Me.colCollectorJobs.Width = 50
        '
        'lblCollectorType
        '
        Me.lblCollectorType.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lblCollectorType.Location = New System.Drawing.Point(617, 9)
        Me.lblCollectorType.Name = "lblCollectorType"
        Me.lblCollectorType.Size = New System.Drawing.Size(54, 19)
        Me.lblCollectorType.TabIndex = 11
        Me.lblCollectorType.Text = "collectorType"
        Me.lblCollectorType.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stslblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 290)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(683, 25)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stslblStatus
        '
        Me.stslblStatus.AutoSize = False
        Me.stslblStatus.Name = "stslblStatus"
        Me.stslblStatus.Size = New System.Drawing.Size(500, 20)
        '
        'frmReassign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 315)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblCollectorType)
        Me.Controls.Add(Me.grdCollectors)
        Me.Controls.Add(Me.grdScanJobs)
        Me.Controls.Add(Me.chkSelectAllScanJobs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReassignJobs)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCurrentCollector)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmReassign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reassign Scan Jobs"
        CType(Me.grdScanJobs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCollectors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentCollector As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReassignJobs As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSelectAllScanJobs As System.Windows.Forms.CheckBox
    Friend WithEvents grdScanJobs As System.Windows.Forms.DataGridView
    Friend WithEvents grdCollectors As System.Windows.Forms.DataGridView
    Friend WithEvents lblCollectorType As System.Windows.Forms.Label
    Friend WithEvents colScanGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colScanJobs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stslblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents colCollectorGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollector As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCollectorJobs As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
