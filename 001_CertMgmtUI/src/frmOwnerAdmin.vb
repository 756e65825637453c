' Lets a user list, view, add, change and delete the owners held in the fenteno_Owner table, with
' the form taking its look and help file from frmManageCertificates. Picking a name in the list
' reads that owner's row into the text boxes. Whether txtOwnerID holds a value decides whether the
' main button adds or updates. Text changes in the username, ID and email boxes all run
' subEnableDisableButtons, so button state follows the fields rather than the handlers that fill
' them. A successful save or delete clears the fields and reloads the list, which puts the form
' back into add mode.
Option Explicit On
''' <summary>
''' Admin screen for certificate owners. Each database action opens a connection, uses it and
''' closes it again before returning.
''' </summary>
Public Class frmOwnerAdmin
    ''' <summary>
    ''' Reused by the delete and selection handlers; it is opened and closed inside each one and
    ''' never stays open between them. The save keeps its own, as its DoEvents may run them.
    ''' </summary>
    Dim connDB As Data.Odbc.OdbcConnection = Nothing

    Private Sub frmOwnerAdmin_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSaveFormInfo(Me) 'Save the last form location information

        ' The splitter position is stored apart from the form placement and is restored by
        ' subLoadFormSplitter on the next load.
        subSaveFormSplitter(Me, SplitContainer1)
    End Sub

    Private Sub frmOwnerAdmin_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Colours, icon and help namespace are read from frmManageCertificates at each load, so
        ' this screen takes on the main window's look.
        Me.Icon = frmManageCertificates.Icon
        Me.BackColor = frmManageCertificates.BackColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        lstOwnerList.BackColor = frmManageCertificates.lstCertView.BackColor
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace

        ' Placement is restored before the splitter, in the same order the closing handler saves
        ' them. The list is filled last, so owner names are present before the user can pick one.
        subLoadFormInfo(Me)
        subLoadFormSplitter(Me, SplitContainer1)
        subGetAllOwners(lstOwnerList, False)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clear all of the fields on the form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub subClearFields()
        ' Clearing txtOwnerID fires its TextChanged handler, which turns Delete off and sets the
        ' main button back to Add. Clearing the username and email boxes runs the Add check again.
        txtOwnerID.Clear()
        txtOwnerEmailAddress.Clear()
        txtOwnerFirstName.Clear()
        txtOwnerLastName.Clear()
        txtOwnerUserName.Clear()
        txtOwnerPhoneNumber.Clear()
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        subClearFields()
    End Sub

    ''' <summary>
    ''' Add or update the owner into the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Function fcnAddUpdateOwner() As Boolean
        ' The result keeps its default False on every path except a successful Update, including a
        ' refused duplicate, a connection that is not open and any exception; btnAddUpdate_Click
        ' depends on this.
        Dim connDB As Data.Odbc.OdbcConnection = Nothing
        Dim dtConfig As New DataTable
        Dim dtaConfig As New Data.Odbc.OdbcDataAdapter
        Dim cbConfig As Data.Odbc.OdbcCommandBuilder = Nothing
        Dim drConfig As DataRow = Nothing
        Cursor.Current = Cursors.WaitCursor

        ' A new owner, or an owner renamed from the name selected in the list, is checked against
        ' the names currently in the list.
        If txtOwnerID.Text.Length = 0 Or txtOwnerUserName.Text <> lstOwnerList.Text Then
            ' lstOwnerList.Text is the selected item's text. Editing the selected owner alice and
            ' keeping that name skips this loop, since the name would match alice itself. Renaming
            ' alice to bob when bob is already listed stops here. The check is made against the
            ' loaded list, not the database.
            For intIndex As Integer = 0 To lstOwnerList.Items.Count - 1
                If lstOwnerList.Items(intIndex).ToString = txtOwnerUserName.Text Then
                    MsgBox("That username already exists,please choose another username!", vbExclamation, "User already exists")
                    Exit Function
                End If
            Next
        End If

        Try
            'Open a dataset to get all the owners information
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                ' The state is compared by its enum name. A connection that is not open leaves the
                ' function with False and no message from this function.
                If connDB.State.ToString = "Open" Then
                    Application.DoEvents()
                    If txtOwnerID.Text.Length > 0 Then
                        'Update this owner
                        dtaConfig = New Data.Odbc.OdbcDataAdapter("Select fenteno_owner_GUID,fenteno_owner_Name,fenteno_owner_FirstName," _
                                                               & "fenteno_owner_LastName,fenteno_owner_Email,fenteno_owner_Phone from fenteno_Owner where fenteno_owner_GUID=?", connDB)
                        ' ODBC binds parameters by position to the ? marker, so the @OwnerID name
                        ' is only a label here.
                        dtaConfig.SelectCommand.Parameters.AddWithValue("@OwnerID", txtOwnerID.Text)
                        ' When Update runs, the command builder derives the UPDATE and INSERT
                        ' commands from this select. That needs the GUID column selected as a key,
                        ' even though the form never writes to it.
                        cbConfig = New Data.Odbc.OdbcCommandBuilder(dtaConfig)
                        dtaConfig.Fill(dtConfig)
                        ' If no row has this GUID, Rows(0) throws; the outer Catch logs and shows
                        ' it and nothing is saved.
                        drConfig = dtConfig.Rows(0)
                    Else
                        'Add owner to database
                        dtaConfig = New Data.Odbc.OdbcDataAdapter("Select fenteno_owner_GUID,fenteno_owner_Name,fenteno_owner_FirstName," _
                                                               & "fenteno_owner_LastName,fenteno_owner_Email,fenteno_owner_Phone from fenteno_Owner", connDB)
                        cbConfig = New Data.Odbc.OdbcCommandBuilder(dtaConfig)
                        ' Filling the whole table gives NewRow its column schema, so every
                        ' existing owner is loaded even though only the new row is saved.
                        dtaConfig.Fill(dtConfig)
                        ' This code does not set the new row's GUID column.
                        drConfig = dtConfig.NewRow()
                    End If

                    With drConfig
                        .Item("fenteno_owner_Name") = txtOwnerUserName.Text
                        .Item("fenteno_owner_FirstName") = txtOwnerFirstName.Text
                        .Item("fenteno_owner_LastName") = txtOwnerLastName.Text
                        .Item("fenteno_owner_Email") = txtOwnerEmailAddress.Text
                        .Item("fenteno_owner_Phone") = txtOwnerPhoneNumber.Text

                        ' A row from Fill is already in the table and becomes Modified when its
                        ' items change. Only a NewRow has to be added, or Update would insert
                        ' nothing.
                        If txtOwnerID.Text.Length = 0 Then
                            dtConfig.Rows.Add(drConfig)
                        End If

                        ' A failed save is shown to the user but not logged. Other errors reach
                        ' the outer Catch, which logs and shows them.
                        Try
                            dtaConfig.Update(dtConfig)
                            fcnAddUpdateOwner = True
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End With

                    ' These objects are released only when the connection opened. The connection
                    ' itself is closed in the Finally below.
                    dtConfig.Dispose()
                    dtConfig = Nothing
                    drConfig = Nothing
                    dtaConfig.Dispose()
                    dtaConfig = Nothing
                    cbConfig.Dispose()
                    cbConfig = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error setting owner information.", ex)
            MsgBox("The owner was not saved: " & ex.Message, vbExclamation, "Save failed")
        Finally
            ' This runs on every exit from the Try, including a Fill or Rows(0) that throws.
            If Not IsNothing(connDB) Then clsCertInfo.subCloseDBConnection(connDB, logger)
        End Try
        Cursor.Current = Cursors.Default
    End Function

    Private Sub btnAddUpdate_Click(sender As Object, e As EventArgs) Handles btnAddUpdate.Click
        ' The fields are cleared and the list reloaded only once the owner is saved; a save
        ' refused as a duplicate or failed keeps what was entered.
        If Not fcnAddUpdateOwner() Then Exit Sub
        subClearFields()
        subGetAllOwners(lstOwnerList, False)
    End Sub

    ''' <summary>
    ''' Delete the currently selected owner from the database
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim blnSuccess As Boolean = False
        ' Only a list selection fills in the owner ID. With no ID, or when the user answers No,
        ' the status reads Delete cancelled.
        If txtOwnerID.Text.Length > 0 Then
            If MsgBox("Are you sure you want to delete the selected Owner?", vbYesNo, "Delete selected Owner") = vbYes Then
                Try
                    connDB = clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connDB) Then
                        If connDB.State.ToString = "Open" Then
                            ' Single quotes in the ID are doubled so the value stays one SQL
                            ' string literal; an ID of ab'c becomes 'ab''c'.
                            blnSuccess = clsCertInfo.fcnDeleteFromDB(connDB, "Delete from fenteno_owner where fenteno_owner_GUID='" & txtOwnerID.Text.Replace("'", "''") & "'", logger)
                            If blnSuccess Then
                                stsLabel.Text = "Deleted"
                                ' The list is reloaded before the fields are cleared, so the
                                ' deleted name is gone by the time the form returns to add mode.
                                subGetAllOwners(lstOwnerList, False)
                                subClearFields()
                            Else
                                stsLabel.Text = "Delete failed"
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Errors here are only logged, and the status text is left as it was.
                    logger.Error("Error deleting owner from database.", ex)
                Finally
                    If Not IsNothing(connDB) Then clsCertInfo.subCloseDBConnection(connDB, logger)
                End Try
            Else
                stsLabel.Text = "Delete cancelled"
            End If
        Else
            stsLabel.Text = "Delete cancelled"
        End If
    End Sub

    Private Sub lstOwnerList_MouseHover(sender As Object, e As EventArgs) Handles lstOwnerList.MouseHover
        stsLabel.Text = "Select owner to manage"
    End Sub

    Private Sub lstOwnerList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOwnerList.SelectedIndexChanged
        Dim dta As Data.DataTable

        ' A SelectedIndex of -1 means nothing is selected, so no lookup runs.
        If lstOwnerList.SelectedIndex > -1 Then
            ' The fields are cleared first, so a name not found in the database leaves the form
            ' empty and in add mode rather than showing the previous owner.
            subClearFields()
            Try
                connDB = clsCertInfo.fcnOpenDBConnection(logger)
                If Not IsNothing(connDB) Then
                    If connDB.State.ToString = "Open" Then
                        'Get owner information from the database
                        dta = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_GUID,fenteno_owner_Name,fenteno_owner_FirstName," _
                                                                & "fenteno_owner_LastName,fenteno_owner_Email,fenteno_owner_Phone from fenteno_Owner" _
                                                                & " Where fenteno_owner_Name='" & lstOwnerList.Items(lstOwnerList.SelectedIndex).ToString.Replace("'", "''") & "'", logger)
                        If Not IsNothing(dta) Then
                            If dta.Rows.Count > 0 Then
                                ' Setting txtOwnerID switches the button to Update and enables
                                ' Delete through its TextChanged handler. Whether Add/Update is
                                ' enabled settles once the email box is filled below.
                                txtOwnerID.Text = (dta.Rows(0)("fenteno_owner_GUID").ToString)
                                txtOwnerUserName.Text = dta.Rows(0)("fenteno_owner_Name").ToString
                                txtOwnerFirstName.Text = dta.Rows(0)("fenteno_owner_FirstName").ToString
                                txtOwnerLastName.Text = dta.Rows(0)("fenteno_owner_LastName").ToString
                                txtOwnerEmailAddress.Text = dta.Rows(0)("fenteno_owner_Email").ToString
                                txtOwnerPhoneNumber.Text = dta.Rows(0)("fenteno_owner_Phone").ToString
                            End If
                        Else
                            ' A table of Nothing is reported as a connection problem. An empty
                            ' table leaves the fields blank with no message.
                            MsgBox("There was a problem connecting to the database", vbOKOnly, "Database connection failed")
                        End If

                        If Not IsNothing(dta) Then dta.Dispose()
                        dta = Nothing
                    End If
                End If
            Catch ex As Exception
                logger.Error("Error retrieving owner information.", ex)
            Finally
                If Not IsNothing(connDB) Then clsCertInfo.subCloseDBConnection(connDB, logger)
            End Try
        End If
    End Sub

    Private Sub txtOwnerUserName_MouseHover(sender As Object, e As EventArgs) Handles txtOwnerUserName.MouseHover
        stsLabel.Text = "Enter the username for the owner"
    End Sub

    ''' <summary>
    ''' The username, ID and email boxes each run this check, so the buttons follow typing, list
    ''' selection and clearing alike.
    ''' </summary>
    Private Sub txtOwnerUserName_TextChanged(sender As Object, e As EventArgs) Handles txtOwnerUserName.TextChanged
        subEnableDisableButtons()
    End Sub

    Public Sub subEnableDisableButtons()
        ' And evaluates both sides, so fcnIsValidEmail runs on every call. For example, username
        ' jdoe with an address that fcnIsValidEmail rejects keeps Add/Update disabled until the
        ' address passes.
        If txtOwnerUserName.Text.Length > 0 And clsCertInfo.fcnIsValidEmail(txtOwnerEmailAddress.Text) = True Then
            btnAddUpdate.Enabled = True
        Else
            btnAddUpdate.Enabled = False
        End If

        ' The mode depends only on whether an ID is present: a selected owner shows Update with
        ' Delete on, and a cleared form shows Add with Delete off.
        If txtOwnerID.Text.Length > 0 Then
            btnDelete.Enabled = True
            btnAddUpdate.Text = "Update"
        Else
            btnDelete.Enabled = False
            btnAddUpdate.Text = "Add"
        End If
    End Sub

    Private Sub txtOwnerID_TextChanged(sender As Object, e As EventArgs) Handles txtOwnerID.TextChanged
        subEnableDisableButtons()
    End Sub

    Private Sub txtOwnerEmailAddress_MouseHover(sender As Object, e As EventArgs) Handles txtOwnerEmailAddress.MouseHover
        stsLabel.Text = "Enter the email address to send notifications to"
    End Sub

    Private Sub txtOwnerEmailAddress_TextChanged(sender As Object, e As EventArgs) Handles txtOwnerEmailAddress.TextChanged
        subEnableDisableButtons()
    End Sub

    Private Sub txtOwnerFirstName_MouseHover(sender As Object, e As EventArgs) Handles txtOwnerFirstName.MouseHover
        stsLabel.Text = "Enter the first name of the owner"
    End Sub

    Private Sub txtOwnerLastName_MouseHover(sender As Object, e As EventArgs) Handles txtOwnerLastName.MouseHover
        stsLabel.Text = "Enter the last name of the owner"
    End Sub

    Private Sub txtOwnerPhoneNumber_MouseHover(sender As Object, e As EventArgs) Handles txtOwnerPhoneNumber.MouseHover
        stsLabel.Text = "Enter the phone number for the owner"
    End Sub

    Private Sub btnAddUpdate_MouseHover(sender As Object, e As EventArgs) Handles btnAddUpdate.MouseHover
        ' Relies on the caption set by subEnableDisableButtons to tell add mode from update mode.
        If btnAddUpdate.Text = "Add" Then
            stsLabel.Text = "Add owner"
        Else
            stsLabel.Text = "Update owner"
        End If
    End Sub

    Private Sub btnClear_MouseHover(sender As Object, e As EventArgs) Handles btnClear.MouseHover
        stsLabel.Text = "Clears all fields"
    End Sub

    Private Sub btnDelete_MouseHover(sender As Object, e As EventArgs) Handles btnDelete.MouseHover
        stsLabel.Text = "Delete the selected owner"
    End Sub
End Class
