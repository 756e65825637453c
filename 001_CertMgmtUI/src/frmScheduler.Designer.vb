<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduler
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
        Me.btnSavePEScheduler = New System.Windows.Forms.Button()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkPEEnabled = New System.Windows.Forms.CheckBox()
        Me.updownPEFrequency = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.chkRunNow = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.updownPEFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Process Engine runtime:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSavePEScheduler
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnSavePEScheduler, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.btnSavePEScheduler, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnSavePEScheduler.Location = New System.Drawing.Point(21, 91)
        Me.btnSavePEScheduler.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSavePEScheduler.Name = "btnSavePEScheduler"
        Me.HelpProvider1.SetShowHelp(Me.btnSavePEScheduler, True)
        Me.btnSavePEScheduler.Size = New System.Drawing.Size(99, 30)
        Me.btnSavePEScheduler.TabIndex = 4
        Me.btnSavePEScheduler.Text = "&Save"
        Me.btnSavePEScheduler.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.HelpProvider1.SetHelpKeyword(Me.DateTimePicker1, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.DateTimePicker1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.DateTimePicker1.Location = New System.Drawing.Point(187, 17)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.HelpProvider1.SetShowHelp(Me.DateTimePicker1, True)
        Me.DateTimePicker1.Size = New System.Drawing.Size(229, 23)
        Me.DateTimePicker1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(212, 21)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Run frequency: Every"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 146)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(623, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'chkPEEnabled
        '
        Me.chkPEEnabled.AutoSize = True
        Me.HelpProvider1.SetHelpKeyword(Me.chkPEEnabled, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.chkPEEnabled, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkPEEnabled.Location = New System.Drawing.Point(365, 50)
        Me.chkPEEnabled.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPEEnabled.Name = "chkPEEnabled"
        Me.HelpProvider1.SetShowHelp(Me.chkPEEnabled, True)
        Me.chkPEEnabled.Size = New System.Drawing.Size(83, 22)
        Me.chkPEEnabled.TabIndex = 2
        Me.chkPEEnabled.Text = "Enabled"
        Me.chkPEEnabled.UseVisualStyleBackColor = True
        '
        'updownPEFrequency
        '
        Me.HelpProvider1.SetHelpKeyword(Me.updownPEFrequency, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.updownPEFrequency, System.Windows.Forms.HelpNavigator.TopicId)
        Me.updownPEFrequency.Location = New System.Drawing.Point(227, 49)
        Me.updownPEFrequency.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.updownPEFrequency.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.updownPEFrequency.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updownPEFrequency.Name = "updownPEFrequency"
        Me.HelpProvider1.SetShowHelp(Me.updownPEFrequency, True)
        Me.updownPEFrequency.Size = New System.Drawing.Size(75, 23)
        Me.updownPEFrequency.TabIndex = 1
        Me.updownPEFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.updownPEFrequency.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(309, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 21)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "days"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(505, 91)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(99, 30)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkRunNow
        '
        Me.chkRunNow.AutoSize = True
        Me.chkRunNow.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.chkRunNow, "210")
        Me.HelpProvider1.SetHelpNavigator(Me.chkRunNow, System.Windows.Forms.HelpNavigator.TopicId)
        Me.chkRunNow.Location = New System.Drawing.Point(466, 49)
        Me.chkRunNow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkRunNow.Name = "chkRunNow"
        Me.HelpProvider1.SetShowHelp(Me.chkRunNow, True)
        Me.chkRunNow.Size = New System.Drawing.Size(92, 22)
        Me.chkRunNow.TabIndex = 3
        Me.chkRunNow.Text = "Run Now"
        Me.chkRunNow.UseVisualStyleBackColor = True
        '
        'frmScheduler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(623, 168)
        Me.Controls.Add(Me.chkRunNow)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.updownPEFrequency)
        Me.Controls.Add(Me.chkPEEnabled)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.btnSavePEScheduler)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, "80")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScheduler"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Engine Schedule"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.updownPEFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSavePEScheduler As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents chkPEEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents updownPEFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkRunNow As System.Windows.Forms.CheckBox
End Class
