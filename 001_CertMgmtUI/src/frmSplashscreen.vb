''' <summary>
''' Shown by the main window while it reads the properties file, checks the registration and loads
''' its lists; the main window closes it when loading ends.
''' </summary>
Public Class frmSplashscreen

    Private Sub frmSplashscreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
