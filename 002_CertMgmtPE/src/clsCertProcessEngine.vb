' Runs as a Windows service that every 30 seconds checks two scheduler rows, PE and NF, in
' fenteno_Scheduler. When one is due or flagged RunNow and the registration check passes, it
' either moves staged certificates from fenteno_certificatestemp into fenteno_certificates or
' calls the notification routine fcnCheckForExpiringCertificates. Control flows from the timer
' handler to subCheckSchedule, which wraps the work in an activity log record and then advances
' NextRun or clears RunNow. The PE work runs through subProcessRecords, which calls
' subDeleteCertificatesFromTemp after each batch. Errors collect in the shared
' clsCertInfo.strLogResults text, whose emptiness decides between Complete and Failed, while the
' log record id fields and the processed count let OnStop mark an interrupted run Cancelled.
Imports System.Timers
Imports log4net
Imports System.ServiceProcess
Imports System.Data.Odbc
Imports System.Configuration.Install
Imports System.IO
''' <summary>
''' The base class calls OnStart and OnStop, and all further work is driven from the timer handler.
''' The fields hold state that must outlive a single call: the schedule connection, the ids of
''' activity log records still marked Running, and the count of staged rows read in the current run,
''' which OnStop needs if the service is stopped mid-run.
''' </summary>
Public Class clsCertProcessEngine
    Inherits System.ServiceProcess.ServiceBase
    ''' <summary>
    ''' Declared WithEvents, but its Elapsed event is wired with AddHandler in OnStart rather than a
    ''' Handles clause, so myTimer_Handler is attached once per OnStart call. System.Timers raises
    ''' Elapsed on a thread-pool thread, not on the thread that called OnStart.
    ''' </summary>
    Friend WithEvents myTimer As New System.Timers.Timer()
    Dim bRegistered As Boolean
    ''' <summary>
    ''' Days of evaluation left as last computed by fcnCheckRegistration, clamped so it is never
    ''' below 0; that function is the only place that writes it.
    ''' </summary>
    Dim lngEval As Long
    ''' <summary>
    ''' Number of staged rows read by subProcessRecords in the current run, summed over all its
    ''' batches. It goes into the Complete message of the Process Engine log record and into the
    ''' Cancelled message that OnStop writes.
    ''' </summary>
    Dim lngCertificatesProcessed As Long = 0
    ''' <summary>
    ''' Ids returned by fcnCreateLogRecord for the Process Engine and Notification Engine log
    ''' records. A nonzero value means that record still says Running...; subCheckSchedule sets it
    ''' back to 0 after the final update, and OnStop marks any nonzero one Cancelled.
    ''' </summary>
    Private iLogRecordPEGUID, iLogRecordNFGUID As Integer
    ''' <summary>
    ''' Connection for the schedule select and update and for creating and updating activity log
    ''' records. It is a field so OnStop can reach it; subCheckSchedule replaces it with a new
    ''' connection on each call and closes it in its Finally block.
    ''' </summary>
    Dim connSched As OdbcConnection = Nothing
    ''' <summary>
    ''' log4net logger named CertMgmt; it is passed to every clsCertInfo helper, so their messages
    ''' go to the same log.
    ''' </summary>
    Public logger As ILog = LogManager.GetLogger("CertMgmt")
    ''' <summary>
    ''' Only arms the timer, so no schedule check runs until the first Elapsed, one interval after
    ''' start. If wiring or starting the timer throws, the error is logged and Stop is requested.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Add code here to start your service. This method should 
        ' set things in motion so your service can do its work.
        MyBase.OnStart(args)
        Try
            ' Create a timer with a 30 second interval
            AddHandler myTimer.Elapsed, AddressOf myTimer_Handler
            myTimer.Interval = 30000
            ' AutoReset keeps the timer firing after every interval; the handler stops it for the
            ' duration of its own work and starts it again afterward.
            myTimer.AutoReset = True
            myTimer.Start()
        Catch ex As Exception
            logger.Error("Error starting timer", ex)
            Me.Stop()
        End Try
        logger.Info("Service started")
    End Sub
    ''' <summary>
    ''' Each tick first calls fcnReadPropertiesFile on CertMgmt.properties in the application
    ''' directory, before any database work. It then runs the Process Engine check and the
    ''' Notification Engine check one after the other on the same thread.
    ''' </summary>
    Public Sub myTimer_Handler(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        modCertMgmtPE.clsCertInfo.fcnReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", logger)
        ' Stopping the timer before the checks and starting it afterward means the next interval
        ' counts from the end of the work, so no new interval elapses while a long run is still in
        ' progress.
        myTimer.Stop()
        ' PE is checked and, if due, fully processed before NF is looked at. Each call takes its
        ' own Now(), so the NF check sees the time after the PE work has finished.
        subCheckSchedule(Now(), "PE")
        subCheckSchedule(Now(), "NF")
        myTimer.Start()
    End Sub
    ''' <summary>
    ''' Reads the enabled scheduler row for the given service and decides whether it is due: NextRun
    ''' is not after the signal time, or the RunNow flag is set. A due run first passes the
    ''' registration check and then does the service's work between creating a Running... log record
    ''' and updating it to Complete or Failed. Whether the work ran or was aborted, the row is then
    ''' moved on and written back through the command builder.
    ''' </summary>
    Public Sub subCheckSchedule(dateSignalTime As Date, strSchedule As String)
        Dim connCerts As OdbcConnection
        Dim sqlSelect As String = ""
        Dim daSched As OdbcDataAdapter
        Dim tblSched As DataTable
        Dim cb As OdbcCommandBuilder
        Dim lngMinutesSinceLastSchedule As Integer
        Dim dateNextRun As Date
        Dim sStatus As String
        Dim bRunNow As Boolean
        Dim iFrequencyMinutes As Integer
        Dim rowSched As DataRow

        Select Case strSchedule
            Case "PE"
                sqlSelect = "Select fenteno_schd_GUID,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency from fenteno_Scheduler where fenteno_schd_Service='PE' and fenteno_schd_Enabled='1'"
            Case "NF"
                sqlSelect = "Select fenteno_schd_GUID,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency from fenteno_Scheduler where fenteno_schd_Service='NF' and fenteno_schd_Enabled='1'"
        End Select

        Using connSched
            Try
                ' A new connection is opened on every call. If fcnOpenDBConnection returns
                ' Nothing, or a connection that is not Open, only an error is logged and this tick
                ' does nothing for the service.
                connSched = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
                If Not IsNothing(connSched) Then
                    If connSched.State.ToString = "Open" Then
                        daSched = New OdbcDataAdapter(sqlSelect, connSched)
                        ' The command builder lets daSched.Update generate an UPDATE from the
                        ' select text, which is why the select carries fenteno_schd_GUID.
                        ' OverwriteChanges makes the generated WHERE clause match on the key only,
                        ' so the write goes through even if other columns of the row changed in
                        ' the database in the meantime.
                        cb = New OdbcCommandBuilder(daSched)
                        cb.ConflictOption = ConflictOption.OverwriteChanges
                        tblSched = New DataTable()
                        daSched.Fill(tblSched)
                        logger.Debug("Filled the table with: " & tblSched.Rows.Count & " rows")
                        If tblSched.Rows.Count > 0 Then
                            Try
                                ' Only the first row is used; with several enabled rows for the
                                ' same service, the others are neither run nor advanced.
                                rowSched = tblSched.Rows(0)
                                ' The stored values are converted to Date and Boolean here. A NULL
                                ' in either column throws, which the inner Catch logs, and the row
                                ' is then not saved.
                                dateNextRun = rowSched.Item("fenteno_schd_NextRun")
                                bRunNow = rowSched.Item("fenteno_schd_RunNow")

                                ' DateDiff in minutes from the signal time to NextRun is zero or
                                ' negative once NextRun has been reached. For example, NextRun
                                ' 10:00 with a signal at 10:12 gives -12 and the run is due;
                                ' NextRun 10:30 gives 18, and only RunNow makes it run.
                                If (DateDiff(DateInterval.Minute, dateSignalTime, dateNextRun) <= 0) Or bRunNow = True Then
                                    ' Registration Information
                                    sStatus = fcnCheckRegistration()
                                    ' Only these two texts block the work; the evaluation-active
                                    ' and licensed texts let it proceed. An aborted run still
                                    ' falls through to the scheduling code below, so NextRun is
                                    ' advanced or RunNow cleared just as after a real run.
                                    If sStatus = "Unable to retrieve registration information!" Or sStatus = "Evaluation Expired, please register" Then
                                        logger.Error(sStatus & ": processing aborted!")
                                    Else
                                        Select Case strSchedule
                                            Case "PE" ' Process Engine
                                                ' The work opens a connection of its own; the log
                                                ' record is created and updated through connSched
                                                ' instead.
                                                connCerts = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
                                                If Not IsNothing(connCerts) Then
                                                    If connCerts.State.ToString = "Open" Then
                                                        logger.Info("Processing Certificates - Started")
                                                        modCertMgmtPE.clsCertInfo.strLogResults = "" ' reset the activity log information
                                                        ' The id is kept in a field rather than a local so
                                                        ' that OnStop can still mark this record Cancelled
                                                        ' if the service is stopped while subProcessRecords
                                                        ' runs.
                                                        iLogRecordPEGUID = modCertMgmtPE.clsCertInfo.fcnCreateLogRecord(connSched, "Process Engine", Now, "Running...", logger)
                                                        logger.Debug("Processing unprocessed certificates")
                                                        ' subProcessRecords opens its own connections;
                                                        ' connCerts is not passed to it and here only
                                                        ' confirms that the database could be reached before
                                                        ' the log record was created.
                                                        subProcessRecords()
                                                        ' strLogResults is shared with the helpers, which
                                                        ' append error text to it. After the work, an empty
                                                        ' value means Complete, and any text means Failed,
                                                        ' with that text stored in the log record.
                                                        If modCertMgmtPE.clsCertInfo.strLogResults.Length = 0 Then
                                                            ' Update Activity Log Records
                                                            logger.Debug("Done processing records, updating activity log with status of Complete")
                                                            modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordPEGUID, Now, "Complete", logger, "Certificates processed: " & lngCertificatesProcessed)
                                                        Else
                                                            ' Record failure entries
                                                            '   Update Activity Log Records
                                                            logger.Debug("Processing Failed: Log record " & iLogRecordPEGUID & "," & modCertMgmtPE.clsCertInfo.strLogResults)
                                                            modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordPEGUID, Now, "Failed", logger, modCertMgmtPE.clsCertInfo.strLogResults)
                                                        End If
                                                        ' Set back to 0 once the record holds its final
                                                        ' status, so a later OnStop does not overwrite it
                                                        ' with Cancelled.
                                                        iLogRecordPEGUID = 0
                                                        logger.Info("Processing Certificates - Finished")
                                                    Else
                                                        logger.Error("Error opening connection to database: " & connCerts.State.ToString)
                                                    End If
                                                Else
                                                    logger.Error("Error connecting to database for Check Schedule")
                                                End If
                                                ' Closed after either branch, whether or not the
                                                ' work ran.
                                                modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCerts, logger)
                                            Case "NF"

                                                connCerts = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
                                                If Not IsNothing(connCerts) Then

                                                    If connCerts.State.ToString = "Open" Then
                                                        logger.Info("Processing Notifications - Started")
                                                        modCertMgmtPE.clsCertInfo.strLogResults = "" ' reset the activity log information

                                                        ' Same pattern as the PE branch, with its own log
                                                        ' record id field so that OnStop can cancel the two
                                                        ' engines' records separately.
                                                        iLogRecordNFGUID = modCertMgmtPE.clsCertInfo.fcnCreateLogRecord(connSched, "Notification Engine", Now, "Running...", logger)
                                                        ' Unlike subProcessRecords, the notification routine
                                                        ' is given connCerts and returns the number of
                                                        ' notifications sent, which goes into the Complete
                                                        ' message. Failure is read only from strLogResults,
                                                        ' not from this return value.
                                                        Dim lNotificationsSent As Long = modCertMgmtPE.clsCertInfo.fcnCheckForExpiringCertificates(connCerts, logger)
                                                        If modCertMgmtPE.clsCertInfo.strLogResults.Length = 0 Then
                                                            ' Update Activity Log Records
                                                            '   Notificaion process completed
                                                            logger.Debug("Notification process completed, updating activity log with status of Complete")
                                                            modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordNFGUID, Now, "Complete", logger, "Notifications Sent: " & lNotificationsSent)
                                                        Else
                                                            ' Record failure entries
                                                            '   Update Activity Log Records
                                                            logger.Debug("Notification process failed: Log record " & iLogRecordNFGUID & "," & modCertMgmtPE.clsCertInfo.strLogResults)
                                                            modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordNFGUID, Now, "Failed", logger, modCertMgmtPE.clsCertInfo.strLogResults)
                                                        End If
                                                        iLogRecordNFGUID = 0
                                                        logger.Info("Processing Notifications - Finished")
                                                    Else
                                                        logger.Error("Error opening connection to database: " & connCerts.State.ToString)
                                                    End If
                                                Else
                                                    logger.Error("Error connecting to database for Check Schedule")
                                                End If
                                                modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCerts, logger)
                                        End Select

                                    End If

                                    '   PE = Process Engine
                                    '   NF = Notification Engine
                                    If bRunNow = False Then
                                        'Schedule next run
                                        'Calculate enough runs to get next scehduled time to be greater than system time
                                        lngMinutesSinceLastSchedule = DateDiff(DateInterval.Minute, rowSched.Item("fenteno_schd_NextRun"), Now)
                                        ' Frequency is in days, and iFrequencyMinutes holds it in minutes; for
                                        ' example, 7 days is 10080. The overdue time above is
                                        ' measured from the stored NextRun to the current time,
                                        ' after the run has finished.
                                        iFrequencyMinutes = rowSched.Item("fenteno_schd_Frequency")
                                        iFrequencyMinutes = iFrequencyMinutes * 60 * 24
                                        Dim y As Integer = 1 'Number of iterations necessary to synchronize the running schedule with current time
                                        ' When NextRun is less than one interval overdue, y stays
                                        ' 1 and NextRun moves one interval.
                                        If lngMinutesSinceLastSchedule >= iFrequencyMinutes Then
                                            ' The whole intervals overdue plus one put NextRun
                                            ' after now. With a 1 day frequency (iFrequencyMinutes = 1440), 3000
                                            ' minutes overdue gives y = 3 and NextRun lands 1320
                                            ' minutes ahead; 3700 minutes gives y = 3 and 620
                                            ' minutes ahead. A Frequency of 0 with a due NextRun
                                            ' makes this division throw; the Catch around the row
                                            ' handling logs it and the schedule row is not saved.
                                            y = lngMinutesSinceLastSchedule \ iFrequencyMinutes + 1
                                            If y = 0 Then
                                                y = 1
                                            End If
                                        End If

                                        ' NextRun is advanced from its stored value, not from now,
                                        ' so the schedule keeps its time of day. For example,
                                        ' NextRun Monday 02:00 with a 1 day frequency, finishing
                                        ' at 02:05, is 5 minutes overdue, y stays 1, and NextRun
                                        ' becomes Tuesday 02:00.
                                        rowSched.Item("fenteno_schd_NextRun") = DateAdd(DateInterval.Minute, y * iFrequencyMinutes, rowSched.Item("fenteno_schd_NextRun"))
                                    Else
                                        ' A RunNow request is served once and the flag cleared
                                        ' without touching NextRun, so a manual run does not shift
                                        ' the regular schedule. If NextRun was also due, it stays
                                        ' due, and the next tick runs the service again and
                                        ' advances it then.
                                        rowSched.Item("fenteno_schd_RunNow") = False
                                    End If
                                    Try
                                        ' Writes back either the new NextRun or the cleared
                                        ' RunNow. If this fails it is only logged, and the
                                        ' unchanged row makes the same run due again on the next
                                        ' tick.
                                        daSched.Update(tblSched)
                                    Catch ex As Exception
                                        logger.Error("Error updating schedule", ex)
                                    End Try

                                End If
                            Catch ex As Exception
                                ' Catches anything from reading the row onward, including a
                                ' failure thrown by the work itself, so a bad tick is logged and
                                ' the next tick tries again.
                                logger.Error("Error processing scheduled run", ex)
                            End Try

                        End If
                        ' These objects are disposed only on the Open path, because the other
                        ' paths never create them.
                        tblSched.Dispose()
                        tblSched = Nothing
                        daSched.Dispose()
                        daSched = Nothing
                        cb.Dispose()
                        cb = Nothing
                    Else
                        logger.Error("Error opening connection to database: " & connSched.State.ToString)
                    End If
                Else
                    logger.Error("Error connecting to database for Check Schedule")
                End If

            Catch ex As Exception
                logger.Error("Error: ", ex)
            Finally
                ' The Finally closes the schedule connection on every path, including after an
                ' exception, so each tick leaves connSched closed.
                If Not IsNothing(connSched) Then
                    ' Close the DB connection
                    modCertMgmtPE.clsCertInfo.subCloseDBConnection(connSched, logger)
                End If
            End Try


        End Using

    End Sub

    ''' <summary>
    ''' Moves staged certificates from fenteno_certificatestemp into fenteno_certificates in batches
    ''' of at most 500 rows. For each staged row it computes a hash and looks for a stored
    ''' certificate with the same hash, host and path. A match has its owner (if unset), alias and
    ''' last scan date refreshed and is queued for UPDATE; no match becomes a new row queued for
    ''' INSERT, flagged Ignore when the hash is listed in fenteno_ignorecertificates. The batch's
    ''' staged rows are then marked processed, written and deleted, and the loop repeats until a
    ''' select returns no rows.
    ''' </summary>
    Public Sub subProcessRecords()
        Dim bAnotherScan As Boolean
        Dim cb As OdbcCommandBuilder
        Dim connCert, connTemp As OdbcConnection
        Dim row, rowCerts As DataRow
        Dim dateStart As Date
        Dim sHashSource As String = ""
        Dim sCertHash As String = ""
        Dim sqlCert, sqlExistingCerts, sqlUpdateCertsFromTemp, sqlIgnoreCertDB, sqlMostRecentTemps As OdbcDataAdapter
        Dim tblCertsToUpdate, tblCertsFromTemp, tblCertsToUpdateFromTemp, tblIgnoreCertDB As DataTable
        Dim iRowCount As Integer
        Dim sPath, sPathFilter As String
        ' Both connections are built from the stored connection string plus user id and password.
        ' connCert is replaced on each pass by a connection from fcnOpenDBConnection; connTemp is
        ' never opened here, and the adapters that use it open and close it themselves around each
        ' Fill.
        connCert = New OdbcConnection(modCertMgmtPE.clsCertInfo.strConnection & ";Uid=" & modCertMgmtPE.clsCertInfo.strUserID & ";Pwd=" & modCertMgmtPE.clsCertInfo.strPassword & ";") 'Connection string to insert certificates in DB
        connTemp = New OdbcConnection(modCertMgmtPE.clsCertInfo.strConnection & ";Uid=" & modCertMgmtPE.clsCertInfo.strUserID & ";Pwd=" & modCertMgmtPE.clsCertInfo.strPassword & ";")
        bAnotherScan = False
        Using connCert
            Try
                ' The count and the error text are reset once per run and then gather over all
                ' batches. The completion message and OnStop report the count.
                lngCertificatesProcessed = 0
                modCertMgmtPE.clsCertInfo.strLogResults = ""
                ' One pass per batch. bAnotherScan is set only when the batch had rows, so the
                ' loop ends on the first pass that finds the staging table empty or cannot open
                ' its connection.
                Do
                    bAnotherScan = False
                    connCert = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
                    If Not IsNothing(connCert) Then
                        If connCert.State.ToString = "Open" Then
                            Dim tblMostRecentTemps As New DataTable
                            sqlMostRecentTemps = New OdbcDataAdapter
                            dateStart = Now()

                            logger.Debug("Connecting to certificates table")
                            ' The select holds the key fenteno_certs_GUID, which filling the key
                            ' information needs; the INSERT built for it leaves that
                            ' AUTO_INCREMENT column to the database.
                            sqlCert = New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Alias,fenteno_certs_AssociatedApps,fenteno_certs_Path,fenteno_certs_Issuer,fenteno_certs_IssuedBy,fenteno_certs_Subject,fenteno_certs_Algorithm,fenteno_certs_IssuedTo,fenteno_certs_SerialNumber,fenteno_certs_Version,fenteno_certs_NotBeforeDate,fenteno_certs_NotAfterDate,fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate,fenteno_certs_LastScanDate  from fenteno_certificates", connCert)

                            ' These are the same columns, fenteno_certs_GUID included. The GUID filter
                            ' used when collecting rows to update relies on that column being
                            ' present.
                            sqlUpdateCertsFromTemp = New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Alias,fenteno_certs_AssociatedApps,fenteno_certs_Path,fenteno_certs_Issuer,fenteno_certs_IssuedBy,fenteno_certs_Subject,fenteno_certs_Algorithm,fenteno_certs_IssuedTo,fenteno_certs_SerialNumber,fenteno_certs_Version,fenteno_certs_NotBeforeDate,fenteno_certs_NotAfterDate,fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate,fenteno_certs_LastScanDate  from fenteno_certificates", connCert)


                            sqlCert.MissingSchemaAction = MissingSchemaAction.AddWithKey
                            ' Each builder attaches itself to its adapter, which is what gives the
                            ' Update calls below their generated INSERT and UPDATE commands; no
                            ' commands are set by hand.
                            cb = New OdbcCommandBuilder(sqlCert)
                            cb = New OdbcCommandBuilder(sqlUpdateCertsFromTemp)
                            tblCertsToUpdateFromTemp = New DataTable
                            tblCertsFromTemp = New DataTable

                            ' FillSchema creates the columns and key without loading any rows, so
                            ' both tables start each pass empty. tblCertsFromTemp then gathers
                            ' only new certificates, and tblCertsToUpdateFromTemp only the
                            ' imported rows to update.
                            sqlCert.FillSchema(tblCertsFromTemp, SchemaType.Source)
                            sqlUpdateCertsFromTemp.FillSchema(tblCertsToUpdateFromTemp, SchemaType.Source)
                            logger.Debug("Connected to certificates table")

                            ' Each database type gets its own row-limit syntax, capping a batch at
                            ' 500 staged rows. For any other strDBType value the adapter has no
                            ' select command, its Fill throws, and the outer Catch records the
                            ' failure in strLogResults.
                            Select Case modCertMgmtPE.clsCertInfo.strDBType.ToUpper
                                Case "ORACLE"
                                    sqlMostRecentTemps = New OdbcDataAdapter("SELECT fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp WHERE ROWNUM <=500", connCert)

                                Case "MYSQL"
                                    sqlMostRecentTemps = New OdbcDataAdapter("Select fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp LIMIT 500", connCert)

                                Case "MICROSOFT SQL SERVER"
                                    sqlMostRecentTemps = New OdbcDataAdapter("Select TOP 500 fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp", connCert)

                            End Select

                            '##############################################################################################
                            '    Save process is checking multiple things.
                            '   Certificate Thumbprint (Hash)
                            '   If it currently exists. 
                            '   If it exists but the path has changed. 
                            '##############################################################################################

                            cb = New OdbcCommandBuilder(sqlMostRecentTemps)
                            sqlMostRecentTemps.Fill(tblMostRecentTemps)
                            ' The count is of staged rows read, including rows skipped as
                            ' duplicates within the batch, not of certificates inserted or
                            ' updated.
                            lngCertificatesProcessed = lngCertificatesProcessed + tblMostRecentTemps.Rows.Count
                            bAnotherScan = False

                            tblCertsToUpdate = New DataTable
                            tblIgnoreCertDB = New DataTable
                            If tblMostRecentTemps.Rows.Count > 0 Then
                                bAnotherScan = True
                                For Each rowTempToProcess As DataRow In tblMostRecentTemps.Rows
                                    ' The hash covers only issuer, subject, serial number and both
                                    ' validity dates, so the same certificate found on another
                                    ' host or path gets the same hash. Host and path are matched
                                    ' separately in the lookups below.
                                    sHashSource = rowTempToProcess.Item("fenteno_temp_Issuer") + rowTempToProcess.Item("fenteno_temp_Subject") + rowTempToProcess.Item("fenteno_temp_SerialNumber") + rowTempToProcess.Item("fenteno_temp_NotBeforeDate") + rowTempToProcess.Item("fenteno_temp_NotAfterDate")

                                    sCertHash = modCertMgmtPE.clsCertInfo.fcnGenerateHash(sHashSource)

                                    sPath = rowTempToProcess.Item("fenteno_temp_Path").ToString
                                    ' Single quotes are doubled so the path can stand inside the
                                    ' quoted literal of the DataTable filter expressions, which take
                                    ' backslashes as they are. The SQL lookups take the raw path as
                                    ' a parameter instead.
                                    sPathFilter = sPath.Replace("'", "''")

                                    logger.Debug("Checking if certificate exists in Add table")
                                    ' First looks among the new rows already added in this batch,
                                    ' so a certificate staged twice for the same host, path and
                                    ' hash is inserted once. A match here skips the staged row
                                    ' entirely.
                                    iRowCount = tblCertsFromTemp.Select("fenteno_certs_HostID='" & rowTempToProcess.Item("fenteno_temp_HostID") & "' and fenteno_certs_Path='" & sPathFilter & "' and fenteno_certs_Hash='" & sCertHash & "'").Count
                                    If iRowCount = 0 Then
                                        logger.Debug("Cert Path=" & rowTempToProcess.Item("fenteno_temp_Path").ToString)
                                        ' ODBC uses positional ? markers, so the parameters must
                                        ' be added in the order Hash, HostID, Path; their names
                                        ' play no part in matching.
                                        sqlExistingCerts = New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Alias,fenteno_certs_AssociatedApps,fenteno_certs_Path,fenteno_certs_Issuer,fenteno_certs_IssuedBy,fenteno_certs_Subject,fenteno_certs_Algorithm,fenteno_certs_IssuedTo,fenteno_certs_SerialNumber,fenteno_certs_Version,fenteno_certs_NotBeforeDate,fenteno_certs_NotAfterDate,fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate,fenteno_certs_LastScanDate " & _
                                        "from fenteno_certificates where fenteno_certs_Hash=? and fenteno_certs_HostID=? and fenteno_certs_Path=?", connTemp)
                                        sqlExistingCerts.SelectCommand.Parameters.AddWithValue("@Hash", sCertHash)
                                        sqlExistingCerts.SelectCommand.Parameters.AddWithValue("@HostID", rowTempToProcess.Item("fenteno_temp_HostID"))
                                        sqlExistingCerts.SelectCommand.Parameters.AddWithValue("@Path", rowTempToProcess.Item("fenteno_temp_Path").ToString)
                                        ' tblCertsToUpdate is Reset after each lookup, so it holds
                                        ' only the rows returned by this one query.
                                        sqlExistingCerts.Fill(tblCertsToUpdate)
                                        logger.Debug("Certificates Returned:" & tblCertsToUpdate.Rows.Count)
                                        If tblCertsToUpdate.Rows.Count > 0 Then
                                            rowCerts = tblCertsToUpdate.Rows(0)
                                            logger.Debug("Current Owner ID:" & rowCerts.Item("fenteno_certs_OwnerID"))
                                            ' An owner already set on the stored certificate is
                                            ' kept; only 0 is replaced by the staged owner.
                                            If rowCerts.Item("fenteno_certs_OwnerID") = 0 Then
                                                rowCerts.Item("fenteno_certs_OwnerID") = rowTempToProcess.Item("fenteno_temp_OwnerID")
                                            End If
                                            rowCerts.Item("fenteno_certs_Alias") = rowTempToProcess.Item("fenteno_temp_Alias")
                                            rowCerts.Item("fenteno_certs_LastScanDate") = rowTempToProcess.Item("fenteno_temp_LastScanDate")
                                            ' Only a row that the assignments above left Modified
                                            ' is queued for the UPDATE.
                                            If rowCerts.RowState = DataRowState.Modified Then
                                                Try
                                                    ' The GUID filter keeps a stored certificate from
                                                    ' being queued twice when several staged rows match
                                                    ' it in one batch, so only the first match's values
                                                    ' reach the UPDATE. ImportRow keeps the Modified
                                                    ' state and the original values, which Update needs
                                                    ' in order to send an UPDATE for the row.
                                                    iRowCount = tblCertsToUpdateFromTemp.Select("fenteno_certs_GUID=" & rowCerts.Item("fenteno_certs_GUID")).Count
                                                    If iRowCount = 0 Then
                                                        logger.Debug("Adding modified certificate to table")
                                                        tblCertsToUpdateFromTemp.ImportRow(rowCerts)
                                                    End If
                                                Catch ex As Exception
                                                    logger.Error("Error adding modified certificate to table.", ex)
                                                End Try
                                            End If

                                        Else
                                            ' With no stored match, a new row is built from the
                                            ' staged values, leaving fenteno_certs_GUID for the
                                            ' database to assign. IssuedBy and IssuedTo are
                                            ' derived by fcnGetIssuedInfo from the issuer and
                                            ' subject strings.
                                            row = tblCertsFromTemp.NewRow
                                            row.Item("fenteno_certs_OwnerID") = rowTempToProcess.Item("fenteno_temp_OwnerID")
                                            row.Item("fenteno_certs_HostID") = rowTempToProcess.Item("fenteno_temp_HostID")
                                            row.Item("fenteno_certs_Alias") = rowTempToProcess.Item("fenteno_temp_Alias")
                                            row.Item("fenteno_certs_Path") = rowTempToProcess.Item("fenteno_temp_Path")
                                            row.Item("fenteno_certs_Issuer") = rowTempToProcess.Item("fenteno_temp_Issuer")
                                            row.Item("fenteno_certs_IssuedBy") = modCertMgmtPE.clsCertInfo.fcnGetIssuedInfo(rowTempToProcess.Item("fenteno_temp_Issuer").ToString, logger)
                                            row.Item("fenteno_certs_Subject") = rowTempToProcess.Item("fenteno_temp_Subject")
                                            row.Item("fenteno_certs_Algorithm") = rowTempToProcess.Item("fenteno_temp_Algorithm")
                                            row.Item("fenteno_certs_IssuedTo") = modCertMgmtPE.clsCertInfo.fcnGetIssuedInfo(rowTempToProcess.Item("fenteno_temp_Subject").ToString, logger)
                                            row.Item("fenteno_certs_SerialNumber") = rowTempToProcess.Item("fenteno_temp_SerialNumber")
                                            ' Any row in fenteno_ignorecertificates with the same
                                            ' hash marks the new certificate Ignore; otherwise
                                            ' Ignore is set to False.
                                            sqlIgnoreCertDB = New OdbcDataAdapter("Select fenteno_ignore_hash from fenteno_ignorecertificates where fenteno_ignore_hash=?", connTemp)
                                            sqlIgnoreCertDB.SelectCommand.Parameters.AddWithValue("@Hash", sCertHash)
                                            sqlIgnoreCertDB.Fill(tblIgnoreCertDB)

                                            If Not IsNothing(tblIgnoreCertDB) Then
                                                If tblIgnoreCertDB.Rows.Count > 0 Then
                                                    row.Item("fenteno_certs_Ignore") = True
                                                Else
                                                    row.Item("fenteno_certs_Ignore") = False
                                                End If
                                            End If

                                            row.Item("fenteno_certs_Version") = rowTempToProcess.Item("fenteno_temp_Version")
                                            row.Item("fenteno_certs_NotBeforeDate") = rowTempToProcess.Item("fenteno_temp_NotBeforeDate")
                                            row.Item("fenteno_certs_NotAfterDate") = rowTempToProcess.Item("fenteno_temp_NotAfterDate")

                                            row.Item("fenteno_certs_LastScanDate") = rowTempToProcess.Item("fenteno_temp_LastScanDate")
                                            row.Item("fenteno_certs_Hash") = sCertHash

                                            Try
                                                logger.Debug("Adding new certificate to table")
                                                ' If Add fails, the certificate is only logged and
                                                ' left out of this batch's insert, while its staged
                                                ' row is still marked processed below.
                                                tblCertsFromTemp.Rows.Add(row)
                                            Catch ex As Exception
                                                logger.Error("Error adding new certificate to table.", ex)
                                            End Try

                                            ' Dispose keeps the rows, so Reset empties them.
                                            tblIgnoreCertDB.Reset()
                                            tblIgnoreCertDB.Dispose()
                                            sqlIgnoreCertDB.Dispose()

                                        End If
                                        ' Reset drops both rows and columns, so the next Fill into
                                        ' this table rebuilds its schema from that query's result.
                                        tblCertsToUpdate.Reset()
                                        tblCertsToUpdate.Dispose()
                                        sqlExistingCerts.Dispose()
                                    End If
                                Next
                                Try
                                    logger.Debug("Adding certificates to table")
                                    ' New rows are inserted before existing ones are updated. A
                                    ' failure in either is logged and added to strLogResults, and
                                    ' the staged rows below are still marked processed and later
                                    ' deleted, so the run is reported Failed.
                                    sqlCert.Update(tblCertsFromTemp)
                                    logger.Debug("Updating existing certificates in table")
                                    sqlUpdateCertsFromTemp.Update(tblCertsToUpdateFromTemp)
                                Catch ex As Exception
                                    logger.Error("Error adding active certificates: ", ex)
                                    modCertMgmtPE.clsCertInfo.strLogResults += "Error adding active certificates: " & ex.Message
                                End Try


                                ' Update temp table
                                For Each row In tblMostRecentTemps.Rows
                                    Try
                                        row.Item("fenteno_temp_Processed") = True
                                        row.Item("fenteno_temp_Status") = "Processed"
                                    Catch ex As Exception
                                        logger.Error("Unable to update Processed to true", ex)
                                        modCertMgmtPE.clsCertInfo.strLogResults += "Unable to update Processed to true: " & ex.Message
                                    End Try
                                Next

                                Try
                                    ' The batch is written back first, and the delete runs only
                                    ' after that succeeds. The next pass's select has no Processed
                                    ' filter, so it reaches new rows only because this delete
                                    ' removed the processed ones.
                                    sqlMostRecentTemps.Update(tblMostRecentTemps)

                                    tblCertsFromTemp.Reset()
                                    tblCertsFromTemp.Dispose()

                                    tblMostRecentTemps.Reset()
                                    tblMostRecentTemps.Dispose()
                                    tblCertsToUpdateFromTemp.Reset()
                                    tblCertsToUpdateFromTemp.Dispose()
                                    sqlCert.Dispose() 'Certificates' table
                                    sqlMostRecentTemps.Dispose() 'Temp_Certificates' table
                                    sqlUpdateCertsFromTemp.Dispose() 'Certificates' table
                                    cb.Dispose()
                                    Call subDeleteCertificatesFromTemp()
                                Catch ex As Exception
                                    ' On failure the connection is closed and the method returns,
                                    ' ending the loop. The Finally below still runs, and the error
                                    ' text makes the run report Failed.
                                    logger.Error("Error updating temp certificates: " & ex.StackTrace)
                                    modCertMgmtPE.clsCertInfo.strLogResults += "Error updating temp certificates: " & ex.Message
                                    modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
                                    Exit Sub
                                End Try

                            End If
                            ' Elapsed whole seconds for this pass, logged at debug level.
                            logger.Debug("Time to process: " & DateDiff(DateInterval.Second, dateStart, Now))

                        End If
                    End If
                    ' Each pass closes its connection here, and the next pass opens a fresh one;
                    ' the Finally closes connCert again on the way out.
                    modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
                Loop While bAnotherScan
            Catch ex As Exception
                logger.Error("Processing records failed", ex)
                modCertMgmtPE.clsCertInfo.strLogResults += "Processing records failed: " & ex.Message
            Finally
                modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Does the same transfer as subProcessRecords, but host by host. For each fenteno_host row it
    ''' repeatedly reads that host's staged rows, with no 500-row cap, and loads all of that host's
    ''' stored certificates into memory once per pass. Matches are found with DataTable filters
    ''' instead of one SQL query per staged row, and changed values are set directly on the loaded
    ''' rows, so Update sends only the rows that changed.
    ''' </summary>
    Public Sub subProcessRecords_New()
        Dim bAnotherScan As Boolean
        Dim cb As OdbcCommandBuilder
        Dim connCert, connTemp As OdbcConnection
        Dim row As DataRow
        Dim tblHosts As DataTable
        Dim dateStart As Date
        Dim lngHostGUID As Long
        Dim sHashSource As String = ""
        Dim sCertHash As String = ""
        Dim rowHosts As DataRow
        Dim sqlCert, sqlUpdateCertsFromTemp, sqlIgnoreCertDB, sqlMostRecentTemps As OdbcDataAdapter
        Dim tblCertsToUpdate, tblCertsFromTemp, tblCertsToUpdateFromTemp, tblIgnoreCertDB As DataTable
        Dim iRowCount As Integer
        Dim sPath, sPathFilter As String
        connCert = New OdbcConnection(modCertMgmtPE.clsCertInfo.strConnection & ";Uid=" & modCertMgmtPE.clsCertInfo.strUserID & ";Pwd=" & modCertMgmtPE.clsCertInfo.strPassword & ";") 'Connection string to insert certificates in DB
        connTemp = New OdbcConnection(modCertMgmtPE.clsCertInfo.strConnection & ";Uid=" & modCertMgmtPE.clsCertInfo.strUserID & ";Pwd=" & modCertMgmtPE.clsCertInfo.strPassword & ";")
        bAnotherScan = False

        Using connCert
            Using connTemp
                Try
                    lngCertificatesProcessed = 0
                    modCertMgmtPE.clsCertInfo.strLogResults = ""
                    ' The host list is read once at the start, so hosts added while the loop runs
                    ' are not processed in this call.
                    tblHosts = modCertMgmtPE.clsCertInfo.fcnPullDataFromDB(connCert, "Select fenteno_host_GUID from fenteno_host", logger)


                    For Each rowHosts In tblHosts.Rows
                        lngHostGUID = rowHosts.Item("fenteno_host_GUID")

                        Do
                            bAnotherScan = False
                            connCert = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
                            If Not IsNothing(connCert) Then
                                If connCert.State.ToString = "Open" Then
                                    Dim tblMostRecentTemps As New DataTable
                                    sqlMostRecentTemps = New OdbcDataAdapter
                                    dateStart = Now()

                                    logger.Debug("Connecting to certificates table")
                                    ' The select holds the key fenteno_certs_GUID, which filling the
                                    ' key information needs; the INSERT built for it leaves that
                                    ' AUTO_INCREMENT column to the database.
                                    sqlCert = New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Alias,fenteno_certs_AssociatedApps,fenteno_certs_Path,fenteno_certs_Issuer,fenteno_certs_IssuedBy,fenteno_certs_Subject,fenteno_certs_Algorithm,fenteno_certs_IssuedTo,fenteno_certs_SerialNumber,fenteno_certs_Version,fenteno_certs_NotBeforeDate,fenteno_certs_NotAfterDate,fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate,fenteno_certs_LastScanDate  from fenteno_certificates", connCert)
                                    ' The host id is written into the query text as a number. The
                                    ' select brings every stored certificate of that host, which
                                    ' the in-memory match below needs.
                                    sqlUpdateCertsFromTemp = New OdbcDataAdapter("Select fenteno_certs_GUID,fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Alias,fenteno_certs_AssociatedApps,fenteno_certs_Path,fenteno_certs_Issuer,fenteno_certs_IssuedBy,fenteno_certs_Subject,fenteno_certs_Algorithm,fenteno_certs_IssuedTo,fenteno_certs_SerialNumber,fenteno_certs_Version,fenteno_certs_NotBeforeDate,fenteno_certs_NotAfterDate,fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate,fenteno_certs_LastScanDate  from fenteno_certificates WHERE (fenteno_certs_HostID = " & lngHostGUID & ") order by fenteno_certs_HostID,fenteno_certs_Path", connCert)
                                    sqlCert.MissingSchemaAction = MissingSchemaAction.AddWithKey
                                    cb = New OdbcCommandBuilder(sqlCert)
                                    cb = New OdbcCommandBuilder(sqlUpdateCertsFromTemp)
                                    tblCertsToUpdateFromTemp = New DataTable
                                    tblCertsFromTemp = New DataTable

                                    sqlCert.FillSchema(tblCertsFromTemp, SchemaType.Source)
                                    ' Unlike the FillSchema call in subProcessRecords, Fill loads
                                    ' the host's rows here, so later assignments mark them
                                    ' Modified in place and Update writes only those rows.
                                    sqlUpdateCertsFromTemp.Fill(tblCertsToUpdateFromTemp)
                                    logger.Debug("Connected to certificates table")
                                    ' All three database types use the same host filter here,
                                    ' without a row limit, so one pass takes all staged rows the
                                    ' host has at that moment.
                                    Select Case modCertMgmtPE.clsCertInfo.strDBType.ToUpper
                                        Case "ORACLE"
                                            sqlMostRecentTemps = New OdbcDataAdapter("SELECT fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp WHERE (fenteno_temp_HostID = " & lngHostGUID & ")", connCert)
                                        Case "MYSQL"
                                            sqlMostRecentTemps = New OdbcDataAdapter("Select fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp WHERE (fenteno_temp_HostID = " & lngHostGUID & ")", connCert)
                                        Case "MICROSOFT SQL SERVER"
                                            sqlMostRecentTemps = New OdbcDataAdapter("Select fenteno_temp_GUID,fenteno_temp_OwnerID,fenteno_temp_HostID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject,fenteno_temp_Algorithm,fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_Processed,fenteno_temp_Status,fenteno_temp_LastScanDate  from fenteno_certificatestemp WHERE (fenteno_temp_HostID = " & lngHostGUID & ")", connCert)

                                    End Select

                                    '##############################################################################################
                                    '    Save process is checking multiple things.
                                    '   Certificate Thumbprint (Hash)
                                    '   If it currently exists. 
                                    '   If it exists but the path has changed. 
                                    '##############################################################################################

                                    cb = New OdbcCommandBuilder(sqlMostRecentTemps)
                                    sqlMostRecentTemps.Fill(tblMostRecentTemps)
                                    lngCertificatesProcessed = lngCertificatesProcessed + tblMostRecentTemps.Rows.Count
                                    bAnotherScan = False

                                    tblCertsToUpdate = New DataTable
                                    tblIgnoreCertDB = New DataTable

                                    If tblMostRecentTemps.Rows.Count > 0 Then
                                        bAnotherScan = True
                                        For Each rowTempToProcess As DataRow In tblMostRecentTemps.Rows
                                            sHashSource = rowTempToProcess.Item("fenteno_temp_Issuer") + rowTempToProcess.Item("fenteno_temp_Subject") + rowTempToProcess.Item("fenteno_temp_SerialNumber") + rowTempToProcess.Item("fenteno_temp_NotBeforeDate") + rowTempToProcess.Item("fenteno_temp_NotAfterDate")

                                            sCertHash = modCertMgmtPE.clsCertInfo.fcnGenerateHash(sHashSource)

                                            sPath = rowTempToProcess.Item("fenteno_temp_Path").ToString
                                            ' The DataTable filters below take backslashes as they
                                            ' are; only single quotes are doubled.
                                            sPathFilter = sPath.Replace("'", "''")

                                            logger.Debug("Checking if certificate exists in Add table")
                                            iRowCount = tblCertsFromTemp.Select("fenteno_certs_HostID='" & rowTempToProcess.Item("fenteno_temp_HostID") & "' and fenteno_certs_Path='" & sPathFilter & "' and fenteno_certs_Hash='" & sCertHash & "'").Count
                                            If iRowCount = 0 Then
                                                logger.Debug("Cert Path=" & rowTempToProcess.Item("fenteno_temp_Path").ToString)
                                                Dim rowCertsToUpdate As DataRow()
                                                ' Matches against this host's loaded rows by host
                                                ' id, path and hash, the same keys that the SQL
                                                ' lookup in subProcessRecords uses.
                                                rowCertsToUpdate = tblCertsToUpdateFromTemp.Select("fenteno_certs_HostID='" & rowTempToProcess.Item("fenteno_temp_HostID") & "' and fenteno_certs_Path='" & sPathFilter & "' and fenteno_certs_Hash='" & sCertHash & "'")

                                                logger.Debug("Certificates Returned:" & rowCertsToUpdate.Count)
                                                If rowCertsToUpdate.Count > 0 Then
                                                    logger.Debug("Current Owner ID:" & rowCertsToUpdate(0).Item("fenteno_certs_OwnerID"))
                                                    ' As in subProcessRecords, only an owner of 0 is
                                                    ' replaced. There is no RowState check here, because
                                                    ' the row already sits in tblCertsToUpdateFromTemp
                                                    ' and Update picks it up if it changed.
                                                    If rowCertsToUpdate(0).Item("fenteno_certs_OwnerID") = 0 Then
                                                        rowCertsToUpdate(0).Item("fenteno_certs_OwnerID") = rowTempToProcess.Item("fenteno_temp_OwnerID")
                                                    End If
                                                    rowCertsToUpdate(0).Item("fenteno_certs_Alias") = rowTempToProcess.Item("fenteno_temp_Alias")
                                                    rowCertsToUpdate(0).Item("fenteno_certs_LastScanDate") = rowTempToProcess.Item("fenteno_temp_LastScanDate")

                                                Else
                                                    row = tblCertsFromTemp.NewRow
                                                    row.Item("fenteno_certs_OwnerID") = rowTempToProcess.Item("fenteno_temp_OwnerID")
                                                    row.Item("fenteno_certs_HostID") = rowTempToProcess.Item("fenteno_temp_HostID")
                                                    row.Item("fenteno_certs_Alias") = rowTempToProcess.Item("fenteno_temp_Alias")
                                                    row.Item("fenteno_certs_Path") = rowTempToProcess.Item("fenteno_temp_Path")
                                                    row.Item("fenteno_certs_Issuer") = rowTempToProcess.Item("fenteno_temp_Issuer")
                                                    row.Item("fenteno_certs_IssuedBy") = modCertMgmtPE.clsCertInfo.fcnGetIssuedInfo(rowTempToProcess.Item("fenteno_temp_Issuer").ToString, logger)
                                                    row.Item("fenteno_certs_Subject") = rowTempToProcess.Item("fenteno_temp_Subject")
                                                    row.Item("fenteno_certs_Algorithm") = rowTempToProcess.Item("fenteno_temp_Algorithm")
                                                    row.Item("fenteno_certs_IssuedTo") = modCertMgmtPE.clsCertInfo.fcnGetIssuedInfo(rowTempToProcess.Item("fenteno_temp_Subject").ToString, logger)
                                                    row.Item("fenteno_certs_SerialNumber") = rowTempToProcess.Item("fenteno_temp_SerialNumber")
                                                    sqlIgnoreCertDB = New OdbcDataAdapter("Select fenteno_ignore_hash from fenteno_ignorecertificates where fenteno_ignore_hash=?", connTemp)
                                                    sqlIgnoreCertDB.SelectCommand.Parameters.AddWithValue("@Hash", sCertHash)
                                                    sqlIgnoreCertDB.Fill(tblIgnoreCertDB)

                                                    If Not IsNothing(tblIgnoreCertDB) Then
                                                        If tblIgnoreCertDB.Rows.Count > 0 Then
                                                            row.Item("fenteno_certs_Ignore") = True
                                                        Else
                                                            row.Item("fenteno_certs_Ignore") = False
                                                        End If
                                                    End If

                                                    row.Item("fenteno_certs_Version") = rowTempToProcess.Item("fenteno_temp_Version")
                                                    row.Item("fenteno_certs_NotBeforeDate") = rowTempToProcess.Item("fenteno_temp_NotBeforeDate")
                                                    row.Item("fenteno_certs_NotAfterDate") = rowTempToProcess.Item("fenteno_temp_NotAfterDate")
                                                    row.Item("fenteno_certs_LastScanDate") = rowTempToProcess.Item("fenteno_temp_LastScanDate")
                                                    row.Item("fenteno_certs_Hash") = sCertHash

                                                    Try
                                                        logger.Debug("Adding new certificate to table")
                                                        tblCertsFromTemp.Rows.Add(row)
                                                    Catch ex As Exception
                                                        logger.Error("Error adding new certificate to table.", ex)
                                                    End Try

                                                    ' Dispose keeps the rows, so Reset empties them.
                                                    tblIgnoreCertDB.Reset()
                                                    tblIgnoreCertDB.Dispose()
                                                    sqlIgnoreCertDB.Dispose()

                                                End If
                                                tblCertsToUpdate.Reset()
                                                tblCertsToUpdate.Dispose()

                                            End If
                                        Next
                                        Try
                                            logger.Debug("Adding certificates to table")
                                            sqlCert.Update(tblCertsFromTemp)
                                            logger.Debug("Updating existing certificates in table")
                                            sqlUpdateCertsFromTemp.Update(tblCertsToUpdateFromTemp)
                                        Catch ex As Exception
                                            logger.Error("Error adding active certificates: ", ex)
                                            modCertMgmtPE.clsCertInfo.strLogResults += "Error adding active certificates: " & ex.Message
                                        End Try


                                        ' Update temp table
                                        For Each row In tblMostRecentTemps.Rows
                                            Try
                                                row.Item("fenteno_temp_Processed") = True
                                                row.Item("fenteno_temp_Status") = "Processed"
                                            Catch ex As Exception
                                                logger.Error("Unable to update Processed to true", ex)
                                                modCertMgmtPE.clsCertInfo.strLogResults += "Unable to update Processed to true: " & ex.Message
                                            End Try
                                        Next

                                        Try
                                            sqlMostRecentTemps.Update(tblMostRecentTemps)

                                            tblCertsFromTemp.Reset()
                                            tblCertsFromTemp.Dispose()

                                            tblMostRecentTemps.Reset()
                                            tblMostRecentTemps.Dispose()
                                            tblCertsToUpdateFromTemp.Reset()
                                            tblCertsToUpdateFromTemp.Dispose()
                                            sqlCert.Dispose() 'Certificates' table
                                            sqlMostRecentTemps.Dispose() 'Temp_Certificates' table
                                            sqlUpdateCertsFromTemp.Dispose() 'Certificates' table
                                            cb.Dispose()
                                            Call subDeleteCertificatesFromTemp()
                                        Catch ex As Exception
                                            logger.Error("Error updating temp certificates: " & ex.StackTrace)
                                            modCertMgmtPE.clsCertInfo.strLogResults += "Error updating temp certificates: " & ex.Message
                                            modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
                                            ' Exit Do leaves only the current host's batch loop;
                                            ' the For Each then moves on to the next host.
                                            Exit Do
                                        End Try

                                    End If
                                    logger.Debug("Time to process: " & DateDiff(DateInterval.Second, dateStart, Now))

                                End If
                            End If
                            ' Each pass closes its connection here, and the next pass opens a new one.
                            modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
                        Loop While bAnotherScan
                    Next
                    tblHosts.Dispose()
                    tblHosts = Nothing
                Catch ex As Exception
                    logger.Error("Processing records failed", ex)
                    modCertMgmtPE.clsCertInfo.strLogResults += "Processing records failed: " & ex.Message
                Finally
                    modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCert, logger)
                End Try
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' If a run is still recorded as in progress, its log record is set to Cancelled through
    ''' connSched, with the count reached so far for the Process Engine or a plain Incomplete for
    ''' the Notification Engine. Then connSched is closed, and any error from closing is ignored so
    ''' the stop is still logged.
    ''' </summary>
    Protected Overrides Sub OnStop()
        ' Add code here to perform any tear-down necessary to stop your service.
        MyBase.OnStop()
        If iLogRecordPEGUID <> 0 Then
            If Not IsNothing(lngCertificatesProcessed) Then

                ' Update Activity Log Record
                modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordPEGUID, Now, "Cancelled", logger, "Incomplete. Certificates processed: " & lngCertificatesProcessed)

            Else

                modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordPEGUID, Now, "Cancelled", logger, "Incomplete. Certificates processed: 0")

            End If
        End If
        If iLogRecordNFGUID <> 0 Then
            modCertMgmtPE.clsCertInfo.subUpdateLogRecord(connSched, iLogRecordNFGUID, Now, "Cancelled", logger, "Incomplete")
        End If

        Try
            If Not IsNothing(connSched) Then
                modCertMgmtPE.clsCertInfo.subCloseDBConnection(connSched, logger)
            End If
        Catch ex As Exception

        End Try

        logger.Info("Service stopped")
    End Sub

    ''' <summary>
    ''' Removes every staged row with fenteno_temp_Processed=1, using its own connection. The DELETE
    ''' is given to the adapter as its command text, so it is executed when Fill runs that command.
    ''' The table it fills gets no rows, so the Update that follows has nothing to send. Errors are
    ''' logged and not passed to the caller.
    ''' </summary>
    Public Sub subDeleteCertificatesFromTemp()
        Dim cb As OdbcCommandBuilder
        Dim daCertTemp As OdbcDataAdapter
        Dim dtDeleteCerts As DataTable
        Dim connDeleteCerts As OdbcConnection = Nothing

        dtDeleteCerts = New DataTable
        daCertTemp = New OdbcDataAdapter

        Try
            connDeleteCerts = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDeleteCerts) Then

                If connDeleteCerts.State.ToString = "Open" Then
                    logger.Debug("Deleting certificates from temp - Started")

                    daCertTemp = New OdbcDataAdapter("Delete from fenteno_certificatestemp where fenteno_temp_Processed=1", connDeleteCerts)
                    cb = New OdbcCommandBuilder(daCertTemp)
                    cb.ConflictOption = ConflictOption.OverwriteChanges
                    daCertTemp.Fill(dtDeleteCerts)

                    Try
                        daCertTemp.AcceptChangesDuringUpdate = True
                        daCertTemp.Update(dtDeleteCerts)
                        logger.Debug("Deleting certificates from temp - Complete")
                    Catch ex As Exception
                        logger.Error("Error deleting certificate", ex)
                    End Try

                    dtDeleteCerts.Dispose()
                    dtDeleteCerts = Nothing
                    daCertTemp.Dispose()
                    daCertTemp = Nothing
                    cb.Dispose()
                    cb = Nothing
                Else

                    logger.Error("Error opening connection to database: " & connDeleteCerts.State.ToString)
                End If
            Else
                logger.Error("Error connecting to database for Check Schedule")
            End If
        Catch ex As Exception
            logger.Error("Error connecting to server", ex)
        Finally
            modCertMgmtPE.clsCertInfo.subCloseDBConnection(connDeleteCerts, logger)
        End Try

    End Sub
    ''' <summary>
    ''' This writes the pending changes of the caller's DataTable to fenteno_certificatestemp,
    ''' using commands generated from a select of all its columns.
    ''' </summary>
    Public Sub subUpdateTempCertificates(ByRef datatablefromtemp As DataTable)
        Dim cb As OdbcCommandBuilder
        Dim daTemp As OdbcDataAdapter
        Dim tblTemp As DataTable

        Dim connDB As OdbcConnection = Nothing
        tblTemp = New DataTable
        daTemp = New OdbcDataAdapter


        Try
            connDB = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then

                    daTemp = New OdbcDataAdapter("Select * from fenteno_certificatestemp", connDB)
                    cb = New OdbcCommandBuilder(daTemp)
                    cb.ConflictOption = ConflictOption.OverwriteChanges
                    ' Fill with start record 0 and a maximum of 1 reads at most one row. tblTemp
                    ' is then pointed at the caller's table, so the Update below sends the
                    ' caller's pending inserts, updates and deletes through the commands the
                    ' builder generates from Select *.
                    daTemp.Fill(0, 1, {tblTemp})
                    tblTemp = datatablefromtemp

                    Try
                        daTemp.Update(tblTemp)
                    Catch ex As Exception
                        logger.Error("Error adding certificate", ex)
                    End Try

                    ' At this point tblTemp refers to the caller's table, so this Dispose applies
                    ' to that table.
                    tblTemp.Dispose()
                    tblTemp = Nothing
                    daTemp.Dispose()
                    daTemp = Nothing
                    cb.Dispose()
                    cb = Nothing

                Else
                    logger.Error("Error opening connection to database: " & connDB.State.ToString)
                End If
            Else
                logger.Error("Error connecting to database for Check Schedule")
            End If
        Catch ex As Exception
            logger.Error("Error updating temp certificates:", ex)
        Finally
            modCertMgmtPE.clsCertInfo.subCloseDBConnection(connDB, logger)
        End Try
    End Sub
    ''' <summary>
    ''' Returns one of four texts. A failure text comes back when the stored information is missing
    ''' or reported as Failed; the licensed text when it equals REGISTRATIONVALUE; otherwise an
    ''' evaluation text built from the days remaining. subCheckSchedule compares these texts
    ''' literally, so their wording must be kept in step with it.
    ''' </summary>
    Public Function fcnCheckRegistration() As String
        Dim strDaysToExpiration As String = Nothing
        Dim lngDiff As Long
        Dim str As String
        Dim connCerts As OdbcConnection = Nothing
        Try
            connCerts = modCertMgmtPE.clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connCerts) Then
                If connCerts.State.ToString = "Open" Then

                    str = modCertMgmtPE.clsCertInfo.fcnReadCertMgmtRegistrationInformation(connCerts, logger)
                    ' In Visual Basic, comparing a String with = Nothing is also True for an empty
                    ' string, so an empty result is treated as missing.
                    If str = Nothing Then
                        logger.Error("Unable to retrieve registration information! (Nothing returned)")
                        strDaysToExpiration = "Unable to retrieve registration information!"
                    ElseIf str = "Failed" Then
                        logger.Error("Unable to retrieve registration information! (Failed)")
                        strDaysToExpiration = "Unable to retrieve registration information!"
                    ElseIf str <> modCertMgmtPE.clsCertInfo.REGISTRATIONVALUE Then
                        'Decrypt information
                        str = modCertMgmtPE.clsCertInfo.fcnDecrypt(str, logger)
                        ' DateDiff in days counts calendar days from STARTDATE to today. The
                        ' decrypted value is read with Val, which takes its leading number and
                        ' yields 0 when there is none.
                        lngDiff = DateDiff("d", modCertMgmtPE.clsCertInfo.STARTDATE, Format(Now(), "Short Date"))
                        ' The remaining days are 90 minus the days elapsed beyond the decrypted
                        ' extra days. For example, 100 days since STARTDATE with a decrypted value
                        ' of 20 gives 90 - 80 = 10 days left; 120 days gives -10, which is clamped
                        ' to 0 and reported as expired.
                        lngEval = 90 - (lngDiff - Val(str))
                        If lngEval < 0 Then lngEval = 0
                        If lngEval = 0 Then
                            logger.Error("Evaluation Expired, please register")
                            strDaysToExpiration = "Evaluation Expired, please register"
                        Else
                            logger.Info("Evaluation active: " & lngEval & " days evaluation remaining.")
                            strDaysToExpiration = "Evaluation active: " & lngEval & " days evaluation remaining."
                        End If
                    Else
                        logger.Debug("Application is licensed")
                        strDaysToExpiration = "Application is licensed"
                    End If
                Else

                    logger.Error("Error opening connection to database: " & connCerts.State.ToString)
                End If
            Else
                logger.Error("Error connecting to database for Check Schedule: " & connCerts.State.ToString)
            End If
            Return strDaysToExpiration
        Catch ex As Exception
            logger.Error("Error retrieving registration information: " & ex.Message)
            ' Any exception yields the failure text, which makes subCheckSchedule abort the run;
            ' the Finally still closes the connection.
            Return "Unable to retrieve registration information!"
        Finally
            modCertMgmtPE.clsCertInfo.subCloseDBConnection(connCerts, logger)
        End Try
    End Function
End Class
