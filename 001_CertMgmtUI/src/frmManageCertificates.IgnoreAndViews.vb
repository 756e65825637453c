' Sets and clears certificate ignore flags from grid clicks, and switches what the certificate
' view combo shows. subSetIgnoreFlag reads the clicked row's GUID or hash, opens the connDB field,
' loads matching rows through an OdbcDataAdapter whose OdbcCommandBuilder writes the changed flag
' back, updates the grid cells, then closes the connection. The "Everywhere" paths also add or
' delete an ignore-table row keyed by hash. cmbCertView_SelectedIndexChanged clears the list,
' fields, grid and paging state, and calls subShowGridColumns before subHideGridColumns so each
' view starts from the full column set. The bLoading flag is shared: it is raised while lists are
' rebound, and while it is set subSetIgnoreFlag does nothing.
Imports System.Data.Odbc

Partial Public Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a mouse click on the grid; only clicks on the "Ignored" or "Everywhere" columns do
    ''' anything, chosen by header text. The cell's current state decides the direction: an
    ''' unchecked box is being checked, a checked box is being cleared. Each branch opens connDB
    ''' itself and closes it on both the normal and exception paths.
    ''' </summary>
    Public Sub subSetIgnoreFlag(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        'If column selected is the header row.
        If e.RowIndex = -1 Or bLoading Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        'Is it an Ignored Check Box click
        If grdAllCertificates.Columns(e.ColumnIndex).HeaderText = "Ignored" Then
            ' In the "Ignored Everywhere" view this test is always False, so any click on the
            ' Ignored cell there goes to the un-ignore branch, even if the box shows unchecked.
            If grdAllCertificates.Rows(e.RowIndex).Cells("grdIgnored").Value = CheckState.Unchecked And _
                    Not cmbCertView.Text = "Ignored Everywhere" Then
                'Ignore the certificate
                Try
                    ' connDB is a form-level field, so this replaces whatever connection it held
                    ' before.
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connDB) Then
                        ' Compares the ConnectionState enum by its name, so only the Open state
                        ' passes.
                        If connDB.State.ToString = "Open" Then
                            'Get the certificate id and ignore flag
                            Dim db As New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_Ignore from fenteno_certificates where " & _
                                                              "fenteno_certs_GUID=?", connDB)
                            ' ODBC binds parameters by position to each ?, so the "@GUID" name is
                            ' only a label; the order of AddWithValue calls is what matters.
                            db.SelectCommand.Parameters.AddWithValue("@GUID", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdGUID").Value))
                            ' The command builder derives the UPDATE statement from the adapter's
                            ' select, so it must exist before db.Update is called and is disposed
                            ' only afterwards.
                            Dim dbCommand As OdbcCommandBuilder = New OdbcCommandBuilder(db)
                            'Populate the data table
                            Dim dtCerts As New DataTable()
                            db.Fill(dtCerts)
                            If dtCerts.Rows.Count > 0 Then
                                ' Only the first row is changed; the select is filtered on one
                                ' GUID.
                                dtCerts.Rows(0)("fenteno_certs_Ignore") = True
                                'Update the database
                                Try
                                    db.Update(dtCerts)
                                    ' The box is checked only after Update returns, so a failed
                                    ' write leaves the grid showing the certificate as not ignored.
                                    grdAllCertificates.Rows(e.RowIndex).Cells("grdIgnored").Value = CheckState.Checked
                                    'Refresh the grid
                                    grdAllCertificates.Rows(e.RowIndex).SetValues()
                                Catch ex As Exception
                                    ' A failed write is logged and shown, but the exception does
                                    ' not reach the outer Catch, so the connection is still closed
                                    ' by the normal path below.
                                    logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                    MsgBox("Error setting ignore flag: " & ex.Message, MsgBoxStyle.Critical, "Error setting ignore flag")
                                End Try
                            End If
                            ' The table, adapter and builder are disposed on the normal path only;
                            ' if Fill throws, the outer Catch closes the connection but leaves
                            ' these to the garbage collector.
                            dtCerts.Dispose()
                            dtCerts = Nothing
                            db.Dispose()
                            db = Nothing
                            dbCommand.Dispose()
                            dbCommand = Nothing
                        End If 'If Connection is open
                        clsCertInfo.subCloseDBConnection(connDB, logger)
                    End If 'Connection not nothing
                Catch ex As Exception
                    ' Closes the connection on any exception from opening, filling or building, so
                    ' a failure does not leave connDB open.
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                    logger.Error("Error setting ignored flag.", ex)
                    MsgBox("Error setting ignore flag: " & ex.Message, MsgBoxStyle.Critical, "Error setting ignore flag")
                End Try
            Else
                'Un-Ignore the certificate
                Try
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connDB) Then
                        If connDB.State.ToString = "Open" Then
                            ' In this view the grid shows ignore-everywhere entries, so clearing
                            ' the box means removing the global ignore, and the user is asked to
                            ' confirm first.
                            If cmbCertView.Text = "Ignored Everywhere" Then
                                Select Case MsgBox("Are you sure you want to stop ignoring this certificate everywhere?", _
                                                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Stop ignoring certificate")
                                    Case MsgBoxResult.Yes
                                        ' The ignore-table row is deleted by GUID, and single
                                        ' quotes in the value are doubled so the value stays
                                        ' inside the SQL string literal. The certificate rows are
                                        ' reset only when the delete reports success.
                                        If clsCertInfo.fcnDeleteFromDB(connDB, _
                                                   "Delete from fenteno_ignorecertificates where " & _
                                                       "fenteno_ignore_GUID='" & Replace(Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdGUID").Value), "'", "''") & "'", logger) Then
                                            'remove it from the grid
                                            'Get the certificate id and ignore flag
                                            Dim db As New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_Ignore from fenteno_certificates where " & _
                                                              "fenteno_certs_Hash=?", connDB)
                                            ' Matches on hash rather than GUID, so every stored
                                            ' copy of the same certificate has its flag cleared.
                                            ' For example, three rows sharing one hash all get
                                            ' Ignore set to False.
                                            db.SelectCommand.Parameters.AddWithValue("@Hash", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value))
                                            Dim dbCommand As OdbcCommandBuilder = New OdbcCommandBuilder(db)
                                            'Populate the data table
                                            Dim dtCerts As New DataTable()
                                            db.Fill(dtCerts)
                                            If dtCerts.Rows.Count > 0 Then
                                                'Change all the certs with that hash value
                                                For Each dr As DataRow In dtCerts.Rows
                                                    dr("fenteno_certs_Ignore") = False
                                                Next
                                                'Update the database
                                                Try
                                                    logger.Debug(Me.Name & " - Writing to database")
                                                    db.Update(dtCerts)
                                                Catch ex As Exception
                                                    logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                                    MsgBox("Error setting certificate to ignored status: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                                                End Try
                                            End If
                                            dtCerts.Dispose()
                                            dtCerts = Nothing
                                            db.Dispose()
                                            db = Nothing
                                            dbCommand.Dispose()
                                            dbCommand = Nothing
                                            ' The clicked row is removed once the ignore-table
                                            ' delete has succeeded, since it is no longer ignored
                                            ' everywhere.
                                            grdAllCertificates.Rows.Remove(grdAllCertificates.Rows(e.RowIndex))
                                        End If
                                End Select
                            Else
                                'Get the certificate id and ignore flag
                                Dim db As New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_Ignore from fenteno_certificates where " & _
                                                                  "fenteno_certs_GUID=?", connDB)
                                db.SelectCommand.Parameters.AddWithValue("@GUID", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdGUID").Value))
                                Dim dbCommand As OdbcCommandBuilder = New OdbcCommandBuilder(db)
                                'Populate the data table
                                Dim dtCerts As New DataTable()
                                db.Fill(dtCerts)
                                If dtCerts.Rows.Count > 0 Then
                                    ' Same single-GUID update as the ignore path, with the flag
                                    ' set to False.
                                    dtCerts.Rows(0)("fenteno_certs_Ignore") = False
                                    Try
                                        logger.Debug(Me.Name & " - Writing to database")
                                        db.Update(dtCerts)
                                        'Refresh the grid
                                        grdAllCertificates.Rows(e.RowIndex).Cells("grdIgnored").Value = CheckState.Unchecked
                                    Catch ex As Exception
                                        logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                        MsgBox("Error setting certificate to ignored status: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                                    End Try
                                End If
                                dtCerts.Dispose()
                                dtCerts = Nothing
                                db.Dispose()
                                db = Nothing
                                dbCommand.Dispose()
                                dbCommand = Nothing
                            End If
                        End If 'If Connection is open
                        clsCertInfo.subCloseDBConnection(connDB, logger)
                    End If 'Connection not nothing
                Catch ex As Exception
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                    logger.Error("Error setting ignore flag.", ex)
                    MsgBox("Error changing ignored flag state: " & ex.Message, MsgBoxStyle.Critical, "Error setting ignored flag state")
                End Try
            End If
        ElseIf grdAllCertificates.Columns(e.ColumnIndex).HeaderText = "Everywhere" Then
            ' The Everywhere column works by hash, not GUID: every certificate row with the same
            ' hash changes, and the ignore table keeps one entry per hash.
            If grdAllCertificates.Rows(e.RowIndex).Cells("grdIgnoreEverywhere").Value = CheckState.Unchecked Then
                'Ignore the certificate everywhere
                Try
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connDB) Then
                        If connDB.State.ToString = "Open" Then
                            'Get the certificate id and ignore flag
                            Dim db As New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_Ignore,fenteno_certs_Hash from fenteno_certificates where " & _
                                                              "fenteno_certs_Hash=?", connDB)
                            ' The hash comes from the clicked row's hidden grdHash cell;
                            ' Convert.ToString turns a Nothing value into an empty string.
                            db.SelectCommand.Parameters.AddWithValue("@Hash", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value))
                            Dim dbCommand As OdbcCommandBuilder = New OdbcCommandBuilder(db)
                            'Populate the data table
                            Dim dtCerts As New DataTable()
                            db.Fill(dtCerts)
                            If dtCerts.Rows.Count > 0 Then
                                'Change all the certs with that hash value
                                For Each dr As DataRow In dtCerts.Rows
                                    ' Each matching row is marked ignored in memory; the single
                                    ' Update below writes them all.
                                    dr("fenteno_certs_Ignore") = True
                                Next
                                'Update the database
                                Try
                                    ' The grid loop sits after this Try, so matching grid rows are
                                    ' checked whether or not this write succeeded.
                                    db.Update(dtCerts)
                                Catch ex As Exception
                                    logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                    MsgBox("Error setting certificate to ignored everywhere: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                                End Try
                                'Refresh the grid
                                For Each row As DataGridViewRow In grdAllCertificates.Rows
                                    ' Compares every grid row, including the clicked one, against
                                    ' the clicked row's hash. If rows 2 and 5 show the same hash,
                                    ' clicking row 2 checks both boxes on both rows.
                                    If row.Cells("grdHash").Value = grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value Then
                                        row.Cells("grdIgnored").Value = CheckState.Checked
                                        row.Cells("grdIgnoreEverywhere").Value = CheckState.Checked
                                    End If
                                Next
                            End If
                            dtCerts.Dispose()
                            dtCerts = Nothing
                            db.Dispose()
                            db = Nothing
                            dbCommand.Dispose()
                            dbCommand = Nothing

                            'Add the entry to be ignored.
                            Dim dbignore As New OdbcDataAdapter("Select fenteno_ignore_GUID,fenteno_ignore_Hash,fenteno_ignore_IssuedBy,fenteno_ignore_IssuedTo,fenteno_ignore_Algorithm,fenteno_ignore_NotBeforeDate,fenteno_ignore_NotAfterDate from fenteno_ignorecertificates where " & _
                                                                    "fenteno_ignore_Hash=?", connDB)
                            dbignore.SelectCommand.Parameters.AddWithValue("@Hash", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value))
                            Dim dbCommandignore As OdbcCommandBuilder = New OdbcCommandBuilder(dbignore)
                            'Populate the data table
                            Dim dtIgnoreCerts As New DataTable()
                            dbignore.Fill(dtIgnoreCerts)
                            ' A new row is added only when none exists; if an entry is already
                            ' there the table is left untouched.
                            If dtIgnoreCerts.Rows.Count = 0 Then
                                ' Rows.Add with no values appends an empty row in the Added state,
                                ' which Update turns into an INSERT.
                                dtIgnoreCerts.Rows.Add()
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_IssuedBy") = grdAllCertificates.Rows(e.RowIndex).Cells("grdIssuedBy").Value
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_IssuedTo") = grdAllCertificates.Rows(e.RowIndex).Cells("grdIssuedTo").Value
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_Algorithm") = grdAllCertificates.Rows(e.RowIndex).Cells("grdAlgorithm").Value
                                ' The validity dates are copied from the grid's start and end date
                                ' cells, so the ignore entry keeps the dates shown at the time of
                                ' the click.
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_NotBeforeDate") = grdAllCertificates.Rows(e.RowIndex).Cells("grdStartDate").Value
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_NotAfterDate") = grdAllCertificates.Rows(e.RowIndex).Cells("grdEndDate").Value
                                dtIgnoreCerts.Rows(0)("fenteno_ignore_Hash") = grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value 'ignore hash
                                Try
                                    ' Update inserts the new row using the INSERT the command
                                    ' builder generated from the select's column list.
                                    dbignore.Update(dtIgnoreCerts)
                                Catch ex As Exception
                                    logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                    MsgBox("Error setting certificate to ignored everywhere: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                                End Try
                            End If
                            dtIgnoreCerts.Dispose()
                            dtIgnoreCerts = Nothing
                            dbignore.Dispose()
                            dbignore = Nothing
                            dbCommandignore.Dispose()
                            dbCommandignore = Nothing
                        End If 'If Connection is open
                        clsCertInfo.subCloseDBConnection(connDB, logger)
                    End If 'Connection not nothing
                Catch ex As Exception
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                    logger.Error("Error setting the ignore everywhere flag", ex)
                    MsgBox("Error setting certificate to ignored everywhere: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                End Try
            Else
                'Remove ignoring the certificate everywhere
                Try
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connDB) Then
                        If connDB.State.ToString = "Open" Then
                            ' A "No" answer skips everything, and the connection is then closed
                            ' below.
                            Select Case MsgBox("Are you sure you want to stop ignoring this certificate everywhere?", _
                                               MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Stop ignoring certificate")
                                Case MsgBoxResult.Yes
                                    ' Deletes every ignore-table entry with this hash, doubling
                                    ' quotes as in the GUID delete. The certificate flags and grid
                                    ' are reset only when the delete reports success.
                                    If clsCertInfo.fcnDeleteFromDB(connDB, _
                                               "Delete from fenteno_ignorecertificates where " & _
                                                   "fenteno_ignore_Hash='" & Replace(Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value), "'", "''") & "'", logger) Then
                                        'Get the certificate id and ignore flag
                                        Dim db As New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_Ignore from fenteno_certificates where " & _
                                                          "fenteno_certs_Hash=?", connDB)
                                        db.SelectCommand.Parameters.AddWithValue("@Hash", Convert.ToString(grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value))
                                        Dim dbCommand As OdbcCommandBuilder = New OdbcCommandBuilder(db)
                                        'Populate the data table
                                        Dim dtCerts As New DataTable()
                                        db.Fill(dtCerts)
                                        If dtCerts.Rows.Count > 0 Then
                                            'Change all the certs with that hash value
                                            For Each dr As DataRow In dtCerts.Rows
                                                ' Clears the per-certificate flag on all rows
                                                ' sharing the hash, so those certificates return to
                                                ' the ordinary views.
                                                dr("fenteno_certs_Ignore") = False
                                            Next
                                            'Update the database
                                            Try
                                                logger.Debug(Me.Name & " - Writing to database")
                                                db.Update(dtCerts)
                                            Catch ex As Exception
                                                logger.Error(Me.Name & " - Data update failed - " & ex.Message)
                                                MsgBox("Error removing certificate ignored status: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                                            End Try
                                        End If
                                        'Refresh the grid
                                        For Each row As DataGridViewRow In grdAllCertificates.Rows
                                            ' Matching grid rows get both boxes cleared, because
                                            ' removing the global ignore also clears each
                                            ' certificate's own flag.
                                            If row.Cells("grdHash").Value = grdAllCertificates.Rows(e.RowIndex).Cells("grdHash").Value Then
                                                row.Cells("grdIgnored").Value = CheckState.Unchecked
                                                row.Cells("grdIgnoreEverywhere").Value = CheckState.Unchecked
                                            End If
                                        Next
                                        dtCerts.Dispose()
                                        dtCerts = Nothing
                                        db.Dispose()
                                        db = Nothing
                                        dbCommand.Dispose()
                                        dbCommand = Nothing
                                    Else
                                        ' Shown when the delete call returns False rather than
                                        ' throwing.
                                        MsgBox("There was an error removing ignored status.", MsgBoxStyle.Critical, "Remove ignored everywhere")
                                    End If
                            End Select
                            ' In this branch the connection is closed inside the Open check, after
                            ' the confirmation box, whether the user answered Yes or No.
                            clsCertInfo.subCloseDBConnection(connDB, logger)
                        End If 'If Connection is open
                    End If 'Connection not nothing
                Catch ex As Exception
                    ' Any exception here, including one from the delete, closes the connection and
                    ' reports the error.
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                    logger.Error("Error removing ignore everywhere flag.", ex)
                    MsgBox("Error removing certificate ignored status: " & ex.Message, MsgBoxStyle.Critical, "Ignore certificate failed")
                End Try

            End If

        End If

        ' Restores the cursor set at the start. Database errors are caught inside the branches, so
        ' they do not skip this line.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnExpiringOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpiringOnly.Click
        ' Runs the expiring-certificate check on the form's connDB field as it currently stands;
        ' this handler opens no connection of its own.
        clsCertInfo.fcnCheckForExpiringCertificates(connDB, logger)
    End Sub

    ''' <summary>
    ''' Returns paging to a single empty page: total zero, page 1 of 1, all four navigation buttons
    ''' disabled, and both stored query strings set to Nothing.
    ''' </summary>
    Public Sub subResetCertCounters()
        lblTotalCount.Text = "Total Certificates=0"
        strSQLCertsQuery = Nothing
        strSQLCertsCount = Nothing
        txtCurrentPage.Text = "1"
        lblTotalPages.Text = "of 1"
        btnNextPage.Enabled = False
        btnLastPage.Enabled = False
        btnFirstPage.Enabled = False
        btnPreviousPage.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets the list, fields, grid and paging, then loads the chosen view. Grid views call
    ''' subGetCertificates directly, while list views fill lstCertView and leave the grid empty
    ''' until an entry is picked.
    ''' </summary>
    Private Sub cmbCertView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCertView.SelectedIndexChanged
        Dim dt As DataTable
        Dim drHosts As DataRow
        Dim drOwners As DataRow

        ' SelectedIndex is -1 when the combo has no selection, so there is nothing to load.
        If cmbCertView.SelectedIndex = -1 Then Exit Sub

        'Clear out the list view
        ' Clearing can select an old entry on the way (Mono does), which the list's handler must not load.
        bLoading = True
        ' Clears the old selection before removing the data source, then restores the defaults of
        ' sorted, multi-select mode that the Expiring view changes.
        lstCertView.ClearSelected()
        lstCertView.DataSource = Nothing
        lstCertView.DisplayMember = Nothing
        lstCertView.Items.Clear()
        lstCertView.Sorted = True
        lstCertView.SelectionMode = SelectionMode.MultiExtended
        bLoading = False

        'Reset fields
        subClearCertFields()

        'Clear out the data grid
        grdAllCertificates.Rows.Clear()

        'reset so retotalling will make all counts equal
        subResetCertCounters()

        'Do what the selection requires.
        If cmbCertView.Text = "Select..." Then
            ' The placeholder entry disables refresh and returns before the wait cursor is set,
            ' leaving the view empty.
            tsbRefresh.Enabled = False
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        'Make sure grid is visible
        subShowGridColumns()

        ' Branches on the displayed text, so these strings must match the combo's items exactly;
        ' any other text loads nothing.
        Select Case cmbCertView.Text
            Case "Active Certificates"
                subGetCertificates(cmbCertView.Text, Nothing)
            Case "Expired Certificates"
                subGetCertificates(cmbCertView.Text, Nothing)
            Case "Expiring..."
                ' Binding a DataSource selects the first item, so bLoading stays raised until
                ' SelectedIndex is set back to -1, and nothing loads until the user picks an
                ' entry.
                bLoading = True
                lstCertView.Sorted = False
                lstCertView.SelectionMode = SelectionMode.One
                ' The expiring list keeps its own order with single selection, unlike the sorted
                ' multi-select lists of the other views.
                lstCertView.DataSource = strExpiringList
                lstCertView.SelectedIndex = -1
                bLoading = False
            Case "IssuedBy"
                ' Only issuers of certificates not marked ignored are listed, and DISTINCT keeps
                ' each issuer once.
                dt = clsCertInfo.fcnPullDataFromDB(connDB, "Select distinct fenteno_certs_IssuedBy from fenteno_certificates where fenteno_certs_Ignore=0", logger)
                bLoading = True
                lstCertView.DataSource = dt
                lstCertView.DisplayMember = "fenteno_certs_IssuedBy"
                bLoading = False
            Case "IssuedTo"
                dt = clsCertInfo.fcnPullDataFromDB(connDB, "Select distinct fenteno_certs_IssuedTo from fenteno_certificates where fenteno_certs_Ignore=0", logger)
                bLoading = True
                lstCertView.DataSource = dt
                lstCertView.DisplayMember = "fenteno_certs_IssuedTo"
                bLoading = False
            Case "Ignored Certificates"
                ' Columns are hidden before the fetch, after subShowGridColumns has already shown
                ' the full set.
                subHideGridColumns()
                subGetCertificates(cmbCertView.Text, Nothing)
            Case "Ignored Everywhere"
                subHideGridColumns()
                subGetCertificates(cmbCertView.Text, Nothing)
            Case "Hosts"
                dt = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_host_Name from fenteno_host", logger)
                ' Host names are added as plain items with no binding, and the list is sorted
                ' because Sorted was set to True during the reset.
                For Each drHosts In dt.Rows
                    lstCertView.Items.Add(drHosts("fenteno_host_Name"))
                Next
            Case "Owners"
                dt = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_Name from fenteno_owner", logger)
                ' A "<blank>" item is added next to the owner names; with Sorted on, it is placed
                ' in order with them rather than kept first.
                lstCertView.Items.Add("<blank>")
                For Each drOwners In dt.Rows
                    lstCertView.Items.Add(drOwners("fenteno_owner_Name"))
                Next
            Case "Unprocessed Certificates"
                subHideGridColumns()
                subGetCertificates(cmbCertView.Text, Nothing)
        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Hides columns for one view at a time and relies on subShowGridColumns having run first.
    ''' Views with empty cases keep the full set.
    ''' </summary>
    Public Sub subHideGridColumns()
        'Hide grid columns
        Select Case cmbCertView.Text
            Case "IssuedBy"
            Case "IssuedTo"
            Case "Ignored Certificates"
                'Do not display the ignore everywhere column
                grdIgnoreEverywhere.Visible = False
            Case "Ignored Everywhere"
                grdHost.Visible = False
                grdOwner.Visible = False
                grdLocation.Visible = False
                grdIgnoreEverywhere.Visible = False
                grdNotifyDate.Visible = False
                grdLastScanDate.Visible = False
            Case "Hosts"
            Case "Owners"
            Case "Unprocessed Certificates"
                ' The unprocessed view swaps the issued-by and issued-to columns for the subject
                ' and issuer columns, which subShowGridColumns otherwise keeps hidden.
                grdIgnored.Visible = False
                grdIgnoreEverywhere.Visible = False
                grdNotifyDate.Visible = False
                grdIssuedBy.Visible = False
                grdIssuedTo.Visible = False
                grdSubject.Visible = True
                grdIssuer.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Puts the grid back in its default column layout, undoing any view's hiding, so it must run
    ''' before subHideGridColumns on every view change.
    ''' </summary>
    Public Sub subShowGridColumns()
        'Show grid columns
        grdIgnored.Visible = True
        grdHost.Visible = True
        grdOwner.Visible = True
        grdLocation.Visible = True
        grdIgnoreEverywhere.Visible = True
        grdNotifyDate.Visible = True

        grdIssuedBy.Visible = True
        grdIssuedTo.Visible = True
        grdLastScanDate.Visible = True

        'Keep these invisible
        grdSubject.Visible = False
        grdIssuer.Visible = False
    End Sub

End Class
