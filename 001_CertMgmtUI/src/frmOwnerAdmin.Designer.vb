<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOwnerAdmin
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
        Me.txtOwnerEmailAddress = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnAddUpdate = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOwnerID = New System.Windows.Forms.TextBox()
        Me.txtOwnerLastName = New System.Windows.Forms.TextBox()
        Me.txtOwnerFirstName = New System.Windows.Forms.TextBox()
        Me.txtOwnerUserName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOwnerPhoneNumber = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstOwnerList = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtOwnerEmailAddress
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtOwnerEmailAddress, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.txtOwnerEmailAddress, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtOwnerEmailAddress.Location = New System.Drawing.Point(144, 134)
        Me.txtOwnerEmailAddress.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerEmailAddress.Name = "txtOwnerEmailAddress"
        Me.HelpProvider1.SetShowHelp(Me.txtOwnerEmailAddress, True)
        Me.txtOwnerEmailAddress.Size = New System.Drawing.Size(347, 24)
        Me.txtOwnerEmailAddress.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(19, 137)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 18)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "*Email Address:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClose.Location = New System.Drawing.Point(381, 208)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, True)
        Me.btnClose.Size = New System.Drawing.Size(112, 32)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.HelpProvider1.SetHelpKeyword(Me.btnClear, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.btnClear, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnClear.Location = New System.Drawing.Point(138, 208)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClear.Name = "btnClear"
        Me.HelpProvider1.SetShowHelp(Me.btnClear, True)
        Me.btnClear.Size = New System.Drawing.Size(112, 32)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "&New"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnAddUpdate
        '
        Me.btnAddUpdate.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddUpdate, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddUpdate, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnAddUpdate.Location = New System.Drawing.Point(17, 208)
        Me.btnAddUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddUpdate.Name = "btnAddUpdate"
        Me.HelpProvider1.SetShowHelp(Me.btnAddUpdate, True)
        Me.btnAddUpdate.Size = New System.Drawing.Size(112, 32)
        Me.btnAddUpdate.TabIndex = 5
        Me.btnAddUpdate.Text = "&Add"
        Me.btnAddUpdate.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 13)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 18)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOwnerID
        '
        Me.txtOwnerID.Enabled = False
        Me.txtOwnerID.Location = New System.Drawing.Point(144, 10)
        Me.txtOwnerID.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerID.Name = "txtOwnerID"
        Me.txtOwnerID.Size = New System.Drawing.Size(52, 24)
        Me.txtOwnerID.TabIndex = 26
        '
        'txtOwnerLastName
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtOwnerLastName, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.txtOwnerLastName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtOwnerLastName.Location = New System.Drawing.Point(144, 103)
        Me.txtOwnerLastName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerLastName.Name = "txtOwnerLastName"
        Me.HelpProvider1.SetShowHelp(Me.txtOwnerLastName, True)
        Me.txtOwnerLastName.Size = New System.Drawing.Size(347, 24)
        Me.txtOwnerLastName.TabIndex = 2
        '
        'txtOwnerFirstName
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtOwnerFirstName, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.txtOwnerFirstName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtOwnerFirstName.Location = New System.Drawing.Point(144, 72)
        Me.txtOwnerFirstName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerFirstName.Name = "txtOwnerFirstName"
        Me.HelpProvider1.SetShowHelp(Me.txtOwnerFirstName, True)
        Me.txtOwnerFirstName.Size = New System.Drawing.Size(347, 24)
        Me.txtOwnerFirstName.TabIndex = 1
        '
        'txtOwnerUserName
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtOwnerUserName, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.txtOwnerUserName, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtOwnerUserName.Location = New System.Drawing.Point(144, 41)
        Me.txtOwnerUserName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerUserName.Name = "txtOwnerUserName"
        Me.HelpProvider1.SetShowHelp(Me.txtOwnerUserName, True)
        Me.txtOwnerUserName.Size = New System.Drawing.Size(347, 24)
        Me.txtOwnerUserName.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(19, 106)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Last Name:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(19, 75)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 18)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "First Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(19, 44)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 18)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "*User Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOwnerPhoneNumber
        '
        Me.HelpProvider1.SetHelpKeyword(Me.txtOwnerPhoneNumber, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.txtOwnerPhoneNumber, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtOwnerPhoneNumber.Location = New System.Drawing.Point(144, 165)
        Me.txtOwnerPhoneNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOwnerPhoneNumber.Name = "txtOwnerPhoneNumber"
        Me.HelpProvider1.SetShowHelp(Me.txtOwnerPhoneNumber, True)
        Me.txtOwnerPhoneNumber.Size = New System.Drawing.Size(347, 24)
        Me.txtOwnerPhoneNumber.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(19, 168)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 18)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Phone Number:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, System.Windows.Forms.HelpNavigator.TopicId)
        Me.btnDelete.Location = New System.Drawing.Point(261, 208)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, True)
        Me.btnDelete.Size = New System.Drawing.Size(112, 32)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstOwnerList)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerPhoneNumber)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerUserName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerEmailAddress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerFirstName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerLastName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOwnerID)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddUpdate)
        Me.SplitContainer1.Size = New System.Drawing.Size(632, 273)
        Me.SplitContainer1.SplitterDistance = 123
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 37
        '
        'lstOwnerList
        '
        Me.lstOwnerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOwnerList.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.lstOwnerList, "110")
        Me.HelpProvider1.SetHelpNavigator(Me.lstOwnerList, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstOwnerList.IntegralHeight = False
        Me.lstOwnerList.ItemHeight = 18
        Me.lstOwnerList.Location = New System.Drawing.Point(0, 0)
        Me.lstOwnerList.Margin = New System.Windows.Forms.Padding(4)
        Me.lstOwnerList.Name = "lstOwnerList"
        Me.HelpProvider1.SetShowHelp(Me.lstOwnerList, True)
        Me.lstOwnerList.Size = New System.Drawing.Size(123, 273)
        Me.lstOwnerList.Sorted = True
        Me.lstOwnerList.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 251)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(506, 22)
        Me.StatusStrip1.TabIndex = 37
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'stsLabel
        '
        Me.stsLabel.Name = "stsLabel"
        Me.stsLabel.Size = New System.Drawing.Size(0, 17)
        '
        'frmOwnerAdmin
        '
        Me.AcceptButton = Me.btnAddUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(632, 273)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "110")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(650, 320)
        Me.Name = "frmOwnerAdmin"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Owner Administration"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtOwnerEmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnAddUpdate As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOwnerID As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtOwnerUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOwnerPhoneNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstOwnerList As System.Windows.Forms.ListBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents stsLabel As System.Windows.Forms.ToolStripStatusLabel
End Class
