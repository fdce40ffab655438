' Converts one named field of a deal record into the text written out for it. The record can be a
' financing, brokerage or leasing deal, or a financing quote, brokerage bid or leasing offer. Each
' function takes the record, a field code and a ByRef error message. A code starting with "**" has
' the stars removed and is resolved as a custom attribute, using the record's table and its unique
' code. Any other code is matched against a fixed list of names and returned as raw text, as a
' formatted number, as a lookup-table value or as a label built from an enum. An unmatched code
' writes "<code>-invalid code" into errmsg and returns Nothing.
Imports ZallaLix
Imports FenriLio.Enums
Imports SRBusinessLogic.[Global].Functions

Partial Public Class SRBLImportExportBase

    'Financing------------------------------------------------------------------------
    Private Function GetDealFinancingField(ByVal DealFinancing As clsDealFinancing, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' A "**" prefix marks a user-defined attribute. Right$ keeps all but the first two
        ' characters, so "**Zoning" becomes "Zoning" and is looked up against the deal-financing
        ' table for this record.
        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            Return GetCustomAttributeValue(eTables.eDealFinancingTable, DealFinancing.DealFinancingUC, srfieldname)
        End If

        ' The code is not lowercased in this function, unlike in the brokerage and leasing
        ' versions. Under binary string comparison, "Loan Amount" therefore reaches Case Else,
        ' while "loan amount" matches.
        Select Case srfieldname
            Case "deal creator"
                ' The stored creator key is cast to the eDealCreators enum so the helper can map
                ' it to its display string.
                Return GetDealCreatorStringFromID(CType(DealFinancing.DealFinancingDealCreatorUC_FK, eDealCreators))
            Case "direct or brokerage"
                Return GetDirectBrokerageStringFromID(CType(DealFinancing.DealFinancingDirectOrBrokerage, eDirectBrokerage))
            Case "loan amount"
                ' An empty amount skips the Return, so the function falls through to End Function
                ' and returns Nothing without touching errmsg. Val reads digits only up to the
                ' first character it cannot parse. For example, "250000" gives "$250,000.00", but
                ' "1,200" is read as 1 and gives "$1.00".
                If DealFinancing.DealFinancingLoanAmount <> "" Then _
                    Return Format$(Val(DealFinancing.DealFinancingLoanAmount), "$#,##0.00")
            Case "loan type"
                Return GetLookupValue(eLogicalLookupTables.etblLoanTypes, DealFinancing.DealFinancingLoanTypeUC_FK)
            Case "status"
                Return GetLookupValue(eLogicalLookupTables.etblFinancingDealStatus, DealFinancing.DealFinancingStatusUC_FK)
            Case Else 'something is wrong
                ' This is the only place errmsg is written. Every other path leaves the caller's
                ' value as it was, and this path returns Nothing.
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function
    Private Function GetDealBrokerageField(ByVal DealBrokerage As clsDealBrokerage, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' Lowercasing happens before the "**" test, so a custom code such as "**Zoning" reaches
        ' GetCustomAttributeValue as "zoning", not in its original case.
        srfieldname = LCase(srfieldname)

        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            Return GetCustomAttributeValue(eTables.eDealBrokerageTable, DealBrokerage.DealBrokerageUC, srfieldname)
        End If

        Select Case srfieldname
            Case "deal creator"
                Return GetDealCreatorStringFromID(CType(DealBrokerage.DealBrokerageDealCreatorUC_FK, eDealCreators))
            Case "direct or brokerage"
                Return GetDirectBrokerageStringFromID(CType(DealBrokerage.DealBrokerageDirectOrBrokerage, eDirectBrokerage))
            Case "asking price"
                ' Asking price is formatted to whole dollars with no decimals, so a stored
                ' "250000" gives "$250,000".
                If DealBrokerage.DealBrokerageAskingPrice <> "" Then _
                    Return Format$(Val(DealBrokerage.DealBrokerageAskingPrice), "$#,##0")
            Case "status"
                ' Brokerage deals read their status from the brokerage-specific status lookup
                ' table, not the financing one.
                Return GetLookupValue(eLogicalLookupTables.etblBrokerageDealStatus, DealBrokerage.DealBrokerageStatusUC_FK)
            Case Else 'something is wrong
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function
    Private Function GetDealLeasingField(ByVal DealLeasing As ZallaLix.clsDealLeasing, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' Lowercasing lets "Annual Rent" and "annual rent" match the same case below.
        srfieldname = LCase(srfieldname)

        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            Return GetCustomAttributeValue(eTables.eDealLeasingTable, DealLeasing.DealLeasingUC, srfieldname)
        End If

        Select Case srfieldname
            Case "deal creator"
                Return GetDealCreatorStringFromID(CType(DealLeasing.DealLeasingDealCreatorUC_FK, eDealCreators))
            Case "direct or brokerage"
                Return GetDirectBrokerageStringFromID(CType(DealLeasing.DealLeasingDirectOrBrokerage, eDirectBrokerage))
            Case "available date"
                ' The availability value is returned exactly as stored, with no date formatting
                ' applied.
                Return DealLeasing.DealLeasingAvailability
            Case "annual rent"
                If DealLeasing.DealLeasingPriceAnnual <> "" Then _
                    Return Format$(Val(DealLeasing.DealLeasingPriceAnnual), "$#,##0.00")
            Case "monthly rent"
                If DealLeasing.DealLeasingPriceMonthly <> "" Then _
                    Return Format$(Val(DealLeasing.DealLeasingPriceMonthly), "$#,##0.00")
            Case "annual rent per sq ft"
                ' A stored "2.5" gives "$2.50" per square foot. An empty value returns Nothing,
                ' the same as the other numeric fields.
                If DealLeasing.DealLeasingPricePSF <> "" Then _
                    Return Format$(Val(DealLeasing.DealLeasingPricePSF), "$#,##0.00")
            Case "sq ft"
                ' Square footage gets thousands separators but no currency sign or decimals, so
                ' "1500" gives "1,500".
                If DealLeasing.DealLeasingSQFeet <> "" Then _
                    Return Format$(Val(DealLeasing.DealLeasingSQFeet), "#,##0")
            Case "unit number"
                Return DealLeasing.DealLeasingUnitNumber
            Case "status"
                Return GetLookupValue(eLogicalLookupTables.etblLeasingDealStatus, DealLeasing.DealLeasingStatusUC_FK)
            Case Else 'something is wrong
                ' For leasing, the reported code is the lowercased one, because the LCase above
                ' has already replaced srfieldname.
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function
    Private Function GetDealFinancingQuoteField(ByVal DealFinancingQuote As ZallaLix.clsDealFinancingQuote, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' This function sets its result by assigning to the function name rather than with Return,
        ' so every case must assign explicitly. Any path that assigns nothing ends with Nothing.
        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            GetDealFinancingQuoteField = GetCustomAttributeValue(eTables.eQuoteTable, DealFinancingQuote.DealFinancingQuoteUC, srfieldname)
            ' Without this exit, execution would continue into the Select Case with the stripped
            ' name. A custom name that matches no case would then set errmsg, and one that matches
            ' a built-in name would overwrite the custom value.
            Exit Function
        End If

        Select Case srfieldname
            Case "amort"
                'If value was not pre-stored, then it is entered manually - fetch from text
                If DealFinancingQuote.DealFinancingQuoteAmort = "" Then
                    ' Appending "" turns a Nothing key into an empty string, for which Val returns
                    ' 0. Val's numeric result makes the query text look like "...WHERE
                    ' AmortUC=12". Any trailing non-digit characters in the key are dropped before
                    ' they reach the SQL.
                    GetDealFinancingQuoteField = GetDataFromSql("SELECT Amort FROM tblAmort WHERE AmortUC=" & Val(DealFinancingQuote.DealFinancingQuoteAmortUC_FK & ""))
                Else
                    GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteAmort
                End If
            Case "amount requested"
                If DealFinancingQuote.DealFinancingQuoteAmountRequested <> "" Then _
                    GetDealFinancingQuoteField = Format$(Val(DealFinancingQuote.DealFinancingQuoteAmountRequested), "$#,##0.00")
            Case "cap rate"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteCapRate
            Case "comments"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteComments
            Case "date received"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteDateReceived
            Case "date requested"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteDateRequested
            Case "fee percent"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteFeePct
            Case "fees"
                If DealFinancingQuote.DealFinancingQuoteFees <> "" Then _
                    GetDealFinancingQuoteField = Format$(Val(DealFinancingQuote.DealFinancingQuoteFees), "$#,##0.00")
            Case "floor rate"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteFloorRate
            Case "indexed"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteIndexed
            Case "index rate"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteIndexRate
            Case "index rate date"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteDateReceived
            Case "index"
                ' Unlike amort, options, ppp and term, the index has no pre-stored text form, so
                ' its name is always read from tblIndexes by key.
                GetDealFinancingQuoteField = GetDataFromSql("SELECT IndexName FROM tblIndexes WHERE IndexUC=" & Val(DealFinancingQuote.DealFinancingQuoteIndexUC_FK & ""))
            Case "ltv"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteLoanToValue
            Case "options"
                'If value was not pre-stored, then it is entered manually - fetch from text
                If DealFinancingQuote.DealFinancingQuoteOptions = "" Then
                    ' The options, prepayment penalty and term cases follow the same pattern as
                    ' amort. Stored text wins, and only an empty value falls back to the lookup
                    ' table by key.
                    GetDealFinancingQuoteField = GetDataFromSql("SELECT OptionName FROM tblOptions WHERE OptionUC=" & Val(DealFinancingQuote.DealFinancingQuoteOptionsUC_FK & ""))
                Else
                    GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteOptions
                End If
            Case "ppp"
                'If value was not pre-stored, then it is entered manually - fetch from text
                If DealFinancingQuote.DealFinancingQuotePPP = "" Then
                    GetDealFinancingQuoteField = GetDataFromSql("SELECT PrePaymentPenalty FROM tblPrepaymentPenalty WHERE PrePaymentPenaltyUC=" & Val(DealFinancingQuote.DealFinancingQuotePPPUC_FK & ""))
                Else
                    GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuotePPP
                End If
            Case "prepayment allowed dollars"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuotePrePaymentAllowedDollar
            Case "prepayment allowed percent"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuotePrepaymentAllowedPercent
            Case "quote received"
                If DealFinancingQuote.DealFinancingQuoteReceivedQuote <> "" Then _
                    GetDealFinancingQuoteField = Format$(Val(DealFinancingQuote.DealFinancingQuoteReceivedQuote), "$#,##0.00")
            Case "selected"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteSelected
            Case "spread rate"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteSpreadRate
            Case "status"
                ' Quotes report their status through the financing deal status table, the same
                ' table the financing deal itself uses.
                GetDealFinancingQuoteField = GetLookupValue(eLogicalLookupTables.etblFinancingDealStatus, DealFinancingQuote.DealFinancingQuoteStatusUC_FK)
            Case "term"
                'If value was not pre-stored, then it is entered manually - fetch from text
                If DealFinancingQuote.DealFinancingQuoteTerm = "" Then
                    GetDealFinancingQuoteField = GetDataFromSql("SELECT Term FROM tblTerm WHERE TermUC=" & Val(DealFinancingQuote.DealFinancingQuoteTermUC_FK & ""))
                Else
                    GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteTerm
                End If
            Case "interest rate"
                GetDealFinancingQuoteField = DealFinancingQuote.DealFinancingQuoteInterestRate
            Case Else 'something is wrong
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function

    Private Function GetDealBrokerageBidField(ByVal DealBrokerageBid As ZallaLix.clsDealBrokerageBid, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' Bid codes are not lowercased here either, so the names below must arrive in lowercase to
        ' match.
        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            Return GetCustomAttributeValue(eTables.eBidTable, DealBrokerageBid.DealBrokerageBidUC, srfieldname)
        End If

        Select Case srfieldname
            Case "buyer last price"
                If DealBrokerageBid.DealBrokerageBidBuyerLastPrice <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidBuyerLastPrice), "$#,##0.00")
            Case "buyer last price date"
                ' Dates, closing days and deposit-required values are passed through as stored,
                ' with no reformatting.
                Return DealBrokerageBid.DealBrokerageBidBuyerLastPriceDate
            Case "closing date"
                Return DealBrokerageBid.DealBrokerageBidClosingDate
            Case "closing days"
                Return DealBrokerageBid.DealBrokerageBidClosingDays
            Case "comments"
                Return DealBrokerageBid.DealBrokerageBidComments
            Case "bid date"
                Return DealBrokerageBid.DealBrokerageBidDate
            Case "deposit required"
                Return DealBrokerageBid.DealBrokerageBidDepositRequired
            Case "due diligence period"
                Return DealBrokerageBid.DealBrokerageBidDueDiligencePeriod
            Case "fees"
                ' Bid fees are returned raw, whereas the financing quote's "fees" case applies
                ' currency formatting.
                Return DealBrokerageBid.DealBrokerageBidFees
            Case "initial deposit"
                If DealBrokerageBid.DealBrokerageBidInitialDeposit <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidInitialDeposit), "$#,##0.00")
            Case "mortgage contingency"
                If DealBrokerageBid.DealBrokerageBidMortgageContingency <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidMortgageContingency), "$#,##0.00")
            Case "bid price"
                ' A stored "1200000" gives "$1,200,000.00". An empty value leaves the result as
                ' Nothing with errmsg unchanged.
                If DealBrokerageBid.DealBrokerageBidPrice <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidPrice), "$#,##0.00")
            Case "buyer last price"
                If DealBrokerageBid.DealBrokerageBidBuyerLastPrice <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidBuyerLastPrice), "$#,##0.00")
            Case "second deposit"
                If DealBrokerageBid.DealBrokerageBidSecondDeposit <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidSecondDeposit), "$#,##0.00")
            Case "selected"
                Return DealBrokerageBid.DealBrokerageBidSelect
            Case "seller last price"
                If DealBrokerageBid.DealBrokerageBidSellerLastPrice <> "" Then _
                    Return Format$(Val(DealBrokerageBid.DealBrokerageBidSellerLastPrice), "$#,##0.00")
            Case "seller last price date"
                Return DealBrokerageBid.DealBrokerageBidSellerLastPriceDate
            Case "status"
                ' Bids take their status from the brokerage status table, matching their parent
                ' brokerage deals.
                Return GetLookupValue(eLogicalLookupTables.etblBrokerageDealStatus, DealBrokerageBid.DealBrokerageBidStatusUC_FK)
            Case Else 'something is wrong
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function
    Private Function GetDealLeasingOfferField(ByVal DealLeasingOffer As ZallaLix.clsDealLeasingOffer, _
                                        ByVal srfieldname As String, _
                                         ByRef errmsg As String) As String

        ' Leasing offers resolve custom attributes against the lease table, keyed by the offer's
        ' own unique code.
        If Left$(srfieldname, 2) = "**" Then
            srfieldname = Right$(srfieldname, Len(srfieldname) - 2)
            'all other fields are customized
            Return GetCustomAttributeValue(eTables.eLeaseTable, DealLeasingOffer.DealLeasingOfferUC, srfieldname)
        End If

        Select Case srfieldname
            Case "annual rent"
                ' Annual rent on an offer is returned as stored, while the leasing deal's "annual
                ' rent" is formatted as currency.
                Return DealLeasingOffer.DealLeasingOfferAnnual
            Case "annual escalation"
                If DealLeasingOffer.DealLeasingOfferAnnualEscalation <> "" Then _
                    Return Format$(Val(DealLeasingOffer.DealLeasingOfferAnnualEscalation), "$#,##0.00")
            Case "annual escalation pct"
                Return DealLeasingOffer.DealLeasingOfferAnnualEscalationPct
            Case "annual per sq ft"
                If DealLeasingOffer.DealLeasingOfferAnnualPSF <> "" Then _
                    Return Format$(Val(DealLeasingOffer.DealLeasingOfferAnnualPSF), "$#,##0.00")
            Case "comments"
                Return DealLeasingOffer.DealLeasingOfferComments
            Case "offer date"
                Return DealLeasingOffer.DealLeasingOfferDate
            Case "deposit required"
                Return DealLeasingOffer.DealLeasingOfferDepositRequired
            Case "end date"
                Return DealLeasingOffer.DealLeasingOfferEndDate
            Case "landlord last price"
                If DealLeasingOffer.DealLeasingOfferLandlordLastPrice <> "" Then _
                    Return Format$(Val(DealLeasingOffer.DealLeasingOfferLandlordLastPrice), "$#,##0.00")
            Case "landlord last price date"
                Return DealLeasingOffer.DealLeasingOfferLandlordLastPriceDate
            Case "price monthly"
                If DealLeasingOffer.DealLeasingOfferPriceMonthly <> "" Then _
                    Return Format$(Val(DealLeasingOffer.DealLeasingOfferPriceMonthly), "$#,##0.00")
            Case "selected"
                Return DealLeasingOffer.DealLeasingOfferSelected
            Case "square feet"
                ' Offer square footage is returned raw, unlike the leasing deal's "sq ft", which
                ' adds thousands separators.
                Return DealLeasingOffer.DealLeasingOfferSqFeet
            Case "start date"
                Return DealLeasingOffer.DealLeasingOfferStartDate
            Case "status"
                ' Offers use the leasing status table, the same table the leasing deal uses.
                Return GetLookupValue(eLogicalLookupTables.etblLeasingDealStatus, DealLeasingOffer.DealLeasingOfferStatusUC_FK)
            Case "tenant last price"
                If DealLeasingOffer.DealLeasingOfferTenantLastPrice <> "" Then _
                    Return Format$(Val(DealLeasingOffer.DealLeasingOfferTenantLastPrice), "$#,##0.00")
            Case "tenant last price date"
                Return DealLeasingOffer.DealLeasingOfferTenantLastPriceDate
            Case Else 'something is wrong
                ' Here the reported code keeps the caller's original case, since this function
                ' does not lowercase it.
                errmsg = srfieldname & "-invalid code"
        End Select

    End Function

End Class
