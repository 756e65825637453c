Imports System.IO

''' <summary>
''' Tools > View Log: shows the log file that this program writes, as named by the file appender of
''' the log4net configuration.
''' </summary>
Public Class frmCMLog

    Private Sub frmCMLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmManageCertificates.Icon
        Me.BackColor = frmManageCertificates.BackColor
        subShowLog()
    End Sub

    ''' <summary>The file of the first file appender in the configuration, or "" when there is none.</summary>
    Public Function fcnGetLogFileName() As String
        For Each appender As log4net.Appender.IAppender In logger.Logger.Repository.GetAppenders()
            If TypeOf appender Is log4net.Appender.FileAppender Then Return CType(appender, log4net.Appender.FileAppender).File
        Next
        Return ""
    End Function

    Public Sub subShowLog()
        Dim strLogFile As String = fcnGetLogFileName()
        lblLogFile.Text = strLogFile
        Try
            ' The programs keep writing while the file is shown, so it is opened for shared access.
            Using reader As New StreamReader(New FileStream(strLogFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
                txtLog.Text = reader.ReadToEnd()
            End Using
            txtLog.SelectionStart = txtLog.TextLength
            txtLog.ScrollToCaret()
        Catch ex As Exception
            txtLog.Text = "Unable to read the log file '" & strLogFile & "': " & ex.Message
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
