' Runs SRNetworkSetupApp.Main in each mode inside the test process and plays its user through a
' Windows Forms timer. The timer fires every 100 ms while Main's modal dialogs are up, finds an
' open form and fills in or clicks its controls. RunManualSetup and RunMode hold that loop. Answer
' callbacks decide what to do with each form, and message box texts are recorded in order so a
' test can compare the whole exchange. After Main returns, the tests follow the registry value
' NetworkServer to the config folder, read SRConfig.xml keys through
' ZallaLix.SYSATRAConfigFunctions, and for the database modes query the installed tables.
Imports System.IO
Imports Xunit
Imports SRNetworkSetup

Public Class SRNetworkSetupTests
    ' Plays the user of manualsetup: picks loc, notes the server the settings window shows, enters the
    ' password, and the server and login where they are empty.
    Private Shared Function RunManualSetup(ByVal loc As String, ByVal password As String) As String
        ' Stays Nothing if the settings window never appears; otherwise it holds the server text
        ' the window loaded before anything was typed.
        Dim shown As String = Nothing
        ' Tick has to be raised by the message loop that each modal dialog in Main runs, so the
        ' handler runs on the UI thread while Main is blocked.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Only one form is acted on per tick; clicking OK closes a form and changes
                ' Application.OpenForms, so the loop exits instead of enumerating on.
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is BrowseFolder Then
                        f.Controls("txtNetworkLocation").Text = loc
                    ElseIf TypeOf f Is frmSQLServerAdvanced Then
                        shown = f.Controls("txtServer").Text
                        ' Server and login are filled only when empty, so on a second run the
                        ' values reloaded from SRConfig.xml stay; the password is always
                        ' overwritten.
                        If shown = "" Then f.Controls("txtServer").Text = "127.0.0.1,1433"
                        If f.Controls("txtLogin").Text = "" Then f.Controls("txtLogin").Text = "sa"
                        f.Controls("txtPassword").Text = password
                    Else
                        ' Forms other than the two dialogs are passed over without clicking
                        ' anything.
                        Continue For
                    End If
                    CType(f.Controls("cmdOK"), Button).PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        ' Main returns only after its dialogs close; until then the timer keeps answering them.
        SRNetworkSetupApp.Main({"manualsetup"})
        timer.Stop()
        Return shown
    End Function

    <Fact>
    Public Sub ManualSetupWritesAndThenUpdatesTheConfigAndTheKeyThatZallaLixReads()
        ' A fresh temp folder per run keeps each run's SRConfig.xml separate.
        Dim loc As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(loc)
        ' With Nothing as the default, a missing key or value gives Nothing, and the Finally block
        ' then leaves the registry as the run left it.
        Dim before As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database", "NetworkServer", Nothing))
        Try
            ' An empty server shows the window opened with no saved settings, since nothing was
            ' written to loc yet.
            Assert.Equal("", RunManualSetup(loc, "secret"))

            ' The registry value now names loc with a trailing backslash, and pointing
            ' m_ConfigFilePath at it makes the reads below come from the file just written.
            ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath = (New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")).RegistryReadNetworkServer()
            Assert.Equal(loc & "\", ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath)
            Assert.Equal("127.0.0.1,1433", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
            Assert.Equal("sa", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Login", True, True))
            Assert.Equal("secret", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Password", True, True))
            ' Database was never typed in, yet the written config carries RealEstate2002.
            Assert.Equal("RealEstate2002", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Database", True, True))

            ' Run again on the same folder: the window shows the saved settings and only the password changes.
            Assert.Equal("127.0.0.1,1433", RunManualSetup(loc, "changed"))
            Assert.Equal("changed", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Password", True, True))
            Assert.Equal("127.0.0.1,1433", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
        Finally
            ' Writes back the value read before the test, so later runs on this machine see the
            ' earlier config folder.
            If before IsNot Nothing Then Call (New RegistryFunctions).RegistryWriteKey("Database", "NetworkServer", before, False)
        End Try
    End Sub

    <Fact>
    Public Sub ClientModeSaysWhatTheChosenFolderLacksAndAsksAgain()
        Dim loc As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(loc)
        Dim seen As New List(Of String)
        ' Plays the user: picks a bin folder that is not there, then the folder without SRConfig.xml, reading the
        ' message after each, then cancels when asked again.
        RunMode("client", seen,
            Function(f As Form)
                ' seen.Count also counts message texts, so 2 means one folder answer plus the
                ' message it caused.
                If TypeOf f Is BrowseFolder And seen.Count = 0 Then
                    seen.Add("folder")
                    ' A path under loc that was never created.
                    f.Controls("txtNetworkLocation").Text = Path.Combine(loc, "bin")
                    CType(f.Controls("cmdOK"), Button).PerformClick()
                ElseIf TypeOf f Is BrowseFolder And seen.Count = 2 Then
                    seen.Add("folder again")
                    f.Controls("txtNetworkLocation").Text = loc
                    CType(f.Controls("cmdOK"), Button).PerformClick()
                ElseIf TypeOf f Is BrowseFolder Then
                    seen.Add("folder a third time")
                    ' Cancelling the third prompt lets Main return so the test can end.
                    CType(f.Controls("cmdCancel"), Button).PerformClick()
                Else
                    Return False
                End If
                Return True
            End Function)

        ' Answers and message texts alternate in the order they happened.
        Assert.Equal({"folder", "The directory you provided does not have a bin directory within it. Please select the correct Larkfield Desk directory.",
                      "folder again", "The directory you provided does not have a SRConfig.xml file within it. Please select the correct Larkfield Desk directory that contains the SRConfig.xml file.",
                      "folder a third time"}, seen)
    End Sub

    <Fact>
    Public Sub ClientModeEndsWhenTheUserClosesTheWindowAfterBrowsing()
        Dim loc As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(loc)
        Dim seen As New List(Of String)
        ' Plays the user: browses to loc and confirms it in the folder dialog, then closes the window (a wrong setup
        ' would say what loc lacks and ask again, which is then cancelled).
        RunMode("client", seen,
            Function(f As Form)
                If TypeOf f Is BrowseFolder And seen.Count = 0 Then
                    seen.Add("browse")
                    f.Controls("txtNetworkLocation").Text = loc
                    ' BeginInvoke queues the Browse click, so the modal folder picker it opens
                    ' starts only after this handler has left its loop over OpenForms.
                    f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls("btnBrowse"), Button).PerformClick))
                ElseIf f.Text = "Browse For Folder" Then
                    seen.Add("folder chosen")
                    f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                ElseIf TypeOf f Is BrowseFolder And seen.Count = 2 Then
                    seen.Add("window closed")
                    f.Close()
                ElseIf TypeOf f Is BrowseFolder And seen.Count > 2 Then
                    CType(f.Controls("cmdCancel"), Button).PerformClick()
                Else
                    Return False
                End If
                Return True
            End Function)

        Assert.Equal({"browse", "folder chosen", "window closed"}, seen)
    End Sub

    ' Runs a mode while playing its user: answer is handed each open form and says whether it took it; a message
    ' box is read into seen and closed.
    Private Shared Sub RunMode(ByVal mode As String, ByVal seen As List(Of String), ByVal answer As Func(Of Form, Boolean))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    ' The message box is recognised by type name and its text is read from the
                    ' private msgbox_text field of the Windows Forms implementation in use;
                    ' setting DialogResult closes it.
                    If f.GetType.Name = "MessageBoxForm" Then
                        seen.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                        f.DialogResult = DialogResult.OK
                        Exit For
                    ElseIf answer(f) Then
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        SRNetworkSetupApp.Main({mode})
        timer.Stop()
    End Sub

    ' The folder SRNetworkSetup runs from (Application.StartupPath: the test runner's, which test.sh runs from a copy
    ' in .testrun) with the bin/ and Database/ that the build puts beside the program.
    Private Shared Function ProgramFolder() As String
        Dim folder As String = Application.StartupPath
        Directory.CreateDirectory(Path.Combine(folder, "bin"))
        Directory.CreateDirectory(Path.Combine(folder, "Database"))
        ' Files from the Database folder beside the test assembly are copied over, replacing any
        ' earlier copies, so setup finds them where the build places them.
        For Each file As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database"))
            IO.File.Copy(file, Path.Combine(folder, "Database", Path.GetFileName(file)), True)
        Next
        Return folder
    End Function

    ' A SQL Server stand-in of its own on an empty data folder (the one test.sh starts already holds RealEstate2002);
    ' with "browser" it also answers the named-instance queries of UDP 1434.
    Private Shared Function StartSqlServer(ByRef port As String, Optional ByVal browser As String = "") As Process
        ' Walks up the parent folders until one holds the built SqlServer.exe under stubs.
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not IO.File.Exists(Path.Combine(dir, "stubs/SqlServer/bin/Debug/net48/SqlServer.exe"))
            dir = Path.GetDirectoryName(dir)
        End While
        Dim data As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        ' Started under mono with standard output redirected, so its first line can be read for
        ' the port.
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" 0 ""{1}"" {2}", Path.Combine(dir, "stubs/SqlServer/bin/Debug/net48/SqlServer.exe"), data, browser)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        port = Text.RegularExpressions.Regex.Match(server.StandardOutput.ReadLine(), "127\.0\.0\.1:(\d+)").Groups(1).Value
        Return server
    End Function

    <Fact>
    Public Sub AdvancedServerWritesTheKeyAndTheConfigFromTheSettingsWindowAndInstallsTheDatabase()
        Dim folder As String = ProgramFolder()
        Dim port As String = Nothing
        Dim server As Process = StartSqlServer(port)
        Dim before As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database", "NetworkServer", Nothing))
        Try
            Dim seen As New List(Of String)
            ' Only the settings window is answered; any message box lands in seen, which must stay
            ' empty.
            RunMode("advancedserver", seen,
                Function(f As Form)
                    If Not TypeOf f Is frmSQLServerAdvanced Then Return False
                    ' "host,port" is the SqlClient form for a TCP port.
                    f.Controls("txtServer").Text = "127.0.0.1," & port
                    f.Controls("txtLogin").Text = "sa"
                    f.Controls("txtPassword").Text = "sa"
                    CType(f.Controls("cmdOK"), Button).PerformClick()
                    Return True
                End Function)

            Assert.Empty(seen)
            ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath = (New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")).RegistryReadNetworkServer()
            ' The config lands in the bin folder under the program folder, with a trailing
            ' backslash.
            Assert.Equal(folder & "\bin\", ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath)
            Assert.Equal("127.0.0.1," & port, ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
            Assert.Equal("sa", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Login", True, True))
            ' Pooling=false closes the connection at End Using instead of keeping it in a pool
            ' tied to the process the Finally block kills.
            Using connection As New SqlClient.SqlConnection("Data Source=127.0.0.1," & port & ";Initial Catalog=RealEstate2002;User ID=sa;Password=sa;Pooling=false")
                connection.Open()
                ' Three rows in tblABookEntityType show the database tables were created and
                ' filled.
                Assert.Equal(3, CInt((New SqlClient.SqlCommand("SELECT COUNT(*) FROM tblABookEntityType", connection)).ExecuteScalar()))
            End Using
        Finally
            ' Killing in Finally keeps a failed assertion from leaving the process running.
            server.Kill()
            If before IsNot Nothing Then Call (New RegistryFunctions).RegistryWriteKey("Database", "NetworkServer", before, False)
        End Try
    End Sub

    <Fact>
    Public Sub ServerWritesTheKeyAndTheConfigNamingThisComputerAndInstallsTheDatabaseOnTheLocalInstance()
        Dim folder As String = ProgramFolder()
        Dim port As String = Nothing
        Dim server As Process = StartSqlServer(port, "browser")
        Dim before As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database", "NetworkServer", Nothing))
        Try
            Dim seen As New List(Of String)
            ' Server mode asks nothing: answer takes no form, so only message boxes can add to
            ' seen.
            RunMode("server", seen, Function(f As Form) False)

            Assert.Empty(seen)
            ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath = (New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")).RegistryReadNetworkServer()
            Assert.Equal(folder & "\bin\", ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath)
            ' The server is written as a named instance on this computer rather than an address,
            ' which is why this test starts the process with "browser".
            Assert.Equal(Environment.MachineName & "\TALNEVIO", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
            Assert.Equal("RealEstate2002", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Database", True, True))
            Using connection As New SqlClient.SqlConnection("Data Source=127.0.0.1," & port & ";Initial Catalog=RealEstate2002;User ID=sa;Password=sa;Pooling=false")
                connection.Open()
                Assert.Equal(3, CInt((New SqlClient.SqlCommand("SELECT COUNT(*) FROM tblABookEntityType", connection)).ExecuteScalar()))
            End Using
        Finally
            server.Kill()
            If before IsNot Nothing Then Call (New RegistryFunctions).RegistryWriteKey("Database", "NetworkServer", before, False)
        End Try
    End Sub
End Class
