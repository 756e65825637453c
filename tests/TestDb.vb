Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' The test database fenteno_certmgmt_test that setup.sh creates, and the CertMgmt.properties that
''' points the programs at it from the test folder.
''' </summary>
Public Module TestDb
    Public Const Driver As String = "MySQL MariaDB Unicode"
    ''' <summary>CERTMGMT_TEST_DB names another test database (for runs side by side).</summary>
    Public ReadOnly Database As String = If(Environment.GetEnvironmentVariable("CERTMGMT_TEST_DB"), "fenteno_certmgmt_test")
    Public ReadOnly Connection As String = "Driver={" & Driver & "};Server=localhost;Database=" & Database & ";Port=3306"
    Public logger As log4net.ILog = log4net.LogManager.GetLogger("CertMgmt")
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Public Function NewSecurity() As clsCertificateClasses.clsSecurity
        Dim sec As New clsCertificateClasses.clsSecurity
        sec.strConnection = Connection
        sec.strUserID = "certmgmt"
        sec.strPassword = "certmgmt"
        sec.strDBType = "MYSQL"
        Return sec
    End Function

    ''' <summary>Writes a properties file as the properties tool does (password encrypted).</summary>
    Public Sub WriteProperties(path As String, Optional password As String = "certmgmt")
        Dim enc As String = NewSecurity().fcnEncrypt(password, logger)
        File.WriteAllText(path, "<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?><SolroVik><ConnectionInfo><DBType>MySQL</DBType>" &
                          "<Connection>" & Connection & "</Connection><UserID>certmgmt</UserID><Password>" & enc & "</Password></ConnectionInfo></SolroVik>")
    End Sub

    ''' <summary>Empties every table and writes CertMgmt.properties into the test folder.</summary>
    Public Sub Reset()
        WriteProperties(Path.Combine(Folder, "CertMgmt.properties"))
        For Each table In {"fenteno_owner", "fenteno_host", "fenteno_agent", "fenteno_certificates", "fenteno_certificatestemp", "fenteno_ignorecertificates",
                           "fenteno_scheduler", "fenteno_notification", "fenteno_log", "smnswr_scanlist", "smnswr_keystorepwds"}
            Exec("DELETE FROM " & table)
        Next
    End Sub

    Public Function Exec(sql As String, ParamArray values() As Object) As Integer
        Using conn As New OdbcConnection(Connection & ";Uid=certmgmt;Pwd=certmgmt;")
            conn.Open()
            Using cmd As New OdbcCommand(sql, conn)
                For Each v In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>Connections the server holds to the test database, the one asking included.</summary>
    Public Function OpenConnections() As Integer
        Return Query("SELECT * FROM information_schema.PROCESSLIST WHERE DB='" & Database & "'").Rows.Count
    End Function

    Public Function Query(sql As String) As DataTable
        Dim table As New DataTable
        Using adapter As New OdbcDataAdapter(sql, Connection & ";Uid=certmgmt;Pwd=certmgmt;")
            adapter.Fill(table)
        End Using
        Return table
    End Function
End Module
