' Starts up and shuts down the certificate management form. On load it restores the saved layout,
' makes sure the properties file can be read, opens the ODBC connection and checks registration.
' It then reads the notification start value and fills the view and owner combo boxes. If the
' properties file is missing, the external CMPropertiesFile.exe is started and Load waits for it
' before reading the file again. Each failure along the way shows a message, closes the splash
' screen and ends the application with End. On closing, the form saves its layout, splitter, grid
' and rows-per-page choice, and closes the shared connDB.
Partial Public Class frmManageCertificates
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The saved values here are the ones the Load handler reads back through the matching subLoad
    ''' and fcnLoadKeyValue calls on the next start.
    ''' </summary>
    Private Sub frmManageCertificates_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSaveFormInfo(Me)
        subSaveFormSplitter(Me, SplitContainer1)
        subSaveGridInfo(Me, grdAllCertificates)
        subSaveKeyValue("RowsPerPage", cmbRowsPerPage.Text)
        clsCertInfo.subCloseDBConnection(connDB, logger)
    End Sub

    Private Sub frmManageCertificates_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim tablStartNotify As DataTable
            Dim strTemp As String
            frmSplashscreen.Show()
            ' DoEvents lets the splash screen paint before the slow loading steps below block the
            ' UI thread.
            Application.DoEvents()
            subLoadFormInfo(Me)
            subLoadFormSplitter(Me, SplitContainer1)
            subLoadGridInfo(Me, grdAllCertificates)
            logger.Info("Started")
            'Read the properties file
            If clsCertInfo.fcnReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", logger) = False Then
                ' The properties editor gets one chance to create the file; only a second failed
                ' read ends the program.
                subShowPropertiesFileApp()

                If clsCertInfo.fcnReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", logger) = False Then
                    MsgBox("You must create a properties file before proceeding", vbOKOnly, "Create properties file")
                    Me.Close()
                    Me.Dispose()
                    End
                End If
            End If
            'Open the database connection
            connDB = New Odbc.OdbcConnection(clsCertInfo.strConnection & ";Uid=" & clsCertInfo.strUserID & ";Pwd=" & clsCertInfo.strPassword & ";")
            ' From here on connDB is whatever fcnOpenDBConnection returns. A result of Nothing, or
            ' any state other than "Open", falls to the matching Else branch, which shows a
            ' message and ends the program.
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If IsNothing(connDB) = False Then
                If connDB.State.ToString() = "Open" Then
                    'Check if application is registered
                    strTemp = fcnCheckRegistration()
                    ' Only a result that begins with this exact text opens the registration
                    ' dialog; any other returned string skips it.
                    If strTemp.StartsWith("Show registration form") = True Then
                        frmRegister.ShowDialog()
                    End If
                    If bRegistered = True Then
                        mnuRegistration.Enabled = False
                    End If
                    ' When lngEval is 0 and the copy is still unregistered after the dialog, the
                    ' application shuts down before any data is loaded.
                    If lngEval = 0 And bRegistered = False Then
                        frmSplashscreen.Close()
                        frmSplashscreen.Dispose()
                        Me.Close()
                        Me.Dispose()
                        End
                    End If
                    'Pull the Days to Notify the From field. This should only be done once.
                    tablStartNotify = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_notify_Start from fenteno_notification", logger)
                    If IsNothing(tablStartNotify) = False Then
                        If tablStartNotify.Rows.Count > 0 Then
                            If IsDBNull(tablStartNotify.Rows(0).Item("fenteno_notify_Start")) = False Then
                                ' Only the first row is used. If the table is empty or the value
                                ' is DBNull, iStartNotify keeps whatever value it already had.
                                iStartNotify = CInt(tablStartNotify.Rows(0).Item("fenteno_notify_Start"))
                            End If
                        End If
                        tablStartNotify.Dispose()
                    Else
                        MsgBox("Unable to access the database. Please check your properties file and try again.", MsgBoxStyle.Critical, "Access Database")
                        frmSplashscreen.Close()
                        frmSplashscreen.Dispose()
                        End
                        Exit Sub
                    End If
                    ' bLoading is held True while the combo boxes get their data sources and text.
                    ' It is cleared only after the splash screen closes.
                    bLoading = True
                    subPopulateCertView()
                    subPopulateOwnerView()

                    'Retrieve the last number of rows selected
                    strTemp = fcnLoadKeyValue("RowsPerPage")
                    ' An empty saved value, such as on a first run, falls back to "100".
                    If strTemp.Length > 0 Then
                        cmbRowsPerPage.Text = strTemp
                    Else
                        cmbRowsPerPage.Text = "100"
                    End If
                    frmSplashscreen.Close()
                    frmSplashscreen.Dispose()
                    bLoading = False
                Else
                    MsgBox("There was a problem connecting to the database.  This is most likely caused by invalid connection information. Please check the log file for more information.", MsgBoxStyle.Critical, "Error launching SSL Certificate Management")
                    frmSplashscreen.Close()
                    frmSplashscreen.Dispose()
                    End
                End If
            Else
                MsgBox("There was a problem connecting to the database.  This is most likely caused by invalid connection information.  Please check the log file for more information.", MsgBoxStyle.Critical, "Error launching SSL Certificate Management")
                frmSplashscreen.Close()
                frmSplashscreen.Dispose()
                End
            End If
        Catch ex As Exception
            logger.Error(Me.Name & " - " & ex.Message)
            MsgBox("There was a problem launching SSL Certificate Management.  The following error occurred:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Error launching SSL Certificate Management")
            frmSplashscreen.Close()
            frmSplashscreen.Dispose()
            End
        Finally
            ' This Finally runs after every path that returns normally or is caught, so the
            ' connection opened above is closed when Load finishes.
            clsCertInfo.subCloseDBConnection(connDB, logger)
        End Try
    End Sub

    Sub subPopulateCertView()
        ' "Select..." is entry 0, so the combo box starts on that prompt rather than on a real
        ' view.
        strCertView = {"Select...", "Active Certificates", "Expired Certificates", "Expiring...", "IssuedBy", "IssuedTo", "Ignored Certificates", "Ignored Everywhere", "Hosts", "Owners", "Unprocessed Certificates"}
        cmbCertView.DataSource = strCertView
    End Sub

    Sub subPopulateOwnerView()
        Try
            datatblOwners = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_Name from fenteno_Owner", logger)
            ' The blank row gives the owner combo box an empty choice. If the pull returns
            ' Nothing, Rows.Add throws, and the Catch logs the error and shows it.
            datatblOwners.Rows.Add("")
            cmbOwner.DataSource = datatblOwners
            cmbOwner.DisplayMember = "fenteno_owner_Name"
        Catch ex As Exception
            logger.Error("Error populating Owner view.", ex)
            MsgBox("Error populating owner view: " & ex.Message, MsgBoxStyle.Critical, "Populate Owner view")
        End Try
    End Sub

    Sub subShowPropertiesFileApp()
        Dim proc As Process
        'Start a new process
        Dim myProcess As New ProcessStartInfo(IO.Path.Combine(My.Application.Info.DirectoryPath, "CMPropertiesFile.exe"))
        myProcess.RedirectStandardOutput = True
        myProcess.WindowStyle = ProcessWindowStyle.Normal
        ' UseShellExecute must be False for RedirectStandardOutput to be allowed.
        myProcess.UseShellExecute = False
        myProcess.ErrorDialog = True

        Try
            'Start the process
            proc = Process.Start(myProcess)
            ' WaitForExit blocks until the editor closes, so the retry in Load reads the file only
            ' after the user has finished with it.
            proc.WaitForExit()
            proc.Dispose()
        Catch ex As Exception
            MsgBox("An error occurred showing properties. " & ex.Message, , "Manage Properties file")
        End Try
    End Sub


End Class
