Public Module modCertMgmtPE
    Public clsCertInfo As New clsCertificateClasses.clsSecurity

    ''' <summary>
    ''' This starts the service: the Service Control Manager (or mono-service) runs OnStart and OnStop.
    ''' </summary>
    Sub Main()
        System.ServiceProcess.ServiceBase.Run(New clsCertProcessEngine With {.ServiceName = "Certificate Management Process Engine"})
    End Sub
End Module
