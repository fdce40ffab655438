Imports Xunit
Imports SRBusinessLogic

Public Class SRBLFinancialCalculationsTests
    ' Worked by hand: 100,000 at 6% over 30 years (360 months) is 599.55 a month; interest only
    ' is 6% of 100,000 over 12 months.
    <Fact>
    Public Sub LoanPaymentAmortizedAndInterestOnly()
        Assert.Equal("$599.55", SRBLFinancialCalculations.CalculateMonthlyPandI("6", "360", "$100,000"))
        Assert.Equal("$500.00", SRBLFinancialCalculations.CalculateMonthlyPandI("6%", "Interest Only", "100,000"))
        Assert.Equal("", SRBLFinancialCalculations.CalculateMonthlyPandI("6", "0", "100000"))
    End Sub

    ' Income 150,000 less expenses 60,000 is an NOI of 90,000; on a price of 1,200,000 that is a
    ' 7.5% cap rate.
    <Fact>
    Public Sub NOIAndCapRate()
        Assert.Equal("$90,000", SRBLFinancialCalculations.CalculateNOI("$60,000", "$150,000"))
        Assert.Equal("7.50", SRBLFinancialCalculations.CalculateCapRate("$1,200,000", "$90,000"))
        Assert.Equal("", SRBLFinancialCalculations.CalculateCapRate("0", "$90,000"))
    End Sub

    ' Price 400,000 + closing 24,000 - loan 100,000 = 324,000 invested; NOI 36,000 - 12 x 1,500
    ' paid on the loan = 18,000 returned; 18,000 / 324,000 = 5.56%.
    <Fact>
    Public Sub CashOnCash()
        Assert.Equal("5.56%", SRBLFinancialCalculations.CalculateCashOnCash("$400,000", "$24,000", "$100,000", "$36,000", "$1,500"))
        Assert.Equal("5.56%", SRBLFinancialCalculations.CalculateCashOnCash("324,000", "18,000"))
    End Sub
End Class

Public Class SRBLUserSecurityTests
    Private Shared Sub Create(ByVal userID As String, ByVal password As String)
        Call (New SRBLUserSecurity).CreateUser(userID, password, "User", New ZallaLix.clsAddressBookIndividual, True, "", "")
    End Sub

    ' The first user as the program's start makes it (frmStartup), then logging in, against the
    ' SQL Server stand-in and the installed database; logged in, the first user (group Admin) holds
    ' every right, read as the login reads them.
    <Fact>
    Public Sub CreatedUserLogsInWithItsPasswordOnlyAndHoldsTheAdminRights()
        SRBLCommissionsTests.UseStandIn()
        Dim userID As String = "u" & New Random().Next(100000, 999999)
        Dim contact As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Jane", .LastName = "Doe", .WhoEntered = userID}
        Dim bl As New SRBLUserSecurity
        Assert.True(bl.CreateUser(userID, "secret", "Admin", contact, True, "", "", Nothing))
        Assert.True(bl.AuthenticateUser(userID, "secret"))
        Assert.Throws(Of SRBLExceptionUserNameAndPasswordMismatch)(Function() bl.AuthenticateUser(userID, "Secret"))
        Assert.Throws(Of SRBLExceptionUserNameAndPasswordMismatch)(Function() bl.AuthenticateUser(userID & "x", "secret"))
        Assert.Throws(Of SRBLExceptionUserNameAlreadyExists)(Function() bl.CreateUser(userID, "other", "Admin", contact, True, "", "", Nothing))
        Dim rights As DataSet = (New ZallaLix.SYSATRAUserSecurity("TalneVio LLC", "TalneVio")).GetSecurityRights(userID, "")
        For Each right As FenriLio.Enums.eSecurityRight In [Enum].GetValues(GetType(FenriLio.Enums.eSecurityRight))
            Assert.True(bl.HasSecurityRight(rights, right), right.ToString)
        Next
    End Sub

    ' The user made by ID, password and group only (frmLogon) is stored, with its password.
    <Fact>
    Public Sub UserMadeByIDPasswordAndGroupIsStored()
        SRBLCommissionsTests.UseStandIn()
        Dim userID As String = "g" & New Random().Next(100000, 999999)
        Dim bl As New SRBLUserSecurity
        Assert.True(bl.CreateUser(userID, "secret", "Admin"))
        Assert.True(bl.AuthenticateUser(userID, "secret"))
    End Sub

    <Fact>
    Public Sub NewUserIsRefusedWithTheExceptionOfItsFault()
        Assert.Throws(Of SRBLExceptionUserIDContainsSpaces)(Sub() Create("john smith", "secret"))
        Assert.Throws(Of SRBLExceptionInvalidUserIDLength)(Sub() Create("", "secret"))
        Assert.Throws(Of SRBLExceptionInvalidUserIDLength)(Sub() Create(New String("a"c, 21), "secret"))
        Assert.Throws(Of SRBLExceptionInvalidPasswordLength)(Sub() Create("jsmith", ""))
        Assert.Throws(Of SRBLExceptionInvalidPasswordLength)(Sub() Create("jsmith", New String("p"c, 21)))
        Assert.Throws(Of SRBLExceptionDefaultUserID)(Sub() Create("Default123", "secret"))
    End Sub
End Class

Public Class SRBLAppointmentTests
    ' The category list is the installed categories (Vacation among them), not the appointments.
    <Fact>
    Public Sub CategoryListHoldsTheCategories()
        SRBLCommissionsTests.UseStandIn()
        Dim categories As DataTable = (New SRBLAppointment).GetCategoryList().Tables("usp_GetAppointmentCategories")
        Assert.Single(categories.Select("CategoryName = 'Vacation'"))
    End Sub
End Class

Public Class SRBLToDosTests
    ' Dismissing a saved to-do's reminders with its layout, as the reminder window does, answers True.
    <Fact>
    Public Sub DismissingAToDosRemindersAnswersTrue()
        SRBLCommissionsTests.UseStandIn()
        Dim todo As New ZallaLix.clsToDos With {.ToDoItemUC = New Random().Next(100000, 999999), .Subject = "Call the lender", .ReminderPopup = True, .WhoEntered = "admin"}
        Dim bl As New SRBLToDos
        bl.SaveTodo(todo)
        Assert.True(bl.UpdateTodo(todo.ToDoItemUC, "layout", True, "admin"))
    End Sub
End Class

Public Class SRBLImportExportBaseTests
    ' A property's owning entity name field gives the entity's file-as name, not its key.
    <Fact>
    Public Sub OwningEntityNameIsTheEntitysName()
        SRBLCommissionsTests.UseStandIn()
        Dim uc As Integer = (New SRBLAddressBook).SaveContactInfo("", New ZallaLix.clsAddressBookEntity With {.FileAs = "Quill Holdings LLC"})
        Dim matches As New SRBLImportExportBase.clsQualifierMatchCollection
        matches.Add(New SRBLImportExportBase.clsQualifierMatch With {.qualifier = "property", .table = FenriLio.Enums.eTables.ePropertyTable,
            .obj = New ZallaLix.clsProperty With {.PropertyOwningEntityABookUC_FK = CStr(uc)}})
        Assert.Equal("Quill Holdings LLC", (New SRBLImportExportBase).GetFieldValue("<</property-owning entity name/>>", matches))
    End Sub
End Class

''' <summary>
''' Against the SQL Server stand-in that test.sh starts (its port in SQLSTUB_PORT) with the program's
''' database installed.
''' </summary>
Public Class SRBLCommissionsTests
    Public Sub New()
        UseStandIn()
    End Sub

    Friend Shared Sub UseStandIn()
        ZallaLix.clsSYSATRAGlobal.DBServer = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSTUB_PORT")
        ZallaLix.clsSYSATRAGlobal.DBDatabase = "RealEstate2002"
        ZallaLix.clsSYSATRAGlobal.DBDecryptLogin = "sa"
        ZallaLix.clsSYSATRAGlobal.DBDecrytPassword = "sa"
    End Sub

    Private Shared Function Split(ByVal kind As Integer, ByVal amount As String) As ZallaLix.clsCommissionDetails
        Return New ZallaLix.clsCommissionDetails With {.CommissionDetailsCommissionBreakDownTypeUC_FK = kind, .CommissionDetailsFeeAmount = amount, .CommissionDetailsFeePercent = "0", .CommissionDetailsCommissionPercentTypeUC_FK = "1"}
    End Function

    ' A 15,000 fee on a bid split 1,000 to a third party (kind 1) and 2,500 + 500 inside the firm (kind 2).
    <Fact>
    Public Sub SavedCommissionComesBackWithItsSplitsTotalledByKind()
        Dim bl As New SRBLCommissions
        Dim record As Integer = New Random().Next(100000, 900000)
        Dim c As New ZallaLix.clsCommissions With {.CommissionDealUC_FK = 1, .CommissionTableUC_FK = FenriLio.Enums.eTables.eBidTable, .CommissionRecordUC_FK = record,
            .CommissionBusinessAmount = "250000", .CommissionFeePercent = "6", .CommissionFeeDollar = "15000", .CommissionFeeEnteredValue = 1,
            .CommissionWhoEnteredUserLogin_FK = "admin", .CommissionDetailsCollection = New ZallaLix.clsCommissionDetailsCollection}
        c.CommissionDetailsCollection.Add(Split(1, "1000"))
        c.CommissionDetailsCollection.Add(Split(2, "2500"))
        c.CommissionDetailsCollection.Add(Split(2, "500"))
        Dim uc As Long = bl.SaveCommissions(c)

        Dim saved As ZallaLix.clsCommissions = bl.GetCommissions(11, record)
        Assert.Equal(uc, CLng(saved.CommissionUC))
        Assert.Equal(1000.0, Val(saved.TotalThirdPartySplits))
        Assert.Equal(3000.0, Val(saved.TotalInternalSplits))
        Assert.Equal(3, saved.CommissionDetailsCollection.Count)
        Assert.Null(bl.GetCommissions(11, record + 1))
    End Sub
End Class
