Imports System.Reflection
Imports CertMgmtUI
Imports Xunit

''' <summary>
''' The UI's administration forms (001), each opened from its link on the main window and driven through its own
''' handlers against the test database.
''' </summary>
Public Class AdminFormTests

    ''' <summary>Starts the main window on an empty database, answering the registration dialog.</summary>
    Private Shared Function Start() As frmManageCertificates
        ' The database is emptied before the form instance is taken, so its Load handler reads an
        ' empty database.
        TestDb.Reset()
        ' The My.Forms default instance is used, the same kind of instance the tests take for each
        ' admin form after clicking its link.
        Dim frm = Global.CertMgmtUI.My.MyProject.Forms.frmManageCertificates
        ' Show is handed over as an action, so the Load handler and the registration dialog it
        ' opens run while the dialog is answered.
        Dialogs(AddressOf frm.Show, "Continue")
        Return frm
    End Function

    ''' <summary>Raises a control's protected On... event method, as a click or focus change would.</summary>
    Private Shared Sub Raise(target As Control, onEvent As String, e As EventArgs)
        ' GetMethod looks for a method taking exactly e's runtime type, so e must be the type the
        ' On... method declares; with any other type GetMethod returns Nothing and Invoke throws.
        ' Example: OnLinkClicked needs LinkLabelLinkClickedEventArgs.
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    Private Shared Sub Link(label As LinkLabel)
        ' The first link of the label is passed, so the label must have at least one link.
        Raise(label, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(label.Links(0)))
    End Sub

    Private Shared Function Scalar(sql As String) As String
        ' The first column of the first row comes back as text, and a query that returns no rows
        ' throws here.
        Return TestDb.Query(sql).Rows(0)(0).ToString()
    End Function

    Private Shared Function Items(list As Object) As String()
        ' The list is late-bound so one helper serves combo boxes and list boxes. GetItemText
        ' applies the DisplayMember, so a data-bound row comes out as the name shown, not as a
        ' DataRowView.
        Return CType(list.Items, IList).Cast(Of Object).Select(Function(i) CStr(list.GetItemText(i))).ToArray()
    End Function

    <Fact>
    Public Sub HostsAreAddedWithEitherAddressViewedWithTheirCountUpdatedAndDeletedWithTheirCertificates()
        OnUi(Sub()
                 Dim frm = Start()
                 ' The owner is inserted only after the main window loads but before the host form
                 ' opens, and its fixed GUID 7 is the value later checked in fenteno_host_OwnerID.
                 TestDb.Exec("INSERT INTO fenteno_owner (fenteno_owner_GUID, fenteno_owner_Name, fenteno_owner_Email) VALUES (7, 'alice', 'alice@example.com')")
                 Link(frm.lnklblAdminHosts)
                 Dim h = Global.CertMgmtUI.My.MyProject.Forms.frmHostAdmin
                 ' The owner list starts with a blank entry, so a host can be saved without an
                 ' owner.
                 Assert.Equal({"", "alice"}, Items(h.cmbOwners))
                 ' a name and either address enables Add
                 h.txtHostName.Text = "web01"
                 ' A name alone keeps Add disabled; either address then enables it, checked once
                 ' with IPv6 and once with IPv4.
                 Assert.False(h.btnAddUpdate.Enabled)
                 h.txtHostIPv6Address.Text = "2001:db8::10"
                 Assert.True(h.btnAddUpdate.Enabled)
                 h.txtHostIPv6Address.Text = ""
                 h.txtHostIPAddress.Text = "192.0.2.10"
                 Assert.True(h.btnAddUpdate.Enabled)
                 h.cmbOwners.SelectedItem = "alice"
                 h.btnAddUpdate.PerformClick()
                 h.txtHostName.Text = "db01"
                 h.txtHostIPv6Address.Text = "2001:db8::5"
                 ' Only the name and an IPv6 address are set for the second host. The row check
                 ' below expects no IPv4 address and no owner for it, so the first add must have
                 ' cleared those fields.
                 h.btnAddUpdate.PerformClick()
                 ' ORDER BY 1 DESC sorts on the name column, so web01 comes before db01. A NULL
                 ' column reads back as "" through ToString.
                 Dim hosts = TestDb.Query("SELECT fenteno_host_Name, fenteno_host_IPAddress, fenteno_host_IPv6Address, fenteno_host_OwnerID FROM fenteno_host ORDER BY 1 DESC").Rows
                 Assert.Equal({"web01", "192.0.2.10", "", "7"}, hosts(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
                 Assert.Equal({"db01", "", "2001:db8::5", ""}, hosts(1).ItemArray.Select(Function(v) v.ToString()).ToArray())
                 Assert.Equal(2, h.lstHosts.Items.Count)
                 Dim web = Scalar("SELECT fenteno_host_GUID FROM fenteno_host WHERE fenteno_host_Name = 'web01'")
                 Dim db = Scalar("SELECT fenteno_host_GUID FROM fenteno_host WHERE fenteno_host_Name = 'db01'")
                 ' The four placeholders are filled in order, giving the first host three
                 ' certificates, one of them marked Ignore=1, and the second host one certificate.
                 TestDb.Exec("INSERT INTO fenteno_certificates (fenteno_certs_HostID, fenteno_certs_Hash, fenteno_certs_Ignore) VALUES (?, 'h1', 0), (?, 'h2', 0), (?, 'h3', 1), (?, 'h4', 0)", web, web, web, db)
                 ' view: ignored certificates are not counted
                 h.lstHosts.SelectedItem = "web01"
                 ' Total Certs=2 counts the first host's three certificates minus the ignored one;
                 ' the other host's certificate does not count. The button label switching to
                 ' Update shows that a selected host is edited rather than added.
                 Assert.Equal({web, "web01", "192.0.2.10", "alice", "Total Certs=2", "Update"},
                              {h.txtHostID.Text, h.txtHostName.Text, h.txtHostIPAddress.Text, h.cmbOwners.Text, h.lblTotalCertsOnHost.Text, h.btnAddUpdate.Text})
                 ' Only the IPv6 address changes, and the stored owner stays 7, read back as
                 ' "address|7".
                 h.txtHostIPv6Address.Text = "2001:db8::10"
                 h.btnAddUpdate.PerformClick()
                 Assert.Equal("2001:db8::10|7", Scalar("SELECT CONCAT(fenteno_host_IPv6Address, '|', fenteno_host_OwnerID) FROM fenteno_host WHERE fenteno_host_GUID = " & web))
                 h.lstHosts.SelectedItem = "web01"
                 ' The confirmation is answered Yes, and its caption shows it is the
                 ' host-and-certificates delete.
                 Assert.Equal("Delete selected Host and certificates", Dialogs(AddressOf h.btnDelete.PerformClick, "Yes").Single().Caption)
                 Assert.Equal("db01", Scalar("SELECT GROUP_CONCAT(fenteno_host_Name) FROM fenteno_host"))
                 ' Only the second host's certificate is left, so the delete removed the deleted
                 ' host's certificates as well as the host row.
                 Assert.Equal(db, Scalar("SELECT GROUP_CONCAT(fenteno_certs_HostID) FROM fenteno_certificates"))
                 Assert.Equal({"db01"}, Items(h.lstHosts))
                 h.Close()
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub OwnersNeedAValidEmailAndAnUnusedNameAndAppearInTheOtherOwnerLists()
        OnUi(Sub()
                 Dim frm = Start()
                 Link(frm.lnklblAdminOwners)
                 Dim o = Global.CertMgmtUI.My.MyProject.Forms.frmOwnerAdmin
                 o.txtOwnerUserName.Text = "alice"
                 ' Each case keeps Add disabled: empty, no @, nothing after @, no dot in the
                 ' domain, and a space in the local part. The bad value is passed as the assertion
                 ' message so a failure names the case.
                 For Each bad In {"", "alice", "alice@", "alice@example", "al ice@example.com"}
                     o.txtOwnerEmailAddress.Text = bad
                     Assert.False(o.btnAddUpdate.Enabled, bad)
                 Next
                 o.txtOwnerEmailAddress.Text = "alice@example.com"
                 o.txtOwnerLastName.Text = "Smith"
                 ' A valid address together with the name enables Add, since the same name with
                 ' each bad address kept it disabled.
                 Assert.True(o.btnAddUpdate.Enabled)
                 o.btnAddUpdate.PerformClick()
                 ' CONCAT_WS joins the name, last name and email with '|', so one scalar checks
                 ' all three saved columns.
                 Assert.Equal("alice|Smith|alice@example.com", Scalar("SELECT CONCAT_WS('|', fenteno_owner_Name, fenteno_owner_LastName, fenteno_owner_Email) FROM fenteno_owner"))
                 Assert.Equal({"alice"}, Items(o.lstOwnerList))
                 ' The main window's owner combo box shows the new owner without being reopened.
                 Assert.Contains("alice", Items(frm.cmbOwner))
                 Link(frm.lnklblAdminHosts)
                 ' The host form is opened after the save, and its owner list contains the new
                 ' owner.
                 Assert.Contains("alice", Items(Global.CertMgmtUI.My.MyProject.Forms.frmHostAdmin.cmbOwners))
                 Global.CertMgmtUI.My.MyProject.Forms.frmHostAdmin.Close()
                 ' a name already in the list is refused
                 o.txtOwnerUserName.Text = "alice"
                 o.txtOwnerEmailAddress.Text = "other@example.com"
                 ' Exactly one dialog appears, with this caption, and the count below shows that
                 ' no second row was written.
                 Assert.Equal("User already exists", Dialogs(AddressOf o.btnAddUpdate.PerformClick).Single().Caption)
                 Assert.Equal("1", Scalar("SELECT COUNT(*) FROM fenteno_owner"))
                 ' view and update
                 o.lstOwnerList.SelectedItem = "alice"
                 Assert.Equal({"Smith", "alice@example.com", "Update"}, {o.txtOwnerLastName.Text, o.txtOwnerEmailAddress.Text, o.btnAddUpdate.Text})
                 o.txtOwnerPhoneNumber.Text = "555-0100"
                 o.btnAddUpdate.PerformClick()
                 ' The update writes the phone number into the one existing row rather than adding
                 ' a row.
                 Assert.Equal("555-0100", Scalar("SELECT fenteno_owner_Phone FROM fenteno_owner"))
                 ' a rename to another owner's name is refused too; a save that fails keeps what was entered
                 o.txtOwnerUserName.Text = "bob"
                 o.txtOwnerEmailAddress.Text = "bob@example.com"
                 ' A second owner is added, so that a rename onto the first owner's name can be
                 ' tried next.
                 o.btnAddUpdate.PerformClick()
                 o.lstOwnerList.SelectedItem = "bob"
                 o.txtOwnerUserName.Text = "alice"
                 ' The rename is refused in the same way as a duplicate add.
                 Assert.Equal("User already exists", Dialogs(AddressOf o.btnAddUpdate.PerformClick).Single().Caption)
                 ' The second owner's row is removed straight from the database while the form
                 ' still has it selected.
                 TestDb.Exec("DELETE FROM fenteno_owner WHERE fenteno_owner_Name = 'bob'")
                 o.txtOwnerUserName.Text = "robert"
                 ' Saving a row that no longer exists gives "Save failed", and the fields keep the
                 ' values typed in.
                 Assert.Equal("Save failed", Dialogs(AddressOf o.btnAddUpdate.PerformClick).Single().Caption)
                 Assert.Equal({"robert", "bob@example.com"}, {o.txtOwnerUserName.Text, o.txtOwnerEmailAddress.Text})
                 Assert.Equal("alice", Scalar("SELECT GROUP_CONCAT(fenteno_owner_Name) FROM fenteno_owner"))
                 o.lstOwnerList.SelectedItem = "alice"
                 Assert.Equal("Delete selected Owner", Dialogs(AddressOf o.btnDelete.PerformClick, "Yes").Single().Caption)
                 ' The delete empties both the table and the form's list.
                 Assert.Equal("0", Scalar("SELECT COUNT(*) FROM fenteno_owner"))
                 Assert.Empty(o.lstOwnerList.Items)
                 o.Close()
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub NotificationSettingsAreSavedWithTheirPasswordEncryptedReloadedAndTestedAndTheScheduleKept()
        ' The sink is created outside the UI callback, so the messages it receives can still be
        ' checked after the forms are closed.
        Dim sink As New SmtpSink()
        OnUi(Sub()
                 Dim frm = Start()
                 Link(frm.lnklblAdminNotifications)
                 Dim n = Global.CertMgmtUI.My.MyProject.Forms.frmNotifications
                 n.txtSMTPServer.Text = "127.0.0.1"
                 n.txtSMTPPort.Text = CStr(sink.Port)
                 n.txtTimeout.Text = "30"
                 n.chkAuthRequired.Checked = True
                 n.txtAuthUsername.Text = "mailer"
                 n.txtAuthPassword.Text = "s3cret"
                 n.txtFromAddress.Text = "certs@example.com"
                 n.txtEmailSubject.Text = "Expiring"
                 n.txtEmailBody.Text = "Soon: "
                 ' With the caret at the end of the body, the placeholder button appends its
                 ' marker after the typed text, giving "Soon: <expiring certificates>".
                 n.txtEmailBody.SelectionStart = n.txtEmailBody.Text.Length
                 n.btnCertsPlaceholder.PerformClick()
                 n.updownStartNotifying.Value = 45
                 n.updownNFFrequency.Value = 3
                 n.btnSave.PerformClick()
                 Dim row = TestDb.Query("SELECT * FROM fenteno_notification").Rows.Cast(Of DataRow).Single()
                 ' The eleven expected values line up in order with the eleven column suffixes.
                 ' UseSSL is 0 because SSL was never checked, and AuthRequired is 1.
                 Assert.Equal({"127.0.0.1", CStr(sink.Port), "30", "certs@example.com", "Expiring", "Soon: <expiring certificates>", "0", "1", "mailer", "3", "45"},
                              {"Server", "Port", "Timeout", "From", "Subject", "Body", "UseSSL", "AuthRequired", "AuthUser", "Frequency", "Start"}.Select(Function(c) row("fenteno_notify_" & c).ToString()).ToArray())
                 ' The stored password differs from what was typed, and decrypting it with a new
                 ' security object gives back the original text.
                 Assert.NotEqual("s3cret", row("fenteno_notify_AuthPassword"))
                 Assert.Equal("s3cret", TestDb.NewSecurity().fcnDecrypt(CStr(row("fenteno_notify_AuthPassword")), TestDb.logger))
                 ' The save also updates the shared start-notify value in memory, which the main
                 ' window otherwise reads only once while loading.
                 Assert.Equal(45, modCertMgmt.iStartNotify)
                 n.Close()

                 ' The form is opened again from its link, so every value below is reloaded from
                 ' the saved row, with the password shown decrypted.
                 Link(frm.lnklblAdminNotifications)
                 n = Global.CertMgmtUI.My.MyProject.Forms.frmNotifications
                 Assert.Equal({"127.0.0.1", CStr(sink.Port), "mailer", "s3cret", "Soon: <expiring certificates>", "45", "3"},
                              {n.txtSMTPServer.Text, n.txtSMTPPort.Text, n.txtAuthUsername.Text, n.txtAuthPassword.Text, n.txtEmailBody.Text, CStr(n.updownStartNotifying.Value), CStr(n.updownNFFrequency.Value)})
                 Assert.True(n.chkAuthRequired.Checked And Not n.chkSSLEnabled.Checked)
                 n.txtToAddressTest.Text = "alice@example.com"
                 n.txtSMTPPort.Text = ""                             ' reported as a failed send
                 ' With an empty port the send fails, and exactly one dialog titled "Send Failed"
                 ' appears.
                 Assert.Equal("Send Failed", Dialogs(AddressOf n.btnTestEmail.PerformClick).Single().Caption)
                 ' The cursor is back to Default after the failed send.
                 Assert.Equal(Cursors.Default, n.Cursor)
                 n.txtSMTPPort.Text = CStr(sink.Port)
                 ' After a successful send exactly one dialog appears, compared as a (text,
                 ' caption) pair.
                 Assert.Equal({("Test message sent!", "Send Email Successful")}, Dialogs(AddressOf n.btnTestEmail.PerformClick))

                 ' the notification engine's schedule (service NF)
                 n.TabControl1.SelectedTab = n.TabPage2
                 ' On the schedule tab, DateTimePicker3 holds the next run time that is saved to
                 ' fenteno_schd_NextRun.
                 n.DateTimePicker3.Value = New Date(2030, 1, 2, 3, 4, 0)
                 n.updownNFSchedule.Value = 5
                 n.chkNFEnabled.Checked = True
                 n.chkRunNow.Checked = True
                 n.btnSaveSchedule.PerformClick()
                 ' The schedule row is written for service NF with RunNow 1, frequency 5 and
                 ' Enabled 1.
                 Assert.Equal("NF|2030-01-02 03:04:00|1|5|1", Scalar("SELECT CONCAT_WS('|', fenteno_schd_Service, fenteno_schd_NextRun, fenteno_schd_RunNow, fenteno_schd_Frequency, fenteno_schd_Enabled) FROM fenteno_scheduler"))
                 n.chkNFEnabled.Checked = False
                 n.updownNFSchedule.Value = 1
                 n.btnRefresh.PerformClick()
                 ' Refresh reloads the saved schedule, so the unsaved changes to Enabled and the
                 ' frequency are undone.
                 Assert.Equal({"2030-01-02 03:04", "5", "True", "True"}, {n.DateTimePicker3.Value.ToString("yyyy-MM-dd HH:mm"), CStr(n.updownNFSchedule.Value), CStr(n.chkNFEnabled.Checked), CStr(n.chkRunNow.Checked)})
                 n.Close()
                 frm.Close()
             End Sub)
        ' The sink received exactly one message, from the successful test send; the failed send
        ' did not reach it.
        Dim mail = sink.Messages.Single()
        Assert.StartsWith("alice@example.com|", mail)
        Assert.Contains("Subject: Expiring", mail)
        ' The test mail is HTML, and the body's placeholder is replaced by a table.
        Assert.Contains("<body>Soon: <table border=2>", mail)
        Assert.Contains("Your Host Here", mail)
    End Sub

    <Fact>
    Public Sub ProcessEngineScheduleIsSavedAndReloadedAndRunNowOnlyWhileEnabled()
        OnUi(Sub()
                 Dim frm = Start()
                 Link(frm.lnklblScheduleProcessEngine)
                 Dim s = Global.CertMgmtUI.My.MyProject.Forms.frmScheduler
                 ' a schedule the database refuses keeps the form open with it
                 TestDb.Exec("ALTER TABLE fenteno_scheduler ADD CONSTRAINT refused CHECK (fenteno_schd_Frequency <> 9)")
                 s.updownPEFrequency.Value = 9
                 s.btnSavePEScheduler.PerformClick()
                 TestDb.Exec("ALTER TABLE fenteno_scheduler DROP CONSTRAINT refused")
                 ' After the failed save the form stays open, the status label reports the
                 ' failure, and the value entered is kept.
                 Assert.Equal({"False", "Process Engine schedule save failed!", "9"}, {CStr(s.IsDisposed), s.stsLabel.Text, CStr(s.updownPEFrequency.Value)})
                 s.DateTimePicker1.Value = New Date(2030, 5, 6, 7, 8, 0)
                 s.updownPEFrequency.Value = 4
                 s.chkPEEnabled.Checked = True
                 s.chkRunNow.Checked = True
                 s.btnSavePEScheduler.PerformClick()
                 ' A successful save disposes the form.
                 Assert.True(s.IsDisposed)
                 Dim row = "SELECT CONCAT_WS('|', fenteno_schd_Service, fenteno_schd_NextRun, fenteno_schd_RunNow, fenteno_schd_Frequency, fenteno_schd_Enabled) FROM fenteno_scheduler"
                 Assert.Equal("PE|2030-05-06 07:08:00|1|4|1", Scalar(row))
                 ' Because the earlier instance was disposed, My.Forms hands back a new instance,
                 ' which loads the saved schedule.
                 Link(frm.lnklblScheduleProcessEngine)
                 s = Global.CertMgmtUI.My.MyProject.Forms.frmScheduler
                 Assert.Equal({"2030-05-06 07:08", "4", "True", "True"}, {s.DateTimePicker1.Value.ToString("yyyy-MM-dd HH:mm"), CStr(s.updownPEFrequency.Value), CStr(s.chkPEEnabled.Checked), CStr(s.chkRunNow.Checked)})
                 s.chkPEEnabled.Checked = False
                 ' Clearing Enabled also clears and disables Run Now.
                 Assert.False(s.chkRunNow.Checked Or s.chkRunNow.Enabled)
                 s.btnSavePEScheduler.PerformClick()
                 ' The save keeps the next run time and the frequency and writes both flags as 0.
                 Assert.Equal("PE|2030-05-06 07:08:00|0|4|0", Scalar(row))
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub CollectorsShowJobCountsDeleteOnlyWithoutJobsAndReassignSelectedOrAllJobsWithinTheirType()
        OnUi(Sub()
                 Dim frm = Start()
                 ' as the collector service registers itself
                 Assert.Equal("Created", TestDb.NewSecurity().fcnCheckForAgentRecord(Nothing, "North", "vm", TestDb.logger))
                 ' Three more collectors are added: two of type Windows Service and one of type
                 ' Java. The one named Spare gets no jobs.
                 TestDb.Exec("INSERT INTO fenteno_agent (fenteno_agent_Name, fenteno_agent_Server, fenteno_agent_Type, fenteno_agent_Server_Agent) VALUES " &
                             "('South', 'vm2', 'Windows Service', 'vm2_South'), ('Jav', 'vm3', 'Java', 'vm3_Jav'), ('Spare', 'vm4', 'Windows Service', 'vm4_Spare')")
                 ' seq_1_to_3 is a MariaDB sequence table yielding the numbers 1 to 3, and ELT
                 ' picks a name by that number, so North gets the jobs one, two and three.
                 TestDb.Exec("INSERT INTO smnswr_scanlist (smnswr_scan_Name, smnswr_scan_AgentID) SELECT ELT(seq, 'one', 'two', 'three'), (SELECT fenteno_agent_GUID FROM fenteno_agent WHERE fenteno_agent_Name = 'North') FROM seq_1_to_3")
                 TestDb.Exec("INSERT INTO smnswr_scanlist (smnswr_scan_Name, smnswr_scan_AgentID) SELECT 'java', fenteno_agent_GUID FROM fenteno_agent WHERE fenteno_agent_Name = 'Jav'")
                 Link(frm.lnklblAgents)
                 Dim a = Global.CertMgmtUI.My.MyProject.Forms.frmAgents
                 ' counts reads each grid row as "full name=job count" in the grid's row order.
                 Dim counts = Function() a.grdCollectors.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colCollectorFullName").Value & "=" & r.Cells("colCollectorJobs").Value).ToArray()
                 Assert.Equal({"vm_North=3", "vm2_South=0", "vm3_Jav=1", "vm4_Spare=0"}, counts())
                 ' pick makes the name cell current and then raises the content click on it, as a
                 ' mouse click on the name would.
                 Dim pick = Sub(i As Integer)                      ' a click on the name: the row becomes current, its name is clicked
                                a.grdCollectors.CurrentCell = a.grdCollectors.Rows(i).Cells("colCollectorFullName")
                                Raise(a.grdCollectors, "OnCellContentClick", New DataGridViewCellEventArgs(a.grdCollectors.CurrentCell.ColumnIndex, i))
                            End Sub
                 pick(0)
                 Assert.Equal({"North", "vm", "Windows Service", "3"}, {a.lblCollectorName.Text, a.lblCollectorServer.Text, a.lblCollectorType.Text, a.lblScanJobs.Text})
                 ' North has jobs, so Delete is disabled.
                 Assert.False(a.btnDelete.Enabled)
                 pick(3)
                 ' Spare has no jobs, so it can be deleted, and with nothing to move Reassign is
                 ' disabled.
                 Assert.True(a.btnDelete.Enabled And Not a.btnReassign.Enabled)
                 Dialogs(AddressOf a.btnDelete.PerformClick, "Yes")
                 Assert.Equal({"vm_North=3", "vm2_South=0", "vm3_Jav=1"}, counts())
                 ' Three collectors remain in the table, matching the grid.
                 Assert.Equal("3", Scalar("SELECT COUNT(*) FROM fenteno_agent"))

                 ' reassign offers the collector's jobs and the other collectors of its type
                 pick(0)
                 ' Reassign with North selected raises one dialog with this caption.
                 Assert.Equal("Reassign Scan Jobs", Dialogs(AddressOf a.btnReassign.PerformClick).Single().Caption)
                 Dim re = Global.CertMgmtUI.My.MyProject.Forms.frmReassign
                 ' The reassign form lists North's three jobs.
                 Assert.Equal({"one", "two", "three"}, re.grdScanJobs.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("colScanJobs").Value)).ToArray())
                 ' The only target offered is the other Windows Service collector; the Java
                 ' collector is of another type and North is the source.
                 Assert.Equal({"vm2_South"}, re.grdCollectors.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("colCollector").Value)).ToArray())
                 re.Show()
                 ' With select-all off, only the selected job rows are moved.
                 re.chkSelectAllScanJobs.Checked = False
                 re.grdCollectors.Rows(0).Selected = True
                 ' A target collector alone leaves the button disabled until at least one job is
                 ' selected.
                 Assert.False(re.btnReassignJobs.Enabled)
                 re.grdScanJobs.Rows(0).Selected = True
                 re.grdScanJobs.Rows(2).Selected = True
                 Assert.True(re.btnReassignJobs.Enabled)
                 ' The confirmation is answered Yes and the following message OK; the last
                 ' dialog's caption is checked.
                 Assert.Equal("Reassign Scan Jobs", Dialogs(AddressOf re.btnReassignJobs.PerformClick, "Yes", "OK").Last().Caption)
                 Dim owners = "SELECT GROUP_CONCAT(CONCAT(agview_scanname, '=', agview_agentname) ORDER BY agview_GUID) FROM agentscanlist_view"
                 ' Jobs one and three moved to vm2_South, two stayed on North, and the Java job
                 ' was not touched.
                 Assert.Equal("one=vm2_South,two=vm_North,three=vm2_South,java=vm3_Jav", Scalar(owners))
                 ' The form's job list now holds only the job that stayed.
                 Assert.Equal({"two"}, re.grdScanJobs.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("colScanJobs").Value)).ToArray())
                 ' The main collector grid is refreshed with the new job counts.
                 Assert.Equal({"vm_North=1", "vm2_South=2", "vm3_Jav=1"}, counts())
                 re.chkSelectAllScanJobs.Checked = True
                 re.grdCollectors.Rows(0).Selected = True
                 ' With select-all on, the remaining job moves without being selected.
                 Dialogs(AddressOf re.btnReassignJobs.PerformClick, "Yes", "OK")
                 Assert.Equal("one=vm2_South,two=vm2_South,three=vm2_South,java=vm3_Jav", Scalar(owners))
                 re.Close()
                 a.Close()
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ScanJobsOfEachTypeAreWrittenAsEnteredThenEditedCopiedToggledAndDeleted()
        OnUi(Sub()
                 Dim frm = Start()
                 TestDb.Exec("INSERT INTO fenteno_owner (fenteno_owner_GUID, fenteno_owner_Name, fenteno_owner_Email) VALUES (7, 'alice', 'alice@example.com')")
                 TestDb.Exec("INSERT INTO fenteno_agent (fenteno_agent_Name, fenteno_agent_Server, fenteno_agent_Type, fenteno_agent_Server_Agent) VALUES " &
                             "('North', 'vm', 'Windows Service', 'vm_North'), ('Jav', 'vm3', 'Java', 'vm3_Jav')")
                 Link(frm.lblScanList)
                 Dim s = Global.CertMgmtUI.My.MyProject.Forms.frmHostScanList
                 ' view returns one job's row from agentscanlist_view as text in a fixed order:
                 ' collector, enabled, type, address, port, path, single certs, owner ID, five
                 ' store flags and frequency. Index 1 is enabled and index 3 is the address.
                 Dim view = Function(name As String) TestDb.Query("SELECT agview_agentname, agview_enabled, agview_type, agview_IPAddress, agview_port, agview_path, agview_SingleCerts, agview_OwnerID, " &
                                                                  "agview_TrustedRootCA_JKS, agview_TrustedPublishers_P12, agview_IntermediateCA_KDB, agview_ThirdPartyCA_Cert, agview_Personal_Cert, agview_Frequency " &
                                                                  "FROM agentscanlist_view WHERE agview_scanname = '" & name & "'").Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray()
                 ' job sets the fields every type shares. The type is chosen last; the collector
                 ' list then offers only collectors suited to that type, as the two Items checks
                 ' show.
                 Dim job = Sub(name As String, address As String, type As String)
                               s.chkScanYN.Checked = True
                               s.txtHostName.Text = name
                               s.txtHostIPAddress.Text = address
                               s.cmbHostType.SelectedItem = type
                           End Sub
                 ' The address list with a range is stored exactly as typed.
                 job("Stores", "192.0.2.10,192.0.2.20-22", "Windows Certificate Store")
                 Assert.Equal({"vm_North"}, Items(s.cmbAgents))
                 s.cmbAgents.SelectedIndex = 0
                 Assert.False(s.btnAddUpdate.Enabled)               ' a store job needs a store
                 s.chkTrustedRootCAs.Checked = True
                 s.chkPersonalCerts.Checked = True
                 s.cmbOwners.SelectedItem = "alice"
                 s.updownScanFrequency.Value = 2
                 s.btnAddUpdate.PerformClick()
                 ' Owner 7, the trusted-root and personal store flags set to 1, and frequency 2
                 ' are saved; port, path and single certs stay empty.
                 Assert.Equal({"vm_North", "1", "Windows Certificate Store", "192.0.2.10,192.0.2.20-22", "", "", "", "7", "1", "0", "0", "0", "1", "2"}, view("Stores"))

                 job("Web", "127.0.0.1", "URL")
                 ' Choosing URL fills in port 443 and disables the store check boxes.
                 Assert.Equal("443", s.txtHostPort.Text)
                 Assert.False(s.chkTrustedRootCAs.Enabled Or s.chkPersonalCerts.Enabled)
                 s.txtHostPort.Text = "443,8443"
                 s.cmbAgents.SelectedIndex = 0
                 s.btnAddUpdate.PerformClick()
                 ' The port list is stored as typed, and the frequency left untouched is saved as
                 ' 1.
                 Assert.Equal({"vm_North", "1", "URL", "127.0.0.1", "443,8443", "", "", "", "0", "0", "0", "0", "0", "1"}, view("Web"))

                 job("Keystores", "vm3", "Java Keystore")
                 Assert.Equal({"vm3_Jav"}, Items(s.cmbAgents))
                 s.cmbAgents.SelectedIndex = 0
                 For Each typed In {"opt/java/cacerts", "/opt/java/cacerts"}
                     s.txtHostPort.Text = typed
                     ' Losing focus normalizes the path: forward slashes become backslashes and a
                     ' leading one is added, so both inputs end up as \opt\java\cacerts.
                     Raise(s.txtHostPort, "OnLostFocus", EventArgs.Empty)
                     Assert.Equal("\opt\java\cacerts", s.txtHostPort.Text)
                 Next
                 s.chkTrustedRootCAs.Checked = True
                 ' With only trusted roots checked the single-certificate Add button is disabled;
                 ' third-party CAs is checked before the certificates are added.
                 Assert.False(s.btnAddSingleCert.Enabled)
                 s.chkThirdPartyCAs.Checked = True
                 For Each cert In {"*.cer", "my.pem"}
                     s.txtSingleCertificate.Text = cert
                     s.btnAddSingleCert.PerformClick()
                 Next
                 s.btnAddUpdate.PerformClick()
                 ' The two entries are stored joined with ';', and "*.cer" is saved as ".cer". The
                 ' path goes in the path column and the port stays empty.
                 Assert.Equal({"vm3_Jav", "1", "Java Keystore", "vm3", "", "\opt\java\cacerts", ".cer;my.pem", "", "1", "0", "0", "1", "0", "1"}, view("Keystores"))

                 ' the grid lists the jobs; a click loads one for editing
                 Dim rowOf = Function(name As String) s.grdScanList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("colScanName").Value) = name).Index
                 ' click raises a left-button mouse click on the given column of that job's row.
                 Dim click = Sub(name As String, column As String) Raise(s.grdScanList, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(s.grdScanList.Columns(column).Index, rowOf(name), 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                 Assert.Equal(3, s.grdScanList.Rows.Count)
                 ' The Enabled cell is drawn checked for an enabled job.
                 Assert.Equal("Checked", s.grdScanList.Rows(rowOf("Web")).Cells("colEnabled").FormattedValue.ToString())   ' drawn checked
                 click("Keystores", "colScanName")
                 ' Clicking the name loads the job, and its single certificates come back as
                 ' separate list items.
                 Assert.Equal({"Keystores", "Java Keystore", "\opt\java\cacerts", "vm3_Jav", ".cer|my.pem", "Update"},
                              {s.txtHostName.Text, s.cmbHostType.Text, s.txtHostPort.Text, s.cmbAgents.Text, String.Join("|", Items(s.lstIndividualCerts)), s.btnAddUpdate.Text})
                 Assert.True(s.chkTrustedRootCAs.Checked And s.chkThirdPartyCAs.Checked And Not s.chkTrustedPublishers.Checked)
                 s.txtHostIPAddress.Text = "vm3,vm5"
                 s.btnAddUpdate.PerformClick()
                 ' The update rewrites the address of the same job.
                 Assert.Equal("vm3,vm5", view("Keystores")(3))
                 click("Stores", "colScanName")
                 Assert.Equal({"alice", "vm_North", "2"}, {s.cmbOwners.Text, s.cmbAgents.Text, CStr(s.updownScanFrequency.Value)})
                 s.btnCopy.PerformClick()
                 ' Copy clears the ID, prefixes the name with "Copy of " and switches the button
                 ' to Add, so the save below creates a new row.
                 Assert.Equal({"", "Copy of Stores", "Add"}, {s.txtHostID.Text, s.txtHostName.Text, s.btnAddUpdate.Text})
                 s.btnAddUpdate.PerformClick()
                 ' The copy matches the original in every column view reads.
                 Assert.Equal(view("Stores"), view("Copy of Stores"))
                 ' the Enabled cell toggles the job without loading it
                 click("Web", "colEnabled")
                 Assert.Equal("0", view("Web")(1))
                 Assert.Equal(CheckState.Unchecked, s.grdScanList.Rows(rowOf("Web")).Cells("colEnabled").Value)
                 ' The ID field stays empty, showing that the click only toggled the flag and did
                 ' not load the job.
                 Assert.Equal("", s.txtHostID.Text)
                 click("Web", "colEnabled")
                 Assert.Equal("1", view("Web")(1))
                 click("Copy of Stores", "colScanName")
                 Assert.Equal("Delete selected Scan Host", Dialogs(AddressOf s.btnDelete.PerformClick, "Yes").Single().Caption)
                 ' Only the copy is gone, and the other three jobs remain in insertion order.
                 Assert.Equal("Stores,Web,Keystores", Scalar("SELECT GROUP_CONCAT(agview_scanname ORDER BY agview_GUID) FROM agentscanlist_view"))
                 Assert.Equal(3, s.grdScanList.Rows.Count)
                 ' a job deleted meanwhile is not saved, and what was entered stays
                 click("Web", "colScanName")
                 TestDb.Exec("DELETE FROM smnswr_scanlist WHERE smnswr_scan_Name = 'Web'")
                 s.txtHostPort.Text = "8443"
                 ' Saving a job whose row was deleted gives "Save failed".
                 Assert.Equal("Save failed", Dialogs(AddressOf s.btnAddUpdate.PerformClick).Single().Caption)
                 Assert.Equal({"Web", "8443"}, {s.txtHostName.Text, s.txtHostPort.Text})
                 s.Close()
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub KeystorePasswordsAreStoredEncryptedShownDecryptedUpdatedAndDeleted()
        OnUi(Sub()
                 Dim frm = Start()
                 Link(frm.lnklblManageKeystorePwds)
                 Dim p = Global.CertMgmtUI.My.MyProject.Forms.frmPasswords
                 Dim sec = TestDb.NewSecurity()
                 ' The count of open connections is taken before any save, for the check at the
                 ' end.
                 Dim idle = TestDb.OpenConnections()
                 ' stored returns the stored values in GUID order, which here is the order they
                 ' were added.
                 Dim stored = Function() TestDb.Query("SELECT smnswr_pwds_Passwords FROM smnswr_keystorepwds ORDER BY smnswr_pwds_GUID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
                 For Each pwd In {"changeit", "p@ss2"}
                     p.txtPassword.Text = pwd
                     p.btnAdd.PerformClick()
                 Next
                 Assert.DoesNotContain("changeit", stored())
                 Assert.Equal({"changeit", "p@ss2"}, stored().Select(Function(e) sec.fcnDecrypt(e, TestDb.logger)).ToArray())
                 Dim cells = Function() p.grdKeystorePasswords.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colPassword").Value)).ToArray()
                 ' With show-passwords off, the grid shows the stored encrypted text.
                 Assert.Equal(stored(), cells())
                 p.chkShowPasswords.Checked = True
                 ' Checking the box shows the decrypted passwords in the same rows.
                 Assert.Equal({"changeit", "p@ss2"}, cells())
                 ' a click on the row that is already current chooses it
                 Assert.Equal(0, p.grdKeystorePasswords.CurrentCell.RowIndex)
                 ' The click is on column 1 of row 0 and loads that password for editing.
                 Raise(p.grdKeystorePasswords, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
                 Assert.Equal({"changeit", "Update"}, {p.txtPassword.Text, p.btnAdd.Text})
                 p.txtPassword.Text = "changed"
                 p.btnAdd.PerformClick()
                 ' The update replaces the first row's value in place, so the order of the rows is
                 ' unchanged.
                 Assert.Equal("changed", sec.fcnDecrypt(stored()(0), TestDb.logger))
                 Assert.Equal({"changed", "p@ss2"}, cells())
                 Raise(p.grdKeystorePasswords, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
                 Assert.Equal("Delete password", Dialogs(AddressOf p.btnDelete.PerformClick, "Yes").Single().Caption)
                 Assert.Equal({"p@ss2"}, stored().Select(Function(e) sec.fcnDecrypt(e, TestDb.logger)).ToArray())
                 ' After the delete, the status label reads "Deleted!".
                 Assert.Equal("Deleted!", p.stsLabel.Text)
                 ' The connection count must not be higher than before the saves, so each save,
                 ' update and delete closes the connection it opened.
                 Assert.True(TestDb.OpenConnections() <= idle, "the saves and the delete close their connections")
                 p.Close()
                 frm.Close()
             End Sub)
    End Sub
End Class
