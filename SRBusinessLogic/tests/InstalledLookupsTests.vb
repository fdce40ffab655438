Imports Xunit
Imports SRBusinessLogic

''' <summary>
''' The lookup rows the installer writes, read through the business code as the program's windows read them, against
''' the SQL Server stand-in with the installed database.
''' </summary>
Public Class InstalledLookupsTests
    Public Sub New()
        SRBLCommissionsTests.UseStandIn()
    End Sub

    ' The New Property wizard offers residential and commercial types (a residential property is named by its
    ' street); a contact saved with the contact window's default status (22) is in the contact lists; the deals are
    ' of the three kinds FenriLio names.
    <Fact>
    Public Sub InstalledDatabaseAnswersThePropertyTypesContactListsAndDealTypes()
        Dim mark As String = "Lookup " & New Random().Next(100000, 999999)
        Dim types As DataTable = (New ZallaLix.SYSATRAProperty("TalneVio LLC", "TalneVio")).GetPropertyClass().Tables(0)
        Dim residential As DataRow() = types.Select("PropertyClassTypeUC_FK = " & FenriLio.Enums.ePropClassType.eResidential & " AND PropertyClassificationIsUnit = 0")
        Assert.NotEmpty(residential)
        Assert.NotEmpty(types.Select("PropertyClassTypeUC_FK = " & FenriLio.Enums.ePropClassType.eCommercial))
        Dim prop As New ZallaLix.clsProperty With {.PropertyClassificationUC_FK = CStr(residential(0)("PropertyClassificationUC")),
            .PropertyFileAsName = "typed", .PropertyStreetNumber = "12", .PropertyStreetName = mark, .PropertyPrivate = "False"}
        Assert.True((New SRBLProperty).SaveProperty(prop))
        Assert.Equal("12 " & mark, prop.PropertyFileAsName)

        ' the rights a user holds once logged on, which the contact lists check
        If ZallaLix.clsSYSATRAGlobal.dsSecurityRights Is Nothing OrElse ZallaLix.clsSYSATRAGlobal.dsSecurityRights.Tables.Count = 0 Then
            ZallaLix.clsSYSATRAGlobal.dsSecurityRights = (New SRBLUserSecurity).GetUserSecurityRights("agent")
        End If
        Dim bl As New SRBLAddressBook
        Call bl.SaveContactInfo("", New ZallaLix.clsAddressBookIndividual With {.FileAs = mark, .LastName = mark, .StatusUC_FK = 22})
        Dim contacts As DataTable = bl.GetContactsForUser("agent", 0, New ZallaLix.clsAdmin.clsTeamSettings, "")
        Assert.Single(contacts.Select("Display = '" & mark & "'"))

        Dim deals As DataTable = (New SRBLDeal).GetDealTypes().Tables(0)
        For Each kind As FenriLio.Enums.eDealTypes In {FenriLio.Enums.eDealTypes.eFinancingDeal, FenriLio.Enums.eDealTypes.eBrokerageDeal, FenriLio.Enums.eDealTypes.eLeasingDeal}
            Assert.Single(deals.Select("DealTypeUC = " & kind & " AND DealType = " & kind))
        Next
    End Sub
End Class
