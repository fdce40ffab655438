' Exercises the contact-side data classes against the installed database and supplies the shared
' helpers that CalendarProceduresTests also calls. UseInstalledDatabase loads the stored
' connection settings, with the port taken from the SQLSTUB_PORT environment variable, and
' installs admin settings with teams off; the constructor calls it before each test, before any
' data class is created. RunSql writes fixture rows with plain SQL, and NewContact saves a minimal
' contact tagged with the TESTBUY entry type, which the category map and contact list tests match
' on. Each test saves through a data class, reads back, changes and deletes, asserting at every
' step.
Imports System.Data.SqlClient
Imports Xunit
Imports ZallaLix

''' <summary>
''' The contact procedures of the installed database, through the ZallaLix classes that call them:
''' profiles and their searches, action plans, leads, related contacts, the contact list.
''' </summary>
Public Class ContactProceduresTests
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    Public Sub New()
        UseInstalledDatabase()
    End Sub

    ''' <summary>
    ''' The stored settings point at the installed database on the stand-in; teams off, as a first
    ''' start leaves them.
    ''' </summary>
    Friend Shared Sub UseInstalledDatabase()
        TestDBConnectionTests.LoadStoredSettings("127.0.0.1," & Environment.GetEnvironmentVariable("SQLSTUB_PORT"), "RealEstate2002")
        Dim admin As New clsAdmin
        admin.TeamSettings = New clsAdmin.clsTeamSettings
        ' EnableTeams is held as the string "False", not a Boolean.
        admin.TeamSettings.EnableTeams = "False"
        ' A new admin object replaces whatever the shared global held, so team settings from any
        ' earlier test are reset.
        [Global].PublicVariables.AdminSettings = admin
    End Sub

    ''' <summary>Fixture rows that the forms write with their own SQL; values as @p0, @p1, ...</summary>
    Friend Shared Function RunSql(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim db As New SYSATRABase(Company, App)
        Using cmd As New SqlCommand(sql, db.GetConnection())
            ' Parameters are named @p0, @p1 and so on by position, so the SQL must use those
            ' names; a Nothing value is sent as DBNull.Value.
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            ' The connection is opened only after the parameters are added and is closed in
            ' Finally, so a failing statement still closes it.
            db.OpenConnection()
            Try
                ' ExecuteScalar returns the first column of the first row, so an INSERT followed
                ' by SELECT SCOPE_IDENTITY() yields the new key, and a plain INSERT yields
                ' Nothing.
                Return cmd.ExecuteScalar()
            Finally
                db.CloseConnection()
            End Try
        End Using
    End Function

    Friend Shared Function NewContact(ByVal fileAs As String, Optional ByVal statusUC As Integer = 0) As Long
        Dim contact As New clsAddressBookIndividual
        contact.FileAs = fileAs
        ' Entry types are stored with their quotes, as 'TESTBUY'; a non-zero statusUC such as a
        ' lead status changes how the contact list treats the contact.
        contact.RelatedEntryTypes = "'TESTBUY'"
        contact.StatusUC_FK = statusUC
        ' Saved with an empty owner id; the returned code is the new contact's key.
        Return (New SYSATRAAddressBook(Company, App)).SaveContactInfo("", contact)
    End Function

    <Fact>
    Public Sub ContactsAreSavedReadBackChangedWatchedAndDeleted()
        Dim ab As New SYSATRAAddressBook(Company, App)
        Dim contact As New clsAddressBookIndividual
        contact.FirstName = "Dana"
        contact.LastName = "Wells"
        contact.FileAs = "Wells, Dana"
        contact.RelatedEntryTypes = "'Buyer'"
        contact.MainLocation = New clsAddressBookLocation
        contact.MainLocation.LocationTypeUC_FK = "Business"
        contact.MainLocation.City = "Dayton"
        ' agent1 is passed as the owner and reads back as OwnerID.
        Dim uc As Integer = ab.SaveContactInfo("agent1", contact)

        Dim back As clsAddressBook = ab.GetContactInfo(uc)
        ' GetContactInfo returns the base type, and an individual comes back as
        ' clsAddressBookIndividual, so the CType below is valid.
        Assert.IsType(Of clsAddressBookIndividual)(back)
        Assert.Equal("Dana", CType(back, clsAddressBookIndividual).FirstName)
        Assert.Equal("Dayton", back.MainLocation.City)
        Assert.Equal("Business", back.MainLocation.LocationTypeUC_FK)
        Assert.Equal("agent1", back.OwnerID)
        Assert.Equal("'Buyer'", back.RelatedEntryTypes)

        back.FileAs = "Wells-Moore, Dana"
        back.MainLocation.City = "Akron"
        ab.UpdateContactInfo("agent1", back)
        Assert.Equal("Wells-Moore, Dana", ab.GetABookFileAsName(uc))
        Assert.Equal("Akron", ab.GetContactInfo(uc).MainLocation.City)

        ' agent2 is added as a watcher, not the owner: GetABookWatchers lists only agent2, and
        ' UserIsOwner is false.
        ab.AddToMyContacts(uc, "agent2")
        Assert.Equal("agent2", ab.GetABookWatchers(uc))
        Assert.False(CBool(ab.GetUserContactRelationship(uc, "agent2").Rows(0)("UserIsOwner")))
        ' After RemoveAllWatchers, called with agent1, the watcher list is an empty string.
        ab.RemoveAllWatchers(uc, "agent1")
        Assert.Equal("", ab.GetABookWatchers(uc))

        Dim activity As New clsAddressBookActivity
        activity.ABActivityABookUC_FK = uc
        activity.ABActivityNotes = "Left a message"
        activity.ABActivityDateTimeEntered = "2/3/2026"
        ab.SaveActivity(activity)
        Assert.Equal("Left a message", ab.GetActivityList(uc).Rows(0)("Comments"))
        ' the activity list's edit opens the activity its row's Hidden_UC names
        Assert.Equal("Left a message", ab.GetActivity(CInt(ab.GetActivityList(uc).Rows(0)("Hidden_UC"))).ABActivityNotes)

        ab.DeleteContact(uc, "agent1")
        ' GetContacts takes the entry type without the quotes it is stored with; after
        ' DeleteContact the list no longer holds the code.
        Assert.DoesNotContain(ab.GetContacts("Buyer", "", Nothing, "").Tables(0).Select(), Function(r) CLng(r("ABookUniqueCode")) = uc)
    End Sub

    <Fact>
    Public Sub ProfilesAreSavedReadBackChangedAndDeleted()
        Dim contact As Long = NewContact("Profile, Pat")
        Dim da As New SRDAABookProfile(Company, App)
        Dim buyer As New clsAddressBookProfileBuyerCommercial
        buyer.MarkToSave = True
        buyer.ABookProfileDealStatusIsActive = "True"
        buyer.PriceFrom = "100000"
        buyer.PriceTo = "500000"
        buyer.UnitsFrom = "4"
        buyer.MinCapRate = "6.5"
        ' Calcs is a separate part with its own MarkToSave; the read-back of MaxPurchasePrice
        ' 450000 shows it was written.
        buyer.Calcs.MaxPurchasePrice = "450000"
        buyer.Calcs.MarkToSave = True
        Dim lender As New clsAddressBookProfileLenderCommercial
        lender.MarkToSave = True
        lender.DoesShortTerm = "True"
        lender.ShortTermLoanAmountTo = "2000000"
        ' Two closing costs hang off the lender's MoreInfo; removing index 0 later leaves only
        ' "Legal".
        For Each name As String In New String() {"Appraisal", "Legal"}
            Dim cost As New clsAddressBookProfileMoreInfoLenderClosingCost
            cost.ClosingCostName = name
            cost.ClosingCostAmount = "250"
            lender.MoreInfo.ClosingCostCollection.Add(cost)
        Next
        Dim col As New clsAddressBookProfileCollection
        col.Add(buyer)
        col.Add(lender)
        ' Neither profile sets ABookUC_FK, so the contact code passed here is what ties them to
        ' the contact when they are read back.
        da.SaveABookProfileCollection(contact, col)

        Dim back As clsAddressBookProfileCollection = da.GetABookProfileCollection(contact)
        Assert.Equal(2, back.Count)
        ' Each profile is picked out by its type, so the asserts do not rely on read-back order.
        Dim b As clsAddressBookProfileBuyerCommercial = Nothing, l As clsAddressBookProfileLenderCommercial = Nothing
        For Each p As clsAddressBookProfile In back
            If TypeOf p Is clsAddressBookProfileBuyerCommercial Then b = p
            If TypeOf p Is clsAddressBookProfileLenderCommercial Then l = p
        Next
        ' Values are stored as text, and Val turns them into Doubles, e.g. "500000" to 500000 and
        ' "6.5" to 6.5.
        Assert.Equal(500000, Val(b.PriceTo))
        Assert.Equal(4, Val(b.UnitsFrom))
        Assert.Equal(6.5, Val(b.MinCapRate))
        Assert.Equal(450000, Val(b.Calcs.MaxPurchasePrice))
        Assert.True(CBool(l.DoesShortTerm))
        Assert.Equal(2, l.MoreInfo.ClosingCostCollection.Count)

        ' The buyer becomes a tenant under the same code: its buyer rows go, the tenant's are read.
        Dim tenant As New clsAddressBookProfileTenantResidential
        tenant.ABookProfileUC = b.ABookProfileUC
        tenant.ABookUC_FK = contact
        tenant.MonthlyRentTo = "2500"
        da.SaveABookProfile(tenant)
        ' One closing cost removed from the lender: only the other stays stored.
        l.MoreInfo.ClosingCostCollection.RemoveAt(0)
        ' The lender read back still has its code, so this save updates it, and the removed
        ' Appraisal cost no longer reads back.
        da.SaveABookProfile(l)
        Dim changed As clsAddressBookProfile = da.GetABookProfile(CLng(b.ABookProfileUC))
        Assert.IsType(Of clsAddressBookProfileTenantResidential)(changed)
        Assert.Equal(2500, Val(CType(changed, clsAddressBookProfileTenantResidential).MonthlyRentTo))
        ' The base-typed result goes into a lender variable through late-bound conversion, which
        ' fails if the stored profile is no longer a lender.
        Dim lenderBack As clsAddressBookProfileLenderCommercial = da.GetABookProfile(CLng(l.ABookProfileUC))
        Assert.Equal(1, lenderBack.MoreInfo.ClosingCostCollection.Count)
        Assert.Equal("Legal", lenderBack.MoreInfo.ClosingCostCollection(0).ClosingCostName)

        ' Saving a collection without the lender deletes it; deleting on the contact removes the rest.
        Dim keep As New clsAddressBookProfileCollection
        keep.Add(changed)
        da.SaveABookProfileCollection(contact, keep)
        Assert.Equal(1, da.GetABookProfileCollection(contact).Count)
        ' A missing profile reads back as Nothing rather than an empty object.
        Assert.Null(da.GetABookProfile(CLng(l.ABookProfileUC)))
        da.DeleteABookProfilesOnContact(contact)
        Assert.Equal(0, da.GetABookProfileCollection(contact).Count)
    End Sub

    <Fact>
    Public Sub ProfileSearchesMatchPropertiesAndProfilesByTypesAndRanges()
        Dim contact As Long = NewContact("Reverse, Ray")
        Dim da As New SRDAABookProfile(Company, App)
        Dim buyer As New clsAddressBookProfileBuyerCommercial
        buyer.ABookUC_FK = contact
        buyer.ABookProfileDealStatusIsActive = "True"
        ' The profile covers property types 9101 and 9102, prices 100000 to 500000 and units 4 to
        ' 20.
        buyer.ABookProfilePropertyTypes = "9101,9102"
        buyer.PriceFrom = "100000"
        buyer.PriceTo = "500000"
        buyer.UnitsFrom = "4"
        buyer.UnitsTo = "20"
        da.SaveABookProfile(buyer)

        Dim search As New clsAddressBookSearchProfileBuyerCommercial
        search.ABookProfilePropertyTypes = "9102"
        search.Price = "300000"
        search.Units = "10"
        ' Reverse search: type 9102, price 300000 and 10 units fall inside every range, so the
        ' profile is found, its code in Hidden_ProfileUC; with the two False flags, inactive
        ' profiles are left out.
        Dim found As DataTable = da.SearchProfileReverse(search, False, False, "")
        Assert.Contains(found.Rows.Cast(Of DataRow)(), Function(r) CLng(r("Hidden_ProfileUC")) = CLng(buyer.ABookProfileUC))

        ' 30 units is above UnitsTo 20, so the profile drops out; then 10 units with type 9103,
        ' which is not among 9101 and 9102, misses too.
        search.Units = "30"
        found = da.SearchProfileReverse(search, False, False, "")
        Assert.DoesNotContain(found.Rows.Cast(Of DataRow)(), Function(r) CLng(r("Hidden_ProfileUC")) = CLng(buyer.ABookProfileUC))
        search.Units = "10"
        search.ABookProfilePropertyTypes = "9103"
        found = da.SearchProfileReverse(search, False, False, "")
        Assert.DoesNotContain(found.Rows.Cast(Of DataRow)(), Function(r) CLng(r("Hidden_ProfileUC")) = CLng(buyer.ABookProfileUC))
        ' The forward search lists the properties of the profile's types inside its square-foot range.
        buyer.SqFtFrom = "500"
        buyer.SqFtTo = "2000"
        da.SaveABookProfile(buyer)
        Dim dp As New SYSATRAProperty(Company, App)
        Dim prop As New clsProperty
        ' Each part of the new property is marked not initialized before it is saved.
        For i As Integer = 1 To clsProperty.NUM_PARTS
            prop.InitializedPart(i) = False
        Next
        prop.PropertyFileAsName = "Reverse Lofts"
        ' Type 9101 is one of the profile's types, and 1500 square feet lies within 500 to 2000,
        ' so the forward search lists the property.
        prop.PropertyClassificationUC_FK = "9101"
        prop.PropertySqFeet = "1500"
        dp.SaveProperty(prop)
        Dim props As DataTable = Nothing
        ' SearchProfile fills props through its ByRef argument; its return value is asserted True.
        Assert.True(da.SearchProfile(props, buyer, "", ""))
        Assert.Contains(props.Rows.Cast(Of DataRow)(), Function(r) CLng(r("PropertyUC")) = CLng(prop.PropertyUC))
        prop.PropertySqFeet = "2500"
        dp.SaveProperty(prop)
        ' At 2500 square feet the property is above SqFtTo 2000; props may come back as Nothing
        ' when nothing matches, so the assert accepts either case.
        props = Nothing
        da.SearchProfile(props, buyer, "", "")
        Assert.True(props Is Nothing OrElse Not props.Rows.Cast(Of DataRow)().Any(Function(r) CLng(r("PropertyUC")) = CLng(prop.PropertyUC)))

        ' An inactive profile is found only when inactive ones are asked for.
        buyer.ABookProfileDealStatusIsActive = "False"
        da.SaveABookProfile(buyer)
        search.ABookProfilePropertyTypes = "9102"
        Assert.DoesNotContain(da.SearchProfileReverse(search, False, False, "").Rows.Cast(Of DataRow)(), Function(r) CLng(r("Hidden_ProfileUC")) = CLng(buyer.ABookProfileUC))
        ' With the first flag True, inactive profiles are searched as well.
        Assert.Contains(da.SearchProfileReverse(search, True, False, "").Rows.Cast(Of DataRow)(), Function(r) CLng(r("Hidden_ProfileUC")) = CLng(buyer.ABookProfileUC))
    End Sub

    <Fact>
    Public Sub ActionPlansAreSavedReadBackChangedAndDeleted()
        Dim contact As Long = NewContact("Plan, Paula")
        Dim da As New SYSATRAAddressBookActionPlan(Company, App)
        Dim plan As New clsAddressBookActionPlan
        plan.MarkToSave = True
        plan.ABookActionPlanEvent = "Call back"
        plan.ABookActionPlanDate = "3/4/2026"
        plan.ABookActionPlanComments = "about the lease"
        Dim col As New clsAddressBookActionPlanCollection
        col.Add(plan)
        da.SaveABookActionPlanCollection(contact, col)

        ' The collection save assigns ABookActionPlanUC, which is read back here for the later
        ' single-plan calls.
        Dim back As clsAddressBookActionPlanCollection = da.GetABookActionPlanCollection(contact)
        Assert.Equal(1, back.Count)
        Assert.Equal("Call back", back(0).ABookActionPlanEvent)
        Assert.Equal("about the lease", back(0).ABookActionPlanComments)
        Dim uc As Integer = CInt(back(0).ABookActionPlanUC)

        back(0).ABookActionPlanEvent = "Visit"
        ' The changed item is marked to save again before the second collection save.
        back(0).MarkToSave = True
        da.SaveABookActionPlanCollection(contact, back)
        ' Appointment key 77 reads back as the string "77".
        da.SaveABookActionPlanAppointmentKeys(uc, 77)
        da.MarkABookActionPlanComplete(uc)
        Dim one As clsAddressBookActionPlan = da.GetABookActionPlan(uc)
        Assert.Equal("Visit", one.ABookActionPlanEvent)
        Assert.Equal("77", one.ABookActionPlanApptUC_FK)
        Assert.True(CBool(one.ABookActionPlanCompleted))

        ' DeleteABookActionPlan takes the contact code, not the plan code, and removes that
        ' contact's plans.
        da.DeleteABookActionPlan(contact)
        Assert.Equal(0, da.GetABookActionPlanCollection(contact).Count)
    End Sub

    <Fact>
    Public Sub LeadsAreAddedUpdatedAssignedAndReadBack()
        Dim contact As Long = NewContact("Lead, Lee")
        Dim da As New SYSATRALeads(Company, App)
        Dim lead As New clsLead
        lead.LeadUC = 0
        lead.LeadABookUC_FK = contact
        lead.LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eAssigned
        ' With LeadUC at 0, SaveLead returns the new lead's code, which must be above 0.
        Dim uc As Integer = da.SaveLead(lead)
        Assert.True(uc > 0)

        lead.LeadFollowUpDate = "5/6/2026"
        lead.LeadAssignmentStatusUC = FenriLio.Enums.eLeadAssignmentStatuses.eUnassigned
        lead.LeadResponseStatusUC_FK = 0
        da.SaveLead(lead)
        lead.LeadUserID_FK = "agent7"
        ' AssignLeads takes the user from LeadUserID_FK and must return True; GetLead then shows
        ' agent7.
        Assert.True(da.AssignLeads(lead))
        Dim log As New clsLeadAssignmentLog
        log.LeadUC_FK = uc
        log.AssignmentDescriptionUC_FK = 1
        log.ActionByUser = "admin"
        log.CurrentUser = "agent7"
        log.PreviousUser = ""
        ' Call is needed to invoke a method on a New expression as a statement.
        Call (New SYSATRALeadAssignmentLog(Company, App)).AddLeadAssignmentLogEntry(log)

        Dim back As clsLead = da.GetLead(uc)
        Assert.Equal(contact, CLng(back.LeadABookUC_FK))
        Assert.Equal("agent7", back.LeadUserID_FK)
        ' The follow-up date is compared as a Date, so the stored text format does not matter.
        Assert.Equal(#5/6/2026#, CDate(back.LeadFollowUpDate))
        ' The user's leads come back in the table named LeadsList.
        Dim mine As DataTable = da.GetLeadsForUser("agent7").Tables("LeadsList")
        Assert.Contains(mine.Rows.Cast(Of DataRow)(), Function(r) CInt(r("LeadUC")) = uc)
    End Sub

    <Fact>
    Public Sub RelatedContactsOfAPropertyAreReplacedAndRead()
        Dim first As Long = NewContact("Related, Rita")
        Dim second As Long = NewContact("Related, Rob")
        ' The property key is the next code of tblProperty.PropertyUC.
        Dim propertyUC As Long = (New SYSATRABase(Company, App)).GetNextUniqueCode("tblProperty", "PropertyUC")
        Dim da As New SYSATRARelatedContact(Company, App)
        Dim col As New clsRelatedContactCollection
        For Each uc As Long In New Long() {first, second}
            Dim rc As New clsRelatedContact
            rc.ContactUniqueCode = uc
            rc.ContactDescription = "Attorney"
            col.Add(rc)
        Next
        da.SaveRelatedContactCollectionOnProperty(propertyUC, col, 0)
        Dim back As clsRelatedContactCollection = da.GetRelatedContactCollectionOnProperty(propertyUC)
        Assert.Equal(2, back.Count)
        Assert.Equal("Attorney", back(0).ContactDescription)
        Assert.True(back(0).ContactSaved)

        ' Saving the shortened collection replaces the stored set: the first contact's link goes,
        ' and only the second's remains, its code read back as a string.
        col.RemoveAt(0)
        da.SaveRelatedContactCollectionOnProperty(propertyUC, col, 0)
        back = da.GetRelatedContactCollectionOnProperty(propertyUC)
        Assert.Equal(1, back.Count)
        Assert.Equal(CStr(second), back(0).ContactUniqueCode)
    End Sub

    <Fact>
    Public Sub ContactListHoldsTheEntryTypesContactsButNotLeads()
        ' The INSERT and SELECT run as one batch, and CAST makes the scalar an int; this status
        ' has the type Lead.
        Dim leadStatus As Integer = CInt(RunSql("INSERT INTO tblStatus (StatusType, StatusDescription, StatusOrder) VALUES ('Lead', 'New lead', 1) SELECT CAST(SCOPE_IDENTITY() AS int)"))
        Dim contact As Long = NewContact("Listed, Lou")
        Dim lead As Long = NewContact("Listed, Lead", leadStatus)

        Dim ab As New SYSATRAAddressBook(Company, App)
        Dim rows As DataRow() = ab.GetContacts("TESTBUY", "", Nothing, "").Tables(0).Select()
        Assert.Contains(rows, Function(r) CLng(r("ABookUniqueCode")) = contact)
        ' The contact saved with the Lead status is left out of the default list.
        Assert.DoesNotContain(rows, Function(r) CLng(r("ABookUniqueCode")) = lead)
        ' With the sixth argument True, the lead is listed as well.
        rows = ab.GetContacts("TESTBUY", "", Nothing, "", False, True).Tables(0).Select()
        Assert.Contains(rows, Function(r) CLng(r("ABookUniqueCode")) = lead)
    End Sub
End Class
