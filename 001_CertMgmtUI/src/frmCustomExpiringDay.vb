''' <summary>
''' "Expiring... > Custom...": asks for a number of days. OK puts it in
''' frmManageCertificates.iExpiringListDay, which the main window then loads.
''' </summary>
Public Class frmCustomExpiringDay

    Private Sub frmCustomExpiringDay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = frmManageCertificates.BackColor
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        frmManageCertificates.iExpiringListDay = CInt(numDays.Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
