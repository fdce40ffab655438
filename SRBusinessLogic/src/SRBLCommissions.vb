' Wraps SYSATRACommissions for reading, saving and deleting commission records keyed by a table
' code and a record code. Most wrappers rewrap data-layer errors, keeping only the message and
' inner exception. Access checks read the shared security-rights set. GetSummaryCommissionsForDeal
' loads the typed deal when needed, asks a SQL function for the highest quote, bid or offer, and
' fetches that record's commission. When no commission is stored, it derives a business amount
' from the matching item, found by one of the three scan helpers.
Imports ZallaLix
Imports FenriLio
Imports SRBusinessLogic.[Global].Functions.Misc

Public Class SRBLCommissions

    ''' <summary>
    ''' One data-layer instance per SRBLCommissions object, used by every method of that object.
    ''' </summary>
    Dim objCommissions As New SYSATRACommissions("TalneVio LLC", "TalneVio")

#Region "commission detail save updates"

    Public Function GetCommissions(ByVal CommissionTableUC_FK As Integer, ByVal CommissionRecordUC_FK As Integer) As clsCommissions
        Try
            Return objCommissions.GetCommission(CommissionTableUC_FK, CommissionRecordUC_FK)
        Catch ex As Exception
            ' The new exception keeps the message and the original's inner exception, but not the
            ' original exception itself or its stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SaveCommissions(ByVal MyCommission As clsCommissions) As Long
        Try
            Return objCommissions.SaveCommission(MyCommission)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteCommission(ByVal CommissionUC As Integer) As Boolean
        Try
            Return objCommissions.DeleteCommission(CommissionUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetBusinessAmount(ByVal TableUC_FK As Integer, ByVal RecordUC_FK As Integer) As String
        Try
            Return objCommissions.GetBusinessAmount(TableUC_FK, RecordUC_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetDealUC(ByVal TableUC_FK As Integer, ByVal RecordUC_FK As Integer) As Integer
        Try
            Return objCommissions.GetDealUC(TableUC_FK, RecordUC_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Rights are tried in order. Viewing others' commissions grants access outright. Viewing
    ''' commissions on one's own deals defers to the data layer with the deal, address-book codes,
    ''' table and record. Anything else is denied.
    ''' </summary>
    Public Function DoesUserHaveRightToViewThisCommission(ByVal UserID As String, ByVal DealUC As Integer, ByVal TableUC As Integer, ByVal RecordUC As Integer, ByVal ABookUCs As String) As Boolean
        Dim sec As New SRBLUserSecurity

        ' Rights are read from the shared clsSYSATRAGlobal.dsSecurityRights set.
        If sec.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, Enums.eSecurityRight.eViewCommissionsOfOthers) Then
            Return True
        ElseIf sec.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, Enums.eSecurityRight.eViewCommissionsOnMyDeals) Then
            If objCommissions.CanUserViewThisCommission(DealUC, ABookUCs, TableUC, RecordUC) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function IsUserSplitOnCommission(ByVal CurrentUserContactUC As Integer, ByVal TableUC_FK As Integer, ByVal RecordUC_FK As Integer) As Boolean
        Return objCommissions.IsUserSplitOnCommission(CurrentUserContactUC, TableUC_FK, RecordUC_FK)
    End Function

    Public Function GetSummaryCommissionsForDeal(ByVal deal As clsDeal) As clsCommissions
        Dim dealquoteofferuc As Long
        Dim dealtype As Enums.eDealTypes
        Dim uniquecode As Long
        Dim comms As clsCommissions
        Dim quoteofferuc As Long

        ' A plain clsDeal is swapped for its typed subclass. DealType_FK 1, 2 or 3 picks the table
        ' whose row code is looked up by the deal's code, and the full typed deal is then loaded.
        ' Any other type code leaves the deal untyped, so dealtype and uniquecode keep their zero
        ' defaults.
        If Not TypeOf deal Is clsDealFinancing And Not TypeOf deal Is clsDealBrokerage And Not TypeOf deal Is clsDealLeasing Then
            Select Case deal.DealType_FK
                Case 1
                    ' Val makes the concatenated deal code numeric before it goes into the SQL
                    ' text.
                    dealquoteofferuc = GetDataFromSql("SELECT DealFinancingUC FROM tblDealFinancing WHERE DealFinancingDealUC_FK=" & Val(deal.DealUC))

                    Dim sql As New SRBLDealFinancing
                    deal = sql.GetDealFinancing(dealquoteofferuc)
                Case 2
                    dealquoteofferuc = GetDataFromSql("SELECT DealBrokerageUC FROM tblDealBrokerage WHERE DealBrokerageDealUC_FK=" & Val(deal.DealUC))

                    Dim sql As New SRBLDealBrokerage
                    deal = sql.GetDealBrokerage(dealquoteofferuc)
                Case 3
                    dealquoteofferuc = GetDataFromSql("SELECT DealLeasingUC FROM tblDealLeasing WHERE DealLeasingDealUC_FK=" & Val(deal.DealUC))

                    Dim sql As New SRBLDealLeasing
                    deal = sql.GetDealLeasing(dealquoteofferuc)
            End Select
        End If

        ' uniquecode is passed to GetCommissions as the commission table code, paired with the
        ' winning quote, bid or offer code.
        If TypeOf deal Is clsDealFinancing Then
            dealtype = Enums.eDealTypes.eFinancingDeal
            dealquoteofferuc = CType(deal, clsDealFinancing).DealFinancingUC
            uniquecode = 10
        ElseIf TypeOf deal Is clsDealBrokerage Then
            dealtype = Enums.eDealTypes.eBrokerageDeal
            dealquoteofferuc = CType(deal, clsDealBrokerage).DealBrokerageUC
            uniquecode = 11
        ElseIf TypeOf deal Is clsDealLeasing Then
            dealtype = Enums.eDealTypes.eLeasingDeal
            dealquoteofferuc = CType(deal, clsDealLeasing).DealLeasingUC
            uniquecode = 12
        End If

        ' Both values are concatenated as numbers, the enum as its underlying value. For example,
        ' financing row 57 yields a call of the function with 57 and the financing enum value.
        Dim sql2 As String = "SELECT dbo.udf_GetHighestQuoteBidOffer(" & dealquoteofferuc & "," & dealtype & ")"

        quoteofferuc = GetDataFromSql(sql2)

        Dim commsmanager As New SRBLCommissions
        comms = commsmanager.GetCommissions(uniquecode, quoteofferuc)

        ' if the quotes do not match up ... maybe for exact ... all references to quotes should be bids or offers or quotes ???
        If quoteofferuc <> 0 And comms Is Nothing Then
            comms = New clsCommissions
            Select Case dealtype
                Case Enums.eDealTypes.eBrokerageDeal '2
                    ' For brokerage, the bid's buyer last price is used. When that converts to
                    ' zero, the deal's asking price is used instead.
                    Dim bid As clsDealBrokerageBid = GetBidFromDealBrokerageObject(deal, quoteofferuc)
                    If Not bid Is Nothing Then comms.CommissionBusinessAmount = CStr(Val(bid.DealBrokerageBidBuyerLastPrice))

                    ' if the accepted bid is zero - then fall back to the price on the deal, or do we care ???
                    If Val(comms.CommissionBusinessAmount) = 0.0# Then
                        comms.CommissionBusinessAmount = CStr(Val(CType(deal, clsDealBrokerage).DealBrokerageAskingPrice))
                    End If
                Case Enums.eDealTypes.eFinancingDeal '1
                    ' For financing, the fallbacks run in order: received quote, then amount
                    ' requested, then the deal's loan amount. For example, a received quote of 0
                    ' and a requested amount of 250000 give "250000".
                    Dim quote As clsDealFinancingQuote = GetQuoteFromDealFinancingObject(deal, quoteofferuc)
                    If Not quote Is Nothing Then comms.CommissionBusinessAmount = CStr(Val((quote.DealFinancingQuoteReceivedQuote)))

                    ' if the accepted quote is zero - then fall back to the price on the deal, or do we care ???
                    If Val(comms.CommissionBusinessAmount) = 0.0# Then
                        If Not quote Is Nothing Then comms.CommissionBusinessAmount = CStr(Val((quote.DealFinancingQuoteAmountRequested)))

                        If Val(comms.CommissionBusinessAmount) = 0.0# Then
                            comms.CommissionBusinessAmount = CStr(Val(CType(deal, clsDealFinancing).DealFinancingLoanAmount))
                        End If
                    End If
                Case Enums.eDealTypes.eLeasingDeal '3
                    ' For leasing, the tenant's last price is used, then the landlord's last price
                    ' if that is zero. If the offer is not found, the amount stays as the new
                    ' object set it, with no fallback to the deal.
                    Dim offer As clsDealLeasingOffer = GetOfferFromDealLeasingObject(deal, quoteofferuc)
                    If Not offer Is Nothing Then
                        comms.CommissionBusinessAmount = CStr(Val(offer.DealLeasingOfferTenantLastPrice))

                        ' if the accepted offer is zero - then fall back to the price on the deal, or do we care ???
                        If Val(comms.CommissionBusinessAmount) = 0.0# Then
                            comms.CommissionBusinessAmount = CStr(Val(offer.DealLeasingOfferLandlordLastPrice))
                        End If
                    End If
                Case Else
            End Select
        End If

        ' Ensures callers never get Nothing. With no winner and no stored commission, an empty
        ' clsCommissions is returned.
        If comms Is Nothing Then comms = New clsCommissions

        Return comms
    End Function

    ''' <summary>
    ''' Linear scan that compares Val of each bid code with the requested code and returns the first
    ''' match. With no match the loop ends and the function returns Nothing.
    ''' </summary>
    Public Function GetBidFromDealBrokerageObject(ByVal deal As clsDealBrokerage, ByVal quotebidofferuc As Long) As clsDealBrokerageBid
        Dim i As Integer
        For i = 0 To deal.DealBrokerageBidCollection.Count - 1
            If Val(deal.DealBrokerageBidCollection(i).DealBrokerageBidUC) = quotebidofferuc Then
                Return deal.DealBrokerageBidCollection(i)
            End If
        Next
    End Function

    ''' <summary>
    ''' Same scan over leasing offers. For example, offer codes "3" and "7" with 7 requested return
    ''' the second offer, and an unmatched code returns Nothing.
    ''' </summary>
    Public Function GetOfferFromDealLeasingObject(ByVal deal As clsDealLeasing, ByVal quoteOfferofferuc As Long) As clsDealLeasingOffer
        Dim i As Integer
        For i = 0 To deal.DealLeasingOfferCollection.Count - 1
            If Val(deal.DealLeasingOfferCollection(i).DealLeasingOfferUC) = quoteOfferofferuc Then
                Return deal.DealLeasingOfferCollection(i)
            End If
        Next
    End Function

    ''' <summary>
    ''' Same scan over financing quotes. The first quote whose numeric code equals the requested
    ''' code is returned, otherwise Nothing.
    ''' </summary>
    Public Function GetQuoteFromDealFinancingObject(ByVal deal As clsDealFinancing, ByVal quoteQuoteofferuc As Long) As clsDealFinancingQuote
        Dim i As Integer
        For i = 0 To deal.DealFinancingQuoteCollection.Count - 1
            If Val(deal.DealFinancingQuoteCollection(i).DealFinancingQuoteUC) = quoteQuoteofferuc Then
                Return deal.DealFinancingQuoteCollection(i)
            End If
        Next
    End Function

#End Region

End Class
