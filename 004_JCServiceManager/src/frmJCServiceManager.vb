' Windows Forms front end that installs, uninstalls, starts and stops the "Certificate Management
' Java Collector" Windows service from the folder holding JCServiceWrapper.exe. The folder comes
' from the program's own directory at load or from the Browse dialog. Every action ends by calling
' subCheckIfServiceIsInstalled, which rebuilds the status labels and enables or disables the
' buttons. Button text and enabled state then act as shared state: subStartStopService and the
' /INSTALL and /UNINSTALL switches read them to decide what to do next.
Imports System.ServiceProcess
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32

Partial Public Class frmJCServiceManager

    ''' <summary>
    ''' When True, subCheckIfServiceIsInstalled polls the service status once a second, up to 30
    ''' times, instead of reading it once; only the /UNINSTALL switch sets it.
    ''' </summary>
    Public bUninstalling As Boolean = False

    Private Sub btnInstallService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstallService.Click
        Me.Cursor = Cursors.WaitCursor
        ' Rechecking after the install re-enables the buttons even when the install failed,
        ' because the install's errors are caught and shown inside subInstallService.
        Call subInstallService()
        Call subCheckIfServiceIsInstalled()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnUninstallService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUninstallService.Click
        Me.Cursor = Cursors.WaitCursor
        Call subUninstallService()
        Call subCheckIfServiceIsInstalled()
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub subInstallService()
        ' AssemblyInstaller fills this table during Install, and Commit reads the same table, so
        ' both calls must get this instance.
        Dim savedState As New System.Collections.Hashtable()
        Try
            lblStatus.Text = "Installing Service..."
            ' The process working directory is switched to the service folder before the wrapper
            ' assembly is loaded.
            System.IO.Directory.SetCurrentDirectory(txtServiceLocation.Text)
            Dim astParams(0) As String
            ' With folder C:\Svc the log goes to C:\Svc\JCServiceWrapper.InstallLog.
            astParams(0) = "/LogFile=" & txtServiceLocation.Text & "\JCServiceWrapper.InstallLog"
            Dim Installer As New System.Configuration.Install.AssemblyInstaller(txtServiceLocation.Text & "\JCServiceWrapper.exe", astParams)
            Installer.UseNewContext = True
            Installer.Install(savedState)
            Installer.Commit(savedState)
            lblStatus.Text = "Service Installed!"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error during service install")
        End Try
    End Sub

    Public Sub subUninstallService()
        ' Uninstall gets a fresh, empty table; nothing from the install is kept between runs.
        Dim savedState As New System.Collections.Hashtable()
        Try
            lblStatus.Text = "Uninstalling Service..."
            System.IO.Directory.SetCurrentDirectory(txtServiceLocation.Text)
            Dim astParams(0) As String
            astParams(0) = "/LogFile=" & txtServiceLocation.Text & "\JCServiceWrapper.UnInstallLog"
            Dim Installer As New System.Configuration.Install.AssemblyInstaller(txtServiceLocation.Text & "\JCServiceWrapper.exe", astParams)
            Installer.Uninstall(savedState)
            lblStatus.Text = "Service Uninstalled!"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error during service uninstall")
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The dialog opens at this program's own folder each time, not at the last chosen path.
        FolderBrowserDialog1.SelectedPath = My.Application.Info.DirectoryPath
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            'Verify the directory selected is the right directory
            If FileSystem.FileExists(FolderBrowserDialog1.SelectedPath & "\JCServiceWrapper.exe") Then
                txtServiceLocation.Text = FolderBrowserDialog1.SelectedPath
                Call subCheckIfServiceIsInstalled()
            Else
                MsgBox("The selected directory is not a Java Collector Service directory", MsgBoxStyle.OkOnly, "Choose Certificate Management Java Collector Service Directory")
            End If
        End If
    End Sub

    Public Sub subCheckIfServiceIsInstalled()

        Try
            ' Everything is reset to the not-installed state first, so if no service with this
            ' name exists the form ends with only Install enabled and the labels reading Unknown.
            lblServiceInstallStatus.Text = "Unknown"
            lblPathToService.Text = "Unknown"
            lblServiceStatus.Text = "Unknown"
            btnInstallService.Enabled = True
            btnUninstallService.Enabled = False
            btnStartStop.Enabled = False

            ' Get a list of Windows Services
            Dim Services() As ServiceController
            Services = ServiceController.GetServices()

            Dim Service As ServiceController
            Dim sPath As String

            For Each Service In Services
                If Service.ServiceName = "Certificate Management Java Collector" Then
                    Service.Refresh()

                    ' The service's ImagePath is read from the registry; the empty-string default
                    ' applies when the value is absent.
                    sPath = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\Certificate Management Java Collector", "ImagePath", ""))

                    Dim iPosition As Integer
                    'Truncate first and last Character in Service Path
                    sPath = Mid(sPath, 2, sPath.Length - 2)
                    'Truncate Service Path information after SERVICENAME
                    iPosition = InStrRev(sPath, "\")
                    ' InStrRev is 1-based: for C:\Svc\JCServiceWrapper.exe the last backslash is
                    ' at position 7, and Substring(0, 6) gives the folder C:\Svc.
                    sPath = sPath.Substring(0, iPosition - 1)

                    'Used lcase for comparison of path because windows is case insensitive
                    If sPath.ToLower = txtServiceLocation.Text.ToLower Then
                        lblServiceInstallStatus.Text = "Installed"
                        lblPathToService.Text = sPath
                        btnInstallService.Enabled = False
                    Else
                        ' A service registered from a different folder blocks both Install and
                        ' Uninstall from this form.
                        lblServiceInstallStatus.Text = "Installed from another location"
                        lblPathToService.Text = sPath
                        btnInstallService.Enabled = False
                        btnUninstallService.Enabled = False
                    End If

                    ' Polling lets a just-issued Stop reach Stopped, so Uninstall can be enabled
                    ' before the /UNINSTALL switch tests it. The loop blocks the UI thread for up
                    ' to about 30 seconds.
                    If bUninstalling Then
                        Dim n As Integer = 0
                        Do
                            Service.Refresh()
                            lblServiceStatus.Text = Service.Status.ToString()
                            ' Uninstall is allowed only when the service is stopped and installed
                            ' from the selected folder. Start/Stop is enabled only in Stopped or
                            ' Running; pending states leave it disabled with the text Stop.
                            If lblServiceStatus.Text = "Stopped" Then
                                btnStartStop.Enabled = True
                                btnUninstallService.Enabled = (lblServiceInstallStatus.Text = "Installed")
                                btnStartStop.Text = "Start"
                            Else
                                btnStartStop.Text = "Stop"
                                If lblServiceStatus.Text = "Running" Then
                                    btnStartStop.Enabled = True
                                    btnUninstallService.Enabled = False
                                End If
                            End If
                            Threading.Thread.Sleep(1000)
                            n = n + 1
                        Loop Until lblServiceStatus.Text = "Stopped" Or n = 30
                    Else
                        lblServiceStatus.Text = Service.Status.ToString()
                        If lblServiceStatus.Text = "Stopped" Then
                            btnStartStop.Enabled = True
                            btnUninstallService.Enabled = (lblServiceInstallStatus.Text = "Installed")
                            btnStartStop.Text = "Start"
                        Else
                            btnStartStop.Text = "Stop"
                            If lblServiceStatus.Text = "Running" Then
                                btnStartStop.Enabled = True
                                btnUninstallService.Enabled = False
                            End If
                        End If
                    End If

                    Exit For
                End If
            Next

            Services = Nothing
            Service = Nothing


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Determine Java Collector Service install status")
        End Try

    End Sub

    Private Sub txtServiceLocation_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtServiceLocation.KeyDown
        'if you do not mark the key code as handled then the default behavior takes place
        e.Handled = True
    End Sub

    Private Sub txtServiceLocation_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServiceLocation.KeyPress
        'if you do not mark the key code as handled then the default behavior takes place
        e.Handled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frmServiceInstaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mirrors the Browse check: if the wrapper sits next to this program, its folder is
        ' selected and the status is read at once.
        FolderBrowserDialog1.SelectedPath = My.Application.Info.DirectoryPath
        'Verify the directory selected is the right directory
        If FileSystem.FileExists(FolderBrowserDialog1.SelectedPath & "\JCServiceWrapper.exe") Then
            txtServiceLocation.Text = FolderBrowserDialog1.SelectedPath
            Call subCheckIfServiceIsInstalled()
        End If

        ' Switches rely on the button states set by the check above. If JCServiceWrapper.exe is
        ' not next to this program, that check never runs and the buttons keep their designer
        ' defaults, so /INSTALL installs nothing.
        If My.Application.CommandLineArgs.Count > 0 Then
            Dim sArg As String
            ' Each argument is matched without regard to case; unknown switches are ignored.
            For Each sArg In My.Application.CommandLineArgs
                Select Case UCase(sArg)
                    Case "/INSTALL"
                        If btnInstallService.Enabled Then
                            Call subInstallService()
                            Call subCheckIfServiceIsInstalled()
                        End If
                        ' After a successful install the recheck shows the service as Stopped with
                        ' the button reading Start, so the new service is started before the form
                        ' closes.
                        If btnStartStop.Text = "Start" And btnStartStop.Enabled Then
                            Call subStartStopService()
                        End If
                        Me.Close()
                        Me.Dispose()
                    Case "/UNINSTALL"
                        ' The flag is set before stopping, so the recheck inside
                        ' subStartStopService waits for Stopped and then enables Uninstall for the
                        ' test below.
                        bUninstalling = True
                        If btnStartStop.Text = "Stop" And btnStartStop.Enabled Then
                            Call subStartStopService()
                        End If
                        If btnUninstallService.Enabled Then
                            Call subUninstallService()
                            Call subCheckIfServiceIsInstalled()
                        End If
                        Me.Close()
                        Me.Dispose()
                End Select
            Next
        End If
    End Sub

    Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click
        Call subStartStopService()
    End Sub

    ''' <summary>
    ''' The direction comes from the button text, not from the live service status, so the text must
    ''' be current from the last status check.
    ''' </summary>
    Public Sub subStartStopService()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Get a list of Windows Services
            Dim Services() As ServiceController
            Services = ServiceController.GetServices()

            Dim Service As ServiceController

            For Each Service In Services
                If Service.ServiceName = "Certificate Management Java Collector" Then
                    Service.Refresh()
                    If btnStartStop.Text = "Start" Then
                        'Start the service.
                        Service.Start()
                        ' The fixed pause gives the service time to change state before the
                        ' recheck. Without bUninstalling, the recheck reads the status only once
                        ' and may still see a pending state.
                        Threading.Thread.Sleep(1500)
                        btnStartStop.Text = "Stop"
                    Else
                        Service.Stop()
                        Threading.Thread.Sleep(1500)
                        btnStartStop.Text = "Start"
                    End If
                    Exit For
                End If
            Next

            Call subCheckIfServiceIsInstalled()
            Services = Nothing
            Service = Nothing
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error Starting/Stopping the service")
            ' The status is rebuilt after a failure too, so the button text and states again match
            ' the real service.
            Call subCheckIfServiceIsInstalled()
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Call subCheckIfServiceIsInstalled()
    End Sub
End Class
