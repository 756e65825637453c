' Shows the evaluation and registration status window, whose layout and text depend on bEvalOnly
' and on how many evaluation days remain. On load it reads the stored registration value from the
' database, decrypts it, turns it into the shared lngEval day count, and colours the status label
' more strongly as that count falls. The Register button encrypts the typed code, compares it with
' clsCertInfo.REGISTRATIONVALUE, and only on a match writes the code to the database and sets the
' shared bRegistered flag. Each database access opens its own connection in connDB and closes it
' in a Finally block.
Imports CertificateMgmt
Imports System.Data.Odbc
Public Class frmRegister
    ''' <summary>
    ''' Shared by the load and register handlers, each of which opens and then closes it rather than
    ''' keeping it open between them.
    ''' </summary>
    Dim connDB As OdbcConnection = Nothing
    Dim bEvalOnly As Boolean

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strReg As String
        Dim lngCalcEval As Long
        strReg = Nothing
        ' bEvalOnly is cleared here, just before it is tested, so the Register controls stay
        ' visible and the button reads Purchase.
        bEvalOnly = False

        If bEvalOnly Then
            lblRegTitle.Visible = False
            txtRegistrationCode.Visible = False
            btnRegister.Visible = False
            btnPurchase.Text = "Download"

        Else
            lblRegTitle.Visible = True
            txtRegistrationCode.Visible = True
            btnRegister.Visible = True
            btnPurchase.Text = "Purchase"
        End If

        Me.BackColor = frmManageCertificates.BackColor
        hlpProvider.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        lngEval = 0

        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                ' The registration value is read only when the connection reports Open, so
                ' otherwise strReg stays Nothing and the failure message below is shown.
                If connDB.State.ToString = "Open" Then
                    strReg = clsCertInfo.fcnReadCertMgmtRegistrationInformation(connDB, logger)
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving registration information.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

        ' In VB an empty string also equals Nothing, so an empty, missing or "Failed" result all
        ' reach the Else branch.
        If strReg <> Nothing And strReg <> "Failed" Then
            strReg = clsCertInfo.fcnDecrypt(strReg, logger)
            ' Days remaining come from 90 minus the days since STARTDATE, offset by the decrypted
            ' stored value; Val gives 0 for non-numeric text. Example: 100 days since STARTDATE
            ' and a stored 20 give 90 - (100 - 20) = 10.
            lngCalcEval = DateDiff("d", clsCertInfo.STARTDATE, Format(Now, "Short Date"))
            lngEval = 90 - (lngCalcEval - Val(strReg))

            ' For example, 200 days since STARTDATE and a stored 20 give -90, which is clamped to
            ' 0 so the expired branch below is taken.
            If lngEval < 0 Then
                lngEval = 0
            End If
        Else
            MsgBox("Unable to retrieve registration status.  Please ensure your database connection string is correct and you can connect to the database.", MsgBoxStyle.Critical, "Retrieve Registration status")
            End
        End If

        If lngEval = 0 Then
            If bEvalOnly Then
                lblRegistration.Text = "Your 90 day evaluation for this program has expired." & vbNewLine & vbNewLine & "Please uninstall this version and download and install the production version from our website. You can downlod the production version by clicking the 'Download' button below." & vbNewLine & vbNewLine & "Please e-mail comments or questions to: " & strEmailContact

            Else
                lblRegistration.Text = "Your 90 day evaluation for this program has expired." & vbNewLine & vbNewLine & _
                                  "Please Register if you wish to continue using SSL Certificate Management.  Once you register, you will receive a registration code to complete the licensing process.  Please register online by selecting the 'Purchase' button below. " & vbNewLine & vbNewLine & _
                                  "Please e-mail comments or questions to: " & strEmailContact
            End If

            lblEval.BackColor = System.Drawing.Color.Red
            ' With no evaluation days left the button reads Close instead of Continue.
            btnContinue.Text = "Close"
        Else
            If bEvalOnly Then
                lblRegistration.Text = "SSL Certificate Management is a Shareware program.  If you like this program, please download, install, and purchase the production version. You can downlod the production version by clicking the 'Download' button below. When you purchase, you will receive a registration code to complete the licensing process. The cost for registration is US$499.00.  " & vbNewLine & vbNewLine & _
                                         "Please e-mail comments or questions to: " & strEmailContact

            Else
                lblRegistration.Text = "SSL Certificate Management is a Shareware program.  If you like this program, please purchase it.  When you buy it, you will receive a registration code to complete the licensing process.  Please buy online by selecting the 'Purchase' button below.  The cost for registration is US$499.00.  " & vbNewLine & vbNewLine & _
                                  "Please e-mail comments or questions to: " & strEmailContact

            End If

            ' These tests run in order, so 5 to 3 days get the light shade and 2 or 1 days are
            ' overwritten with the darker shade.
            If lngEval <= 5 Then
                lblEval.BackColor = System.Drawing.Color.FromArgb(255, 192, 192)
            End If

            If lngEval <= 2 Then
                lblEval.BackColor = System.Drawing.Color.FromArgb(255, 128, 128)
            End If

        End If

        If lngEval = 0 Then
            lblEval.Text = "90 day evaluation has expired."
        Else
            lblEval.Text = "Evaluation period: " & lngEval & " days remaining."
        End If
    End Sub

    Private Sub btnPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurchase.Click
        Dim info As ProcessStartInfo = New ProcessStartInfo("http://www.solrovik.com/downloads.html")
        Process.Start(info)
    End Sub

    Private Sub txtRegistrationCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegistrationCode.TextChanged
        ' Register stays disabled while the code box is empty, so the click handler never encrypts
        ' an empty entry.
        If txtRegistrationCode.Text <> "" Then
            btnRegister.Enabled = True
        Else
            btnRegister.Enabled = False
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim strRegistrationHash As String

        ' The entered code is encrypted and compared with the stored constant; the plain code, not
        ' the encrypted value, is what gets written to the database.
        strRegistrationHash = clsCertInfo.fcnEncrypt(txtRegistrationCode.Text, logger)

        If strRegistrationHash = clsCertInfo.REGISTRATIONVALUE Then
            Try

                connDB = clsCertInfo.fcnOpenDBConnection(logger)

                If Not IsNothing(connDB) Then
                    ' If the connection is not open nothing is written and the status label keeps
                    ' its previous text, with no message shown.
                    If connDB.State.ToString = "Open" Then
                        clsCertInfo.subWriteCertMgmtRegistrationInformation(connDB, txtRegistrationCode.Text, logger)
                        lblEval.Text = "Registration Successful!"
                        lblEval.BackColor = System.Drawing.Color.Green
                        bRegistered = True
                        btnContinue.Text = "Continue"
                    End If
                End If
            Catch ex As Exception
                ' A write failure is reported to the user here instead of being logged, and
                ' bRegistered is left unchanged.
                MsgBox(ex.Message)
            Finally
                If Not IsNothing(connDB) Then
                    clsCertInfo.subCloseDBConnection(connDB, logger)
                End If
            End Try
        Else
            lblEval.Text = "Invalid registration code!"
            lblEval.BackColor = Color.Red
        End If

    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' The form is closed and then disposed, so it cannot be shown again and a new instance is
        ' needed.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnContactUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactUs.Click
        Dim info As ProcessStartInfo = New ProcessStartInfo("mailto:" & strEmailContact & "?Subject=Certificate Management")
        Process.Start(info)
    End Sub

End Class
