Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports Xunit

''' <summary>The Windows collector (003): address and port lists, scan jobs run by its timer, its installer.</summary>
Public Class CollectorTests
    ''' <summary>
    ''' xUnit builds a new class instance for every test, so this agent and any state Tick sets on
    ''' it, such as structMyHostInfo, start fresh in each test.
    ''' </summary>
    Private ReadOnly agent As New CertMgmtCollectorW.clsCertQueryAgent

    Private Shared Function Start(args As String) As Process
        ' Runs the openssl command-line tool in the test folder without a shell, with its output
        ' redirected. MakeCertificate waits for the process to end, while StartServers keeps its
        ' processes running until StopServers kills them.
        Return Process.Start(New ProcessStartInfo("openssl", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = TestDb.Folder})
    End Function

    ''' <summary>A self-signed certificate and key (collector.pem, collector.key) in the test folder.</summary>
    Private Shared Sub MakeCertificate()
        ' -nodes leaves the key unencrypted so s_server can load it without a passphrase. The
        ' subject CN=collector-test is the value the staging assertions compare against.
        ' WaitForExit ensures both files exist before the PEM is loaded.
        Start("req -x509 -newkey rsa:2048 -nodes -keyout collector.key -out collector.pem -subj /CN=collector-test -days 2").WaitForExit()
    End Sub

    ''' <summary>One timer tick, as the service's timer gives it, with the collector named Test; localHostKnown False: as after a failed DNS lookup at start.</summary>
    Private Sub Tick(Optional localHostKnown As Boolean = True)
        ' The name file is rewritten before every tick, so the registered agent name ends in
        ' "_Test" whatever an earlier test left in the folder.
        File.WriteAllText(Path.Combine(TestDb.Folder, "CollectorName.dat"), "<SolroVik><CollectorInfo><CollectorName>Test</CollectorName></CollectorInfo></SolroVik>")
        ' Nothing stands in for a failed DNS lookup. In that case the store test expects the local
        ' machine to be read as a remote host.
        agent.structMyHostInfo = If(localHostKnown, agent.fcnGetLocalIP(), Nothing)
        ' Timers.ElapsedEventArgs has no public constructor, so it is created through reflection
        ' with the current time as its only argument. The handler is then called directly instead
        ' of waiting for the service's timer.
        agent.myTimer_Handler(Nothing, CType(Activator.CreateInstance(GetType(Timers.ElapsedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {CObj(Now)}, Nothing), Timers.ElapsedEventArgs))
    End Sub

    ''' <summary>
    ''' Inserts an enabled job with personal certificates on and names it from its type, as in "URL
    ''' job". The GUID is read back as the largest GUID in the table, which is the new row's only
    ''' while this test is the only writer.
    ''' </summary>
    Private Shared Function AddJob(type As String, address As String, port As String, runNow As Integer, nextRun As DateTime, frequency As Integer) As Integer
        TestDb.Exec("INSERT INTO smnswr_scanlist (smnswr_scan_Name,smnswr_scan_IPAddress,smnswr_scan_Port,smnswr_scan_Type,smnswr_scan_Enabled,smnswr_scan_PersonalCerts,smnswr_scan_RunNow,smnswr_scan_NextRun,smnswr_scan_Frequency) VALUES (?,?,?,?,1,1,?,?,?)",
                    type & " job", address, port, type, runNow, nextRun, frequency)
        Return CInt(TestDb.Query("SELECT MAX(smnswr_scan_GUID) FROM smnswr_scanlist").Rows(0)(0))
    End Function

    <Fact>
    Public Sub AddressAndPortListsExpandRanges()
        Assert.Equal({"192.0.2.1", "192.0.2.2", "192.0.2.3", "2001:db8::A", "2001:db8::B", "my-host", "host2"}, agent.fcnGetIPAddressRange("192.0.2.1-3,2001:db8::a-b,my-host,host2").ToArray())
        ' Both ends of a range are included: 8443-8445 gives three ports after the single 443.
        Assert.Equal({"443", "8443", "8444", "8445"}, agent.fcnGetPortRange("443,8443-8445").ToArray())
    End Sub

    <Fact>
    Public Sub StoreJobRegistersCollectorStagesPersonalStoreAndAdvancesSchedule()
        TestDb.Reset()
        ' The start of the hour two hours back: at 14:37 this is 12:00. With a one-day frequency
        ' the job is late by less than one period.
        Dim due As DateTime = Now.Date.AddHours(Now.Hour - 2)
        ' The port is Nothing because a store scan reads the machine's certificate store and not a
        ' network port.
        Dim storeJob As Integer = AddJob("Windows Certificate Store", Net.Dns.GetHostName(), Nothing, 0, due, 1)
        ' Due two days later than the first job, so it must not run on the tick below and keeps
        ' its NextRun.
        Dim laterJob As Integer = AddJob("Windows Certificate Store", Net.Dns.GetHostName(), Nothing, 0, due.AddDays(2), 1)
        Tick() ' first tick only registers the collector
        ' The jobs have no AgentID yet, so nothing runs and nothing is logged. This agent row
        ' supplies the GUID assigned to them below.
        Dim agentRow As DataRow = TestDb.Query("SELECT * FROM fenteno_agent").Rows(0)
        Assert.EndsWith("_Test", CStr(agentRow("fenteno_agent_Server_Agent")))
        Assert.Equal(0, TestDb.Query("SELECT * FROM fenteno_log").Rows.Count)

        ' The certificate is added to LocalMachine\My so the scan finds a serial number the test
        ' knows. Writing that store needs rights to the machine store.
        MakeCertificate()
        Dim cert As New X509Certificate2(Path.Combine(TestDb.Folder, "collector.pem"))
        Dim store As New X509Store(StoreName.My, StoreLocation.LocalMachine)
        store.Open(OpenFlags.ReadWrite)
        store.Add(cert)
        Try
            ' Assigning the jobs to the registered agent makes them eligible on the next tick. The
            ' Finally block removes the test certificate from the machine store even if the tick
            ' throws.
            TestDb.Exec("UPDATE smnswr_scanlist SET smnswr_scan_AgentID=?", agentRow("fenteno_agent_GUID"))
            Tick()
        Finally
            store.Remove(cert)
            store.Close()
        End Try
        ' The staged row is found by serial number and joined to its host row to check the host
        ' name the collector recorded.
        Dim staged As DataTable = TestDb.Query("SELECT * FROM fenteno_certificatestemp t JOIN fenteno_host h ON h.fenteno_host_GUID=t.fenteno_temp_HostID WHERE fenteno_temp_SerialNumber='" & cert.GetSerialNumberString() & "'")
        Assert.Equal("Waiting", staged.Rows(0)("fenteno_temp_Status"))
        Assert.Equal("CN=collector-test", staged.Rows(0)("fenteno_temp_Subject"))
        Assert.Equal("Personal Certificate Store", staged.Rows(0)("fenteno_temp_Path"))
        ' Only the date part of NotAfter is stored, so it is compared with cert.NotAfter.Date.
        Assert.Equal(cert.NotAfter.Date, staged.Rows(0)("fenteno_temp_NotAfterDate"))
        ' The expected host name is the one resolved through DNS, not the short name the job was
        ' given.
        Assert.Equal(Net.Dns.GetHostEntry(Net.Dns.GetHostName()).HostName, staged.Rows(0)("fenteno_host_Name"))
        Dim log As DataTable = TestDb.Query("SELECT * FROM fenteno_log")
        Assert.Equal(1, log.Rows.Count)
        Assert.Equal("Complete", log.Rows(0)("fenteno_log_Status"))
        ' The result counts every staged row, because the Personal store may hold certificates
        ' other than the test one.
        Assert.Equal("Total certificates: " & TestDb.Query("SELECT * FROM fenteno_certificatestemp").Rows.Count, log.Rows(0)("fenteno_log_Results"))
        ' one period late by under a period: NextRun moves one day from the old NextRun; the later job is left alone
        Assert.Equal(due.AddDays(1), TestDb.Query("SELECT smnswr_scan_NextRun FROM smnswr_scanlist WHERE smnswr_scan_GUID=" & storeJob).Rows(0)(0))
        Assert.Equal(due.AddDays(2), TestDb.Query("SELECT smnswr_scan_NextRun FROM smnswr_scanlist WHERE smnswr_scan_GUID=" & laterJob).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub StoreJobRunsWhenLocalHostNameWasNotFoundAtStart()
        TestDb.Reset()
        ' RunNow is 1 while NextRun is three days away, so only RunNow can make this job run.
        AddJob("Windows Certificate Store", Net.Dns.GetHostName(), Nothing, 1, Now.Date.AddDays(3), 1)
        Tick(False)
        TestDb.Exec("UPDATE smnswr_scanlist SET smnswr_scan_AgentID=(SELECT MAX(fenteno_agent_GUID) FROM fenteno_agent)")
        Tick(False)
        ' the host is read as a remote one (its store opens empty here) and is recorded
        Assert.Equal(Net.Dns.GetHostEntry(Net.Dns.GetHostName()).HostName, TestDb.Query("SELECT fenteno_host_Name FROM fenteno_host").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub UrlJobReadsEachPortOfARangeAndClearsRunNow()
        TestDb.Reset()
        ' The servers below need collector.pem and collector.key in the test folder.
        MakeCertificate()
        Dim servers As New List(Of Process)
        Try
            Dim port As Integer = StartServers(servers)
            Dim nextRun As DateTime = Now.Date.AddDays(3)
            ' The port field holds a range such as "50000-50001", which the collector expands into
            ' two ports. NextRun three days out with a seven-day frequency means only RunNow
            ' starts this run.
            Dim job As Integer = AddJob("URL", "127.0.0.1", port & "-" & (port + 1), 1, nextRun, 7)
            Tick()
            TestDb.Exec("UPDATE smnswr_scanlist SET smnswr_scan_AgentID=(SELECT MAX(fenteno_agent_GUID) FROM fenteno_agent)")
            Tick()
            ' Each staged path ends in ":" plus the port it was read from.
            Dim staged As DataTable = TestDb.Query("SELECT * FROM fenteno_certificatestemp ORDER BY fenteno_temp_Path")
            Assert.Equal(2, staged.Rows.Count)
            Assert.EndsWith(":" & port, CStr(staged.Rows(0)("fenteno_temp_Path")))
            Assert.EndsWith(":" & (port + 1), CStr(staged.Rows(1)("fenteno_temp_Path")))
            Assert.Equal("CN=collector-test", staged.Rows(1)("fenteno_temp_Subject"))
            Assert.Equal("Total certificates: 2", TestDb.Query("SELECT fenteno_log_Results FROM fenteno_log").Rows(0)(0))
            Dim jobRow As DataRow = TestDb.Query("SELECT * FROM smnswr_scanlist WHERE smnswr_scan_GUID=" & job).Rows(0)
            ' A run started by RunNow clears the flag and leaves NextRun as it was.
            Assert.Equal(0, CInt(jobRow("smnswr_scan_RunNow")))
            Assert.Equal(nextRun, jobRow("smnswr_scan_NextRun"))
        Finally
            ' Kills the openssl servers even when an assertion above fails.
            StopServers(servers)
        End Try
    End Sub

    ''' <summary>Two TLS servers (openssl s_server) on consecutive free ports, both accepting connections; returns the first port.</summary>
    Private Shared Function StartServers(servers As List(Of Process)) As Integer
        ' Up to ten tries, since the port after a free one may already be taken.
        For attempt = 1 To 10
            ' Binding to port 0 lets the system pick a free port. It is released at once so
            ' openssl can bind it, and Accepts then confirms that it did.
            Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            listener.Start()
            Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
            listener.Stop()
            Try
                ' Binding and releasing port + 1 checks that it is free. A SocketException moves
                ' on to a new pair.
                Dim other As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port + 1)
                other.Start()
                other.Stop()
            Catch ex As Net.Sockets.SocketException
                Continue For
            End Try
            ' -www makes s_server answer each request with a status page, using the test
            ' certificate and key.
            servers.AddRange({Start("s_server -accept " & port & " -cert collector.pem -key collector.key -www"),
                              Start("s_server -accept " & (port + 1) & " -cert collector.pem -key collector.key -www")})
            ' If either server is not listening, both are killed and the list is cleared, so
            ' servers(0) and servers(1) always refer to the current pair.
            If Accepts(servers(0), port) AndAlso Accepts(servers(1), port + 1) Then Return port
            StopServers(servers)
        Next
        Throw New InvalidOperationException("no two consecutive ports could be served")
    End Function

    ''' <summary>Waits up to ten seconds until server accepts a connection on port; False once it has ended.</summary>
    Private Shared Function Accepts(server As Process, port As Integer) As Boolean
        ' 100 tries at 100 ms each give about ten seconds.
        For i = 1 To 100
            ' A server that has ended, for example because its port was taken, fails at once
            ' instead of waiting out the loop.
            If server.HasExited Then Return False
            Try
                ' A completed connect proves the server is listening. The client is disposed at
                ' once.
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return True
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return False
    End Function

    Private Shared Sub StopServers(servers As List(Of Process))
        For Each server In servers
            Try
                ' Kill throws InvalidOperationException for a process that has already exited.
                ' Ending it is the only goal, so that exception is ignored.
                server.Kill()
            Catch ex As InvalidOperationException ' already ended
            End Try
        Next
        ' Clearing the list lets a retry in StartServers start from an empty list.
        servers.Clear()
    End Sub

    <Fact>
    Public Sub InstallerNamesServiceAfterCollectorNameFileBeforeAgentNameFile()
        Dim collectorFile As String = Path.Combine(TestDb.Folder, "CollectorName.dat")
        Dim agentFile As String = Path.Combine(TestDb.Folder, "AgentName.dat")
        File.WriteAllText(collectorFile, "<SolroVik><CollectorInfo><CollectorName>North</CollectorName></CollectorInfo></SolroVik>")
        File.WriteAllText(agentFile, "<SolroVik><AgentInfo><AgentName>South</AgentName></AgentInfo></SolroVik>")
        ' Each call builds a new installer, so the name reflects the files present at that moment.
        ' Single also asserts that there is exactly one ServiceInstaller.
        Dim serviceName = Function() New CertMgmtCollectorW.clsCollectorInstaller().Installers.OfType(Of ServiceProcess.ServiceInstaller).Single().ServiceName
        ' With both files present, the collector name is used.
        Assert.Equal("Certificate Management (North)", serviceName())
        File.Delete(collectorFile)
        ' Without the collector file, the name falls back to the agent name.
        Assert.Equal("Certificate Management (South)", serviceName())
        ' The agent file is removed so later tests in the shared folder do not pick it up.
        File.Delete(agentFile)
    End Sub
End Class
