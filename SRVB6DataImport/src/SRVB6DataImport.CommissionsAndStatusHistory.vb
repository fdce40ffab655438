' Copies legacy commission and status-change rows onto the deals of a property that has already
' been built. ImportCommissionOnProperty reads the legacy Commissions row for the old property ID.
' It calls ImportCommission once for each selected financing quote or brokerage bid.
' ImportCommission scales the legacy dollar figures, builds third-party and split-fee detail
' lines, and saves the result through SRBLCommissions. ImportStatusHistoryOnDeal clears the deal's
' status history and then rebuilds it from StatusChanges. Both methods share the class-level sql
' field, so each one overwrites it before each query.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports FenriLio.FenriLios
Imports RalneTo


Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' Financing takes precedence, so brokerage bids are read only when the property has no
    ''' financing entries at all, and leasing-only properties get no commission. Only the first
    ''' financing or brokerage entry and only the first legacy row are used. A deal with three
    ''' selected quotes therefore produces three commissions, all built from the same legacy row.
    ''' </summary>
    Private Sub ImportCommissionOnProperty(ByVal oldpropertyid As Long, ByVal prop As ZallaLix.clsProperty)
        ' The ID is a Long, so concatenating it yields a plain numeric literal in the WHERE
        ' clause.
        sql = "SELECT * FROM Commissions WHERE PropertyID=" & oldpropertyid
        Dim dt As DataTable = GetDataTable(sql)
        If dt.Rows.Count > 0 Then
            If prop.DealFinancingCollection.Count > 0 Then
                If prop.DealFinancingCollection(0).DealFinancingQuoteCollection.Count > 0 Then
                    For i As Integer = 0 To prop.DealFinancingCollection(0).DealFinancingQuoteCollection.Count - 1
                        ' Quotes that are not selected are skipped. Val turns a blank or
                        ' non-numeric received quote into 0, which makes ImportCommission fall
                        ' back to a ratio of 1.
                        If GetBooleanFromString(prop.DealFinancingCollection(0).DealFinancingQuoteCollection(i).DealFinancingQuoteSelected) Then
                            ' Passes 10 as the table code and the quote's UC as the record,
                            ' linking the commission to that quote.
                            ImportCommission(dt.Rows(0), prop.DealFinancingCollection(0).DealUC, 10, prop.DealFinancingCollection(0).DealFinancingQuoteCollection(i).DealFinancingQuoteUC, Val(prop.DealFinancingCollection(0).DealFinancingQuoteCollection(i).DealFinancingQuoteReceivedQuote))
                        End If
                    Next
                End If
            ElseIf prop.DealBrokerageCollection.Count > 0 Then
                ' Brokerage bids follow the same selection rule as financing quotes, using the
                ' bid's Select flag.
                If prop.DealBrokerageCollection(0).DealBrokerageBidCollection.Count > 0 Then
                    For i As Integer = 0 To prop.DealBrokerageCollection(0).DealBrokerageBidCollection.Count - 1
                        If GetBooleanFromString(prop.DealBrokerageCollection(0).DealBrokerageBidCollection(i).DealBrokerageBidSelect) Then
                            ' Passes 11 as the table code and the bid's buyer last price as the
                            ' amount used for scaling.
                            ImportCommission(dt.Rows(0), prop.DealBrokerageCollection(0).DealUC, 11, prop.DealBrokerageCollection(0).DealBrokerageBidCollection(i).DealBrokerageBidUC, Val(prop.DealBrokerageCollection(0).DealBrokerageBidCollection(i).DealBrokerageBidBuyerLastPrice))
                        End If
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The ratio prc is computed once and applied both to the business amount and to every detail
    ''' dollar amount. This keeps the whole commission proportional to the quote or bid value rather
    ''' than to the legacy loan amount.
    ''' </summary>
    Private Sub ImportCommission(ByVal cdr As DataRow, ByVal DealUC As Integer, ByVal TableUC As Integer, ByVal RecordUC As Integer, ByVal Amount As Double)
        Dim blCommissions As New SRBusinessLogic.SRBLCommissions
        Dim Commissions As New ZallaLix.clsCommissions
        Commissions.CommissionDealUC_FK = DealUC
        Commissions.CommissionTableUC_FK = TableUC
        Commissions.CommissionRecordUC_FK = RecordUC
        Dim prc As Double
        ' When the amount or LoanAmount is zero or negative, the ratio falls back to 1, so the
        ' business amount stays equal to LoanAmount.
        If Amount > 0 AndAlso Val(cdr("LoanAmount") & "") > 0 Then
            ' For example, with LoanAmount 500000 and an amount of 400000, prc is 0.8.
            prc = Amount / Val(cdr("LoanAmount") & "")
        Else
            prc = 1
        End If
        ' Continuing the example, 0.8 * 500000 gives a business amount of 400000.
        Commissions.CommissionBusinessAmount = (prc * Val(cdr("LoanAmount") & "")) & ""
        ' FeePercent is copied as text. The next line zeroes it when it is blank, non-numeric,
        ' negative or below 0.00001, so the CDbl calls that follow receive a number.
        Commissions.CommissionFeePercent = cdr("FeePercent") & ""
        If Val(Commissions.CommissionFeePercent) < 0.00001 Then Commissions.CommissionFeePercent = 0
        ' For example, a fee percent of 2 on 400000 gives 8000.
        Commissions.CommissionFeeDollar = CDbl(Commissions.CommissionFeePercent) / 100 * CDbl(Commissions.CommissionBusinessAmount)
        ' The audit fields are copied verbatim as strings from the legacy row, so empty or null
        ' source values become empty strings.
        Commissions.CommissionDateTimeEntered = cdr("DateTimeEntered") & ""
        Commissions.CommissionWhoEnteredUserLogin_FK = cdr("WhoEntered") & ""
        Commissions.CommissionDateTimeModified = cdr("DateTimeEdit") & ""
        Commissions.CommissionWhoModifiedUserLogin_FK = cdr("WhoEdit") & ""
        ' A fresh collection ensures the saved commission carries only the detail lines built
        ' below.
        Commissions.CommissionDetailsCollection = New ZallaLix.clsCommissionDetailsCollection

        ' The variable is reassigned to a new instance before each Add, so every line in the
        ' collection is a distinct object.
        Dim cd As ZallaLix.clsCommissionDetails
        'Third Parties
        If Val(cdr("ThirdPartyContact1") & "") <> 0 And Val(cdr("ThirdPartyPercent1") & "") <> 0 Then
            ' A third-party slot is imported only when both its contact and its percent are
            ' nonzero. The dollar amount is scaled by prc, but the percent is copied unscaled. For
            ' example, with prc 0.8 and ThirdPartyDollar1 of 1000, the fee amount is 800.
            cd = New ZallaLix.clsCommissionDetails
            cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 1
            ' The legacy contact number is translated through GetSRNetID against Contacts,
            ' returning the UniqueCode.
            cd.CommissionDetailsContactUC_FK = GetSRNetID("Contacts", Val(cdr("ThirdPartyContact1") & ""), "UniqueCode")
            cd.CommissionDetailsCommissionPercentTypeUC_FK = 1
            cd.CommissionDetailsFeeAmount = prc * Val(cdr("ThirdPartyDollar1") & "")
            cd.CommissionDetailsFeePercent = Val(cdr("ThirdPartyPercent1") & "")
            cd.CommissionDetailsEnteredValue = 1
            Commissions.CommissionDetailsCollection.Add(cd)
        End If

        ' Slot 2 follows the same rules as slot 1.
        If Val(cdr("ThirdPartyContact2") & "") <> 0 And Val(cdr("ThirdPartyPercent2") & "") <> 0 Then
            cd = New ZallaLix.clsCommissionDetails
            cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 1
            cd.CommissionDetailsContactUC_FK = GetSRNetID("Contacts", Val(cdr("ThirdPartyContact2") & ""), "UniqueCode")
            cd.CommissionDetailsCommissionPercentTypeUC_FK = 1
            cd.CommissionDetailsFeeAmount = prc * Val(cdr("ThirdPartyDollar2") & "")
            cd.CommissionDetailsFeePercent = Val(cdr("ThirdPartyPercent2") & "")
            cd.CommissionDetailsEnteredValue = 1
            Commissions.CommissionDetailsCollection.Add(cd)
        End If

        ' Slot 3 follows the same rules as slot 1.
        If Val(cdr("ThirdPartyContact3") & "") <> 0 And Val(cdr("ThirdPartyPercent3") & "") <> 0 Then
            cd = New ZallaLix.clsCommissionDetails
            cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 1
            cd.CommissionDetailsContactUC_FK = GetSRNetID("Contacts", Val(cdr("ThirdPartyContact3") & ""), "UniqueCode")
            cd.CommissionDetailsCommissionPercentTypeUC_FK = 1
            cd.CommissionDetailsFeeAmount = prc * Val(cdr("ThirdPartyDollar3") & "")
            cd.CommissionDetailsFeePercent = Val(cdr("ThirdPartyPercent3") & "")
            cd.CommissionDetailsEnteredValue = 1
            Commissions.CommissionDetailsCollection.Add(cd)
        End If

        ' Slot 4 follows the same rules as slot 1.
        If Val(cdr("ThirdPartyContact4") & "") <> 0 And Val(cdr("ThirdPartyPercent4") & "") <> 0 Then
            cd = New ZallaLix.clsCommissionDetails
            cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 1
            cd.CommissionDetailsContactUC_FK = GetSRNetID("Contacts", Val(cdr("ThirdPartyContact4") & ""), "UniqueCode")
            cd.CommissionDetailsCommissionPercentTypeUC_FK = 1
            cd.CommissionDetailsFeeAmount = prc * Val(cdr("ThirdPartyDollar4") & "")
            cd.CommissionDetailsFeePercent = Val(cdr("ThirdPartyPercent4") & "")
            cd.CommissionDetailsEnteredValue = 1
            Commissions.CommissionDetailsCollection.Add(cd)
        End If

        ' Slot 5 is the last third-party slot read, so any further slots in the source are
        ' ignored.
        If Val(cdr("ThirdPartyContact5") & "") <> 0 And Val(cdr("ThirdPartyPercent5") & "") <> 0 Then
            cd = New ZallaLix.clsCommissionDetails
            cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 1
            cd.CommissionDetailsContactUC_FK = GetSRNetID("Contacts", Val(cdr("ThirdPartyContact5") & ""), "UniqueCode")
            cd.CommissionDetailsCommissionPercentTypeUC_FK = 1
            cd.CommissionDetailsFeeAmount = prc * Val(cdr("ThirdPartyDollar5") & "")
            cd.CommissionDetailsFeePercent = Val(cdr("ThirdPartyPercent5") & "")
            cd.CommissionDetailsEnteredValue = 1
            Commissions.CommissionDetailsCollection.Add(cd)
        End If

        'Split Fees
        If GetBooleanFromString(cdr("SplitFee") & "") Then
            ' Split-fee slots are read only when the SplitFee flag is true; otherwise their
            ' columns are ignored even if filled. Each slot again requires both a contact and a
            ' percent, and gets breakdown and percent types of 2 instead of 1.
            If Val(cdr("SplitFeeContact1") & "") <> 0 And Val(cdr("SplitFeePercent1") & "") <> 0 Then
                cd = New ZallaLix.clsCommissionDetails
                cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 2
                ' Split-fee contacts are resolved against Users, not Contacts.
                cd.CommissionDetailsContactUC_FK = GetSRNetID("Users", Val(cdr("SplitFeeContact1") & ""), "UniqueCode")
                cd.CommissionDetailsCommissionPercentTypeUC_FK = 2
                ' This uses the same prc scaling as the third-party lines. For example, prc 0.5 on
                ' SplitFeeDollar1 of 2000 gives 1000.
                cd.CommissionDetailsFeeAmount = prc * Val(cdr("SplitFeeDollar1") & "")
                cd.CommissionDetailsFeePercent = Val(cdr("SplitFeePercent1") & "")
                cd.CommissionDetailsEnteredValue = 1
                Commissions.CommissionDetailsCollection.Add(cd)
            End If

            ' Split-fee slot 2 follows the same rules as slot 1.
            If Val(cdr("SplitFeeContact2") & "") <> 0 And Val(cdr("SplitFeePercent2") & "") <> 0 Then
                cd = New ZallaLix.clsCommissionDetails
                cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 2
                cd.CommissionDetailsContactUC_FK = GetSRNetID("Users", Val(cdr("SplitFeeContact2") & ""), "UniqueCode")
                cd.CommissionDetailsCommissionPercentTypeUC_FK = 2
                cd.CommissionDetailsFeeAmount = prc * Val(cdr("SplitFeeDollar2") & "")
                cd.CommissionDetailsFeePercent = Val(cdr("SplitFeePercent2") & "")
                cd.CommissionDetailsEnteredValue = 1
                Commissions.CommissionDetailsCollection.Add(cd)
            End If

            ' Split-fee slot 3 follows the same rules as slot 1.
            If Val(cdr("SplitFeeContact3") & "") <> 0 And Val(cdr("SplitFeePercent3") & "") <> 0 Then
                cd = New ZallaLix.clsCommissionDetails
                cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 2
                cd.CommissionDetailsContactUC_FK = GetSRNetID("Users", Val(cdr("SplitFeeContact3") & ""), "UniqueCode")
                cd.CommissionDetailsCommissionPercentTypeUC_FK = 2
                cd.CommissionDetailsFeeAmount = prc * Val(cdr("SplitFeeDollar3") & "")
                cd.CommissionDetailsFeePercent = Val(cdr("SplitFeePercent3") & "")
                cd.CommissionDetailsEnteredValue = 1
                Commissions.CommissionDetailsCollection.Add(cd)
            End If

            ' Split-fee slot 4 follows the same rules as slot 1.
            If Val(cdr("SplitFeeContact4") & "") <> 0 And Val(cdr("SplitFeePercent4") & "") <> 0 Then
                cd = New ZallaLix.clsCommissionDetails
                cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 2
                cd.CommissionDetailsContactUC_FK = GetSRNetID("Users", Val(cdr("SplitFeeContact4") & ""), "UniqueCode")
                cd.CommissionDetailsCommissionPercentTypeUC_FK = 2
                cd.CommissionDetailsFeeAmount = prc * Val(cdr("SplitFeeDollar4") & "")
                cd.CommissionDetailsFeePercent = Val(cdr("SplitFeePercent4") & "")
                cd.CommissionDetailsEnteredValue = 1
                Commissions.CommissionDetailsCollection.Add(cd)
            End If

            ' Split-fee slot 5 is the last split-fee slot read.
            If Val(cdr("SplitFeeContact5") & "") <> 0 And Val(cdr("SplitFeePercent5") & "") <> 0 Then
                cd = New ZallaLix.clsCommissionDetails
                cd.CommissionDetailsCommissionBreakDownTypeUC_FK = 2
                cd.CommissionDetailsContactUC_FK = GetSRNetID("Users", Val(cdr("SplitFeeContact5") & ""), "UniqueCode")
                cd.CommissionDetailsCommissionPercentTypeUC_FK = 2
                cd.CommissionDetailsFeeAmount = prc * Val(cdr("SplitFeeDollar5") & "")
                cd.CommissionDetailsFeePercent = Val(cdr("SplitFeePercent5") & "")
                cd.CommissionDetailsEnteredValue = 1
                Commissions.CommissionDetailsCollection.Add(cd)
            End If
        End If

        ' The header and all its detail lines are handed to the business layer in a single call.
        blCommissions.SaveCommissions(Commissions)
        blCommissions = Nothing
        Commissions = Nothing


    End Sub

    ''' <summary>
    ''' The deal is taken from the first financing entry, otherwise the first brokerage entry,
    ''' otherwise the first leasing entry. Its kind also selects the status lookup table used to
    ''' translate legacy status text.
    ''' </summary>
    Private Sub ImportStatusHistoryOnDeal(ByVal oldpropertyid As Long, ByVal prop As ZallaLix.clsProperty)
        Dim dealid As Long
        Dim LookupTable As eLogicalLookupTables
        If prop.DealFinancingCollection.Count > 0 Then
            dealid = prop.DealFinancingCollection(0).DealFinancingDealUC_FK
            LookupTable = eLogicalLookupTables.etblFinancingDealStatus
        ElseIf prop.DealBrokerageCollection.Count > 0 Then
            dealid = prop.DealBrokerageCollection(0).DealBrokerageDealUC_FK
            LookupTable = eLogicalLookupTables.etblBrokerageDealStatus
        ElseIf prop.DealLeasingCollection.Count > 0 Then
            dealid = prop.DealLeasingCollection(0).DealLeasingDealUC_FK
            LookupTable = eLogicalLookupTables.etblLeasingDealStatus
        End If
        Dim bal As New SRBusinessLogic.SRBLStatusHistory
        ' Existing history for the deal is deleted first, so rerunning the import replaces the
        ' history rather than appending duplicates.
        sql = "DELETE FROM tblStatusHistory WHERE StatusHistoryDealUC_FK=" & dealid
        ' The delete runs only when one of the three collections supplied a nonzero deal ID.
        If dealid <> 0 Then ExecuteSQLNet(sql)
        sql = "SELECT * FROM StatusChanges WHERE PropertyID=" & oldpropertyid
        Dim dt As DataTable = GetDataTable(sql)
        Dim sh As ZallaLix.clsStatusHistory
        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                sh = New ZallaLix.clsStatusHistory
                sh.StatusHistoryDealUC_FK = dealid
                ' GetUC maps the legacy status text to a code in the lookup table chosen above.
                sh.StatusHistoryStatusUC_FK = GetUC(LookupTable, dt.Rows(i)("Status") & "") & ""
                sh.StatusHistoryDateTimeEntered = dt.Rows(i)("DateTime") & ""
                sh.StatusHistoryWhoEnteredLogin_FK = dt.Rows(i)("Who") & ""
                ' The save must come before the UPDATE below, because the UPDATE targets the
                ' StatusHistoryUC set on sh after saving.
                bal.SaveStatusHistory(sh)
                ' The legacy timestamp is written directly, overriding whatever entry time the
                ' save stored. Single quotes are doubled so the value stays inside the SQL string
                ' literal.
                sql = "UPDATE tblStatusHistory SET StatusHistoryDateTimeEntered='" & Replace(dt.Rows(i)("DateTime") & "", "'", "''") & "' WHERE StatusHistoryUC=" & sh.StatusHistoryUC
                ExecuteSQLNet(sql)
            Next
        End If
    End Sub

End Class
