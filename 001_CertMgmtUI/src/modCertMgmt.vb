''' <summary>
''' Shared helpers for the certificate management UI: database lookups that fill list controls and
''' map owner names to IDs, a registration check, CSV export of grid contents, and IPv4 range
''' expansion. Every database routine opens a connection through clsCertInfo into the module-level
''' connDB, runs its query, and closes the connection in a Finally block. Because they all use that
''' one field, these routines must not overlap. Failures are logged through logger rather than
''' thrown, so callers get default results such as 0, Nothing or an unchanged control. The CSV
''' routines write to file number 1, which the caller must open beforehand and close afterwards,
''' writing headers before rows.
''' </summary>
Module modCertMgmt

    ''' <summary>
    ''' Single shared instance used by every database and host lookup below to open, query and close
    ''' connections.
    ''' </summary>
    Public clsCertInfo As New clsCertificateClasses.clsSecurity
    Public strHostTypes() = {"Windows Certificate Store", "Java Keystore", "URL"}
    Public strAgentTypes() = {"Windows Service", "Java"}
    Public iStartNotify As Integer = 90
    Public bLoading As Boolean = False
    Public lngEval As Long

    ''' <summary>
    ''' Set only by fcnCheckRegistration, which resets it to False at the start of each check and
    ''' sets it True only when the stored value matches.
    ''' </summary>
    Public bRegistered As Boolean

    'Company props
    Public strCompanyName As String = "ExampleSoft"
    Public strEmailContact As String = "support@examplesoft.example"
    Public strCompanyWebSite As String = "http://www.examplesoft.example"

    'db vars
    Dim connDB As Odbc.OdbcConnection = Nothing

    'dates

    Public strShortDatePattern As String = System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat.ShortDatePattern
    Public strLongTimePattern As String = System.Globalization.CultureInfo.CurrentUICulture.DateTimeFormat.LongTimePattern
    ''' <summary>
    ''' Date-and-time format built from the current UI culture when the module initialises: the
    ''' short date pattern, a space, then the long time pattern.
    ''' </summary>
    Public strDateTimePattern As String = strShortDatePattern & " " & strLongTimePattern

    'logging
    Public logger As log4net.ILog = log4net.LogManager.GetLogger("CertMgmt")

    Public Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Always accept
        Return True
    End Function


    ''' <summary>
    ''' Looks up an owner's numeric ID by exact name. Single quotes in the name are doubled so it
    ''' stays a valid SQL string literal. Returns 0, the Long default from Nothing, when no row
    ''' matches, when the connection is not open, or when an error is logged.
    ''' </summary>
    Public Function fcnGetOwnerID(ByVal strOwnerName As String) As Long

        Dim lngOwnerID As Long = Nothing

        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                ' The connection state is compared by name, so any state other than Open skips the
                ' query and leaves the default result.
                If connDB.State.ToString = "Open" Then
                    Dim dtCheckFile As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_GUID from fenteno_Owner Where fenteno_owner_Name='" & Replace(strOwnerName, "'", "''") & "'", logger)
                    If dtCheckFile.Rows.Count > 0 Then
                        lngOwnerID = CLng(dtCheckFile.Rows(0).Item("fenteno_owner_GUID"))
                    Else
                        lngOwnerID = Nothing
                    End If
                    dtCheckFile.Dispose()
                    dtCheckFile = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error getting owner id.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

        Return lngOwnerID

    End Function

    ''' <summary>
    ''' Does the reverse of fcnGetOwnerID. The ID is a Long, so it is concatenated into the query
    ''' without quoting. Returns Nothing when no owner has that ID or when an error is logged.
    ''' </summary>
    Public Function fcnGetOwnerName(ByVal lngOwnerID As Long) As String

        Dim strOwnerName As String = Nothing
        Try
            connDB = clsCertInfo.fcnOpenDBConnection(logger)
            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then
                    Dim dtCheckFile As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_Name from fenteno_Owner Where fenteno_owner_GUID=" & lngOwnerID, logger)
                    If dtCheckFile.Rows.Count > 0 Then
                        strOwnerName = CStr(dtCheckFile.Rows(0).Item("fenteno_owner_Name"))
                    Else
                        strOwnerName = Nothing
                    End If
                    dtCheckFile.Dispose()
                    dtCheckFile = Nothing
                End If
            End If
        Catch ex As Exception
            logger.Error("Error getting owner name.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

        Return strOwnerName

    End Function

    ''' <summary>
    ''' Refills a list-style control with agent names. The control is late-bound, so anything with
    ''' Items.Clear and Items.Add works. The default "All" lists every agent; any other value lists
    ''' only agents whose type matches exactly, with quotes doubled. The control is cleared only
    ''' after the connection opens, so a connection failure leaves its old contents in place.
    ''' </summary>
    Public Sub subGetAllAgents(ByRef objAgent As Object, Optional ByVal strAgentType As String = "All")

        Try
            'open connection
            connDB = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then

                    objAgent.Items.Clear()

                    Dim dtSearchResults As DataTable
                    If strAgentType = "All" Then
                        dtSearchResults = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_agent_Server_Agent from fenteno_agent", logger)
                    Else
                        dtSearchResults = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_agent_Server_Agent from fenteno_agent where fenteno_agent_Type='" & Replace(strAgentType, "'", "''") & "'", logger)
                    End If
                    If Not IsNothing(dtSearchResults) Then
                        If dtSearchResults.Rows.Count > 0 Then
                            'add each agent to the list
                            For Each rowResults As DataRow In dtSearchResults.Rows
                                objAgent.Items.Add(rowResults("fenteno_agent_Server_Agent"))
                            Next
                        End If
                        dtSearchResults.Dispose()
                        dtSearchResults = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            logger.Error("Error getting agents.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refills a late-bound list control with every host name. As with agents, the old items stay
    ''' if the connection does not open.
    ''' </summary>
    Public Sub subGetAllHosts(ByRef objHost As Object)

        Try
            'open connection
            connDB = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then

                    objHost.Items.Clear()

                    Dim dtSearchResults As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_host_Name from fenteno_host", logger)
                    If Not IsNothing(dtSearchResults) Then
                        If dtSearchResults.Rows.Count > 0 Then
                            'add each host to the list
                            For Each rowResults As DataRow In dtSearchResults.Rows
                                objHost.Items.Add(rowResults("fenteno_host_Name"))
                            Next
                        End If
                        dtSearchResults.Dispose()
                        dtSearchResults = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving hosts.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Refills the owner control with every owner name, optionally preceded by an empty entry so
    ''' that no owner need be chosen. The blank entry is added only when at least one owner exists.
    ''' Afterwards it asks frmManageCertificates to repopulate its owner view, even when the query
    ''' returned no rows.
    ''' </summary>
    Public Sub subGetAllOwners(ByRef objOwners As Object, Optional ByVal bAddBlank As Boolean = True)

        Try
            'open connection
            connDB = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then

                    objOwners.Items.Clear()

                    Dim dtSearchResults As DataTable = clsCertInfo.fcnPullDataFromDB(connDB, "Select fenteno_owner_Name from fenteno_Owner", logger)
                    If Not IsNothing(dtSearchResults) Then
                        If dtSearchResults.Rows.Count > 0 Then
                            'need to add a blank spot
                            If bAddBlank Then objOwners.items.add("")
                            'add each owner to the list
                            For Each rowResults As DataRow In dtSearchResults.Rows
                                objOwners.Items.Add(rowResults("fenteno_owner_Name"))
                            Next
                        End If
                        dtSearchResults.Dispose()
                        dtSearchResults = Nothing
                    End If

                    frmManageCertificates.subPopulateOwnerView()
                End If
            End If
        Catch ex As Exception
            logger.Error("Error retrieving Owners.", ex)
        Finally
            If Not IsNothing(connDB) Then
                clsCertInfo.subCloseDBConnection(connDB, logger)
            End If
        End Try

    End Sub

    Public Sub subProcessRecords(ByVal strHostName As String)

        Dim strRecords() As String

        strRecords = strHostName.Split(",")

        For Each strRecord As String In strRecords
            Dim strOneHostArray() As String
            strOneHostArray = strRecord.Split("-")

            If strOneHostArray.Count = 1 Then
                MsgBox(clsCertInfo.fcnGetHostNameFromIP(strOneHostArray(0), logger))
            Else
                Dim lstIP As List(Of String) = fcnGetIPAddressRange(strOneHostArray(0), strOneHostArray(1))
                For intCounter As Integer = 0 To lstIP.Count - 1
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resolves an address or name to its host name through DNS. Lookup failures propagate to the
    ''' caller as exceptions.
    ''' </summary>
    Public Function fcnGetHostNameFromIP_old(ByRef strIP As String) As String

        Dim ipHost As System.Net.IPHostEntry
        ipHost = System.Net.Dns.GetHostEntry(strIP)
        Return ipHost.HostName

    End Function

    Public Function fcnGetIPAddressRange(ByVal strStartAddress As String, ByVal strEndAddress As String) As List(Of String)

        Dim lstAddresses As List(Of String)
        Dim strOctets() As String
        Dim strIP As String
        Dim intCounter As Integer

        strOctets = strStartAddress.Split(".")

        strIP = ""

        For intCounter = 0 To strOctets.Count - 2
            strIP = strIP & strOctets(intCounter) & "."
        Next

        lstAddresses = New List(Of String)
        ' Int converts both text values to numbers. The end must therefore be a plain number, not
        ' a full dotted address.
        For intCounter = [Int](strOctets(strOctets.Count - 1)) To [Int](strEndAddress) Step 1
            lstAddresses.Add(strIP & intCounter)
        Next

        Return lstAddresses

    End Function

    ''' <summary>
    ''' Reads the stored registration value, classifies it, sets bRegistered, and returns a status
    ''' message for the caller. If no value is stored, it writes the number of days from
    ''' clsCertInfo.STARTDATE to today. "Failed" reports a read error, and any other value that
    ''' differs from REGISTRATIONVALUE means evaluation. An exact match marks the program registered
    ''' and disables the registration menu. Returns Nothing if the connection cannot be opened or an
    ''' exception is logged.
    ''' </summary>
    Public Function fcnCheckRegistration()

        Dim strResponse As String = Nothing
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        'initially set the registered to false
        bRegistered = False

        Try
            'open connection
            connDB = clsCertInfo.fcnOpenDBConnection(logger)

            If Not IsNothing(connDB) Then
                If connDB.State.ToString = "Open" Then

                    Dim strRegistrationValue As String = clsCertInfo.fcnReadCertMgmtRegistrationInformation(connDB, logger)
                    Select Case strRegistrationValue
                        Case Nothing
                            'Not Found
                            clsCertInfo.subWriteCertMgmtRegistrationInformation(connDB, DateDiff("d", clsCertInfo.STARTDATE, Format(Now(), "Short Date")), logger)

                            strResponse = "Show registration form: Set evaluation to 90 days"
                            logger.Debug("Show registration form: Set evaluation to 90 days")
                        Case "Failed"
                            logger.Error("Failed to retrieve registration value")
                            strResponse = "Show registration form: Failed to retrieve registration value"
                        ' Case order matters: Nothing and "Failed" are tested first, otherwise
                        ' both would fall into this catch-all mismatch branch.
                        Case Is <> clsCertInfo.REGISTRATIONVALUE
                            'Is not currently registered
                            'Unregistered

                            strResponse = "Show registration form: Evaluation active"
                            logger.Debug("Show registration form: Evaluation active")
                        Case Else
                            'registration setting is correct
                            frmManageCertificates.mnuRegistration.Enabled = False
                            bRegistered = True
                            strResponse = "Registered"
                            logger.Debug("Registered")
                    End Select
                End If
            End If
        Catch ex As Exception
            logger.Error("Error while checking registration.", ex)
        Finally
            If Not IsNothing(connDB) Then clsCertInfo.subCloseDBConnection(connDB, logger)
        End Try

        Return strResponse

    End Function

    ''' <summary>
    ''' Writes one CSV line of visible column headers, each in double quotes, to file number 1. The
    ''' trailing comma is removed first, so the file must already be open and at least one column
    ''' visible.
    ''' </summary>
    Public Sub subSaveHeaders(ByRef grdResults As DataGridView)

        Dim strLine As String = Nothing
        For Each column As DataGridViewColumn In grdResults.Columns
            If column.Visible Then strLine = strLine & Chr(34) & column.HeaderText & Chr(34) & ","
        Next
        strLine = strLine.Substring(0, strLine.Length - 1)
        PrintLine(1, strLine)

    End Sub

    ''' <summary>
    ''' Writes each grid row as a CSV line to file number 1, using only visible columns in
    ''' collection order. Embedded double quotes are doubled, so say "hi" becomes "say ""hi""", and
    ''' a cell holding Nothing becomes an empty quoted field.
    ''' </summary>
    Public Sub subSaveResults(ByRef grdResults As DataGridView)

        Dim strLine As String = Nothing
        Dim strCellValue As String = Nothing
        For Each row As DataGridViewRow In grdResults.Rows
            For Each column As DataGridViewColumn In grdResults.Columns
                If column.Visible Then
                    If Not IsNothing(row.Cells(column.Index).Value) Then
                        strCellValue = row.Cells(column.Index).Value.ToString.Replace(Chr(34), Chr(34) & Chr(34))
                        strLine = strLine & Chr(34) & strCellValue & Chr(34) & ","
                    Else
                        strLine = strLine & Chr(34) & Chr(34) & ","
                    End If
                End If
            Next
            ' A row with no visible columns leaves strLine as Nothing and writes nothing.
            ' Resetting strLine after each write keeps rows from accumulating into one line.
            If Not IsNothing(strLine) Then
                strLine = strLine.Substring(0, strLine.Length - 1)
                PrintLine(1, strLine)
                strLine = Nothing
            End If
        Next

    End Sub

    Public Function fcnCIDRtoIPAddressRange(ByVal strIPAddress As String) As String

        Dim iSubnetMaskBits As Integer
        Dim bFull32BitSubnet As UInteger

        'parse out network number and subnet from specified address
        ' ex:  203.0.113.105/16 becomes:
        '   > strNetworkBytes = 203.0.113.105
        '   > iSubnetMaskBits = 16
        Dim lstSegments As New List(Of String)(strIPAddress.Trim().Split("/".ToCharArray(), 2, StringSplitOptions.RemoveEmptyEntries))

        Dim addrNetwork As System.Net.IPAddress = System.Net.IPAddress.Parse(lstSegments(0))
        ' Implicit text-to-Integer conversion; a non-numeric bit count throws here.
        iSubnetMaskBits = lstSegments(1)

        '32 bit unsigned integer representation of subnet mask is all 1's
        ' shifted left so that unused bits are 0
        ' ex 24 bit subnet = 11111111.11111111.11111111.00000000 = 255.255.255.0
        ' convert CIDR number to unsigned 32 bit (IPv4) integer representation
        ' endian system must be dealt with here so bytes are reversed on little
        ' endian systems.  bytes will be reversed back to the right order before
        ' converting back to an IP address
        If iSubnetMaskBits >= 32 Then
            bFull32BitSubnet = System.UInt32.MaxValue
        Else
            ' Trace for 16 bits: MaxValue >> 16 is 0x0000FFFF, and Not gives 0xFFFF0000. The 32
            ' case is handled separately because a UInteger shift count is taken modulo 32.
            ' Shifting by 32 would therefore leave MaxValue unchanged, and Not would produce an
            ' all-zero mask.
            bFull32BitSubnet = Not (System.UInt32.MaxValue >> iSubnetMaskBits)
        End If

        'get the network address in its IPAddress byte representation
        Dim bNetworkBytes() As Byte = addrNetwork.GetAddressBytes()

        'get the subnet mask    in its IPAddress byte representation (only handles full 4 bytes for now)
        Dim bSubnetMaskBytes() As Byte = System.BitConverter.GetBytes(bFull32BitSubnet).Reverse().ToArray()

        ' Output buffers are sized to the parsed address, four bytes for IPv4, matching the four
        ' mask bytes indexed in the loop.
        Dim bBroadcast() As Byte = New Byte(bNetworkBytes.Length - 1) {}
        Dim bNetwork() As Byte = New Byte(bNetworkBytes.Length - 1) {}

        For index As Integer = 0 To bNetworkBytes.Length - 1

            'calculate network address by bitwise ANDing the network address against the subnet
            bNetwork(index) = bNetworkBytes(index) And bSubnetMaskBytes(index)

            'calculate broadcast address by bitwise ORing the network address against the subnet's complement
            ' e.g.
            ' 11101100.00110110.01011001.01101001
            ' 11111111.11111111.11111111.00000000
            'And        
            ' 11101100.00110110.01011001.00000000 = 236.54.89.0

            ' 11101100.00110110.01011001.01101001
            ' 00000000.00000000.00000000.11111111
            'Or 
            ' 11101100.00110110.01011001.11111111 = 236.54.89.255
            bBroadcast(index) = bNetworkBytes(index) Or (bSubnetMaskBytes(index) Xor 255)

        Next

        'create IPAddress objects with the new network and broadcast addresses
        Dim addrRangeStart As New System.Net.IPAddress(bNetwork)
        Dim addrRangeEnd As New System.Net.IPAddress(bBroadcast)

        Return addrRangeStart.ToString & vbNewLine & addrRangeEnd.ToString

    End Function

End Module
