''' <summary>
''' Used by the service manager's AssemblyInstaller. The service is named after the collector
''' name beside the exe, read as the collector reads it: CollectorName.dat before AgentName.dat.
''' </summary>
<System.ComponentModel.RunInstaller(True)> _
Public Class clsCollectorInstaller
    Inherits System.Configuration.Install.Installer

    Public logger As log4net.ILog = log4net.LogManager.GetLogger("CertMgmt")

    Public Sub New()
        Dim strFolder As String = IO.Path.GetDirectoryName(GetType(clsCollectorInstaller).Assembly.Location)
        Dim serviceInstaller As New System.ServiceProcess.ServiceInstaller

        If FileIO.FileSystem.FileExists(strFolder & "\CollectorName.dat") Then
            clsCertInfo.strAgentName = clsCertInfo.fcnReadAgentName(strFolder & "\CollectorName.dat", logger)
        Else
            clsCertInfo.strAgentName = clsCertInfo.fcnReadAgentName(strFolder & "\AgentName.dat", logger)
        End If
        serviceInstaller.ServiceName = "Certificate Management (" & clsCertInfo.strAgentName & ")"

        Installers.Add(New System.ServiceProcess.ServiceProcessInstaller With {.Account = System.ServiceProcess.ServiceAccount.LocalSystem})
        Installers.Add(serviceInstaller)
    End Sub
End Class
