Imports System.IO
Imports CMPropertiesFile
Imports Xunit

''' <summary>The properties tool (006 frmProperties): each tab builds, saves, reopens and tests its file.</summary>
Public Class PropertiesToolTests
    ''' <summary>
    ''' The ODBC tab's file and the Java tab's file, both in the test folder where the tool's Load
    ''' looks for them. The Windows test deletes and rebuilds the ODBC file, then writes it back
    ''' through TestDb.WriteProperties at its end.
    ''' </summary>
    Private ReadOnly odbcFile As String = Path.Combine(TestDb.Folder, "CertMgmt.properties")
    Private ReadOnly jdbcFile As String = Path.Combine(TestDb.Folder, "CertMgmtJ.properties")

    ''' <summary>Shows the form as the program does (its Load reads the driver list and the files in the test folder).</summary>
    Private Shared Function NewForm() As frmProperties
        Dim form As New frmProperties
        ' Show raises Load, so the driver list and any files already present are read before a
        ' test touches a control; a form that is only constructed would have an empty driver
        ' combo.
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub InstalledOdbcDriversAreListedAsTheDriverManagerNamesThem()
        ' odbcinst -q -d prints each installed driver as a bracketed section name, one per line.
        ' Trimmed of spaces and brackets, these are the names the combo must list, in the same
        ' order.
        Dim odbcinst As Process = Process.Start(New ProcessStartInfo("odbcinst", "-q -d") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim expected = odbcinst.StandardOutput.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim.Trim("["c, "]"c)).ToArray
        Dim form = NewForm()
        Assert.Equal(expected, form.cmbODBCDrivers.Items.Cast(Of String).ToArray)
        ' Also checks that the driver the test database uses is installed, which the other ODBC
        ' tests rely on.
        Assert.Contains(TestDb.Driver, expected)
        form.Close()
    End Sub

    ''' <summary>Adds a driver that this machine lacks to the form's list, as if installed.</summary>
    Private Shared Sub Install(form As frmProperties, driver As String)
        ' Contains guards against a second entry when the machine already has the driver. The
        ' theory rows need not be installed, since only the text the form builds from the name is
        ' checked.
        If Not form.cmbODBCDrivers.Items.Contains(driver) Then form.cmbODBCDrivers.Items.Add(driver)
    End Sub

    ''' <summary>
    ''' Each row gives the driver name, the type the form derives from it, the port field's value
    ''' and the connection expected. For the Oracle row, server db1, port 1521 and database certdb
    ''' give dbq=db1:1521/certdb.
    ''' </summary>
    <Theory>
    <InlineData("MySQL MariaDB Unicode", "MySQL", "3306", "Driver={MySQL MariaDB Unicode};Server=db1;Database=certdb;Port=3306")>
    <InlineData("Oracle in OraDB19Home1", "Oracle", "1521", "Driver={Oracle in OraDB19Home1};dbq=db1:1521/certdb")>
    <InlineData("ODBC Driver 17 for SQL Server", "Microsoft SQL Server", "SQLEXPRESS", "Driver={ODBC Driver 17 for SQL Server};Server=db1\SQLEXPRESS;Database=certdb")>
    Public Sub WindowsConnectionIsBuiltPerDatabaseTypeAndParsedBackOnOpen(driver As String, dbType As String, port As String, connection As String)
        Dim path As String = IO.Path.Combine(TestDb.Folder, "odbc-type.properties")
        Dim form = NewForm()
        Install(form, driver)
        form.cmbODBCDrivers.SelectedItem = driver
        form.txtODBCDatabaseServer.Text = "db1"
        form.txtODBCDatabaseName.Text = "certdb"
        ' Only the SQL Server row types into this field, where it holds the instance name and
        ' gives Server=db1\SQLEXPRESS. The other rows leave it to the form; their connections
        ' carry 3306 and 1521, which the reopened form must show in this field.
        If dbType = "Microsoft SQL Server" Then form.txtODBCPortOrSchema.Text = port
        Assert.Equal({dbType, connection}, {form.cmbDBType.Text, form.txtODBCConnection.Text})
        ' The file is written straight through the function, with the user ID and password passed
        ' as arguments instead of being read from the form's fields.
        Assert.Equal("Success", form.fcnWritePropertiesFile(path, "", form.txtODBCConnection.Text, "certmgmt", "pw", form.cmbDBType.Text))
        form.Close()

        Dim reopened = NewForm()
        Install(reopened, driver)
        ' The fields are cleared first, so every value asserted below comes from the file and none
        ' from what Load filled in.
        reopened.subODBCClearFields()
        reopened.subODBCReadPropertiesFile(path)
        ' The password is read back as plain "pw", so reading undoes whatever encoding the write
        ' applied.
        Assert.Equal({driver, dbType, "db1", port, "certdb", connection, "pw"},
                     {reopened.cmbODBCDrivers.Text, reopened.cmbDBType.Text, reopened.txtODBCDatabaseServer.Text, reopened.txtODBCPortOrSchema.Text,
                      reopened.txtODBCDatabaseName.Text, reopened.txtODBCConnection.Text, reopened.txtODBCPassword.Text})
        reopened.Close()
    End Sub

    <Fact>
    Public Sub WindowsFileIsSavedForTheLibraryAndItsConnectionTested()
        ' Reset writes a known ODBC file; deleting it makes the save below create the file from
        ' nothing.
        TestDb.Reset()
        File.Delete(odbcFile)
        Dim form = NewForm()
        ' Debian's own name for the MariaDB driver has no type word: the type is picked by hand
        form.cmbODBCDrivers.SelectedItem = "MariaDB Unicode"
        ' "Unknown" is what the type combo shows when the driver name yields no type; the type
        ' picked by hand on the next line is the one saved.
        Assert.Equal("Unknown", form.cmbDBType.Text)
        form.cmbDBType.SelectedItem = "MySQL"
        form.txtODBCDatabaseServer.Text = "localhost"
        form.txtODBCPortOrSchema.Text = "3306"
        form.txtODBCDatabaseName.Text = TestDb.Database
        form.txtODBCUserID.Text = "certmgmt"
        form.txtODBCPassword.Text = "certmgmt"
        form.txtODBCRetypePassword.Text = "certmgmt"
        ' Exactly one dialog, the save confirmation, shows that no check on the fields, such as
        ' the retyped password, objected.
        Assert.Equal({"Properties file saved!"}, Dialogs(AddressOf form.btnODBCSavePropertiesfile.PerformClick).Select(Function(d) d.Text))
        form.Close()

        Dim saved As String = File.ReadAllText(odbcFile)
        ' The password the user typed must not appear in clear in the saved file.
        Assert.DoesNotContain(">certmgmt</Password>", saved)
        Dim sec As New clsCertificateClasses.clsSecurity
        ' The library reads the file as the collectors do. It reports the type as "MYSQL" although
        ' the form shows "MySQL".
        Assert.True(sec.fcnReadPropertiesFile(odbcFile, logger))
        Assert.Equal({TestDb.Connection.Replace(TestDb.Driver, "MariaDB Unicode"), "certmgmt", "certmgmt", "MYSQL"}, {sec.strConnection, sec.strUserID, sec.strPassword, sec.strDBType})
        ' Opening a real connection shows that the stored password decrypts to the right one.
        Assert.Equal(ConnectionState.Open, sec.fcnOpenDBConnection(logger).State)

        ' started again, the tool reads the file once (the runner's arguments would make Load read it
        ' more often) and shows the type the file holds; Test saves it unchanged
        File.Move(odbcFile, odbcFile & ".saved")
        ' The file is moved away while the form loads, so Load finds nothing to read, and is moved
        ' back before the explicit read below.
        Dim reopened = NewForm()
        File.Move(odbcFile & ".saved", odbcFile)
        reopened.subODBCReadPropertiesFile(odbcFile)
        Assert.Equal({"MariaDB Unicode", "MySQL"}, {reopened.cmbODBCDrivers.Text, reopened.cmbDBType.Text})
        Assert.Equal({"Connection Succeeded!"}, Dialogs(AddressOf reopened.btnODBCTest.PerformClick).Select(Function(d) d.Text))
        ' Identical text after Test also means the password was encrypted to the same string a
        ' second time.
        Assert.Equal(saved, File.ReadAllText(odbcFile))
        reopened.txtODBCPassword.Text = "wrong"
        reopened.txtODBCRetypePassword.Text = "wrong"
        ' With a wrong password the test raises exactly one message, which carries the server's
        ' own error text.
        Dim failed As String = Dialogs(AddressOf reopened.btnODBCTest.PerformClick).Select(Function(d) d.Text).Single
        Assert.StartsWith("Connection failed! Error:", failed)
        Assert.Contains("Access denied", failed)
        reopened.Close()
        ' Rewrites the file in TestDb's own form, so later tests start from a known ODBC file.
        TestDb.WriteProperties(odbcFile)
    End Sub

    <Fact>
    Public Sub JavaFileIsBuiltSavedReopenedAndTestedByTheConnectionTest()
        TestDb.Reset()
        ' Copies the Java connection checker from the build's bin folder, two levels above the
        ' test folder, next to the tool, overwriting any earlier copy.
        File.Copy(Path.Combine(TestDb.Folder, "..", "..", "bin", "connectiontest.jar"), Path.Combine(TestDb.Folder, "connectiontest.jar"), True)
        Dim form = NewForm()
        ' The Java controls are on the second tab.
        form.TabControl1.SelectedTab = form.TabPage2
        ' Each triple is a driver class, the type expected and the URL expected. The SQL Server
        ' URL carries no port, while Oracle's gets 1521.
        For Each t In {({"com.microsoft.sqlserver.jdbc.SQLServerDriver", "Microsoft SQL Server", "jdbc:sqlserver://db1;databaseName=certdb"}),
                       ({"java.sql.Driver", "Oracle", "jdbc:oracle:thin:@//db1:1521/certdb"})}
            form.cmbJDBCDriver.SelectedItem = t(0)
            form.txtJDBCServer.Text = "db1"
            form.txtJDBCDatabase.Text = "certdb"
            Assert.Equal({t(1), t(2)}, {form.cmbJDBCDBType.Text, form.txtJDBCConnection.Text})
        Next
        ' in tab order: a port typed before the database name is kept
        form.cmbJDBCDriver.SelectedItem = "com.mysql.jdbc.Driver"
        form.txtJDBCServer.Text = "localhost"
        form.txtJDBCPort.Text = "3307"
        form.txtJDBCDatabase.Text = TestDb.Database
        form.txtJDBCUserID.Text = "certmgmt"
        form.txtJDBCPassword.Text = "certmgmt"
        form.txtJDBCRetypePassword.Text = "certmgmt"
        ' A collector name file of the kind the collectors read; subJDBCReadCollectorFile loads
        ' its name into the form.
        File.WriteAllText(Path.Combine(TestDb.Folder, "CollectorName.dat"), "<SolroVik><CollectorInfo><CollectorName>North_Java</CollectorName></CollectorInfo></SolroVik>")
        form.subJDBCReadCollectorFile()
        Assert.Equal("North_Java", form.txtCollectorName.Text)
        Assert.Equal({"Properties file saved!"}, Dialogs(AddressOf form.btnJDBCSavePropertiesfile.PerformClick).Select(Function(d) d.Text))
        ' The URL is checked up to the end of its element, so the typed port 3307 survives and
        ' nothing follows the database name.
        Assert.Contains("jdbc:mysql://localhost:3307/" & TestDb.Database & "<", File.ReadAllText(jdbcFile))
        ' Saving removes the collector name file. The reopened form below must therefore take the
        ' name from the properties file, since its fields are cleared first.
        Assert.False(File.Exists(Path.Combine(TestDb.Folder, "CollectorName.dat")))
        form.Close()

        Dim reopened = NewForm()
        reopened.TabControl1.SelectedTab = reopened.TabPage2
        reopened.subJDBCClearFields()
        reopened.subJDBCReadPropertiesFile(jdbcFile)
        Assert.Equal({"com.mysql.jdbc.Driver", "MySQL", "localhost", "3307", TestDb.Database, "jdbc:mysql://localhost:3307/" & TestDb.Database, "certmgmt", "certmgmt", "North_Java"},
                     {reopened.cmbJDBCDriver.Text, reopened.cmbJDBCDBType.Text, reopened.txtJDBCServer.Text, reopened.txtJDBCPort.Text, reopened.txtJDBCDatabase.Text,
                      reopened.txtJDBCConnection.Text, reopened.txtJDBCUserID.Text, reopened.txtJDBCPassword.Text, reopened.txtCollectorName.Text})
        ' nothing listens on 3307: the connection test reports that port
        Assert.Contains("port=3307", Dialogs(AddressOf reopened.btnJDBCTestConnection.PerformClick).Select(Function(d) d.Text).Single)
        ' 3306 is the test server's port, so the same settings now reach the database.
        reopened.txtJDBCPort.Text = "3306"
        ' The test shows a message only when connectiontest.jar fails.
        Assert.Empty(Dialogs(AddressOf reopened.btnJDBCTestConnection.PerformClick))
        reopened.txtJDBCPassword.Text = "wrong"
        reopened.txtJDBCRetypePassword.Text = "wrong"
        Dim failed As String = Dialogs(AddressOf reopened.btnJDBCTestConnection.PerformClick).Select(Function(d) d.Text).Single
        Assert.StartsWith("There was an error executing java: Connection failed:", failed)
        Assert.Contains("Access denied", failed)
        reopened.Close()
    End Sub
End Class
