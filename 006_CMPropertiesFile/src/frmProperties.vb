' Loads, edits and saves two sets of database settings: an ODBC connection kept in
' CertMgmt.properties, and a JDBC connection plus collector name kept in CertMgmtJ.properties,
' with CollectorName.dat holding only a collector name. On load the form fills its ODBC driver
' list and then reads whichever files exist, or only one side when a command-line switch picks it.
' The readers split each stored connection string back into server, port or instance, and
' database. Every edit of a part fires a TextChanged handler that rebuilds the connection text
' from the parts and re-runs the Save/Test enable check, so the boxes, the connection text and the
' button states stay in step through events. Saving goes through fcnWritePropertiesFile, which
' stores the password through clsCertInfo.fcnEncrypt, and the readers pass it back through
' fcnDecrypt. Test first saves the file, then either opens an ODBC connection in-process or runs
' connectiontest.jar for the Java side.
Imports System.IO
Imports System.Xml
Imports log4net
Imports System.Data.Odbc

''' <summary>
''' Edits two XML properties files in the application directory: CertMgmt.properties for the Windows
''' (ODBC) side and CertMgmtJ.properties for the Java (JDBC) side. Both use root SolroVik, a
''' ConnectionInfo element, and an optional CollectorInfo element.
''' </summary>
Public Class frmProperties
    ''' <summary>
    ''' Shared by the readers and fcnWritePropertiesFile: a stored Password element goes through its
    ''' fcnDecrypt on read and its fcnEncrypt on write, and both calls are given logger4prop.
    ''' </summary>
    Public clsCertInfo As New clsCertificateClasses.clsSecurity
    ''' <summary>
    ''' Single named log4net logger for the reads, writes and driver listing in this form. Errors
    ''' shown to the user in a message box are also logged here, except those from the two
    ''' connection tests.
    ''' </summary>
    Public logger4prop As log4net.ILog = LogManager.GetLogger("CertMgmtProperties")


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the Windows tab from a file in the layout fcnWritePropertiesFile writes. Each box set
    ''' here fires its TextChanged handler, which rebuilds txtODBCConnection from the parts, so the
    ''' stored connection text is put back at the end of the Connection case. Any exception, from a
    ''' missing file to a pair without '=', stops the read at that point, keeps the boxes filled so
    ''' far and shows a message box.
    ''' </summary>
    Public Sub subODBCReadPropertiesFile(ByVal strXMLFile As String)
        Dim xmldoc As New Xml.XmlDocument
        Dim xmlnode As Xml.XmlNodeList
        Dim node, childnode As Xml.XmlNode
        Dim arrKeyValue(), arrSplit() As String
        Dim strSplit As String

        Dim arrSplit2(), arrSplit3(), arrOracle() As String
        Dim strDBType As String = ""


        Try
            logger4prop.Debug("Reading ODBC properties file")
            ' With no resolver, loading fetches no external DTD or entity that the file refers to.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(strXMLFile)
            ' Only ConnectionInfo elements directly under a SolroVik root are read. A file with
            ' another layout loads nothing, raises no error and still reports "File loaded".
            xmlnode = xmldoc.SelectNodes("SolroVik/ConnectionInfo")

            ' read node list and output
            For Each node In xmlnode
                ' read child nodes
                For Each childnode In node.ChildNodes
                    Select Case UCase(childnode.LocalName)
                        Case "CONNECTION"
                            ' Example: Driver={D};Server=h\i;Database=db splits into three
                            ' key=value pieces. Each key is matched case-insensitively, and only
                            ' the text between the first and second '=' of a piece is used as the
                            ' value.
                            arrSplit = childnode.InnerText.Trim.Split(";")
                            For Each strSplit In arrSplit
                                ' An empty piece, such as the one after a trailing ';', and any
                                ' unknown key match no case and are skipped. A known key with no
                                ' '=' has no element 1, so it throws and the Catch reports it.
                                arrKeyValue = strSplit.Split("=")
                                Select Case arrKeyValue(0).ToUpper
                                    Case "DRIVER"
                                        ' Drops the first and last characters, which are the
                                        ' braces subCreateODBCDatabaseConnection puts around the
                                        ' driver name, so {D} gives D. A value shorter than two
                                        ' characters throws.
                                        cmbODBCDrivers.Text = arrKeyValue(1).Substring(1, arrKeyValue(1).Length - 2)
                                    Case "SERVER"
                                        ' Undoes the Server=host\instance form built for the SQL
                                        ' Server type: h\i puts h in the server box and i in the
                                        ' shared port/instance box. A MySQL Server value has no
                                        ' '\', so it fills only the server box, and its port
                                        ' arrives in its own Port piece.
                                        arrSplit2 = arrKeyValue(1).Split("\")
                                        txtODBCDatabaseServer.Text = arrSplit2(0)
                                        If arrSplit2.Count > 1 Then
                                            txtODBCPortOrSchema.Text = arrSplit2(1)
                                        End If
                                    Case "DATABASE"
                                        txtODBCDatabaseName.Text = arrKeyValue(1)
                                    Case "DBQ"
                                        ' Undoes the dbq=host:port/database form from the Oracle
                                        ' branch. For example, h:1521/db puts db in the database
                                        ' box, then h in the server box and 1521 in the port box.
                                        ' Without a '/', the database box keeps its current text.
                                        arrOracle = arrKeyValue(1).Split("/")
                                        If arrOracle.Length > 1 Then
                                            txtODBCDatabaseName.Text = arrOracle(1)
                                        End If

                                        arrSplit3 = arrOracle(0).Split(":")
                                        txtODBCDatabaseServer.Text = arrSplit3(0)
                                        If arrSplit3.Length > 1 Then
                                            txtODBCPortOrSchema.Text = arrSplit3(1)
                                        End If
                                    Case "PORT"
                                        txtODBCPortOrSchema.Text = arrKeyValue(1)
                                End Select

                            Next
                            ' The driver's handler set the type from the driver's name: the type
                            ' read from the file is put back.
                            If strDBType <> "" Then cmbDBType.Text = strDBType
                            ' Set last because every box filled above rebuilt this text from the
                            ' parts, and this puts back the exact text stored in the file.
                            txtODBCConnection.Text = childnode.InnerText.Trim
                        ' fcnWritePropertiesFile writes DBType before Connection, so the type and
                        ' its handler run first. It is kept and set again once the driver in
                        ' Connection has been read.
                        Case "DBTYPE"
                            strDBType = childnode.InnerText.Trim
                            cmbDBType.Text = strDBType
                        Case "USERID"
                            txtODBCUserID.Text = childnode.InnerText.Trim
                        Case "PASSWORD"
                            ' The stored value is passed through fcnDecrypt, and the result is
                            ' copied to the retype box so the match handlers see two equal texts
                            ' and mark the pair as matching.
                            txtODBCPassword.Text = clsCertInfo.fcnDecrypt(childnode.InnerText.Trim, logger4prop)
                            txtODBCRetypePassword.Text = txtODBCPassword.Text

                    End Select
                Next
            Next

            ' Reached only when the whole file was read without an exception.
            lblStatus.Text = "File loaded"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error reading properties file: " & strXMLFile)
            logger4prop.Error("Error reading properties file: " & strXMLFile & ", " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Java tab from CertMgmtJ.properties. txtJDBCConnection is never set here. The
    ''' server, port and database boxes set from the Connection value each fire a TextChanged
    ''' handler that rebuilds the string through subCreateJDBCConnectionString. That rebuild uses
    ''' the type already set from the DBType element, which fcnWritePropertiesFile writes before
    ''' Connection. A CollectorName in the file replaces whatever the box held.
    ''' </summary>
    Public Sub subJDBCReadPropertiesFile(ByVal strXMLFile As String)
        Dim xmldoc As New Xml.XmlDocument
        Dim xmlnode2 As Xml.XmlNodeList
        Dim node, childnode As Xml.XmlNode

        Dim arrSplit_MSSQL() As String
        Dim arrSplit_MSSQL2() As String
        Dim arrSplit_Oracle() As String
        Dim arrSplit_MySQL() As String
        Dim arrSplit_MySQL2() As String
        Dim arrSplit_Oracle2() As String
        Dim arrSplitDBType() As String
        Dim strDBType As String

        Try
            logger4prop.Debug("Reading JDBC properties file")
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(strXMLFile)
            xmlnode2 = xmldoc.SelectNodes("SolroVik/ConnectionInfo")


            For Each node In xmlnode2
                ' read child nodes
                For Each childnode In node.ChildNodes
                    Select Case UCase(childnode.LocalName)
                        Case "DRIVER"
                            cmbJDBCDriver.Text = childnode.InnerText.Trim


                        Case "CONNECTION"
                            arrSplitDBType = childnode.InnerText.Trim.Split(":")
                            strDBType = arrSplitDBType(1).ToUpper
                            Select Case strDBType
                                Case "MYSQL"
                                    arrSplit_MySQL = childnode.InnerText.Trim.Split("/")
                                    arrSplit_MySQL2 = arrSplit_MySQL(2).Split(":") ' 0=server 1=port
                                    txtJDBCServer.Text = arrSplit_MySQL2.First
                                    If arrSplit_MySQL.Count > 3 Then
                                        txtJDBCDatabase.Text = arrSplit_MySQL(3).Trim
                                    End If
                                    If arrSplit_MySQL2.Count > 1 Then
                                        txtJDBCPort.Text = arrSplit_MySQL2(1)
                                    End If

                                Case "SQLSERVER"
                                    arrSplit_MSSQL = childnode.InnerText.Trim.Split("/")
                                    arrSplit_MSSQL2 = arrSplit_MSSQL(2).Split(";")
                                    'sqlserver://%s;instanceName=%i;databaseName=%d
                                    txtJDBCServer.Text = arrSplit_MSSQL2(0)
                                    ' Three parts mean an instance was stored, and it goes to the
                                    ' port box, which the Java string builder writes as
                                    ' instanceName. With two parts, the second holds the database.
                                    ' Each value is taken as the text after the last '='.
                                    If arrSplit_MSSQL2.Count > 2 Then
                                        txtJDBCDatabase.Text = arrSplit_MSSQL2(2).Split("=").Last
                                        txtJDBCPort.Text = arrSplit_MSSQL2(1).Split("=").Last
                                    Else
                                        txtJDBCDatabase.Text = arrSplit_MSSQL2(1).Split("=").Last
                                    End If


                                Case "ORACLE"
                                    ' jdbc:oracle:thin:@//h:1521/db splits into
                                    ' jdbc:oracle:thin:@, an empty piece, h:1521 and db. The host
                                    ' and port come from piece 2, and the database from the last
                                    ' piece.
                                    arrSplit_Oracle = childnode.InnerText.Trim.Split("/")
                                    arrSplit_Oracle2 = arrSplit_Oracle(2).Split(":")
                                    txtJDBCServer.Text = arrSplit_Oracle2.First
                                    txtJDBCDatabase.Text = arrSplit_Oracle.Last
                                    If arrSplit_Oracle2.Count > 1 Then
                                        txtJDBCPort.Text = arrSplit_Oracle2(1)
                                    End If

                            End Select
                        Case "DBTYPE"
                            cmbJDBCDBType.Text = childnode.InnerText.Trim
                        Case "USERID"
                            txtJDBCUserID.Text = childnode.InnerText.Trim
                        Case "PASSWORD"
                            txtJDBCPassword.Text = clsCertInfo.fcnDecrypt(childnode.InnerText.Trim, logger4prop)
                            txtJDBCRetypePassword.Text = txtJDBCPassword.Text
                    End Select

                Next
            Next

            ' Read after the connection, from the sibling CollectorInfo element. A file without
            ' one leaves the box as it was, for example still holding the name read from
            ' CollectorName.dat at load.
            xmlnode2 = xmldoc.SelectNodes("SolroVik/CollectorInfo")
            For Each node In xmlnode2
                ' read child nodes
                For Each childnode In node.ChildNodes
                    Select Case UCase(childnode.LocalName)
                        Case "COLLECTORNAME"
                            txtCollectorName.Text = childnode.InnerText.Trim
                    End Select
                Next
            Next

            lblStatus.Text = "File loaded"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error reading properties file: " & strXMLFile)
            logger4prop.Error("Error reading properties file: " & strXMLFile & ", " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes Save and Test for the Windows tab. Every listed box must be non-empty and the
    ''' retype box must match the password; the password TextChanged handlers call this on a match.
    ''' </summary>
    Public Sub subEnableDisableSaveTestButtons()

        'Enable or disable the Save button depending 
        Select Case cmbDBType.Text

            ' An instance is optional for this type, so the port/instance box is not required
            ' here. Every other type, Unknown included, also requires that box to be non-empty.
            Case "Microsoft SQL Server"
                If cmbODBCDrivers.Text.Length > 0 And cmbDBType.Text.Length > 0 And txtODBCDatabaseServer.Text.Length > 0 And _
                    txtODBCDatabaseName.Text.Length > 0 And txtODBCConnection.Text.Length > 0 And txtODBCUserID.Text.Length > 0 And _
                     txtODBCPassword.Text.Length > 0 And txtODBCPassword.Text = txtODBCRetypePassword.Text Then
                    btnODBCSavePropertiesfile.Enabled = True
                    btnODBCTest.Enabled = True
                Else
                    btnODBCSavePropertiesfile.Enabled = False
                    btnODBCTest.Enabled = False
                End If
            Case Else
                If cmbODBCDrivers.Text.Length > 0 And cmbDBType.Text.Length > 0 And txtODBCDatabaseServer.Text.Length > 0 And
                    txtODBCPortOrSchema.Text.Length > 0 And txtODBCDatabaseName.Text.Length > 0 And txtODBCConnection.Text.Length > 0 And _
                    txtODBCUserID.Text.Length > 0 And txtODBCPassword.Text.Length > 0 And txtODBCPassword.Text = txtODBCRetypePassword.Text Then
                    btnODBCSavePropertiesfile.Enabled = True
                    btnODBCTest.Enabled = True
                Else
                    btnODBCSavePropertiesfile.Enabled = False
                    btnODBCTest.Enabled = False
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Applies the same rule to the Java tab and also requires a non-empty collector name. Both
    ''' password boxes must be non-empty, but whether they are equal is not part of this test; the
    ''' Java password TextChanged handlers turn both buttons off on a mismatch.
    ''' </summary>
    Public Sub subEnableDisableJDBCSaveButton()
        'Enable or disable the Save button depending 
        Select Case cmbJDBCDBType.Text

            ' Here the port box holds the optional instance, so it is left out of the test.
            Case "Microsoft SQL Server"
                If cmbJDBCDriver.Text.Length > 0 And cmbJDBCDBType.Text.Length > 0 And txtJDBCServer.Text.Length > 0 And _
                    txtJDBCDatabase.Text.Length > 0 And txtJDBCConnection.Text.Length > 0 And txtJDBCUserID.Text.Length > 0 And _
                    txtJDBCPassword.Text.Length > 0 And txtJDBCRetypePassword.Text.Length > 0 And txtCollectorName.Text.Length > 0 Then
                    btnJDBCSavePropertiesfile.Enabled = True
                    btnJDBCTestConnection.Enabled = True
                Else
                    btnJDBCSavePropertiesfile.Enabled = False
                    btnJDBCTestConnection.Enabled = False
                End If
            Case Else
                If cmbJDBCDriver.Text.Length > 0 And cmbJDBCDBType.Text.Length > 0 And txtJDBCServer.Text.Length > 0 And
                    txtJDBCPort.Text.Length > 0 And txtJDBCDatabase.Text.Length > 0 And txtJDBCConnection.Text.Length > 0 And _
                    txtJDBCUserID.Text.Length > 0 And txtJDBCPassword.Text.Length > 0 And txtJDBCRetypePassword.Text.Length > 0 And _
                    txtCollectorName.Text.Length > 0 Then
                    btnJDBCSavePropertiesfile.Enabled = True
                    btnJDBCTestConnection.Enabled = True
                Else
                    btnJDBCSavePropertiesfile.Enabled = False
                    btnJDBCTestConnection.Enabled = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Writes one properties file and returns "Success" or the exception message, which the callers
    ''' show to the user. Layout: root SolroVik, then ConnectionInfo with Driver and DBType (each
    ''' only when non-empty), Connection, UserID and Password, then CollectorInfo unless
    ''' strCollectorName is exactly the text Nothing. The Windows callers pass an empty driver,
    ''' because the driver is already inside the ODBC connection text. A file already at strXMLFile
    ''' is replaced.
    ''' </summary>
    Public Function fcnWritePropertiesFile(ByVal strXMLFile As String, ByVal strDriver As String, ByVal strConnection As String, ByVal strUserID As String, _
                                           ByVal strPassword As String, ByVal strDBType As String, Optional ByVal strCollectorName As String = "Nothing") As String
        Try
            logger4prop.Debug("Writing properties file")
            Dim writer As New XmlTextWriter(strXMLFile, System.Text.Encoding.UTF8)
            ' True writes standalone="yes" in the XML declaration.
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartElement("SolroVik")

            writer.WriteStartElement("ConnectionInfo")
            If strDriver.Length > 0 Then
                writer.WriteStartElement("Driver")
                writer.WriteString(strDriver)
                writer.WriteEndElement()
            End If
            ' DBType must come before Connection for subODBCReadPropertiesFile and
            ' subJDBCReadPropertiesFile, because both rely on the type being set when the
            ' connection parts arrive.
            If strDBType.Length > 0 Then
                writer.WriteStartElement("DBType")
                writer.WriteString(strDBType)
                writer.WriteEndElement()
            End If
            writer.WriteStartElement("Connection")
            writer.WriteString(strConnection)
            writer.WriteEndElement()
            writer.WriteStartElement("UserID")
            writer.WriteString(strUserID)
            writer.WriteEndElement()
            writer.WriteStartElement("Password")
            ' Only the value returned by fcnEncrypt is stored, and the readers reverse it with
            ' fcnDecrypt.
            writer.WriteString(clsCertInfo.fcnEncrypt(strPassword, logger4prop))
            writer.WriteEndElement()
            writer.WriteEndElement()
            ' Closes ConnectionInfo above, so CollectorInfo is a sibling under SolroVik.
            If strCollectorName <> "Nothing" Then
                ' An empty name is still written as an empty CollectorName element. Only the exact
                ' text Nothing leaves the element out.
                writer.WriteStartElement("CollectorInfo")
                writer.WriteStartElement("CollectorName")
                writer.WriteString(strCollectorName)
                writer.WriteEndElement()
                writer.WriteEndElement()
            End If
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
            ' The result is set by assigning to the function name, and callers compare it with the
            ' literal Success.
            fcnWritePropertiesFile = "Success"
        Catch ex As Exception
            logger4prop.Error("Error writing properties file: " & strXMLFile & ", " & ex.Message)
            fcnWritePropertiesFile = ex.Message
        End Try

    End Function


    ''' <summary>
    ''' Clears the Windows boxes before reading, so values from an earlier file or the defaults do
    ''' not survive where the new file has none. The driver and type combos are not cleared. The
    ''' filter shows only files named CertMgmt.properties.
    ''' </summary>
    Private Sub btnODBCReadPropertiesFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnODBCReadPropertiesFile.Click
        'Control the opening of the xml settings file into the form
        Dim strFileName As String            'XML file to open
        opendlgOpenFile.Filter = "Windows Properties file|CertMgmt.properties"
        If opendlgOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            subODBCClearFields()
            strFileName = opendlgOpenFile.FileName
            subODBCReadPropertiesFile(strFileName)
        End If

    End Sub

    ''' <summary>
    ''' Always writes to the application directory, whatever file was opened. The empty driver
    ''' argument and "Nothing" leave the Driver and CollectorInfo elements out of the Windows file.
    ''' </summary>
    Private Sub btnODBCSavePropertiesfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnODBCSavePropertiesfile.Click
        Dim strResult As String

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        lblStatus.Text = "Saving Windows properties file..."
        strResult = fcnWritePropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", "", txtODBCConnection.Text, txtODBCUserID.Text, _
                                           txtODBCPassword.Text, cmbDBType.Text, "Nothing")
        If strResult = "Success" Then
            MsgBox("Properties file saved!", MsgBoxStyle.OkOnly, "Save properties file")
            lblStatus.Text = "Windows properties file saved to application directory"
        Else
            MsgBox("Windows properties file save failed!" & vbNewLine & strResult, MsgBoxStyle.OkOnly, "Save Windows properties file")
        End If
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub
    Private Sub btnJDBCSavePropertiesfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJDBCSavePropertiesfile.Click
        Dim strResult As String

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        lblStatus.Text = "Saving Java properties file..."
        ' On success CollectorName.dat is deleted, because the collector name now lives in
        ' CertMgmtJ.properties. This leaves no second copy for the load, which reads the .dat file
        ' first.
        strResult = fcnWritePropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties", cmbJDBCDriver.Text, txtJDBCConnection.Text, _
                                           txtJDBCUserID.Text, txtJDBCPassword.Text, cmbJDBCDBType.Text, txtCollectorName.Text)
        If strResult = "Success" Then
            If File.Exists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                File.Delete(My.Application.Info.DirectoryPath & "\CollectorName.dat")
            End If


            MsgBox("Properties file saved!", MsgBoxStyle.OkOnly, "Save properties file")
            lblStatus.Text = "Java properties file saved to application directory"
        Else
            MsgBox("Java properties file save failed!" & vbNewLine & strResult, MsgBoxStyle.OkOnly, "Save Java properties file")
        End If
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Clearing each box fires its TextChanged handler, so the connection text is rebuilt and the
    ''' buttons are rechecked several times along the way. Save is forced off at the end. The driver
    ''' and type combos keep their text.
    ''' </summary>
    Public Sub subODBCClearFields()
        txtODBCDatabaseName.Clear()
        txtODBCDatabaseServer.Clear()
        txtODBCPortOrSchema.Clear()
        txtODBCConnection.Clear()
        txtODBCPassword.Clear()
        txtODBCRetypePassword.Clear()
        txtODBCUserID.Clear()
        txtODBCRetypePassword.BackColor = Color.White
        btnODBCSavePropertiesfile.Enabled = False
    End Sub
    ''' <summary>
    ''' Java counterpart of the Windows clear. The driver and type combos and the collector name
    ''' keep their values.
    ''' </summary>
    Public Sub subJDBCClearFields()
        txtJDBCDatabase.Clear()
        txtJDBCPort.Clear()
        txtJDBCServer.Clear()
        txtJDBCConnection.Clear()
        txtJDBCPassword.Clear()
        txtJDBCRetypePassword.Clear()
        txtJDBCUserID.Clear()
        txtJDBCRetypePassword.BackColor = Color.White
        btnJDBCSavePropertiesfile.Enabled = False
    End Sub


    ''' <summary>
    ''' Fills the combo with the installed ODBC drivers, each by the name that goes inside
    ''' Driver={…}. The driver manager is unixODBC, whose drivers are the sections of its
    ''' odbcinst.ini (in ODBCSYSINI when set, else /etc); the [ODBC] section holds the manager's own
    ''' options. Errors are only logged, because this runs while the form loads.
    ''' </summary>
    Public Sub subReadInstalledODBCDrivers(ByVal cmbDrivers As ComboBox)
        Dim strSection As String
        Try
            For Each strLine As String In File.ReadAllLines(If(Environment.GetEnvironmentVariable("ODBCSYSINI"), "/etc") & "/odbcinst.ini")
                strSection = strLine.Trim
                ' Only trimmed lines of the form [name] count, so key=value lines and other text
                ' are skipped. Substring strips the brackets, so [X] adds X.
                If strSection.StartsWith("[") And strSection.EndsWith("]") And UCase(strSection) <> "[ODBC]" Then
                    cmbDrivers.Items.Add(strSection.Substring(1, strSection.Length - 2))
                End If
            Next
        Catch ex As Exception
            logger4prop.Error("Error reading the installed ODBC drivers: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the driver list, sets the default database names, then loads files. CollectorName.dat
    ''' is read before CertMgmtJ.properties, so a name stored in the properties file wins.
    ''' </summary>
    Private Sub frmProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The open dialogs start in the application directory, where both save buttons write.
        opendlgOpenFile.InitialDirectory = My.Application.Info.DirectoryPath
        'Read currently installed ODBC drivers and display in combo box
        subReadInstalledODBCDrivers(cmbODBCDrivers)

        'Default database
        txtODBCDatabaseName.Text = "fenteno_certmgmt"
        ' These defaults fire the TextChanged handlers and start the connection text. A file read
        ' afterwards replaces them.
        txtJDBCDatabase.Text = "fenteno_certmgmt"


        ' check all the command-line args
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Each argument is handled in turn and compared case-insensitively. /JAVA and /WINDOWS
            ' each load one side and remove the other tab. Any other argument loads everything,
            ' the same as starting with no arguments.
            For Each arg As String In My.Application.CommandLineArgs
                Select Case UCase(arg)
                    Case "/JAVA"
                        'Load Java properties file if command line includes "java"
                        If File.Exists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                            subJDBCReadCollectorFile()
                        End If

                        If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties") Then
                            subJDBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties")
                        End If
                        ' Mono leaves the remaining page hidden when the selected page is removed.
                        TabControl1.SelectedTab = TabPage2
                        TabControl1.TabPages.Remove(TabPage1)
                    Case "/WINDOWS"
                        If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmt.properties") Then
                            subODBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties")
                        End If
                        TabControl1.TabPages.Remove(TabPage2)
                    Case Else
                        ' Same order as with no arguments: the collector file first, then both
                        ' properties files.
                        If File.Exists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                            subJDBCReadCollectorFile()
                        End If
                        If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmt.properties") Then
                            subODBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties")
                        End If
                        If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties") Then
                            subJDBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties")
                        End If
                End Select
            Next
        Else
            If File.Exists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                subJDBCReadCollectorFile()
            End If
            'If no command line arguments (launched from Start menu, etc) then read files (if they exist) into Form controls from both
            '.properties files
            If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmt.properties") Then
                subODBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties")
            End If
            If File.Exists(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties") Then
                subJDBCReadPropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties")
            End If
        End If
   End Sub



    ''' <summary>
    ''' Select Case True takes the first test that matches, and Contains is case-sensitive, so a
    ''' name containing both Oracle and MySQL counts as Oracle. Each known type sets its default
    ''' port, and the SQL Server type clears the box for the optional instance. An unrecognised name
    ''' sets the type to Unknown and keeps the port.
    ''' </summary>
    Private Sub cmbODBCDrivers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbODBCDrivers.SelectedIndexChanged
        Select Case True
            Case cmbODBCDrivers.Text.Contains("Oracle")
                cmbDBType.Text = "Oracle"
                txtODBCPortOrSchema.Text = "1521"
            Case cmbODBCDrivers.Text.Contains("MySQL")
                cmbDBType.Text = "MySQL"
                txtODBCPortOrSchema.Text = "3306"
            Case cmbODBCDrivers.Text.Contains("SQL Server")
                cmbDBType.Text = "Microsoft SQL Server"
                txtODBCPortOrSchema.Text = ""
            Case Else
                cmbDBType.Text = "Unknown"
        End Select
        ' Rebuilt after the type and port are set, so the new driver name and default port appear
        ' in the connection text.
        subCreateODBCDatabaseConnection()
        subEnableDisableSaveTestButtons()

    End Sub

    ''' <summary>
    ''' Builds txtODBCConnection from the driver and the parts, in the forms
    ''' subODBCReadPropertiesFile splits again. With driver D, server h, port 1521 or 3306, instance
    ''' i and database db: Oracle gives Driver={D};dbq=h:1521/db, MySQL gives
    ''' Driver={D};Server=h;Database=db;Port=3306, and the SQL Server type gives
    ''' Driver={D};Server=h\i;Database=db. Empty parts are left out. Any other type leaves the text
    ''' as it was. Each append fires txtODBCConnection_TextChanged.
    ''' </summary>
    Public Sub subCreateODBCDatabaseConnection()
        'Configure database connection string based on Driver selected
        lblStatus.Text = ""
        Select Case True

            Case cmbDBType.Text = "Oracle"
                txtODBCConnection.Text = "Driver={" + cmbODBCDrivers.Text.Trim + "}"

                If txtODBCDatabaseServer.Text.Length > 0 Then
                    txtODBCConnection.Text += ";dbq=" + txtODBCDatabaseServer.Text.Trim
                End If
                If txtODBCPortOrSchema.Text.Length > 0 Then
                    txtODBCConnection.Text += ":" + txtODBCPortOrSchema.Text.Trim
                End If
                If txtODBCDatabaseName.Text.Length > 0 Then
                    txtODBCConnection.Text += "/" + txtODBCDatabaseName.Text.Trim
                End If
            Case cmbDBType.Text = "MySQL"
                txtODBCConnection.Text = "Driver={" + cmbODBCDrivers.Text.Trim + "}"
                If txtODBCDatabaseServer.Text.Length > 0 Then
                    txtODBCConnection.Text += ";Server=" + txtODBCDatabaseServer.Text.Trim
                End If
                If txtODBCDatabaseName.Text.Length > 0 Then
                    txtODBCConnection.Text += ";Database=" + txtODBCDatabaseName.Text.Trim
                End If
                If txtODBCPortOrSchema.Text.Length > 0 Then
                    txtODBCConnection.Text += ";Port=" + txtODBCPortOrSchema.Text.Trim
                End If
            Case cmbDBType.Text = "Microsoft SQL Server"
                txtODBCConnection.Text = "Driver={" + cmbODBCDrivers.Text.Trim + "}"
                If txtODBCDatabaseServer.Text.Length > 0 Then
                    txtODBCConnection.Text += ";Server=" + txtODBCDatabaseServer.Text.Trim
                End If
                If txtODBCPortOrSchema.Text.Length > 0 Then
                    txtODBCConnection.Text += "\" + txtODBCPortOrSchema.Text.Trim
                End If
                If txtODBCDatabaseName.Text.Length > 0 Then
                    txtODBCConnection.Text += ";Database=" + txtODBCDatabaseName.Text.Trim
                End If

        End Select

    End Sub
    ''' <summary>
    ''' The driver name sets the type, the label of the shared port/instance box, and that box's
    ''' default. Each call resets txtJDBCPort, so it runs on a change of driver only; server,
    ''' database and port edits rebuild the connection text alone.
    ''' </summary>
    Public Sub subCreateJDBCDatabaseConnection()
        'If Microsoft SQL Server:  Driver:  com.microsoft.sqlserver.jdbc.SQLServerDriver 
        '                          Connection:  jdbc:sqlserver://localhost;databaseName=fenteno_certmgmt
        'If MySQL:  Driver:  com.mysql.jdbc.Driver 
        '           Connection:  jdbc:mysql://localhost:3306/fenteno_certmgmt  
        'By default, the Microsoft JDBC driver opens the connection using port 1433 on the server that SQL Server is running on.

        'Configure database connection string based on Driver selected

        ' Driver:  java.sql.Driver
        '   Oracle default port: 1521
        Select Case True
            ' The tests run in order on the lower-cased driver name, and the first match wins.
            ' Setting cmbJDBCDBType.Text fires its TextChanged handler, which already rebuilds the
            ' string from the old port.
            Case cmbJDBCDriver.Text.ToLower.Contains("mysql")
                cmbJDBCDBType.Text = "MySQL"
                lblInstanceOrPort.Text = "Database Port:"
                txtJDBCPort.Text = "3306"
            Case cmbJDBCDriver.Text.ToLower.Contains("microsoft")
                cmbJDBCDBType.Text = "Microsoft SQL Server"
                lblInstanceOrPort.Text = "(Optional) Instance:"
                txtJDBCPort.Text = ""
            ' A driver name containing java.sql is taken as the Oracle type, with its default
            ' port.
            Case cmbJDBCDriver.Text.ToLower.Contains("java.sql")
                cmbJDBCDBType.Text = "Oracle"
                lblInstanceOrPort.Text = "Database Port:"
                txtJDBCPort.Text = "1521"
            Case Else
                cmbJDBCDBType.Text = "Unknown"
                lblInstanceOrPort.Text = "Database Port:"
                txtJDBCPort.Text = ""
        End Select
        ' Called directly so the string is also rebuilt when neither the type text nor the port
        ' text changed and so no handler fired.
        subCreateJDBCConnectionString()

    End Sub

    Public Sub subCreateJDBCConnectionString()
        txtJDBCConnection.Clear()
        Select Case True
            Case cmbJDBCDBType.Text = "MySQL"
                ' With an empty server the prefix is skipped, and the port or database part starts
                ' the text.
                If txtJDBCServer.Text.Length > 0 Then
                    txtJDBCConnection.Text = "jdbc:mysql://" + txtJDBCServer.Text
                End If
                If txtJDBCPort.Text.Length > 0 Then
                    txtJDBCConnection.Text += ":" + txtJDBCPort.Text
                End If
                If txtJDBCDatabase.Text.Length > 0 Then
                    txtJDBCConnection.Text += "/" + txtJDBCDatabase.Text
                End If
            Case cmbJDBCDBType.Text = "Microsoft SQL Server"
                If txtJDBCServer.Text.Length > 0 Then
                    txtJDBCConnection.Text = "jdbc:sqlserver://" + txtJDBCServer.Text
                End If
                If txtJDBCPort.Text.Length > 0 Then
                    txtJDBCConnection.Text += ";instanceName=" + txtJDBCPort.Text
                End If
                If txtJDBCDatabase.Text.Length > 0 Then
                    txtJDBCConnection.Text += ";databaseName=" + txtJDBCDatabase.Text
                End If
            Case cmbJDBCDBType.Text = "Oracle"
                If txtJDBCServer.Text.Length > 0 Then
                    txtJDBCConnection.Text = "jdbc:oracle:thin:@//" + txtJDBCServer.Text
                End If
                If txtJDBCPort.Text.Length > 0 Then
                    txtJDBCConnection.Text += ":" + txtJDBCPort.Text
                End If
                If txtJDBCDatabase.Text.Length > 0 Then
                    txtJDBCConnection.Text += "/" + txtJDBCDatabase.Text
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Each Windows part box rebuilds the connection text before rechecking the buttons. The order
    ''' matters because the check reads the rebuilt text.
    ''' </summary>
    Private Sub txtODBCDatabaseServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCDatabaseServer.TextChanged
        subCreateODBCDatabaseConnection()
        subEnableDisableSaveTestButtons()
    End Sub

    Private Sub txtODBCDatabaseName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCDatabaseName.TextChanged
        subCreateODBCDatabaseConnection()
        subEnableDisableSaveTestButtons()
    End Sub

    ''' <summary>
    ''' A new driver resets the type, the label and the port through subCreateJDBCDatabaseConnection
    ''' before the buttons are rechecked.
    ''' </summary>
    Private Sub cmbJDBCDriver_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbJDBCDriver.SelectedIndexChanged
        subCreateJDBCDatabaseConnection()
        subEnableDisableJDBCSaveButton()
    End Sub

    ''' <summary>
    ''' Server, database and port edits rebuild only the string, so a port the user typed is kept.
    ''' </summary>
    Private Sub txtJDBCServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJDBCServer.TextChanged
        subCreateJDBCConnectionString()
        subEnableDisableJDBCSaveButton()
    End Sub

    Private Sub txtJDBCDatabase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJDBCDatabase.TextChanged
        subCreateJDBCConnectionString()
        subEnableDisableJDBCSaveButton()
    End Sub
    ''' <summary>
    ''' Java counterpart of the Windows open button. The default database is cleared as well, so a
    ''' file without a database leaves that box empty.
    ''' </summary>
    Private Sub btnJDBCReadPropertiesFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJDBCReadPropertiesFile.Click
        'Control the opening of the xml settings file into the form
        Dim strFileName As String            'XML file to open

        opendlgOpenFile.Filter = "Java Properties file|CertMgmtJ.properties"
        If opendlgOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            subJDBCClearFields()
            strFileName = opendlgOpenFile.FileName
            subJDBCReadPropertiesFile(strFileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes CollectorName.dat with the same SolroVik/CollectorInfo layout that
    ''' subJDBCReadCollectorFile reads. The CollectorName element is omitted when the box is empty.
    ''' Failures are only logged.
    ''' </summary>
    Public Sub subWriteAgentNameFile()
        Try
            logger4prop.Debug("Writing properties file")
            ' Replaces any existing CollectorName.dat. Only the collector name is written to it,
            ' with no connection or password.
            Dim writer As New XmlTextWriter(My.Application.Info.DirectoryPath & "\" & "CollectorName.dat", System.Text.Encoding.UTF8)
            writer.WriteStartDocument(True)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartElement("SolroVik")

            writer.WriteStartElement("CollectorInfo")
            If txtCollectorName.Text.Length > 0 Then
                writer.WriteStartElement("CollectorName")
                writer.WriteString(txtCollectorName.Text)
                writer.WriteEndElement()
            End If
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
        Catch ex As Exception
            logger4prop.Error("Error writing properties file: " & My.Application.Info.DirectoryPath & "\CollectorName.dat" & _
                          ", " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the collector name from CollectorName.dat. A missing or malformed file is only
    ''' logged, so the form still opens without a message box.
    ''' </summary>
    Public Sub subJDBCReadCollectorFile()
        Dim xmldoc As New Xml.XmlDocument
        Dim xmlnode2 As Xml.XmlNodeList
        Dim node, childnode As Xml.XmlNode
        Dim strFileName As String
        strFileName = My.Application.Info.DirectoryPath + "\CollectorName.dat"

        Try
            logger4prop.Debug("Reading JDBC properties file")
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(strFileName)
            xmlnode2 = xmldoc.SelectNodes("SolroVik/CollectorInfo")
            For Each node In xmlnode2
                ' read child nodes
                For Each childnode In node.ChildNodes
                    Select Case UCase(childnode.LocalName)
                        Case "COLLECTORNAME"
                            txtCollectorName.Text = childnode.InnerText.Trim
                    End Select
                Next
            Next
            ' Set even when the file has no CollectorName element.
            lblStatus.Text = "File loaded"
        Catch ex As Exception

            logger4prop.Error("Error reading properties file: " & strFileName & ", " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets which Windows boxes can be used, and the labels of the port and database boxes, for the
    ''' chosen type. Known types enable every box, and any other type disables them. The direct Save
    ''' setting is then overridden by subEnableDisableSaveTestButtons, so Save ends up on only when
    ''' that check passes.
    ''' </summary>
    Private Sub cmbDBType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDBType.SelectedIndexChanged
        Select Case True
            Case cmbDBType.Text = "Oracle"
                txtODBCDatabaseName.Enabled = True
                txtODBCDatabaseServer.Enabled = True
                txtODBCPassword.Enabled = True
                txtODBCUserID.Enabled = True
                txtODBCConnection.Enabled = True
                txtODBCPortOrSchema.Enabled = True
                btnODBCSavePropertiesfile.Enabled = True
                lblODBCInstanceOrPort.Text = "Oracle Port:"
                lblODBCDBName.Text = "Oracle Database:"
            Case cmbDBType.Text = "Microsoft SQL Server"
                txtODBCDatabaseName.Enabled = True
                txtODBCDatabaseServer.Enabled = True
                txtODBCPassword.Enabled = True
                txtODBCUserID.Enabled = True
                txtODBCConnection.Enabled = True
                txtODBCPortOrSchema.Enabled = True
                btnODBCSavePropertiesfile.Enabled = True
                lblODBCInstanceOrPort.Text = "(Optional) Instance:"
                lblODBCDBName.Text = "MSSQL Database:"
            Case cmbDBType.Text = "MySQL"
                txtODBCDatabaseName.Enabled = True
                txtODBCDatabaseServer.Enabled = True
                txtODBCPassword.Enabled = True
                txtODBCUserID.Enabled = True
                txtODBCConnection.Enabled = True
                txtODBCPortOrSchema.Enabled = True
                btnODBCSavePropertiesfile.Enabled = True
                lblODBCInstanceOrPort.Text = "MySQL Port:"
                lblODBCDBName.Text = "MySQL Database:"
            Case Else

                txtODBCConnection.Enabled = False
                txtODBCDatabaseName.Enabled = False
                txtODBCDatabaseServer.Enabled = False
                txtODBCPassword.Enabled = False
                txtODBCPortOrSchema.Enabled = False
                txtODBCUserID.Enabled = False
                btnODBCSavePropertiesfile.Enabled = False
        End Select
        ' Rebuilt before the check, because the type decides the form of the connection text the
        ' check reads.
        subCreateODBCDatabaseConnection()
        subEnableDisableSaveTestButtons()
    End Sub

    ''' <summary>
    ''' This box also holds the SQL Server instance, which is joined to the server with '\' instead
    ''' of ':'.
    ''' </summary>
    Private Sub txtODBCPortOrSchema_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCPortOrSchema.TextChanged
        subCreateODBCDatabaseConnection()
        subEnableDisableSaveTestButtons()
    End Sub

    ''' <summary>
    ''' Any type change rebuilds the string, including one made by subCreateJDBCDatabaseConnection
    ''' or by reading DBType from a file. A type outside the three known forms leaves it empty.
    ''' </summary>
    Private Sub cmbJDBCDBType_TextChanged(sender As Object, e As EventArgs) Handles cmbJDBCDBType.TextChanged

        subCreateJDBCConnectionString()
    End Sub

    ''' <summary>
    ''' A mismatch turns both buttons off at once. A match defers to the full check, so other empty
    ''' boxes still keep the buttons off. The retype box turns pink or light green to show the
    ''' state.
    ''' </summary>
    Private Sub txtODBCPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCPassword.TextChanged
        'Check to see if password and retype password match
        If Not txtODBCPassword.Text = txtODBCRetypePassword.Text Then
            lblStatus.Text = "Passwords do not match"
            txtODBCRetypePassword.BackColor = Color.Pink
            btnODBCSavePropertiesfile.Enabled = False
            btnODBCTest.Enabled = False
        Else
            lblStatus.Text = "Passwords match!"
            txtODBCRetypePassword.BackColor = Color.LightGreen
            subEnableDisableSaveTestButtons()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the password handler, so an edit of either box re-evaluates the pair.
    ''' </summary>
    Private Sub txtODBCRetypePassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtODBCRetypePassword.TextChanged
        'Check to see if password and retype password match
        If Not txtODBCPassword.Text = txtODBCRetypePassword.Text Then
            lblStatus.Text = "Passwords do not match"
            txtODBCRetypePassword.BackColor = Color.Pink
            btnODBCSavePropertiesfile.Enabled = False
            btnODBCTest.Enabled = False
        Else
            lblStatus.Text = "Passwords match!"
            txtODBCRetypePassword.BackColor = Color.LightGreen
            subEnableDisableSaveTestButtons()
        End If
    End Sub

    ''' <summary>
    ''' For the Java pair the match is tested only in this handler and the retype handler, because
    ''' subEnableDisableJDBCSaveButton does not compare the two texts.
    ''' </summary>
    Private Sub txtJDBCPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJDBCPassword.TextChanged
        'Check to see if password and retype password match
        If Not txtJDBCPassword.Text = txtJDBCRetypePassword.Text Then
            lblStatus.Text = "Passwords do not match"
            txtJDBCRetypePassword.BackColor = Color.Pink
            btnJDBCSavePropertiesfile.Enabled = False
            btnJDBCTestConnection.Enabled = False
        Else
            lblStatus.Text = "Passwords match!"
            txtJDBCRetypePassword.BackColor = Color.LightGreen
            subEnableDisableJDBCSaveButton()
        End If
    End Sub

    Private Sub txtJDBCRetypePassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJDBCRetypePassword.TextChanged
        If Not txtJDBCPassword.Text = txtJDBCRetypePassword.Text Then
            lblStatus.Text = "Passwords do not match"
            txtJDBCRetypePassword.BackColor = Color.Pink
            btnJDBCSavePropertiesfile.Enabled = False
            btnJDBCTestConnection.Enabled = False
        Else
            lblStatus.Text = "Passwords match!"
            txtJDBCRetypePassword.BackColor = Color.LightGreen
            subEnableDisableJDBCSaveButton()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter presses the Save button of the tab that was entered.
    ''' </summary>
    Private Sub TabPage1_Enter(sender As Object, e As EventArgs) Handles TabPage1.Enter
        Me.AcceptButton = btnODBCSavePropertiesfile


    End Sub

    Private Sub TabPage2_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter
        Me.AcceptButton = btnJDBCSavePropertiesfile
    End Sub

    ''' <summary>
    ''' On this tab the port box also holds the SQL Server instance, which is written as
    ''' ;instanceName=.
    ''' </summary>
    Private Sub txtJDBCPort_TextChanged(sender As Object, e As EventArgs) Handles txtJDBCPort.TextChanged
        subCreateJDBCConnectionString()
        subEnableDisableJDBCSaveButton()
    End Sub

    ''' <summary>
    ''' Writes CertMgmt.properties first, exactly as Save does, then tests the connection. If the
    ''' write fails, no test runs.
    ''' </summary>
    Private Sub btnODBCTest_Click(sender As System.Object, e As System.EventArgs) Handles btnODBCTest.Click
        Dim strResult As String

        lblStatus.Text = "Saving Windows properties file..."
        strResult = fcnWritePropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmt.properties", "", txtODBCConnection.Text, txtODBCUserID.Text, _
                                           txtODBCPassword.Text, cmbDBType.Text, "Nothing")
        If strResult = "Success" Then
            lblStatus.Text = "Windows properties file saved to application directory"
            subTestDBConnection()
        Else
            MsgBox("Unable to save properties file and test connection!" & vbNewLine & strResult,
                   MsgBoxStyle.OkOnly, "Test Connection")
        End If

    End Sub
    ''' <summary>
    ''' Opens an ODBC connection from the form's boxes, not from the saved file, and shows the
    ''' result in a message box. The builder parses the key=value pairs of the connection text and
    ''' adds or replaces Uid and Pwd. This keeps the credentials out of the connection text box and
    ''' out of the file's Connection element.
    ''' </summary>
    Public Sub subTestDBConnection()

        Dim cn As OdbcConnection = Nothing

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        lblStatus.Text = "Testing connection..."
        ' Lets the status text and wait cursor paint before Open blocks the UI thread.
        Application.DoEvents()

        If txtODBCConnection.Text.Length > 0 Then

            Dim builder As New OdbcConnectionStringBuilder(txtODBCConnection.Text)
            builder("Uid") = txtODBCUserID.Text
            builder("Pwd") = txtODBCPassword.Text
            cn = New OdbcConnection(builder.ConnectionString)

            Try
                cn.Open()
                MsgBox("Connection Succeeded!", MsgBoxStyle.OkOnly, "Test Connection")
                cn.Close()
                cn.Dispose()
            Catch ex As Exception
                cn.Dispose()
                MsgBox("Connection failed! Error: " + ex.Message, MsgBoxStyle.OkOnly, "Test Connection")
            End Try
        Else
            MsgBox("You must supply all configuration information before testing", MsgBoxStyle.OkOnly, "Test Connection")
        End If
        ' Set whatever the outcome, including the case of an empty connection text.
        lblStatus.Text = "Test complete"
        Me.Cursor = Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Connection, user ID and collector name edits only recheck the buttons and rebuild nothing.
    ''' </summary>
    Private Sub txtODBCConnection_TextChanged(sender As Object, e As EventArgs) Handles txtODBCConnection.TextChanged
        subEnableDisableSaveTestButtons()
    End Sub

    Private Sub txtODBCUserID_TextChanged(sender As Object, e As EventArgs) Handles txtODBCUserID.TextChanged
        subEnableDisableSaveTestButtons()
    End Sub

    Private Sub cmbJDBCDBType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbJDBCDBType.SelectedIndexChanged
        'Call every time it resets the connection string
        subEnableDisableJDBCSaveButton()
    End Sub

    Private Sub txtJDBCConnection_TextChanged(sender As Object, e As EventArgs) Handles txtJDBCConnection.TextChanged
        'Call every time it resets the connection string (sometimes text box will be blank for a second)
        subEnableDisableJDBCSaveButton()

    End Sub

    Private Sub txtJDBCUserID_TextChanged(sender As Object, e As EventArgs) Handles txtJDBCUserID.TextChanged
        subEnableDisableJDBCSaveButton()
    End Sub

    ''' <summary>
    ''' The collector name is required only on the Java tab.
    ''' </summary>
    Private Sub txtCollectorName_TextChanged(sender As Object, e As EventArgs) Handles txtCollectorName.TextChanged
        subEnableDisableJDBCSaveButton()
    End Sub

    ''' <summary>
    ''' Saves CertMgmtJ.properties and deletes CollectorName.dat as Save does, then runs java -jar
    ''' connectiontest.jar and waits for it to finish, with the UI blocked and the wait cursor
    ''' shown.
    ''' </summary>
    Private Sub btnJDBCTestConnection_Click(sender As Object, e As EventArgs) Handles btnJDBCTestConnection.Click
        'run connectiontest.jar and test database connection defined in CertMgmtJ.properties file

        Dim strOutput As String

        ' Makes the relative jar path resolve against the application directory, because the
        ' process is started without a working directory of its own.
        ChDir(My.Application.Info.DirectoryPath)

        Dim startInfo As ProcessStartInfo = New ProcessStartInfo("java", "-jar connectiontest.jar")

        Dim newProcess As New Process()


        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        'Before running the connection test, save CertMgmtJ.properties and remove CollectorName.dat
        Dim strResult As String = fcnWritePropertiesFile(My.Application.Info.DirectoryPath & "\CertMgmtJ.properties", cmbJDBCDriver.Text, txtJDBCConnection.Text, _
                                               txtJDBCUserID.Text, txtJDBCPassword.Text, cmbJDBCDBType.Text, txtCollectorName.Text)
        If strResult = "Success" Then
            If File.Exists(My.Application.Info.DirectoryPath & "\CollectorName.dat") Then
                File.Delete(My.Application.Info.DirectoryPath & "\CollectorName.dat")
            End If
            lblStatus.Text = "Java properties file saved to application directory"
            Try
                newProcess.StartInfo = startInfo
                ' startInfo is the same object already assigned to StartInfo, so these settings
                ' still apply when Start runs.
                startInfo.CreateNoWindow = True
                startInfo.UseShellExecute = False
                startInfo.RedirectStandardError = True
                startInfo.ErrorDialog = True
                newProcess.Start()
                ' Standard error is read to the end before WaitForExit, because waiting first
                ' could stall once the child fills the pipe.
                strOutput = newProcess.StandardError.ReadToEnd
                newProcess.WaitForExit()
                ' Only a positive exit code is reported, together with the jar's standard-error
                ' text. A run that succeeds shows no message, only the restored cursor.
                If newProcess.ExitCode > 0 Then
                    MsgBox("There was an error executing " + startInfo.FileName + ": " + strOutput, MsgBoxStyle.Exclamation,
                           "Test Java Connection")
                End If
            Catch ex As Exception
                MsgBox("There was an error executing " + startInfo.FileName + ": " + ex.Message, MsgBoxStyle.Exclamation, "Test Java Connection")
            End Try
        Else
            MsgBox("Unable to save Java properties file and test connection!" & vbNewLine & strResult,
                   MsgBoxStyle.Exclamation, "Test Java Connection")
        End If
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

End Class
