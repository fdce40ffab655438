' Runs one end-to-end xUnit test of copying records from a local database into a network database
' and undoing that copy. Install creates each database by running the installer executable under
' mono, and writes a config file that Config.GetConfigInfo reads back. Use copies a config's
' server settings into the shared ZallaLix.clsSYSATRAGlobal fields, and the test calls it before
' each step to choose which database the library works on. Scalar checks results over its own
' SqlConnection, apart from those globals. The test seeds the local side, creates the network
' user, exports, checks the rows and then undoes the import.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports SRVB6DataImport.Global.Functions

''' <summary>
''' Against the SQL Server stand-in that test.sh starts (its port in SQLSTUB_PORT): a local and a
''' network database, each installed by the installer (010), joined as SRToSRExportForm joins them.
''' </summary>
Public Class SRToSRDataExportTests
    ''' <summary>
    ''' Read once for the class. If the variable is unset this is Nothing, and the server strings
    ''' below end up with no port.
    ''' </summary>
    Private Shared ReadOnly Port As String = Environment.GetEnvironmentVariable("SQLSTUB_PORT")

    ''' <summary>
    ''' Installs a database quietly and writes the SRConfig.xml that points at it into a server
    ''' location's bin folder; gives the file's name as the form makes it.
    ''' </summary>
    Private Shared Function Install(ByVal database As String) As String
        ' The installer path is wrapped in doubled quotes inside the literal, so a base directory
        ' containing spaces stays one argument.
        Dim start As New ProcessStartInfo("mono", String.Format("""{0}"" /quiet /server:127.0.0.1 /port:{1} /user:sa /password:sa /database:{2}",
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Package.SimpleDBInstDemo.exe"), Port, database))
        start.UseShellExecute = False
        Using p As Process = Process.Start(start)
            p.WaitForExit()
            ' A nonzero exit code fails the test before any config file is written.
            Assert.Equal(0, p.ExitCode)
        End Using
        ' The folder is named after the database under the temp path. The export test later
        ' expects NetworkServer to be this folder plus "\bin\".
        Dim location As String = Path.Combine(Path.GetTempPath(), database)
        Directory.CreateDirectory(Path.Combine(location, "bin"))
        Dim file As String = location & "\bin\SRConfig.xml"
        ' A minimal configuration with an empty appSettings element is written first, and
        ' SaveConfigInfo then stores the connection values in that file.
        IO.File.WriteAllText(file, "<configuration><appSettings /></configuration>")
        Config.SaveConfigInfo(New Config.clsConfigInfo With {.ConfigPath = file, .DBServer = "127.0.0.1," & Port,
            .DBDatabase = database, .DBDecryptLogin = "sa", .DBDecrytPassword = "sa"})
        Return file
    End Function

    Private Shared Function Scalar(ByVal database As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cn As New SqlConnection("Data Source=127.0.0.1," & Port & ";Initial Catalog=" & database & ";User ID=sa;Password=sa;Pooling=false")
            Using cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Sub Use(ByVal info As Config.clsConfigInfo)
        ZallaLix.clsSYSATRAGlobal.DBServer = info.DBServer
        ZallaLix.clsSYSATRAGlobal.DBDatabase = info.DBDatabase
        ZallaLix.clsSYSATRAGlobal.DBDecryptLogin = info.DBDecryptLogin
        ZallaLix.clsSYSATRAGlobal.DBDecrytPassword = info.DBDecrytPassword
    End Sub

    ' Two contacts and two properties of the local database are copied into the network database
    ' for the network user; the map of old to new keys is kept for undo, and the workstation is
    ' pointed at the network's config folder; the rollback of that import deletes them again.
    <Fact>
    Public Sub ExportCopiesContactsAndPropertiesIntoTheNetworkDatabaseAndTheRollbackDeletesThem()
        ' The process id keeps the database names of separate test runs apart.
        Dim suffix As String = CStr(Process.GetCurrentProcess().Id)
        Dim oldinfo As Config.clsConfigInfo = Config.GetConfigInfo(Install("SRLocal" & suffix))
        Dim newinfo As Config.clsConfigInfo = Config.GetConfigInfo(Install("SRNetwork" & suffix))
        Dim admin As New ZallaLix.clsAdmin
        admin.TeamSettings = New ZallaLix.clsAdmin.clsTeamSettings
        admin.TeamSettings.EnableTeams = "False"
        ZallaLix.Global.PublicVariables.AdminSettings = admin

        Use(oldinfo)
        Dim ab As New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")
        ' Each entry is "first|last" split on the bar, so the first contact is filed as "Wells,
        ' Dana".
        For Each name As String In {"Dana|Wells", "Omar|Reyes"}
            Dim c As New ZallaLix.clsAddressBookIndividual
            c.FirstName = name.Split("|"c)(0)
            c.LastName = name.Split("|"c)(1)
            c.FileAs = c.LastName & ", " & c.FirstName
            ab.SaveContactInfo("", c)
        Next
        Dim da As New ZallaLix.SYSATRAProperty("TalneVio LLC", "TalneVio")
        For Each name As String In {"7 Elm Row", "12 Oak Court"}
            Dim prop As New ZallaLix.clsProperty
            For i As Integer = 1 To ZallaLix.clsProperty.NUM_PARTS
                prop.InitializedPart(i) = False
            Next
            prop.PropertyFileAsName = name
            da.SaveProperty(prop)
        Next

        ' The network user.
        Use(newinfo)
        Call (New SRBusinessLogic.SRBLUserSecurity).CreateUser("agent", "secret", "User", New ZallaLix.clsAddressBookIndividual, True, "", "")
        ' Switches back to the local database so the version and credential checks and the export
        ' start from it.
        Use(oldinfo)

        Assert.True(Global.SRVB6DataImport.SRToSRDataExport.CheckDBVersion(oldinfo, newinfo))
        Assert.True(Global.SRVB6DataImport.SRToSRDataExport.CheckUserCredentials(oldinfo, newinfo, "agent", "secret"))
        Dim export As New Global.SRVB6DataImport.SRToSRDataExport
        Dim specs As New Global.SRVB6DataImport.SRToSRDataExport.clsSRExportSpecifications
        specs.oldconfiginfo = oldinfo
        specs.newconfiginfo = newinfo
        specs.NewUserLogin = "agent"
        Dim key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database"
        ' The machine's NetworkServer value is kept so the Finally block can restore it, or delete
        ' it if there was none, after the export rewrites it.
        Dim before As Object = Registry.GetValue(key, "NetworkServer", Nothing)
        Try
            Assert.True(export.ExportRealEstate2002(specs))
            Assert.Equal(Path.Combine(Path.GetTempPath(), newinfo.DBDatabase) & "\bin\", Registry.GetValue(key, "NetworkServer", Nothing))
        Finally
            If before IsNot Nothing Then
                Registry.SetValue(key, "NetworkServer", before)
            Else
                Registry.LocalMachine.OpenSubKey("SOFTWARE\TalneVio LLC\TalneVio\Database", True).DeleteValue("NetworkServer")
            End If
        End Try

        For Each name As String In {"Wells", "Reyes"}
            ' Each last name must appear exactly once in the network address book.
            Assert.Equal(1, CInt(Scalar(newinfo.DBDatabase, "SELECT COUNT(*) FROM tblAddressBook WHERE ABookLastName=@p0", name)))
        Next
        For Each name As String In {"7 Elm Row", "12 Oak Court"}
            Assert.Equal("agent", Scalar(newinfo.DBDatabase, "SELECT PropertyWhoEnteredUserLogin_FK FROM tblProperty WHERE PropertyFileAsName=@p0", name))
        Next
        ' Expects four rows in the key map for TableUC_FK values 1 and 2, the same count as the
        ' records copied.
        Assert.Equal(4, CInt(Scalar(newinfo.DBDatabase, "SELECT COUNT(*) FROM tblSRImportUCMaps WHERE TableUC_FK IN (@p0, @p1)", 1, 2)))

        ' SRImportRollbackForm, on the network database, undoes that import by its number.
        Use(newinfo)
        ' The import number is read from tblSRImports, which holds only the import just made.
        ' Use(newinfo) comes first because the undo works on the network database.
        Call (New Global.SRVB6DataImport.SRToSRDataExport).UndoImportFromRealEstate2002(CLng(Scalar(newinfo.DBDatabase, "SELECT SRImportUC FROM tblSRImports")))
        ' The undo sets the deleted flag on the copied rows rather than removing them, while the
        ' import record itself is removed.
        Assert.Equal(2, CInt(Scalar(newinfo.DBDatabase, "SELECT COUNT(*) FROM tblAddressBook WHERE ABookDeleted=1")))
        Assert.Equal(2, CInt(Scalar(newinfo.DBDatabase, "SELECT COUNT(*) FROM tblProperty WHERE PropertyDeleted=1")))
        Assert.Equal(0, CInt(Scalar(newinfo.DBDatabase, "SELECT COUNT(*) FROM tblSRImports")))
    End Sub
End Class
