' Lets a user view and edit the one 'PE' row of the fenteno_Scheduler table over ODBC. On load,
' the form copies its look from frmManageCertificates and seeds the date picker with the current
' time. Then subGetPEScheduledTimes replaces the control values with the stored row, if there is
' one. Saving reads the row again, adds one if none exists or edits the first, and writes it back
' through a command builder. Both database paths open a connection into the shared connDB field
' and close it in Finally.
Imports System.Data.Odbc

Public Class frmScheduler

    ''' <summary>
    ''' Reassigned at the start of each database method and closed in its Finally, so it holds no
    ''' live connection between calls.
    ''' </summary>
    Private connDB As OdbcConnection = Nothing

    Private Sub btnSavePEScheduler_Click(sender As System.Object, e As System.EventArgs) Handles btnSavePEScheduler.Click
        stsLabel.Text = "Saving Process Engine schedule"
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            ' The state is compared as text. If opening returns Nothing or a connection that is
            ' not open, nothing is saved and the status stays at "Saving".
            If Not IsNothing(connDB) AndAlso connDB.State.ToString() = "Open" Then     'open connection and check response
                Dim PESchedAdptr As OdbcDataAdapter
                Dim PESchedCmdBldr As OdbcCommandBuilder
                Dim PESchedRow As DataRow
                Dim PESchedTbl As DataTable
                PESchedAdptr = New OdbcDataAdapter("Select fenteno_schd_GUID,fenteno_schd_Service,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency,fenteno_schd_Enabled from fenteno_Scheduler where fenteno_schd_Service='PE'", connDB)
                ' The builder creates the INSERT and UPDATE commands that Update uses, based on
                ' this SELECT, which includes the GUID column.
                PESchedCmdBldr = New OdbcCommandBuilder(PESchedAdptr)
                PESchedTbl = New DataTable
                PESchedAdptr.Fill(PESchedTbl)
                ' A row added here has state Added, so Update runs an INSERT; an edited existing
                ' row runs an UPDATE. If several 'PE' rows exist, only the first is changed.
                If PESchedTbl.Rows.Count = 0 Then
                    PESchedRow = PESchedTbl.Rows.Add()
                    PESchedRow.Item("fenteno_schd_Service") = "PE"
                    PESchedRow.Item("fenteno_schd_NextRun") = DateTimePicker1.Value
                    PESchedRow.Item("fenteno_schd_RunNow") = chkRunNow.Checked
                    PESchedRow.Item("fenteno_schd_Frequency") = updownPEFrequency.Value
                    PESchedRow.Item("fenteno_schd_Enabled") = chkPEEnabled.Checked
                Else
                    PESchedRow = PESchedTbl.Rows(0)
                    PESchedRow.Item("fenteno_schd_Service") = "PE"
                    PESchedRow.Item("fenteno_schd_NextRun") = DateTimePicker1.Value
                    PESchedRow.Item("fenteno_schd_RunNow") = chkRunNow.Checked
                    PESchedRow.Item("fenteno_schd_Frequency") = updownPEFrequency.Value
                    PESchedRow.Item("fenteno_schd_Enabled") = chkPEEnabled.Checked
                End If
                ' An Update failure is logged and shown here, and the form stays open with the
                ' settings entered; it closes only once they are saved.
                Try
                    PESchedAdptr.Update(PESchedTbl)
                    stsLabel.Text = "Process Engine schedule saved!"
                    ' Close does not end this method, so the cleanup below still runs after a
                    ' successful save.
                    Me.Close()
                Catch ex As Exception
                    logger.Error("Process engine save failed: ", ex)
                    stsLabel.Text = "Process Engine schedule save failed!"
                End Try
                PESchedTbl.Dispose()
                PESchedTbl = Nothing
                PESchedAdptr.Dispose()
                PESchedAdptr = Nothing
                PESchedCmdBldr.Dispose()
                PESchedCmdBldr = Nothing
            End If      'open connection and check response
        Catch ex As Exception
            ' Only logged; the status label is not changed, so a failure here leaves the "Saving"
            ' text showing.
            logger.Error("Error saving Process Engine schedule.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    Private Sub DateTimePicker1_MouseHover(sender As System.Object, e As System.EventArgs) Handles DateTimePicker1.MouseHover
        stsLabel.Text = "Select Process Engine next date and time to run"
    End Sub

    Private Sub frmScheduler_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmScheduler_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmManageCertificates.Icon
        Me.BackColor = frmManageCertificates.BackColor
        Me.StatusStrip1.BackColor = frmManageCertificates.StatusStrip1.BackColor
        Me.HelpProvider1.HelpNamespace = frmManageCertificates.HelpProvider1.HelpNamespace
        Me.DateTimePicker1.CustomFormat = strDateTimePattern
        ' Builds a string from the short date and short time, which VB then converts back to a
        ' Date, so the seconds are dropped: 14:37:52 becomes 14:37.
        Me.DateTimePicker1.Value = Now.ToShortDateString() & " " & Now.ToShortTimeString()
        ' Runs after the default time is set, so a stored row overrides it; with no row, the
        ' current-time default and the designer values stay.
        subGetPEScheduledTimes()
    End Sub

    Public Sub subGetPEScheduledTimes()
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) AndAlso connDB.State.ToString = "Open" Then     'open connection and check response
                Dim dtblPESched As DataTable
                dtblPESched = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_schd_GUID,fenteno_schd_Service,fenteno_schd_NextRun,fenteno_schd_RunNow,fenteno_schd_Frequency,fenteno_schd_Enabled from fenteno_scheduler where fenteno_schd_Service='PE'", logger)
                If dtblPESched.Rows.Count > 0 Then
                    Dim drowPESched As DataRow
                    drowPESched = dtblPESched.Rows.Item(0)
                    ' Item returns Object, and each value is converted implicitly. A DBNull, or a
                    ' frequency outside the up-down's range, throws here and is logged by the
                    ' Catch below, and the controls after it keep their old values.
                    DateTimePicker1.Value = drowPESched.Item("fenteno_schd_NextRun")
                    ' Enabled is set before RunNow, so the CheckedChanged handler below runs first
                    ' and the stored RunNow value is applied after it.
                    chkPEEnabled.Checked = drowPESched.Item("fenteno_schd_Enabled")
                    updownPEFrequency.Value = drowPESched.Item("fenteno_schd_Frequency")
                    chkRunNow.Checked = drowPESched.Item("fenteno_schd_RunNow")
                End If
                dtblPESched.Dispose()
                dtblPESched = Nothing
            End If
        Catch ex As Exception
            logger.Error("Error retrieving Process Engine schedule.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving; edits not yet saved are discarded.
    ''' </summary>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkPEEnabled_MouseHover(sender As System.Object, e As System.EventArgs) Handles chkPEEnabled.MouseHover
        stsLabel.Text = "Enable/Disable certificate processing"
    End Sub

    Private Sub btnSavePEScheduler_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnSavePEScheduler.MouseHover
        stsLabel.Text = "Save Process Engine settings"
    End Sub

    Private Sub updownPEFrequency_GotFocus(sender As System.Object, e As System.EventArgs) Handles updownPEFrequency.GotFocus
        stsLabel.Text = "Set the frequency to run the Process Engine"
    End Sub

    Private Sub chkRunNow_MouseHover(sender As System.Object, e As System.EventArgs) Handles chkRunNow.MouseHover
        stsLabel.Text = "Set the Process Engine to run now"
    End Sub

    Private Sub chkPEEnabled_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPEEnabled.CheckedChanged
        ' Unchecking Enabled clears and locks RunNow. Checking it again only unlocks RunNow and
        ' does not restore its earlier value.
        If chkPEEnabled.Checked Then
            chkRunNow.Enabled = True
        Else
            chkRunNow.Checked = False
            chkRunNow.Enabled = False
        End If
    End Sub

End Class
