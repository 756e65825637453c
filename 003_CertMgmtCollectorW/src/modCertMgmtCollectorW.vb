''' <summary>
''' Runs clsCertQueryAgent as a service named CertMgmtCollectorW through ServiceBase.Run.
''' </summary>
Module modCertMgmtCollectorW
    Public clsCertInfo As New clsCertificateClasses.clsSecurity

    Sub Main()
        System.ServiceProcess.ServiceBase.Run(New clsCertQueryAgent With {.ServiceName = "CertMgmtCollectorW"})
    End Sub
End Module
