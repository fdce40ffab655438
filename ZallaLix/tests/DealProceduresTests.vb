' Runs xUnit facts against the database that ContactProceduresTests prepares, driving the ZallaLix
' deal, commission and property-figure classes end to end. Each fact builds objects in memory,
' saves them through a SYSATRA class, reads them back through lists, lookups or direct SQL, and
' asserts on the stored values. The helpers build a property row by SQL, an unsaved brokerage deal
' on it, and a deals list for given viewer rights, and Listed finds one deal in such a list. Saves
' write generated codes such as DealUC and bid, quote or offer codes back into the passed objects,
' and later steps read them, so the order of calls within a fact matters.
Imports Xunit
Imports ZallaLix

''' <summary>
''' The deal procedures of the installed database, through the ZallaLix classes that call them:
''' brokerage, financing and leasing deals with their bids, quotes and offers, the deals lists,
''' related contacts and salespeople, approvals, commissions, and a property's closing costs,
''' income, expenses, rent roll and financials.
''' </summary>
Public Class DealProceduresTests
    ''' <summary>
    ''' Company and App go to every data-access constructor in this class, so all facts work against
    ''' the same company data.
    ''' </summary>
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    ''' <summary>
    ''' xUnit creates a new instance for each fact, so this shared setup runs before every test, not
    ''' once per class.
    ''' </summary>
    Public Sub New()
        ContactProceduresTests.UseInstalledDatabase()
    End Sub

    ''' <summary>A property row as the property form leaves it (fixture, written with SQL).</summary>
    Private Shared Function NewProperty(ByVal name As String, Optional ByVal isPrivate As Boolean = False) As Long
        ' The code is taken from the base class's next-code lookup and then inserted by SQL, so
        ' the property exists without going through any property save logic.
        Dim uc As Long = (New SYSATRABase(Company, App)).GetNextUniqueCode("tblProperty", "PropertyUC")
        ' The fixed street number and name are why the deals list shows "12 Main St" as Address;
        ' isPrivate fills PropertyPrivate, which the visibility fact uses to hide a deal from
        ' viewers without rights.
        ContactProceduresTests.RunSql("INSERT INTO tblProperty (PropertyUC, PropertyFileAsName, PropertyStreetNumber, PropertyStreetName, PropertyCity, PropertyPrivate, PropertyDeleted) VALUES (@p0, @p1, '12', 'Main St', 'Springfield', @p2, 0)", uc, name, isPrivate)
        Return uc
    End Function

    ''' <summary>
    ''' Builds an unsaved deal: for property 57 the file number is "F-57". Type "2" is the type
    ''' DealList asks for, the 500000 asking price is what the list shows as Listing Price, and
    ''' status "4" becomes the first status history entry.
    ''' </summary>
    Private Shared Function NewBrokerage(ByVal propertyUC As Long, ByVal name As String) As clsDealBrokerage
        Dim deal As New clsDealBrokerage
        deal.DealName = name
        deal.FileNumber = "F-" & propertyUC
        deal.DealType_FK = "2"
        deal.DealBrokeragePropertyUC_FK = CStr(propertyUC)
        deal.DealBrokerageAskingPrice = "500000"
        deal.DealBrokerageStatusUC_FK = "4"
        deal.DealBrokerageWhoEnteredUserLogin_FK = "agent"
        Return deal
    End Function

    ''' <summary>
    ''' Compares codes as text over every row and returns Nothing when the deal is absent; facts
    ''' assert on Nothing to show a deal is hidden from a list.
    ''' </summary>
    Private Shared Function Listed(ByVal dealUC As String, ByVal list As DataTable) As DataRow
        For Each row As DataRow In list.Rows
            If CStr(row("DealUC")) = dealUC Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' With teams left as Nothing team support is switched off ("False"); any teams string switches
    ''' it on with filtering, so teams:="7" limits the list to deals linked to team 7. The first
    ''' table of the returned set is the list.
    ''' </summary>
    Private Shared Function DealList(ByVal abookUCs As String, Optional ByVal onlyMine As Boolean = False, Optional ByVal canView As Boolean = True, Optional ByVal canApprove As Boolean = True, Optional ByVal teams As String = Nothing) As DataTable
        Dim ts As New clsAdmin.clsTeamSettings
        ts.EnableTeams = IIf(teams Is Nothing, "False", "True")
        ts.FilterByTeams = "True"
        Return (New SYSATRADeal(Company, App)).GetDealListByType(2, abookUCs, ts, teams, onlyMine, "", canView, canApprove).Tables(0)
    End Function

    <Fact>
    Public Sub BrokerageDealIsSavedListedChangedAndDeleted()
        Dim prop As Long = NewProperty("Bid House")
        Dim buyer As Long = ContactProceduresTests.NewContact("Buyer, Bo")
        Dim da As New SYSATRADealBrokerage(Company, App)
        Dim deal As clsDealBrokerage = NewBrokerage(prop, "Bid House sale")
        ' The contact flagged IsMain is the one the list reports as MainContact and
        ' GetDealMainContact returns.
        Dim main As New clsDealRelatedContact
        main.DealRelatedContactsABookUC_FK = CStr(buyer)
        main.DealRelatedContactsIsMain = "True"
        deal.DealRelatedContactCollection.Add(main)
        ' Child rows here are flagged MarkToSave before the deal is saved.
        Dim bid As New clsDealBrokerageBid
        bid.MarkToSave = True
        bid.DealBrokerageBidPrice = "450000"
        ' The buyer's last price, 470000, not the 450000 bid price, is what the commission lookup
        ' later reports as the business amount.
        bid.DealBrokerageBidBuyerLastPrice = "470000"
        deal.DealBrokerageBidCollection.Add(bid)
        ' The save fills deal.DealUC and bid.DealBrokerageBidUC, which every step below uses.
        da.SaveDealBrokerage(deal)

        ' An empty viewer string with default rights and no teams is the widest view, so the new
        ' deal must appear.
        Dim row As DataRow = Listed(deal.DealUC, DealList(""))
        Assert.Equal("Bid House sale", row("DealName"))
        Assert.Equal("Bid House", row("PropertyName"))
        ' Address is street number then street name: "12" and "Main St" give "12 Main St".
        Assert.Equal("12 Main St", row("Address"))
        Assert.Equal("Buyer, Bo", row("MainContact"))
        Assert.Equal(500000D, CDec(row("Listing Price")))
        Dim rc As New SYSATRADealRelatedContact(Company, App)
        Assert.Equal(buyer, rc.GetDealMainContact(CLng(deal.DealUC)))
        Dim comm As New SYSATRACommissions(Company, App)
        ' Reading by code 11 and the bid's code gives 470000, the buyer's last price set above.
        Assert.Equal(470000D, CDec(comm.GetBusinessAmount(11, CLng(bid.DealBrokerageBidUC))))
        ' GetDealUC leads from the bid back to the deal that owns it.
        Assert.Equal(CInt(deal.DealUC), comm.GetDealUC(11, CInt(bid.DealBrokerageBidUC)))

        ' A changed status adds a history entry; the asking price is what the list shows.
        Dim history As New SYSATRAStatusHistory(Company, App)
        ' The first save has already recorded one history entry holding the starting status "4".
        Assert.Equal("4", history.GetStatusHistoryByDealCollection(CLng(deal.DealUC)).Item(0).StatusHistoryStatusUC_FK)
        deal.DealBrokerageStatusUC_FK = "5"
        deal.DealBrokerageAskingPrice = "480000"
        deal.DealBrokerageWhoModifiedUserLogin_FK = "boss"
        da.SaveDealBrokerage(deal)
        ' Saving with status "5" adds a second entry, so the count goes from 1 to 2.
        Assert.Equal(2, history.GetStatusHistoryByDealCollection(CLng(deal.DealUC)).Count)
        Assert.Equal(480000D, CDec(Listed(deal.DealUC, DealList(""))("Listing Price")))

        Dim bids As New SYSATRADealBrokerageBid(Company, App)
        bids.DeleteDealBrokerageBid(CLng(bid.DealBrokerageBidUC))
        ' The amount is compared as the text "0", which is what the lookup returns once the bid
        ' row is gone.
        Assert.Equal("0", comm.GetBusinessAmount(11, CLng(bid.DealBrokerageBidUC)))
        Dim deals As New SYSATRADeal(Company, App)
        ' DeleteDealFake alone drops the deal from the list; DeleteDeal then removes its status
        ' history and related contacts.
        deals.DeleteDealFake(CLng(deal.DealUC))
        Assert.Null(Listed(deal.DealUC, DealList("")))
        deals.DeleteDeal(CLng(deal.DealUC))
        Assert.Equal(0, history.GetStatusHistoryByDealCollection(CLng(deal.DealUC)).Count)
        Assert.Equal(0, rc.GetRelatedContactCollectionOnDeal(CLng(deal.DealUC)).Count)
    End Sub

    <Fact>
    Public Sub BrokerageDealIsReadWholeWithBidNotesAndScheduleAndDeleted()
        Dim da As New SYSATRADealBrokerage(Company, App)
        Dim deal As clsDealBrokerage = NewBrokerage(NewProperty("Note House"), "Note House sale")
        Dim bid As New clsDealBrokerageBid
        bid.MarkToSave = True
        bid.DealBrokerageBidPrice = "300000"
        ' The note is tied to the bid table by storing the integer of eBidTable as text.
        bid.DealBrokerageBidLatestNote.Note = "Cash buyer"
        bid.DealBrokerageBidLatestNote.NoteTableUC_FK = CStr(CInt(FenriLio.Enums.eTables.eBidTable))
        deal.DealBrokerageBidCollection.Add(bid)
        Dim closing As New clsDealProcSchedule
        closing.DealProcScheduleEvent = "Closing"
        closing.DealProcScheduleDate = "2027-03-01"
        closing.MarkToSave = True
        deal.DealProcScheduleCollection.Add(closing)
        da.SaveDealBrokerage(deal)

        ' The read takes DealBrokerageUC, not DealUC, and returns the bid's latest note and the
        ' schedule rows together with the deal.
        Dim back As clsDealBrokerage = da.GetDealBrokerage(CLng(deal.DealBrokerageUC))
        Assert.Equal("Note House sale", back.DealName)
        Assert.Equal("Cash buyer", back.DealBrokerageBidCollection(0).DealBrokerageBidLatestNote.Note)
        Assert.Equal("Closing", back.DealProcScheduleCollection(0).DealProcScheduleEvent)

        da.DeleteDealBrokerage(CLng(deal.DealBrokerageUC))
        ' Schedule rows are looked up by the brokerage code and the deal type, and none remain
        ' after DeleteDealBrokerage.
        Assert.Equal(0, (New SYSATRADealProcSchedule(Company, App)).GetDealProcScheduleCollection(CLng(deal.DealBrokerageUC), FenriLio.Enums.eDealTypes.eBrokerageDeal).Count)
    End Sub

    <Fact>
    Public Sub DealsListHoldsPrivateUnapprovedArchivedAndOtherTeamsDealsBack()
        Dim agent As Long = ContactProceduresTests.NewContact("Agent, Al")
        Dim da As New SYSATRADealBrokerage(Company, App)
        ' The property is private, so who may see the deal depends on the rights passed to
        ' DealList.
        Dim deal As clsDealBrokerage = NewBrokerage(NewProperty("Quiet Villa", True), "Quiet Villa sale")
        Dim seller As New clsDealRelatedSalespeople
        seller.DealRelatedSalespeopleABookUniqueCode_FK = CStr(agent)
        deal.DealRelatedSalespeopleCollection.Add(seller)
        da.SaveDealBrokerage(deal)
        ' A contact code 1000 above the agent's, which is not among the deal's salespeople.
        Dim other As String = CStr(agent + 1000)

        ' With viewing rights on, even a viewer unrelated to the deal sees the private deal.
        Assert.NotNull(Listed(deal.DealUC, DealList(other)))
        Assert.Null(Listed(deal.DealUC, DealList(other, canView:=False)))
        ' Without viewing rights, the deal's own salesperson still sees it.
        Assert.NotNull(Listed(deal.DealUC, DealList(CStr(agent), canView:=False)))
        Assert.Null(Listed(deal.DealUC, DealList(other, onlyMine:=True)))
        Assert.NotNull(Listed(deal.DealUC, DealList(CStr(agent), onlyMine:=True)))
        ' Team 7 hides the deal until a row linking the deal to team 7 is written into
        ' tblDealRelatedTeam.
        Assert.Null(Listed(deal.DealUC, DealList(other, teams:="7")))
        ContactProceduresTests.RunSql("INSERT INTO tblDealRelatedTeam (DealUC_FK, TeamUC_FK) VALUES (@p0, 7)", CLng(deal.DealUC))
        Assert.NotNull(Listed(deal.DealUC, DealList(other, teams:="7")))

        ' An unapproved brokerage deal on a public property: listed for approvers and its salespeople.
        Dim pub As clsDealBrokerage = NewBrokerage(NewProperty("Open Lot"), "Open Lot sale")
        ' The same salesperson object is added to the second deal, so the agent is a salesperson
        ' on both.
        pub.DealRelatedSalespeopleCollection.Add(seller)
        da.SaveDealBrokerage(pub)
        ' The deal starts unapproved: a viewer without approval rights who is not its salesperson
        ' does not see it.
        Assert.Null(Listed(pub.DealUC, DealList(other, canApprove:=False)))
        Assert.NotNull(Listed(pub.DealUC, DealList(CStr(agent), canApprove:=False)))
        Dim ts As New clsAdmin.clsTeamSettings
        ts.EnableTeams = "False"
        ' Team support is off here, so the unapproved list is not narrowed by teams.
        Assert.NotNull(Listed(pub.DealUC, da.GetUnapprovedPublicBrokerageDeals(other, False, ts, "")))
        ' After saving with approval status "3" the deal shows for non-approvers and leaves the
        ' unapproved list.
        pub.ApprovalStatus = "3"
        da.SaveDealBrokerage(pub)
        Assert.NotNull(Listed(pub.DealUC, DealList(other, canApprove:=False)))
        Assert.Null(Listed(pub.DealUC, da.GetUnapprovedPublicBrokerageDeals(other, False, ts, "")))

        Dim deals As New SYSATRADeal(Company, App)
        ' Archiving removes the deal from the normal list and moves it to the archive list;
        ' unarchiving brings it back.
        deals.ArchiveDeal(CLng(pub.DealUC), FenriLio.Enums.eDealTypes.eBrokerageDeal)
        Assert.Null(Listed(pub.DealUC, DealList("")))
        Assert.NotNull(Listed(pub.DealUC, deals.GetDealArchiveListByType(2, "", False, "")))
        deals.UnArchiveDeal(CLng(pub.DealUC), FenriLio.Enums.eDealTypes.eBrokerageDeal)
        Assert.NotNull(Listed(pub.DealUC, DealList("")))
        ' The by-property list finds the deal through its property code.
        Assert.NotNull(Listed(pub.DealUC, deals.GetDealListByProperty(CInt(pub.PropertyUC_FK), "").Tables(0)))
    End Sub

    <Fact>
    Public Sub DealSalespeopleAreTakenFromThePropertyWatchedEditedAndRemoved()
        Dim owner As Long = ContactProceduresTests.NewContact("Owner, Oz")
        Dim watcher As Long = ContactProceduresTests.NewContact("Watcher, Wu")
        Dim prop As Long = NewProperty("Shared Tower")
        ' The owner is linked to the property, not the deal, by a direct insert.
        ContactProceduresTests.RunSql("INSERT INTO tblPropertyRelatedSalespeople (PropertyRelatedSalespeoplePropertyUC_FK, PropertyRelatedSalespeopleABookUC_FK) VALUES (@p0, @p1)", prop, owner)
        Dim deal As clsDealBrokerage = NewBrokerage(prop, "Shared Tower sale")
        Dim da As New SYSATRADealBrokerage(Company, App)
        ' Saving the deal copies the property's salesperson onto it, which is why the owner later
        ' counts as eOwner.
        da.SaveDealBrokerage(deal)
        Dim dealUC As Long = CLng(deal.DealUC)

        Dim sp As New SYSATRADealRelatedSalespeople(Company, App)
        Dim w As New clsDealRelatedSalespeople
        w.DealRelatedSalespeopleABookUniqueCode_FK = CStr(watcher)
        w.DealRelatedSalespeopleUserIsOnlyWatcher = "True"
        sp.AddDealRelatedSalespeople(dealUC, w)
        ' Two salespeople: the owner copied from the property and the watcher just added.
        Assert.Equal(2, sp.GetRelatedSalespeopleCollectionOnDeal(dealUC).Count)
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eOwner, sp.GetUserDealRelationship(dealUC, owner))
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eWatcher, sp.GetUserDealRelationship(dealUC, watcher))
        Dim deals As New SYSATRADeal(Company, App)
        ' Of the two comma-joined codes only the owner gives edit rights, so one row comes back;
        ' the watcher alone gives none.
        Assert.Equal(1, deals.CanUserEditDeal(owner & "," & watcher, CInt(dealUC)).Rows.Count)
        Assert.Equal(0, deals.CanUserEditDeal(CStr(watcher), CInt(dealUC)).Rows.Count)

        ' Saving the salespeople again keeps the watchers unless they are deleted too.
        sp.SaveRelatedSalespeopleCollectionOnDeal(dealUC, New clsDealRelatedSalespeopleCollection, False)
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eNotRelated, sp.GetUserDealRelationship(dealUC, owner))
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eWatcher, sp.GetUserDealRelationship(dealUC, watcher))
        sp.DeleteDealRelatedSalespersonIndividual(dealUC, watcher)
        Assert.Equal(0, sp.GetRelatedSalespeopleCollectionOnDeal(dealUC).Count)
        ' After this save both codes come back as editors, two rows.
        deals.SaveDealRelatedSalespeople(CStr(dealUC), owner & "," & watcher, "1")
        Assert.Equal(2, deals.CanUserEditDeal(owner & "," & watcher, CInt(dealUC)).Rows.Count)
    End Sub

    <Fact>
    Public Sub FinancingQuotesAndLeasingOffersAreSavedSelectedAndFigured()
        Dim prop As Long = NewProperty("Loan Plaza")
        Dim fin As New clsDealFinancing
        fin.DealName = "Loan Plaza loan"
        fin.FileNumber = "L-1"
        fin.DealType_FK = "1"
        ' A code of "0" makes the save insert a new financing deal.
        fin.DealFinancingUC = "0"
        fin.DealFinancingPropertyUC_FK = CStr(prop)
        fin.DealFinancingLoanAmount = "900000"
        Dim quote As New clsDealFinancingQuote
        quote.MarkToSave = True
        quote.DealFinancingQuoteAmountRequested = "0"
        fin.DealFinancingQuoteCollection.Add(quote)
        Dim da As New SYSATRADealFinancing(Company, App)
        da.SaveDealFinancing(fin)
        Dim comm As New SYSATRACommissions(Company, App)
        Dim quoteUC As Integer = CInt(quote.DealFinancingQuoteUC)
        ' With no quote received and no amount requested the loan amount is the business.
        Assert.Equal(900000D, CDec(comm.GetBusinessAmount(10, quoteUC)))
        Assert.Equal(CInt(fin.DealUC), comm.GetDealUC(10, quoteUC))
        ' A received quote of 850000 replaces the 900000 loan amount as the business.
        quote.DealFinancingQuoteReceivedQuote = "850000"
        da.SaveDealFinancing(fin)
        Assert.Equal(850000D, CDec(comm.GetBusinessAmount(10, quoteUC)))
        Dim quotes As New SYSATRADealFinancingQuote(Company, App)
        quotes.SelectDealFinancingQuote(quoteUC)
        ' The selected flag is read straight from the table, so the check does not depend on the
        ' quote read method.
        Assert.True(CBool(ContactProceduresTests.RunSql("SELECT DealFinancingQuoteSelected FROM tblDealFinancingQuote WHERE DealFinancingQuoteUC = @p0", quoteUC)))
        quotes.UnSelectDealFinancingQuote(quoteUC)
        Assert.False(CBool(ContactProceduresTests.RunSql("SELECT DealFinancingQuoteSelected FROM tblDealFinancingQuote WHERE DealFinancingQuoteUC = @p0", quoteUC)))

        Dim lease As New clsDealLeasing
        lease.DealName = "Loan Plaza unit 4"
        lease.FileNumber = "L-2"
        lease.DealType_FK = "3"
        lease.DealLeasingUC = "0"
        lease.DealLeasingPropertyUC_FK = CStr(prop)
        Dim offer As New clsDealLeasingOffer
        offer.MarkToSave = True
        ' The landlord's last price, 3200, is the business amount the offer lookup reports under
        ' code 12.
        offer.DealLeasingOfferLandlordLastPrice = "3200"
        lease.DealLeasingOfferCollection.Add(offer)
        Dim leasing As New SYSATRADealLeasing(Company, App)
        leasing.SaveDealLeasing(lease)
        Dim offerUC As Integer = CInt(offer.DealLeasingOfferUC)
        Assert.Equal(3200D, CDec(comm.GetBusinessAmount(12, offerUC)))
        Assert.Equal(CInt(lease.DealUC), comm.GetDealUC(12, offerUC))
        Dim offers As New SYSATRADealLeasingOffer(Company, App)
        offers.AddOfferHistory(offerUC, "Rent", "3000", "3200", "agent")
        ' The history row's to-value holds the last of the two values passed, "3200".
        Assert.Equal("3200", ContactProceduresTests.RunSql("SELECT OfferHistoryToValue FROM tblOfferHistory WHERE OfferHistoryDealLeasingOfferUC_FK = @p0", offerUC))
        offers.DeleteDealLeasingOfferFake(offerUC)
        ' The fake delete only sets the Deleted flag; the row stays until DeleteDealLeasingOffer,
        ' after which the amount reads "0".
        Assert.True(CBool(ContactProceduresTests.RunSql("SELECT DealLeasingOfferDeleted FROM tblDealLeasingOffer WHERE DealLeasingOfferUC = @p0", offerUC)))
        offers.DeleteDealLeasingOffer(offerUC)
        Assert.Equal("0", comm.GetBusinessAmount(12, offerUC))
    End Sub

    <Fact>
    Public Sub FinancingQuoteKeepsItsIndexRateDateLockoutAndTermWhenSavedAgain()
        Dim quotes As New SYSATRADealFinancingQuote(Company, App)
        Dim quote As New clsDealFinancingQuote
        quote.DealFinancingQuoteIndexRateDate = "2024-03-15"
        quote.DealFinancingQuotePrepaymentLockout = "2"
        quote.DealFinancingQuoteTermUC_FK = "1"
        ' The quote is saved, read back and saved again, so any field the read or the save drops
        ' would be lost by the second save.
        quotes.SaveDealFinancingQuote(quote)
        quotes.SaveDealFinancingQuote(quotes.GetDealFinancingQuote(CLng(quote.DealFinancingQuoteUC)))
        Dim saved As clsDealFinancingQuote = quotes.GetDealFinancingQuote(CLng(quote.DealFinancingQuoteUC))
        ' The date is compared as a Date, so the stored text format does not matter.
        Assert.Equal(#3/15/2024#, CDate(saved.DealFinancingQuoteIndexRateDate))
        Assert.Equal(2D, CDec(saved.DealFinancingQuotePrepaymentLockout))
        Assert.Equal("1", saved.DealFinancingQuoteTermUC_FK)
    End Sub

    <Fact>
    Public Sub CommissionWithSplitsIsSavedTotalledChangedAndDeleted()
        Dim broker As Long = ContactProceduresTests.NewContact("Broker, Bea")
        Dim comm As New SYSATRACommissions(Company, App)
        Dim c As New clsCommissions
        ' The details collection is created here before any split is added to it.
        c.CommissionDetailsCollection = New clsCommissionDetailsCollection
        c.CommissionTableUC_FK = FenriLio.Enums.eTables.eBidTable
        c.CommissionRecordUC_FK = 987654
        c.CommissionBusinessAmount = "100000"
        c.CommissionFeePercent = "6"
        c.CommissionFeeDollar = "6000"
        c.CommissionFeeEnteredValue = 1
        ' Three splits: breakdown type 1 for 1500, and type 2 twice, for 2000 and 500.
        For Each split As String() In New String()() {New String() {"1", "1500"}, New String() {"2", "2000"}, New String() {"2", "500"}}
            Dim d As New clsCommissionDetails
            d.CommissionDetailsCommissionBreakDownTypeUC_FK = CInt(split(0))
            d.CommissionDetailsContactUC_FK = CInt(broker)
            d.CommissionDetailsFeeAmount = split(1)
            d.CommissionDetailsFeePercent = "0"
            d.CommissionDetailsCommissionPercentTypeUC_FK = "1"
            c.CommissionDetailsCollection.Add(d)
        Next
        comm.SaveCommission(c)

        Dim back As clsCommissions = comm.GetCommission(11, 987654)
        ' Type 1 totals 1500 as third-party splits; type 2 totals 2000 + 500 = 2500 as internal
        ' splits.
        Assert.Equal(1500D, CDec(back.TotalThirdPartySplits))
        Assert.Equal(2500D, CDec(back.TotalInternalSplits))
        Assert.Equal(3, back.CommissionDetailsCollection.Count)
        ' Only a contact who holds a split may view the commission; a code 1000 higher may not.
        Assert.True(comm.CanUserViewThisCommission(0, CStr(broker), 11, 987654))
        Assert.False(comm.CanUserViewThisCommission(0, CStr(broker + 1000), 11, 987654))
        Assert.True(comm.IsUserSplitOnCommission(CInt(broker), 11, 987654))
        Assert.False(comm.IsUserSplitOnCommission(CInt(broker) + 1000, 11, 987654))

        back.CommissionFeeDollar = "7000"
        ' Dropping the 500 split and saving leaves internal splits at 2000, so the save keeps only
        ' the details still in the collection.
        back.CommissionDetailsCollection.RemoveAt(2)
        comm.SaveCommission(back)
        back = comm.GetCommission(11, 987654)
        Assert.Equal(7000D, CDec(back.CommissionFeeDollar))
        Assert.Equal(2000D, CDec(back.TotalInternalSplits))

        comm.DeleteCommission(back.CommissionUC)
        ' Once deleted, the commission read returns Nothing instead of an empty object.
        Assert.Null(comm.GetCommission(11, 987654))
    End Sub

    <Fact>
    Public Sub CommissionKeepsTheCentsOfItsBusinessAmount()
        Dim comm As New SYSATRACommissions(Company, App)
        Dim c As New clsCommissions
        c.CommissionDetailsCollection = New clsCommissionDetailsCollection
        c.CommissionTableUC_FK = FenriLio.Enums.eTables.eBidTable
        c.CommissionRecordUC_FK = 987655
        c.CommissionBusinessAmount = "1250.60"
        comm.SaveCommission(c)
        Dim back As clsCommissions = comm.GetCommission(11, 987655)
        ' Deleting before the assertion keeps a failed check from leaving the row in the shared
        ' database.
        comm.DeleteCommission(back.CommissionUC)
        Assert.Equal(1250.6D, CDec(back.CommissionBusinessAmount))
    End Sub

    <Fact>
    Public Sub ApprovalsKeepTheLatestStatus()
        Dim approvals As New SYSATRADealApproval(Company, App)
        For Each status As String In New String() {"1", "2", "3"}
            Dim a As New clsDealApproval
            a.DealApprovalDealUC_FK = "424242"
            a.DealApprovalStatusUC_FK = status
            ' Each approval's day is its status digit, so the last one saved is also the latest by
            ' time.
            a.DealApprovalDateTime = "2026-12-0" & status & " 10:00"
            approvals.SaveDealApprovalHistory(a)
        Next
        Assert.Equal(3L, approvals.GetLatestSavedStatus(424242))
        ' A deal with no approvals reports 0.
        Assert.Equal(0L, approvals.GetLatestSavedStatus(424243))
    End Sub

    <Fact>
    Public Sub PropertyFiguresAreSavedReadChangedAndDeleted()
        Dim prop As Long = NewProperty("Figures Court")
        Dim costs As New SYSATRAClosingCosts(Company, App)
        Dim costCol As New clsClosingCostsCollection
        For Each name As String In New String() {"Title", "Survey"}
            Dim c As New clsClosingCosts
            c.MarkToSave = True
            c.ClosingCostsDescription = name
            c.ClosingCostsAmount = "300"
            costCol.Add(c)
        Next
        ' Both rows are flagged MarkToSave, so the collection save writes two rows.
        costs.SaveClosingCostsCollection(prop, costCol)
        Assert.Equal(2, costs.GetClosingCostsCollection(prop).Count)
        costCol.RemoveAt(0)
        costCol.Item(0).ClosingCostsAmount = "450"
        ' Saving the shortened collection leaves only the remaining row, now at 450, so rows
        ' missing from the collection are removed.
        costs.SaveClosingCostsCollection(prop, costCol)
        Dim kept As clsClosingCostsCollection = costs.GetClosingCostsCollection(prop)
        Assert.Equal(1, kept.Count)
        Assert.Equal(450D, CDec(costs.GetClosingCost(CLng(kept.Item(0).ClosingCostsUC)).ClosingCostsAmount))

        Dim income As New SYSATRAAddIncome(Company, App)
        Dim inc As New clsAddIncome
        inc.AddIncomePropertyUC_FK = CStr(prop)
        inc.AddIncomeName = "Laundry"
        inc.AddIncomeAmount = "1200"
        income.SaveAddIncome(inc)
        inc.AddIncomeAmount = "1300"
        ' The first save filled AddIncomeUC, so this save updates that row instead of adding one;
        ' the collection stays at one row.
        income.SaveAddIncome(inc)
        Assert.Equal(1300D, CDec(income.GetIncome(CLng(inc.AddIncomeUC)).AddIncomeAmount))
        Assert.Equal(1, income.GetAddIncomeCollection(prop).Count)
        income.DeleteAddIncome(CLng(inc.AddIncomeUC))
        Assert.Equal(0, income.GetAddIncomeCollection(prop).Count)

        ' Expenses: the amounts of three years, read back by year through the crosstab.
        Dim expenses As New SYSATRAExpenses(Company, App)
        Dim e As New clsExpenses
        e.ExpensesPropertyUC_FK = CStr(prop)
        e.ExpensesName = "Taxes"
        ' Each year/amount pair fills one column of the same expense: current, column A and column
        ' B.
        e.ExpensesYearCurr = "2026" : e.ExpensesAmountCurr = "900"
        e.ExpensesYearColA = "2025" : e.ExpensesAmountColA = "800"
        e.ExpensesYearColB = "2024" : e.ExpensesAmountColB = "700"
        expenses.SaveExpenses(e)
        e.ExpensesAmountCurr = "950"
        expenses.SaveExpenses(e)
        ' Asking for the range that covers the three saved years returns one row with each year's
        ' amount in its column.
        Dim byYear As clsExpensesCollection = expenses.GetExpensesCollection(prop, "2024", "2026")
        Assert.Equal(1, byYear.Count)
        Assert.Equal(950D, CDec(byYear.Item(0).ExpensesAmountCurr))
        Assert.Equal(800D, CDec(byYear.Item(0).ExpensesAmountColA))
        Assert.Equal(700D, CDec(byYear.Item(0).ExpensesAmountColB))
        ' A range holding none of the saved years still returns a row, with an empty current
        ' amount.
        Assert.Equal("", expenses.GetExpensesCollection(prop, "2021", "2023").Item(0).ExpensesAmountCurr)
        expenses.DeleteExpenses(CLng(e.ExpensesUC))
        Assert.Equal(0, expenses.GetExpensesCollection(prop, "2024", "2026").Count)

        Dim rolls As New SYSATRARentRoll(Company, App)
        ' As the property window saves it: a new row becomes a unit property under the property.
        Dim r As New clsRentRoll
        r.RentRollUnitNumber = "4B"
        r.RentRollMonthlyRent = "2100"
        r.MarkToSave = True
        Dim rollCol As New clsRentRollCollection
        rollCol.Add(r)
        ' The property object goes with the save so that the new row can become a unit property
        ' under it.
        rolls.SaveRentRollCollection(prop, rollCol, New SYSATRAProperty(Company, App).GetProperty(prop))
        ' The row's property code is no longer the parent property's code, yet the collection read
        ' by the parent still finds it.
        Assert.NotEqual(CStr(prop), r.RentRollPropertyUC_FK)
        r.RentRollMonthlyRent = "2200"
        rolls.SaveRentRoll(r)
        Assert.Equal(2200D, CDec(rolls.GetRentRoll(CLng(r.RentRollUC)).RentRollMonthlyRent))
        Assert.Equal(1, rolls.GetRentRollCollection(prop).Count)
        rolls.DeleteRentRoll(CLng(r.RentRollUC))
        Assert.Equal(0, rolls.GetRentRollCollection(prop).Count)

        Dim financials As New SYSATRAPropertyFinancial(Company, App)
        Dim f As New clsPropertyFinancial
        f.MarkToSave = True
        f.PropertyFinancialsPropertyUC_FK = CStr(prop)
        f.PropertyFinancialsCalculatorType = "2"
        f.PropertyFinancialsCapRate = "6.5"
        f.PropertyFinancialsWhoEnteredUserLogin_FK = "calc-user"
        financials.SavePropertyFinancial(f)
        f.PropertyFinancialsCapRate = "7"
        financials.SavePropertyFinancial(f)
        Assert.Equal("7", financials.GetPropertyFinancial(prop).PropertyFinancialsCapRate)
        ' The lookup by eFull and the entering user finds this row, so eFull and the saved type
        ' "2" have to agree.
        Assert.Equal(f.PropertyFinancialsUC, financials.GetPropertyFinancial(SYSATRAPropertyFinancial.eCalculatorType.eFull, "calc-user").PropertyFinancialsUC)
        financials.DeletePropertyFinancial(prop)
        ' Appending "" turns a Nothing code into "", so the check passes once the financial is
        ' gone.
        Assert.Equal("", financials.GetPropertyFinancial(prop).PropertyFinancialsUC & "")
    End Sub
End Class
