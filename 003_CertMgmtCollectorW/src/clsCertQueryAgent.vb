' Runs as a Windows service that wakes every 30 seconds, reads the collector's settings, finds the
' certificate scan jobs assigned to it in an ODBC database, and records certificates from Windows
' certificate stores or from HTTPS endpoints. OnStart saves the local host's name and addresses
' and starts the timer. myTimer_Handler pauses the timer, runs each due job, reschedules it,
' writes a log record and restarts the timer. Windows-store jobs pass through
' fcnGetIPAddressRange, subProcessWindowsCertificateStore, subProcessSingleHost and
' fcnAddWindowsCertificatesToDB, while URL jobs pass through the address and port range parsers,
' subReadAllURLCerts and subReadURLCert. The two connections, the certificate counter and the
' current log record ID are fields shared by these calls, and OnStop reads that log record ID.
Option Explicit On
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports clsCertificateClasses
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Timers
Imports System.Windows.Forms
Imports System.Security.Cryptography.X509Certificates

Public Class clsCertQueryAgent
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Polling timer. Its handler stops it on entry and restarts it on exit, so scan runs never
    ''' overlap even though AutoReset is on.
    ''' </summary>
    Friend WithEvents myTimer As New System.Timers.Timer
    ''' <summary>
    ''' Set once in OnStart. subProcessSingleHost compares each scanned host's alias to this one to
    ''' decide between a local store name and a "\\host\Store" remote path.
    ''' </summary>
    Public structMyHostInfo As clsSecurity.structHostInfo
    ''' <summary>
    ''' Running total of certificates for the current job. It is reset before each job and
    ''' incremented once per certificate in both the store path and the URL path. The total is
    ''' written into the "Complete" log record.
    ''' </summary>
    Private lngCertificatesProcessed As Long
    ''' <summary>
    ''' ID of the log record for the job now running, or 0 when idle. OnStop marks a nonzero value
    ''' as "Cancelled".
    ''' </summary>
    Public iLogRecordGUID As Integer
    ''' <summary>
    ''' Both connections are opened at the start of each timer tick and closed in its Finally block.
    ''' They are kept as fields so the helper methods and OnStop can reach them.
    ''' </summary>
    Private connDBMisc As System.Data.Odbc.OdbcConnection
    Private connDBCW As System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' The one request whose server certificate ValidateCertificate accepts unconditionally. It is
    ''' set just before a scan request is sent and cleared afterwards.
    ''' </summary>
    Private requestCertScan As HttpWebRequest

    Public logger As log4net.ILog = log4net.LogManager.GetLogger("CertMgmt")

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Add code here to start your service. This method should set things
        ' in motion so your service can do its work.
        MyBase.OnStart(args)

        'Get the machine name of the host
        Try
            ' If DNS lookup fails, structMyHostInfo stays at its default value, so no scanned host
            ' matches it and every host is read through the remote store path.
            structMyHostInfo = fcnGetLocalIP()
        Catch ex As Exception
            'Probably can't reach DNS
            logger.Debug("Unable to get local host DNS Name: ", ex)
        End Try
        'Setup the Polling Timer
        Try
            AddHandler myTimer.Elapsed, AddressOf myTimer_Handler
            ' 30000 ms, so one poll every 30 seconds.
            myTimer.Interval = 30000
            myTimer.AutoReset = True
            myTimer.Start()
            logger.Debug("Initialize Timer successful")
        Catch ex As Exception
            logger.Error("Error starting timer", ex)
            ' Stops the service when the timer cannot be wired up, because without the timer the
            ' service would never scan.
            Me.Stop()
        End Try
        logger.Info("Service started")

    End Sub

    Public Function fcnGetLocalIP() As clsCertificateClasses.clsSecurity.structHostInfo

        ' Resolves this machine's own name and takes the canonical host name as the alias.
        Dim ipHostInfo As System.Net.IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
        Dim sReturnHostInfo As New clsCertificateClasses.clsSecurity.structHostInfo

        sReturnHostInfo.structAlias = ipHostInfo.HostName


        ' Each address overwrites the previous one of its family, so the last IPv4 and the last
        ' IPv6 address in the DNS list are the ones kept.
        For Each ipHostAddress As IPAddress In ipHostInfo.AddressList
            Select Case ipHostAddress.AddressFamily
                Case AddressFamily.InterNetwork
                    sReturnHostInfo.structIPAddress = ipHostAddress.ToString
                Case AddressFamily.InterNetworkV6
                    sReturnHostInfo.structIPv6Address = ipHostAddress.ToString
            End Select

        Next ipHostAddress
        logger.Debug("Local Host Information- Host:" & sReturnHostInfo.structAlias & ", IPv4:" & sReturnHostInfo.structIPAddress & ", IPv6:" & sReturnHostInfo.structIPv6Address)
        Return sReturnHostInfo
    End Function

    ''' <summary>
    ''' Runs one polling cycle. It reads configuration, opens both connections and confirms the
    ''' collector record exists. It then loads the enabled scan jobs for "machinename_agentname",
    ''' runs those whose NextRun has arrived or whose RunNow flag is set, and writes the new
    ''' schedule and a log record for each job run.
    ''' </summary>
    Public Sub myTimer_Handler(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Dim strAgentID As String
        Dim datasetAgentScanList As DataTable
        Dim datarowAgentScanList As DataRow
        Dim bRunNow As Boolean
        Dim dateNextRun As DateTime
        Dim odbcAdapter As Data.Odbc.OdbcDataAdapter
        Dim odbcBuilder As Data.Odbc.OdbcCommandBuilder
        Dim datasetScanJob As DataTable
        Dim strErrors As String = Nothing
        Dim iNextRunTimeDiff As Integer
        Dim iFrequencyTotalMinutes As Integer
        Dim iIncrement As Integer

        ' Stops the timer before the work starts, because a scan can take longer than the
        ' 30-second interval.
        myTimer.Stop()


        Try

            ' Configuration is reread on every tick, so edits to the properties file take effect
            ' on the next cycle without restarting the service.
            If clsCertInfo.fcnReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", logger) Then
                ' CollectorName.dat is preferred; AgentName.dat is read only when
                ' CollectorName.dat is absent.
                If FileIO.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                    clsCertInfo.strAgentName = clsCertInfo.fcnReadAgentName(My.Application.Info.DirectoryPath & "\CollectorName.dat", logger)
                Else
                    clsCertInfo.strAgentName = clsCertInfo.fcnReadAgentName(My.Application.Info.DirectoryPath & "\AgentName.dat", logger)
                End If
                Dim strMachineName As String = SystemInformation.ComputerName

                'open new database connection
                connDBMisc = clsCertInfo.fcnOpenDBConnection(logger)
                ' The cycle uses two separate connections, connDBMisc and connDBCW. The job list
                ' is read on connDBCW while scheduler and log updates go through connDBMisc during
                ' the loop.
                connDBCW = clsCertInfo.fcnOpenDBConnection(logger)

                'verify collector exists
                logger.Debug("Checking for Collector record in Collector table")
                ' The returned string is either an ID or one of the markers "Failed" or "Created".
                ' Jobs are processed only when an ID comes back.
                strAgentID = clsCertInfo.fcnCheckForAgentRecord(connDBMisc, clsCertInfo.strAgentName, strMachineName, logger)
                logger.Debug("Full collector name=" & strMachineName & "_" & clsCertInfo.strAgentName)
                'Check to see that all of our connections are good.
                If strAgentID <> "Failed" And strAgentID <> "Created" Then
                    'Connections are good, set the agent id
                    clsCertInfo.iAgentOwnerID = 0
                    ' The collector name is built as machine name, underscore, agent name. Single
                    ' quotes are doubled before the values are placed inside the SQL string
                    ' literal.
                    datasetAgentScanList = clsCertInfo.fcnPullDataFromDB(connDBCW, "Select * from agentscanlist_view where agview_agentname='" & Replace(strMachineName, "'", "''") & "_" & Replace(clsCertInfo.strAgentName, "'", "''") & "' and agview_enabled='1'", logger)
                    If Not IsNothing(datasetAgentScanList) Then
                        logger.Debug("Rows to process=" & datasetAgentScanList.Rows.Count)
                        ' An empty job list skips the loop but still disposes the table.
                        If datasetAgentScanList.Rows.Count > 0 Then
                            Try

                                ' An exception in any job, for example a DBNull in agview_RunNow
                                ' or agview_NextRun, is caught outside the loop, so the remaining
                                ' jobs wait for the next tick.
                                For Each datarowAgentScanList In datasetAgentScanList.Rows
                                    bRunNow = CType(datarowAgentScanList("agview_RunNow"), Boolean)
                                    dateNextRun = CType(datarowAgentScanList("agview_NextRun"), DateTime)
                                    'Get differential between nextrun and now.
                                    'If differential is less than zero or equal and run now = 0, don't do anything
                                    'If the differential is anything positive, do it.
                                    'If run now = 1, perform scan now.

                                    If DateDiff(DateInterval.Minute, e.SignalTime, dateNextRun) <= 0 Or bRunNow Then
                                        'Alert other services to wait
                                        iLogRecordGUID = clsCertInfo.fcnCreateLogRecord(connDBMisc, datarowAgentScanList("agview_scanname").ToString.Trim, Now, "Running...", logger)
                                        logger.Info("Processing scan job [" & datarowAgentScanList("agview_scanname").ToString.Trim & "] Started")

                                        '3 table updates, host, ipaddress link host certificate link
                                        'Set the bool run now = 0 to show it has bene run and increment the time
                                        lngCertificatesProcessed = 0
                                        ' Cleared for each job. It is filled only by a failed
                                        ' schedule update, which decides between the "Complete"
                                        ' and "Failed" log status.
                                        strErrors = Nothing
                                        logger.Debug("Get the Collector Owner ID")
                                        ' Resets the owner ID stored in clsCertInfo before each
                                        ' job, so a NULL owner does not inherit the previous job's
                                        ' value.
                                        clsCertInfo.iAgentOwnerID = 0
                                        If Not IsDBNull(datarowAgentScanList("agview_OwnerID")) Then
                                            clsCertInfo.iAgentOwnerID = CInt(datarowAgentScanList("agview_OwnerID"))
                                        End If


                                        logger.Debug("Processing row")
                                        ' Job types other than the two listed scan nothing, but
                                        ' they are still rescheduled and logged as complete with
                                        ' zero certificates.
                                        Select Case datarowAgentScanList("agview_type").ToString
                                            Case "Windows Certificate Store"
                                                logger.Debug("Processing Window Entry")
                                                ' For store scans, agview_IPAddress holds a
                                                ' comma-separated list of addresses or ranges to
                                                ' expand.
                                                subProcessWindowsCertificateStore(CType(datarowAgentScanList("agview_IPAddress"), String), datarowAgentScanList)
                                            Case "URL"
                                                logger.Debug("Processing URL entry")
                                                subReadAllURLCerts(CType(datarowAgentScanList("agview_IPAddress"), String), CType(datarowAgentScanList("agview_port"), String))
                                            Case Else

                                        End Select

                                        'set the scheduler
                                        odbcAdapter = New Data.Odbc.OdbcDataAdapter("Select smnswr_scan_GUID,smnswr_scan_NextRun,smnswr_scan_RunNow from smnswr_scanlist where smnswr_scan_GUID=?", connDBMisc)
                                        odbcAdapter.SelectCommand.Parameters.AddWithValue("smnswr_scan_GUID", datarowAgentScanList("agview_GUID"))
                                        odbcBuilder = New Data.Odbc.OdbcCommandBuilder(odbcAdapter)
                                        datasetScanJob = New DataTable
                                        odbcAdapter.Fill(datasetScanJob)
                                        ' A RunNow job only has its flag cleared and keeps its
                                        ' NextRun. If that NextRun is already past, a later tick
                                        ' runs the job again on schedule.
                                        If Not bRunNow Then
                                            'NextRun time is in the past, increment it until it is past now
                                            logger.Debug("Increment the scheduler")
                                            ' Minutes from the stored NextRun to now. For a
                                            ' scheduled run this is zero or positive, because the
                                            ' job ran only once NextRun had arrived.
                                            iNextRunTimeDiff = CType(DateDiff(DateInterval.Minute, CDate(datarowAgentScanList("agview_NextRun")), Now()), Integer)
                                            iFrequencyTotalMinutes = CType(datarowAgentScanList("agview_Frequency"), Integer)
                                            ' agview_Frequency is in days and is converted to
                                            ' minutes. For example, 7 becomes 7 * 60 * 24 = 10080.
                                            iFrequencyTotalMinutes = iFrequencyTotalMinutes * 60 * 24
                                            iIncrement = 1
                                            If iNextRunTimeDiff >= iFrequencyTotalMinutes Then
                                                ' When the run is at least one period late, the
                                                ' number of periods to add is the whole periods of
                                                ' lateness plus one. For example, 1 day = 1440
                                                ' minutes and 2.6 days late = 3744 minutes gives
                                                ' 3744 \ 1440 + 1 = 3, so NextRun moves 3 days
                                                ' forward and lands 0.4 days ahead; 1.4 days late
                                                ' gives 2 and lands 0.6 days ahead.
                                                ' Under one period late, it moves one period.
                                                iIncrement = iNextRunTimeDiff \ iFrequencyTotalMinutes + 1
                                                If iIncrement = 0 Then iIncrement = 1
                                            End If
                                            ' Rows(0) expects exactly one scheduler row for the
                                            ' GUID. If none exists, the exception ends the job
                                            ' loop through the outer Catch.
                                            datasetScanJob.Rows(0).Item("smnswr_scan_NextRun") = DateAdd(DateInterval.Minute, iIncrement * iFrequencyTotalMinutes, CDate(datarowAgentScanList("agview_NextRun")))
                                        Else
                                            datasetScanJob.Rows(0).Item("smnswr_scan_RunNow") = False
                                        End If

                                        Try
                                            ' A failed update leaves the old schedule in the
                                            ' database, so the job stays due and runs again on the
                                            ' next tick. The error text is carried into the log
                                            ' record.
                                            odbcAdapter.Update(datasetScanJob)
                                        Catch ex As Exception
                                            logger.Error("Error updating data", ex)
                                            strErrors = strErrors & ex.ToString
                                        End Try
                                        datasetScanJob.Dispose()
                                        datasetScanJob = Nothing
                                        odbcAdapter.Dispose()
                                        odbcAdapter = Nothing
                                        odbcBuilder.Dispose()
                                        odbcBuilder = Nothing
                                        ' In Visual Basic a String compared with Nothing matches
                                        ' an empty or null string, so only a caught update error
                                        ' changes the outcome to "Failed".
                                        If strErrors = Nothing Then
                                            clsCertInfo.subUpdateLogRecord(connDBMisc, iLogRecordGUID, Now, "Complete", logger, "Total certificates: " & lngCertificatesProcessed)

                                        Else
                                            clsCertInfo.subUpdateLogRecord(connDBMisc, iLogRecordGUID, Now, "Failed", logger, strErrors)
                                        End If
                                        ' Cleared after the log record is closed, so OnStop does
                                        ' not mark a finished job as cancelled.
                                        iLogRecordGUID = 0
                                        logger.Info("Processing scan job [" & datarowAgentScanList("agview_scanname").ToString.Trim & "] Complete")
                                    End If
                                Next
                            Catch ex As Exception
                                logger.Error("Error processing scheduled run", ex)
                            End Try
                        End If
                        datasetAgentScanList.Dispose()
                        datasetAgentScanList = Nothing
                    Else
                        ' A Nothing result from the job query is treated as a database connection
                        ' problem.
                        logger.Error("There was a problem connecting to the database for collector: " & strAgentID)
                    End If
                End If
            Else
                logger.Error("Error reading properties file")
            End If
        Catch ex As Exception
            logger.Error("Collector processing failed:", ex)
        Finally
            ' Both connections are closed after every tick, including failed ones, and are
            ' reopened on the next tick.
            clsCertInfo.subCloseDBConnection(connDBMisc, logger)
            clsCertInfo.subCloseDBConnection(connDBCW, logger)
        End Try


        ' Restarting here makes the next cycle begin 30 seconds after this one ends rather than on
        ' a fixed clock.
        myTimer.Start()
    End Sub


    Protected Overrides Sub OnStop()
        ' Add code here to perform any tear-down necessary to stop your service.
        MyBase.OnStop()


        'if we have a log record update it to cancelled
        If iLogRecordGUID <> 0 Then
            clsCertInfo.subUpdateLogRecord(connDBMisc, iLogRecordGUID, Now, "Cancelled", logger, "Incomplete")
        End If

        'close db connection
        Try
            ' Errors during shutdown are swallowed so the service can still finish stopping.
            clsCertInfo.subCloseDBConnection(connDBMisc, logger)
            clsCertInfo.subCloseDBConnection(connDBCW, logger)
        Catch ex As Exception

        End Try

        logger.Info("Service stopped")

    End Sub

    ''' <summary>
    ''' Expands the job's address field and resolves each address to a host through clsCertInfo.
    ''' Hosts that yield a non-empty alias are then scanned against the store flags in datarowHost.
    ''' </summary>
    Public Sub subProcessWindowsCertificateStore(ByVal strHostName As String, ByRef datarowHost As DataRow)
        Dim structHostInfo As clsSecurity.structHostInfo
        Dim lstIPAddresses As List(Of String)


        'Need to loop through all IPv4 and IPv6 addresses

        Try
            logger.Debug("Parsing ip address field")
            ' An address field that fails to parse returns the entries parsed so far, so some
            ' hosts may still be scanned.
            lstIPAddresses = fcnGetIPAddressRange(strHostName)
            Dim i As Integer
            For i = 0 To lstIPAddresses.Count - 1
                logger.Debug("Processing a single address:" + lstIPAddresses(i))
                structHostInfo = clsCertInfo.fcnGetHostNameFromIP(lstIPAddresses(i).ToString, logger)
                logger.Debug("Checking to see if Host name is nothing")
                ' Addresses that resolve to an empty alias are skipped without scanning.
                If structHostInfo.structAlias.Length > 0 Then
                    logger.Debug("This is the host name from the IP: " + structHostInfo.structAlias)
                    subProcessSingleHost(structHostInfo, datarowHost)
                End If
            Next
        Catch ex As Exception
            logger.Error("subProcessRecords failed ", ex)
        End Try


    End Sub

    Public Function fcnGetIPAddressRange(ByVal strAddresses As String) As Collections.Generic.List(Of String)
        'Break the incoming string into an array
        'for each item in the array, check to see if it has a -, if it does IPv6 or IPv4?
        'add this value to the list of strings.
        Dim ipaddressCollection As String()
        Dim ipaddressItem As String()
        Dim strIPAddress As String
        Dim addressStartIP As IPAddress = Nothing
        Dim lstReturnIPAddresses As New Collections.Generic.List(Of String)
        Dim strBase As String = ""
        Dim strValueStart As String
        Dim iPosLast, iValueStart, iValueEnd As Integer
        Dim iLoopCounter1 As Integer
        Dim objLoopCounter As Object


        Try
            ' Entries are not trimmed, so any space after a comma stays part of the entry.
            ipaddressCollection = strAddresses.Split(","c)
            For Each strIPAddress In ipaddressCollection
                ipaddressItem = strIPAddress.Split("-"c)
                If ipaddressItem.Count = 1 Then
                    'Single IP Address
                    lstReturnIPAddresses.Add(ipaddressItem.ElementAt(0))
                Else
                    ' A hyphenated entry whose first part is not an IP address is kept whole at
                    ' the else branch, so a host name containing a hyphen passes through
                    ' unchanged.
                    If IPAddress.TryParse(ipaddressItem.ElementAt(0), addressStartIP) Then
                        addressStartIP = IPAddress.Parse(ipaddressItem.ElementAt(0))
                        Select Case addressStartIP.AddressFamily
                            Case AddressFamily.InterNetwork
                                iPosLast = InStrRev(ipaddressItem.ElementAt(0), ".")
                                iValueStart = CInt(Int(Mid(ipaddressItem.ElementAt(0), iPosLast + 1)))
                                strBase = Left(ipaddressItem.ElementAt(0), iPosLast)
                                For objLoopCounter = iValueStart To Int(ipaddressItem.ElementAt(1))
                                    lstReturnIPAddresses.Add(strBase & objLoopCounter)
                                Next
                            Case AddressFamily.InterNetworkV6
                                iPosLast = InStrRev(ipaddressItem.ElementAt(0), ":")
                                strValueStart = Mid(ipaddressItem.ElementAt(0), iPosLast + 1)
                                strBase = Left(ipaddressItem.ElementAt(0), iPosLast)
                                ' Both ends of an IPv6 range are parsed as hexadecimal. A group
                                ' that is not valid hex throws, and the exception stops parsing at
                                ' the outer Catch.
                                iValueStart = Convert.ToInt32(strValueStart, 16)
                                iValueEnd = Convert.ToInt32(ipaddressItem.ElementAt(1), 16)
                                For iLoopCounter1 = iValueStart To iValueEnd
                                    lstReturnIPAddresses.Add(strBase & Hex(iLoopCounter1))
                                Next
                            Case Else

                        End Select
                    Else
                        lstReturnIPAddresses.Add(strIPAddress)
                    End If
                End If
            Next
        Catch ex As Exception
            logger.Error("Error parsing IP addresses: " & strAddresses, ex)
        End Try

        Return lstReturnIPAddresses
    End Function

    ''' <summary>
    ''' Expands ports the same way as addresses. For example, "443,8443-8445" gives 443, 8443, 8444
    ''' and 8445. Single ports are kept as written, and a range whose end is lower than its start
    ''' adds nothing.
    ''' </summary>
    Public Function fcnGetPortRange(ByVal strPorts As String) As Collections.Generic.List(Of String)
        Dim lstReturnPorts As New Collections.Generic.List(Of String)
        'Break the incoming string into an array
        'for each item in the array, check to see if it has a -
        'add this value to the list of strings.
        Dim ipPortCollection As String()
        Dim ipPortItem As String()
        Dim strIPPort As String

        Dim iLoopCounter As Object

        Try
            ipPortCollection = strPorts.Split(","c)
            For Each strIPPort In ipPortCollection
                ipPortItem = strIPPort.Split("-"c)
                If ipPortItem.Count = 1 Then
                    'Single port
                    lstReturnPorts.Add(ipPortItem.ElementAt(0))
                Else

                    logger.Debug("Creating list of all ports")
                    ' Each bound is converted with Int, so non-numeric text throws. The error is
                    ' logged and the ports gathered so far are returned.
                    For iLoopCounter = Int(ipPortItem.ElementAt(0)) To Int(ipPortItem.ElementAt(1))
                        lstReturnPorts.Add(iLoopCounter)
                    Next iLoopCounter
                End If
            Next
        Catch ex As Exception
            logger.Error("Error parsing Port Range" & strPorts, ex)
        End Try

        Return lstReturnPorts
    End Function

    ''' <summary>
    ''' Reads each Windows certificate store whose flag column in the job row is "1". The order is
    ''' Root, TrustedPublisher, CA, AuthRoot and then My. Once any store fails to be read, bContinue
    ''' turns False and the remaining stores for this host are skipped.
    ''' </summary>
    Public Sub subProcessSingleHost(ByVal structSingleHost As clsSecurity.structHostInfo, ByRef datarowHost As DataRow)
        Dim certStore As X509Store
        Dim bContinue As Boolean = True
        Dim bLocalHost As Boolean = False

        If Not IsNothing(structSingleHost.structAlias) Then
            ' Only the local machine's alias, captured in OnStart, uses the plain store name.
            ' Every other host is reached through the "\\host\StoreName" remote form accepted by
            ' X509Store.
            If structSingleHost.structAlias = structMyHostInfo.structAlias Then
                bLocalHost = True
            End If
            If datarowHost("agview_TrustedRootCA_JKS").ToString = "1" Then
                If bLocalHost Then
                    logger.Debug("Localhost selected")
                    certStore = New X509Store("Root", StoreLocation.LocalMachine)
                Else
                    certStore = New X509Store("\\" & structSingleHost.structAlias & "\Root", StoreLocation.LocalMachine)
                End If
                ' The label passed here is stored with each certificate to show which store it
                ' came from.
                bContinue = fcnAddWindowsCertificatesToDB(certStore, structSingleHost, "Trusted Root CAs")
            End If

            'Trusted Publishers
            If bContinue AndAlso datarowHost("agview_TrustedPublishers_P12").ToString = "1" Then
                If bLocalHost Then
                    certStore = New X509Store("TrustedPublisher", StoreLocation.LocalMachine)
                Else
                    certStore = New X509Store("\\" & structSingleHost.structAlias & "\TrustedPublisher", StoreLocation.LocalMachine)
                End If
                bContinue = fcnAddWindowsCertificatesToDB(certStore, structSingleHost, "Trusted Publishers")
            End If

            'Intermediate Certificate Authorities
            If bContinue AndAlso datarowHost("agview_IntermediateCA_KDB").ToString = "1" Then
                If bLocalHost Then
                    certStore = New X509Store("CA", StoreLocation.LocalMachine)
                Else
                    certStore = New X509Store("\\" & structSingleHost.structAlias & "\CA", StoreLocation.LocalMachine)
                End If

                bContinue = fcnAddWindowsCertificatesToDB(certStore, structSingleHost, "Intermediate CAs")

            End If

            'Third Party Root Certificate Authorities
            If bContinue AndAlso datarowHost("agview_ThirdPartyCA_Cert").ToString = "1" Then
                If bLocalHost Then
                    certStore = New X509Store("AuthRoot", StoreLocation.LocalMachine)
                Else
                    certStore = New X509Store("\\" & structSingleHost.structAlias & "\AuthRoot", StoreLocation.LocalMachine)
                End If

                bContinue = fcnAddWindowsCertificatesToDB(certStore, structSingleHost, "Third Party CAs")
            End If

            'Personal Certificate Store
            If bContinue AndAlso datarowHost("agview_Personal_Cert").ToString = "1" Then
                If bLocalHost Then
                    logger.Debug("Reading Personal Certificate Store from local machine")
                    certStore = New X509Store(StoreName.My, StoreLocation.LocalMachine)
                Else
                    logger.Debug("Reading Personal Certificate Store from Remote machine")
                    certStore = New X509Store("\\" & structSingleHost.structAlias & "\My", StoreLocation.LocalMachine)
                End If

                bContinue = fcnAddWindowsCertificatesToDB(certStore, structSingleHost, "Personal Certificate Store")

            End If

            certStore = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the store read-only and refreshes the host record. It looks up the host and owner IDs,
    ''' then stages every certificate under those IDs with strPath as its source label. It returns
    ''' False when the host ID is "Failed" or any step throws, which makes subProcessSingleHost skip
    ''' that host's remaining stores.
    ''' </summary>
    Public Function fcnAddWindowsCertificatesToDB(ByVal certStore As X509Store, ByVal structSingleHost As clsSecurity.structHostInfo, ByVal strPath As String) As Boolean
        Dim iOwnerID As Integer
        Dim strHostID As String
        Try

            logger.Debug("Opening certificate store")
            certStore.Open(OpenFlags.ReadOnly)

            ' The host record is updated before the ID lookup, so a new host has a record for
            ' fcnGetHostID to find.
            clsCertInfo.subUpdateHostInformation(connDBCW, structSingleHost, logger)
            strHostID = clsCertInfo.fcnGetHostID(connDBMisc, structSingleHost.structAlias, logger)
            If strHostID = "Failed" Then
                logger.Debug("Unable to retrieve host ID")
                certStore.Close()
                Return False
            End If
            iOwnerID = clsCertInfo.fcnGetOwnerID(connDBMisc, strHostID, logger)

            logger.Debug("Processing certificates")
            For Each certificate As X509Certificate In certStore.Certificates
                clsCertInfo.subAddCertificateToTemp(connDBCW, certificate, strHostID, iOwnerID, strPath, logger)


                ' Counts each staged certificate toward the job total reported in the log record.
                lngCertificatesProcessed = lngCertificatesProcessed + 1
            Next certificate

            logger.Debug("Closing certificate store")
            certStore.Close()
            Return True
        Catch ex As Exception
            ' Errors here are logged only at Debug level and return False, so an unreachable
            ' remote store does not fail the whole job.
            logger.Debug("Error opening certStore on host: " & structSingleHost.structAlias & ", Error: " & ex.Message)
            certStore.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Tries every listed port against every expanded address: ports are the outer loop and
    ''' addresses the inner loop. A failure on one pair is logged and the loop moves on.
    ''' </summary>
    Public Sub subReadAllURLCerts(ByVal strURL As String, ByVal strPorts As String)
        Dim structSingleHost As clsSecurity.structHostInfo
        Dim lstIPAddresses As Collections.Generic.List(Of String) = fcnGetIPAddressRange(strURL)
        Dim lstPorts As Collections.Generic.List(Of String) = fcnGetPortRange(strPorts)
        Dim strPort As String
        Dim strIp As String

        For Each strPort In lstPorts
            For Each strIp In lstIPAddresses
                Try

                    structSingleHost = clsCertInfo.fcnGetHostNameFromIP(strIp, logger)

                    If Not IsNothing(structSingleHost) Then
                        logger.Debug("Reading cert for Host:" & structSingleHost.structAlias & ", Port: " & strPort)
                        subReadURLCert(structSingleHost, strPort)
                    End If
                    ' Pauses one second after each attempt that does not throw, spacing out
                    ' connections to the targets.
                    System.Threading.Thread.Sleep(1000)
                Catch ex As Exception
                    logger.Error("subReadAllURLCerts failed", ex)
                End Try

            Next strIp
        Next strPort

    End Sub

    ''' <summary>
    ''' Builds an HTTPS address from the host alias and port and sends a request with a 10-second
    ''' timeout. If the handshake yields a server certificate, it stores that certificate for the
    ''' host. If there is no certificate and the response points to a different path, it follows
    ''' that redirect by calling itself with the new address.
    ''' </summary>
    Public Sub subReadURLCert(ByVal structHost As clsSecurity.structHostInfo, ByVal strPort As String)
        'Uses WebRequest to read the certificate from the srerver
        Dim iSlashPos As Integer
        Dim strServerName As String = Nothing
        Dim ipHostAddress As IPAddress = Nothing
        Dim strURI As String
        Dim requestWeb As HttpWebRequest
        Dim responseWeb As WebResponse
        Dim cert As X509Certificate2
        Dim iOwnerID As Integer
        Dim strHostID As String

        If IPAddress.TryParse(structHost.structAlias, ipHostAddress) Then
            ipHostAddress = IPAddress.Parse(structHost.structAlias)
            Select Case ipHostAddress.AddressFamily
                Case AddressFamily.InterNetwork
                    strServerName = "https://" & structHost.structAlias
                Case AddressFamily.InterNetworkV6
                    ' IPv6 literals need square brackets in a URI so that the port colon can be
                    ' told apart from the address colons.
                    strServerName = "https://[" & structHost.structAlias & "]"
                Case Else
                    strServerName = "https://" & structHost.structAlias
            End Select
        Else
            strServerName = "https://" & structHost.structAlias
        End If

        If Not strPort = "443" Then
            iSlashPos = InStr(9, strServerName, "/")
            If iSlashPos > 0 Then
                strURI = Left(strServerName, iSlashPos - 1) & ":" & strPort & Mid(strServerName, iSlashPos)
            Else

                strURI = strServerName & ":" & strPort

            End If

        Else
            strURI = strServerName
        End If


        ' The callback is set for the whole process. ValidateCertificate uses requestCertScan to
        ' tell this scan's request apart from any other.
        ServicePointManager.ServerCertificateValidationCallback = _
           New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
        requestWeb = DirectCast(WebRequest.Create(strURI), HttpWebRequest)
        requestWeb.Timeout = 10000
        requestCertScan = requestWeb


        Try
            responseWeb = requestWeb.GetResponse
            ' ServicePoint.Certificate holds the certificate the server presented during the TLS
            ' handshake on this connection.
            If Not requestWeb.ServicePoint.Certificate Is Nothing Then
                If strServerName.Substring(0, 8) = "https://" Then
                    strServerName = strServerName.Substring(8)
                End If
                structHost.structAlias = strServerName


                ' The server certificate is exported and loaded again to get an
                ' X509Certificate2 from the handshake certificate.
                cert = New X509Certificate2(requestWeb.ServicePoint.Certificate.Export(X509ContentType.Cert))

                clsCertInfo.subUpdateHostInformation(connDBMisc, structHost, logger)
                strHostID = clsCertInfo.fcnGetHostID(connDBMisc, strServerName, logger)
                If strHostID = "Failed" Then
                    'bad things happened
                    responseWeb.Close()
                    Exit Try
                End If
                iOwnerID = clsCertInfo.fcnGetOwnerID(connDBMisc, strHostID, logger)
                ' CInt makes the call throw if the host ID is not numeric. That exception is
                ' logged by the Catch below and nothing is stored.
                clsCertInfo.subAddCertificateToTemp(connDBCW, cert, CStr(CInt(strHostID)), iOwnerID, strURI, logger)
                lngCertificatesProcessed = lngCertificatesProcessed + 1
            ElseIf Not responseWeb.ResponseUri.OriginalString = strServerName And Not responseWeb.ResponseUri.PathAndQuery = "/" Then
                'Check for http redirect
                Dim strNewServer As String = ""
                If responseWeb.ResponseUri.OriginalString.Substring(0, 7) = "http://" Then
                    strNewServer = "https://" & responseWeb.ResponseUri.OriginalString.Substring(7)
                Else
                    strNewServer = responseWeb.ResponseUri.OriginalString
                End If
                structHost.structAlias = strNewServer
                subReadURLCert(structHost, strPort)
            Else
                logger.Debug("No certificate found for server")
            End If
            responseWeb.Close()
        Catch ex As Exception
            logger.Debug("Error reading certificate for " & strURI, ex)
        End Try
        ' Aborting releases the connection for every outcome. Clearing requestCertScan means
        ' ValidateCertificate no longer accepts this request's certificate unconditionally.
        requestWeb.Abort()
        requestCertScan = Nothing
        requestWeb = Nothing
    End Sub

    ''' <summary>
    ''' Returns True for the scan request so that its certificate can be read even when it fails
    ''' chain or name checks. Any other request is accepted only when there are no SSL policy
    ''' errors.
    ''' </summary>
    Public Function ValidateCertificate(ByVal sender As Object, ByVal certificate As X509Certificate2, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        If sender IsNot Nothing AndAlso sender Is requestCertScan Then
            Return True
        End If
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
