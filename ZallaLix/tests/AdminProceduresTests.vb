' Exercises the administration data-access classes against the installed database with xUnit
' facts, each writing through a ZallaLix class and then reading back through the same or another
' class to check the round trip. Every data-access object is built from the same two constants,
' the same pair clsAdmin passes. Passwords go in encrypted with SRCCrypto and are expected back as
' plain text, so the tests depend on the read side decrypting. Some facts remove what they create
' (the user, the team, the licence row, the backup file); others leave their rows in the database.
Imports System.IO
Imports Xunit
Imports ZallaLix

''' <summary>
''' The administration procedures of the installed database, through the ZallaLix classes that
''' call them: users, passwords and sessions, teams, the admin settings, the licence row, next
''' unique codes, a report and the backup.
''' </summary>
Public Class AdminProceduresTests
    ''' <summary>
    ''' Passed as the two constructor arguments to every data-access object in these tests.
    ''' </summary>
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    Public Sub New()
        ' xUnit creates a new instance of the class for each fact, so this runs before every test
        ' rather than once.
        ContactProceduresTests.UseInstalledDatabase()
    End Sub

    <Fact>
    Public Sub UserIsAddedLogsOnWithASessionChangesPasswordAndIsDeleted()
        Dim crypto As New RalneTo.SRCCrypto
        Dim sec As New SYSATRAUserSecurity(Company, App)
        ' Both passwords are stored encrypted; the asserts below expect GetUserClass to hand them
        ' back decrypted.
        sec.CreateUser("tessa", crypto.Encrypt("first"), "Sales", 0, True, "tessa@example.test", crypto.Encrypt("mail"))

        Dim user As clsUser = sec.GetUserClass("tessa")
        Assert.Equal("first", user.Password)
        Assert.Equal("Sales", user.UserSecurityGroupID)
        Assert.True(user.Active)
        Assert.Equal("mail", user.EmailPassword)
        ' The lookup matches a fresh encryption of the same text, so it passes only if Encrypt
        ' gives the same output each time for the same input.
        Assert.True(sec.checkDBForPassword(crypto.Encrypt("first")).Tables("usp_CheckPassword").Rows.Count > 0)

        ' Rights: the group's, less those the user's own row denies, and the user's own.
        sec.AddGroupSecurityRight("Sales", 901, False)
        sec.AddGroupSecurityRight("Sales", 902, False)
        sec.AddUserSecurityRight("tessa", 902, True)
        sec.AddUserSecurityRight("tessa", 903, False)
        Dim rights As New List(Of Integer)
        For Each row As DataRow In sec.GetSecurityRights("tessa", "").Tables("SecurityRights").Rows
            rights.Add(CInt(row(0)))
        Next
        ' Only rights above 900 are compared, so other rights of the group or user do not matter.
        ' Traced: 901 comes from the group, 902 is dropped because the user's own row for it was
        ' added with True, and 903 is added by the user's row with False, giving 901 then 903; the
        ' order is part of the check.
        Assert.Equal(New Integer() {901, 903}, rights.FindAll(Function(r) r > 900).ToArray())

        ' Log on: login state and a session for this computer, found by user and by session.
        Dim session As String = "2026-12-14 09:30:00"
        sec.UpdateLoginInfo("tessa", True, session)
        sec.AddSession(session, "DESK-7", "tessa")
        Assert.True(sec.GetUserClass("tessa").IsLoggedOn)
        Assert.Equal("first", sec.GetUserClass("tessa").Password)
        ' An empty first argument searches by computer and user; the returned session is used
        ' below, and an empty string means none was found, as the check after log off expects.
        Dim found As String = sec.CheckSession("", "DESK-7", "tessa")
        Assert.NotEqual("", found)
        Assert.Equal("DESK-7", sec.GetSessionComputerName(found))

        sec.UpdateUserPassword("tessa", crypto.Encrypt("second"))
        Assert.Equal("second", sec.GetUserClass("tessa").Password)
        Assert.Equal(0, sec.checkDBForPassword(crypto.Encrypt("first")).Tables("usp_CheckPassword").Rows.Count)

        ' Log off ends the session; the deleted user leaves the users list.
        sec.UpdateLoginInfo("tessa", False)
        sec.DeleteSession(found)
        Assert.False(sec.GetUserClass("tessa").IsLoggedOn)
        Assert.Equal("", sec.CheckSession("", "", "tessa"))
        sec.DeleteUser("tessa")
        Assert.Empty(sec.GetUser().Tables("Users").Select("UserID = 'tessa'"))
    End Sub

    <Fact>
    Public Sub TeamIsSavedWithMembersReadBackAndDeleted()
        Dim teams As New SYSATRATeams(Company, App)
        Dim team As New clsTeams
        team.TeamDescription = "East"
        teams.SaveTeam(team)
        Dim members As New clsTeamMemberCollection
        Dim lead As New clsTeamMember
        lead.UserID_FK = "lena"
        lead.IsAdmin = True
        members.Add(lead)
        Dim rep As New clsTeamMember
        rep.UserID_FK = "rory"
        members.Add(rep)
        ' team.TeamUC is read after SaveTeam, so the test depends on the save filling it in.
        teams.SaveTeamMembersCollection(CLng(team.TeamUC), members)

        Assert.Equal("East", teams.GetTeam(CLng(team.TeamUC)).TeamDescription)
        Assert.Equal(2, teams.GetTeamMembers(CInt(team.TeamUC)).Rows.Count)
        Assert.Single(teams.GetMyTeams("rory").Select("TeamUC = " & team.TeamUC))
        ' Only lena was marked IsAdmin, so rory must admin over no teams and appears instead as a
        ' member lena admins over.
        Assert.Single(teams.GetTeamsThatIAmAdminOver("lena").Select("TeamUC = " & team.TeamUC))
        Assert.Empty(teams.GetTeamsThatIAmAdminOver("rory").Select("TeamUC = " & team.TeamUC))
        Assert.Single(teams.GetMembersofTeamsThatIAmAdminOver("lena").Select("UserID = 'rory'"))

        team.TeamDescription = "East Side"
        teams.SaveTeam(team)
        Assert.Equal("East Side", teams.GetTeam(CLng(team.TeamUC)).TeamDescription)
        teams.DeleteTeam(CLng(team.TeamUC))
        ' After deletion GetTeam still returns an object, whose description is Nothing.
        Assert.Null(teams.GetTeam(CLng(team.TeamUC)).TeamDescription)
        Assert.Empty(teams.GetMyTeams("rory").Select("TeamUC = " & team.TeamUC))
    End Sub

    <Fact>
    Public Sub AdminSettingsAreWrittenAndReadBack()
        Dim crypto As New RalneTo.SRCCrypto
        Dim admin As New SYSATRAAdmin(Company, App)
        Dim settings As clsAdmin = admin.GetAdminSettings()
        settings.DealStatusAndApprovalSettings.BrokerageFirstStatus = "4"
        settings.DealStatusAndApprovalSettings.EnableDealApproval = "True"
        settings.EmailSettings.EmailServerHostName = "127.0.0.1"
        settings.EmailSettings.ServerPortNumber = 2525
        settings.EmailSettings.SSL = True
        ' The test stores the encrypted form and expects plain "smtp" back, so the read side
        ' decrypts; clsEmailSettings.SaveSettingsToDb, by contrast, takes plain text and encrypts
        ' it itself.
        settings.EmailSettings.UserPassword = crypto.Encrypt("smtp")
        ' Worked through clsDealSettings: "2" parses to 2 and is stored as eAny, and the getter
        ' turns it back into "2".
        settings.DealSettings.FileNumberType = "2"
        settings.CompanySettings.PrivateContacts = "True"
        settings.PropertySettings.PropertyUnitsVisibleOnMainScreen = "True"
        settings.DocumentSettings.LoadDocumentsGridBySearch = "True"
        settings.TeamSettings.AllowManyTeams = "True"
        Assert.True(admin.UpdateAdminSettings(settings))

        Dim back As clsAdmin = admin.GetAdminSettings()
        Assert.Equal("4", back.DealStatusAndApprovalSettings.BrokerageFirstStatus)
        Assert.Equal("True", back.DealStatusAndApprovalSettings.EnableDealApproval)
        ' ShowSetup is not set in this test, so the expected "False" is whatever value was already
        ' stored and read at the start.
        Assert.Equal("False", back.DealStatusAndApprovalSettings.ShowSetup)
        Assert.Equal(2525, back.EmailSettings.ServerPortNumber)
        Assert.True(back.EmailSettings.SSL)
        Assert.Equal("smtp", back.EmailSettings.UserPassword)
        Assert.Equal("2", back.DealSettings.FileNumberType)
        Assert.Equal("True", back.CompanySettings.PrivateContacts)
        Assert.Equal("True", back.PropertySettings.PropertyUnitsVisibleOnMainScreen)
        Assert.Equal("True", back.DocumentSettings.LoadDocumentsGridBySearch)
        Assert.Equal("True", back.TeamSettings.AllowManyTeams)

        back.CompanySettings.PrivateContacts = "False"
        admin.UpdateAdminCompanySettings(back.CompanySettings)
        Assert.Equal("False", admin.GetAdminCompanySettings().PrivateContacts)
    End Sub

    ''' <summary>The licence row holds what the program writes and nothing more.</summary>
    <Fact>
    Public Sub LicenceRowIsStoredAndReadBackAsWritten()
        Dim lic As New SYSATRALicensing(Company, App)
        Dim license As New clsLicense
        license.LicenseKey = "KEY-1"
        license.Active = "False"
        license.NumberOfLicenses = "3"
        license.SoftwareLevel = "2"
        license.Demo = "demo-state"
        lic.insertLicensing(license)
        ' Finally clears the licence table even when an assert fails, so the inserted row never
        ' outlives the test.
        Try
            Dim back As clsLicense = lic.GetLicenseComplete()
            Assert.Equal("KEY-1", Trim(back.LicenseKey))
            Assert.Equal("False", back.Active)
            Assert.Equal(3, (New SYSATRAUserSecurity(Company, App)).GetNumberLicenses())
            Assert.False(lic.checkIfActive())
            Assert.Equal("demo-state", Trim(lic.GetDemoInfo().Tables("Demo").Rows(0)("Demo")))
            Dim change As New clsLicense
            change.NumberOfLicenses = "5"
            ' Only NumberOfLicenses is set on the change; the key check after it expects the
            ' update to leave the other stored fields as they were.
            lic.updateLicensing(change)
            Assert.Equal("5", lic.GetLicenseComplete().NumberOfLicenses)
            Assert.Equal("KEY-1", Trim(lic.GetLicenseComplete().LicenseKey))
        Finally
            ContactProceduresTests.RunSql("DELETE FROM tblLicense")
        End Try
    End Sub

    <Fact>
    Public Sub NextUniqueCodesAreHandedOutOnceEach()
        Dim db As New SYSATRABase(Company, App)
        Dim first As Long = db.GetNextUniqueCode("tblTeams", "TeamUC")
        Dim second As Long = db.GetNextUniqueCode("tblTeams", "TeamUC")
        Assert.True(second > first)
        ContactProceduresTests.RunSql("INSERT INTO tblTeams (TeamUC, TeamDescription) VALUES (@p0, 'Far')", second + 10)
        ' Worked: if second is 40, a row is inserted at 50 and the next code is expected to be 51,
        ' one past the highest value in the column rather than one past the last code handed out.
        Assert.Equal(second + 11, db.GetNextUniqueCode("tblTeams", "TeamUC"))
    End Sub

    <Fact>
    Public Sub DealReportListsTheDealsOfTheChosenStatus()
        Dim prop As Long = (New SYSATRABase(Company, App)).GetNextUniqueCode("tblProperty", "PropertyUC")
        ContactProceduresTests.RunSql("INSERT INTO tblProperty (PropertyUC, PropertyFileAsName, PropertyStreetNumber, PropertyStreetName, PropertyCity, PropertyDeleted) VALUES (@p0, 'Report House', '9', 'Oak St', 'Springfield', 0)", prop)
        Dim deal As New clsDealBrokerage
        deal.DealName = "Report House sale"
        deal.FileNumber = "R-" & prop
        deal.DealType_FK = "2"
        deal.DealBrokeragePropertyUC_FK = CStr(prop)
        deal.DealBrokerageAskingPrice = "320000"
        deal.DealBrokerageStatusUC_FK = "7"
        Call (New SYSATRADealBrokerage(Company, App)).SaveDealBrokerage(deal)

        Dim criteria As New clsReportCriteria
        criteria.selectedStatus = "7"
        criteria.selectedDealTypes = "2"
        Dim reports As New SYSATRAReports(Company, App)
        ' Selecting by DealUC keeps other deals in the report from affecting the single-row check.
        Dim rows As DataRow() = reports.loadTransShortData("", False, "", True, True, True, True, criteria, 1).Tables("Crystal_DealByDeal").Select("DealUC = " & deal.DealUC)
        Assert.Single(rows)
        Assert.Equal("Report House sale", rows(0)("DealName"))
        ' The address joins street number and street name with one space, "9" and "Oak St" giving
        ' "9 Oak St".
        Assert.Equal("9 Oak St", rows(0)("PropertyAddress"))
        Assert.Equal(320000D, CDec(rows(0)("DealBrokerageAskingPrice")))
        criteria.selectedStatus = "8"
        Assert.Empty(reports.loadTransShortData("", False, "", True, True, True, True, criteria, 1).Tables("Crystal_DealByDeal").Select("DealUC = " & deal.DealUC))
    End Sub

    <Fact>
    Public Sub DealReportRunsWithTeamsOnButNotFilteringByTeams()
        ' These settings live in a shared global object and stay set after this test, so later
        ' tests in the same run see teams enabled. The string setters convert "True" and "False"
        ' to Booleans.
        [Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True"
        [Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "False"
        Assert.NotNull((New SYSATRAReports(Company, App)).loadTransShortData("", False, "", True, True, True, True, New clsReportCriteria, 1).Tables("Crystal_DealByDeal"))
    End Sub

    <Fact>
    Public Sub BackupWritesTheDatabaseToTheFile()
        ' A new Guid in "N" form, 32 hex digits without hyphens, keeps the file name unique across
        ' runs.
        Dim file As String = Path.Combine(Path.GetTempPath(), "AdminBackup" & Guid.NewGuid.ToString("N") & ".bak")
        Assert.True((New SYSATRAAdmin(Company, App)).BackupDatabase(clsSYSATRAGlobal.DBDatabase, file, clsSYSATRAGlobal.DBDecrytPassword))
        Assert.True(New FileInfo(file).Length > 0)
        IO.File.Delete(file)
    End Sub
End Class
