' Lists the scan collectors (agents) stored in the database in a grid, together with how many scan
' jobs point at each one, and lets the user inspect, delete or reassign a collector. Loading the
' form restores its saved layout and fills the grid through subGetCollectors. Grid cell events
' feed subGetCollectorInformation, which copies the current row into the detail labels and
' switches the delete and reassign buttons. The bLoading flag is shared between the grid refill
' and those cell events, and a delete refreshes the grid and clears the labels.
Imports System.Data.Odbc

Public Class frmAgents

#Region "Variables"
    ''' <summary>
    ''' True only while subGetCollectors clears and refills the grid, so cell events raised during
    ''' that refill return early instead of reading half-built rows.
    ''' </summary>
    Private bLoading As Boolean = False
    Private connDB As Odbc.OdbcConnection = Nothing
#End Region
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the window placement and the splitter position so the next load can restore them.
    ''' </summary>
    Private Sub frmAgents_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSaveFormInfo(Me)
        subSaveFormSplitter(Me, Me.SplitContainer1)
    End Sub

    Private Sub frmAgents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Copies colours, icon and help file from frmManageCertificates so this window matches it.
        Me.BackColor = frmManageCertificates.BackColor
        Me.grdCollectors.BackgroundColor = frmManageCertificates.lstCertView.BackColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        Me.Icon = frmManageCertificates.Icon
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        ' Restores the layout saved on closing, then fills the grid before focus is set.
        subLoadFormInfo(Me)
        subLoadFormSplitter(Me, Me.SplitContainer1)
        subGetCollectors()
        Me.SplitContainer1.Panel2.Focus()
        Me.lblCollectorServer.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from two queries: per-agent job counts from the scan list, then every
    ''' agent row. Database errors are logged rather than raised, and the connection is closed in
    ''' Finally either way.
    ''' </summary>
    Public Sub subGetCollectors()

        bLoading = True

        Me.grdCollectors.Rows.Clear()
        Dim lCount As Long
        ' This local variable hides the form-level connDB, so opening and closing here never
        ' touches the field.
        Dim connDB As Odbc.OdbcConnection = Nothing
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then
                    ' One row per distinct agent ID with the number of scan-list rows that
                    ' reference it.
                    Dim dtCollectors As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select smnswr_scan_AgentID, Count(smnswr_scan_AgentID) as collector_count from smnswr_scanlist group by smnswr_scan_AgentID", logger)

                    Dim dtAgents As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_agent_GUID,fenteno_agent_Name,fenteno_agent_Server,fenteno_agent_Server_Agent,fenteno_agent_Type from fenteno_agent", logger)
                    If dtAgents.Rows.Count > 0 Then
                        For Each row As DataRow In dtAgents.Rows
                            ' An agent with no matching scan-list row keeps a job count of 0.
                            lCount = 0
                            ' Linear search of the count table for this agent's GUID; for example,
                            ' an agent referenced by three scan-list rows gets collector_count 3
                            ' and the grid shows 3.
                            For Each rowScan As DataRow In dtCollectors.Rows
                                If row.Item("fenteno_agent_GUID") = rowScan.Item("smnswr_scan_AgentID") Then
                                    lCount = rowScan.Item("collector_count")
                                    Exit For
                                End If
                            Next
                            ' Argument order must match the grid's column order, since Rows.Add
                            ' fills cells by position.
                            grdCollectors.Rows.Add(row.Item("fenteno_agent_GUID"), _
                                                   row.Item("fenteno_agent_Server_Agent"), _
                                                   lCount, _
                                                   row.Item("fenteno_agent_Server"), _
                                                   row.Item("fenteno_agent_Name"), _
                                                   row.Item("fenteno_agent_Type"))
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            logger.Error("Error getting agent list.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
        bLoading = False
    End Sub

    ''' <summary>
    ''' Empties the detail labels and sets the job count shown to 0.
    ''' </summary>
    Public Sub subClearFields()
        Me.lblCollectorID.ResetText()
        Me.lblCollectorName.ResetText()
        Me.lblCollectorServer.ResetText()
        Me.lblServerCollector.ResetText()
        Me.lblCollectorType.ResetText()
        Me.lblScanJobs.Text = "0"
    End Sub

    ''' <summary>
    ''' Passes the selected collector's name and type to the reassign dialog's labels before showing
    ''' it modally.
    ''' </summary>
    Private Sub btnReassign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReassign.Click
        frmReassign.lblCurrentCollector.Text = Me.lblServerCollector.Text
        frmReassign.lblCollectorType.Text = Me.lblCollectorType.Text

        frmReassign.ShowDialog()
    End Sub

    Private Sub txtAgentName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.stsLabel.Text = "Name of the collector on the server"
    End Sub

    Private Sub txtAgentServer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.stsLabel.Text = "Name of the server the collector will run on"
    End Sub

    ''' <summary>
    ''' Deletes the selected collector only when no scan jobs reference it and the user confirms; an
    ''' empty ID label cancels at once.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim blnResult As Boolean = False

        If lblCollectorID.Text.Length > 0 Then
            ' Doubles any single quote so the ID can sit inside the quoted SQL literal.
            Dim strCollectorID As String = Replace(lblCollectorID.Text, "'", "''")
            Dim dtNumJobs As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select count(*) as jobsCount from SMNSWR_SCANLIST Where SMNSWR_SCAN_AGENTID = '" & strCollectorID & "'", logger)

            ' An empty result means the job count is unknown, so the delete is refused with a
            ' message.
            If dtNumJobs.Rows.Count > 0 Then
                If dtNumJobs.Rows(0).Item("jobsCount") > 0 Then
                    MsgBox("You cannot delete a collector with scan jobs assigned.  Scan jobs assigned to collector= " & dtNumJobs.Rows(0).Item("jobsCount"), MsgBoxStyle.Exclamation, "Delete Collector")
                Else
                    If MsgBox("Are you sure you want to delete the selected Collector?", MsgBoxStyle.YesNo, "Delete selected Collector") = MsgBoxResult.Yes Then
                        Try
                            connDB = clsCertInfo.fcnOpenDBConnection(logger)
                            If Not IsNothing(connDB) Then
                                If connDB.State.ToString = "Open" Then
                                    ' Removes the agent row by GUID; the result reports whether
                                    ' the delete succeeded.
                                    blnResult = clsCertInfo.fcnDeleteFromDB(connDB, "Delete from fenteno_agent where fenteno_agent_GUID='" & strCollectorID & "'", logger)
                                    If blnResult Then
                                        Me.stsLabel.Text = "Deleted"
                                        ' The grid is reloaded first, then the labels are cleared,
                                        ' so the deleted collector no longer appears in either.
                                        subGetCollectors()
                                        subClearFields()
                                    Else
                                        Me.stsLabel.Text = "Delete failed"
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            logger.Error("Error deleting collector.", ex)
                        Finally
                            If Not IsNothing(connDB) Then
                                clsCertInfo.subCloseDBConnection(connDB, logger)
                            End If
                        End Try
                    Else
                        Me.stsLabel.Text = "Delete cancelled"
                    End If
                End If
            Else
                MsgBox("Unable to determine if Scan Jobs are assigned to selected Collector", MsgBoxStyle.Exclamation, "Unable to determine assigned jobs")
            End If
            dtNumJobs.Dispose()
        Else
            Me.stsLabel.Text = "Delete cancelled"
        End If
    End Sub

    Private Sub grdCollectors_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCollectors.CellContentClick
        subGetCollectorInformation(e)
    End Sub

    ''' <summary>
    ''' Fills the detail labels from the grid's current row; the event argument is used only to skip
    ''' header cells, whose RowIndex is -1.
    ''' </summary>
    Public Sub subGetCollectorInformation(ByRef grdRow As DataGridViewCellEventArgs)

        ' Ignores cell events fired while subGetCollectors is rebuilding the grid.
        If bLoading Then Exit Sub

        subClearFields()
        If grdRow.RowIndex > -1 Then
            lblCollectorID.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorGUID").Value)
            lblCollectorName.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorName").Value)
            lblCollectorServer.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorServer").Value)
            lblServerCollector.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorFullName").Value)
            lblCollectorType.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorType").Value)
            lblScanJobs.Text = CStr(grdCollectors.CurrentRow.Cells("colCollectorJobs").Value)
            ' A collector with jobs can only be reassigned, and one with none can only be deleted;
            ' for example, 2 jobs disables Delete and enables Reassign.
            If grdCollectors.CurrentRow.Cells("colCollectorJobs").Value > 0 Then
                btnDelete.Enabled = False
                btnReassign.Enabled = True
            Else
                btnDelete.Enabled = True
                btnReassign.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering a cell, by mouse or keyboard, refreshes the details the same way a content click
    ''' does.
    ''' </summary>
    Private Sub grdCollectors_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCollectors.CellEnter
        subGetCollectorInformation(e)
    End Sub

    Private Sub grdCollectors_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCollectors.CellMouseEnter
        stsLabel.Text = "Select a Collector"
    End Sub

End Class
