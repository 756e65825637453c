Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports CertMgmtUI
Imports Xunit

''' <summary>
''' The UI's main window (001 frmManageCertificates) driven through its own handlers, against the
''' test database. Each test runs on its own thread, which gets its own default form instances.
''' Modal dialogs (registration, message boxes, the save dialog) are answered by clicking their buttons.
''' </summary>
Public Class UiTests

    ''' <summary>What the dialogs answered so far said, for assertions.</summary>
    Private ReadOnly seen As New List(Of (Text As String, Caption As String))

    ''' <summary>250 certificates: GUID n ends n*3-60 days from today, owner n mod 4 (0 = none), host 1 + n mod 3, hash n mod 200.</summary>
    Private Shared Sub Seed()
        ' Reset empties every table first, so each GUID, count and page asserted in the tests
        ' follows from the rows below alone.
        TestDb.Reset()
        ' Owner GUIDs are 1 to 3. Certificates with owner 0 match no owner and are listed as
        ' blank.
        TestDb.Exec("INSERT INTO fenteno_owner (fenteno_owner_GUID, fenteno_owner_Name, fenteno_owner_Email) VALUES (1,'alice','alice@example.com'),(2,'bob','bob@example.com'),(3,'carol','carol@example.com')")
        TestDb.Exec("INSERT INTO fenteno_host (fenteno_host_GUID, fenteno_host_Name) VALUES (1,'web01'),(2,'db01'),(3,'mail01')")
        ' seq runs from 1 to 250. GUID 7, for example, gets owner 3, host 2 ("db01"), issuer "CA
        ' two", an end date 39 days ago and hash7, the same hash as GUID 207.
        TestDb.Exec("INSERT INTO fenteno_certificates (fenteno_certs_GUID, fenteno_certs_OwnerID, fenteno_certs_HostID, fenteno_certs_Alias, fenteno_certs_Path, " &
                    "fenteno_certs_IssuedBy, fenteno_certs_IssuedTo, fenteno_certs_Algorithm, fenteno_certs_NotBeforeDate, fenteno_certs_NotAfterDate, fenteno_certs_Hash) " &
                    "SELECT seq, seq % 4, 1 + seq % 3, CONCAT('alias', seq), CONCAT('/p/', seq), ELT(1 + seq % 3, 'CA one', 'CA two', 'CA three'), CONCAT('site', seq), " &
                    "'sha256RSA', DATE_SUB(CURDATE(), INTERVAL 400 DAY), DATE_ADD(CURDATE(), INTERVAL CAST(seq AS SIGNED) * 3 - 60 DAY), CONCAT('hash', seq % 200) FROM seq_1_to_250")
        ' Three unprocessed certificates, all on host 1.
        TestDb.Exec("INSERT INTO fenteno_certificatestemp (fenteno_temp_HostID, fenteno_temp_Alias, fenteno_temp_NotBeforeDate, fenteno_temp_NotAfterDate) " &
                    "SELECT 1, CONCAT('tmp', seq), CURDATE(), CURDATE() FROM seq_1_to_3")
    End Sub

    ''' <summary>Starts the main window as the program does (its Load), answering the registration dialog.</summary>
    Private Function Start(Optional rowsPerPage As String = "100") As frmManageCertificates
        ' log4net is configured from the test folder's config only once per process; the log test
        ' reads the file this configuration writes.
        If log4net.LogManager.GetRepository().GetAppenders().Length = 0 Then
            log4net.Config.XmlConfigurator.Configure(New FileInfo(Path.Combine(TestDb.Folder, "log4net.config")))
        End If
        ' The rows-per-page value is stored before the form is shown, because Load reads it from
        ' there.
        modRegistry.subSaveKeyValue("RowsPerPage", rowsPerPage)
        Dim frm = Global.CertMgmtUI.My.MyProject.Forms.frmManageCertificates
        ' Show runs Load, which opens the registration dialog. "Continue" dismisses it, and what
        ' it said is kept in seen.
        seen.AddRange(Dialogs(AddressOf frm.Show, "Continue"))
        Return frm
    End Function

    Private Shared Sub View(frm As frmManageCertificates, name As String, ParamArray picks() As String)
        ' The combo is set by the name's index in strCertView, so the combo's order must match
        ' that array. The pick fills lstCertView with that view's choices.
        frm.cmbCertView.SelectedIndex = Array.IndexOf(frm.strCertView, name)
        For Each pick In picks
            ' Each pick matching an item's text is selected in addition to earlier ones, so totals
            ' are for all picks together, as in the two-owner case.
            For i = 0 To frm.lstCertView.Items.Count - 1
                If frm.lstCertView.GetItemText(frm.lstCertView.Items(i)) = pick Then frm.lstCertView.SetSelected(i, True)
            Next
        Next
    End Sub

    Private Shared Function Total(frm As frmManageCertificates) As Integer
        ' "Total Certificates=245" gives 245.
        Return CInt(frm.lblTotalCount.Text.Replace("Total Certificates=", ""))
    End Function

    Private Shared Function Scalar(sql As String) As Object
        ' First column of the first row; a query returning no row throws.
        Return TestDb.Query(sql).Rows(0)(0)
    End Function

    Private Shared Sub SelectRows(frm As frmManageCertificates, ParamArray rows() As Integer)
        ' The selection is cleared first, so only the listed rows end up selected. Rows are grid
        ' indexes from 0, so row 2 on the first Active page is GUID 3.
        frm.grdAllCertificates.ClearSelection()
        For Each r In rows
            frm.grdAllCertificates.Rows(r).Selected = True
        Next
    End Sub

    Private Shared Sub ClickCell(frm As frmManageCertificates, column As DataGridViewColumn, row As Integer)
        ' Calls the click handler directly with a left click on the given column and row, as the
        ' grid would raise it.
        frm.subSetIgnoreFlag(New DataGridViewCellMouseEventArgs(column.Index, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
    End Sub

    <Fact>
    Public Sub FirstStartBeginsTheEvaluationShowsRegistrationAndRefusesAnyCode()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 ' On a fresh database the only dialog at start is registration, which reports the
                 ' full 90 days.
                 Assert.Contains("Evaluation period: 90 days remaining.", seen.Single().Text)
                 Dim key = CStr(Scalar("SELECT fenteno_notify_Key FROM fenteno_notification"))
                 ' The stored key decrypts to the number of days from STARTDATE to today, as text.
                 Assert.Equal(CStr(DateDiff("d", modCertMgmt.clsCertInfo.STARTDATE, Format(Now(), "Short Date"))), modCertMgmt.clsCertInfo.fcnDecrypt(key, TestDb.logger))
                 Assert.Equal(90, modCertMgmt.lngEval)
                 Assert.False(modCertMgmt.bRegistered)
                 ' One entry per view in strCertView.
                 Assert.Equal(11, frm.cmbCertView.Items.Count)
                 Assert.Equal("100", frm.cmbRowsPerPage.Text)
                 ' Registration from the Help menu: any code is refused and nothing is stored
                 frm.mnuRegistration.PerformClick()
                 Dim reg = Global.CertMgmtUI.My.MyProject.Forms.frmRegister
                 reg.txtRegistrationCode.Text = "ANY-CODE-1234"
                 reg.btnRegister.PerformClick()
                 Assert.Equal("Invalid registration code!", reg.lblEval.Text)
                 Assert.False(modCertMgmt.bRegistered)
                 ' A refused code leaves the stored key exactly as it was.
                 Assert.Equal(key, CStr(Scalar("SELECT fenteno_notify_Key FROM fenteno_notification")))
                 reg.Close()
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub EveryViewLoadsItsCertificatesWithItsListFilter()
        OnUi(Sub()
                 Seed()
                 ' GUIDs 1 to 5 are ignored, which takes them out of Active.
                 TestDb.Exec("UPDATE fenteno_certificates SET fenteno_certs_Ignore = 1 WHERE fenteno_certs_GUID <= 5")
                 ' Entries for hash1 and hash2, which GUIDs 1 and 201 and GUIDs 2 and 202 carry.
                 TestDb.Exec("INSERT INTO fenteno_ignorecertificates (fenteno_ignore_Hash, fenteno_ignore_IssuedBy, fenteno_ignore_NotBeforeDate, fenteno_ignore_NotAfterDate) " &
                             "VALUES ('hash1', 'CA two', CURDATE(), CURDATE()), ('hash2', 'CA three', CURDATE(), CURDATE())")
                 Dim frm = Start()
                 ' Active is 250 less the 5 ignored; Unprocessed is the three temp rows. A page
                 ' holds at most 100 rows, hence the minimum.
                 Dim expect = {("Active Certificates", 245), ("Expired Certificates", 15), ("Ignored Certificates", 5), ("Ignored Everywhere", 2), ("Unprocessed Certificates", 3)}
                 For Each v In expect
                     View(frm, v.Item1)
                     Assert.Equal(v.Item2, Total(frm))
                     Assert.Equal(Math.Min(v.Item2, 100), frm.grdAllCertificates.Rows.Count)
                 Next
                 ' The Ignored column is hidden after the Unprocessed view, the last one loaded.
                 Assert.False(frm.grdIgnored.Visible)   ' the unprocessed view has no ignore state
                 View(frm, "Ignored Certificates")
                 Assert.True(frm.grdAllCertificates.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Cells("grdIgnored").Value = CheckState.Checked))
                 ' GUID n ends 3n−60 days from today, so a 60-day window takes n from 21 to 40, 20
                 ' certificates. A blank owner is n mod 4 = 0: GUIDs 4 to 248, 62, less the
                 ' ignored GUID 4 gives 61. Owner 2 has 63, less GUID 2 gives 62.
                 Dim filtered = {("Expiring...", {"60"}, 20), ("IssuedBy", {"CA two"}, 84), ("IssuedTo", {"site7"}, 1),
                                 ("Hosts", {"db01"}, 82), ("Owners", {"<blank>"}, 61), ("Owners", {"<blank>", "bob"}, 61 + 62)}
                 For Each v In filtered
                     View(frm, v.Item1, v.Item2)
                     Assert.Equal(v.Item3, Total(frm))
                 Next
                 ' Custom... asks for the number of days
                 View(frm, "Expiring...")
                 ' The value is set on the default instance of the days form before the custom
                 ' pick opens it, so "OK" accepts 100 days.
                 Global.CertMgmtUI.My.MyProject.Forms.frmCustomExpiringDay.numDays.Value = 100
                 Dialogs(Sub() View(frm, "Expiring...", "Custom..."), "OK")
                 Assert.Equal(100, frm.iExpiringListDay)
                 ' A 100-day window takes n from 21 (3 days) to 53 (99 days): 33 certificates.
                 Assert.Equal(33, Total(frm))
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PagesCountRoundUpAndEachPageStartsWhereTheLastEnded()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 ' Nothing is ignored in this test: 250 active rows at 100 per page round up to 3
                 ' pages.
                 Assert.Equal("of 3", frm.lblTotalPages.Text)
                 Assert.False(frm.btnPreviousPage.Enabled)
                 frm.btnLastPage.PerformClick()
                 Assert.Equal("3", frm.txtCurrentPage.Text)
                 ' The last page holds the 50 rows left, from GUID 201.
                 Assert.Equal(50, frm.grdAllCertificates.Rows.Count)
                 Assert.Equal("alias201", frm.grdAllCertificates.Rows(0).Cells("grdAlias").Value)
                 Assert.False(frm.btnNextPage.Enabled)
                 frm.btnPreviousPage.PerformClick()
                 ' The previous page starts 100 rows earlier, at alias101, so pages follow one
                 ' another in GUID order.
                 Assert.Equal("alias101", frm.grdAllCertificates.Rows(0).Cells("grdAlias").Value)
                 frm.btnFirstPage.PerformClick()
                 Assert.Equal("alias1", frm.grdAllCertificates.Rows(0).Cells("grdAlias").Value)
                 frm.btnNextPage.PerformClick()
                 Assert.Equal("2", frm.txtCurrentPage.Text)
                 ' A smaller page size recomputes 250 / 50 = 5 pages and returns to page 1.
                 frm.cmbRowsPerPage.SelectedItem = "50"
                 Assert.Equal("of 5", frm.lblTotalPages.Text)
                 Assert.Equal("1", frm.txtCurrentPage.Text)
                 ' the arithmetic on its own, for counts around the page size
                 For Each c In {(250, "100", 3), (350, "100", 4), (200, "100", 2), (150, "100", 2), (100, "100", 1), (0, "100", 1), (101, "50", 3), (5, "25", 1)}
                     ' The count query is replaced by a constant, so the page count depends only
                     ' on the given count. 101 rows at 50 per page need 3 pages; 0 rows still show
                     ' 1 page.
                     frm.strSQLCertsCount = "SELECT " & c.Item1 & " AS CertCount"
                     frm.cmbRowsPerPage.Text = c.Item2
                     frm.subGetCertificatePageCount(False)
                     Assert.Equal(CLng(c.Item3), frm.lngTotalPages)
                 Next
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub DateColumnsCompareAsDatesWhenSorted()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 ' Aliases compare as text, so alias99 sorts above alias250.
                 frm.grdAllCertificates.Sort(frm.grdAlias, ListSortDirection.Descending)
                 Assert.Equal("alias99", frm.grdAllCertificates.Rows(0).Cells("grdAlias").Value)
                 ' the grid's compare handler: by date, not by text (12/31 of one year before 01/01 of the next)
                 Dim compare = GetType(frmManageCertificates).GetMethod("grdAllCertificates_SortCompare", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 frm.grdAllCertificates.Rows(0).Cells("grdEndDate").Value = FormatDateTime(New Date(2030, 12, 31), DateFormat.ShortDate)
                 frm.grdAllCertificates.Rows(1).Cells("grdEndDate").Value = FormatDateTime(New Date(2031, 1, 1), DateFormat.ShortDate)
                 ' The values passed are Nothing, so the result can only come from the end dates
                 ' set in rows 0 and 1.
                 Dim e As New DataGridViewSortCompareEventArgs(frm.grdEndDate, Nothing, Nothing, 0, 1)
                 compare.Invoke(frm, {frm.grdAllCertificates, e})
                 Assert.True(e.Handled)
                 ' A negative result puts row 0's earlier date first, which a text comparison of
                 ' the same short dates need not do.
                 Assert.True(e.SortResult < 0)
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub RowsArePinkUpToOneDayAndYellowWithinTheNoticeWindow()
        OnUi(Sub()
                 Dim frm As New frmManageCertificates
                 ' Rows within 90 days of ending are coloured as due for notice.
                 modCertMgmt.iStartNotify = 90
                 For Each days In {-10, 2, 3, 91, 92}   ' whole days from now: 1, 2, 90, 91
                     Dim i = frm.grdAllCertificates.Rows.Add()
                     frm.grdAllCertificates.Rows(i).Cells("grdEndDate").Value = FormatDateTime(Today.AddDays(days), DateFormat.ShortDate)
                 Next
                 ' With this window, the rows 10 days past and 2 days ahead turn pink, 3 and 91
                 ' days ahead turn yellow, and 92 days ahead gets no colour.
                 frm.subSetRowColors()
                 Assert.Equal({Color.LightPink, Color.LightPink, Color.Yellow, Color.Yellow, Color.Empty},
                              frm.grdAllCertificates.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.DefaultCellStyle.BackColor).ToArray())
                 ' The form was never shown, so it is disposed instead of closed.
                 frm.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub SelectionShowsDetailsAndUpdateSetsOwnerAndIgnoredOnEveryRow()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 ' Row 2 is GUID 3, whose owner is 3.
                 SelectRows(frm, 2)
                 Assert.Equal("3", frm.lblGUID.Text)
                 Assert.Equal("alias3", frm.txtAlias.Text)
                 Assert.Equal("carol", frm.cmbOwner.Text)
                 ' With two rows selected, the details show a placeholder, and Update applies the
                 ' owner and the flag to every selected row.
                 SelectRows(frm, 0, 1)
                 Assert.Equal("Multiple Certificates selected", frm.txtHost.Text)
                 Assert.True(frm.btnUpdate.Enabled)
                 frm.cmbOwner.Text = "bob"
                 frm.chkIgnored.Checked = True
                 frm.btnUpdate.PerformClick()
                 Dim rows = TestDb.Query("SELECT fenteno_certs_OwnerID, fenteno_certs_Ignore FROM fenteno_certificates WHERE fenteno_certs_GUID IN (1, 2)")
                 Assert.All(rows.Rows.Cast(Of DataRow), Sub(r) Assert.Equal({"2", "1"}, {r(0).ToString, r(1).ToString}))
                 ' GUID 3 was selected before but not at the update, and it keeps owner 3.
                 Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_GUID = 3 AND fenteno_certs_OwnerID <> 3")))
                 ' The grid row shows the new owner without the view being reloaded.
                 Assert.Equal("bob", frm.grdAllCertificates.Rows(0).Cells("grdOwner").Value)
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub IgnoredCellIgnoresAndUnignoresOneCertificate()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 ' Row 3 is GUID 4. The first click sets its flag and the second clears it, and no
                 ' other row changes.
                 ClickCell(frm, frm.grdIgnored, 3)
                 Assert.Equal(1, CInt(Scalar("SELECT fenteno_certs_Ignore FROM fenteno_certificates WHERE fenteno_certs_GUID = 4")))
                 Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_Ignore = 1")))
                 ClickCell(frm, frm.grdIgnored, 3)
                 Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_Ignore = 1")))
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub EverywhereIgnoresEveryCopyOnceAndUnignoresOnlyWhenConfirmed()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 ' Counts of flagged certificates and of ignore-everywhere entries for hash2.
                 Dim ignored = Function() CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_Ignore = 1"))
                 Dim entries = Function() CLng(Scalar("SELECT COUNT(*) FROM fenteno_ignorecertificates WHERE fenteno_ignore_Hash = 'hash2'"))
                 View(frm, "Active Certificates")
                 ClickCell(frm, frm.grdIgnoreEverywhere, 1)          ' GUID 2 and 202 share hash2
                 Assert.Equal(2L, ignored())
                 Assert.Equal(1L, entries())
                 Assert.Equal(CheckState.Checked, frm.grdAllCertificates.Rows(1).Cells("grdIgnoreEverywhere").Value)
                 ' The cell is put back to unchecked, so the next click again reads as "ignore
                 ' everywhere" and shows that no second entry is added.
                 frm.grdAllCertificates.Rows(1).Cells("grdIgnoreEverywhere").Value = CheckState.Unchecked
                 ClickCell(frm, frm.grdIgnoreEverywhere, 1)          ' an entry for the hash is not added twice
                 Assert.Equal(1L, entries())
                 seen.AddRange(Dialogs(Sub() ClickCell(frm, frm.grdIgnoreEverywhere, 1), "No"))          ' checked: asks before removing
                 Assert.Equal(1L, entries())
                 seen.AddRange(Dialogs(Sub() ClickCell(frm, frm.grdIgnoreEverywhere, 1), "Yes"))
                 Assert.Equal(0L, entries())
                 ' Removing the entry also clears the flag on both GUIDs that share the hash.
                 Assert.Equal(0L, ignored())
                 ' again, then remove it from the Ignored Everywhere view: the entry goes by GUID, the flags by hash
                 ClickCell(frm, frm.grdIgnoreEverywhere, 1)
                 View(frm, "Ignored Everywhere")
                 ' The single entry shows as one row in that view.
                 Assert.Equal(1, frm.grdAllCertificates.Rows.Count)
                 seen.AddRange(Dialogs(Sub() ClickCell(frm, frm.grdIgnored, 0), "Yes"))
                 Assert.Equal(0L, entries())
                 Assert.Equal(0L, ignored())
                 Assert.Equal(0, frm.grdAllCertificates.Rows.Count)
                 ' The "No" answer, the "Yes" answer and the removal from the view each asked for
                 ' confirmation once.
                 Assert.Equal(3, seen.Where(Function(s) s.Caption = "Stop ignoring certificate").Count())
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesSelectedCertificatesAndAllUnprocessed()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 SelectRows(frm, 0, 1)
                 Dim keyDown = GetType(frmManageCertificates).GetMethod("grdAllCertificates_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 ' The Delete key goes through the grid's private handler, and "Yes" confirms.
                 Dialogs(Sub() keyDown.Invoke(frm, {frm.grdAllCertificates, New KeyEventArgs(Keys.Delete)}), "Yes")
                 Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_GUID IN (1, 2)")))
                 Assert.Equal(248L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates")))
                 ' The page drops from 100 to 98 rows and is not filled up from the next page.
                 Assert.Equal(98, frm.grdAllCertificates.Rows.Count)
                 View(frm, "Unprocessed Certificates")
                 SelectRows(frm, 0)
                 Dialogs(AddressOf frm.btnDeleteSelectedCerts.PerformClick, "Yes")
                 ' Only the selected unprocessed row goes, leaving 2 of 3.
                 Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificatestemp")))
                 ' Delete All empties the unprocessed table with no dialog answered, and leaves
                 ' the certificates as they were.
                 frm.btnDeleteAll.PerformClick()
                 Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificatestemp")))
                 Assert.Equal(250 - 2L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates")))
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SendNowMailsEachOwnerTheirExpiringCertificates()
        ' The sink is created off the UI thread and before it, so its port can be written into the
        ' settings.
        Dim sink As New SmtpSink
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 ' The notification settings point at the sink. Start 30 picks certificates ending
                 ' within 30 days.
                 TestDb.Exec("UPDATE fenteno_notification SET fenteno_notify_Server = '127.0.0.1', fenteno_notify_Port = ?, fenteno_notify_Timeout = 30, " &
                             "fenteno_notify_From = 'certs@example.com', fenteno_notify_Subject = 'Expiring', fenteno_notify_Body = 'Soon: <expiring certificates>', " &
                             "fenteno_notify_Frequency = 7, fenteno_notify_Start = 30", sink.Port)
                 ' an address with an apostrophe (the Owners form allows one) filters like any other
                 TestDb.Exec("UPDATE fenteno_owner SET fenteno_owner_Email = ? WHERE fenteno_owner_GUID = 2", "o'neil@example.com")
                 ' subjects of full length: each owner's list is longer than a mail line may be
                 TestDb.Exec("UPDATE fenteno_certificates SET fenteno_certs_Subject = CONCAT('CN=site', fenteno_certs_GUID, '.example.com, OU=Operations, O=Example Corporation, L=Springfield, C=US')")
                 ' Sends at once, expiring certificates only.
                 frm.btnExpiringOnly.PerformClick()
                 frm.Close()
             End Sub)
        ' ending within 30 days (GUID 1-29), with an owner (not GUID mod 4 = 0): 22 certificates of 3 owners
        Assert.Equal(3, sink.Messages.Count)
        For Each owner In {1, 2, 3}
            ' The recipient is found by owner GUID; index 0 is never used.
            Dim mail = sink.Messages.Single(Function(m) m.StartsWith({"", "alice", "o'neil", "carol"}(owner) & "@example.com|"))
            ' Each mail lists exactly its owner's certificates, in GUID order. Owner 1 gets GUIDs
            ' 1, 5 up to 29 (8), and owners 2 and 3 get 7 each: 22 in all.
            Assert.Equal(Enumerable.Range(1, 29).Where(Function(n) n Mod 4 = owner).Select(Function(n) "CN=site" & n & ".example.com,"),
                         Text.RegularExpressions.Regex.Matches(mail, "CN=site\d+\.example\.com,").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Value))
        Next
        ' Every certificate mailed gets a last-notify date, and no other does.
        Assert.Equal(22L, CLng(Scalar("SELECT COUNT(*) FROM fenteno_certificates WHERE fenteno_certs_LastNotifyDate IS NOT NULL")))
    End Sub

    <Fact>
    Public Sub SaveWritesTheCurrentPageOrTheWholeResultAsCsv()
        ' Unique names in the temp folder, so parallel runs don't overwrite each other's files.
        Dim page = Path.Combine(Path.GetTempPath(), "ui-page-" & Guid.NewGuid().ToString("N") & ".csv")
        Dim all = Path.Combine(Path.GetTempPath(), "ui-all-" & Guid.NewGuid().ToString("N") & ".csv")
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 View(frm, "Active Certificates")
                 frm.SaveFileDialog1.FileName = page
                 ' The file name is set before the save dialog opens, so clicking "Save" writes
                 ' there.
                 Dialogs(AddressOf frm.CurrentPageToolStripMenuItem.PerformClick, "Save")
                 frm.SaveFileDialog1.FileName = all
                 ' Saving the whole result asks first; "Yes" answers that question and "Save"
                 ' answers the file dialog.
                 Dialogs(AddressOf frm.TotalResultSetToolStripMenuItem.PerformClick, "Yes", "Save")
                 frm.Close()
             End Sub)
        Dim pageLines = File.ReadAllLines(page)
        Dim allLines = File.ReadAllLines(all)
        File.Delete(page)
        File.Delete(all)
        Assert.StartsWith("""Host"",""Location"",""Owner"",""Alias""", pageLines(0))
        ' A header and one page of 100 rows.
        Assert.Equal(101, pageLines.Length)
        Assert.Equal(251, allLines.Length)
        ' The whole result spans three pages, yet the header appears once.
        Assert.Single(allLines, Function(l) l.StartsWith("""Host"""))
        ' The second field is each certificate's distinct path, so 250 different values mean no
        ' row was written twice.
        Assert.Equal(250, allLines.Skip(1).Select(Function(l) l.Split(","c)(1)).Distinct().Count())
    End Sub

    <Fact>
    Public Sub ToolsAndHelpOpenTheLogThePropertiesToolAndAbout()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start()
                 frm.ViewLogToolStripMenuItem.PerformClick()
                 Dim logForm = Global.CertMgmtUI.My.MyProject.Forms.frmCMLog
                 ' The log viewer shows the log file written in the test folder.
                 Assert.Equal(Path.Combine(TestDb.Folder, "CertMgmt.log"), logForm.lblLogFile.Text)
                 Assert.Contains("CertMgmt - Started", logForm.txtLog.Text)
                 logForm.Close()
                 ' Tools, Manage Properties Files with the mouse: the real tool built beside the program opens,
                 ' and its Close button takes a mouse click while the UI waits for it.
                 Dim before = Xdo("search", "--name", "^&Close$").Split(CChar(vbLf))
                 Dim opened, closed As Boolean
                 Dim user = Tasks.Task.Run(Sub()
                                               ' The clicks run on a worker, so the UI thread stays
                                               ' free to pump messages. Screen positions are read
                                               ' on the UI thread through Invoke.
                                               Dim menu = CType(frm.Invoke(Function() frm.MenuStrip1.PointToScreen(frm.ToolsMenu.Bounds.Location + New Size(10, 5))), Point)
                                               Xdo("mousemove", menu.X, menu.Y, "click", "1")
                                               ' Nothing is returned until the Tools drop-down is
                                               ' visible, so Poll waits for the menu to open.
                                               Dim item = Poll(Function() CType(frm.Invoke(Function() If(frm.ToolsMenu.DropDown.Visible, frm.ToolsMenu.DropDown.PointToScreen(frm.ManagePropertiesFilesToolStripMenuItem.Bounds.Location + New Size(20, 5)), CType(Nothing, Point?))), Point?))
                                               Xdo("mousemove", item.Value.X, item.Value.Y, "click", "1")
                                               Dim closeButton = Poll(Function() Xdo("search", "--name", "^&Close$").Split(CChar(vbLf)).Except(before).FirstOrDefault())
                                               opened = closeButton IsNot Nothing
                                               If Not opened Then Return
                                               ' A second's pause before the click on Close.
                                               Thread.Sleep(1000)
                                               Xdo("mousemove", "--window", closeButton, "10", "10", "click", "1")
                                               closed = Poll(Function() Xdo("search", "--name", "^Manage Properties files$") = "", 50)
                                               ' A tool that did not close is killed, so it doesn't
                                               ' outlive the test.
                                               If Not closed Then Process.Start("pkill", "-f CMPropertiesFile.exe").WaitForExit()
                                           End Sub)
                 ' The UI thread pumps messages until the worker ends; the empty list shows that
                 ' no dialog of this program opened meanwhile.
                 Assert.Empty(Dialogs(Sub()
                                          Do Until user.IsCompleted
                                              Application.DoEvents()
                                              Thread.Sleep(20)
                                          Loop
                                      End Sub))
                 user.Wait()
                 Assert.True(opened, "the properties tool did not open from the menu")
                 Assert.True(closed, "the properties tool's Close button took no mouse click")
                 ' The About dialog is not a message box, so its text is its labels joined by "|".
                 Assert.Contains("|ExampleSoft|Version ", Dialogs(AddressOf frm.AboutToolStripMenuItem.PerformClick, "OK").Last().Text)
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub LayoutAndRowsPerPageAreRememberedOnTheNextStart()
        OnUi(Sub()
                 Seed()
                 Dim frm = Start("50")
                 Assert.Equal("50", frm.cmbRowsPerPage.Text)
                 ' Values changed here are saved when the form closes and restored by the next
                 ' start.
                 frm.cmbRowsPerPage.Text = "250"
                 frm.grdHost.Width = 177
                 frm.Bounds = New Rectangle(40, 30, 1000, 700)
                 frm.SplitContainer1.SplitterDistance = 301
                 frm.Close()
             End Sub)
        ' The rows-per-page choice is stored at close.
        Assert.Equal("250", modRegistry.fcnLoadKeyValue("RowsPerPage"))
        OnUi(Sub()
                 ' A new thread gets a fresh default instance, so everything asserted below comes
                 ' from what Load restored.
                 Dim frm = Global.CertMgmtUI.My.MyProject.Forms.frmManageCertificates
                 Dialogs(AddressOf frm.Show, "Continue")
                 Assert.Equal("250", frm.cmbRowsPerPage.Text)
                 Assert.Equal(177, frm.grdHost.Width)
                 Assert.Equal(301, frm.SplitContainer1.SplitterDistance)
                 ' Only the size is compared; the location is not checked.
                 Assert.Equal(New Size(1000, 700), frm.Size)
                 frm.Close()
             End Sub)
        ' A key that was never stored reads as an empty string.
        Assert.Equal("", modRegistry.fcnLoadKeyValue("NoValue" & Guid.NewGuid().ToString("N")))
    End Sub
End Class
