Option Explicit On

Imports log4net
Imports System.Windows.Forms

Partial Public Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    Private Sub btnUpdate_Click(sender As Object, e As System.EventArgs) Handles btnUpdate.Click
        Dim cmdBuild As System.data.Odbc.OdbcCommandBuilder
        Dim strsql As String
        Dim strWhere As String
        Dim lngOwnerID As Long
        Dim lstGUIDs As New List(Of Object)

        Me.Cursor = Cursors.WaitCursor
        stsLabel.Text = "Updating records"

        strsql = "Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_Ignore from fenteno_certificates where "
        strWhere = ""
        lngOwnerID = fcnGetOwnerID(cmbOwner.Text)
        For Each grdrow As DataGridViewRow In grdAllCertificates.SelectedRows
            strWhere += "fenteno_certs_GUID=? or "
            lstGUIDs.Add(If(grdrow.Cells("grdGUID").Value, ""))
        Next
        If strWhere.Length > 0 Then
            strWhere = strWhere.Substring(0, strWhere.Length - 4)
        End If
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not (IsNothing(connDB)) Then
                If (connDB.State.ToString = "Open") Then
                    'Using connection and command object during a data load  
                    Dim da As New System.data.Odbc.OdbcDataAdapter(strsql & strWhere, connDB)
                    For Each objGUID As Object In lstGUIDs
                        da.SelectCommand.Parameters.AddWithValue("?", objGUID)
                    Next
                    cmdBuild = New System.data.Odbc.OdbcCommandBuilder(da)
                    Dim dt As New DataTable
                    da.Fill(dt)
                    ' A failed write below puts its own text in the status bar.
                    stsLabel.Text = "Update Complete"
                    If dt.Rows.Count > 0 Then
                        For Each dtrow As DataRow In dt.Rows
                            If bOwnerChanged = True Then
                                dtrow.Item("fenteno_certs_OwnerID") = lngOwnerID
                            End If
                            If bIgnoredChanged = True Then
                                dtrow.Item("fenteno_certs_Ignore") = chkIgnored.Checked
                            End If
                        Next
                        Try
                            da.Update(dt)
                            ' The grid shows the new values only once they are saved.
                            For Each grdrow As DataGridViewRow In grdAllCertificates.SelectedRows
                                If bOwnerChanged = True Then
                                    grdrow.Cells("grdOwner").Value = cmbOwner.Text
                                End If
                                If bIgnoredChanged = True Then
                                    grdrow.Cells("grdIgnored").Value = chkIgnored.Checked
                                End If
                            Next
                        Catch ex As Exception
                            logger.Error("Update failed: ", ex)
                            MsgBox("Update certificate failed: " & ex.Message, MsgBoxStyle.Critical, "Update certificate failed")
                            stsLabel.Text = "Update failed"
                        End Try
                    End If
                    dt.Dispose()
                    dt = Nothing
                    da.Dispose()
                    da = Nothing
                    cmdBuild.Dispose()
                    cmdBuild = Nothing
                End If
                clsCertInfo.subCloseDBConnection(connDB, logger)
            Else
                MsgBox("Unable to connect to database", MsgBoxStyle.Critical, "Database connection failed")
            End If
        Catch ex As Exception
            clsCertInfo.subCloseDBConnection(connDB, logger)
            logger.Error("Error updating certificate.", ex)
            MsgBox("Update certificate failed: " & ex.Message, MsgBoxStyle.Critical, "Update certificate failed")
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Public Sub subUpdateCertificateInformation(strFieldToUpdate As String)
        Dim cmdBuild As System.data.Odbc.OdbcCommandBuilder
        Dim strsql As String
        Dim strWhere As String
        Dim da As System.data.Odbc.OdbcDataAdapter
        Dim dt As DataTable
        Dim lngOwnerID As Long
        Dim lstGUIDs As New List(Of Object)

        If grdAllCertificates.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        stsLabel.Text = "Saving Table"

        strsql = "Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_Ignore from fenteno_certificates where "
        strWhere = ""

        lngOwnerID = fcnGetOwnerID(cmbOwner.Text)
        For Each grdrow As DataGridViewRow In grdAllCertificates.SelectedRows
            strWhere += "fenteno_certs_GUID=? or "
            lstGUIDs.Add(If(grdrow.Cells("grdGUID").Value, ""))
        Next
        If strWhere.Length > 0 Then
            strWhere = strWhere.Substring(0, strWhere.Length - 4)
        End If

        'Using connection and command object during a data load  
        da = New System.data.Odbc.OdbcDataAdapter(strsql & strWhere, connDB)
        For Each objGUID As Object In lstGUIDs
            da.SelectCommand.Parameters.AddWithValue("?", objGUID)
        Next
        cmdBuild = New System.data.Odbc.OdbcCommandBuilder(da)
        dt = New DataTable
        da.Fill(dt)
        ' A failed write below puts its own text in the status bar.
        stsLabel.Text = "Save Complete"
        If dt.Rows.Count > 0 Then
            For Each dtrow As DataRow In dt.Rows
                Select Case strFieldToUpdate
                    Case "OwnerID"
                        dtrow.Item("fenteno_certs_OwnerID") = lngOwnerID
                    Case "Ignore"
                        dtrow.Item("fenteno_certs_Ignore") = chkIgnored.Checked
                End Select
            Next
            Try
                da.Update(dt)
                ' The grid shows the new values only once they are saved.
                For Each grdrow As DataGridViewRow In grdAllCertificates.SelectedRows
                    Select Case strFieldToUpdate
                        Case "OwnerID"
                            grdrow.Cells("grdOwner").Value = cmbOwner.Text
                        Case "Ignore"
                            grdrow.Cells("grdIgnored").Value = chkIgnored.Checked
                    End Select
                Next
            Catch ex As Exception
                logger.Error("Update failed: ", ex)
                MsgBox("Update certificate failed: " & ex.Message, MsgBoxStyle.Critical, "Update certificate failed")
                stsLabel.Text = "Save failed"
            End Try
        End If
        dt.Dispose()
        dt = Nothing
        da.Dispose()
        da = Nothing
        cmdBuild.Dispose()
        cmdBuild = Nothing
    End Sub

    Public Sub subGetCertificates(strCertsToView As String, strSelectedEntry As String)
        Dim dteEndDate As DateTime
        Dim intFirstEndDate As Integer
        Dim strEndDate As String
        Dim strDate As String
        Dim strCurrDate As String

        bLoading = True

        logger.Debug(Me.Name & " - Getting Certificates")

        Select Case strCertsToView
            Case "Active Certificates"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where cview_ignored=0 "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0"

            Case "Expired Certificates"
                strCurrDate = Now.Date.ToString("yyyy-MM-dd")

                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                Select Case clsCertInfo.strDBType.ToUpper
                    Case "ORACLE"
                        strSQLCertsQuery = " from certificate_view where cview_ignored=0 and cview_EndDate <= to_date('" & strCurrDate & "','yyyy-MM-dd')"
                        strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and cview_EndDate <= to_date('" & strCurrDate & "','yyyy-MM-dd')"
                    Case Else
                        strSQLCertsQuery = " from certificate_view where cview_ignored=0 and cview_EndDate <= '" & strCurrDate & "' "
                        strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and cview_EndDate <= '" & strCurrDate & "' "
                End Select
                strSQLOrderBy = " order by cview_enddate"

            Case "Expiring..."
                strDate = Now.Date.ToString("yyyy-MM-dd")
                intFirstEndDate = strSelectedEntry
                dteEndDate = DateAdd(DateInterval.Day, intFirstEndDate, Now)
                strEndDate = dteEndDate.ToString("yyyy-MM-dd")

                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                Select Case clsCertInfo.strDBType.ToUpper
                    Case "ORACLE"
                        strSQLCertsQuery = " from certificate_view where cview_ignored=0 and (cview_EndDate > to_date('" & strDate & "','yyyy-MM-dd') and cview_EndDate <= to_date('" & strEndDate & "','yyyy-MM-dd')) "
                        strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and (cview_EndDate > to_date('" & strDate & "','yyyy-MM-dd') and cview_EndDate <= to_date('" & strEndDate & "','yyyy-MM-dd')) "
                    Case Else
                        strSQLCertsQuery = " from certificate_view where cview_ignored=0 and (cview_EndDate > '" & strDate & "' and cview_EndDate <= '" & strEndDate & "') "
                        strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and (cview_EndDate > '" & strDate & "' and cview_EndDate <= '" & strEndDate & "')"
                End Select
                strSQLOrderBy = " order by cview_enddate"

            Case "IssuedBy"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where (" & strSelectedEntry & ") "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where (" & strSelectedEntry & ") "

            Case "IssuedTo"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where (" & strSelectedEntry & ") "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where (" & strSelectedEntry & ") "

            Case "Ignored Certificates"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where cview_ignored=1 "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=1"

            Case "Ignored Everywhere"
                strSQLSelect = "Select fenteno_ignore_GUID,fenteno_ignore_Issuer,fenteno_ignore_IssuedBy,fenteno_ignore_Subject,fenteno_ignore_Algorithm,fenteno_ignore_IssuedTo,fenteno_ignore_SerialNumber,fenteno_ignore_Version,fenteno_ignore_NotBeforeDate,fenteno_ignore_NotAfterDate,fenteno_ignore_Hash "
                strSQLCertsQuery = " from fenteno_ignorecertificates "
                strSQLOrderBy = " order by fenteno_ignore_NotAfterDate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from fenteno_ignorecertificates"

            Case "Hosts"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where cview_ignored=0 and (" & strSelectedEntry & ") "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and (" & strSelectedEntry & ") "

            Case "Owners"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_issuedBy,cview_owner,cview_issuer,cview_subject,cview_issuedto,cview_algorithm,cview_ignored,cview_startdate,cview_enddate,cview_notifydate,cview_lastscandate,cview_hash "
                strSQLCertsQuery = " from certificate_view where cview_ignored=0 and (" & strSelectedEntry & ") "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from certificate_view where cview_ignored=0 and (" & strSelectedEntry & ") "

            Case "Unprocessed Certificates"
                strSQLSelect = "Select cview_guid,cview_hostname,cview_certpath,cview_alias,cview_owner,cview_issuer,cview_subject,cview_algorithm,cview_startdate,cview_enddate,cview_LastScanDate "
                strSQLCertsQuery = " from tempcertificates_view "
                strSQLOrderBy = " order by cview_enddate"
                strSQLCertsCount = "Select COUNT(1) as CertCount from tempcertificates_view"
            Case Else
                datatblAllCerts = Nothing
        End Select

        subGetCertificatePageCount(False)

        subGetNextPageOfCertificates("")

        Application.DoEvents()

        grdAllCertificates.ClearSelection()

        bLoading = False
    End Sub

    Public Sub subGetCertificatePageCount(Optional bFromRefresh As Boolean = False)
        Dim dtb As DataTable

        If IsNothing(strSQLCertsCount) Then
            Exit Sub
        End If
        bLoading = True

        dtb = clsCertInfo.fcnPullDataFromDB(connDB, strSQLCertsCount, logger)
        Try
            If dtb.Rows.Count > 0 Then
                lngTotalCertCount = dtb.Rows(0).Item("CertCount")
                If lngTotalCertCount > CInt(cmbRowsPerPage.Text) Then
                    If (lngTotalCertCount / CInt(cmbRowsPerPage.Text)) - CInt(lngTotalCertCount / CInt(cmbRowsPerPage.Text)) > 0 Then
                        lngTotalPages = CInt(lngTotalCertCount / CInt(cmbRowsPerPage.Text)) + 1
                    Else
                        lngTotalPages = CInt(lngTotalCertCount / CInt(cmbRowsPerPage.Text))
                    End If
                Else
                    lngTotalPages = 1
                End If
                lblTotalPages.Text = "of " & lngTotalPages
            End If
            If bFromRefresh Then
                If CInt(txtCurrentPage.Text) > lngTotalPages Then
                    txtCurrentPage.Text = "1"
                End If
            Else
                txtCurrentPage.Text = "1"
            End If
            dtb.Dispose()
            dtb = Nothing
        Catch ex As Exception
            logger.Error("Error getting certificate page count: " & ex.Message)
            MsgBox("Error getting page count: " & ex.Message, MsgBoxStyle.Critical, "Get certificate page count failed")
        End Try

        lblTotalCount.Text = "Total Certificates=" & lngTotalCertCount

        bLoading = False
    End Sub

    Public Sub subEnableDisableNextPreviousPage()
        If txtCurrentPage.Text = "1" Then
            btnFirstPage.Enabled = False
            btnPreviousPage.Enabled = False
        Else
            btnFirstPage.Enabled = True
            btnPreviousPage.Enabled = True
        End If
        If txtCurrentPage.Text = lngTotalPages Then
            btnNextPage.Enabled = False
            btnLastPage.Enabled = False
        Else
            btnNextPage.Enabled = True
            btnLastPage.Enabled = True
        End If
        If cmbCertView.Text = "Select..." Then
            tsbRefresh.Enabled = False
        Else
            tsbRefresh.Enabled = True
        End If
    End Sub

End Class
