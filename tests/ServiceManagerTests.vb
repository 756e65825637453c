Imports System.IO
Imports Xunit

''' <summary>
''' The service managers (007 Windows collector, 004 Java collector) through their own subs. Mono has
''' no service control manager: the status check's GetServices throws, and AssemblyInstaller only
''' loads the named exe (a missing or empty file fails, a real assembly passes).
''' </summary>
Public Class ServiceManagerTests
    Implements IDisposable
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "svcmgr-" & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(root) Then Directory.Delete(root, True)
    End Sub

    ''' <summary>A fresh folder; each named file is a copy of a real assembly (a stand-in for the service exe).</summary>
    Private Function NewFolder(ParamArray exes() As String) As String
        Dim dir As String = Path.Combine(root, Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each exe In exes
            File.Copy(GetType(log4net.LogManager).Assembly.Location, Path.Combine(dir, exe))
        Next
        Return dir
    End Function

    Private Shared Function Ctl(form As Form, name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Status(form As Form) As String
        Return DirectCast(Ctl(form, "StatusStrip1"), StatusStrip).Items("lblStatus").Text
    End Function

    <Fact>
    Public Sub CollectorNameIsWrittenOnInstallAndNamesTheInstalledService()
        ' the collector folder: the test folder, which holds the built CertMgmtCollectorW.exe and what it needs
        Dim dir As String = TestDb.Folder
        Dim file As String = Path.Combine(dir, "CollectorName.dat")
        Using form As New WCServiceManager.frmWCServiceManager
            Ctl(form, "txtServiceLocation").Text = dir
            ' each change of the name runs the status check, which reports its error
            Assert.Equal({"Determine Collector install status"}, Dialogs(Sub() Ctl(form, "txtAgentName").Text = " North ").Select(Function(d) d.Caption))
            Assert.Empty(Dialogs(AddressOf form.subInstallService))
            Assert.Equal("Service Installed!", Status(form))
            ' as the installer does: the exe's RunInstaller class, created, names the service
            Dim exe = Reflection.Assembly.LoadFrom(Path.Combine(dir, "CertMgmtCollectorW.exe"))
            Dim installer = exe.GetTypes().Single(Function(t) t.IsDefined(GetType(ComponentModel.RunInstallerAttribute), False))
            Assert.Equal("Certificate Management (North)", CType(Activator.CreateInstance(installer), Configuration.Install.Installer).Installers.OfType(Of ServiceProcess.ServiceInstaller).Single().ServiceName)

            ' no name: the element is left out and the collector keeps its default name
            Dialogs(Sub() Ctl(form, "txtAgentName").Text = "")
            form.subWriteAgentNameFile()
            Assert.Equal("WCollector1", New clsCertificateClasses.clsSecurity().fcnReadAgentName(file, logger))
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub JavaCollectorInstallLoadsTheWrapperFromTheChosenFolder()
        Using form As New JCServiceManager.frmJCServiceManager
            Ctl(form, "txtServiceLocation").Text = NewFolder("JCServiceWrapper.exe")
            Assert.Empty(Dialogs(AddressOf form.subInstallService))
            Assert.Equal("Service Installed!", Status(form))

            Ctl(form, "txtServiceLocation").Text = NewFolder("JCServiceWrapper.dll")
            Assert.Equal({"Error during service install"}, Dialogs(AddressOf form.subInstallService).Select(Function(d) d.Caption))
            Assert.Equal("Installing Service...", Status(form))
        End Using
    End Sub

    <Fact>
    Public Sub JavaCollectorUninstallLoadsTheWrapperFromTheChosenFolder()
        Using form As New JCServiceManager.frmJCServiceManager
            Ctl(form, "txtServiceLocation").Text = NewFolder("JCServiceWrapper.exe")
            Assert.Empty(Dialogs(AddressOf form.subUninstallService))
            Assert.Equal("Service Uninstalled!", Status(form))

            Ctl(form, "txtServiceLocation").Text = NewFolder("JCServiceWrapper.dll")
            Assert.Equal({"Error during service uninstall"}, Dialogs(AddressOf form.subUninstallService).Select(Function(d) d.Caption))
            Assert.Equal("Uninstalling Service...", Status(form))
        End Using
    End Sub
End Class
