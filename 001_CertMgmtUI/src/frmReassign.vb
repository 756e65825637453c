''' <summary>
''' Lets the user move scan jobs from the collector named in lblCurrentCollector to another
''' collector of the same type (lblCollectorType). On load, grdScanJobs is filled with that
''' collector's jobs and grdCollectors with the other collectors and their job counts. Each query
''' opens its own ODBC connection through clsCertInfo and closes it in a Finally block. The
''' checkbox, both grid selections and the reloads all end in subEnableDisableReassignButton, which
''' decides whether a reassignment can start. After a confirmed reassignment, both grids and
''' frmAgents are reloaded so the counts and job lists reflect the new owner.
''' </summary>
Public Class frmReassign

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Select-all takes the whole job list, so the grid is disabled to show that row selection no
    ''' longer matters; the button state is then recomputed because the checkbox alone can satisfy
    ''' the job condition.
    ''' </summary>
    Private Sub chkSelectAllScanJobs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllScanJobs.CheckedChanged
        If chkSelectAllScanJobs.Checked = True Then
            grdScanJobs.Enabled = False
        Else
            grdScanJobs.Enabled = True
        End If

        subEnableDisableReassignButton()

    End Sub

    ''' <summary>
    ''' Rebuilds grdScanJobs from scratch each call. If the connection fails or the query throws,
    ''' the error is only logged and the grid stays empty.
    ''' </summary>
    Public Sub subGetScanJobs()
        Dim odbc_conn As Odbc.OdbcConnection = Nothing
        Dim dt As DataTable
        Dim dr As DataRow

        Try
            grdScanJobs.Rows.Clear()

            odbc_conn = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(odbc_conn) AndAlso odbc_conn.State.ToString = "Open" Then
                ' Single quotes in the collector name are doubled so a name such as O'Neil stays
                ' inside the SQL string literal.
                dt = clsCertInfo.fcnPullDataFromDB(odbc_conn, "Select agview_GUID,agview_scanname from agentscanlist_view where agview_agentname ='" & lblCurrentCollector.Text.Replace("'", "''") & "'", logger)

                If Not IsNothing(dt) Then
                    If dt.Rows.Count > 0 Then
                        For Each dr In dt.Rows
                            grdScanJobs.Rows.Add(dr.Item("agview_GUID"), dr.Item("agview_scanname"))
                        Next
                        ' Without this the grid would keep a default selected row, which could
                        ' enable the reassign button before the user picks anything.
                        grdScanJobs.ClearSelection()
                    End If
                    dt.Dispose()
                    dt = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving Scan Jobs.", ex)
        Finally
            If Not IsNothing(odbc_conn) Then
                clsCertInfo.subCloseDBConnection(odbc_conn, logger)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lists every collector of the current type except the current one, each with the number of
    ''' scan jobs assigned to it.
    ''' </summary>
    Public Sub subGetCollectors()
        Dim odbc_conn As Odbc.OdbcConnection = Nothing
        Dim dt_collectors As DataTable
        Dim dt_collectorjobcount As DataTable
        Dim dr_collector As DataRow
        Dim dr_collectorjobcount As DataRow
        Dim collectorscancount As Long

        Try
            grdCollectors.Rows.Clear()

            odbc_conn = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(odbc_conn) AndAlso odbc_conn.State.ToString = "Open" Then
                'Get a list of Collectors of the same type except for the current collector
                dt_collectors = clsCertInfo.fcnPullDataFromDB(odbc_conn, "Select fenteno_agent_GUID,fenteno_agent_Server_Agent from fenteno_agent where (fenteno_agent_Type ='" & lblCollectorType.Text.Replace("'", "''") & "' and fenteno_agent_Server_Agent <> '" & lblCurrentCollector.Text.Replace("'", "''") & "')", logger)
                ' Counts are grouped per agent ID across the whole scan list and matched to
                ' collectors in the loop below, rather than joined in SQL.
                dt_collectorjobcount = clsCertInfo.fcnPullDataFromDB(odbc_conn, "Select smnswr_scan_AgentID, Count(smnswr_scan_AgentID) as collector_count from smnswr_scanlist group by smnswr_scan_AgentID", logger)

                If Not IsNothing(dt_collectors) Then
                    If dt_collectors.Rows.Count > 0 Then
                        For Each dr_collector In dt_collectors.Rows
                            ' Reset per collector so that a collector with no row in the count
                            ' table shows 0 and does not carry over the previous collector's
                            ' count.
                            collectorscancount = 0

                            For Each dr_collectorjobcount In dt_collectorjobcount.Rows
                                ' For example, collector GUID 7 and a count row (7, 3) give a
                                ' count of 3; the loop stops at the first match.
                                If dr_collector.Item("fenteno_agent_GUID") = dr_collectorjobcount.Item("smnswr_scan_AgentID") Then
                                    collectorscancount = dr_collectorjobcount.Item("collector_count")
                                    Exit For
                                End If
                            Next

                            grdCollectors.Rows.Add(dr_collector.Item("fenteno_agent_GUID"), dr_collector.Item("fenteno_agent_Server_Agent"), collectorscancount)
                        Next
                        grdCollectors.ClearSelection()
                    End If
                    dt_collectors.Dispose()
                    dt_collectors = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving Scan Jobs.", ex)
        Finally
            If Not IsNothing(odbc_conn) Then
                clsCertInfo.subCloseDBConnection(odbc_conn, logger)
            End If
        End Try

    End Sub

    Private Sub frmReassign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        ' Scan jobs are loaded first, but the enable check below needs both grids, so it runs only
        ' after both loads.
        subGetScanJobs()
        subGetCollectors()

        ' The grid is disabled when either list is empty, so nothing can be selected; the
        ' placeholder row is added only when no other collector is listed.
        If grdCollectors.Rows.Count > 0 And grdScanJobs.Rows.Count > 0 Then
            grdCollectors.Enabled = True
        Else
            If grdCollectors.Rows.Count = 0 Then grdCollectors.Rows.Add("", "No Collectors available")
            grdCollectors.ClearSelection()
            grdCollectors.Enabled = False
            btnReassignJobs.Enabled = False
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After the update, both grids are reloaded: moved jobs leave the current collector's list and
    ''' the target's count grows. frmAgents is refreshed so its collector data matches.
    ''' </summary>
    Private Sub btnReassignJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReassignJobs.Click
        If MsgBox("Are you sure you want to reassign the selected jobs to the new collector?", MsgBoxStyle.YesNo, "Reassign Scan Jobs") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor

            subReassignScanJobs()

            subGetCollectors()
            subGetScanJobs()

            subEnableDisableReassignButton()

            frmAgents.subGetCollectors()
            frmAgents.subClearFields()

            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Works on the job list through a DataTable. It loads the selected rows, rewrites their agent
    ''' ID, and lets the command builder generate the UPDATE that writes them back.
    ''' </summary>
    Public Sub subReassignScanJobs()
        Dim cmdbuilder As Odbc.OdbcCommandBuilder
        Dim odbc_conn As Odbc.OdbcConnection
        Dim odbc_dataadapter As New Odbc.OdbcDataAdapter
        Dim datatable As New DataTable
        Dim drow As DataRow

        odbc_conn = Nothing
        Dim new_collector_guid As Long
        Dim selectedscanguids As String = ""
        Dim selectedscanguidvalues As New List(Of Object)

        If chkSelectAllScanJobs.Checked = True Then
            For Each row As DataGridViewRow In grdScanJobs.Rows
                ' One ODBC positional marker is added per job. With three jobs the text becomes
                ' "?,?,?," and the trailing comma is cut off below.
                selectedscanguids += "?,"
                selectedscanguidvalues.Add(row.Cells("colScanGUID").Value)
            Next
            selectedscanguids = selectedscanguids.Substring(0, selectedscanguids.Length - 1)
        Else
            For Each row As DataGridViewRow In grdScanJobs.SelectedRows
                selectedscanguids += "?,"
                selectedscanguidvalues.Add(row.Cells("colScanGUID").Value)
            Next
            selectedscanguids = selectedscanguids.Substring(0, selectedscanguids.Length - 1)
        End If


        ' The first selected collector row is taken as the target; its GUID cell is converted to
        ' Long.
        new_collector_guid = grdCollectors.SelectedRows(0).Cells("colCollectorGUID").Value

        Try
            odbc_conn = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(odbc_conn) AndAlso odbc_conn.State.ToString = "Open" Then
                odbc_dataadapter = New Odbc.OdbcDataAdapter("Select smnswr_scan_GUID,smnswr_scan_Name,smnswr_scan_AgentID from smnswr_scanlist where smnswr_scan_GUID in (" & selectedscanguids & ")", odbc_conn)
                For Each scanguid As Object In selectedscanguidvalues
                    ' ODBC binds markers by position, not by name, so the values must be added in
                    ' the same order the markers were built.
                    odbc_dataadapter.SelectCommand.Parameters.AddWithValue("?", scanguid)
                Next
                ' The builder derives the UPDATE from the SELECT, so the table's key column must
                ' stay in the SELECT list.
                cmdbuilder = New Odbc.OdbcCommandBuilder(odbc_dataadapter)

                odbc_dataadapter.Fill(datatable)
                For Each drow In datatable.Rows
                    ' Only the agent ID changes; Update then sends one UPDATE for each modified
                    ' row.
                    drow.Item("smnswr_scan_AgentID") = new_collector_guid
                Next
                odbc_dataadapter.Update(datatable)

                datatable.Dispose()
                datatable = Nothing

                odbc_dataadapter.Dispose()
                odbc_dataadapter = Nothing

                cmdbuilder.Dispose()
                cmdbuilder = Nothing

                ' The success message is reached only when the connection opened. If it did not,
                ' nothing is reported to the user.
                MsgBox("Selected Scan Jobs have been reassigned.", MsgBoxStyle.Information, "Reassign Scan Jobs")
            End If
        Catch ex As Exception
            logger.Error("Error retrieving Scan Jobs.", ex)
            MsgBox("Scan Jobs were not reassigned: " & ex.Message, MsgBoxStyle.Exclamation, "Reassign Scan Jobs")
        Finally
            If Not IsNothing(odbc_conn) Then
                clsCertInfo.subCloseDBConnection(odbc_conn, logger)
            End If
        End Try
    End Sub

    Public Sub subEnableDisableReassignButton()

        ' All four conditions must hold: both grids have rows, a target collector is selected, and
        ' at least one job is selected or select-all is checked.
        If grdCollectors.Rows.Count > 0 And grdScanJobs.Rows.Count > 0 And grdCollectors.SelectedRows.Count > 0 And (grdScanJobs.SelectedRows.Count > 0 Or chkSelectAllScanJobs.Checked = True) Then
            btnReassignJobs.Enabled = True
        Else
            btnReassignJobs.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each selection change in either grid re-runs the same check, so the button follows what the
    ''' user currently has selected.
    ''' </summary>
    Private Sub grdCollectors_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCollectors.SelectionChanged
        subEnableDisableReassignButton()
    End Sub

    Private Sub grdScanJobs_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdScanJobs.SelectionChanged
        subEnableDisableReassignButton()
    End Sub
End Class
