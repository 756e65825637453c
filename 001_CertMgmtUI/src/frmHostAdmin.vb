Imports CertMgmtUI.modCertMgmt
Public Class frmHostAdmin
    'Holds the database connection
    Dim connDB As Odbc.OdbcConnection = Nothing

    Private Sub frmHostAdmin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This is the counterpart of subLoadFormInfo and subLoadFormSplitter in Load.
        Call subSaveFormInfo(Me)
        Call subSaveFormSplitter(Me, SplitContainer1)
    End Sub

    Private Sub frmHostAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmManageCertificates.Icon
        Me.BackColor = frmManageCertificates.BackColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        Me.lstHosts.BackColor = frmManageCertificates.lstCertView.BackColor
        ' Sharing the help file makes the topic keywords set in the designer open in the same help
        ' as the main window.
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        Call subLoadFormInfo(Me)
        Call subLoadFormSplitter(Me, Me.SplitContainer1)

        'Fill the hosts
        Call subGetAllHosts(Me.lstHosts)
        'Fill Owners comboBox (active only - but include column heading)
        Call subGetAllOwners(Me.cmbOwners, True)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lstHosts_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHosts.MouseHover
        stsLabel.Text = "Select Host"
    End Sub

    Private Sub lstHosts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHosts.SelectedIndexChanged
        Dim tblHosts As DataTable
        Dim strQuery As String

        ' The selection is empty after ClearSelected or a list refill, and then nothing is loaded.
        If Not (lstHosts.SelectedItem = Nothing) Then
            Me.Cursor = Cursors.WaitCursor

            '*********************************************************************
            'Populate fields from the selected host
            '*********************************************************************
            Try


                'First clear any old data from the fields
                Call subClearFields()

                ' Open DB Connection
                connDB = clsCertInfo.fcnOpenDBConnection(logger)

                ' Execute the command and see if there is a result
                If Not (IsNothing(connDB)) Then
                    If (connDB.State.ToString() = "Open") Then
                        ' Single quotes in the selected name are doubled so names containing an
                        ' apostrophe still match.
                        strQuery = "Select fenteno_host_GUID,fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address,fenteno_host_OwnerID from fenteno_host " & _
                                                "Where fenteno_host_Name='" & Replace(lstHosts.SelectedItem.ToString, "'", "''") & "'"

                        tblHosts = clsCertInfo.fcnPullDataFromDB(connDB, strQuery, logger)


                        If Not IsNothing(tblHosts) Then
                            If (tblHosts.Rows.Count > 0) Then
                                Me.txtHostID.Text = tblHosts.Rows(0).Item("fenteno_host_GUID").ToString
                                Me.txtHostName.Text = tblHosts.Rows(0).Item("fenteno_host_Name").ToString
                                Me.txtHostIPAddress.Text = tblHosts.Rows(0).Item("fenteno_host_IPAddress").ToString
                                Me.txtHostIPv6Address.Text = tblHosts.Rows(0).Item("fenteno_host_IPv6Address").ToString

                                If Not (IsDBNull(tblHosts.Rows(0).Item("fenteno_host_OwnerID"))) Then
                                    Dim ownerName As String = fcnGetOwnerName(CLng(tblHosts.Rows(0).Item("fenteno_host_OwnerID").ToString))
                                    ' On a DropDownList, setting Text selects the item with
                                    ' matching text. A null owner leaves the selection cleared by
                                    ' subClearFields.
                                    Me.cmbOwners.Text = ownerName
                                End If

                                'Get the total number of certs on this host ID
                                Dim tblCertCount As DataTable
                                ' Certificates whose Ignore flag is nonzero are not counted, so
                                ' three active and one ignored shows "Total Certs=3".
                                tblCertCount = clsCertInfo.fcnPullDataFromDB(connDB, _
                                                                              "Select COUNT(1) as CertCount from fenteno_certificates where fenteno_certs_Ignore=0 and fenteno_certs_HostID= " & Me.txtHostID.Text, logger)
                                If (Not IsNothing(tblCertCount)) Then
                                    If tblCertCount.Rows.Count > 0 Then
                                        Me.lblTotalCertsOnHost.Text = "Total Certs=" & tblCertCount.Rows(0).Item("CertCount")
                                    End If
                                End If

                                'Cleanup
                                If Not IsNothing(tblCertCount) Then tblCertCount.Dispose()
                            End If
                        Else
                            ' This appears only when the query returns Nothing. A host with no
                            ' matching row leaves the fields empty without a message.
                            MsgBox("There was a problem connecting to the database", , "Database connection failed")
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Load errors are only logged, and the fields stay cleared.
                logger.Error("Error retrieving host information: " & ex.Message)
            Finally
                If Not (IsNothing(connDB)) Then
                    Call clsCertInfo.subCloseDBConnection(connDB, logger)
                End If
            End Try

            Me.Cursor = Cursors.Default
        End If
    End Sub


    Private Sub btnAddUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUpdate.Click
        'Add or update the host; a failed save keeps the fields as entered
        If Not fcnAddUpdateHost() Then Exit Sub
        'Clear the form and fill the listBox
        Call subClearFields()

        ' The list is refilled so a newly added or renamed host appears, and the refill drops the
        ' current selection.
        Call subGetAllHosts(lstHosts)
    End Sub

    Public Sub subClearFields()
        'Set all fields to nothing
        Me.txtHostID.Clear()
        ' Each Clear fires TextChanged, which re-runs subEnableDisableButtons and disables
        ' Add/Update and Delete again.
        Me.txtHostName.Clear()
        Me.txtHostIPAddress.Clear()
        Me.txtHostIPv6Address.Clear()
        Me.lblTotalCertsOnHost.Text = "Total Certs=0"
        ' An index of -1 means no owner, which fcnAddUpdateHost treats as leaving the owner unset.
        Me.cmbOwners.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Add/Update needs a name plus at least one address. For example, name "web01" with only IPv6
    ''' "::1" enables it.
    ''' </summary>
    Public Sub subEnableDisableButtons()
        'Enable or disable the buttons as the fields are changed
        'Enable Update button only if txtHostName has length>0 and (txtHostIPAddress or txtHostIPv6Address) has length>0
        If (Me.txtHostName.Text.Length > 0) And ((Me.txtHostIPAddress.Text.Length > 0) Or (Me.txtHostIPv6Address.Text.Length > 0)) Then
            'Enable button
            Me.btnAddUpdate.Enabled = True
        Else
            Me.btnAddUpdate.Enabled = False
        End If

        'Enable btnDelete if hostID>0
        If (Me.txtHostID.Text.Length > 0) Then
            ' txtHostID is disabled, so only a loaded host can fill it, and only then is Delete
            ' offered.
            Me.btnDelete.Enabled = True
        Else
            Me.btnDelete.Enabled = False
        End If

        'Set addUpdate button to "Update" if hostID>0
        If (Me.txtHostID.Text.Length > 0) Then
            ' The caption doubles as the mode flag that fcnAddUpdateHost and the hover text read
            ' back.
            btnAddUpdate.Text = "Update"
        Else
            btnAddUpdate.Text = "Add"
        End If
    End Sub

    Public Function fcnAddUpdateHost() As Boolean
        'Need to add or update the host
        Dim connDB As Odbc.OdbcConnection = Nothing
        Dim m_dataTable As DataTable
        m_dataTable = New DataTable
        Dim m_sqlDa As New Odbc.OdbcDataAdapter
        Dim m_CB As Odbc.OdbcCommandBuilder
        Dim dr As DataRow

        'Turn cursor into hourglass
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Open DB Connection
            connDB = clsCertInfo.fcnOpenDBConnection(logger)

            ' Execute the command and read the response
            If Not IsNothing(connDB) Then
                If (connDB.State.ToString() = "Open") Then
                    ' This pumps pending messages so the wait cursor paints, but it also lets
                    ' other handlers on this form run first.
                    Application.DoEvents()

                    'Get a new row and add or update it
                    If (Me.txtHostID.Text.Length > 0) Then
                        'Get the row to update
                        m_sqlDa = New Odbc.OdbcDataAdapter("Select fenteno_host_GUID,fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address,fenteno_host_OwnerID from fenteno_host " & _
                                                           "where fenteno_host_GUID=" & Me.txtHostID.Text, connDB)
                        ' The builder derives the INSERT and UPDATE commands from this SELECT, so
                        ' the GUID key column must stay in the column list.
                        m_CB = New Odbc.OdbcCommandBuilder(m_sqlDa)
                        m_sqlDa.Fill(m_dataTable)

                        ' If no row matches the ID, for example because the host was deleted
                        ' meanwhile, this throws and the outer Catch logs and shows it without saving.
                        dr = m_dataTable.Rows.Item(0)
                    Else
                        'New row
                        m_sqlDa = New Odbc.OdbcDataAdapter("Select fenteno_host_GUID,fenteno_host_Name,fenteno_host_IPAddress,fenteno_host_IPv6Address,fenteno_host_OwnerID from fenteno_host", connDB)
                        m_CB = New Odbc.OdbcCommandBuilder(m_sqlDa)
                        ' Fill gives the table its columns so NewRow gets the same schema, but it
                        ' also loads every existing host row.
                        m_sqlDa.Fill(m_dataTable)

                        'Add new row
                        dr = m_dataTable.NewRow
                    End If


                    'Set the values of the row
                    dr.Item("fenteno_host_Name") = Me.txtHostName.Text
                    dr.Item("fenteno_host_IPAddress") = Me.txtHostIPAddress.Text
                    dr.Item("fenteno_host_IPv6Address") = Me.txtHostIPv6Address.Text
                    ' With no owner chosen, an updated row keeps its stored owner and a new row
                    ' leaves the column unset.
                    If (Me.cmbOwners.SelectedIndex <> -1) Then
                        Dim ownerID As Long
                        ownerID = fcnGetOwnerID(Me.cmbOwners.Text)
                        dr.Item("fenteno_host_OwnerID") = ownerID
                    End If

                    'Now add the row if new
                    If (Me.txtHostID.Text.Length = 0) Then
                        ' Only a new row needs adding; a fetched row is already in the table and
                        ' marked modified by the edits above.
                        m_dataTable.Rows.Add(dr)
                    End If


                    Try
                        'Update the datatable and database
                        m_sqlDa.Update(m_dataTable)
                        ' The caption still reflects the mode here because fcnAddUpdateHost runs
                        ' before btnAddUpdate_Click clears the fields, and clearing txtHostID
                        ' flips the caption back to "Add".
                        If btnAddUpdate.Text = "Add" Then
                            stsLabel.Text = "Host added"
                        Else
                            stsLabel.Text = "Host updated"
                        End If
                        fcnAddUpdateHost = True
                    Catch ex As Exception
                        ' Save errors are shown to the user but not logged, and the status text is
                        ' left unchanged.
                        MsgBox(ex.Message)
                    End Try

                    m_dataTable.Dispose()
                    m_dataTable = Nothing
                    dr = Nothing

                    m_sqlDa.Dispose()
                    m_sqlDa = Nothing
                    m_CB.Dispose()
                    m_CB = Nothing
                End If
            End If
        Catch ex As Exception
            ' This also catches a missing row at Rows(0), in which case the disposal steps above
            ' are skipped.
            logger.Error("Error setting host information.", ex)
            MsgBox("The host was not saved: " & ex.Message, MsgBoxStyle.Exclamation, "Save failed")
        Finally
            If Not (IsNothing(connDB)) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If

        End Try

        Cursor.Current = Cursors.Default

    End Function

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Call subClearFields()
        ' ClearSelected raises SelectedIndexChanged with no item selected, so nothing is reloaded.
        lstHosts.ClearSelected()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim delSuccess As Boolean = False

        'Check if a host ID is selected
        If Me.txtHostID.Text.Length > 0 Then
            If MsgBox("Are you sure you want to delete the selected Host and all certificates associated with it?", MsgBoxStyle.YesNo, "Delete selected Host and certificates") = MsgBoxResult.Yes Then
                'Turn cursor into hourglass
                Me.Cursor = Cursors.WaitCursor
                ' This lets the wait cursor show before the delete statements block the UI thread.
                Application.DoEvents()

                Try
                    ' Create a connection to db
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)

                    'Remove certificates associated with this host ID
                    If Not IsNothing(connDB) Then
                        If (connDB.State.ToString() = "Open") Then
                            ' Certificates are removed before the host, and the host delete runs
                            ' only if that step reports success. If it fails, the host and its
                            ' list entry stay in place.
                            delSuccess = clsCertInfo.fcnDeleteFromDB(connDB, "Delete from fenteno_certificates where fenteno_certs_HostID='" & Me.txtHostID.Text & "'", logger)

                            If (delSuccess) Then
                                'Remove the selected host
                                delSuccess = clsCertInfo.fcnDeleteFromDB(connDB, "Delete from fenteno_host where fenteno_host_GUID='" & Me.txtHostID.Text & "'", logger)
                            End If
                        End If
                    End If

                Catch ex As Exception
                    logger.Error("Error deleting host: " & ex.Message)
                    stsLabel.Text = "Delete failed"
                Finally
                    If Not (IsNothing(connDB)) Then
                        Call clsCertInfo.subCloseDBConnection(connDB, logger)
                    End If
                End Try

                ' delSuccess stays False when the connection is missing or not open or an
                ' exception occurs, so all of those cases report "Delete failed".
                If delSuccess Then
                    stsLabel.Text = "Deleted"
                    'Refresh the list
                    Call subGetAllHosts(lstHosts)

                    'Clear all the fields
                    Call subClearFields()
                Else
                    stsLabel.Text = "Delete failed"
                End If

                'Turn cursor back to arrow
                Me.Cursor = Cursors.Default
            Else
                stsLabel.Text = "Delete cancelled"
            End If
        Else
            'No host selected
            stsLabel.Text = "Delete cancelled"
        End If
    End Sub

    Private Sub txtHostName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHostName.MouseHover
        stsLabel.Text = "Enter a Host name"
    End Sub

    Private Sub txtHostName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostName.TextChanged
        Call subEnableDisableButtons()
    End Sub

    Private Sub txtHostID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostID.TextChanged
        Call subEnableDisableButtons()
    End Sub

    Private Sub txtHostIPAddress_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHostIPAddress.MouseHover
        stsLabel.Text = "Enter the IP address for the host"
    End Sub

    ''' <summary>
    ''' Both address boxes share this handler because either one satisfies the enable rule.
    ''' </summary>
    Private Sub txtHostIPAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostIPAddress.TextChanged, txtHostIPv6Address.TextChanged
        Call subEnableDisableButtons()
    End Sub

    Private Sub btnClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.MouseHover
        stsLabel.Text = "Clears all fields to enter a new host"
    End Sub

    Private Sub btnDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.MouseHover
        stsLabel.Text = "Delete the selected host and all its certificates"
    End Sub

    Private Sub cmbOwners_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOwners.MouseHover
        stsLabel.Text = "Select the default owner for certificates on this host"
    End Sub

    Private Sub btnAddUpdate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddUpdate.MouseHover
        If (btnAddUpdate.Text = "Add") Then
            stsLabel.Text = "Add the selected host"
        Else
            stsLabel.Text = "Update the selected host"
        End If
    End Sub
End Class
