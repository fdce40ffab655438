' Builds one property object from a row of the old property table, along with at most one deal and
' the records attached to it, ready to be saved. FillProperty copies the row's own columns first.
' It then creates a brokerage, financing or leasing deal from DealType, and after that adds
' salespeople, dated schedule entries and contacts to both the deal and the property. Further
' queries keyed on the row's PropertyID or UniqueCode add bids, quotes, income, expenses and
' financial figures. The method finishes by routing a fixed set of extra columns to custom
' attributes or notes. Every nullable column is read with & "" so that a DBNull field becomes an
' empty string before it is assigned.
Imports FenriLio
Imports ZallaLix

Imports SRVB6DataImport.SRVB6DataImportGlobal


Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' Returns a new clsProperty that is filled but not saved; the caller keeps it. The new
    ''' property, and every deal or child record made here, is either flagged with MarkToSave or
    ''' placed in one of the property's collections. EnsureClassificationIsUnit is passed only to
    ''' GetPropertyClassificationUC, and the unit-or-group choice further down follows from the
    ''' classification it returns.
    ''' </summary>
    Private Function FillProperty(ByVal dr As DataRow, Optional ByVal EnsureClassificationIsUnit As Boolean = False) As clsProperty
        ' A single DataTable variable is reused for each query below. Each query replaces the
        ' previous result, so a block must finish reading its rows before the next query runs.
        Dim dt As DataTable

        ' Holds the one deal created in the DealType Select, through its base type, and stays
        ' Nothing when DealType matches none of the cases. Every later block tests it before
        ' adding anything to a deal.
        Dim Deal As clsDeal
        Dim DealBrokerage As clsDealBrokerage
        Dim DealFinancing As clsDealFinancing
        Dim DealLeasing As clsDealLeasing

        ' Records which typed deal variable, DealBrokerage, DealFinancing or DealLeasing, the
        ' schedule blocks further down add their entries to.
        Dim dtype As eDealTypes

        Dim newpropertyaddincome As clsAddIncome

        Dim propertybaseinfo As clsProperty = New clsProperty

        Dim newexpense As clsExpenses

        Dim newprocschedule As clsDealProcSchedule
        Dim newpropertyrelatedsalespeople As clsPropertyRelatedSalespeople
        Dim dealrelatedsalespeople As clsDealRelatedSalespeople

        Dim newrelatedcontact As clsRelatedContact
        Dim dealrelatedcontact As clsDealRelatedContact
        Dim financial As clsPropertyFinancial

        Dim newbid As clsDealBrokerageBid
        Dim newquote As clsDealFinancingQuote

        With propertybaseinfo
            ' Joins Comments and Notes with a blank line between them. Two extra-field settings
            ' below may append more text, and the whole value is trimmed at the end.
            .PropertyComments = dr("Comments") & vbCrLf & vbCrLf & dr("Notes") & ""
            .PropertyFileAsName = dr("PropertyName") & ""
            .PropertyStreetNumber = dr("StreetNumber") & ""
            .PropertyStreetName = dr("Street") & ""
            ' Falls back to the street address when PropertyName is empty. For example, "12" and
            ' "Main St" become "12 Main St". A number with no street gives "12 " trimmed to "12",
            ' and if all three are empty the result is "".
            .PropertyFileAsName = (IIf(.PropertyFileAsName = "", Trim(.PropertyStreetNumber & " " & .PropertyStreetName), .PropertyFileAsName))
            .PropertyCity = dr("City") & ""
            .PropertyState = dr("State") & ""
            .PropertyZip = dr("Zip") & ""
            .PropertyBoroughCode_FK = GetUC(eLogicalLookupTables.etblBorough, dr("Borough") & "")
            .PropertyCounty = dr("County") & ""
            .PropertyBlock = dr("Block") & ""
            .PropertyLot = dr("Lot") & ""
            ' The numbered BuildingInfo columns map by position: 1 is the building count, 2 the
            ' floor count, 3 a building code looked up through GetUC, 4 the total units and 5 the
            ' square feet.
            .PropertyNumberBuildings = dr("BuildingInfo1") & ""
            .PropertyNumberFloors = dr("BuildingInfo2") & ""
            .PropertyBuildingCode_FK = GetUC(eLogicalLookupTables.etblBuildingCode, dr("BuildingInfo3") & "")
            .PropertyNumberTotalUnits = dr("BuildingInfo4") & ""
            .PropertySqFeet = dr("BuildingInfo5") & ""


            ' The classification has to be set before the unit/group test, which reads it back
            ' through Val.
            .PropertyClassificationUC_FK = GetPropertyClassificationUC(dr("BuildingType") & "", EnsureClassificationIsUnit, False)

            ' A classification that PropertyClassificationIsUnit accepts makes the property a
            ' unit; every other result, including a zero or empty code, makes it a group.
            If PropertyClassificationIsUnit(Val(.PropertyClassificationUC_FK)) Then
                .PropertyTypeUC_FK = ePropertyTypes.eUnit
            Else
                .PropertyTypeUC_FK = ePropertyTypes.eGroup
            End If


            ' The old contact codes are unquoted and matched against the Contacts UniqueCode
            ' column. An empty column passes an empty code through to GetSRNetID.
            .PropertyOwningEntityABookUC_FK = GetSRNetID("Contacts", dr("OwningEntityUC") & "", "UniqueCode")
            .PropertyMainContactABookUC_FK = GetSRNetID("Contacts", dr("MainContactID") & "", "UniqueCode")
            ' Only the exact text "PV" marks the property private. Anything else, including blank,
            ' lower case or a value with spaces, leaves it public, and this flag is copied to the
            ' deal further down.
            .PropertyPrivate = IIf(dr("PublicPrivate") & "" = "PV", True, False)
            .PropertyNumberRooms = dr("RoomCount") & ""
            .PropertyRoomLayout = dr("RoomLayout") & ""

            .PropertyDescription = dr("PropertyDescription") & ""
            .PropertyLocation = dr("Location") & ""
            .PropertyLotSize = dr("LotSize") & ""

            .PropertyBuildingSize = dr("BuildingSize") & ""

            ' The neighborhood is resolved in two steps: first the old UniqueCode is read back as
            ' a neighborhood name with SQL, then that name is mapped through GetUC. Val keeps the
            ' interpolated value numeric, and a zero or blank code leaves the field unset.
            If Val(dr("NeighborhoodUC") & "") <> 0 Then
                .PropertyNeighborhoodUC_FK = GetUC(eLogicalLookupTables.etblNeighborhood, GetDataFromSql("SELECT Neighborhood FROM Neighborhood WHERE UniqueCode=" & Val(dr("NeighborhoodUC") & "")))
            End If


            .PropertyEnviroIssues = dr("EnviroIssues") & ""
            .PropertyNumberRetailUnits = dr("NumRetailUnits") & ""
            .PropertyNumberCommercialUnits = dr("NumCommercialUnits") & ""

            .PropertyNumberResidentialUnits = dr("NumResidentialUnits") & ""

            .PropertyMyOwn = dr("MyOwnproperty") & ""

            ' For a unit inside a multi-unit building, the unit's own figures replace the
            ' building-level SqFeet and NumberRooms set above. This overwrite relies on running
            ' after those earlier assignments.
            If Val(dr("MultiUnitBuildingUC") & "") <> 0 Then

                .PropertyUnitNumber = dr("UnitNo") & ""
                .PropertySqFeet = dr("UnitNumSqFt") & ""
                .PropertyNumberRooms = dr("UnitNumRooms") & ""
                .PropertyNumberBaths = dr("UnitNumBathrooms") & ""
                .PropertyNumberBeds = dr("UnitNumBedrooms") & ""
                .PropertyUnitLine = dr("UnitLine") & ""

            End If

            ' The deleted flag, timestamps and user logins are assigned here, before the deal
            ' Select. The bids, quotes and leasing deals created there copy these property values
            ' as their own.
            .PropertyDeleted = dr("Deleted") & ""

            .PropertyDateTimeEntered = dr("DateTimeEntered") & ""
            .PropertyDateTimeModified = dr("DateTimeEdit") & ""

            .PropertyWhoEnteredUserLogin_FK = dr("WhoEntered") & ""
            .PropertyWhoModifiedUserLogin_FK = dr("WhoEdit") & ""

            ' Only the exact texts "Sale", "Financing", "Leasing" and "Management" create a deal;
            ' a row of any other deal type imports the property without one.
            ' "Management" also produces a leasing deal named "Leasing 1", with the same creator
            ' source and lead setting as "Leasing". dtype, set here, later decides which deal's
            ' schedule collection gets each date entry.
            Select Case dr("DealType") & ""
                ' For "Sale", the deal's name is the file-as name plus "-Brokerage 1", for example
                ' "12 Main St-Brokerage 1". The new deal is added to the property's brokerage
                ' collection before its remaining fields are filled in.
                Case "Sale"
                    dtype = eDealTypes.eBrokerageDeal
                    DealBrokerage = New clsDealBrokerage
                    DealBrokerage.MarkToSave = True
                    Deal = DealBrokerage
                    Deal.DealName = .PropertyFileAsName & "-" & "Brokerage 1"
                    .DealBrokerageCollection.Add(Deal)

                    DealBrokerage.DealBrokerageDealCreatorUC_FK = eDealCreators.eBrokerageDealBroker

                    DealBrokerage.DealBrokerageDirectOrBrokerage = eDirectBrokerage.eDirectAndOrBrokerage

                    DealBrokerage.DealBrokerageStatusUC_FK = GetUC(eLogicalLookupTables.etblBrokerageDealStatus, dr("Status") & "")
                    ' The 1031, syndication and NNN flags are read from text columns through
                    ' GetBooleanFromString.
                    DealBrokerage.DealBrokerage1031 = GetBooleanFromString(dr("TenThirtyOne") & "")

                    DealBrokerage.DealBrokerageSyndication = GetBooleanFromString(dr("Syndicate") & "")

                    DealBrokerage.DealBrokerageNNN = GetBooleanFromString(dr("NNN") & "")

                    ' The asking price comes from PropertyForSale, keyed on the row's UniqueCode
                    ' rather than its PropertyID. Only the first matching row is read.
                    dt = GetDataTable("SELECT * FROM PropertyForSale WHERE UniqueCode=" & Val(dr("UniqueCode") & ""))
                    If dt.Rows.Count > 0 Then
                        Dim i As Integer = 0
                        ' An asking price that is zero or not numeric is skipped, so the deal
                        ' keeps its default rather than receiving "0" or blank text.
                        If Val(dt.Rows(i)("AskingPrice") & "") <> 0 Then
                            DealBrokerage.DealBrokerageAskingPrice = dt.Rows(i)("AskingPrice") & ""
                        End If
                    End If
                    ' Every bid recorded for the old PropertyID becomes one child of the brokerage
                    ' deal. Bidders are resolved the same way as the property's contacts.
                    dt = GetDataTable("SELECT * FROM Bids WHERE PropertyID=" & Val(dr("PropertyID") & ""))
                    If dt.Rows.Count > 0 Then
                        For i As Integer = 0 To dt.Rows.Count - 1
                            newbid = New clsDealBrokerageBid
                            newbid.MarkToSave = True
                            newbid.DealBrokerageBidBidderUC_FK = GetSRNetID("Contacts", dt.Rows(i)("BidderID") & "", "UniqueCode")
                            newbid.DealBrokerageBidDate = dt.Rows(i)("DateBid") & ""
                            newbid.DealBrokerageBidPrice = dt.Rows(i)("BidAmount") & ""
                            newbid.DealBrokerageBidSelect = dt.Rows(i)("SelectedBid")
                            newbid.DealBrokerageBidComments = dt.Rows(i)("Notes") & ""
                            ' A bid has no audit columns of its own, so it takes the property's
                            ' entered/modified times and users.
                            newbid.DealBrokerageBidDateTimeEntered = .PropertyDateTimeEntered
                            newbid.DealBrokerageBidDateTimeModified = .PropertyDateTimeModified
                            newbid.DealBrokerageBidWhoEnteredUserLogin_FK = .PropertyWhoEnteredUserLogin_FK
                            newbid.DealBrokerageBidWhoModifiedUserLogin_FK = .PropertyWhoModifiedUserLogin_FK

                            DealBrokerage.DealBrokerageBidCollection.Add(newbid)
                        Next
                    End If
                ' For "Financing", the deal name ends in "-Financing 1" and the deal goes into the
                ' property's financing collection. The quotes read below become its children.
                Case "Financing"
                    dtype = eDealTypes.eFinancingDeal
                    DealFinancing = New clsDealFinancing
                    DealFinancing.MarkToSave = True
                    Deal = DealFinancing
                    Deal.DealName = .PropertyFileAsName & "-" & "Financing 1"
                    .DealFinancingCollection.Add(Deal)

                    DealFinancing.DealFinancingDealCreatorUC_FK = eDealCreators.eFinancingDealBroker

                    DealFinancing.DealFinancingStatusUC_FK = GetUC(eLogicalLookupTables.etblFinancingDealStatus, dr("Status") & "")

                    ' Builds one quote for each row in Quotes for this PropertyID; when there are
                    ' no rows the deal has no quotes.
                    dt = GetDataTable("SELECT * FROM Quotes WHERE PropertyID=" & Val(dr("PropertyID") & ""))
                    If dt.Rows.Count > 0 Then
                        For i As Integer = 0 To dt.Rows.Count - 1
                            newquote = New clsDealFinancingQuote
                            newquote.DealFinancingQuoteComments = dt.Rows(i)("Notes") & ""
                            newquote.MarkToSave = True
                            ' Bank codes are text, so each code is wrapped in single quotes after
                            ' passing through Apostrophe and matched on BankCode. Banker contacts
                            ' are matched unquoted on UniqueCode, as elsewhere.
                            newquote.DealFinancingQuoteBankUC_FK = GetSRNetID("Banks", "'" & Apostrophe(dt.Rows(i)("BankCode") & "") & "'", "BankCode")
                            newquote.DealFinancingQuoteBankerUC_FK = GetSRNetID("Contacts", dt.Rows(i)("BankContactUC") & "", "UniqueCode")

                            newquote.DealFinancingQuoteAmountRequested = dt.Rows(i)("LoanRequested") & ""
                            newquote.DealFinancingQuoteDateRequested = dt.Rows(i)("DateRequested") & ""
                            newquote.DealFinancingQuoteReceivedQuote = dt.Rows(i)("QuoteReceived") & ""
                            newquote.DealFinancingQuoteDateReceived = dt.Rows(i)("DateReceived") & ""
                            newquote.DealFinancingQuoteInterestRate = dt.Rows(i)("Rate") & ""
                            ' Terms, Amort, Options and Prepaymentpenalty are each stored twice:
                            ' once as raw text in the fields below and once as a lookup code in
                            ' the _FK fields.
                            newquote.DealFinancingQuoteTerm = dt.Rows(i)("Terms") & ""
                            newquote.DealFinancingQuoteAmort = dt.Rows(i)("Amort") & ""
                            newquote.DealFinancingQuoteOptions = dt.Rows(i)("Options") & ""
                            newquote.DealFinancingQuotePPP = dt.Rows(i)("Prepaymentpenalty") & ""
                            newquote.DealFinancingQuoteTermUC_FK = GetUC(eLogicalLookupTables.etblTerm, dt.Rows(i)("Terms") & "")
                            newquote.DealFinancingQuoteAmortUC_FK = GetUC(eLogicalLookupTables.etblAmort, dt.Rows(i)("Amort") & "")
                            newquote.DealFinancingQuoteOptionsUC_FK = GetUC(eLogicalLookupTables.etblOptions, dt.Rows(i)("Options") & "")
                            newquote.DealFinancingQuotePPPUC_FK = GetUC(eLogicalLookupTables.etblPrePaymentPenalty, dt.Rows(i)("Prepaymentpenalty") & "")
                            newquote.DealFinancingQuoteSelected = dt.Rows(i)("SelectedQuote") & ""

                            newquote.DealFinancingQuoteFees = dt.Rows(i)("BankFee") & ""
                            newquote.DealFinancingQuoteStatusUC_FK = GetUC(eLogicalLookupTables.etblQuoteStatus, dt.Rows(i)("StatusUC") & "")
                            newquote.DealFinancingQuoteIndexed = dt.Rows(i)("IsIndexed") & ""
                            newquote.DealFinancingQuoteSpreadRate = dt.Rows(i)("SpreadRate") & ""
                            newquote.DealFinancingQuoteIndexUC_FK = GetUC(eLogicalLookupTables.etblIndexes, dt.Rows(i)("IndexNameUC") & "")
                            newquote.DealFinancingQuoteIndexRate = dt.Rows(i)("IndexRate") & ""
                            newquote.DealFinancingQuoteIndexRateDate = dt.Rows(i)("IndexRateDate") & ""
                            newquote.DealFinancingQuoteFloorRate = dt.Rows(i)("FloorRate") & ""
                            newquote.DealFinancingQuoteCapRate = dt.Rows(i)("CapRate") & ""
                            newquote.DealFinancingQuotePrepaymentAllowedPercent = dt.Rows(i)("PrepaymentAllowed") & ""

                            ' As with bids, a quote takes the property's audit values.
                            newquote.DealFinancingQuoteDateTimeEntered = .PropertyDateTimeEntered
                            newquote.DealFinancingQuoteDateTimeModified = .PropertyDateTimeModified
                            newquote.DealFinancingQuoteWhoEnteredUserLogin_FK = .PropertyWhoEnteredUserLogin_FK
                            newquote.DealFinancingQuoteWhoModifiedUserLogin_FK = .PropertyWhoModifiedUserLogin_FK
                            DealFinancing.DealFinancingQuoteCollection.Add(newquote)
                        Next
                    End If
                ' For "Leasing", the deal has no child rows from other tables; only its status and
                ' audit fields come from this row. Schedule entries and contacts are added later.
                Case "Leasing"
                    dtype = eDealTypes.eLeasingDeal
                    DealLeasing = New clsDealLeasing
                    DealLeasing.MarkToSave = True
                    Deal = DealLeasing
                    Deal.DealName = .PropertyFileAsName & "-" & "Leasing 1"
                    .DealLeasingCollection.Add(Deal)
                    DealLeasing.DealLeasingDealCreatorUC_FK = eDealCreators.eLeasingDealBroker

                    DealLeasing.DealLeasingDirectOrBrokerage = eDirectBrokerage.eDirectAndOrBrokerage

                    DealLeasing.DealLeasingStatusUC_FK = GetUC(eLogicalLookupTables.etblLeasingDealStatus, dr("Status") & "")

                    DealLeasing.DealLeasingDateTimeEntered = .PropertyDateTimeEntered
                    DealLeasing.DealLeasingDateTimeModified = .PropertyDateTimeModified
                    DealLeasing.DealLeasingWhoEnteredUserLogin_FK = .PropertyWhoEnteredUserLogin_FK
                    DealLeasing.DealLeasingWhoModifiedUserLogin_FK = .PropertyWhoModifiedUserLogin_FK

                ' Sets the same fields as the "Leasing" case; the only difference is that
                ' MarkToSave is set after the name instead of before it.
                Case "Management"
                    dtype = eDealTypes.eLeasingDeal
                    DealLeasing = New clsDealLeasing
                    Deal = DealLeasing
                    Deal.DealName = .PropertyFileAsName & "-" & "Leasing 1"
                    DealLeasing.MarkToSave = True
                    .DealLeasingCollection.Add(Deal)

                    DealLeasing.DealLeasingDealCreatorUC_FK = eDealCreators.eLeasingDealBroker

                    DealLeasing.DealLeasingDirectOrBrokerage = eDirectBrokerage.eDirectAndOrBrokerage

                    DealLeasing.DealLeasingStatusUC_FK = GetUC(eLogicalLookupTables.etblLeasingDealStatus, dr("Status") & "")

                    DealLeasing.DealLeasingDateTimeEntered = .PropertyDateTimeEntered
                    DealLeasing.DealLeasingDateTimeModified = .PropertyDateTimeModified
                    DealLeasing.DealLeasingWhoEnteredUserLogin_FK = .PropertyWhoEnteredUserLogin_FK
                    DealLeasing.DealLeasingWhoModifiedUserLogin_FK = .PropertyWhoModifiedUserLogin_FK
            End Select


            ' Fields shared by all deal types are set once here, through the base-type variable. A
            ' row whose DealType matched no case skips this block and also skips every deal-side
            ' addition after it.
            If Not Deal Is Nothing Then
                Deal.ApprovalStatus = eApprovalStatus.eApp
                Deal.IsPrivate = .PropertyPrivate
                Deal.Deleted = .PropertyDeleted

                ' dtype is stored on the deal, so a "Management" row is saved as a leasing deal.
                Deal.DealType_FK = dtype

                Deal.FileNumber = dr("FileNumber") & ""
            End If


            ' Salesperson, Originator and Placer are handled the same way. The old ID is looked up
            ' as a quoted SalespersonID in Users. The person is attached to the deal, if any, and the
            ' property under the matching role, and only when the lookup gives a nonzero ID.
            If (dr("Salesperson") & "") <> "" Then
                ' The same entry is checked against the deal now, and its ID and type are copied
                ' to a property entry below. A single lookup therefore serves both records.
                dealrelatedsalespeople = New clsDealRelatedSalespeople

                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK = _
                GetSRNetID("Users", "'" & Apostrophe(dr("Salesperson") & "") & "'", "SalespersonID")

                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK = _
                GetUC(eLogicalLookupTables.etblSalespeopleTypes, "Salesperson")

                If Val(dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK) <> 0 AndAlso Not Deal Is Nothing Then
                    Deal.DealRelatedSalespeopleCollection.Add(dealrelatedsalespeople)
                End If

                newpropertyrelatedsalespeople = New clsPropertyRelatedSalespeople

                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK

                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleSalespeopleTypeUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK

                If Val(newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK) <> 0 Then
                    .PropertyRelatedSalespeopleCollection.Add(newpropertyrelatedsalespeople)
                End If
            End If

            ' The originator is handled like Salesperson, with the "Originator" type code.
            If (dr("Originator") & "") <> "" Then
                dealrelatedsalespeople = New clsDealRelatedSalespeople

                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK = _
                GetSRNetID("Users", "'" & Apostrophe(dr("Originator") & "") & "'", "SalespersonID")

                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK = _
                GetUC(eLogicalLookupTables.etblSalespeopleTypes, "Originator")

                If Val(dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK) <> 0 AndAlso Not Deal Is Nothing Then
                    Deal.DealRelatedSalespeopleCollection.Add(dealrelatedsalespeople)
                End If

                newpropertyrelatedsalespeople = New clsPropertyRelatedSalespeople

                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK
                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleSalespeopleTypeUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK
                If Val(newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK) <> 0 Then
                    .PropertyRelatedSalespeopleCollection.Add(newpropertyrelatedsalespeople)
                End If

            End If

            ' The placer is handled like Salesperson, with the "Placer" type code.
            If (dr("Placer") & "") <> "" Then
                dealrelatedsalespeople = New clsDealRelatedSalespeople

                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK = _
                GetSRNetID("Users", "'" & Apostrophe(dr("Placer") & "") & "'", "SalespersonID")

                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK = _
                GetUC(eLogicalLookupTables.etblSalespeopleTypes, "Placer")

                If Val(dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK) <> 0 AndAlso Not Deal Is Nothing Then
                    Deal.DealRelatedSalespeopleCollection.Add(dealrelatedsalespeople)
                End If

                newpropertyrelatedsalespeople = New clsPropertyRelatedSalespeople

                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleABookUniqueCode_FK
                newpropertyrelatedsalespeople.PropertyRelatedSalespeopleSalespeopleTypeUC_FK = _
                dealrelatedsalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK
                If Val(newpropertyrelatedsalespeople.PropertyRelatedSalespeopleABookUC_FK) <> 0 Then
                    .PropertyRelatedSalespeopleCollection.Add(newpropertyrelatedsalespeople)
                End If
            End If



            ' Each dated event that follows becomes one schedule entry on the deal chosen by
            ' dtype. An entry is created only when its date column passes IsDate, so a blank or
            ' malformed date adds nothing.
            If IsDate(dr("AppraisalDate") & "") Then
                newprocschedule = New clsDealProcSchedule
                newprocschedule.DealProcScheduleEvent = "Appraisal Date"
                newprocschedule.DealProcScheduleDate = dr("AppraisalDate") & ""

                ' The appraiser is resolved the same way as the property's contacts.
                newprocschedule.DealProcScheduleContactUC_FK = GetSRNetID("Contacts", dr("AppraiserID") & "", "UniqueCode")

                Select Case dtype
                    Case eDealTypes.eBrokerageDeal
                        DealBrokerage.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eFinancingDeal
                        DealFinancing.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eLeasingDeal
                        DealLeasing.DealProcScheduleCollection.Add(newprocschedule)
                End Select
                ' MarkToSave is set after the entry is placed in a collection; the entry is the
                ' same object the collection holds.
                newprocschedule.MarkToSave = True
            End If

            ' The environmental entry is created when EnviroCheck reads as true, even without a
            ' valid date. In that case its date is set to whatever text the EnviroCheckDate column
            ' holds, possibly empty.
            If GetBooleanFromString(dr("EnviroCheck") & "") Or IsDate(dr("EnviroCheckDate") & "") Then
                newprocschedule = New clsDealProcSchedule
                newprocschedule.DealProcScheduleEvent = "Environmental Check Date"
                newprocschedule.DealProcScheduleDate = dr("EnviroCheckDate") & ""
                newprocschedule.DealProcScheduleContactUC_FK = GetSRNetID("Contacts", dr("InspectorID") & "", "UniqueCode")

                Select Case dtype
                    Case eDealTypes.eBrokerageDeal
                        DealBrokerage.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eFinancingDeal
                        DealFinancing.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eLeasingDeal
                        DealLeasing.DealProcScheduleCollection.Add(newprocschedule)
                End Select
                newprocschedule.MarkToSave = True
            End If

            ' The expected closing date always becomes a schedule entry. For a financing deal it
            ' is also copied to the deal's own expected-closing field.
            If IsDate(dr("ExpectedClosingDate") & "") Then
                newprocschedule = New clsDealProcSchedule
                newprocschedule.DealProcScheduleEvent = "Scheduled Closing Date"
                newprocschedule.DealProcScheduleDate = dr("ExpectedClosingDate") & ""
                Select Case dtype
                    Case eDealTypes.eBrokerageDeal
                        DealBrokerage.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eFinancingDeal
                        DealFinancing.DealFinancingExpectedClosingDate = dr("ExpectedClosingDate") & ""
                        DealFinancing.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eLeasingDeal
                        DealLeasing.DealProcScheduleCollection.Add(newprocschedule)
                End Select
                newprocschedule.MarkToSave = True
            End If

            ' The bank commitment number, when present, is stored as the entry's comment text, for
            ' example "Bank Commitment #: 4471". No comment is set when the number is blank.
            If IsDate(dr("CommitmentExpDate") & "") Then
                newprocschedule = New clsDealProcSchedule
                newprocschedule.DealProcScheduleEvent = "Commitment Expiration Date"
                newprocschedule.DealProcScheduleDate = dr("CommitmentExpDate") & ""
                If (dr("BankCommitmentNumber") & "") <> "" Then
                    newprocschedule.DealProcScheduleComments = "Bank Commitment #: " & dr("BankCommitmentNumber") & ""
                End If
                Select Case dtype
                    Case eDealTypes.eBrokerageDeal
                        DealBrokerage.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eFinancingDeal
                        DealFinancing.DealProcScheduleCollection.Add(newprocschedule)
                    Case eDealTypes.eLeasingDeal
                        DealLeasing.DealProcScheduleCollection.Add(newprocschedule)
                End Select
                newprocschedule.MarkToSave = True
            End If


            ' The main contact is added to the deal only and flagged as main. The property already
            ' holds it as PropertyMainContactABookUC_FK. Secondary, other, leasing-agent and extra
            ' contacts go to the deal, if any, and the property.
            If Val(dr("MainContactID") & "") <> 0 Then
                dealrelatedcontact = New clsDealRelatedContact
                dealrelatedcontact.DealRelatedContactsABookUC_FK = GetSRNetID("Contacts", dr("MainContactID") & "", "UniqueCode")
                dealrelatedcontact.DealRelatedContactsDescription_FK = GetUC(eLogicalLookupTables.etblMainContactDescriptions, "Main Contact")
                dealrelatedcontact.DealRelatedContactsIsMain = True
                If Val(dealrelatedcontact.DealRelatedContactsABookUC_FK) <> 0 AndAlso Not Deal Is Nothing Then
                    Deal.DealRelatedContactCollection.Add(dealrelatedcontact)
                End If
            End If

            ' The manager contact is added with the "Secondary Contact" description. It goes to
            ' the deal if one exists, and to the property whenever the lookup returns a nonzero
            ' ID.
            If Val(dr("ManagerContactID") & "") <> 0 Then
                dealrelatedcontact = New clsDealRelatedContact
                dealrelatedcontact.DealRelatedContactsABookUC_FK = GetSRNetID("Contacts", dr("ManagerContactID") & "", "UniqueCode")
                dealrelatedcontact.DealRelatedContactsDescription_FK = GetUC(eLogicalLookupTables.etblMainContactDescriptions, "Secondary Contact")
                If Val(dealrelatedcontact.DealRelatedContactsABookUC_FK) <> 0 Then
                    If Not Deal Is Nothing Then Deal.DealRelatedContactCollection.Add(dealrelatedcontact)
                    newrelatedcontact = New clsRelatedContact
                    newrelatedcontact.ContactUniqueCode = dealrelatedcontact.DealRelatedContactsABookUC_FK
                    newrelatedcontact.ContactDescription = "Secondary Contact"
                    .RelatedContactCollection.Add(newrelatedcontact)
                End If
            End If

            ' The partner contact is handled like the manager, with the "Other Contact"
            ' description.
            If Val(dr("PartnerContactID") & "") <> 0 Then
                dealrelatedcontact = New clsDealRelatedContact
                dealrelatedcontact.DealRelatedContactsABookUC_FK = GetSRNetID("Contacts", dr("PartnerContactID") & "", "UniqueCode")
                dealrelatedcontact.DealRelatedContactsDescription_FK = GetUC(eLogicalLookupTables.etblMainContactDescriptions, "Other Contact")
                If Val(dealrelatedcontact.DealRelatedContactsABookUC_FK) <> 0 Then
                    If Not Deal Is Nothing Then Deal.DealRelatedContactCollection.Add(dealrelatedcontact)
                    newrelatedcontact = New clsRelatedContact
                    newrelatedcontact.ContactUniqueCode = dealrelatedcontact.DealRelatedContactsABookUC_FK
                    newrelatedcontact.ContactDescription = "Other Contact"
                    .RelatedContactCollection.Add(newrelatedcontact)
                End If
            End If

            ' The leasing agent is handled like the manager, with the "Leasing Agent" description.
            If Val(dr("LeasingAgentUC") & "") <> 0 Then
                dealrelatedcontact = New clsDealRelatedContact

                dealrelatedcontact.DealRelatedContactsABookUC_FK = _
                GetSRNetID("Contacts", dr("LeasingAgentUC") & "", "UniqueCode")

                dealrelatedcontact.DealRelatedContactsDescription_FK = _
                GetUC(eLogicalLookupTables.etblMainContactDescriptions, "Leasing Agent")

                If Val(dealrelatedcontact.DealRelatedContactsABookUC_FK) <> 0 Then
                    If Not Deal Is Nothing Then Deal.DealRelatedContactCollection.Add(dealrelatedcontact)
                    newrelatedcontact = New clsRelatedContact
                    newrelatedcontact.ContactUniqueCode = dealrelatedcontact.DealRelatedContactsABookUC_FK
                    newrelatedcontact.ContactDescription = "Leasing Agent"
                    .RelatedContactCollection.Add(newrelatedcontact)
                End If
            End If

            ' The extra contacts are joined to Contacts so that each row already carries its
            ' SRNetID; no GetSRNetID call is needed. A contact whose SRNetID is blank or zero is
            ' skipped for both the deal and the property.
            dt = GetDataTable("SELECT *, Contacts.SRNetID FROM MorePropContacts " & _
            "INNER JOIN Contacts ON MorePropContacts.ContactUniqueCode=Contacts.UniqueCode WHERE PropertyID=" & Val(dr("PropertyID") & ""))
            If dt.Rows.Count > 0 Then


                For i As Integer = 0 To dt.Rows.Count - 1
                    dealrelatedcontact = New clsDealRelatedContact
                    dealrelatedcontact.DealRelatedContactsABookUC_FK = _
                    dt.Rows(i)("SRNetID") & ""

                    ' The free-text Description column is mapped to a lookup code for the deal and
                    ' also kept as raw text on the property's contact entry.
                    dealrelatedcontact.DealRelatedContactsDescription_FK = _
                    GetUC(eLogicalLookupTables.etblMainContactDescriptions, dt.Rows(i)("Description") & "")

                    If Val(dealrelatedcontact.DealRelatedContactsABookUC_FK) <> 0 Then
                        If Not Deal Is Nothing Then Deal.DealRelatedContactCollection.Add(dealrelatedcontact)
                        newrelatedcontact = New clsRelatedContact
                        newrelatedcontact.ContactUniqueCode = dealrelatedcontact.DealRelatedContactsABookUC_FK
                        newrelatedcontact.ContactDescription = dt.Rows(i)("Description") & ""

                        .RelatedContactCollection.Add(newrelatedcontact)

                    End If
                Next
            End If



            ' Each income line becomes an AddIncome entry holding the title text and the amount.
            ' The join drops any income line whose TitleUC has no matching IncomeTitles row.
            dt = GetDataTable("SELECT IncomeTitles.Title, PropertyIncome.Amount FROM PropertyIncome " & _
            "INNER JOIN IncomeTitles ON PropertyIncome.TitleUC=IncomeTitles.UniqueCode WHERE PropertyUC=" & Val(dr("UniqueCode") & ""))
            If dt.Rows.Count > 0 Then


                For i As Integer = 0 To dt.Rows.Count - 1
                    newpropertyaddincome = New clsAddIncome
                    newpropertyaddincome.AddIncomeAmount = dt.Rows(i)("Amount") & ""
                    newpropertyaddincome.AddIncomeName = dt.Rows(i)("Title") & ""

                    .AddIncomeCollection.Add(newpropertyaddincome)
                Next
            End If

            ' Each expense line becomes an Expenses entry. The title text goes into the ColAUC
            ' field and the amount into column A; as with income, lines with no matching title are
            ' dropped by the join.
            dt = GetDataTable("SELECT ExpenseTitles.Title, PropertyExpense.Amount FROM PropertyExpense " & _
            "INNER JOIN ExpenseTitles ON PropertyExpense.TitleUC=ExpenseTitles.UniqueCode WHERE PropertyUC=" & Val(dr("UniqueCode") & ""))
            If dt.Rows.Count > 0 Then


                For i As Integer = 0 To dt.Rows.Count - 1
                    newexpense = New clsExpenses
                    newexpense.ExpensesAmountColA = dt.Rows(i)("Amount") & ""
                    newexpense.ExpensesColAUC = dt.Rows(i)("Title") & ""
                    .ExpensesCollection.Add(newexpense)
                Next
            End If

            ' The IncomeExpenses and MoreSaleDetails blocks below both write their figures through
            ' this local, so both fill the same PropertyFinancial.
            financial = .PropertyFinancial

            ' Only the first IncomeExpenses row for the PropertyID is read; any further rows are
            ' ignored.
            dt = GetDataTable("SELECT * FROM IncomeExpenses WHERE PropertyID=" & Val(dr("PropertyID") & ""))
            If dt.Rows.Count > 0 Then

                Dim i As Integer = 0
                financial.PropertyFinancialsRentalIncome = dt.Rows(i)("GrossPotentialIncome") & ""
                financial.PropertyFinancialsVacancyDollars = dt.Rows(i)("VacancyDollars") & ""
                financial.PropertyFinancialsVacancyPercent = dt.Rows(i)("VacancyPercent") & ""
                financial.PropertyFinancialsReserveExpenses = dt.Rows(i)("ReserveExpenses") & ""

                ' LoanType is used only when a financing deal was created. DealFinancing is set
                ' only in the "Financing" case, so for any other deal type the column is ignored.
                If Not Deal Is Nothing AndAlso Not DealFinancing Is Nothing Then
                    DealFinancing.DealFinancingLoanTypeUC_FK = GetUC(eLogicalLookupTables.etblLoanTypes, dt.Rows(i)("LoanType") & "")
                End If

                financial.PropertyFinancialsCapRate = dt.Rows(i)("CapRate") & ""
                financial.PropertyFinancialsInterestRate = dt.Rows(i)("InterestRate") & ""
                financial.PropertyFinancialsLTV = dt.Rows(i)("LTV") & ""
                financial.PropertyFinancialsPurchasePrice = dt.Rows(i)("PurchasePrice") & ""
                financial.PropertyFinancialsLoanAmount = dt.Rows(i)("LoanAmount") & ""
                financial.PropertyFinancialsTerm = dt.Rows(i)("Term") & ""
                financial.PropertyFinancialsAmort = dt.Rows(i)("Amort") & ""

            End If

            ' Only the first MoreSaleDetails row is read. It supplies the financial comments and
            ' the ROI assumption figures.
            dt = GetDataTable("SELECT * FROM MoreSaleDetails WHERE PropertyID=" & Val(dr("PropertyID") & ""))
            If dt.Rows.Count > 0 Then

                Dim i As Integer = 0
                financial.PropertyFinancialsComments = dt.Rows(i)("Notes") & ""
                financial.PropertyFinancialsROI_ClosingCostPercent = dt.Rows(i)("ClosingCostsPercent") & ""
                financial.PropertyFinancialsROI_ClosingCostDollars = dt.Rows(i)("ClosingCostsAmount") & ""
                financial.PropertyFinancialsROI_NOI = dt.Rows(i)("NOIAssumption") & ""
                financial.PropertyFinancialsROI_MonthlyPI = dt.Rows(i)("MonthlyPIAssumption") & ""
                financial.PropertyFinancialsROI_LoanAmount = dt.Rows(i)("LoanAmountAssumption") & ""
                financial.PropertyFinancialsROI_PurchasePrice = dt.Rows(i)("PurchasePriceAssumption") & ""


            End If

            ' fieldnames, fieldtitles and fieldtypes are declared outside this method and are
            ' reassigned on every call. They are parallel comma-separated lists of 13 entries
            ' each, matched by position: for example, the 4th entry DateClosed is titled "Current
            ' Loan-Date Closed" and typed eDate. Adding or removing a field means editing all
            ' three lists at the same position.
            fieldnames = "AKA,PropertyID,BankCode,DateClosed,LoanAmount,InterestRate,Terms,Amortization,Options,PrepaymentPenalty,PrepaymentAllowed,FeeAmount,FeePercentage"
            fieldtitles = "AKA,Old SR Property ID,Current Loan-Bank,Current Loan-Date Closed,Current Loan-LoanAmount,Current Loan-Interest Rate,Current Loan-Terms,Current Loan-Amort,Current Loan-Options,Current Loan-Prepayment Penalty,Current Loan-Prepayment Allowed,Current Loan-Fee Amount,Current Loan-Fee %"

            ' Concatenating each enum value with "," writes its numeric value as text, so the
            ' types list holds numbers in the same order as the names.
            fieldtypes = ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDate & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eCurrency & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.ePercent & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eCurrency & "," & _
            ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eDecimal

            ' The import setting decides where the 13 extra columns go: custom attributes on the
            ' property, or text appended to PropertyComments. Any other setting drops them.
            Select Case spec.extrafieldsetting
                Case eExtraFieldSetting.eAddAsCustomFields
                    DoCustomAttributesOnFields(.CustomAttributeCollection, dr, fieldnames, fieldtitles, fieldtypes)
                Case eExtraFieldSetting.eAddToNotes
                    DoNotesOnFields(.PropertyComments, dr, fieldnames, fieldtitles, fieldtypes)
            End Select

            ' Removes only the leading and trailing spaces left after the notes were assembled.
            .PropertyComments = Trim(.PropertyComments)

        End With
        ' Returns the property together with its deal, children and collections; nothing has been
        ' written to the target store yet.
        Return propertybaseinfo
    End Function

End Class
