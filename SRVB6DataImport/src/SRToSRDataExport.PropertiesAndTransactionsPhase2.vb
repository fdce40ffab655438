' Copies every non-deleted property from the old database into the new one, together with its
' financials, closing costs, custom attributes, related contacts and salespeople, rent roll,
' expenses, income, and its brokerage, financing and leasing deals with their bids, quotes and
' offers. Each property is read through one business-logic object created while the old
' configuration is current. Its references are rewritten to UCs valid in the new database, and its
' child records are set to UC 0 and marked to save. The whole graph is then saved through a second
' object created after the switch to the new configuration. The old UCs of the deals and their
' sub-records are collected before they are zeroed. The UCs the same records carry after the save
' are collected in the same order, and each pair of lists goes to SaveNewUCs. Progress is reported
' through the BeginningExportSet, ProcessingExportSet and FinishedExportSet events, and
' CancelProcess is checked once per property.
#Region "Imports"

Imports FenriLio.FenriLioEnums
Imports RalneTo.cRalneTo
Imports ZallaLix.SRSupportingClasses

#End Region

Partial Public Class SRToSRDataExport

    ''' <summary>
    ''' Leaves the new configuration current when it returns, whether it finishes or is cancelled,
    ''' because the switch to spec.newconfiginfo is the last UseConfigInfo call it makes. Every
    ''' translated reference goes through GetNewUC, GetLookupReplacementUC or GetUC/GetLookupValue,
    ''' so those lookups must already answer for the old UCs found here. CLng(GetNewUC(2, ...))
    ''' throws if no numeric UC comes back for a property in the table.
    ''' </summary>
    Private Sub ExportPropertiesAndTransactionsPhase2()
        'Used as the base of the Export of delating with delas
        UseConfigInfo(spec.oldconfiginfo)

        'read with the old configuration, save with the new one
        Dim pPhaseTwoBL As New SRBusinessLogic.SRBLProperty
        Dim pPhaseTwoSaveBL As SRBusinessLogic.SRBLProperty
        Dim pPhaseTwo As ZallaLix.clsProperty
        ' Holds the pieces of a split parent or child UC list; it is reused for both lists of each
        ' property.
        Dim strPropUCs() As String
        Dim strPropNewUC As String
        ' Each of these seven strings collects the old UCs of one kind of record as a
        ' comma-separated list, appended before the UC is set to 0.
        Dim pDealUCs As String
        Dim pFinancingUCs As String
        Dim pLeasingUCs As String
        Dim pBrokerageUCs As String
        Dim pLeasingOfferUCs As String
        Dim pBrokerageBidUCs As String
        Dim pFinancingQuoteUCs As String
        ' These seven are the counterparts of the lists above, filled after the save by walking
        ' the same collections in the same order. The n-th entry of each list therefore refers to
        ' the same record as the n-th entry of its partner.
        Dim pDealToTransactionUCs As String
        Dim pFinancingToTransactionUCs As String    'pass item as paramete in function
        Dim pLeasingToTransactionUCs As String
        Dim pBrokerageToTransactionUCs As String
        Dim pLeasingOfferToTransactionUCs As String
        Dim pBrokerageBidToTransactionUCs As String
        Dim pFinancingQuoteToTransactionUCs As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        ' The property's UC in the old database, used as the key for GetNewUC.
        Dim lngPropertyUC As Long
        Dim dt As DataTable
        Dim sSQL As String
        Dim lngRowCount As Long
        Dim iCount As Long
        ' The property's UC in the new database, as returned by GetNewUC for the old UC.
        Dim lngNewUC As Long

        ' pPhaseTwoBL was constructed above while the old configuration was current, and
        ' pPhaseTwoSaveBL is constructed just after this switch. The configuration current at
        ' construction is the only thing that sets the two SRBLProperty objects apart in this
        ' method, so each construction must stay on its side of this call.
        UseConfigInfo(spec.newconfiginfo)
        pPhaseTwoSaveBL = New SRBusinessLogic.SRBLProperty

        ' Properties flagged as deleted are not selected, so they are never copied, and their
        ' parent or child references resolve only if GetNewUC knows them.
        sSQL = "SELECT PropertyUC AS UC, PropertyFileAsName AS FileAs FROM tblProperty WHERE PropertyDeleted=0"
        ' The configuration is passed explicitly, so this reads the old database even though the
        ' new configuration was made current just above.
        dt = GetDataTable(sSQL, spec.oldconfiginfo)
        ' Cached as a Long for the progress texts; the loop bound reads dt.Rows.Count directly.
        lngRowCount = dt.Rows.Count

        ' The step numbers come from shared fields of the class, so this export is one step in a
        ' sequence that the caller numbers.
        RaiseEvent BeginningExportSet(CInt(lngRowCount), "Exporting Properties - Phase 2 (" & _
            currentstepnumber & " of " & totalnumbersteps & ")")

        ' One iteration reads, translates and saves one property with all its deals, then records
        ' the UC pairs. A failure inside an iteration leaves the properties saved in earlier
        ' iterations in place.
        For i = 0 To dt.Rows.Count - 1
            ' Checked once per property, before any work on it, so a property whose save has begun
            ' is always finished. Exiting here skips FinishedExportSet and the release of the
            ' business-logic objects at the end.
            If CancelProcess = True Then
                Exit Sub
            End If
            ' Progress is 1-based: the first row (i = 0) reports "Exporting Property 1 of N".
            iCount = i + 1

            RaiseEvent ProcessingExportSet(CInt(iCount), CInt(lngRowCount), _
                "Exporting Property " & iCount & " of " & lngRowCount & " (Phase 2)")

            'clear all phase two data
            pDealUCs = ""
            ' All fourteen lists are appended with & and handed to SaveNewUCs at the end of the
            ' iteration. Without this reset, the UCs of the previous property's deals would be
            ' sent again, paired with the wrong entries.
            pFinancingUCs = ""
            pBrokerageUCs = ""
            pLeasingUCs = ""
            pFinancingQuoteUCs = ""
            pBrokerageBidUCs = ""
            pLeasingOfferUCs = ""

            pDealToTransactionUCs = ""
            pFinancingToTransactionUCs = ""
            pBrokerageToTransactionUCs = ""
            pLeasingToTransactionUCs = ""
            pFinancingQuoteToTransactionUCs = ""
            pBrokerageBidToTransactionUCs = ""
            pLeasingOfferToTransactionUCs = ""

            ' The property is read again by the same UC on the next line; both conversions need a
            ' numeric UC column.
            lngPropertyUC = CType(dt.Rows(i).Item("UC"), Long)
            ' The full graph, including deals and child collections, comes from pPhaseTwoBL, so
            ' every value below starts as an old-database value until it is rewritten.
            pPhaseTwo = pPhaseTwoBL.GetProperty(CType(dt.Rows(i).Item("UC"), Long))


            ' Unlike every child record, the property keeps a real UC: the one GetNewUC maps its
            ' old UC to. The deal loops copy this value into their property foreign keys, and
            ' FixRentRollCollection receives it. This assignment must therefore come before them.
            lngNewUC = CLng(GetNewUC(2, lngPropertyUC))
            pPhaseTwo.PropertyUC = CStr(lngNewUC)


            '*** now translations
            'private attributes
            If pPhaseTwo.PropertyBoroughCode_FK <> "" Then
                ' Lookup references are translated by GetLookupReplacementUC from the old UC and
                ' the logical table. An empty reference is skipped and stays empty.
                pPhaseTwo.PropertyBoroughCode_FK = GetLookupReplacementUC(pPhaseTwo.PropertyBoroughCode_FK, eLogicalLookupTables.etblBorough)
            End If
            If pPhaseTwo.PropertyBuildingCode_FK <> "" Then
                pPhaseTwo.PropertyBuildingCode_FK = GetLookupReplacementUC(pPhaseTwo.PropertyBuildingCode_FK, eLogicalLookupTables.etblBuildingCode)
            End If
            If pPhaseTwo.PropertyClassificationUC_FK <> "" Then
                pPhaseTwo.PropertyClassificationUC_FK = GetLookupReplacementUC(pPhaseTwo.PropertyClassificationUC_FK, eLogicalLookupTables.etblPropertyClassification)
            End If
            If pPhaseTwo.PropertyDivisionUC_FK <> "" Then
                pPhaseTwo.PropertyDivisionUC_FK = GetLookupReplacementUC(pPhaseTwo.PropertyDivisionUC_FK, eLogicalLookupTables.etblDivisions)
            End If
            If pPhaseTwo.PropertyMainContactABookUC_FK <> "" Then
                ' Contact references are mapped through GetNewUC with first argument 1, as are the
                ' bidder, broker, bank and owner references on deal sub-records below. The stored
                ' value must be numeric for CLng.
                pPhaseTwo.PropertyMainContactABookUC_FK = GetNewUC(1, CLng(pPhaseTwo.PropertyMainContactABookUC_FK))
            End If
            If pPhaseTwo.PropertyNeighborhoodUC_FK <> "" Then
                pPhaseTwo.PropertyNeighborhoodUC_FK = GetLookupReplacementUC(pPhaseTwo.PropertyNeighborhoodUC_FK, eLogicalLookupTables.etblNeighborhood)
            End If
            If pPhaseTwo.PropertyOwningEntityABookUC_FK <> "" Then
                pPhaseTwo.PropertyOwningEntityABookUC_FK = GetNewUC(1, CLng(pPhaseTwo.PropertyOwningEntityABookUC_FK))
            End If
            'propertyBuildingType? not exported/translated
            If pPhaseTwo.PropertyFacade <> "" Then
                ' These lookups are translated by value: GetLookupValue reads the old UC's value
                ' from the old database, and GetUC finds the UC carrying that value in the new
                ' one. An old heat UC 4 whose value is "Steam" becomes whatever UC "Steam" has in
                ' the new database.
                pPhaseTwo.PropertyFacade = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPropertyFacade, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPropertyFacade, pPhaseTwo.PropertyFacade))
            End If
            If pPhaseTwo.PropertyHeat <> "" Then
                pPhaseTwo.PropertyHeat = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPropertyHeat, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPropertyHeat, pPhaseTwo.PropertyHeat))
            End If
            If pPhaseTwo.PropertyWaste <> "" Then
                pPhaseTwo.PropertyWaste = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPropertyWaste, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPropertyWaste, pPhaseTwo.PropertyWaste))
            End If
            If pPhaseTwo.PropertyWater <> "" Then
                pPhaseTwo.PropertyWater = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPropertyWater, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPropertyWater, pPhaseTwo.PropertyWater))
            End If
            If pPhaseTwo.PropertyWaterHeat <> "" Then
                pPhaseTwo.PropertyWaterHeat = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPropertyWaterHeat, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPropertyWaterHeat, pPhaseTwo.PropertyWaterHeat))
            End If

            ' The comma-separated parent list is rebuilt entry by entry through GetNewUC with
            ' first argument 2, the same argument used for the property itself. Each piece must be
            ' numeric, since CLng is applied without a check.
            If pPhaseTwo.PropertyParentUCs <> "" Then
                strPropUCs = Split(pPhaseTwo.PropertyParentUCs, ",")
                ' Cleared before the loop, so the rebuilt list holds only translated UCs and never
                ' a mix of old and new.
                pPhaseTwo.PropertyParentUCs = ""
                For j = LBound(strPropUCs) To UBound(strPropUCs)
                    strPropNewUC = GetNewUC(2, CLng(strPropUCs(j)))

                    ' Entries that GetNewUC cannot map are dropped. For example, "5,9", where 5
                    ' maps to "120" and 9 maps to "", becomes "120". The IIf adds a comma only
                    ' once the list is non-empty.
                    If strPropNewUC <> "" Then
                        pPhaseTwo.PropertyParentUCs = pPhaseTwo.PropertyParentUCs & IIf(pPhaseTwo.PropertyParentUCs = "", "", ",") & strPropNewUC
                    End If
                Next
            End If
            ' Child UCs follow the same rebuild as the parent list: split, map each entry with
            ' first argument 2, and drop unmapped entries.
            If pPhaseTwo.PropertyChildUCs <> "" Then
                strPropUCs = Split(pPhaseTwo.PropertyChildUCs, ",")
                pPhaseTwo.PropertyChildUCs = ""
                For j = LBound(strPropUCs) To UBound(strPropUCs)
                    strPropNewUC = GetNewUC(2, CLng(strPropUCs(j)))

                    If strPropNewUC <> "" Then
                        pPhaseTwo.PropertyChildUCs = pPhaseTwo.PropertyChildUCs & IIf(pPhaseTwo.PropertyChildUCs = "", "", ",") & strPropNewUC
                    End If
                Next
            End If
            '*** finally stabilize the UCs so they get saved correctly
            pPhaseTwo.PropertyFinancial.PropertyFinancialsUC = CStr(0)
            ' The financial record gets the same treatment as every child record in this method:
            ' UC 0, MarkToSave set, and the entering user replaced by spec.NewUserLogin.
            pPhaseTwo.PropertyFinancial.MarkToSave = True
            pPhaseTwo.PropertyFinancial.PropertyFinancialsWhoEnteredUserLogin_FK = spec.NewUserLogin
            ' The modifying user is replaced only when one is recorded, so a record that was never
            ' modified still shows none in the new database; the same rule is applied to every
            ' record below.
            If pPhaseTwo.PropertyFinancial.PropertyFinancialsWhoModifiedUserLogin_FK <> "" Then
                pPhaseTwo.PropertyFinancial.PropertyFinancialsWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If


            ' Each closing-cost row gets the new login, UC 0 and MarkToSave, exactly like the
            ' financial record.
            For j = 0 To pPhaseTwo.ClosingCostsCollection.Count - 1
                pPhaseTwo.ClosingCostsCollection.Item(j).ClosingCostsWhoEnteredUserLogin_FK = spec.NewUserLogin
                If pPhaseTwo.ClosingCostsCollection.Item(j).ClosingCostsWhoModifiedUserLogin_FK <> "" Then
                    pPhaseTwo.ClosingCostsCollection.Item(j).ClosingCostsWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                pPhaseTwo.ClosingCostsCollection.Item(j).ClosingCostsUC = CStr(0)
                pPhaseTwo.ClosingCostsCollection.Item(j).MarkToSave = True
            Next
            ' Custom attributes, related contacts and salespeople, rent roll, expenses and income
            ' are each handed to a Fix helper, which works on the collection held by pPhaseTwo.
            FixCustomAttributeCollection(pPhaseTwo.CustomAttributeCollection)

            FixPropertyRelatedContactCollection(pPhaseTwo.RelatedContactCollection)

            FixPropertyRelatedSalespersonCollection(pPhaseTwo.PropertyRelatedSalespeopleCollection)

            'rent roll should only be revenue
            FixRentRollCollection(CLng(pPhaseTwo.PropertyUC), pPhaseTwo.RentRollCollection, CBool(pPhaseTwo.AutoEntryFromRentRoll))

            'expenses expend collection should be only expense for year analysed
            FixExpenseCollection(pPhaseTwo.ExpensesCollection)
            ' Income is fixed after expenses; the two helpers receive separate collections and
            ' share nothing here.
            FixIncomeCollection(pPhaseTwo.AddIncomeCollection)

            'translate all related brokerage, financing, leasing deal
            'save Financing, Leasing Deal, Brokerage UCs to be passed back to appropriate forms
            For j = 0 To pPhaseTwo.DealBrokerageCollection.Count - 1
                ' The old deal UC and old brokerage UC are appended before the two lines below set
                ' them to 0. Appending after that point would record "0" and break the pairing
                ' with the post-save lists.
                pDealUCs = pDealUCs & IIf(pDealUCs = "", "", ",") & _
                    CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).DealUC
                pBrokerageUCs = pBrokerageUCs & IIf(pBrokerageUCs = "", "", ",") & _
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageUC
                ' Both the brokerage record and its clsDeal base get UC 0. Each item must be
                ' convertible to ZallaLix.clsDeal, or CType throws.
                pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageUC = CStr(0)
                CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).DealUC = CStr(0)
                ' Both property foreign keys point at the property's new UC assigned above, not at
                ' 0.
                CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).PropertyUC_FK = pPhaseTwo.PropertyUC
                pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokeragePropertyUC_FK = pPhaseTwo.PropertyUC
                ' Only brokerage deals carry price analysis and additional sale info. Their UCs
                ' and their deal FKs are zeroed here; a deal that has neither row (the deals the
                ' program saves have none, and the deal is read with Nothing) is copied without.
                If CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).PriceAnalysis IsNot Nothing Then
                    CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).PriceAnalysis.PriceAnalysisUC = CStr(0)
                    CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).PriceAnalysis.PriceAnalysisDealUC_FK = CStr(0)
                End If
                If CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).AdditionalSaleInfo IsNot Nothing Then
                    CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).AdditionalSaleInfo.AdditionalSaleInfoUC = CStr(0)
                    CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).AdditionalSaleInfo.AdditionalSaleInfoDealUC_FK = CStr(0)
                End If
                ' MarkToSave is set on every deal, so SaveProperty has each one flagged even if
                ' nothing else about it changed.
                pPhaseTwo.DealBrokerageCollection.Item(j).MarkToSave = True
                CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).DealWhoEntered = spec.NewUserLogin
                pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageWhoEnteredUserLogin_FK = spec.NewUserLogin
                If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageWhoModifiedUserLogin_FK <> "" Then
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageStatusUC_FK <> "" Then
                    ' Brokerage status is translated by value through the brokerage-deal-status
                    ' lookup, the same old-value-to-new-UC path as the property lookups.
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageStatusUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblBrokerageDealStatus, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblBrokerageDealStatus, pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageStatusUC_FK))
                End If
                ' The processing schedule and custom attributes of the deal go through the shared
                ' helpers before FixDeal sees the deal.
                FixProcSchedCollection(pPhaseTwo.DealBrokerageCollection.Item(j).DealProcScheduleCollection)
                FixCustomAttributeCollection(CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).CustomAttributeCollection)

                ' FixDeal runs after the deal's UCs, property keys and users are set, so it sees
                ' the deal in its reset state.
                FixDeal(CType(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal))

                ' Each bid's old UC is appended to pBrokerageBidUCs before the bid UC is set to 0
                ' further down, for the same pairing reason as the deal UCs.
                For k = 0 To pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Count - 1
                    pBrokerageBidUCs = pBrokerageBidUCs & IIf(pBrokerageBidUCs = "", "", ",") & pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidUC

                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).MarkToSave = True
                    If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBidderUC_FK <> "" Then
                        ' Bidder and broker are contact references and go through GetNewUC with
                        ' first argument 1; an empty reference stays empty.
                        pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBidderUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBidderUC_FK))
                    End If
                    If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBrokerUC_FK <> "" Then
                        pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBrokerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidBrokerUC_FK))
                    End If
                    ' The bid's link to its brokerage deal is set to 0, like the deal's own UC,
                    ' rather than to any old or new deal UC.
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidDealBrokerageUC_FK = CStr(0)
                    If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidStatusUC_FK <> "" Then
                        ' Bid status goes through GetLookupReplacementUC, not the by-value path
                        ' used for the deal status.
                        pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidStatusUC_FK = GetLookupReplacementUC(pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidStatusUC_FK, eLogicalLookupTables.etblBidStatus)
                    End If
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidUC = CStr(0)
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidWhoEnteredUserLogin_FK = spec.NewUserLogin
                    If pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidWhoModifiedUserLogin_FK <> "" Then
                        pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidWhoModifiedUserLogin_FK = spec.NewUserLogin
                    End If

                    FixCustomAttributeCollection(pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).CustomAttributeCollection)
                Next
            Next
            ' Financing deals repeat the brokerage steps: collect old UCs, zero the UCs, point at
            ' the new property and replace users. They have no price-analysis or additional-sale
            ' handling.
            For j = 0 To pPhaseTwo.DealFinancingCollection.Count - 1
                pDealUCs = pDealUCs & IIf(pDealUCs = "", "", ",") & _
                    CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).DealUC
                ' The old financing UC is recorded before it is set to 0 on the next line.
                pFinancingUCs = pFinancingUCs & _
                                 IIf(pFinancingUCs = "", "", ",") & _
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingUC
                pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingUC = CStr(0)
                CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).DealUC = CStr(0)
                CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).PropertyUC_FK = pPhaseTwo.PropertyUC
                pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingPropertyUC_FK = pPhaseTwo.PropertyUC
                pPhaseTwo.DealFinancingCollection.Item(j).MarkToSave = True
                CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).DealWhoEntered = spec.NewUserLogin
                pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingWhoEnteredUserLogin_FK = spec.NewUserLogin
                If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingWhoModifiedUserLogin_FK <> "" Then
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingStatusUC_FK <> "" Then
                    ' Status and loan type are translated by value through their own lookup
                    ' tables; empty values are left alone.
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingStatusUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblFinancingDealStatus, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblFinancingDealStatus, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingStatusUC_FK))
                End If
                If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingLoanTypeUC_FK <> "" Then
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingLoanTypeUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblLoanTypes, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblLoanTypes, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingLoanTypeUC_FK))
                End If
                ' The financing deal's schedule and attributes are fixed, and then FixDeal runs,
                ' in the same order as for brokerage deals.
                FixProcSchedCollection(pPhaseTwo.DealFinancingCollection.Item(j).DealProcScheduleCollection)
                FixCustomAttributeCollection(CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).CustomAttributeCollection)
                FixDeal(CType(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal))

                ' Each quote's old UC is recorded here, before the quote UC is set to 0 below.
                For k = 0 To pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Count - 1
                    pFinancingQuoteUCs = pFinancingQuoteUCs & IIf(pFinancingQuoteUCs = "", "", ",") & pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteUC
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).MarkToSave = True
                    ' Bank, banker and broker are contact references and are mapped with
                    ' GetNewUC(1, ...); each must be numeric when present.
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankerUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBankerUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBrokerUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBrokerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteBrokerUC_FK))
                    End If
                    ' The quote's link to its financing deal is set to 0, as with bids.
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteDealFinancingUC_FK = CStr(0)
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteStatusUC_FK <> "" Then
                        ' Quote status uses GetLookupReplacementUC, while the loan-term fields
                        ' below use the by-value path.
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteStatusUC_FK = GetLookupReplacementUC(pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteStatusUC_FK, eLogicalLookupTables.etblQuoteStatus)
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteAmortUC_FK <> "" Then
                        ' Amortization, index, options, prepayment penalty and term are each
                        ' translated from their old lookup value to the new UC for that value.
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteAmortUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblAmort, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblAmort, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteAmortUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteIndexUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteIndexUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblIndexes, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblIndexes, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteIndexUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteOptionsUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteOptionsUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblOptions, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblOptions, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteOptionsUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuotePPPUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuotePPPUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblPrePaymentPenalty, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblPrePaymentPenalty, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuotePPPUC_FK))
                    End If
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteTermUC_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteTermUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblTerm, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblTerm, pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteTermUC_FK))
                    End If
                    ' The quote UC is reset only after the old value was captured at the top of
                    ' this loop.
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteUC = CStr(0)
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteWhoEnteredUserLogin_FK = spec.NewUserLogin
                    If pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteWhoModifiedUserLogin_FK <> "" Then
                        pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteWhoModifiedUserLogin_FK = spec.NewUserLogin
                    End If
                    FixCustomAttributeCollection(pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).CustomAttributeCollection)
                Next
            Next
            ' Leasing deals repeat the same reset as the other two deal kinds, with offers in
            ' place of bids or quotes.
            For j = 0 To pPhaseTwo.DealLeasingCollection.Count - 1
                pDealUCs = pDealUCs & IIf(pDealUCs = "", "", ",") & _
                    CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).DealUC
                ' The old leasing UC is recorded before it is set to 0 below.
                pLeasingUCs = pLeasingUCs & _
                    IIf(pLeasingUCs = "", "", ",") & _
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingUC
                pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingUC = CStr(0)
                CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).DealUC = CStr(0)
                CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).PropertyUC_FK = pPhaseTwo.PropertyUC
                pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingPropertyUC_FK = pPhaseTwo.PropertyUC
                pPhaseTwo.DealLeasingCollection.Item(j).MarkToSave = True
                CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).DealWhoEntered = spec.NewUserLogin
                pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingWhoEnteredUserLogin_FK = spec.NewUserLogin
                If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingWhoModifiedUserLogin_FK <> "" Then
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingStatusUC_FK <> "" Then
                    ' Leasing status is translated by value through the leasing-deal-status
                    ' lookup.
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingStatusUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblLeasingDealStatus, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblLeasingDealStatus, pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingStatusUC_FK))
                End If
                FixProcSchedCollection(pPhaseTwo.DealLeasingCollection.Item(j).DealProcScheduleCollection)
                FixCustomAttributeCollection(CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).CustomAttributeCollection)
                FixDeal(CType(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal))

                ' Each offer's old UC is appended before the offer UC is set to 0 further down.
                For k = 0 To pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Count - 1
                    pLeasingOfferUCs = pLeasingOfferUCs & IIf(pLeasingOfferUCs = "", "", ",") & pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferUC
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).MarkToSave = True
                    ' Broker, co-broker, on-behalf-of and owner are contact references, mapped
                    ' with GetNewUC(1, ...).
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferBrokerUC_FK <> "" Then
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferBrokerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferBrokerUC_FK))
                    End If
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferCoBrokerUC_FK <> "" Then
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferCoBrokerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferCoBrokerUC_FK))
                    End If
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOnBehalfOfUC_FK <> "" Then
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOnBehalfOfUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOnBehalfOfUC_FK))
                    End If
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOwnerUC_FK <> "" Then
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOwnerUC_FK = GetNewUC(1, CLng(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferOwnerUC_FK))
                    End If
                    ' The offer's link to its leasing deal is set to 0, as with bids and quotes.
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferDealLeasingUC_FK = CStr(0)
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferStatusUC_FK <> "" Then
                        ' Offer status goes through GetLookupReplacementUC.
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferStatusUC_FK = GetLookupReplacementUC(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferStatusUC_FK, eLogicalLookupTables.etblOfferStatus)
                    End If
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferUC = CStr(0)
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferWhoEnteredUserLogin_FK = spec.NewUserLogin
                    If pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferWhoModifiedUserLogin_FK <> "" Then
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferWhoModifiedUserLogin_FK = spec.NewUserLogin
                    End If
                    FixCustomAttributeCollection(pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).CustomAttributeCollection)
                Next
            Next

            ' The property's own entering user is replaced last, after all of its children.
            pPhaseTwo.PropertyWhoEnteredUserLogin_FK = spec.NewUserLogin
            If pPhaseTwo.PropertyWhoModifiedUserLogin_FK <> "" Then
                pPhaseTwo.PropertyWhoModifiedUserLogin_FK = spec.NewUserLogin
            End If
            ' The import batch reference is emptied rather than translated, just before the whole
            ' graph is saved through pPhaseTwoSaveBL under the new configuration.
            pPhaseTwo.PropertyImportBatchUC_FK = ""
            '*** saftey check to ensure saving all the goodness that was
            pPhaseTwoSaveBL.SaveProperty(pPhaseTwo, False)
            '*** save all related (any combo if possible) records
            For j = 0 To pPhaseTwo.DealBrokerageCollection.Count - 1
                ' These lists are read after SaveProperty and expect it to have written the saved
                ' UCs back into these same objects; otherwise they would hold the "0" set above.
                ' They walk the collections in the same order as before the save.
                pDealToTransactionUCs = pDealToTransactionUCs & IIf(pDealToTransactionUCs = "", "", ",") & _
                    DirectCast(pPhaseTwo.DealBrokerageCollection.Item(j), ZallaLix.clsDeal).DealUC
                ' Brokerage UCs are collected after the save in the same order as the old
                ' brokerage UCs.
                pBrokerageToTransactionUCs = pBrokerageToTransactionUCs & IIf(pBrokerageToTransactionUCs = "", "", ",") & _
                    pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageUC
                ' Bids are collected in the same nested order as before the save, so bid pairs
                ' line up across deals.
                For k = 0 To pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Count - 1
                    pBrokerageBidToTransactionUCs = pBrokerageBidToTransactionUCs & IIf(pBrokerageBidToTransactionUCs = "", "", ",") & pPhaseTwo.DealBrokerageCollection.Item(j).DealBrokerageBidCollection.Item(k).DealBrokerageBidUC
                Next
            Next
            ' Financing deals and their quotes are collected after the save in pre-save order.
            For j = 0 To pPhaseTwo.DealFinancingCollection.Count - 1
                pDealToTransactionUCs = pDealToTransactionUCs & IIf(pDealToTransactionUCs = "", "", ",") & _
                    DirectCast(pPhaseTwo.DealFinancingCollection.Item(j), ZallaLix.clsDeal).DealUC
                pFinancingToTransactionUCs = pFinancingToTransactionUCs & IIf(pFinancingToTransactionUCs = "", "", ",") & _
                    pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingUC
                For k = 0 To pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Count - 1
                    pFinancingQuoteToTransactionUCs = pFinancingQuoteToTransactionUCs & IIf(pFinancingQuoteToTransactionUCs = "", "", ",") & pPhaseTwo.DealFinancingCollection.Item(j).DealFinancingQuoteCollection.Item(k).DealFinancingQuoteUC
                Next
            Next
            ' Leasing deals and their offers are collected after the save in pre-save order.
            For j = 0 To pPhaseTwo.DealLeasingCollection.Count - 1
                pDealToTransactionUCs = pDealToTransactionUCs & IIf(pDealToTransactionUCs = "", "", ",") & _
                    DirectCast(pPhaseTwo.DealLeasingCollection.Item(j), ZallaLix.clsDeal).DealUC
                pLeasingToTransactionUCs = pLeasingToTransactionUCs & IIf(pLeasingToTransactionUCs = "", "", ",") & _
                    pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingUC
                For k = 0 To pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Count - 1
                    pLeasingOfferToTransactionUCs = pLeasingOfferToTransactionUCs & IIf(pLeasingOfferToTransactionUCs = "", "", ",") & _
                        pPhaseTwo.DealLeasingCollection.Item(j).DealLeasingOfferCollection.Item(k).DealLeasingOfferUC
                Next
            Next

            ' Each old list is passed with its post-save partner under its own first argument. A
            ' property without deals passes two empty strings.
            SaveNewUCs(3, pDealUCs, pDealToTransactionUCs)
            SaveNewUCs(14, pFinancingUCs, pFinancingToTransactionUCs)
            SaveNewUCs(15, pBrokerageUCs, pBrokerageToTransactionUCs)
            SaveNewUCs(16, pLeasingUCs, pLeasingToTransactionUCs)
            SaveNewUCs(11, pBrokerageBidUCs, pBrokerageBidToTransactionUCs)
            SaveNewUCs(10, pFinancingQuoteUCs, pFinancingQuoteToTransactionUCs)
            SaveNewUCs(12, pLeasingOfferUCs, pLeasingOfferToTransactionUCs)

            ' Only runs when the property had at least one deal.
            If Not CStr(pDealToTransactionUCs) = "" Then
                'only numeric deal UCs go into the statement
                Dim strDeleteUCs As String = ""
                Dim strDealUC As String
                ' Each piece is checked with IsNumeric, and CLng rewrites it as a plain number, so
                ' " 905" enters the list as 905.
                For Each strDealUC In Split(pDealToTransactionUCs, ",")
                    If IsNumeric(strDealUC) Then
                        strDeleteUCs = strDeleteUCs & IIf(strDeleteUCs = "", "", ",") & CLng(strDealUC)
                    End If
                Next
                ' If no piece was numeric, no statement is sent.
                If strDeleteUCs <> "" Then
                    ' Runs against the new database and removes any status-history rows that
                    ' reference the deals just saved. For example, deals "905,906" give "...
                    ' IN(905,906)".
                    ExecuteSQL("DELETE FROM tblStatusHistory WHERE StatusHistoryDealUC_FK IN(" & strDeleteUCs & ")", spec.newconfiginfo)
                End If
            End If

        Next



        ' The business-logic objects and the last property are released only when the loop runs to
        ' the end.
        pPhaseTwoBL = Nothing
        pPhaseTwoSaveBL = Nothing
        pPhaseTwo = Nothing

        ' Raised only after every selected property was processed; a cancelled run returns earlier
        ' without it.
        RaiseEvent FinishedExportSet()

    End Sub

End Class
