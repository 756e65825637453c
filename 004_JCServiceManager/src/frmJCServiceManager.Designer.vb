<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJCServiceManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJCServiceManager))
        Me.btnInstallService = New System.Windows.Forms.Button()
        Me.btnUninstallService = New System.Windows.Forms.Button()
        Me.txtServiceLocation = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblServiceInstallStatus = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblPathLabel = New System.Windows.Forms.Label()
        Me.lblPathToService = New System.Windows.Forms.Label()
        Me.lblServiceStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStartStop = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnInstallService
        '
        Me.btnInstallService.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnInstallService.Enabled = False
        Me.btnInstallService.Location = New System.Drawing.Point(223, 153)
        Me.btnInstallService.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnInstallService.Name = "btnInstallService"
        Me.btnInstallService.Size = New System.Drawing.Size(112, 26)
        Me.btnInstallService.TabIndex = 2
        Me.btnInstallService.Text = "&Install Service"
        Me.btnInstallService.UseVisualStyleBackColor = True
        '
        'btnUninstallService
        '
        Me.btnUninstallService.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUninstallService.Enabled = False
        Me.btnUninstallService.Location = New System.Drawing.Point(369, 153)
        Me.btnUninstallService.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUninstallService.Name = "btnUninstallService"
        Me.btnUninstallService.Size = New System.Drawing.Size(129, 26)
        Me.btnUninstallService.TabIndex = 5
        Me.btnUninstallService.Text = "&Uninstall Service"
        Me.btnUninstallService.UseVisualStyleBackColor = True
        '
        'txtServiceLocation
        '
        Me.txtServiceLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServiceLocation.Location = New System.Drawing.Point(160, 14)
        Me.txtServiceLocation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtServiceLocation.Name = "txtServiceLocation"
        Me.txtServiceLocation.Size = New System.Drawing.Size(367, 23)
        Me.txtServiceLocation.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(153, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Service Location:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Location = New System.Drawing.Point(533, 14)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(99, 26)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "&Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblServiceInstallStatus
        '
        Me.lblServiceInstallStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblServiceInstallStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblServiceInstallStatus.Location = New System.Drawing.Point(160, 45)
        Me.lblServiceInstallStatus.Name = "lblServiceInstallStatus"
        Me.lblServiceInstallStatus.Size = New System.Drawing.Size(221, 23)
        Me.lblServiceInstallStatus.TabIndex = 7
        Me.lblServiceInstallStatus.Text = "Unknown"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(532, 153)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(99, 26)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblPathLabel
        '
        Me.lblPathLabel.Location = New System.Drawing.Point(7, 117)
        Me.lblPathLabel.Name = "lblPathLabel"
        Me.lblPathLabel.Size = New System.Drawing.Size(153, 18)
        Me.lblPathLabel.TabIndex = 8
        Me.lblPathLabel.Text = "Service Location:"
        Me.lblPathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPathToService
        '
        Me.lblPathToService.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPathToService.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPathToService.Location = New System.Drawing.Point(160, 117)
        Me.lblPathToService.Name = "lblPathToService"
        Me.lblPathToService.Size = New System.Drawing.Size(367, 23)
        Me.lblPathToService.TabIndex = 9
        Me.lblPathToService.Text = "Unknown"
        '
        'lblServiceStatus
        '
        Me.lblServiceStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblServiceStatus.Location = New System.Drawing.Point(160, 81)
        Me.lblServiceStatus.Name = "lblServiceStatus"
        Me.lblServiceStatus.Size = New System.Drawing.Size(221, 23)
        Me.lblServiceStatus.TabIndex = 11
        Me.lblServiceStatus.Text = "Unknown"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Status:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Service install status:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnStartStop
        '
        Me.btnStartStop.Location = New System.Drawing.Point(389, 81)
        Me.btnStartStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(85, 26)
        Me.btnStartStop.TabIndex = 3
        Me.btnStartStop.Text = "Start"
        Me.btnStartStop.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 183)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(640, 25)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(70, 20)
        Me.lblStatus.Text = "Unknown"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "certificatemanagement.chm"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(532, 81)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(85, 26)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'frmJCServiceManager
        '
        Me.AcceptButton = Me.btnInstallService
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(640, 208)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnStartStop)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblServiceStatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblPathToService)
        Me.Controls.Add(Me.lblPathLabel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblServiceInstallStatus)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtServiceLocation)
        Me.Controls.Add(Me.btnUninstallService)
        Me.Controls.Add(Me.btnInstallService)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "180")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(2661, 640)
        Me.MinimizeBox = False
        Me.Name = "frmPEServiceInstaller"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Java Collector Service Manager"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnInstallService As System.Windows.Forms.Button
    Friend WithEvents btnUninstallService As System.Windows.Forms.Button
    Friend WithEvents txtServiceLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblServiceInstallStatus As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblPathLabel As System.Windows.Forms.Label
    Friend WithEvents lblPathToService As System.Windows.Forms.Label
    Friend WithEvents lblServiceStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnRefresh As System.Windows.Forms.Button

End Class
