' Keeps a list of keystore passwords in the smnswr_keystorepwds table, keyed by GUID, with the
' password column stored through clsCertInfo.fcnEncrypt. Each database action opens its own ODBC
' connection and closes it in a Finally block. Selecting a grid row puts its GUID and password
' into the edit fields, and the field TextChanged handlers then update the button states. After a
' save or delete, subGetKeystorePasswords reloads the grid and clears the fields. The Show
' Passwords checkbox decides whether the grid's password column holds plaintext or stored
' ciphertext.
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.ControlChars
Public Class frmPasswords
    ''' <summary>
    ''' True only while the Load handler runs, so the CellEnter, CellClick and TextChanged handlers
    ''' return early while saved layout is applied and the grid is filled.
    ''' </summary>
    Public bLoading As Boolean = False
    ''' <summary>
    ''' Used by the add and delete handlers, each of which opens it and closes it in its Finally.
    ''' subGetKeystorePasswords uses a connection of its own, so a reload inside them leaves it alone.
    ''' </summary>
    Dim connDB As OdbcConnection = Nothing

    Private Sub frmPasswords_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save the last size/position of this Form
        subSaveFormInfo(Me)
    End Sub

    Private Sub frmPasswords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.Resources.Lock_Cert
        ' Colours, grid background, status strip and help file are copied from the default
        ' instance of frmManageCertificates so this dialog matches it.
        Me.BackColor = frmManageCertificates.BackColor
        Me.grdKeystorePasswords.BackgroundColor = frmManageCertificates.grdAllCertificates.BackgroundColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        'Get last size/position of this Form
        bLoading = True
        subLoadFormInfo(Me)
        subGetKeystorePasswords()
        bLoading = False
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        stsLabel.Text = "Saving Password"

        Try
            ' Uses the shared connDB field, not a local one, so the Finally below closes whatever
            ' this call opened.
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                ' Compares the ConnectionState enum name, so any state other than Open skips the
                ' save silently.
                If connDB.State.ToString = "Open" Then
                    'Create new row in database and insert new data; if the record exists, it just gets updated
                    Dim oDBAdapterFrom As New OdbcDataAdapter("Select smnswr_pwds_GUID,smnswr_pwds_Passwords from smnswr_keystorepwds where smnswr_pwds_GUID=?", connDB)
                    ' ODBC binds "?" markers by position, so the "@GUID" name is only a label.
                    oDBAdapterFrom.SelectCommand.Parameters.AddWithValue("@GUID", lblPasswordGUID.Text)
                    ' The builder derives INSERT and UPDATE commands from this SELECT, and Update
                    ' below uses them; the GUID column in the SELECT is what an UPDATE can match
                    ' on.
                    Dim oCmdBldr As New OdbcCommandBuilder(oDBAdapterFrom)
                    Dim DS As New DataTable
                    oDBAdapterFrom.Fill(DS)
                    If DS.Rows.Count = 0 Then
                        ' On a new row, only the password column is assigned here.
                        Dim DR As DataRow = DS.Rows.Add
                        DR("smnswr_pwds_Passwords") = clsCertInfo.fcnEncrypt(txtPassword.Text, logger)
                    Else
                        Dim DR As DataRow = DS.Rows(0)
                        DR("smnswr_pwds_Passwords") = clsCertInfo.fcnEncrypt(txtPassword.Text, logger)
                    End If
                    ' The inner Try reports a failed Update in the status bar and still lets the
                    ' cleanup and grid reload run.
                    Try
                        oDBAdapterFrom.Update(DS)
                        stsLabel.Text = "Password saved"
                    Catch ex As Exception
                        logger.Error("Password save failed: ", ex)
                        stsLabel.Text = "Password save failed"
                    End Try

                    DS.Dispose()
                    DS = Nothing
                    oDBAdapterFrom.Dispose()
                    oDBAdapterFrom = Nothing
                    oCmdBldr.Dispose()
                    oCmdBldr = Nothing
                    ' The reload shows the saved value and already clears the fields; focus moves
                    ' to the password box before the second clear.
                    subGetKeystorePasswords()
                    txtPassword.Focus()
                    subClearFields()
                End If
            End If
        Catch ex As Exception
            logger.Error("Error saving password.", ex)
        Finally
            ' close the DB connection
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    Public Sub subGetKeystorePasswords()
        ' Rows are cleared before connecting, so a failed query leaves an empty grid rather than
        ' stale rows.
        grdKeystorePasswords.Rows.Clear()
        Dim connDB As OdbcConnection = Nothing
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then
                    Dim dtPasswords As New DataTable
                    dtPasswords = clsCertInfo.fcnPullDataFromDB(connDB, "Select smnswr_pwds_GUID,smnswr_pwds_Passwords from smnswr_keystorepwds", logger)

                    For Each dr As DataRow In dtPasswords.Rows
                        ' When checked, the grid holds decrypted text; otherwise it holds the
                        ' stored value unchanged. CellEnter and the checkbox toggle both depend on
                        ' this.
                        If chkShowPasswords.Checked Then
                            grdKeystorePasswords.Rows.Add(dr.Item("smnswr_pwds_GUID"), clsCertInfo.fcnDecrypt(dr.Item("smnswr_pwds_Passwords"), logger))
                        Else
                            grdKeystorePasswords.Rows.Add(dr.Item("smnswr_pwds_GUID"), dr.Item("smnswr_pwds_Passwords"))
                        End If
                    Next
                    ' Without ClearSelection, a highlighted row could disagree with the emptied
                    ' edit fields.
                    grdKeystorePasswords.ClearSelection()
                    subClearFields()
                    dtPasswords.Dispose()
                    dtPasswords = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving keystore passwords.", ex)
        Finally
            ' close the DB connection
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim bAns As Boolean
        If MsgBox("Are you sure you want to delete this password?", MsgBoxStyle.YesNo, "Delete password") = MsgBoxResult.Yes Then
            Try
                connDB = clsCertInfo.fcnOpenDBConnection(logger)
                If Not IsNothing(connDB) Then
                    If connDB.State.ToString = "Open" Then
                        ' The GUID is written into the SQL text with each single quote doubled, so
                        ' ab'c becomes 'ab''c'.
                        bAns = clsCertInfo.fcnDeleteFromDB(connDB, "Delete from smnswr_keystorepwds where smnswr_pwds_GUID ='" & Replace(lblPasswordGUID.Text, "'", "''") & "'", logger)
                        If bAns = True Then
                            subGetKeystorePasswords()
                            txtPassword.Focus()
                            subClearFields()
                            stsLabel.Text = "Deleted!"
                        Else
                            ' The GUID and password stay in the fields, so the delete can be tried
                            ' again.
                            stsLabel.Text = "Not Deleted!"
                        End If
                    End If
                End If
            Catch ex As Exception
                logger.Error("Error deleting selected password.", ex)
            Finally
                ' close the DB connection
                If Not IsNothing(connDB) Then
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                End If
            End Try
        End If
    End Sub

    Public Sub subClearFields()
        lblPasswordGUID.Text = ""
        txtPassword.Clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkShowPasswords_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPasswords.CheckedChanged
        ' Converts the loaded cells in place instead of reloading from the database; each checkbox
        ' change runs every cell through fcnDecrypt or fcnEncrypt once.
        If chkShowPasswords.Checked Then
            For Each row As DataGridViewRow In grdKeystorePasswords.Rows
                row.Cells("colPassword").Value = clsCertInfo.fcnDecrypt(row.Cells("colPassword").Value, logger)
            Next
        Else
            For Each row As DataGridViewRow In grdKeystorePasswords.Rows
                row.Cells("colPassword").Value = clsCertInfo.fcnEncrypt(row.Cells("colPassword").Value, logger)
            Next
        End If
    End Sub

    Public Sub subEnableDisableButtons()
        ' Example: an empty GUID with the text "x" gives "Add" enabled and Delete disabled; a
        ' selected row with an empty password gives "Update" disabled and Delete enabled.
        If lblPasswordGUID.Text.Length > 0 Then 'Selected existing, so show "Update"
            btnAdd.Text = "Update"
            btnDelete.Enabled = True
        Else
            btnAdd.Text = "Add" 'User wishes to enter a new record
            btnDelete.Enabled = False
        End If

        If txtPassword.Text.Length > 0 Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        'Clear fields
        txtPassword.Focus()
        subClearFields()
        grdKeystorePasswords.ClearSelection()
    End Sub

    ' CellClick too: Mono raises no CellEnter when the grid gets focus, so the row that is already current could not be chosen.
    Private Sub grdKeystorePasswords_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdKeystorePasswords.CellEnter, grdKeystorePasswords.CellClick
        ' Also runs for CellClick, so clicking the current row again reloads the fields from the
        ' grid.
        If bLoading Then GoTo get_out
        'User selected a row...show selected attributes in fields
        If e.RowIndex > -1 Then
            lblPasswordGUID.Text = grdKeystorePasswords.Rows(e.RowIndex).Cells("colGUID").Value
            If chkShowPasswords.Checked Then
                txtPassword.Text = grdKeystorePasswords.Rows(e.RowIndex).Cells("colPassword").Value
            Else
                ' When unchecked, the grid holds ciphertext, so it is decrypted here; the textbox
                ' always shows plaintext, which btnAdd encrypts before saving.
                txtPassword.Text = clsCertInfo.fcnDecrypt(grdKeystorePasswords.Rows(e.RowIndex).Cells("colPassword").Value, logger)
            End If
            ' Enabled directly as well as through the GUID TextChanged handler, which does not
            ' fire when the same GUID is selected again.
            btnDelete.Enabled = True
        End If
get_out:
    End Sub

    Private Sub lblPasswordGUID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPasswordGUID.TextChanged
        ' Keeps button states from changing while the form loads; once loading ends, any change to
        ' the GUID label updates them.
        If bLoading Then GoTo get_out
        Call subEnableDisableButtons()
get_out:
    End Sub

    Private Sub txtPassword_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.MouseHover
        stsLabel.Text = "Add or Modify the password"
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        If bLoading Then GoTo get_out
        ' The Add/Update button is enabled only while this box holds text.
        Call subEnableDisableButtons()
get_out:
    End Sub

    Private Sub grdKeystorePasswords_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdKeystorePasswords.MouseHover
        stsLabel.Text = "Select password to manage"
    End Sub

    Private Sub chkShowPasswords_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPasswords.MouseHover
        stsLabel.Text = "Select to show list of passwords in clear text"
    End Sub

    Private Sub btnAdd_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.MouseHover
        ' Reads the caption set by subEnableDisableButtons to decide which hint to show.
        If btnAdd.Text = "Add" Then
            stsLabel.Text = "Add password to list"
        Else
            stsLabel.Text = "Update password in list"
        End If

    End Sub

    Private Sub btnClear_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.MouseHover
        stsLabel.Text = "Clear the password field to add a new password"
    End Sub

    Private Sub btnDelete_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.MouseHover
        stsLabel.Text = "Delete the selected password"
    End Sub

End Class
