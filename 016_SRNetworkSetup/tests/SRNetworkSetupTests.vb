Imports System.IO
Imports Xunit
Imports SRNetworkSetup

Public Class SRNetworkSetupTests
    ' Plays the user of manualsetup: picks loc, notes the server the settings window shows, enters the
    ' password, and the server and login where they are empty.
    Private Shared Function RunManualSetup(ByVal loc As String, ByVal password As String) As String
        Dim shown As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is BrowseFolder Then
                        f.Controls("txtNetworkLocation").Text = loc
                    ElseIf TypeOf f Is frmSQLServerAdvanced Then
                        shown = f.Controls("txtServer").Text
                        If shown = "" Then f.Controls("txtServer").Text = "127.0.0.1,1433"
                        If f.Controls("txtLogin").Text = "" Then f.Controls("txtLogin").Text = "sa"
                        f.Controls("txtPassword").Text = password
                    Else
                        Continue For
                    End If
                    CType(f.Controls("cmdOK"), Button).PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        SRNetworkSetupApp.Main({"manualsetup"})
        timer.Stop()
        Return shown
    End Function

    <Fact>
    Public Sub ManualSetupWritesAndThenUpdatesTheConfigAndTheKeyThatZallaLixReads()
        Dim loc As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(loc)
        Dim before As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database", "NetworkServer", Nothing))
        Try
            Assert.Equal("", RunManualSetup(loc, "secret"))

            ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath = (New RalneTo.SRCRegEdit("TalneVio LLC", "TalneVio")).RegistryReadNetworkServer()
            Assert.Equal(loc & "\", ZallaLix.SYSATRAConfigFunctions.m_ConfigFilePath)
            Assert.Equal("127.0.0.1,1433", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
            Assert.Equal("sa", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Login", True, True))
            Assert.Equal("secret", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Password", True, True))
            Assert.Equal("RealEstate2002", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Database", True, True))

            ' Run again on the same folder: the window shows the saved settings and only the password changes.
            Assert.Equal("127.0.0.1,1433", RunManualSetup(loc, "changed"))
            Assert.Equal("changed", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Password", True, True))
            Assert.Equal("127.0.0.1,1433", ZallaLix.SYSATRAConfigFunctions.SRConfigReadKey("Server", True, True))
        Finally
            If before IsNot Nothing Then Call (New RegistryFunctions).RegistryWriteKey("Database", "NetworkServer", before, False)
        End Try
    End Sub

    <Fact>
    Public Sub ClientModeOnAFolderWithoutSRConfigSaysSoAndAsksAgain()
        Dim loc As String = Path.Combine(Path.GetTempPath(), "SRNetworkSetupTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(loc)
        Dim seen As New List(Of String)
        ' Plays the user: picks the folder, reads the message, then cancels when asked again.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is BrowseFolder And seen.Count = 0 Then
                        seen.Add("folder")
                        f.Controls("txtNetworkLocation").Text = loc
                        CType(f.Controls("cmdOK"), Button).PerformClick()
                    ElseIf TypeOf f Is BrowseFolder Then
                        seen.Add("folder again")
                        CType(f.Controls("cmdCancel"), Button).PerformClick()
                    ElseIf f.GetType.Name = "MessageBoxForm" Then
                        seen.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                        f.DialogResult = DialogResult.OK
                    Else
                        Continue For
                    End If
                    Exit For
                Next
            End Sub
        timer.Start()

        SRNetworkSetupApp.Main({"client"})
        timer.Stop()

        Assert.Equal({"folder", "We were unable to locate the Larkfield Desk configuration file. Please select the correct Larkfield Desk directory.", "folder again"}, seen)
    End Sub
End Class
