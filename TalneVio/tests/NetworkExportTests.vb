Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Admin Options > Database > Export Data: the local database copied into a network one on another data
''' server (the second stand-in, SQLSTUB2_PORT) through the export wizard, and View Imports on the network database
''' undoing it; the demo's Basic level is refused the export.
''' </summary>
Public Class NetworkExportTests

    ' A database installed by the installer (010) on the stand-in at port, with its bin/SRConfig.xml written by the
    ' program's writer; gives the folder that holds bin (the server location the wizard asks for).
    Private Shared Function Install(ByVal port As String, ByVal name As String) As String
        Dim installer As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
            "../../../../../Package.SimpleDBInstDemo/src/bin/Debug/net48/Package.SimpleDBInstDemo.exe"))
        Using p As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" /quiet /server:127.0.0.1 /port:{1} /user:sa /password:sa /database:{2}",
                installer, port, name)) With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
        Dim location As String = Path.Combine(Path.GetTempPath(), name)
        Directory.CreateDirectory(Path.Combine(location, "bin"))
        TalneVio.Global.Functions.Config.writeXMLFile(Path.Combine(location, "bin", "SRConfig.xml"), name, "sa", "sa", "127.0.0.1," & port)
        Return location
    End Function

    ' A value the program's database gives for a query with parameters @p0, @p1, ...
    Friend Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim command As New SqlClient.SqlCommand(sql)
        For i As Integer = 0 To values.Length - 1
            command.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Using cn As New SqlClient.SqlConnection(String.Format("Data Source={0};Initial Catalog={1};User ID=sa;Password=sa;Pooling=false",
                ZallaLix.clsSYSATRAGlobal.DBServer, ZallaLix.clsSYSATRAGlobal.DBDatabase))
            cn.Open()
            command.Connection = cn
            Return command.ExecuteScalar()
        End Using
    End Function

    ' The program signed in as user on the database its settings name, at the level its licence row gives; the admin
    ' window opened from the Tools menu with its Database option chosen is handed to work, then closed. The windows
    ' in drive are driven, and the message boxes and error reports shown go to seen.
    Private Shared Sub InAdminDatabase(ByVal user As String, ByVal seen As List(Of String), ByVal drive As Dictionary(Of Type, Action(Of Form)), ByVal work As Action(Of frmAdmin))
        ZallaLix.Global.PublicVariables.AdminSettings = (New SRBusinessLogic.SRBLAdmin).GetAdminSettings()
        Assert.True(TalneVio.Global.Functions.Misc.LoginTasks(user))
        ZallaLix.clsSYSATRAGlobal.SoftwareLevel = (New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")).GetSoftwareLevel
        ZallaLix.clsSYSATRAGlobal.dsSecurityRights = TalneVio.Global.Functions.User.FillSecurityRightsDataSet(user, "")
        WindowsOpenTests.WithMainWindow()
        TalneVioApp.MainForm.InitializeMainForm()
        drive(GetType(frmErrorReport)) = Sub(f)
                                             seen.Add(CStr(EventHandlerTests.Member(f, "details")))
                                             f.Close()
                                         End Sub
        drive(GetType(frmAdmin)) = Sub(f)
                                       Try
                                           Dim list As ListBox = CType(EventHandlerTests.Member(f, "ListBox1"), ListBox)
                                           list.SelectedIndex = CType(list.DataSource, DataTable).Rows.IndexOf(CType(list.DataSource, DataTable).Select("Display='Database'")(0))
                                           work(CType(f, frmAdmin))
                                       Finally
                                           ' (a dialog over it that was hidden, as the test leaves the export wizard, leaves it disabled under Mono)
                                           f.Enabled = True
                                           f.Close()
                                       End Try
                                   End Sub
        ContactsFolderTests.Answering(DialogResult.OK, seen, Sub() ContactsFolderTests.Driving(drive, Sub() CommandTests.MenuItem("&Tools", "Admin Options...").PerformClick()))
    End Sub

    <Fact>
    Public Sub ExportDataCopiesTheRecordsIntoTheNetworkDatabaseAndViewImportsUndoesThem()
        Dim id As String = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim network As String = Install(Environment.GetEnvironmentVariable("SQLSTUB2_PORT"), "Network" & id)
        Install(Environment.GetEnvironmentVariable("SQLSTUB_PORT"), "Local" & id)
        ' the network user, then the local records of the local user (the program's settings name the local database last)
        Dim mapped As New Dictionary(Of String, Object)
        For Each db As String In {"Network", "Local"}
            ZallaLix.clsSYSATRAGlobal.DBServer = "127.0.0.1," & Environment.GetEnvironmentVariable(If(db = "Network", "SQLSTUB2_PORT", "SQLSTUB_PORT"))
            ZallaLix.clsSYSATRAGlobal.DBDatabase = db & id
            Assert.True((New SRBusinessLogic.SRBLUserSecurity).CreateUser(db.ToLower(), "secret", "Admin", New ZallaLix.clsAddressBookIndividual With {.FirstName = db, .LastName = "User"}, True, "", "", Nothing))
        Next
        ZallaLix.Global.PublicVariables.AdminSettings = (New SRBusinessLogic.SRBLAdmin).GetAdminSettings()
        For Each name As String In {"Wells", "Reyes"}
            Dim contact As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Dana", .LastName = name, .FileAs = name & ", Dana", .WhoEntered = "local", .OwnerID = "local"}
            Call (New SRBusinessLogic.SRBLAddressBook).SaveContactInfo("local", contact)
            mapped("SELECT ABookUniqueCode FROM tblAddressBook WHERE ABookLastName=@p0|" & name) = {FenriLio.Enums.eTables.eContactTable, contact.UniqueCode}
        Next
        Dim prop As New ZallaLix.clsProperty With {.PropertyFileAsName = "7 Elm Row " & id}
        Assert.True((New SRBusinessLogic.SRBLProperty).SaveProperty(prop))
        Dim deal As New ZallaLix.clsDealBrokerage With {.DealName = "Elm sale " & id, .DealType_FK = "2", .DealBrokeragePropertyUC_FK = prop.PropertyUC, .DealBrokerageAskingPrice = "250000", .DealBrokerageWhoEnteredUserLogin_FK = "local"}
        Call (New SRBusinessLogic.SRBLDealBrokerage).SaveDealBrokerage(deal)
        Dim start As Date = Date.Today.AddHours(10)
        Dim appointment As New ZallaLix.clsAppointment With {.AppointmentsUC = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblAppointments", "AppointmentsUC")),
            .Subject = "Showing " & id, .Notes = "", .StartDateTime = CStr(start), .EndDateTime = CStr(start.AddHours(1)), .WhoEntered = "local", .RelatedUsers = "local"}
        Call (New SRBusinessLogic.SRBLAppointment).SaveAppointment(appointment)
        Dim todo As New ZallaLix.clsToDos With {.ToDoItemUC = CInt((New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")).GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)),
            .Subject = "Call " & id, .WhoEntered = "local", .RelatedUsers = "local"}
        Call (New SRBusinessLogic.SRBLToDos).SaveTodo(todo, True)
        mapped("SELECT PropertyUC FROM tblProperty WHERE PropertyFileAsName=@p0|" & prop.PropertyFileAsName) = {FenriLio.Enums.eTables.ePropertyTable, prop.PropertyUC}
        mapped("SELECT DealUC FROM tblDeal WHERE DealName=@p0|" & deal.DealName) = {FenriLio.Enums.eTables.eDealTable, CType(deal, ZallaLix.clsDeal).DealUC}
        mapped("SELECT AppointmentsUC FROM tblAppointments WHERE Subject=@p0|" & appointment.Subject) = {FenriLio.Enums.eTables.eAppointmentTable, appointment.AppointmentsUC}
        mapped("SELECT ToDoItemUC FROM tblToDoItems WHERE Subject=@p0|" & todo.Subject) = {FenriLio.Enums.eTables.eTodoTable, todo.ToDoItemUC}

        ' The demo's licence (Basic) is refused the export.
        Dim seen As New List(Of String)
        Dim caption As String = ""
        InAdminDatabase("local", seen, New Dictionary(Of Type, Action(Of Form)), Sub(admin)
                                                                                     caption = CType(EventHandlerTests.Member(admin, "cmdExportData"), Control).Text
                                                                                     EventHandlerTests.Click(admin, "cmdExportData")
                                                                                 End Sub)
        Assert.Equal("Export Data", caption)
        Assert.Equal({"Your can not use this feature since you have the Basic version.  Please upgrade to Pro first."}, seen)

        ' A Pro licence of the full version, active: the wizard takes the network's folder and user, and exports. Its
        ' Finish starts the program again, so the test leaves the finished wizard by hiding it.
        seen.Clear()
        Scalar("UPDATE tblLicense SET SoftwareLevel=@p0, Active=1, Demo=@p1, licenseKey=@p2", "2", (New RalneTo.SRCCrypto).Encrypt("full"), "KEY-" & id)
        Dim page As Integer
        Dim wizard As New Dictionary(Of Type, Action(Of Form)) From {{GetType(SRToSRExportForm), Sub(f)
                                                                                                      Try
                                                                                                          EventHandlerTests.Click(f, "cmdNext")
                                                                                                          EventHandlerTests.Member(f, "txtFileName").Text = network
                                                                                                          EventHandlerTests.Click(f, "cmdNext")
                                                                                                          EventHandlerTests.Member(f, "txtUserID").Text = "network"
                                                                                                          EventHandlerTests.Member(f, "txtPassword").Text = "secret"
                                                                                                          EventHandlerTests.Click(f, "cmdNext")
                                                                                                          EventHandlerTests.Click(f, "cmdNext")
                                                                                                          page = CType(EventHandlerTests.Member(f, "tabWizard"), TabControl).SelectedIndex
                                                                                                      Catch ex As Exception
                                                                                                          seen.Add(ex.ToString())
                                                                                                      Finally
                                                                                                          f.Hide()
                                                                                                      End Try
                                                                                                  End Sub}}
        Dim key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\TalneVio LLC\TalneVio\Database"
        Dim before As Object = Registry.GetValue(key, "NetworkServer", Nothing)
        Try
            InAdminDatabase("local", seen, wizard, Sub(admin) EventHandlerTests.Click(admin, "cmdExportData"))
            Assert.True(seen.Count = 0, String.Join(Environment.NewLine, seen))
            Assert.Equal(5, page)
            ' the local licence is no longer active; the program started again reads the network's settings
            Assert.False(CBool(Scalar("SELECT Active FROM tblLicense")))
            TalneVioApp.loadGlobalDatabaseValues()
            Assert.Equal("Network" & id, ZallaLix.clsSYSATRAGlobal.DBDatabase)
        Finally
            If before IsNot Nothing Then
                Registry.SetValue(key, "NetworkServer", before)
            Else
                Registry.LocalMachine.OpenSubKey("SOFTWARE\TalneVio LLC\TalneVio\Database", True).DeleteValue("NetworkServer", False)
            End If
        End Try
        ' the network user is active with the licence's key
        Assert.Equal("KEY-" & id, CStr(Scalar("SELECT IndividualLicenseKey FROM tblUserSecurity WHERE UserID=@p0 AND Active=1", "network")).Trim())
        ' each record in the network database, mapped from its local key
        For Each record As KeyValuePair(Of String, Object) In mapped
            Dim query() As String = record.Key.Split("|"c)
            Dim found As Object = Scalar(query(0), query(1))
            Assert.True(found IsNot Nothing, query(1))
            Assert.Equal(CInt(found), CInt(Scalar("SELECT NewRecordUC_FK FROM tblSRImportUCMaps WHERE TableUC_FK=@p0 AND OldRecordUC_FK=@p1", CInt(record.Value(0)), CInt(record.Value(1)))))
        Next

        ' The network database's admin window offers View Imports; the undo of the import removes what came.
        Dim undo As New Dictionary(Of Type, Action(Of Form)) From {{GetType(SRImportRollbackForm), Sub(f)
                                                                                                   EventHandlerTests.Click(f, "cmdUndoImport")
                                                                                                   EventHandlerTests.Click(f, "cmdFinish")
                                                                                               End Sub}}
        InAdminDatabase("network", seen, undo, Sub(admin)
                                                   caption = CType(EventHandlerTests.Member(admin, "cmdExportData"), Control).Text
                                                   EventHandlerTests.Click(admin, "cmdExportData")
                                               End Sub)
        Assert.Equal("View Imports", caption)
        Assert.True(seen.Count = 0, String.Join(Environment.NewLine, seen))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblSRImports")))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblAddressBook WHERE (ABookLastName=@p0 OR ABookLastName=@p1) AND ABookDeleted=0", "Wells", "Reyes")))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblProperty WHERE PropertyFileAsName=@p0 AND PropertyDeleted=0", prop.PropertyFileAsName)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblDeal WHERE DealName=@p0", deal.DealName)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblAppointments WHERE Subject=@p0 AND Deleted=0", appointment.Subject)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM tblToDoItems WHERE Subject=@p0 AND Deleted=0", todo.Subject)))
    End Sub
End Class
