Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Data
Partial Public Class frmManageCertificates
	Inherits System.Windows.Forms.Form

	Private Sub grdAllCertificates_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdAllCertificates.CellMouseClick

		'Send to method to check if it is the ignore checkbox
		' Run once the grid has finished its own click handling: the method may remove the clicked row,
		' and the grid still reads that row after this event.
		Me.BeginInvoke(New Action(Of DataGridViewCellMouseEventArgs)(AddressOf subSetIgnoreFlag), e)
	End Sub

	Public Sub subGetNextPageOfCertificates(Optional ByVal strSelectedEntry As String = "")

		Dim rowCurrentCert As DataGridViewRow
		Dim iCurrentRowNumber As Integer
		Dim iStartRow As Integer
		' Returns at once while a page is being loaded into the grid; the flag is set before the
		' grid repaints below and cleared once filling ends.
		If bLoading = True Then Exit Sub

		'remove all rows since we are reading a new page
		grdAllCertificates.Rows.Clear()
		'Erase SortGlyphDirection from all columns
		For Each grdColumn As DataGridViewColumn In grdAllCertificates.Columns
			' Rows come back in the order given by strSQLOrderBy, so no column should show a sort
			' arrow from an earlier grid sort.
			grdColumn.HeaderCell.SortGlyphDirection = System.Windows.Forms.SortOrder.None
		Next

		' Lets the cleared grid repaint before the database call. Only the grid is repainted:
		' clicks and view changes queued meanwhile run once this page is filled, so none of them
		' loads a second page into the same grid.
		bLoading = True
		grdAllCertificates.Refresh()

		'Fill out record for this page
		If txtCurrentPage.Text.Length = 0 Then
			' An empty page box is treated as page 1.
			txtCurrentPage.Text = "1"
		End If
		' Zero-based offset of the first row. Page 3 at 25 rows per page gives (3 - 1) * 25 = 50.
		' Both boxes must hold numbers or CInt raises, and nothing here catches that.
		iStartRow = (CInt(txtCurrentPage.Text) - 1) * CInt(cmbRowsPerPage.Text)
		rowCurrentCert = New DataGridViewRow

		'GET NEXT PAGE OF VIEWABLE CERTIFICATE RECORDS FROM THE VIEW
		datatblAllCerts = modCertMgmt.clsCertInfo.fcnPullPageFromDB(connDB, strSQLSelect, strSQLCertsQuery, strSQLOrderBy, logger, iStartRow, CInt(cmbRowsPerPage.Text))

		' Nothing is read as a failed connection. The grid is left empty and bLoading is cleared.
		If IsNothing(datatblAllCerts) Then
			bLoading = False
			MsgBox("Unable to connect to database", MsgBoxStyle.OkOnly, "Problem connecting to database")
			Exit Sub
		End If

		Dim rowCert As DataRow
		Dim rowFENTENOCert As DataRow
		Dim rowFENTENOCertToIgnore As DataRow
		Try

			' The view text must match these names exactly. Any other text leaves the grid empty.
			Select Case cmbCertView.Text

				' Start and end dates are converted without a null check. A null raises and stops
				' the fill, and rows added before it stay in the grid.
				Case "Unprocessed Certificates"

					For Each rowCert In datatblAllCerts.Rows

						'Add a row and get a pointer to the Cell object in it.
						iCurrentRowNumber = grdAllCertificates.Rows.Add
						rowCurrentCert = grdAllCertificates.Rows(iCurrentRowNumber)

						With rowCurrentCert
							.Cells("grdGUID").Value = rowCert.Item("cview_GUID")
							.Cells("grdHost").Value = rowCert.Item("cview_hostname").ToString
							.Cells("grdAlias").Value = rowCert.Item("cview_alias").ToString
							.Cells("grdLocation").Value = rowCert.Item("cview_certpath").ToString
							.Cells("grdOwner").Value = rowCert.Item("cview_owner").ToString
							.Cells("grdAlgorithm").Value = rowCert.Item("cview_algorithm").ToString
							.Cells("grdIssuer").Value = rowCert.Item("cview_issuer").ToString
							.Cells("grdSubject").Value = rowCert.Item("cview_subject").ToString
							.Cells("grdStartDate").Value = FormatDateTime(CDate(rowCert.Item("cview_StartDate")), DateFormat.ShortDate)
							.Cells("grdEndDate").Value = FormatDateTime(CDate(rowCert.Item("cview_EndDate")), DateFormat.ShortDate)

							If Not IsDBNull(rowCert.Item("cview_LastScanDate")) Then
								.Cells("grdLastScanDate").Value = FormatDateTime(CDate(rowCert.Item("cview_LastScanDate")), DateFormat.GeneralDate)
							End If
						End With
					Next

				' These views share the cview columns, including ignored, notify date and hash.
				' Every date may be null, and a null date leaves its cell empty.
				Case "Active Certificates", "Ignored Certificates", "Hosts", "Owners", "Expired Certificates", "Expiring...", "IssuedBy", "IssuedTo"

					For Each rowFENTENOCert In datatblAllCerts.Rows

						'Add a row and get a pointer to the Cell object in it.
						iCurrentRowNumber = grdAllCertificates.Rows.Add
						rowCurrentCert = grdAllCertificates.Rows(iCurrentRowNumber)

						With rowCurrentCert
							.Cells("grdGUID").Value = rowFENTENOCert.Item("cview_GUID")
							.Cells("grdHost").Value = rowFENTENOCert.Item("cview_hostname").ToString
							.Cells("grdAlias").Value = rowFENTENOCert.Item("cview_alias").ToString
							.Cells("grdLocation").Value = rowFENTENOCert.Item("cview_certpath").ToString
							.Cells("grdOwner").Value = rowFENTENOCert.Item("cview_owner").ToString
							.Cells("grdAlgorithm").Value = rowFENTENOCert.Item("cview_algorithm").ToString
							.Cells("grdIssuedBy").Value = rowFENTENOCert.Item("cview_issuedby").ToString
							.Cells("grdIssuedTo").Value = rowFENTENOCert.Item("cview_issuedto").ToString
							.Cells("grdIssuer").Value = rowFENTENOCert.Item("cview_issuer").ToString
							.Cells("grdSubject").Value = rowFENTENOCert.Item("cview_subject").ToString
							' As a CheckState, like the clicks set it: the check box cell draws no number as checked.
							.Cells("grdIgnored").Value = CType(CInt(rowFENTENOCert.Item("cview_ignored")), CheckState)
							If Not (IsDBNull(rowFENTENOCert.Item("cview_StartDate"))) Then
								.Cells("grdStartDate").Value = FormatDateTime(CDate(rowFENTENOCert.Item("cview_StartDate")), DateFormat.ShortDate)
							End If

							If Not (IsDBNull(rowFENTENOCert.Item("cview_EndDate"))) Then
								.Cells("grdEndDate").Value = FormatDateTime(CDate(rowFENTENOCert.Item("cview_EndDate")), DateFormat.ShortDate)
							End If

							If Not (IsDBNull(rowFENTENOCert.Item("cview_NotifyDate"))) Then
								.Cells("grdNotifyDate").Value = FormatDateTime(CDate(rowFENTENOCert.Item("cview_NotifyDate")), DateFormat.GeneralDate)
							End If
							If Not (IsDBNull(rowFENTENOCert.Item("cview_LastScanDate"))) Then
								.Cells("grdLastScanDate").Value = FormatDateTime(CDate(rowFENTENOCert.Item("cview_LastScanDate")), DateFormat.GeneralDate)
							End If
							.Cells("grdHash").Value = rowFENTENOCert.Item("cview_hash")
						End With

					Next

				' Rows come from the ignore list, which has no host, alias, location or owner, so
				' those cells stay empty. Every row is shown as ignored.
				Case "Ignored Everywhere"
					For Each rowFENTENOCertToIgnore In datatblAllCerts.Rows

						'Add a row and get a pointer to the Cell object in it.
						iCurrentRowNumber = grdAllCertificates.Rows.Add
						rowCurrentCert = grdAllCertificates.Rows(iCurrentRowNumber)

						With rowCurrentCert
							.Cells("grdGUID").Value = rowFENTENOCertToIgnore("fenteno_ignore_GUID")
							.Cells("grdIssuedBy").Value = rowFENTENOCertToIgnore("fenteno_ignore_issuedby").ToString
							.Cells("grdIssuedTo").Value = rowFENTENOCertToIgnore("fenteno_ignore_issuedto").ToString
							.Cells("grdIssuer").Value = rowFENTENOCertToIgnore("fenteno_ignore_issuer").ToString
							.Cells("grdSubject").Value = rowFENTENOCertToIgnore("fenteno_ignore_subject").ToString
							.Cells("grdAlgorithm").Value = rowFENTENOCertToIgnore("fenteno_ignore_algorithm").ToString
							.Cells("grdIgnored").Value = True
							.Cells("grdStartDate").Value = FormatDateTime(CDate(rowFENTENOCertToIgnore("fenteno_ignore_NotBeforeDate")), DateFormat.ShortDate)
							.Cells("grdEndDate").Value = FormatDateTime(CDate(rowFENTENOCertToIgnore("fenteno_ignore_NotAfterDate")), DateFormat.ShortDate)
							.Cells("grdHash").Value = rowFENTENOCertToIgnore("fenteno_ignore_hash")

						End With
					Next


			End Select


		Catch ex As Exception
			' The rows added before the error stay on screen. Execution goes on, so bLoading is
			' still cleared and colors are set.
			logger.Error("Error adding certificate to view: ", ex)
			MsgBox("Error adding certificates to view: " & ex.Message, MsgBoxStyle.Critical, "Add certificates to view failed")
		End Try

		grdAllCertificates.ClearSelection()
		bLoading = False

		'set highlighting
		subSetRowColors()

		'we may just have clicked the next/prev page button, so check if it should be enabled
		subEnableDisableNextPreviousPage()

		'If there is nothing to save then disable the Save Button
		If grdAllCertificates.Rows.Count > 0 Then
			' Save is enabled only when the page has at least one row.
			SaveToolStripMenuItem.Enabled = True
		Else
			SaveToolStripMenuItem.Enabled = False
		End If

	End Sub


	''' <summary>
	''' Colors each row by days until expiry. One day or less, including past dates, is pink. Up to
	''' iStartNotify days is yellow. Other rows keep the default color. The pink case is tested
	''' first, so expired rows never turn yellow.
	''' </summary>
	Public Sub subSetRowColors()

		Dim iNumDaysFromExpire As Long
		For Each rowInView As DataGridViewRow In grdAllCertificates.Rows
			' The end date is read back from the short-date text in the grid, so its time of day
			' is midnight. Example: a certificate ending tomorrow gives 1 and is pink.
			iNumDaysFromExpire = DateDiff(DateInterval.Day, Now(), CDate(rowInView.Cells("grdEndDate").Value))
			Select Case iNumDaysFromExpire
				Case Is <= 1
					rowInView.DefaultCellStyle.BackColor = Color.LightPink
				Case Is <= iStartNotify
					rowInView.DefaultCellStyle.BackColor = Color.Yellow
			End Select
		Next
	End Sub
End Class
