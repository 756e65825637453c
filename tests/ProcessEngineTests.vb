Imports System.IO
Imports Xunit

''' <summary>The process engine service (002): staging to inventory, schedules, notices, evaluation check.</summary>
Public Class ProcessEngineTests
    Private ReadOnly engine As New CertMgmtPE.clsCertProcessEngine
    ''' <summary>
    ''' This is the engine module's shared instance, so the properties read in the constructor are
    ''' the settings the engine uses.
    ''' </summary>
    Private ReadOnly sec As clsCertificateClasses.clsSecurity = CertMgmtPE.modCertMgmtPE.clsCertInfo

    Public Sub New()
        ' Runs before every test: the tables are emptied and the properties reloaded.
        TestDb.Reset()
        sec.fcnReadPropertiesFile(Path.Combine(TestDb.Folder, "CertMgmt.properties"), logger)
    End Sub

    ''' <summary>Begins the evaluation through the UI's own first-start check.</summary>
    Private Sub StartEvaluation()
        ' The UI module keeps its own security instance, so it reads the properties before its
        ' first-start check begins the evaluation.
        CertMgmtUI.modCertMgmt.clsCertInfo.fcnReadPropertiesFile(Path.Combine(TestDb.Folder, "CertMgmt.properties"), logger)
        CertMgmtUI.modCertMgmt.fcnCheckRegistration()
    End Sub

    Private Sub Stage(host As Integer, certPath As String, subject As String, scanned As Date, Optional notAfter As Integer = 200)
        ' The host ID doubles as the owner ID. The serial is "0A" plus the subject's length, so
        ' "CN=a.test" gives "0A9". NotBefore is ten days back and NotAfter 200 days ahead unless
        ' given.
        TestDb.Exec("INSERT INTO fenteno_certificatestemp (fenteno_temp_HostID,fenteno_temp_OwnerID,fenteno_temp_Alias,fenteno_temp_Path,fenteno_temp_Issuer,fenteno_temp_Subject," &
                    "fenteno_temp_SerialNumber,fenteno_temp_Version,fenteno_temp_NotBeforeDate,fenteno_temp_NotAfterDate,fenteno_temp_LastScanDate) VALUES (?,?,?,?,?,?,?,3,?,?,?)",
                    host, host, "alias", certPath, "CN=Test CA, O=Example", subject, "0A" & subject.Length, Today.AddDays(-10), Today.AddDays(notAfter), scanned)
    End Sub

    Private Function Certs() As DataTable
        ' Ordering by GUID keeps rows in insertion order, so Rows(n) is stable across the checks.
        Return TestDb.Query("Select * from fenteno_certificates order by fenteno_certs_GUID")
    End Function

    <Fact>
    Public Sub ProcessEngineInsertsUpdatesSkipsDuplicatesAndIgnoresListedHashes()
        Dim first As New Date(2024, 5, 1, 10, 0, 0), second As New Date(2024, 6, 1, 10, 0, 0)
        Stage(1, "C:\keys\one.jks", "CN=a.test", first)
        Stage(1, "C:\keys\one.jks", "CN=a.test", first) ' the same certificate twice in one batch
        Stage(2, "Personal Certificate Store", "CN=b.test", first)
        ' Staging rows go into the inventory, and the staging table ends up empty.
        engine.subProcessRecords()
        ' An empty result text means the run reported no error.
        Assert.Equal("", sec.strLogResults)
        Dim rows As DataTable = Certs()
        Assert.Equal(2, rows.Rows.Count)
        ' IssuedBy and IssuedTo follow fcnGetIssuedInfo: the CN of the issuer and of the subject.
        Assert.Equal("Test CA", rows.Rows(0)("fenteno_certs_IssuedBy"))
        Assert.Equal("a.test", rows.Rows(0)("fenteno_certs_IssuedTo"))
        Assert.Equal(0, TestDb.Query("Select * from fenteno_certificatestemp").Rows.Count)

        ' a second scan updates the inventory row; a listed hash comes in ignored at a new place
        Dim hash As String = CStr(rows.Rows(0)("fenteno_certs_Hash"))
        TestDb.Exec("INSERT INTO fenteno_ignorecertificates (fenteno_ignore_Hash) VALUES (?)", hash)
        ' The same certificate at the same path updates the existing row.
        Stage(1, "C:\keys\one.jks", "CN=a.test", second)
        ' The same certificate, with the same hash, at a new path is added as a new row marked
        ' ignored.
        Stage(2, "/etc/ssl/a.pem", "CN=a.test", second)
        Stage(2, "/etc/ssl/c.pem", "CN=c.test", second)
        engine.subProcessRecords()
        rows = Certs()
        ' Two existing rows plus the two new paths give four rows.
        Assert.Equal(4, rows.Rows.Count)
        Assert.Equal(second, rows.Rows(0)("fenteno_certs_LastScanDate"))
        Assert.Equal(0, CInt(rows.Rows(0)("fenteno_certs_Ignore")))
        Assert.Equal({hash, "/etc/ssl/a.pem", "1"}, {rows.Rows(2)("fenteno_certs_Hash"), rows.Rows(2)("fenteno_certs_Path"), rows.Rows(2)("fenteno_certs_Ignore").ToString})
        Assert.Equal("0", rows.Rows(3)("fenteno_certs_Ignore").ToString) ' a new certificate after the ignored one
        Assert.Equal(0, TestDb.Query("Select * from fenteno_certificatestemp").Rows.Count)

        ' a batch whose insert the database refuses (a name longer than its column) is reported
        Stage(1, "Root", "O=" & New String("x"c, 300), second)
        ' The run is expected to report the refused insert in strLogResults instead of throwing.
        engine.subProcessRecords()
        Assert.Contains("Error adding active certificates", sec.strLogResults)
    End Sub

    <Fact>
    Public Sub PerHostVariantUpdatesKnownBackslashPathsAndClosesItsConnections()
        ' Host 1 exists before processing, as the per-host variant runs against known hosts.
        TestDb.Exec("INSERT INTO fenteno_host (fenteno_host_GUID,fenteno_host_Name) VALUES (1,'hostone')")
        Dim before As Integer = TestDb.OpenConnections()
        Stage(1, "C:\keys\one.jks", "CN=a.test", New Date(2024, 5, 1))
        engine.subProcessRecords_New()
        Stage(1, "C:\keys\one.jks", "CN=a.test", New Date(2024, 6, 1)) ' known by now: updated, not added again
        ' The second run must find the row by its backslash path and update it instead of
        ' inserting a duplicate.
        engine.subProcessRecords_New()
        Dim rows As DataTable = Certs()
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(New Date(2024, 6, 1), rows.Rows(0)("fenteno_certs_LastScanDate"))
        Assert.InRange(TestDb.OpenConnections(), 0, before) ' connections that other tests left open may close meanwhile
    End Sub

    ''' <summary>Runs one PE check on a single schedule row; returns the row afterwards.</summary>
    Private Function RunSchedule(nextRun As Date, runNow As Integer, frequency As Integer) As DataRow
        ' Emptying the scheduler leaves the single row as Rows(0).
        TestDb.Exec("DELETE FROM fenteno_scheduler")
        TestDb.Exec("INSERT INTO fenteno_scheduler (fenteno_schd_Service,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency,fenteno_schd_Enabled) VALUES ('PE',?,?,?,1)",
                    nextRun, runNow, frequency)
        engine.subCheckSchedule(Now(), "PE")
        Return TestDb.Query("Select * from fenteno_scheduler").Rows(0)
    End Function

    <Fact>
    Public Sub ScheduleRunsWhenDueAndAdvancesOrClearsRunNow()
        StartEvaluation()
        ' t is now cut to the whole minute, so computed NextRun values compare exactly.
        Dim t As Date = Today.AddHours(Now.Hour).AddMinutes(Now.Minute)
        Stage(1, "Root", "CN=due.test", t)
        ' Five minutes overdue on a one-day frequency moves NextRun one day from its old value.
        Dim row As DataRow = RunSchedule(t.AddMinutes(-5), 0, 1) ' due: one day on
        Assert.Equal(t.AddMinutes(-5).AddDays(1), row("fenteno_schd_NextRun"))
        Assert.Equal(1, Certs().Rows.Count)
        Dim log As DataTable = TestDb.Query("Select * from fenteno_log")
        Assert.Equal({"Process Engine", "Complete", "Certificates processed: 1"}, {log.Rows(0)("fenteno_log_Process"), log.Rows(0)("fenteno_log_Status"), log.Rows(0)("fenteno_log_Results")})
        ' 3700 minutes overdue: two days (2880) would still leave NextRun 820 minutes in the past,
        ' and three days (4320) puts it 620 minutes ahead.
        Assert.Equal(t.AddMinutes(-3700).AddDays(3), RunSchedule(t.AddMinutes(-3700), 0, 1)("fenteno_schd_NextRun")) ' overdue 2.57 days: three days on
        Assert.Equal(t.AddDays(7), RunSchedule(t.AddDays(7), 0, 1)("fenteno_schd_NextRun")) ' not due: untouched
        ' NextRun is not due, so only RunNow triggers this run.
        row = RunSchedule(t.AddDays(7), 1, 1) ' RunNow: cleared, NextRun kept
        Assert.Equal({"0", t.AddDays(7).ToString}, {row("fenteno_schd_RunNow").ToString, row("fenteno_schd_NextRun").ToString})
        ' Three runs were logged: the due run, the overdue run and the RunNow run. The not-due
        ' check logged nothing.
        Assert.Equal(3, TestDb.Query("Select * from fenteno_log where fenteno_log_Status='Complete'").Rows.Count)
    End Sub

    <Fact>
    Public Sub RegistrationCheckRefusesMissingOrExpiredEvaluation()
        ' No registration data exists before the evaluation starts.
        Assert.Equal("Unable to retrieve registration information!", engine.fcnCheckRegistration())
        StartEvaluation()
        Assert.Equal("Evaluation active: 90 days evaluation remaining.", engine.fcnCheckRegistration())
        ' an evaluation that began 90 days ago
        sec.subWriteCertMgmtRegistrationInformation(Nothing, CStr(DateDiff("d", sec.STARTDATE, Format(Now(), "Short Date")) - 90), logger)
        ' With the start date moved 90 days back, no evaluation days remain.
        Assert.Equal("Evaluation Expired, please register", engine.fcnCheckRegistration())
        ' a due run is then skipped: nothing moved, nothing logged, the schedule still advances
        Stage(1, "Root", "CN=x.test", Now)
        ' Five minutes ago. Now.Minute - 5 may be negative, which AddMinutes handles: at 10:03, t
        ' is 09:58.
        Dim t As Date = Today.AddHours(Now.Hour).AddMinutes(Now.Minute - 5)
        Assert.Equal(t.AddDays(1), RunSchedule(t, 0, 1)("fenteno_schd_NextRun"))
        Assert.Equal(0, Certs().Rows.Count)
        Assert.Equal(1, TestDb.Query("Select * from fenteno_certificatestemp").Rows.Count)
        Assert.Equal(0, TestDb.Query("Select * from fenteno_log").Rows.Count)
    End Sub

    <Fact>
    Public Sub NotificationMailsEachOwnerTheCertificatesInTheWindowAndStampsThem()
        ' A local SMTP receiver whose port goes into the notification settings, so mails are
        ' captured instead of sent.
        Dim sink As New SmtpSink
        TestDb.Exec("INSERT INTO fenteno_notification (fenteno_notify_Server,fenteno_notify_Port,fenteno_notify_Timeout,fenteno_notify_From,fenteno_notify_Subject,fenteno_notify_Body," &
                    "fenteno_notify_Frequency,fenteno_notify_Start) VALUES ('127.0.0.1',?,2,'pe@example.test','Expiring','Soon:<expiring certificates>',7,30)", sink.Port)
        TestDb.Exec("INSERT INTO fenteno_owner (fenteno_owner_GUID,fenteno_owner_Name,fenteno_owner_Email) VALUES (1,'alice','alice@example.test'),(2,'bob','bob@example.test')")
        TestDb.Exec("INSERT INTO fenteno_host (fenteno_host_GUID,fenteno_host_Name) VALUES (1,'hostone')")
        Dim add = Sub(owner As Integer, subject As String, days As Integer, ignore As Integer, notified As Object)
                      TestDb.Exec("INSERT INTO fenteno_certificates (fenteno_certs_OwnerID,fenteno_certs_HostID,fenteno_certs_Path,fenteno_certs_Subject,fenteno_certs_NotAfterDate," &
                                  "fenteno_certs_Ignore,fenteno_certs_Hash,fenteno_certs_LastNotifyDate) VALUES (?,1,'Root',?,?,?,'h',?)", owner, subject, Today.AddDays(days), ignore, notified)
                  End Sub
        add(1, "CN=a1", 10, 0, DBNull.Value)          ' mailed
        add(1, "CN=a2", 29, 0, Today.AddDays(-10))    ' mailed: last notice older than the frequency
        add(1, "CN=a3", 40, 0, DBNull.Value)          ' beyond the window
        add(1, "CN=a4", 5, 1, DBNull.Value)           ' ignored
        add(2, "CN=b1", 5, 0, Today.AddDays(-2))      ' noticed two days ago
        add(2, "CN=b2", -3, 0, DBNull.Value)          ' already expired: mailed
        add(0, "CN=none", 5, 0, DBNull.Value)         ' no owner
        ' The count returned is the number of owners mailed, two, not the number of certificates
        ' listed.
        Assert.Equal(2L, sec.fcnCheckForExpiringCertificates(Nothing, logger))
        Assert.True(String.IsNullOrEmpty(sec.strLogResults), sec.strLogResults)
        ' Each captured message starts with its recipient, so sorting puts alice's mail first.
        Dim mails = sink.Messages.OrderBy(Function(m) m).ToArray()
        Assert.Equal(2, mails.Length)
        Assert.StartsWith("alice@example.test", mails(0))
        Assert.Contains("CN=a1", mails(0)) : Assert.Contains("CN=a2", mails(0)) : Assert.DoesNotContain("CN=a3", mails(0)) : Assert.DoesNotContain("CN=a4", mails(0))
        Assert.StartsWith("bob@example.test", mails(1))
        Assert.Contains("CN=b2", mails(1)) : Assert.DoesNotContain("CN=b1", mails(1))
        ' Only certificates that were mailed get today's notice date.
        Dim stamped = TestDb.Query("Select fenteno_certs_Subject from fenteno_certificates where fenteno_certs_LastNotifyDate >= CURDATE() order by 1").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))
        Assert.Equal({"CN=a1", "CN=a2", "CN=b2"}, stamped.ToArray())
    End Sub
End Class
