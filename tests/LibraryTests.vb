Imports System.IO
Imports Xunit

''' <summary>The library rules every part rests on (005 clsSecurity).</summary>
Public Class LibraryTests
    ''' <summary>
    ''' Every test gets its own instance, because xUnit creates the class once per test.
    ''' </summary>
    Private ReadOnly sec As clsCertificateClasses.clsSecurity = TestDb.NewSecurity()

    <Fact>
    Public Sub CertificateHashIsBase64Md5OfUnicodeText()
        ' The expected hash is pinned as a literal, so a change in text encoding or algorithm
        ' shows up here. The ignore list matches certificates by these hashes.
        Assert.Equal("zhRzz4DGs/2o49/ABq3DFQ==", sec.fcnGenerateHash("abc"))
    End Sub

    <Fact>
    Public Sub PasswordEncryptionKeepsItsFormatAndRoundTrips()
        ' Encryption gives one fixed ciphertext for a given input, so stored encrypted values stay
        ' readable across builds. The round trip checks that non-ASCII characters survive.
        Assert.Equal("wBxAhko/+Ige79Rb3GX41w==", sec.fcnEncrypt("certmgmt", logger))
        Assert.Equal("pässwörd", sec.fcnDecrypt(sec.fcnEncrypt("pässwörd", logger), logger))
        ' a value that is not encrypted comes back as it is
        Assert.Equal("plain text", sec.fcnDecrypt("plain text", logger))
    End Sub

    <Fact>
    Public Sub IssuedInfoTakesCnThenOuThenFirstValue()
        ' CN is preferred over O.
        Assert.Equal("Test Root", sec.fcnGetIssuedInfo("CN=Test Root, O=Example, C=US", logger))
        ' A quoted value keeps its inner comma and loses the quotes.
        Assert.Equal("Acme, Inc", sec.fcnGetIssuedInfo("CN=""Acme, Inc"", O=Example", logger))
        ' Without a CN, OU is taken even when it comes after O.
        Assert.Equal("Unit", sec.fcnGetIssuedInfo("O=Example, OU=Unit", logger))
        Assert.Equal("Example", sec.fcnGetIssuedInfo("O=Example", logger))
        ' Text with no attribute=value pair gives an empty string.
        Assert.Equal("", sec.fcnGetIssuedInfo("no name here", logger))
    End Sub

    <Fact>
    Public Sub EmailValidation()
        Assert.True(sec.fcnIsValidEmail("owner.one@example.com"))
        ' An address literal in brackets is accepted as the domain part.
        Assert.True(sec.fcnIsValidEmail("x@[192.0.2.1]"))
        Assert.False(sec.fcnIsValidEmail(""))
        Assert.False(sec.fcnIsValidEmail("owner@"))
        Assert.False(sec.fcnIsValidEmail("two..dots@example.com"))
        Assert.False(sec.fcnIsValidEmail("no-at-sign.example.com"))
    End Sub

    <Fact>
    Public Sub PropertiesFileIsReadWithPasswordDecrypted()
        Dim path As String = IO.Path.Combine(TestDb.Folder, "read-test.properties")
        ' The file is written with the password s3cret. The reader is expected to return it in
        ' plain form.
        TestDb.WriteProperties(path, "s3cret")
        ' A fresh instance is used so every field starts unset and is filled only by the file read
        ' below.
        Dim reader As New clsCertificateClasses.clsSecurity
        Assert.True(reader.fcnReadPropertiesFile(path, logger))
        Assert.Equal(TestDb.Connection, reader.strConnection)
        Assert.Equal("certmgmt", reader.strUserID)
        Assert.Equal("s3cret", reader.strPassword)
        Assert.Equal("MYSQL", reader.strDBType)
        ' A missing file returns False instead of throwing.
        Assert.False(reader.fcnReadPropertiesFile(IO.Path.Combine(TestDb.Folder, "missing.properties"), logger))
    End Sub

    <Fact>
    Public Sub MysqlPagingReturnsTheRequestedPage()
        TestDb.Reset()
        For i = 1 To 5
            TestDb.Exec("INSERT INTO fenteno_owner (fenteno_owner_Name) VALUES (?)", "owner" & i)
        Next
        ' Page 2 with two rows per page over five sorted names returns the third and fourth.
        Dim page As DataTable = sec.fcnPullPageFromDB(Nothing, "Select fenteno_owner_Name", " from fenteno_owner", " order by fenteno_owner_Name", logger, 2, 2)
        Assert.Equal({"owner3", "owner4"}, page.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        ' no maximum given: every record
        Assert.Equal(5, sec.fcnPullPageFromDB(Nothing, "Select fenteno_owner_Name", " from fenteno_owner", " order by fenteno_owner_Name", logger).Rows.Count)
    End Sub

    <Fact>
    Public Sub HostRowsKeepNamesWithoutSlashSuffixOneRowPerHostAndConnectionsClosed()
        TestDb.Reset()
        ' A host with empty addresses, as for a name that did not resolve.
        Dim unresolved = Function(name As String) New clsCertificateClasses.clsSecurity.structHostInfo With {.structAlias = name, .structIPAddress = "", .structIPv6Address = ""}
        Dim before As Integer = TestDb.OpenConnections()
        ' as the collector records a host, then looks up its ID
        sec.subUpdateHostInformation(Nothing, unresolved("web01/app"), logger)
        ' The host is looked up by "web01/app" but stored as "web01", checked below. The part from
        ' the slash on is dropped when writing and when looking up.
        Dim id As String = sec.fcnGetHostID(Nothing, "web01/app", logger)
        ' A second lookup returns the same ID, so the lookup adds no row.
        Assert.Equal(id, sec.fcnGetHostID(Nothing, "web01/app", logger))
        sec.subUpdateHostInformation(Nothing, unresolved("web02"), logger)
        Assert.Equal(id, CStr(TestDb.Query("SELECT fenteno_host_GUID FROM fenteno_host WHERE fenteno_host_Name='web01'").Rows(0)(0)))
        ' web01 and web02 give exactly two host rows.
        Assert.Equal(2, TestDb.Query("SELECT * FROM fenteno_host").Rows.Count)
        Assert.InRange(TestDb.OpenConnections(), 0, before) ' connections that other tests left open may close meanwhile
    End Sub
End Class
