' Exports the certificate grid to CSV and wires the form's menus, hover hints and keys to status
' text, help and outside launches. Export either writes the page shown in grdAllCertificates or
' fetches every page in turn and appends each one. Both export paths open file number 1 and then
' call subSaveHeaders and subSaveResults, which write to that same number, so it must be open
' before they run and closed after. The status label stsLabel reports progress for the save
' methods and shows the hover hints.
Imports System.Net

Partial Public Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes only the rows currently loaded in the grid: one header line, then the rows of the
    ''' page on screen.
    ''' </summary>
    Public Sub subSavePageResults()
        'Save CSV to flat file

        SaveFileDialog1.Filter = "CSV|*.csv"

        ' If the dialog is cancelled, nothing is opened and the cursor and status text stay as
        ' they were.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor

            stsLabel.Text = "Saving Results..."

            'Write to file
            ' A file that can't be opened or written is reported; the file and the cursor are
            ' released either way.
            Try
                ' OpenMode.Output replaces any existing file at that path. The number 1 must match
                ' the file number the two helper calls write to.
                FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output, OpenAccess.Write)
                subSaveHeaders(Me.grdAllCertificates)
                subSaveResults(Me.grdAllCertificates)
                stsLabel.Text = "Results saved to " & SaveFileDialog1.FileName
            Catch ex As Exception
                logger.Error("Error saving results.", ex)
                MsgBox("Error saving results: " & ex.Message, MsgBoxStyle.Critical, "Save results failed")
            Finally
                FileClose(1)
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Exports the full result set by walking page numbers 1 to lngTotalPages, loading each page
    ''' into the grid and appending its rows. For example, with 3 pages the file gets the headers,
    ''' then the rows of pages 1, 2 and 3 in order. If lngTotalPages is 0, the loop never runs and
    ''' the file is left empty.
    ''' </summary>
    Private Sub subSaveAllResults()
        'Save CSV to flat file

        SaveFileDialog1.Filter = "CSV|*.csv"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor

            stsLabel.Text = "Saving Results..."

            'Write to file
            Try
                FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output, OpenAccess.Write)

                Dim i As Long

                For i = 1 To lngTotalPages
                    ' The page number is set in txtCurrentPage before each fetch. When the loop
                    ' ends, the grid and the page box show the last page, not the page the user
                    ' was on.
                    Me.txtCurrentPage.Text = i
                    subGetNextPageOfCertificates("")
                    ' Headers are written on the first pass only, so the file has a single header
                    ' line followed by the rows of every page.
                    If i = 1 Then subSaveHeaders(Me.grdAllCertificates)
                    subSaveResults(Me.grdAllCertificates)
                Next

                stsLabel.Text = "Results saved to " & SaveFileDialog1.FileName
            Catch ex As Exception
                logger.Error("Error saving results.", ex)
                MsgBox("Error saving results: " & ex.Message, MsgBoxStyle.Critical, "Save results failed")
            Finally
                FileClose(1)
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewLogToolStripMenuItem.Click
        ' Activate brings the log window to the front even if it was already open behind this
        ' form.
        frmCMLog.Show()
        frmCMLog.Activate()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim ipTest As IPAddress = Nothing
        ' IPAddress.Parse accepts IPv4 or IPv6 text and throws on anything else, which is shown.
        ' The message prefix is fixed, so IPv4 input is still shown in its IPv4 form.
        Try
            ipTest = IPAddress.Parse(txtTest.Text)
            MsgBox("IPv6:" & ipTest.ToString)
        Catch ex As FormatException
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TotalResultSetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalResultSetToolStripMenuItem.Click
        ' Only a Yes answer starts the full export, because it refetches every page.
        If MsgBox("Are you sure? (Large result sets can take a while to save)", MsgBoxStyle.YesNo, "Save full result set") = MsgBoxResult.Yes Then
            subSaveAllResults()
        End If
    End Sub

    Private Sub CurrentPageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentPageToolStripMenuItem.Click
        subSavePageResults()
    End Sub

    Private Sub grdAllCertificates_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAllCertificates.CellContentClick
        stsLabel.Text = "Certificate Selected"
    End Sub

    Private Sub btnDeleteSelectedCerts_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteSelectedCerts.MouseHover
        stsLabel.Text = "Deleted selected certificates"
    End Sub

    Private Sub btnUpdate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.MouseHover
        stsLabel.Text = "Save changes to selected certificates"
    End Sub

    Private Sub lblScanList_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblScanList.MouseHover
        stsLabel.Text = "Manage scan jobs"
    End Sub

    Private Sub lnklblScheduleProcessEngine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblScheduleProcessEngine.MouseHover
        stsLabel.Text = "Manage certificate processing and email notification schedules"
    End Sub

    Private Sub lnklblAdminNotifications_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblAdminNotifications.MouseHover
        stsLabel.Text = "Configure email notification server and message"
    End Sub

    Private Sub lnklblAdminOwners_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblAdminOwners.MouseHover
        stsLabel.Text = "Manage certificate owners"
    End Sub

    Private Sub lnklblManageKeystorePwds_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblManageKeystorePwds.MouseHover
        stsLabel.Text = "Manage JAVA keystore passwords"
    End Sub

    Private Sub lnklblAgents_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblAgents.MouseHover
        stsLabel.Text = "Manage certficate collectors for retrieving certificates"
    End Sub

    Private Sub lnklblAdminHosts_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnklblAdminHosts.MouseHover
        stsLabel.Text = "Manage the list of hosts scanned for certificates"
    End Sub

    Private Sub grdAllCertificates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdAllCertificates.KeyDown
        ' Delete only acts through the button when the button is enabled, so the key can never
        ' delete when the button itself is unavailable.
        If e.KeyCode = Keys.Delete And btnDeleteSelectedCerts.Enabled Then
            btnDeleteSelectedCerts.PerformClick()
        End If
    End Sub

    Private Sub cmbOwner_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbOwner.SelectedIndexChanged
        ' The owner change is flagged only when one certificate is loaded (its GUID label is
        ' filled) or the host box shows the multiple-selection text. Other selection changes leave
        ' the flag alone, and the flag is never cleared here.
        If Me.lblGUID.Text.Length > 0 Or txtHost.Text = "Multiple Certificates selected" Then bOwnerChanged = True
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        ' The help file named by HelpProvider1.HelpNamespace is opened at its table of contents.
        Help.ShowHelp(Me, Me.HelpProvider1.HelpNamespace, HelpNavigator.TableOfContents, Nothing)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, Me.HelpProvider1.HelpNamespace)
    End Sub

    Private Sub SolroVikToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SolroVikToolStripMenuItem.Click
        Try
            ' The address is passed to the shell, which opens it with the default handler. Any
            ' failure to launch is swallowed without a message.
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(strCompanyWebSite))
        Catch ex As Exception
            'Just nothing...
        End Try
    End Sub

    Private Sub ContactUsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContactUsToolStripMenuItem.Click
        Try
            ' Builds a mailto link with a fixed subject so the default mail program opens a new
            ' message. Launch failures are ignored, as above.
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("mailto:" & strEmailContact & "?Subject=SSL Certificate Management"))
        Catch ex As Exception
            'Just nothing...
        End Try
    End Sub

    Private Sub btnTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest2.Click

        ' Clears the form-level bLoopTrue flag. This handler does nothing else.
        bLoopTrue = False

    End Sub
End Class
