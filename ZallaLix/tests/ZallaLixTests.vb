' Tests the connection check of the base data class from stored settings. Each test writes the
' server and database into a fresh config file, loads the decrypted values into the global
' connection fields, and only then calls TestDBConnection. For the two failure cases, a listener
' is bound to port 0 and stopped, which yields a local port where nothing listens. The outcomes
' are a thrown message, a returned message, a request for a newer data access layer, and "" for
' success.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit
Imports ZallaLix

Public Class TestDBConnectionTests
    ''' <summary>
    ''' Stores the settings the way SRNetworkSetup does (the config folder in the registry, the
    ''' server, database, login and password encrypted in its SRConfig.xml) and loads them into
    ''' clsSYSATRAGlobal the way TalneVio does at start.
    ''' </summary>
    Friend Shared Sub LoadStoredSettings(ByVal server As String, ByVal database As String)
        ' A new folder on each call keeps tests from reading each other's config file.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ZallaLixTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        ' A unique application name keeps the registry entries of each call separate.
        Dim reg As New RalneTo.SRCRegEdit("ZallaLixTests", "App" & Guid.NewGuid.ToString("N"))
        reg.RegistryWriteKey("Database", "NetworkServer", folder, False)
        ' The folder read back from the registry becomes the config path, so the reads below use
        ' the file written next.
        SYSATRAConfigFunctions.m_ConfigFilePath = reg.RegistryReadNetworkServer()
        Call (New SYSATRAConfigFunctions).writeXMLFile(folder & "\SRConfig.xml", database, "sa", "secret", server)

        ' Values are read back decrypted and set before any data object is constructed, since the
        ' test builds its connection from these fields.
        clsSYSATRAGlobal.DBDecryptLogin = SYSATRAConfigFunctions.SRConfigReadKey("Login", True, True)
        clsSYSATRAGlobal.DBServer = SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True)
        clsSYSATRAGlobal.DBDecrytPassword = SYSATRAConfigFunctions.SRConfigReadKey("Password", True, True)
        clsSYSATRAGlobal.DBDatabase = SYSATRAConfigFunctions.SRConfigReadKey("Database", True, True)
    End Sub

    <Fact>
    Public Sub FailsWithItsMessageWhenTheServerIsDown()
        ' Port 0 lets the system choose a free port, and stopping the listener leaves that port
        ' closed.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As String = "127.0.0.1," & CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        LoadStoredSettings(server, "TalneVio")

        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() (New SYSATRABase("TalneVio LLC", "TalneVio")).TestDBConnection())
        Assert.Contains("Problem: Can not ping the sql server '" & server & "'", ex.Message)
        ' With False the failure comes back as a message instead of an exception.
        Assert.Equal("Connection to database failed.", (New SYSATRABase("TalneVio LLC", "TalneVio")).TestDBConnection(False))
    End Sub

    <Fact>
    Public Sub AsksForNewerDataAccessWhenTheLocalServerIsDownAndNoneIsRegistered()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        ' With a "(local)" instance on a closed port, the check returns "UPDATE MDAC" instead of
        ' failing.
        LoadStoredSettings("(local)\TalneVio," & port, "TalneVio")

        Assert.Equal("UPDATE MDAC", (New SYSATRABase("TalneVio LLC", "TalneVio")).TestDBConnection())
    End Sub

    ''' <summary>
    ''' Against the SQL Server stand-in that test.sh starts (its port in SQLSTUB_PORT) with the
    ''' installed database.
    ''' </summary>
    <Fact>
    Public Sub SucceedsFromTheStoredSettings()
        LoadStoredSettings("127.0.0.1," & Environment.GetEnvironmentVariable("SQLSTUB_PORT"), "RealEstate2002")
        ' An empty string means the connection succeeded.
        Assert.Equal("", (New SYSATRABase("TalneVio LLC", "TalneVio")).TestDBConnection())
    End Sub
End Class
