' Maintains the scheduled certificate scan jobs stored in the smnswr_scanlist table. On load the
' form copies the main form's look, fills the grid from agentscanlist_view, and fills the owner,
' agent and type pickers. Clicking a grid row reads that whole job back into the input fields, and
' Add/Update writes those fields into a single row through an ODBC data adapter and command
' builder. During the grid reloads in Load, save and Refresh the bLoading flag is raised, so the
' row-click and type-change handlers ignore the events those reloads fire. Most input changes call
' subEnableDisableButtons, which decides whether the current job may be saved, while a click in
' the grid's Enabled column flips that flag straight in the database.
Imports CertMgmtUI.modCertMgmt
Imports CertMgmtUI.modRegistry
Imports System.Data.Odbc
Imports System.Net
Public Class frmHostScanList
	''' <summary>
	''' Shared by the delete, toggle and edit handlers. Each one opens its own connection here and
	''' closes it in its Finally block. The save and the list reload keep theirs in a local, so a
	''' handler run meanwhile cannot replace it.
	''' </summary>
	Dim connDB As OdbcConnection = Nothing
	''' <summary>
	''' Saves the window placement and the grid column layout through modRegistry, so that the next
	''' Load can restore them.
	''' </summary>
	Private Sub frmHostScanList_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Call modRegistry.subSaveFormInfo(Me)
		Call modRegistry.subSaveGridInfo(Me, grdScanList)
	End Sub
	Private Sub frmHostScanList_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
		'Change theme to match parent
		Me.Icon = frmManageCertificates.Icon
		Me.BackColor = frmManageCertificates.BackColor
		Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
		Me.grdScanList.BackgroundColor = frmManageCertificates.grdAllCertificates.BackgroundColor
		Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
		Me.datetimeNextRun.CustomFormat = strDateTimePattern
		' The saved layout is restored before any rows are added, so the grid fills into the
		' columns the user arranged.
		Call modRegistry.subLoadFormInfo(Me)
		Call modRegistry.subLoadGridInfo(Me, grdScanList)
		' bLoading stays raised while the grid and combos fill. Binding the type list and
		' resetting its index fire SelectedIndexChanged, and with the flag up that handler exits
		' instead of resetting the fields.
		bLoading = True
		Call Me.subGetScanListHosts(Me.grdScanList)
		Call modCertMgmt.subGetAllOwners(Me.cmbOwners, True)
		Call modCertMgmt.subGetAllAgents(Me.cmbAgents, "All")
		' Binding a data source selects the first host type; the next line sets the index to -1 so
		' the form opens with no type chosen.
		Me.cmbHostType.DataSource = strHostTypes
		Me.cmbHostType.SelectedIndex = -1
		' The next-run picker starts at the current date and time, built from the short formats,
		' so for example 14:37:52 becomes 14:37.
		Me.datetimeNextRun.Value = Now.ToShortDateString & " " & Now.ToShortTimeString
		' Lets queued control events run while bLoading is still True, so they are ignored rather
		' than handled after the flag drops.
		Application.DoEvents()
		bLoading = False
	End Sub
	Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub
	Private Sub btnAddUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnAddUpdate.Click
		'Add/Update Host in smnswr_scanlist table; a failed save keeps the fields as entered
		If Not fcnAddUpdateHost() Then Exit Sub
		' Fields are cleared only after a successful save. The reload then runs with bLoading
		' raised, so row events raised by refilling the grid do not load a job.
		Call subClearFields()
		'Refresh all hosts
		bLoading = True
		Call subGetScanListHosts(Me.grdScanList)
		bLoading = False
	End Sub
	''' <summary>
	''' Resets every input to the empty, new-job state. Clearing txtHostID fires its TextChanged,
	''' and subEnableDisableButtons then turns the save button back to "Add" and disables Delete and
	''' Copy.
	''' </summary>
	Sub subClearFields()
		Me.chkScanYN.Checked = False
		Me.txtHostID.Clear()
		Me.txtHostName.Clear()
		Me.txtHostIPAddress.Clear()
		Me.cmbOwners.SelectedIndex = -1
		Me.txtHostPort.Clear()
		Me.cmbHostType.SelectedIndex = -1
		Me.cmbAgents.SelectedIndex = -1
		Me.chkIntermediateCAs.Checked = False
		Me.chkThirdPartyCAs.Checked = False
		Me.chkTrustedPublishers.Checked = False
		Me.chkTrustedRootCAs.Checked = False
		Me.chkPersonalCerts.Checked = False
		Me.chkRunNow.Checked = False
		Me.updownScanFrequency.Value = 1
		Me.lstIndividualCerts.Items.Clear()
		Me.datetimeNextRun.Value = Now.ToShortDateString & " " & Now.ToShortTimeString
		Me.txtHostName.Focus()
	End Sub
	''' <summary>
	''' Returns True only when the adapter's Update succeeds. It returns the default False when the
	''' connection does not open, when any step throws, or when Update fails. It uses its own local
	''' connection, which the Finally block closes.
	''' </summary>
	Function fcnAddUpdateHost() As Boolean
		Dim connDB As OdbcConnection = Nothing
		Dim dbCmd As OdbcCommandBuilder
		Dim dbAdapter As OdbcDataAdapter
		Dim drNewRow As DataRow
		Dim intIndex As Integer
		Dim dtHosts As New DataTable
		Dim dtAgent As New DataTable
		Dim strIndividualCerts As String = Nothing
		Dim lgOwnerID As Long
		dbAdapter = New OdbcDataAdapter
		Cursor.Current = Cursors.WaitCursor
		Try
			connDB = clsCertInfo.fcnOpenDBConnection(logger)
			If Not IsNothing(connDB) Then
				If connDB.State.ToString = "Open" Then
					Application.DoEvents()
					' A non-empty ID means update. Only that GUID's row is fetched, so the command
					' builder generates an UPDATE for it. If the job no longer exists, Rows(0)
					' throws, the outer Catch logs and shows it and nothing is saved.
					If txtHostID.Text.Length > 0 Then
						dbAdapter = New OdbcDataAdapter("Select smnswr_scan_GUID,smnswr_scan_Name,smnswr_scan_IPAddress,smnswr_scan_Path,smnswr_scan_Port,smnswr_scan_Type,smnswr_scan_Enabled,smnswr_scan_TrustedRootCA_JKS,smnswr_scan_TrustedPubs_P12,smnswr_scan_IntermediateCA_KDB,smnswr_scan_ThirdPartyCA_Cert,smnswr_scan_SingleCerts,smnswr_scan_PersonalCerts,smnswr_scan_NextRun,smnswr_scan_RunNow,smnswr_scan_Frequency,smnswr_scan_OwnerID,smnswr_scan_AgentID from smnswr_scanlist " + "where smnswr_scan_GUID=?", connDB)
						dbAdapter.SelectCommand.Parameters.AddWithValue("@GUID", txtHostID.Text)
						dbCmd = New OdbcCommandBuilder(dbAdapter)
						Call dbAdapter.Fill(dtHosts)
						drNewRow = dtHosts.Rows(0)
					Else
						' For a new job the whole table is fetched only to give the adapter a
						' schema. The command builder then produces the INSERT, and NewRow creates
						' an empty row shaped like that result.
						dbAdapter = New OdbcDataAdapter("Select smnswr_scan_GUID,smnswr_scan_Name,smnswr_scan_IPAddress,smnswr_scan_Path,smnswr_scan_Port,smnswr_scan_Type,smnswr_scan_Enabled,smnswr_scan_TrustedRootCA_JKS,smnswr_scan_TrustedPubs_P12,smnswr_scan_IntermediateCA_KDB,smnswr_scan_ThirdPartyCA_Cert,smnswr_scan_SingleCerts,smnswr_scan_PersonalCerts,smnswr_scan_NextRun,smnswr_scan_RunNow,smnswr_scan_Frequency,smnswr_scan_OwnerID,smnswr_scan_AgentID from smnswr_scanlist", connDB)
						dbCmd = New OdbcCommandBuilder(dbAdapter)
						Call dbAdapter.Fill(dtHosts)
						drNewRow = dtHosts.NewRow
					End If
					drNewRow("smnswr_scan_Name") = txtHostName.Text
					drNewRow("smnswr_scan_IPAddress") = txtHostIPAddress.Text
					' The port/path box holds Java paths or URL ports depending on the type. A
					' Windows Certificate Store job writes neither column, so an update leaves
					' whatever values were already stored.
					Select Case cmbHostType.Text
						Case "Java Keystore"
							drNewRow("smnswr_scan_Path") = txtHostPort.Text
						Case "URL"
							drNewRow("smnswr_scan_Port") = txtHostPort.Text
					End Select
					drNewRow("smnswr_scan_Type") = cmbHostType.Text
					drNewRow("smnswr_scan_Enabled") = chkScanYN.Checked
					drNewRow("smnswr_scan_TrustedRootCA_JKS") = chkTrustedRootCAs.Checked
					drNewRow("smnswr_scan_TrustedPubs_P12") = chkTrustedPublishers.Checked
					drNewRow("smnswr_scan_IntermediateCA_KDB") = chkIntermediateCAs.Checked
					drNewRow("smnswr_scan_ThirdPartyCA_Cert") = chkThirdPartyCAs.Checked
					drNewRow("smnswr_scan_PersonalCerts") = chkPersonalCerts.Checked
					drNewRow("smnswr_scan_RunNow") = chkRunNow.Checked

					'Individual certificates
					strIndividualCerts = Nothing
					If chkThirdPartyCAs.Checked = True AndAlso lstIndividualCerts.Items.Count > 0 Then
						For intIndex = 0 To lstIndividualCerts.Items.Count - 1
							strIndividualCerts = strIndividualCerts & Me.lstIndividualCerts.Items.Item(intIndex).ToString & ";"
						Next
						If strIndividualCerts.Length > 0 Then
							strIndividualCerts = strIndividualCerts.Substring(0, strIndividualCerts.Length - 1)
						End If
					End If
					drNewRow("smnswr_scan_SingleCerts") = strIndividualCerts
					drNewRow("smnswr_scan_NextRun") = Me.datetimeNextRun.Value

					drNewRow("smnswr_scan_Frequency") = Me.updownScanFrequency.Value

					' Owner and agent are written only when a combo entry is selected. On an
					' update with nothing selected, the stored ID is left as it was.
					If cmbOwners.SelectedIndex <> -1 Then
						lgOwnerID = fcnGetOwnerID(cmbOwners.Text)
						drNewRow("smnswr_scan_OwnerID") = lgOwnerID
					End If

					If cmbAgents.SelectedIndex <> -1 Then
						' The agent GUID is looked up by the agent's display name, with single
						' quotes doubled for the SQL literal. If no agent matches, AgentID is not
						' set.
						dtAgent = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_agent_GUID from fenteno_agent where fenteno_agent_Server_Agent='" & cmbAgents.Text.Replace("'", "''") & "'", logger)
						If Not IsNothing(dtAgent) Then
							If dtAgent.Rows.Count > 0 Then
								drNewRow("smnswr_scan_AgentID") = dtAgent.Rows(0)("fenteno_agent_GUID")
							End If
						Else
							'didn't run?
							MsgBox("There was a problem connecting to the database", MsgBoxStyle.OkOnly, "Database connection failed")
						End If
					End If

					' Only a new row is added to the table. An existing row was edited in place,
					' so Update issues an INSERT or an UPDATE to match.
					If txtHostID.Text.Length = 0 Then
						dtHosts.Rows.Add(drNewRow)
					End If

					' A failure here only shows the message and leaves the result False. The
					' clean-up after this block still runs, and the caller keeps the fields as
					' entered.
					Try
						dbAdapter.Update(dtHosts)
						' The button caption set by subEnableDisableButtons decides the status
						' wording, because it follows whether txtHostID holds an ID.
						If Me.btnAddUpdate.Text = "Update" Then
							Me.stsLabel.Text = "Update complete"
						Else
							Me.stsLabel.Text = "Add complete"
						End If
						fcnAddUpdateHost = True
					Catch ex As Exception
						MsgBox(ex.Message)
					End Try

					dtHosts.Dispose()
					dtHosts = Nothing
					drNewRow = Nothing
					dbAdapter.Dispose()
					dbAdapter = Nothing
					dbCmd.Dispose()
					dbCmd = Nothing
				End If
			End If
		Catch ex As Exception
			logger.Error("Error setting host information.", ex)
			MsgBox("The scan job was not saved: " & ex.Message, MsgBoxStyle.Exclamation, "Save failed")
		Finally
			' Runs on every path, including exceptions from Rows(0) or Fill, so the connection
			' opened above is always handed back to clsCertInfo.
			If Not IsNothing(connDB) Then
				Call clsCertInfo.subCloseDBConnection(connDB, logger)
			End If
		End Try
		Cursor.Current = Cursors.Default
	End Function
	''' <summary>
	''' Also clears the grid selection, so no row stays highlighted while a new job is entered.
	''' </summary>
	Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
		Call subClearFields()
		Me.grdScanList.ClearSelection()
	End Sub
	Private Sub cmbHostType_MouseHover(sender As Object, e As System.EventArgs) Handles cmbHostType.MouseHover
		Me.stsLabel.Text = "Select the type of scan(URL, Java Keystore, Windows Certificate store)"
	End Sub
	''' <summary>
	''' Reconfigures the store check boxes for the chosen type. Java Keystore relabels four of them
	''' as keystore file kinds, Windows Certificate Store restores the store labels and blanks the
	''' port, and URL disables them all and defaults the port to "443". In each case the agent list
	''' is reloaded, filtered by agent kind.
	''' </summary>
	Private Sub cmbHostType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbHostType.SelectedIndexChanged
		' Skipped during reloads so that binding the type list on Load does not overwrite the
		' fields.
		If bLoading Then Exit Sub
		'Enable/Disable depending on scan type
		Select Case cmbHostType.Text
			Case "Windows Certificate Store"
				Me.chkIntermediateCAs.Enabled = True
				Me.chkThirdPartyCAs.Enabled = True
				Me.chkTrustedPublishers.Enabled = True
				Me.chkTrustedRootCAs.Enabled = True
				Me.chkPersonalCerts.Enabled = True
				Me.chkIntermediateCAs.Text = "Intermediate CAs"
				Me.chkThirdPartyCAs.Text = "Third Party CAs"
				Me.chkTrustedPublishers.Text = "Trusted Publishers"
				Me.chkTrustedRootCAs.Text = "Trusted Root CAs"
				Me.txtHostPort.Text = ""
				Me.txtHostPort.Enabled = False
				subGetAllAgents(cmbAgents, "Windows Service")
			Case "URL"
				Me.chkIntermediateCAs.Enabled = False
				Me.chkThirdPartyCAs.Enabled = False
				Me.chkTrustedPublishers.Enabled = False
				Me.chkTrustedRootCAs.Enabled = False
				Me.chkPersonalCerts.Enabled = False
				Me.txtHostPort.Text = "443"
				Me.txtHostPort.Enabled = True
				Me.lblPortPath.Text = "Port(s):"
				subGetAllAgents(cmbAgents, "Windows Service")
			Case "Java Keystore"
				Me.chkIntermediateCAs.Enabled = True
				Me.chkTrustedPublishers.Enabled = True
				Me.chkTrustedRootCAs.Enabled = True
				Me.chkThirdPartyCAs.Enabled = True
				Me.chkPersonalCerts.Enabled = False
				Me.chkTrustedRootCAs.Text = "JKS"
				Me.chkTrustedPublishers.Text = "P12/PFX"
				Me.chkIntermediateCAs.Text = "KDB"
				Me.chkThirdPartyCAs.Text = "Single Certificate files"
				Me.txtHostPort.Text = ""
				Me.txtHostPort.Enabled = True
				Me.lblPortPath.Text = "Path(s):"
				subGetAllAgents(cmbAgents, "Java")
		End Select
		' Enablement and the port text have just changed, so the save and single-certificate
		' controls are re-evaluated.
		Call subEnableDisableButtons()
	End Sub
	Private Sub datetimeNextRun_MouseHover(sender As Object, e As System.EventArgs) Handles datetimeNextRun.MouseHover
		Me.stsLabel.Text = "Select the next time and date for this job to run"
	End Sub
	''' <summary>
	''' Clearing the ID makes the next save an INSERT; through txtHostID_TextChanged the button also
	''' reads "Add". All other fields are kept, and the name is prefixed, so "Web" becomes "Copy of
	''' Web".
	''' </summary>
	Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click
		Me.txtHostID.Text = ""
		Me.txtHostName.Text = "Copy of " & Me.txtHostName.Text
		Me.txtHostName.Focus()
		Me.grdScanList.ClearSelection()
	End Sub
	''' <summary>
	''' Needs a loaded job ID and a Yes answer. It uses the shared connDB field and closes it in
	''' Finally. Exceptions are only logged, so the user sees no message.
	''' </summary>
	Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
		Dim strSQLStatement As String
		If txtHostID.Text.Length > 0 Then
			If MsgBox("Are you sure you want to delete the selected Scan Host?", MsgBoxStyle.YesNo, "Delete selected Scan Host") = MsgBoxResult.Yes Then
				Try
					'delete the job
					connDB = clsCertInfo.fcnOpenDBConnection(logger)
					If Not IsNothing(connDB) Then
						If connDB.State.ToString = "Open" Then
							' Single quotes in the GUID are doubled so the value stays inside the
							' SQL string literal.
							strSQLStatement = "Delete from smnswr_scanlist where smnswr_scan_GUID='" & Me.txtHostID.Text.Replace("'", "''") & "'"
							Call clsCertInfo.fcnDeleteFromDB(connDB, strSQLStatement, logger)
							Me.stsLabel.Text = "Deleted"
							' The grid is reloaded before the fields are cleared, so the deleted
							' job disappears from the list at once.
							Call subGetScanListHosts(grdScanList)

							'clear the form
							Call subClearFields()
						End If
					End If
				Catch ex As Exception
					logger.Error("Error deleting Scan Host.", ex)
				Finally
					If Not IsNothing(connDB) Then
						Call clsCertInfo.subCloseDBConnection(connDB, logger)
					End If
				End Try
			Else
				Me.stsLabel.Text = "Delete cancelled"
			End If
		Else
			'no job selected
			Me.stsLabel.Text = "Delete cancelled"
		End If
	End Sub
	''' <summary>
	''' Header clicks (RowIndex -1) and clicks during a reload are ignored. A click in the column
	''' headed "Enabled" flips that job's flag in the database and the grid without loading the job,
	''' and any other cell loads the job into the fields.
	''' </summary>
	Private Sub grdScanList_CellMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdScanList.CellMouseClick
		If e.RowIndex = -1 Or bLoading Then Exit Sub
		Dim strColumnName As String = grdScanList.Columns(e.ColumnIndex).HeaderText
		If strColumnName = "Enabled" Then
			Try
				'update database table
				connDB = clsCertInfo.fcnOpenDBConnection(logger)
				If Not IsNothing(connDB) Then
					If connDB.State.ToString = "Open" Then
						Dim dtCerts As DataTable
						Dim dbTrustedAdapter As OdbcDataAdapter
						Dim dbTrustedCmd As OdbcCommandBuilder

						' Re-reads only the GUID and Enabled columns of the clicked job, so the
						' generated UPDATE touches just that flag. Appending "" turns a null GUID
						' cell into an empty string before the quotes are doubled.
						dbTrustedAdapter = New OdbcDataAdapter("Select smnswr_scan_GUID,smnswr_scan_Enabled from smnswr_scanlist where smnswr_scan_GUID='" & Replace(grdScanList.Rows(e.RowIndex).Cells("colGUID").Value & "", "'", "''") & "'", connDB)
						dbTrustedCmd = New OdbcCommandBuilder(dbTrustedAdapter)

						dtCerts = New DataTable
						Call dbTrustedAdapter.Fill(dtCerts)
						' If the job no longer exists no row comes back, and the grid cell is left
						' unchanged.
						If dtCerts.Rows.Count > 0 Then
							'edit grid
							If grdScanList.Rows(e.RowIndex).Cells("colEnabled").Value = CheckState.Checked Then
								grdScanList.Rows(e.RowIndex).Cells("colEnabled").Value = CheckState.Unchecked
							Else
								grdScanList.Rows(e.RowIndex).Cells("colEnabled").Value = CheckState.Checked
							End If
							grdScanList.Rows(e.RowIndex).SetValues()

							'edit recordset
							dtCerts.Rows(0)("smnswr_scan_Enabled") = grdScanList.Rows(e.RowIndex).Cells("colEnabled").Value
							' An update failure is only logged, and the grid keeps the flipped
							' value until the next reload.
							Try
								dbTrustedAdapter.Update(dtCerts)
							Catch ex As Exception
								logger.Error("Data update failed", ex)
							End Try
						End If
						dbTrustedAdapter.Dispose()
						dbTrustedAdapter = Nothing
						dbTrustedCmd.Dispose()
						dbTrustedCmd = Nothing
					End If
				End If
			Catch ex As Exception
				logger.Error("Error updating Scan Job.", ex)
			Finally
				If Not IsNothing(connDB) Then
					Call clsCertInfo.subCloseDBConnection(connDB, logger)
				End If
			End Try
			' Leaves here so the toggle click does not also load the job into the fields.
			Exit Sub
		End If
		Call subEditScanInformation(e)
	End Sub
	''' <summary>
	''' Clears the form, then reads the clicked job by its GUID and fills every field from it.
	''' Column index 3 is skipped; it is the fourth value added per row in subGetScanListHosts, the
	''' enabled flag.
	''' </summary>
	Sub subEditScanInformation(e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
		If bLoading Then Exit Sub
		'Populate fields for this scan job
		Call subClearFields()
		If e.RowIndex > -1 And e.ColumnIndex <> 3 Then
			Try
				connDB = clsCertInfo.fcnOpenDBConnection(logger)
				If Not IsNothing(connDB) Then
					If connDB.State.ToString = "Open" Then
						Dim dtCertificateInfo As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select smnswr_scan_GUID,smnswr_scan_Name,smnswr_scan_IPAddress,smnswr_scan_Port,smnswr_scan_Type,smnswr_scan_Path,smnswr_scan_IntermediateCA_KDB,smnswr_scan_ThirdPartyCA_Cert,smnswr_scan_TrustedPubs_P12,smnswr_scan_TrustedRootCA_JKS,smnswr_scan_SingleCerts,smnswr_scan_PersonalCerts,smnswr_scan_Enabled,smnswr_scan_NextRun,smnswr_scan_Frequency,smnswr_scan_RunNow,smnswr_scan_OwnerID,smnswr_scan_AgentID from smnswr_scanlist " + _
													   "Where smnswr_scan_GUID='" & Me.grdScanList.Rows(e.RowIndex).Cells("colGUID").Value.ToString.Replace("'", "''") & "'", logger)
						If Not IsNothing(dtCertificateInfo) Then
							If dtCertificateInfo.Rows.Count > 0 Then
								Me.txtHostID.Text = dtCertificateInfo.Rows(0)("smnswr_scan_GUID").ToString
								Me.txtHostName.Text = dtCertificateInfo.Rows(0)("smnswr_scan_Name").ToString
								Me.txtHostIPAddress.Text = dtCertificateInfo.Rows(0)("smnswr_scan_IPAddress").ToString
								Me.txtHostPort.Text = dtCertificateInfo.Rows(0)("smnswr_scan_Port").ToString
								' Setting the type text fires cmbHostType_SelectedIndexChanged,
								' which relabels the check boxes, resets the port text and reloads
								' the agent list. That is why each Case below writes the port or
								' path again, and why the agent is selected only after this line.
								Me.cmbHostType.Text = dtCertificateInfo.Rows(0)("smnswr_scan_Type").ToString
								Select Case dtCertificateInfo.Rows(0)("smnswr_scan_Type").ToString
									Case "Java Keystore"
										Me.txtHostPort.Text = dtCertificateInfo.Rows(0)("smnswr_scan_Path").ToString
										' These Boolean columns are assigned directly to Checked.
										' A DBNull value throws, the exception is logged by the
										' outer Catch, and the fields set so far stay on the form.
										Me.chkIntermediateCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_IntermediateCA_KDB")
										Me.chkThirdPartyCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_ThirdPartyCA_Cert")
										Me.chkTrustedPublishers.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_TrustedPubs_P12")
										Me.chkTrustedRootCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_TrustedRootCA_JKS")
										Me.chkPersonalCerts.Checked = False
										'individual Certs
										If Not IsDBNull(dtCertificateInfo.Rows(0)("smnswr_scan_SingleCerts")) Then
											Me.lstIndividualCerts.Items.Clear()
											' Splitting on ";" reverses the join done in
											' fcnAddUpdateHost, so "a.cer;.pem" becomes two list
											' items.
											Me.lstIndividualCerts.Items.AddRange(dtCertificateInfo.Rows(0)("smnswr_scan_SingleCerts").ToString.Split(";"))
										End If
									Case "Windows Certificate Store"
										Me.chkIntermediateCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_IntermediateCA_KDB")
										Me.chkThirdPartyCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_ThirdPartyCA_Cert")
										Me.chkTrustedPublishers.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_TrustedPubs_P12")
										Me.chkTrustedRootCAs.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_TrustedRootCA_JKS")
										Me.chkPersonalCerts.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_PersonalCerts")
									Case "URL"
										Me.txtHostPort.Text = dtCertificateInfo.Rows(0)("smnswr_scan_Port").ToString
										Me.chkIntermediateCAs.Checked = False
										Me.chkThirdPartyCAs.Checked = False
										Me.chkTrustedPublishers.Checked = False
										Me.chkTrustedRootCAs.Checked = False
										Me.chkPersonalCerts.Checked = False
								End Select
								If Not IsDBNull(dtCertificateInfo.Rows(0)("smnswr_scan_RunNow")) Then
									Me.chkRunNow.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_RunNow")
								End If
								Me.chkScanYN.Checked = dtCertificateInfo.Rows(0)("smnswr_scan_Enabled")
								If Not IsDBNull(dtCertificateInfo.Rows(0)("smnswr_scan_NextRun")) Then
									Me.datetimeNextRun.Value = dtCertificateInfo.Rows(0)("smnswr_scan_NextRun")
								End If
								Me.updownScanFrequency.Value = dtCertificateInfo.Rows(0)("smnswr_scan_Frequency")
								If Not IsDBNull(dtCertificateInfo.Rows(0)("smnswr_scan_OwnerID")) Then
									' The owner ID goes through its string form to a Long and is
									' resolved to the owner name shown in the combo.
									Dim strOwnerName As String = fcnGetOwnerName(CLng(dtCertificateInfo.Rows(0)("smnswr_scan_OwnerID").ToString))
									Me.cmbOwners.Text = strOwnerName
								End If
								If Not IsDBNull(dtCertificateInfo.Rows(0)("smnswr_scan_AgentID")) Then
									' Finds the agent's display name from the stored agent GUID so
									' the agent combo can show it.
									Dim dtAgent As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_agent_Server_Agent from fenteno_agent where fenteno_agent_GUID=" & dtCertificateInfo.Rows(0)("smnswr_scan_AgentID"), logger)
									If dtAgent.Rows.Count > 0 Then
										Me.cmbAgents.Text = dtAgent.Rows(0)("fenteno_agent_Server_Agent").ToString
									End If
								End If

								dtCertificateInfo.Dispose()
								dtCertificateInfo = Nothing
								' Buttons are recomputed now that the ID and fields are loaded,
								' which also turns the save button into "Update".
								Call subEnableDisableButtons()
							End If
						Else
							'didn't run?
							MsgBox("There was a problem connecting to the database", MsgBoxStyle.OkOnly, "Database connection failed")
						End If
					End If
				End If
			Catch ex As Exception
				logger.Error("Error editing scan information.", ex)
			Finally
				If Not IsNothing(connDB) Then
					Call clsCertInfo.subCloseDBConnection(connDB, logger)
				End If
			End Try
		End If
	End Sub
	''' <summary>
	''' Delete, Copy and the Add/Update caption follow whether a job ID is present. Save needs a
	''' name, an IP and an agent, plus either a port/path for non-Windows types or at least one
	''' checked store box for Windows. For example, a URL job with port "443" can be saved, while a
	''' Windows job with no boxes cannot. With no type chosen the port rule applies.
	''' </summary>
	Sub subEnableDisableButtons()
		If Me.txtHostID.Text.Length > 0 Then
			Me.btnDelete.Enabled = True
			Me.btnCopy.Enabled = True
			Me.btnAddUpdate.Text = "Update"
		Else
			Me.btnDelete.Enabled = False
			Me.btnCopy.Enabled = False
			Me.btnAddUpdate.Text = "Add"
		End If
		Me.btnAddUpdate.Enabled = False
		If Me.txtHostIPAddress.Text.Length > 0 And Me.txtHostName.Text.Length > 0 And Me.cmbAgents.Text.Length > 0 Then
			If Me.cmbHostType.Text <> "Windows Certificate Store" Then
				If Me.txtHostPort.Text.Length > 0 Then
					Me.btnAddUpdate.Enabled = True
				End If
			Else
				If Me.chkIntermediateCAs.Checked = True Or Me.chkThirdPartyCAs.Checked = True Or Me.chkTrustedPublishers.Checked = True Or Me.chkTrustedRootCAs.Checked Or Me.chkPersonalCerts.Checked = True Then
					Me.btnAddUpdate.Enabled = True
				End If
			End If
		End If
		' The label test means the single-certificate controls only work while the Java Keystore
		' labels are shown and that box is checked.
		If Me.chkThirdPartyCAs.Text = "Single Certificate files" And Me.chkThirdPartyCAs.Checked = True Then
			Me.lblIndividualCert.Enabled = True
			Me.txtSingleCertificate.Enabled = True
			Me.lstIndividualCerts.Enabled = True
			Me.btnAddSingleCert.Enabled = True
			Me.btnRemoveSingleCert.Enabled = True
			Me.btnClearSingleCertList.Enabled = True
		Else
			Me.lblIndividualCert.Enabled = False
			Me.txtSingleCertificate.Enabled = False
			Me.lstIndividualCerts.Enabled = False
			Me.btnAddSingleCert.Enabled = False
			Me.btnRemoveSingleCert.Enabled = False
			Me.btnClearSingleCertList.Enabled = False
		End If
	End Sub
	''' <summary>
	''' Empties the grid and clears the sort glyphs because rows come back in the view's order.
	''' Values are added in column order: GUID, scan name, agent name, enabled, next run. An empty
	''' result leaves the grid empty, and errors are only logged.
	''' </summary>
	Sub subGetScanListHosts(ByRef grdList As DataGridView)
		'clear sort order
		grdList.Rows.Clear()
		Dim col As DataGridViewColumn
		For Each col In grdList.Columns
			col.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None
		Next

		'reset fields
		txtHostName.Focus()
		Dim connDB As OdbcConnection = Nothing
		Try
			connDB = clsCertInfo.fcnOpenDBConnection(logger)
			If Not IsNothing(connDB) Then
				If connDB.State.ToString = "Open" Then
					' Reads the display columns for every job from agentscanlist_view, not from
					' the scan list table itself.
					Dim dtCertificateInfo As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select agview_GUID,agview_scanname,agview_agentname,agview_enabled,agview_NextRun from agentscanlist_view", logger)
					If Not IsNothing(dtCertificateInfo) Then
						If dtCertificateInfo.Rows.Count > 0 Then
							For Each dRow As DataRow In dtCertificateInfo.Rows
								' The flag goes in as a CheckState, like the Enabled click sets it: the check box cell draws no number as checked.
								grdList.Rows.Add(dRow("agview_GUID"), dRow("agview_scanname"), dRow("agview_agentname"), CType(CInt(dRow("agview_Enabled")), CheckState), dRow("agview_NextRun"))
							Next
							'clear selection
							grdList.ClearSelection()
						End If
						dtCertificateInfo.Dispose()
						dtCertificateInfo = Nothing
					End If
				End If
			End If
		Catch ex As Exception
			logger.Error("Error retrieving Scan Job Hosts.", ex)
		Finally
			If Not IsNothing(connDB) Then
				Call clsCertInfo.subCloseDBConnection(connDB, logger)
			End If
		End Try
	End Sub
	''' <summary>
	''' Reloads the grid and clears the fields, both with bLoading raised, so neither step loads a
	''' job from the grid.
	''' </summary>
	Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
		bLoading = True
		Call subGetScanListHosts(Me.grdScanList)
		Call subClearFields()
		bLoading = False
	End Sub
	Private Sub txtHostName_MouseHover(sender As Object, e As System.EventArgs) Handles txtHostName.MouseHover
		Me.stsLabel.Text = "Enter a name for the scan job"
	End Sub
	Private Sub txtHostName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtHostName.TextChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub txtHostIPAddress_MouseHover(sender As Object, e As System.EventArgs) Handles txtHostIPAddress.MouseHover
		Me.stsLabel.Text = "Add one or more IPs(192.168.0.100,192.168.0.110) or Class C ranges(192.168.0.100-150,192.168.10.50-200)"
	End Sub
	Private Sub txtHostIPAddress_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtHostIPAddress.TextChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub txtHostPort_LostFocus(sender As Object, e As System.EventArgs) Handles txtHostPort.LostFocus
		'replace / with \ for java paths
		If Me.cmbHostType.Text = "Java Keystore" Then
			' Java paths get a leading backslash and backslash separators, e.g. "opt/java/cacerts"
			' and "/opt/java/cacerts" become "\opt\java\cacerts".
			If Me.txtHostPort.Text.Length > 0 And Not Me.txtHostPort.Text.StartsWith("\") And Not Me.txtHostPort.Text.StartsWith("/") Then
				Me.txtHostPort.Text = "\" & Me.txtHostPort.Text
			End If
			Me.txtHostPort.Text = Me.txtHostPort.Text.Replace("/", "\")
		End If
	End Sub
	Private Sub txtHostPort_MouseHover(sender As Object, e As System.EventArgs) Handles txtHostPort.MouseHover
		Me.stsLabel.Text = "Enter the URL port(s)(443,8080,8000) or Java Keystore path"
	End Sub
	Private Sub txtHostPort_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtHostPort.TextChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub cmbAgents_MouseHover(sender As Object, e As System.EventArgs) Handles cmbAgents.MouseHover
		Me.stsLabel.Text = "Select the agent that will process this job"
	End Sub
	Private Sub cmbAgents_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbAgents.SelectedIndexChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub chkTrustedRootCAs_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTrustedRootCAs.CheckedChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub chkTrustedPublishers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTrustedPublishers.CheckedChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub chkIntermediateCAs_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIntermediateCAs.CheckedChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub chkThirdPartyCAs_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkThirdPartyCAs.CheckedChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub txtHostID_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtHostID.TextChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub btnCopy_MouseHover(sender As Object, e As System.EventArgs) Handles btnCopy.MouseHover
		Me.stsLabel.Text = "Make a copy of the current scan job"
	End Sub
	Private Sub btnClear_MouseHover(sender As Object, e As System.EventArgs) Handles btnClear.MouseHover
		Me.stsLabel.Text = "Clear the current scan job to add a new one"
	End Sub
	''' <summary>
	''' Asterisks are stripped before the entry is added, so "*.cer" becomes ".cer", the extension
	''' form the hover hint describes. Duplicate entries are not checked.
	''' </summary>
	Private Sub btnAddSingleCert_Click(sender As System.Object, e As System.EventArgs) Handles btnAddSingleCert.Click
		If Me.txtSingleCertificate.Text.Length > 0 Then
			Me.txtSingleCertificate.Text = Me.txtSingleCertificate.Text.Replace("*", "")
			Me.lstIndividualCerts.Items.Add(Me.txtSingleCertificate.Text)
			Me.txtSingleCertificate.Clear()
		End If
	End Sub
	''' <summary>
	''' The loop count is taken once from SelectedItems before any removal, and each pass removes
	''' the item at SelectedIndex.
	''' </summary>
	Private Sub btnRemoveSingleCert_Click(sender As System.Object, e As System.EventArgs) Handles btnRemoveSingleCert.Click
		Dim intIndex As Integer
		For intIndex = 0 To Me.lstIndividualCerts.SelectedItems.Count - 1
			Me.lstIndividualCerts.Items.RemoveAt(Me.lstIndividualCerts.SelectedIndex)
		Next
	End Sub
	Private Sub btnClearSingleCertList_Click(sender As System.Object, e As System.EventArgs) Handles btnClearSingleCertList.Click
		Me.lstIndividualCerts.Items.Clear()
	End Sub
	''' <summary>
	''' While the single-certificate box has focus, Enter clicks Add; LostFocus removes this again
	''' so Enter does nothing elsewhere.
	''' </summary>
	Private Sub txtSingleCertificate_GotFocus(sender As Object, e As System.EventArgs) Handles txtSingleCertificate.GotFocus
		Me.AcceptButton = Me.btnAddSingleCert
	End Sub
	Private Sub txtSingleCertificate_KeyPress(ByVal sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSingleCertificate.KeyPress
		' A semicolon would split a name in two when the stored list is split on ";", so typed
		' semicolons are dropped here.
		If e.KeyChar = ";" Then e.Handled = True
	End Sub
	Private Sub txtSingleCertificate_LostFocus(sender As Object, e As System.EventArgs) Handles txtSingleCertificate.LostFocus
		Me.AcceptButton = Nothing
	End Sub
	Private Sub txtSingleCertificate_MouseHover(sender As Object, e As System.EventArgs) Handles txtSingleCertificate.MouseHover
		Me.stsLabel.Text = "Enter the full certificate name(mycert.cer) or the certificate extension(.cer) you wish to include."
	End Sub
	Private Sub txtSingleCertificate_TextChanged(sender As Object, e As System.EventArgs) Handles txtSingleCertificate.TextChanged
		' Also strips semicolons that were pasted in. Assigning Text fires this handler once more,
		' but that pass finds nothing to strip and stops.
		Me.txtSingleCertificate.Text = Me.txtSingleCertificate.Text.Replace(";", "")
	End Sub
	Private Sub lstIndividualCerts_MouseHover(sender As Object, e As System.EventArgs) Handles lstIndividualCerts.MouseHover
		Me.stsLabel.Text = "List of individual certificates to scan"
	End Sub
	Private Sub grdScanList_MouseHover(sender As Object, e As System.EventArgs) Handles grdScanList.MouseHover
		Me.stsLabel.Text = "Select a scan job to manage"
	End Sub
	Private Sub chkTrustedRootCAs_MouseHover(sender As Object, e As System.EventArgs) Handles chkTrustedRootCAs.MouseHover
		Me.stsLabel.Text = "Enable/Disable the keystore type"
	End Sub
	Private Sub chkTrustedPublishers_MouseHover(sender As Object, e As System.EventArgs) Handles chkTrustedPublishers.MouseHover
		Me.stsLabel.Text = "Enable/Disable the keystore type"
	End Sub
	Private Sub chkIntermediateCAs_MouseHover(sender As Object, e As System.EventArgs) Handles chkIntermediateCAs.MouseHover
		Me.stsLabel.Text = "Enable/Disable the keystore type"
	End Sub
	Private Sub chkThirdPartyCAs_MouseHover(sender As Object, e As System.EventArgs) Handles chkThirdPartyCAs.MouseHover
		Me.stsLabel.Text = "Enable/Disable the keystore type"
	End Sub
	Private Sub cmbOwners_MouseHover(sender As Object, e As System.EventArgs) Handles cmbOwners.MouseHover
		Me.stsLabel.Text = "(Optional)Select a default owner to associate with certificates for this job"
	End Sub
	Private Sub btnRemoveSingleCert_MouseHover(sender As Object, e As System.EventArgs) Handles btnRemoveSingleCert.MouseHover
		Me.stsLabel.Text = "Remove the selected certificate from the list"
	End Sub
	Private Sub btnClearSingleCertList_MouseHover(sender As Object, e As System.EventArgs) Handles btnClearSingleCertList.MouseHover
		Me.stsLabel.Text = "Remove ALL certificates from the list"
	End Sub
	Private Sub btnRefresh_MouseHover(sender As Object, e As System.EventArgs) Handles btnRefresh.MouseHover
		Me.stsLabel.Text = "Refresh the scan job list"
	End Sub
	Private Sub chkScanYN_MouseHover(sender As Object, e As System.EventArgs) Handles chkScanYN.MouseHover
		Me.stsLabel.Text = "Enable/Disable the selected scan job"
	End Sub
	Private Sub chkPersonalCerts_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPersonalCerts.CheckedChanged
		Call subEnableDisableButtons()
	End Sub
	Private Sub chkRunNow_MouseHover(sender As Object, e As System.EventArgs) Handles chkRunNow.MouseHover
		Me.stsLabel.Text = "Set the Scan Job to run now"
	End Sub
	Function fcnGetIPAddressRange(strAddresses As String) As Generic.List(Of String)
		Dim startAddress As IPAddress = Nothing
		Dim ipAddresses As New Generic.List(Of String)
		Dim IPPrefix As String = ""
		Dim strAddress As String
		Dim addresses() As String
		Dim ranges() As String
		Try
			addresses = strAddresses.Split(",")
			For Each strAddress In addresses
				ranges = strAddress.Split("-")
				If ranges.Count = 1 Then
					'single address
					ipAddresses.Add(ranges.ElementAt(0))
				Else
					If IPAddress.TryParse(ranges.ElementAt(0), startAddress) Then
						'a range, need to grab hosts(ie end address)
						startAddress = IPAddress.Parse(ranges.ElementAt(0))
						Select Case startAddress.AddressFamily
							Case System.Net.Sockets.AddressFamily.InterNetwork
								'IPv4
								Dim hostIDLength As Integer = InStrRev(ranges.ElementAt(0), ".")
								Dim intStartID As Integer = Int(Mid(ranges.ElementAt(0), hostIDLength + 1))
								IPPrefix = Strings.Left(ranges.ElementAt(0), hostIDLength)
								For intHostID = intStartID To Int(ranges.ElementAt(1))
									ipAddresses.Add(IPPrefix & intHostID)
								Next
							Case System.Net.Sockets.AddressFamily.InterNetworkV6
								'IPv6
								Dim intStartIP As Integer
								Dim intEndIP As Integer
								Dim hostIDLength As Integer = InStrRev(ranges.ElementAt(0), ":")
								Dim IPHexID As String = Mid(ranges.ElementAt(0), hostIDLength + 1)
								IPPrefix = Strings.Left(ranges.ElementAt(0), hostIDLength)
								' The last group and the end are read as hex. For "fe80::a-c" the
								' prefix is "fe80::" and the range runs from 10 to 12, and Hex
								' writes the results in uppercase: fe80::A, fe80::B, fe80::C.
								intStartIP = Convert.ToInt32(IPHexID, 16)
								intEndIP = Convert.ToInt32(ranges.ElementAt(1), 16)
								For intHostID = intStartIP To intEndIP
									ipAddresses.Add(IPPrefix & Hex(intHostID))
								Next
						End Select
					Else
						'just an address with a dash
						ipAddresses.Add(strAddress)
					End If
				End If
			Next
		Catch ex As Exception
			logger.Error("Error parsing IP addresses: " & strAddresses, ex)
		End Try
		Return ipAddresses
	End Function
	''' <summary>
	''' Run Now is offered only for enabled jobs. Disabling a job also unchecks Run Now, so a
	''' disabled job is never saved with it set.
	''' </summary>
	Private Sub chkScanYN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkScanYN.CheckedChanged
		If Me.chkScanYN.Checked = True Then
			Me.chkRunNow.Enabled = True
		Else
			Me.chkRunNow.Checked = False
			Me.chkRunNow.Enabled = False
		End If
	End Sub
End Class
