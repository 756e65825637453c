''' <summary>
''' Help > About: the program's name, version and the company's contacts.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = frmManageCertificates.BackColor
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCompany.Text = strCompanyName
        lblWebSite.Text = strCompanyWebSite
        lblContact.Text = strEmailContact
    End Sub

End Class
