''' <summary>
''' A Windows Forms tool that installs, uninstalls, starts and stops a collector service built from
''' CertMgmtCollectorW.exe in a chosen folder. The service is found by the name "Certificate
''' Management (&lt;agent name&gt;)", so the agent-name box is the key that every status check,
''' start/stop and install uses. subCheckIfServiceIsInstalled is the single place that sets the
''' labels and button states. The install path, the uninstall path and the command-line switches
''' handled at load read those button states to decide what to do next. Run with /INSTALL or
''' /UNINSTALL, the form performs the steps without user input and closes itself.
''' </summary>
Public Class frmWCServiceManager
    ''' <summary>
    ''' Used only to read the agent name from CollectorName.dat or AgentName.dat when a service
    ''' folder is chosen or found at load.
    ''' </summary>
    Public clscertinfo As New clsCertificateClasses.clsSecurity

    ''' <summary>
    ''' Shared logger; errors from writing CollectorName.dat and from start/stop are recorded here
    ''' as well as shown to the user.
    ''' </summary>
    Public logger As log4net.ILog = log4net.LogManager.GetLogger("CertMgmt")
    ''' <summary>
    ''' Set only by the /UNINSTALL switch and never cleared; while true, each status check waits for
    ''' the service to reach Stopped before returning.
    ''' </summary>
    Public bUninstalling As Boolean = False

    Private Sub btnInstallService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstallService.Click
        Cursor = Cursors.WaitCursor
        subInstallService()
        subCheckIfServiceIsInstalled()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes CollectorName.dat before installing, so the installed service's folder holds the
    ''' current agent name. A failure there is reported but does not stop the install. The same
    ''' savedState table is passed to Install and then Commit, because Commit works from the state
    ''' Install recorded.
    ''' </summary>
    Sub subInstallService()
        Dim savedState As System.Collections.Hashtable = New System.Collections.Hashtable()
        Try
            lblStatus.Text = "Installing Service..."

            subWriteAgentNameFile()

            ' The installer runs with the service folder as the current directory, and its log is
            ' written beside the executable.
            System.IO.Directory.SetCurrentDirectory(txtServiceLocation.Text)
            Dim astParams(0) As String
            astParams(0) = "/LogFile=" & txtServiceLocation.Text & "\CertMgmtCollectorW.InstallLog"

            Dim Installer As New System.Configuration.Install.AssemblyInstaller(txtServiceLocation.Text & "\CertMgmtCollectorW.exe", astParams)


            ' A new install context is built from astParams, so the /LogFile option takes effect.
            Installer.UseNewContext = True
            Installer.Install(savedState)
            Installer.Commit(savedState)

            lblStatus.Text = "Service Installed!"
        Catch exArg As ArgumentException
            ' Service was installed without parameters, do nothing
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "Error during service install")
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors subInstallService but calls only Uninstall. Callers first check that
    ''' btnUninstallService is enabled, which the status check allows only when the service is
    ''' Stopped.
    ''' </summary>
    Sub subUninstallService()
        Dim savedState As System.Collections.Hashtable = New System.Collections.Hashtable()
        Try
            lblStatus.Text = "Uninstalling Service..."

            System.IO.Directory.SetCurrentDirectory(txtServiceLocation.Text)
            Dim astParams(0) As String
            astParams(0) = "/LogFile=" & txtServiceLocation.Text & "\CertMgmtCollectorW.UnInstallLog"
            Dim Installer As New System.Configuration.Install.AssemblyInstaller(txtServiceLocation.Text & "\CertMgmtCollectorW.exe", astParams)

            Installer.Uninstall(savedState)

            lblStatus.Text = "Service Uninstalled!"
        Catch exArg As ArgumentException
            ' Service was installed without parameters, do nothing
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "Error during service uninstall")
        End Try

    End Sub
    Private Sub btnUninstallService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUninstallService.Click
        Cursor = Cursors.WaitCursor
        subUninstallService()
        subCheckIfServiceIsInstalled()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Starts browsing at the application's own folder and accepts a folder only if it contains
    ''' CertMgmtCollectorW.exe. The agent name is then loaded from CollectorName.dat, or from
    ''' AgentName.dat when the former is absent.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        FolderBrowserDialog1.SelectedPath = My.Application.Info.DirectoryPath

        Dim browseResult As DialogResult = FolderBrowserDialog1.ShowDialog

        If browseResult = Windows.Forms.DialogResult.OK Then
            If FileIO.FileSystem.FileExists(FolderBrowserDialog1.SelectedPath & "\CertMgmtCollectorW.exe") Then
                txtServiceLocation.Text = FolderBrowserDialog1.SelectedPath

                If FileIO.FileSystem.FileExists(txtServiceLocation.Text & "\CollectorName.dat") Then
                    txtAgentName.Text = clscertinfo.fcnReadAgentName(txtServiceLocation.Text & "\CollectorName.dat", logger)
                Else
                    txtAgentName.Text = clscertinfo.fcnReadAgentName(txtServiceLocation.Text & "\AgentName.dat", logger)
                End If

                ' Called explicitly because the agent name may not change, and then TextChanged
                ' would not run the check for the new folder.
                subCheckIfServiceIsInstalled()
            Else
                MsgBox("The selected directory is not a Certificate Management Collector directory", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Choose Certificate Management Collector Directory")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overwrites CollectorName.dat with an indented UTF-8 XML document of root, CollectorInfo and
    ''' CollectorName elements. CollectorName is left out when the agent name box is empty. Errors
    ''' are shown and logged but not rethrown, so callers carry on.
    ''' </summary>
    Public Sub subWriteAgentNameFile()
        Dim writer As Xml.XmlTextWriter = Nothing

        Try

            ' Make a new XmlTextWriter to create our document
            writer = New Xml.XmlTextWriter(txtServiceLocation.Text & "\CollectorName.dat", System.Text.Encoding.UTF8)

            ' Open the document and indent it properly
            writer.WriteStartDocument(True)
            writer.Formatting = Xml.Formatting.Indented
            writer.Indentation = 4

            writer.WriteStartElement("SolroVik")

            writer.WriteStartElement("CollectorInfo")

            If txtAgentName.Text.Length > 0 Then
                writer.WriteStartElement("CollectorName")
                writer.WriteString(txtAgentName.Text)
                writer.WriteEndElement() 'CollectorName
            End If

            writer.WriteEndElement() 'CollectorInfo
            writer.WriteEndElement() 'SolroVik

            ' write the end tag for the root element
            writer.WriteEndDocument()

            ' Close the file
            writer.Close()
        Catch ex As Exception
            ' Closes the writer on failure so the partly written file is released.
            If writer IsNot Nothing Then writer.Close()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error writing properties file: CollectorName.dat")
            logger.Error("Error writing properties file: " & txtServiceLocation.Text & "\CollectorName.dat" & ", " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Because the service name is built from this text, each edit re-runs the status check and
    ''' updates the buttons for the service that name selects.
    ''' </summary>
    Private Sub txtAgentName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAgentName.TextChanged
        subCheckIfServiceIsInstalled()
    End Sub

    ''' <summary>
    ''' Starts from the not-installed defaults, then overrides them only if a service with the
    ''' matching name exists, so a missing service leaves Install as the only enabled action.
    ''' </summary>
    Sub subCheckIfServiceIsInstalled()
        Dim strServicePath As String
        Dim ctlServicesList() As ServiceProcess.ServiceController
        Dim ctlService As ServiceProcess.ServiceController
        Dim iCounter As Integer

        Try
            lblServiceInstallStatus.Text = "Collector not installed"
            lblPathToService.Text = "Not installed"
            lblServiceStatus.Text = "Unknown"

            btnInstallService.Enabled = True
            btnUninstallService.Enabled = False
            btnStartStop.Enabled = False
            txtAgentName.Enabled = True

            ctlServicesList = ServiceProcess.ServiceController.GetServices()

            For Each ctlService In ctlServicesList
                ' The name is trimmed before matching; an agent name of " Web01 " looks for
                ' "Certificate Management (Web01)".
                If ctlService.ServiceName = "Certificate Management (" & txtAgentName.Text.Trim & ")" Then
                    ctlService.Refresh()

                    ' The installed folder comes from the service's ImagePath. Mid drops the first
                    ' and last characters and Substring keeps the text before the last backslash.
                    ' For "\"C:\Svc\CertMgmtCollectorW.exe\"", Mid gives
                    ' C:\Svc\CertMgmtCollectorW.exe, InStrRev returns 7, and Substring(0, 6) gives
                    ' C:\Svc.
                    strServicePath = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Certificate Management (" & txtAgentName.Text.Trim & ")", "ImagePath", ""))
                    strServicePath = Mid(strServicePath, 2, strServicePath.Length - 2)
                    strServicePath = strServicePath.Substring(0, InStrRev(strServicePath, "\") - 1)

                    ' A case-insensitive match with the chosen folder locks the agent name. A
                    ' service installed elsewhere under the same name only blocks a second
                    ' install.
                    If strServicePath.ToLower = txtServiceLocation.Text.ToLower Then
                        lblServiceInstallStatus.Text = "Collector installed"
                        lblPathToService.Text = strServicePath

                        txtAgentName.Enabled = False
                        btnInstallService.Enabled = False
                    Else
                        lblServiceInstallStatus.Text = "Collector installed from another location"
                        lblPathToService.Text = strServicePath

                        btnInstallService.Enabled = False
                    End If

                    ' During uninstall, the status is polled once a second on the UI thread for up
                    ' to 30 tries, about 30 seconds, until Stopped enables the Uninstall button.
                    If bUninstalling Then
                        iCounter = 0
                        Do
                            ctlService.Refresh()
                            lblServiceStatus.Text = ctlService.Status.ToString()
                            Select Case lblServiceStatus.Text
                                Case "Stopped"
                                    btnStartStop.Enabled = True
                                    btnUninstallService.Enabled = True
                                    btnStartStop.Text = "Start"
                                Case "Running"
                                    btnStartStop.Enabled = True
                                    btnUninstallService.Enabled = False
                                    btnStartStop.Text = "Stop"
                                Case Else
                                    btnStartStop.Enabled = False
                                    btnUninstallService.Enabled = False
                            End Select
                            System.Threading.Thread.Sleep(1000)
                            iCounter += 1
                        Loop Until (lblServiceStatus.Text = "Stopped" Or iCounter >= 30)
                        Exit For
                    Else
                        lblServiceStatus.Text = ctlService.Status.ToString()
                        ' Uninstall is offered only when Stopped. Any transitional state, such as
                        ' StartPending, disables both buttons until the next check.
                        Select Case lblServiceStatus.Text
                            Case "Stopped"
                                btnStartStop.Enabled = True
                                btnUninstallService.Enabled = True
                                btnStartStop.Text = "Start"
                            Case "Running"
                                btnStartStop.Enabled = True
                                btnUninstallService.Enabled = False
                                btnStartStop.Text = "Stop"
                            Case Else
                                btnStartStop.Enabled = False
                                btnUninstallService.Enabled = False
                        End Select
                        Exit For
                    End If
                End If
            Next
            ctlServicesList = Nothing
            ctlService = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "Determine Collector install status")
        End Try


    End Sub
    ''' <summary>
    ''' Together with KeyPress, this swallows all typing, so the location is set only by Browse or
    ''' at load.
    ''' </summary>
    Private Sub txtServiceLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtServiceLocation.KeyDown
        e.Handled = True
    End Sub

    Private Sub txtServiceLocation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServiceLocation.KeyPress
        'cancel all other key inputs
        e.Handled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Defaults to the application folder when it holds the executable. Setting txtAgentName.Text
    ''' raises TextChanged when the value changes, which runs the status check whose button states
    ''' the command-line branches below then read.
    ''' </summary>
    Private Sub frmServiceInstaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        FolderBrowserDialog1.SelectedPath = My.Application.Info.DirectoryPath

        If FileIO.FileSystem.FileExists(FolderBrowserDialog1.SelectedPath & "\CertMgmtCollectorW.exe") Then
            txtServiceLocation.Text = FolderBrowserDialog1.SelectedPath

            If FileIO.FileSystem.FileExists(txtServiceLocation.Text & "\CollectorName.dat") Then
                txtAgentName.Text = clscertinfo.fcnReadAgentName(txtServiceLocation.Text & "\CollectorName.dat", logger)
            Else
                txtAgentName.Text = clscertinfo.fcnReadAgentName(txtServiceLocation.Text & "\AgentName.dat", logger)
            End If
        End If

        Dim strCmd As String
        If My.Application.CommandLineArgs.Count > 0 Then
            For Each strCmd In My.Application.CommandLineArgs
                Select Case UCase(strCmd)
                    ' Installs only when the check allows it, starts the service if it is stopped,
                    ' then closes the form.
                    Case "/INSTALL"
                        If btnInstallService.Enabled = True Then
                            subInstallService()
                            subCheckIfServiceIsInstalled()
                        End If
                        If btnStartStop.Text = "Start" And btnStartStop.Enabled = True Then
                            subStartStopService()
                        End If

                        Me.Close()
                        Me.Dispose()
                    Case "/UNINSTALL"
                        ' Set before stopping, so the check run by subStartStopService waits for
                        ' Stopped and enables Uninstall.
                        bUninstalling = True

                        If btnStartStop.Text = "Stop" And btnStartStop.Enabled = True Then
                            subStartStopService()
                        End If
                        If btnUninstallService.Enabled = True Then
                            subUninstallService()
                            subCheckIfServiceIsInstalled()
                        End If
                        Me.Close()
                        Me.Dispose()
                End Select
            Next
        End If
    End Sub

    Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click
        subStartStopService()
    End Sub
    ''' <summary>
    ''' Chooses start or stop from the button caption, not from the service's current status. It
    ''' waits 1.5 seconds and then re-runs the status check to sync the caption and buttons. Any
    ''' exception is logged and shown, and the cursor is restored outside the Try so the wait cursor
    ''' does not remain.
    ''' </summary>
    Sub subStartStopService()
        Cursor = Cursors.WaitCursor

        Dim ctlServicesList() As ServiceProcess.ServiceController
        Dim ctlService As ServiceProcess.ServiceController

        Try
            ctlServicesList = ServiceProcess.ServiceController.GetServices()

            For Each ctlService In ctlServicesList
                If ctlService.ServiceName = "Certificate Management (" & txtAgentName.Text.Trim & ")" Then
                    ctlService.Refresh()
                    ' Start and Stop only request the change; the fixed sleep gives the service
                    ' time to move before the status check runs.
                    If btnStartStop.Text = "Start" Then
                        ctlService.Start()
                        System.Threading.Thread.Sleep(1500)
                        btnStartStop.Text = "Stop"
                    Else
                        ctlService.Stop()
                        System.Threading.Thread.Sleep(1500)
                        btnStartStop.Text = "Start"
                    End If
                    Exit For
                End If
            Next

            subCheckIfServiceIsInstalled()
            ctlServicesList = Nothing
            ctlService = Nothing
        Catch ex As Exception
            logger.Error("Error Starting/Stopping the service", ex)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error Starting/Stopping the service")
        End Try
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Re-reads the service list and status on demand, since nothing else polls for changes made
    ''' outside this form.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        subCheckIfServiceIsInstalled()
    End Sub
End Class
