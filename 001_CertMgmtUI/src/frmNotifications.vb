' Edits the e-mail notification settings and the notification run schedule kept in the database,
' one on each of two tab pages. Each database action opens a new connection into the shared connDB
' field, builds its own adapter and command builder over a fixed select, and closes the connection
' in a Finally block, so no connection stays open between clicks. The settings row is read once on
' load and read again just before saving, where only non-empty text boxes overwrite stored values.
' The 'NF' scheduler row is read when its tab page's handle is created or on Refresh, and it is
' inserted or updated on save. A test send turns the body into HTML and swaps the placeholder for
' a sample certificate table, while change handlers enable the save and test buttons only while
' their required inputs are present.
Imports System.Net.Mail
Imports System.Data.Odbc
Public Class frmNotifications
    ''' <summary>
    ''' Holds the notification table only while Load or Save runs. Load fills it, then disposes it
    ''' and sets it to Nothing, and Save builds a new one each time, so no other method can rely on
    ''' it holding data.
    ''' </summary>
    Private datatblNotification As DataTable = New DataTable
    ''' <summary>
    ''' Created fresh in Load and in Save, and released at the end of each, so it never carries
    ''' state from one call to the next.
    ''' </summary>
    Private dataadapter As OdbcDataAdapter
    ''' <summary>
    ''' Must be built on the same adapter before Update is called, because that is how the adapter
    ''' gets the INSERT and UPDATE commands it lacks.
    ''' </summary>
    Private cmdbldrNotify As OdbcCommandBuilder
    ''' <summary>
    ''' Shared by every database method. Each one assigns a newly opened connection here and closes
    ''' it in its own Finally.
    ''' </summary>
    Private connDB As OdbcConnection = Nothing
    ''' <summary>
    ''' Runs on every close path, including btnClose, since that button only calls Me.Close.
    ''' </summary>
    Private Sub frmNotifications_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'save the form information
        Call subSaveFormInfo(Me)
    End Sub

    Private Sub frmNotifications_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.Flying_Mail
        ' Takes its colours and help file from the main certificate form so this dialog matches
        ' it.
        Me.BackColor = frmManageCertificates.BackColor
        Me.TabPage1.BackColor = frmManageCertificates.BackColor
        Me.TabPage2.BackColor = frmManageCertificates.BackColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        Me.DateTimePicker3.CustomFormat = strDateTimePattern
        ' Joining the short date and short time drops the seconds, and the string is converted
        ' back to a Date in the current culture, so the picker starts at the current minute.
        ' subGetNFScheduledTimes overwrites this when a scheduler row exists.
        Me.DateTimePicker3.Value = (Now.ToShortDateString & " " & Now.ToShortTimeString)
        'read the registry and load the form's settings
        Call subLoadFormInfo(Me)
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            ' A Nothing or non-open connection skips the read without a message, and the controls
            ' keep their designer values.
            If IsNothing(connDB) = False Then
                If connDB.State.ToString = "Open" Then
                    ' OdbcCommandBuilder derives the INSERT and UPDATE commands from this select,
                    ' and it needs a key or unique column among the returned ones to build the
                    ' UPDATE. Keep fenteno_notify_GUID in the list, and keep the list in step
                    ' with the select in btnSave_Click.
                    Me.dataadapter = New OdbcDataAdapter("Select fenteno_notify_GUID,fenteno_notify_Server,fenteno_notify_Port,fenteno_notify_Timeout,fenteno_notify_From,fenteno_notify_Subject,fenteno_notify_Body,fenteno_notify_UseSSL,fenteno_notify_AuthRequired,fenteno_notify_AuthUser,fenteno_notify_AuthPassword,fenteno_notify_Frequency,fenteno_notify_Start from fenteno_notification", connDB)
                    Me.cmdbldrNotify = New OdbcCommandBuilder(dataadapter)
                    ' Only the first row is used, here and in btnSave_Click; any further rows are
                    ' ignored.
                    dataadapter.Fill(datatblNotification)
                    If datatblNotification.Rows.Count > 0 Then
                        ' Setting the text boxes fires their TextChanged handlers, so
                        ' subEnableDisableSaveButton re-evaluates the Save button as the stored
                        ' values arrive.
                        txtSMTPServer.Text = datatblNotification.Rows(0)("fenteno_notify_Server").ToString
                        txtSMTPPort.Text = datatblNotification.Rows(0)("fenteno_notify_Port").ToString
                        txtTimeout.Text = datatblNotification.Rows(0)("fenteno_notify_Timeout").ToString
                        txtFromAddress.Text = datatblNotification.Rows(0)("fenteno_notify_From").ToString
                        txtEmailSubject.Text = datatblNotification.Rows(0)("fenteno_notify_Subject").ToString
                        txtEmailBody.Text = datatblNotification.Rows(0)("fenteno_notify_Body").ToString
                        ' The stored flag is turned into text and then implicitly back into a
                        ' Boolean, so the column must hold a value whose text reads as True or
                        ' False. Anything else throws, and the Catch logs it, which leaves the
                        ' later fields unloaded.
                        chkSSLEnabled.Checked = datatblNotification.Rows(0)("fenteno_notify_UseSSL").ToString
                        chkAuthRequired.Checked = datatblNotification.Rows(0)("fenteno_notify_AuthRequired").ToString
                        txtAuthUsername.Text = datatblNotification.Rows(0)("fenteno_notify_AuthUser").ToString
                        ' An empty stored password skips decryption and leaves the box blank.
                        ' btnSave_Click likewise keeps the stored password when the box is left
                        ' blank.
                        If datatblNotification.Rows(0)("fenteno_notify_AuthPassword").ToString.Length > 0 Then
                            txtAuthPassword.Text = clsCertInfo.fcnDecrypt(datatblNotification.Rows(0)("fenteno_notify_AuthPassword").ToString, logger)
                        End If
                        ' The DBNull checks keep the updown controls at their designer values when
                        ' a column is empty. A stored number outside a control's Minimum to
                        ' Maximum range makes the assignment throw into the Catch.
                        If IsDBNull(datatblNotification.Rows(0)("fenteno_notify_Frequency")) = False Then
                            updownNFFrequency.Value = datatblNotification.Rows(0)("fenteno_notify_Frequency")
                        End If
                        If IsDBNull(datatblNotification.Rows(0)("fenteno_notify_Start")) = False Then
                            updownStartNotifying.Value = datatblNotification.Rows(0)("fenteno_notify_Start")
                        End If
                    End If
                    ' Everything except the connection is released here on success. The next save
                    ' builds its own table, adapter and builder rather than reusing these.
                    datatblNotification.Dispose()
                    datatblNotification = Nothing
                    dataadapter.Dispose()
                    dataadapter = Nothing
                    cmdbldrNotify.Dispose()
                    cmdbldrNotify = Nothing
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged. The form still opens, showing whichever fields were loaded
            ' before the failure.
            logger.Error("Error reading notification table: " & ex.Message)
        Finally
            'close db connection
            If IsNothing(connDB) = False Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Sends one message to the test address using the values currently in the form, saved or not,
    ''' rather than the stored row, so settings can be tried before saving.
    ''' </summary>
    Private Sub btnTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestEmail.Click
        'send test email
        Dim objSMTPCLient As New SmtpClient
        Dim objEMailMessage As New MailMessage
        Dim strExpiringCerts As String
        Dim strEmailBody As String
        Dim strTestBody As String
        Me.Cursor = Cursors.WaitCursor
        ' If any of these four boxes is empty, nothing is sent and no message appears. The button
        ' itself is enabled only by a valid test address, in txtToAddressTest_TextChanged.
        If Me.txtEmailBody.Text.Length > 0 And Me.txtFromAddress.Text.Length > 0 And Me.txtSMTPServer.Text.Length > 0 And Me.txtToAddressTest.Text.Length > 0 Then
            ' The sample table takes the place of the certificate list, with today's short date in
            ' the expiration column.
            strExpiringCerts = ("<table border=2><tr><th>Host</th><th>Path</th><th>Subject</th><th>Expiration Date</th></tr>")
            strExpiringCerts = strExpiringCerts & "<tr><td> Your Host Here</td><td>c:\your\certificate\path</td><td>Certificate Subject</td><td>" & FormatDateTime(Now, DateFormat.ShortDate) & "</td></tr></table>"
            strEmailBody = "<body>" & Me.txtEmailBody.Text & "</body>"
            ' Typed line breaks become <br> tags before the table goes in, so the table markup
            ' itself is untouched. Example: the body 'Hello', a line break, '<expiring
            ' certificates>' becomes '<body>Hello<br><table ...>...</table></body>'.
            strEmailBody = strEmailBody.Replace(vbCrLf, "<br>")
            ' The placeholder text must match exactly what btnCertsPlaceholder_Click inserts. A
            ' body without it is sent with no table.
            strTestBody = strEmailBody.Replace("<expiring certificates>", strExpiringCerts)
            ' The address, port and timeout conversions below throw on an empty or invalid entry, which
            ' the Catch reports like a failed send.
            Try
                With objEMailMessage
                    .From = New System.Net.Mail.MailAddress(Me.txtFromAddress.Text.Trim)
                    ' To.Add parses the text as one or more addresses and throws on a malformed
                    ' one, which the general Catch below reports.
                    .To.Add(Me.txtToAddressTest.Text.Trim)
                    .Subject = Me.txtEmailSubject.Text.Trim
                    .IsBodyHtml = True
                    .Body = strTestBody
                End With
                objSMTPCLient.Host = Me.txtSMTPServer.Text.Trim
                objSMTPCLient.Port = CInt(Me.txtSMTPPort.Text.Trim)
                If chkSSLEnabled.Checked = True Then
                    objSMTPCLient.EnableSsl = True
                Else
                    objSMTPCLient.EnableSsl = False
                End If
                'set authentication credentials
                If Me.chkAuthRequired.Checked = True Then
                    ' Credentials are assigned only when authentication is checked; otherwise the
                    ' client sends with none assigned.
                    objSMTPCLient.Credentials = New System.Net.NetworkCredential(Me.txtAuthUsername.Text, Me.txtAuthPassword.Text)
                End If
                ' The box holds seconds and SmtpClient.Timeout takes milliseconds, so an entry of
                ' 30 gives 30 × 1000 = 30000 ms.
                objSMTPCLient.Timeout = CDbl(Me.txtTimeout.Text) * 1000
                objSMTPCLient.Send(objEMailMessage)
                MsgBox("Test message sent!", MsgBoxStyle.OkOnly, "Send Email Successful")
            Catch x As SmtpException
                MsgBox("Test message send failed! " & x.Message, MsgBoxStyle.OkOnly, "Send Email Failed")
            Catch z As Exception
                MsgBox("Send failed! " & z.Message, MsgBoxStyle.OkOnly, "Send Failed")
            End Try
        End If
        ' Disposal sits outside the Try, so both objects are released whether the send succeeded,
        ' failed or was skipped.
        objEMailMessage.Dispose()
        objSMTPCLient.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the row again right before writing instead of reusing what Load read, so the adapter,
    ''' builder and the row's original values all belong to this call. Load has already disposed and
    ''' cleared the table field, so a new table is created below.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.statuslabel.Text = "Saving settings..."
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If IsNothing(connDB) = False Then
                If connDB.State.ToString = "Open" Then
                    Me.dataadapter = New OdbcDataAdapter("Select fenteno_notify_GUID,fenteno_notify_Server,fenteno_notify_Port,fenteno_notify_Timeout,fenteno_notify_From,fenteno_notify_Subject,fenteno_notify_Body,fenteno_notify_UseSSL,fenteno_notify_AuthRequired,fenteno_notify_AuthUser,fenteno_notify_AuthPassword,fenteno_notify_Frequency,fenteno_notify_Start from fenteno_notification", connDB)
                    Me.cmdbldrNotify = New OdbcCommandBuilder(dataadapter)
                    datatblNotification = New DataTable
                    dataadapter.Fill(datatblNotification)
                    Dim datarowDB As DataRow
                    'get the row from the dataset
                    If datatblNotification.Rows.Count > 0 Then
                        datarowDB = datatblNotification.Rows(0)
                    Else
                        ' With an empty table, a new row is appended in the Added state and Update
                        ' issues an INSERT for it. Otherwise the modified first row is written
                        ' with an UPDATE.
                        datarowDB = datatblNotification.Rows.Add()
                    End If
                    ' An empty text box leaves the stored value unchanged rather than clearing it.
                    ' For a newly added row, such columns stay DBNull.
                    If txtSMTPServer.Text.Length > 0 Then
                        datarowDB("fenteno_notify_Server") = txtSMTPServer.Text.Trim
                    End If
                    If txtSMTPPort.Text.Length > 0 Then
                        ' Port and timeout are stored from their text, and the DataRow converts
                        ' that text to the column's type, throwing into the Catch if it can't.
                        datarowDB("fenteno_notify_Port") = txtSMTPPort.Text.Trim
                    End If
                    If txtTimeout.Text.Length > 0 Then
                        datarowDB("fenteno_notify_Timeout") = txtTimeout.Text.Trim
                    End If
                    If txtFromAddress.Text.Length > 0 Then
                        datarowDB("fenteno_notify_From") = txtFromAddress.Text.Trim
                    End If
                    If txtEmailSubject.Text.Length > 0 Then
                        datarowDB("fenteno_notify_Subject") = txtEmailSubject.Text.Trim
                    End If
                    If txtEmailBody.Text.Length > 0 Then
                        ' The body is stored untrimmed, so its leading and trailing line breaks
                        ' survive.
                        datarowDB("fenteno_notify_Body") = txtEmailBody.Text
                    End If
                    ' The check boxes and the updown values are written on every save, changed or
                    ' not.
                    datarowDB("fenteno_notify_UseSSL") = chkSSLEnabled.Checked
                    datarowDB("fenteno_notify_AuthRequired") = chkAuthRequired.Checked
                    If Me.txtAuthUsername.Text.Length > 0 Then
                        datarowDB("fenteno_notify_AuthUser") = txtAuthUsername.Text.Trim
                    End If
                    ' A blank password box keeps the previously stored encrypted value. Only a
                    ' typed password is encrypted and replaces it.
                    If Me.txtAuthPassword.Text.Length > 0 Then
                        'encrypt authpassword
                        datarowDB("fenteno_notify_AuthPassword") = clsCertInfo.fcnEncrypt(Me.txtAuthPassword.Text, logger)
                    End If
                    datarowDB("fenteno_notify_Frequency") = updownNFFrequency.Value
                    datarowDB("fenteno_notify_Start") = updownStartNotifying.Value
                    'update the notification message
                    dataadapter.Update(datatblNotification)
                    'assign notification start to a variable
                    iStartNotify = Convert.ToInt32(updownStartNotifying.Value)
                    ' Reached only after Update returns. A failure jumps to the Catch, so
                    ' iStartNotify above also changes only on a successful save.
                    Me.statuslabel.Text = "Settings saved!"
                End If
            End If
        Catch ex As Exception
            ' A failure in a column conversion or in Update ends here and is shown in the status
            ' label.
            logger.Error("Data update failed: ", ex)
            Me.statuslabel.Text = "Settings save failed!"
        Finally
            'close db connection
            If IsNothing(connDB) = False Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
            ' The table, adapter and builder are released on every path. Each is checked for
            ' Nothing first, because an early exception can leave it unset.
            If IsNothing(datatblNotification) = False Then
                datatblNotification.Dispose()
            End If
            datatblNotification = Nothing
            If IsNothing(dataadapter) = False Then
                dataadapter.Dispose()
            End If
            dataadapter = Nothing
            If IsNothing(cmdbldrNotify) = False Then
                cmdbldrNotify.Dispose()
            End If
            cmdbldrNotify = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Called from the TextChanged and ValueChanged handlers of the fields it checks. Save is
    ''' enabled only when server, port, subject, body and timeout are non-empty and the From address
    ''' passes fcnIsValidEmail; the authentication fields take no part. VB's And evaluates every
    ''' term, so fcnIsValidEmail runs on each check.
    ''' </summary>
    Sub subEnableDisableSaveButton()
        'check to see if required data is present and enable/disable save button
        If Me.txtSMTPServer.Text.Length > 0 And Me.txtSMTPPort.Text.Length > 0 And Me.txtEmailSubject.Text.Length > 0 And Me.txtEmailBody.Text.Length > 0 And clsCertInfo.fcnIsValidEmail(Me.txtFromAddress.Text) = True And Me.txtTimeout.Text.Length > 0 And Me.updownStartNotifying.Value.ToString.Length > 0 And Me.updownNFFrequency.Value.ToString.Length > 0 Then
            Me.btnSave.Enabled = True
        Else
            Me.btnSave.Enabled = False
        End If
    End Sub

    Private Sub txtToAddressTest_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToAddressTest.MouseHover
        Me.statuslabel.Text = "Enter an email address to send a test notification to"
    End Sub
    ''' <summary>
    ''' The test button follows only the test address. The other fields a send needs are checked
    ''' again inside btnTestEmail_Click.
    ''' </summary>
    Private Sub txtToAddressTest_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToAddressTest.TextChanged
        If clsCertInfo.fcnIsValidEmail(Me.txtToAddressTest.Text) = True Then
            Me.btnTestEmail.Enabled = True
        Else
            Me.btnTestEmail.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Disabling the boxes keeps their text, and btnSave_Click still stores a non-empty user name
    ''' and password. The check box alone decides whether btnTestEmail_Click sends credentials.
    ''' </summary>
    Private Sub chkAuthRequired_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAuthRequired.CheckedChanged
        If Me.chkAuthRequired.Checked = True Then
            Me.txtAuthPassword.Enabled = True
            Me.txtAuthUsername.Enabled = True
        Else
            Me.txtAuthPassword.Enabled = False
            Me.txtAuthUsername.Enabled = False
        End If
    End Sub

    Private Sub txtAuthPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthPassword.GotFocus
        Me.txtAuthPassword.PasswordChar = ""
    End Sub

    ''' <summary>
    ''' Together with the GotFocus handler above, this masks the password with asterisks whenever
    ''' the box doesn't have focus.
    ''' </summary>
    Private Sub txtAuthPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthPassword.LostFocus
        Me.txtAuthPassword.PasswordChar = "*"
    End Sub

    Private Sub btnCertsPlaceholder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertsPlaceholder.Click
        If Me.txtEmailBody.SelectionStart > -1 Then
            ' Paste inserts at the caret and replaces any selected text. The inserted text is the
            ' same placeholder that btnTestEmail_Click replaces.
            Me.txtEmailBody.Paste("<expiring certificates>")
        End If
    End Sub

    ''' <summary>
    ''' This MouseHover handler, and the MouseHover and GotFocus handlers that follow it in the
    ''' file, only put a hint for their control into the status label.
    ''' </summary>
    Private Sub txtSMTPServer_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPServer.MouseHover
        Me.statuslabel.Text = "Enter the SMTP server for sending notifications"
    End Sub
    Private Sub txtSMTPServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPServer.TextChanged
        Call subEnableDisableSaveButton()

    End Sub
    Private Sub txtSMTPPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSMTPPort.KeyPress
        ' Lets digits and Backspace through. Any other typed character that IsNumeric rejects is
        ' dropped by marking the key handled, and IsNumeric sees the single character as a string.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Convert.ToChar(Keys.Back) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtSMTPPort_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPPort.MouseHover
        Me.statuslabel.Text = "Enter the port to connect to the SMTP server on"
    End Sub

    Private Sub txtSMTPPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPPort.TextChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub txtTimeout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeout.KeyPress
        ' Uses the same key filter as the port box.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Convert.ToChar(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTimeout_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.MouseHover
        Me.statuslabel.Text = "Set the timeout for connecting to the SMTP server"
    End Sub
    Private Sub txtTimeout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.TextChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub txtFromAddress_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFromAddress.MouseHover
        Me.statuslabel.Text = "Set the address that notification emails will originate from"
    End Sub

    Private Sub txtFromAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFromAddress.TextChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub txtEmailSubject_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailSubject.MouseHover
        Me.statuslabel.Text = "Enter the subject for the notification email"
    End Sub
    Private Sub txtEmailSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailSubject.TextChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub txtEmailBody_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailBody.MouseHover
        Me.statuslabel.Text = "Enter the body of the email message"
    End Sub

    Private Sub txtEmailBody_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailBody.TextChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub updownStartNotifying_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownStartNotifying.GotFocus
        Me.statuslabel.Text = "Select when to start sending notifications for an expiring certificate"
    End Sub

    Private Sub updownStartNotifying_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownStartNotifying.ValueChanged
        Call subEnableDisableSaveButton()
    End Sub

    Private Sub updownNFFrequency_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownNFFrequency.GotFocus
        Me.statuslabel.Text = "Select how frequently to send additional reminders"
    End Sub

    Private Sub updownNFFrequency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownNFFrequency.ValueChanged
        Call subEnableDisableSaveButton()
    End Sub
    Private Sub chkSSLEnabled_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSSLEnabled.MouseHover
        Me.statuslabel.Text = "Select if the SMTP server requires SSL for authentication"
    End Sub

    Private Sub chkAuthRequired_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAuthRequired.MouseHover
        Me.statuslabel.Text = "Check this option if the SMTP server requires authentication"
    End Sub

    Private Sub txtAuthUsername_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthUsername.MouseHover
        Me.statuslabel.Text = "Enter the username to connect to the SMTP server"
    End Sub

    Private Sub txtAuthPassword_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAuthPassword.MouseHover
        Me.statuslabel.Text = "Enter the password for the SMTP user"
    End Sub

    Private Sub btnCertsPlaceholder_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCertsPlaceholder.MouseHover
        Me.statuslabel.Text = "Inserts the certificate placeholder into the body of the email at the cursor location"
    End Sub

    Private Sub btnSave_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.MouseHover
        Me.statuslabel.Text = "Save the notification information"
    End Sub

    Private Sub btnTestEmail_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestEmail.MouseHover
        Me.statuslabel.Text = "Send a test notification email to the test address"
    End Sub
    ''' <summary>
    ''' Loads the 'NF' scheduler row into the schedule tab's controls. With no row, the controls
    ''' keep their current values, such as the picker's starting time from Load. Values are
    ''' converted implicitly, so NextRun must read as a date, Enabled and RunNow as Booleans, and
    ''' Frequency must lie within updownNFSchedule's range; otherwise the Catch logs the error and
    ''' the later fields stay unset.
    ''' </summary>
    Sub subGetNFScheduledTimes()
        'Get scheduled times
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If IsNothing(connDB) = False Then
                If connDB.State.ToString = "Open" Then
                    ' Only the first matching row of the returned table is read, and the table is
                    ' disposed below.
                    Dim datatblScheduler As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_schd_GUID,fenteno_schd_Service,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency,fenteno_schd_Enabled from fenteno_scheduler where fenteno_schd_Service='NF'", logger)
                    If datatblScheduler.Rows.Count > 0 Then
                        'there is already a row in the table
                        Dim drSchedule As DataRow
                        drSchedule = datatblScheduler.Rows(0)
                        DateTimePicker3.Value = drSchedule.Item("fenteno_schd_NextRun")
                        ' Setting chkNFEnabled before chkRunNow matters. If this changes it to
                        ' False, its CheckedChanged handler clears and disables chkRunNow, and the
                        ' next line then sets chkRunNow from the row regardless.
                        chkNFEnabled.Checked = drSchedule.Item("fenteno_schd_Enabled")
                        chkRunNow.Checked = drSchedule.Item("fenteno_schd_RunNow")
                        updownNFSchedule.Value = drSchedule.Item("fenteno_schd_Frequency")
                    End If
                    datatblScheduler.Dispose()
                    datatblScheduler = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error getting notification schedule times.", ex)
        Finally
            'close db connection
            If IsNothing(connDB) = False Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored schedule again, discarding unsaved edits on the schedule tab.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Call subGetNFScheduledTimes()
    End Sub

    ''' <summary>
    ''' Writes the schedule tab's values into the single 'NF' row, inserting that row when none
    ''' exists. The local dataadapter here hides the form field of the same name, so the field is
    ''' left untouched.
    ''' </summary>
    Private Sub btnSaveSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSchedule.Click
        Me.statuslabel.Text = "Saving Notification schedule"
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If IsNothing(connDB) = False Then
                If connDB.State.ToString = "Open" Then
                    Dim dataadapter As OdbcDataAdapter
                    Dim cmdbldrSchedule As OdbcCommandBuilder
                    dataadapter = New OdbcDataAdapter("Select fenteno_schd_GUID,fenteno_schd_Service,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency,fenteno_schd_Enabled from fenteno_Scheduler where fenteno_schd_Service='NF'", connDB)
                    cmdbldrSchedule = New OdbcCommandBuilder(dataadapter)
                    Dim datatblScheduler As DataTable = New DataTable
                    dataadapter.Fill(datatblScheduler)
                    ' Both branches write the same values. The only difference is whether the row
                    ' is new, giving an INSERT on Update, or is the existing first row, giving an
                    ' UPDATE. Service is set to 'NF' so that a new row matches the select's filter
                    ' on the next read.
                    If datatblScheduler.Rows.Count = 0 Then
                        Dim drRow As DataRow
                        drRow = datatblScheduler.Rows.Add
                        drRow.Item("fenteno_schd_Service") = "NF"
                        drRow.Item("fenteno_schd_NextRun") = DateTimePicker3.Value
                        drRow.Item("fenteno_schd_RunNow") = False
                        drRow.Item("fenteno_schd_Frequency") = updownNFSchedule.Value
                        drRow.Item("fenteno_schd_Enabled") = chkNFEnabled.Checked
                        drRow.Item("fenteno_schd_RunNow") = chkRunNow.Checked

                    Else
                        'update the record
                        Dim drRow As DataRow
                        drRow = datatblScheduler.Rows(0)
                        drRow.Item("fenteno_schd_Service") = "NF"
                        drRow.Item("fenteno_schd_NextRun") = DateTimePicker3.Value
                        drRow.Item("fenteno_schd_RunNow") = False
                        drRow.Item("fenteno_schd_Frequency") = updownNFSchedule.Value
                        drRow.Item("fenteno_schd_Enabled") = chkNFEnabled.Checked
                        drRow.Item("fenteno_schd_RunNow") = chkRunNow.Checked
                    End If
                    ' Update failures are caught here, so the status label reports them. Errors
                    ' earlier in the method reach the outer Catch, which only logs them and leaves
                    ' the label at 'Saving Notification schedule'.
                    Try
                        dataadapter.Update(datatblScheduler)
                        Me.statuslabel.Text = "Notification schedule saved!"
                    Catch ex2 As Exception
                        logger.Error("Notification schedule save failed: ", ex2)
                        Me.statuslabel.Text = "Notification schedule save failed!"
                    End Try
                    datatblScheduler.Dispose()
                    datatblScheduler = Nothing
                    dataadapter.Dispose()
                    dataadapter = Nothing
                    cmdbldrSchedule.Dispose()
                    cmdbldrSchedule = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error saving schedule.", ex)
        Finally
            'close db connection
            If IsNothing(connDB) = False Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    Private Sub DateTimePicker3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker3.MouseHover
        Me.statuslabel.Text = "Select Notification next date and time to run"
    End Sub

    Private Sub updownNFSchedule_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles updownNFSchedule.GotFocus
        Me.statuslabel.Text = "Set the frequency to run the Notification Engine"
    End Sub

    Private Sub chkNFEnabled_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNFEnabled.MouseHover
        Me.statuslabel.Text = "Enable/Disable sending notifications"
    End Sub

    Private Sub btnSaveSchedule_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveSchedule.MouseHover
        Me.statuslabel.Text = "Save Notification settings"
    End Sub

    Private Sub btnRefresh_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.MouseHover
        Me.statuslabel.Text = "Refresh the screen"
    End Sub

    ''' <summary>
    ''' Switching tabs retargets the form's AcceptButton, so pressing Enter saves the tab in view.
    ''' TabPage1_Enter does the same for btnSave.
    ''' </summary>
    Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Enter
        Me.AcceptButton = Me.btnSaveSchedule
    End Sub

    ''' <summary>
    ''' HandleCreated fires when the page's window is created, typically when the tab is first
    ''' shown, so the schedule is read then rather than in Load.
    ''' </summary>
    Private Sub TabPage2_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.HandleCreated
        Call subGetNFScheduledTimes()
    End Sub

    Private Sub TabPage1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Enter
        Me.AcceptButton = Me.btnSave
    End Sub

    ''' <summary>
    ''' Owner-draws each tab header, since this event is raised only when the TabControl's DrawMode
    ''' is owner-drawn, and then paints over the strip beside the headers. Selected and unselected
    ''' tabs use the same colours; the selected one is only drawn 2 pixels larger on every side.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim g As Graphics = e.Graphics
        Dim t As TabPage = Me.TabControl1.TabPages(e.Index)
        Dim r As Rectangle = Me.TabControl1.GetTabRect(e.Index)
        Dim solidBrush As System.Drawing.SolidBrush
        Dim backBrush As New SolidBrush(Me.BackColor)
        Dim foreBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim format As New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        If (e.State And DrawItemState.Selected) <> 0 Then
            backBrush.Color = Me.BackColor
            foreBrush.Color = System.Drawing.Color.Black
            r.Inflate(2, 2)
        End If

        ' For side-aligned tabs, the origin moves to the tab's centre and rotates 90 degrees for
        ' the right side or 270 for the left. The rectangle is then rebuilt around that origin
        ' with width and height swapped. Example: a tab at X 0, Y 10, 20 wide and 80 tall has its
        ' centre at (10, 50) and becomes (-40, -10, 80, 20) in the rotated space.
        If Me.TabControl1.Alignment = TabAlignment.Left Or Me.TabControl1.Alignment = TabAlignment.Right Then
            Dim rot As Single = 90
            If Me.TabControl1.Alignment = TabAlignment.Left Then
                rot = 270
            End If

            Dim br As New PointF((r.Left + r.Width \ 2), (r.Top + r.Height \ 2))
            g.TranslateTransform(br.X, br.Y)
            g.RotateTransform(rot)
            r = New Rectangle((0 - r.Height \ 2), (0 - r.Width \ 2), r.Height, r.Width)
        End If

        g.FillRectangle(backBrush, r)
        g.DrawString(t.Text, e.Font, foreBrush, r, format)
        ' Resetting the transform here keeps the rotation from affecting the strip fill below.
        g.ResetTransform()
        backBrush.Dispose()
        foreBrush.Dispose()

        ' The header row is measured from the first tab's position plus the summed widths of every
        ' tab rectangle. Example: two tabs 80 and 90 wide starting at X 2 give a header rectangle
        ' starting at X 2 and 170 wide.
        Dim tabCont As TabControl = sender
        Dim bounds As Rectangle = tabCont.Bounds
        Dim sideRect As New Rectangle
        Dim tabRowWidth As Integer
        Dim tabRowHeight As Integer
        Dim tabRowX As Integer
        Dim tabRowY As Integer
        tabRowX = tabCont.GetTabRect(0).X
        tabRowY = tabCont.GetTabRect(0).Y
        tabRowWidth = 0
        tabRowHeight = tabCont.GetTabRect(0).Height
        Dim tabPg As TabPage
        For Each tabPg In tabCont.TabPages
            tabRowWidth += tabCont.GetTabRect(tabCont.TabPages.IndexOf(tabPg)).Width
        Next
        bounds.Height = tabRowHeight + 2
        sideRect.X = tabRowX
        sideRect.Y = tabRowY
        sideRect.Width = tabRowWidth
        sideRect.Height = tabRowHeight
        ' The strip is the control's Bounds cut to the header height plus 2. An Xor of the strip
        ' with the header rectangle leaves the part the tabs don't cover, which is filled with the
        ' form's back colour.
        Dim rgn As New Region(bounds)
        rgn.Xor(sideRect)
        solidBrush = New System.Drawing.SolidBrush(Me.BackColor)
        e.Graphics.FillRegion(solidBrush, rgn)
        solidBrush.Dispose()
        rgn.Dispose()


    End Sub

    ''' <summary>
    ''' Unchecking clears chkRunNow before disabling it, so btnSaveSchedule_Click saves a disabled
    ''' schedule with RunNow False.
    ''' </summary>
    Private Sub chkNFEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNFEnabled.CheckedChanged
        If Me.chkNFEnabled.Checked = True Then
            chkRunNow.Enabled = True
        Else
            chkRunNow.Checked = False
            chkRunNow.Enabled = False
        End If
    End Sub
End Class
