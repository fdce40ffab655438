' Manages financing quotes for a deal and keeps a field-by-field change history for them. Saving
' is the main path: above the basic software level it rejects a quote with no bank, banker, broker
' or received amount, loads the stored copy of an existing quote, saves, reads the saved quote
' back, and compares the two through QuoteHistoryField. QuoteHistoryField hands each field to
' QuoteCompareFields, which formats and records it. The other methods forward directly to the
' quote data-access object, or to a related-contact object for the contact check. Only the
' missing-bank exception is caught and rethrown, and everything else propagates unchanged.
Imports RalneTo
Imports SRCustomControls
Imports FenriLio
Imports ZallaLix
Public Class SRBLDealFinancingQuote

    ''' <summary>
    ''' Only IsRelatedContactSaved uses this object. The quote object below handles loading, saving,
    ''' selection and history entries.
    ''' </summary>
    Private objDealRelatedContact As _
        New ZallaLix.SYSATRARelatedContact("TalneVio LLC", "TalneVio")

    Private objDealFinancingQuote As New _
        ZallaLix.SYSATRADealFinancingQuote("TalneVio LLC", "TalneVio")
    '---------------------------------------------------------------
    'Purpose: Saving the DealFinancingQuote
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/04/2007
    '---------------------------------------------------------------
    Public Function SaveDealFinancingQuote(ByVal financingquote As clsDealFinancingQuote) As Boolean
        ' Starts as an empty quote and is replaced by the stored copy only when the incoming quote
        ' already has a code. It is the before side of the history comparison.
        Dim oldquote As New clsDealFinancingQuote
        Try
            ' At eBasic both the required-field check and the history tracking are skipped, and
            ' only the save runs.
            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > Enums.eSoftwareLevel.eBasic Then
                ' The quote fails only when all four values are empty. For example, a quote with
                ' just a banker set is saved.
                If financingquote.DealFinancingQuoteBankUC_FK = "" And financingquote.DealFinancingQuoteBankerUC_FK = "" And financingquote.DealFinancingQuoteBrokerUC_FK = "" And financingquote.DealFinancingQuoteReceivedQuote = "" Then
                    Throw New SRBLExceptionMissingBank
                End If
                ' Val reads the leading number of the code. A code of "57" gives 57 and loads the
                ' stored quote, while a code with no leading digits gives 0 and skips the load.
                If Val(financingquote.DealFinancingQuoteUC) <> 0 Then
                    ' This load must come before the save below. Afterwards the stored record
                    ' already holds the new values, and the comparison would find no change.
                    oldquote = objDealFinancingQuote.GetDealFinancingQuote(CLng(financingquote.DealFinancingQuoteUC))
                End If
            End If

            SaveDealFinancingQuote = objDealFinancingQuote.SaveDealFinancingQuote(financingquote)

            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > Enums.eSoftwareLevel.eBasic Then
                ' Reloading gives the values exactly as they were stored, so the history compares
                ' stored data with stored data rather than with what the caller passed in.
                financingquote = objDealFinancingQuote.GetDealFinancingQuote(CLng(financingquote.DealFinancingQuoteUC))
                QuoteHistoryField(oldquote, financingquote)
            End If
        Catch ex As SRBLExceptionMissingBank
            SaveDealFinancingQuote = False
            ' Rethrown as is, so the caller can catch the missing-bank exception by its own type.
            Throw ex
        End Try
    End Function

    '---------------------------------------------------------------
    'Purpose: Getting the DealFinancingQuote
    'Arguments:
    'Returns: A clsDealFinancingQuote object
    'Date: 08/04/2007
    '---------------------------------------------------------------
    Public Function GetDealFinancingQuote(ByVal UniqueCode As Long) As ZallaLix.clsDealFinancingQuote
        Return objDealFinancingQuote.GetDealFinancingQuote(UniqueCode)
    End Function

    '---------------------------------------------------------------
    'Purpose: Deleting the DealFinancingQuote
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/04/2007
    '---------------------------------------------------------------
    Public Function DeleteDealFinancingQuoteFake(ByVal UniqueCode As Long) As Boolean
        Return objDealFinancingQuote.DeleteDealFinancingQuoteFake(UniqueCode)
    End Function
    Public Function DeleteDealFinancingQuote(ByVal UniqueCode As Long) As Boolean
        Return objDealFinancingQuote.DeleteDealFinancingQuote(UniqueCode)
    End Function


    ''' <summary>
    ''' Runs only after a save above eBasic. Broker, bank and banker keys are first turned into
    ''' address-book names, so the history shows names instead of numeric keys. Every entry is filed
    ''' under the old quote's code and credited to the new quote's modifying user. Currency,
    ''' percent, decimal and status fields carry a format tag for QuoteCompareFields, and the rest
    ''' are recorded as raw text.
    ''' </summary>
    Private Function QuoteHistoryField(ByVal oldquote As clsDealFinancingQuote, ByVal newquote As clsDealFinancingQuote)


        ' Opened only for the name lookups and disposed after the last comparison, so any
        ' comparison added below must stay before the Dispose call.
        Dim objABDA As New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")
        Dim UC As Long = CLng(oldquote.DealFinancingQuoteUC)
        'the original quote shows the user that modified the original quote, not who modified it now, that's how the next section works

        QuoteCompareFields(UC, "Broker", objABDA.GetABookFileAsName(Val(oldquote.DealFinancingQuoteBrokerUC_FK)), objABDA.GetABookFileAsName(Val(newquote.DealFinancingQuoteBrokerUC_FK)), newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Bank", objABDA.GetABookFileAsName(Val(oldquote.DealFinancingQuoteBankUC_FK)), objABDA.GetABookFileAsName(Val(newquote.DealFinancingQuoteBankUC_FK)), newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Banker", objABDA.GetABookFileAsName(Val(oldquote.DealFinancingQuoteBankerUC_FK)), objABDA.GetABookFileAsName(Val(newquote.DealFinancingQuoteBankerUC_FK)), newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Amount Requested", oldquote.DealFinancingQuoteAmountRequested, newquote.DealFinancingQuoteAmountRequested, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "currency")
        QuoteCompareFields(UC, "Date Requested", oldquote.DealFinancingQuoteDateRequested, newquote.DealFinancingQuoteDateRequested, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Loan Amount", oldquote.DealFinancingQuoteReceivedQuote, newquote.DealFinancingQuoteReceivedQuote, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "currency")
        QuoteCompareFields(UC, "Date Received", oldquote.DealFinancingQuoteDateReceived, newquote.DealFinancingQuoteDateReceived, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Interest Rate", oldquote.DealFinancingQuoteInterestRate, newquote.DealFinancingQuoteInterestRate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        QuoteCompareFields(UC, "Status", oldquote.DealFinancingQuoteStatusUC_FK, newquote.DealFinancingQuoteStatusUC_FK, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "status")
        QuoteCompareFields(UC, "Loan To Value", oldquote.DealFinancingQuoteLoanToValue, newquote.DealFinancingQuoteLoanToValue, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")

        ' Term and amortization use the two-place decimal format, so "30" is recorded as "30.00".
        QuoteCompareFields(UC, "Term", oldquote.DealFinancingQuoteTerm, newquote.DealFinancingQuoteTerm, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "decimal")
        QuoteCompareFields(UC, "Amortization", oldquote.DealFinancingQuoteAmort, newquote.DealFinancingQuoteAmort, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "decimal")
        QuoteCompareFields(UC, "Options", oldquote.DealFinancingQuoteOptions, newquote.DealFinancingQuoteOptions, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Prepayment Allowed Percent", oldquote.DealFinancingQuotePrepaymentAllowedPercent, newquote.DealFinancingQuotePrepaymentAllowedPercent, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        QuoteCompareFields(UC, "Pre Payment Penalty", oldquote.DealFinancingQuotePPP, newquote.DealFinancingQuotePPP, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "decimal")
        QuoteCompareFields(UC, "Lender Fee", oldquote.DealFinancingQuoteFees, newquote.DealFinancingQuoteFees, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "currency")
        QuoteCompareFields(UC, "Fee Percent", oldquote.DealFinancingQuoteFeePct, newquote.DealFinancingQuoteFeePct, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")

        ' Has no format tag, so the index key is recorded as raw text rather than translated the
        ' way the status is.
        QuoteCompareFields(UC, "Index Type", oldquote.DealFinancingQuoteIndexUC_FK, newquote.DealFinancingQuoteIndexUC_FK, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Index Rate", oldquote.DealFinancingQuoteIndexRate, newquote.DealFinancingQuoteIndexRate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        QuoteCompareFields(UC, "Index Rate Date", oldquote.DealFinancingQuoteIndexRateDate, newquote.DealFinancingQuoteIndexRateDate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK)
        QuoteCompareFields(UC, "Spread Rate", oldquote.DealFinancingQuoteSpreadRate, newquote.DealFinancingQuoteSpreadRate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        QuoteCompareFields(UC, "Floor Rate", oldquote.DealFinancingQuoteFloorRate, newquote.DealFinancingQuoteFloorRate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        QuoteCompareFields(UC, "Cap Rate", oldquote.DealFinancingQuoteCapRate, newquote.DealFinancingQuoteCapRate, newquote.DealFinancingQuoteWhoModifiedUserLogin_FK, "percent")
        objABDA.Dispose()

    End Function
    ''' <summary>
    ''' Writes at most one history entry per call. The comparison uses the raw strings before any
    ''' formatting, so a change from "5" to "5.00" counts as a change, and formatting only affects
    ''' how the two values are shown.
    ''' </summary>
    Private Function QuoteCompareFields(ByVal uc As Long, ByVal Title As String, ByVal oldfield As String, ByVal newfield As String, ByVal whomodified As String, Optional ByVal format As String = "")

        Dim objQuoteHistory As New SRBLImportExportBase
        Dim oldstring As String
        Dim newstring As String
        ' Nothing is recorded when the values match or the old value is Nothing. In VB, comparing
        ' a string to Nothing with = is also true for an empty string, so a field that was blank
        ' before gets no entry when it is first filled.
        If oldfield = Nothing Or oldfield = newfield Then
        ElseIf format = "currency" Then
            ' Non-numeric text is kept as is. Numbers use the current culture's currency format,
            ' so 250000 becomes "$250,000.00" under a US English culture.
            If IsNumeric(oldfield) Then
                oldstring = FormatCurrency(oldfield)
            Else
                oldstring = oldfield
            End If

            If IsNumeric(newfield) Then
                newstring = FormatCurrency(newfield)
            Else
                newstring = newfield
            End If

            objDealFinancingQuote.AddQuoteHistory(uc, Title, oldstring, newstring, whomodified)

        ElseIf format = "decimal" Then
            ' Numbers get two decimal places, so "2.5" becomes "2.50".
            If IsNumeric(oldfield) Then
                oldstring = FormatNumber(oldfield, 2)
            Else
                oldstring = oldfield
            End If

            If IsNumeric(newfield) Then
                newstring = FormatNumber(newfield, 2)
            Else
                newstring = newfield
            End If
            objDealFinancingQuote.AddQuoteHistory(uc, Title, oldstring, newstring, whomodified)

        ElseIf format = "percent" Then
            ' Percent values get three decimal places and no percent sign, so "6.5" becomes
            ' "6.500".
            If IsNumeric(oldfield) Then
                oldstring = FormatNumber(oldfield, 3)
            Else
                oldstring = oldfield
            End If

            If IsNumeric(newfield) Then
                newstring = FormatNumber(newfield, 3)
            Else
                newstring = newfield
            End If
            objDealFinancingQuote.AddQuoteHistory(uc, Title, oldstring, newstring, whomodified)

        ElseIf format = "status" Then
            ' Numeric status keys are replaced by the code that GetStatusCodeFromStatusUC returns
            ' for them before being recorded.
            If IsNumeric(oldfield) Then
                oldstring = GetStatusCodeFromStatusUC(oldfield)
            End If

            If IsNumeric(newfield) Then
                newstring = GetStatusCodeFromStatusUC(newfield)
            End If
            objDealFinancingQuote.AddQuoteHistory(uc, Title, oldstring, newstring, whomodified)
        Else
            ' Any other format tag, including none, records both values unchanged.
            objDealFinancingQuote.AddQuoteHistory(uc, Title, oldfield, newfield, whomodified)

        End If

    End Function
    '---------------------------------------------------------------
    'Purpose: Selecting One DealFinancingQuote for the related deal
    'Arguments:
    'Returns: A bool
    'Date: 08/07/2007
    '---------------------------------------------------------------
    Public Function SelectDealFinancingQuote(ByVal UniqueCode As Long) As Boolean
        Return objDealFinancingQuote.SelectDealFinancingQuote(UniqueCode)
    End Function


    '---------------------------------------------------------------
    'Purpose: UnSelecting One DealFinancingQuote for the related deal
    'Arguments:
    'Returns: A bool
    'Date: 08/07/2007
    '---------------------------------------------------------------
    Public Function UnSelectDealFinancingQuote(ByVal UniqueCode As Long) As Boolean
        Return objDealFinancingQuote.UnSelectDealFinancingQuote(UniqueCode)
    End Function

    Public Function IsRelatedContactSaved(ByVal PropertyUC As Long, ByVal UniqueCode As Long) As Boolean
        Return objDealRelatedContact.GetOneRelatedContactOnProperty(PropertyUC, UniqueCode)
    End Function


    ''' <summary>
    ''' The quote collection is loaded by this key, and SaveDealFinancingQuoteCollection below saves
    ''' under the same key.
    ''' </summary>
    Public Function GetDealFinancingQuoteCollection(ByVal DealLeasingUC As Long) As clsDealFinancingQuoteCollection
        Return objDealFinancingQuote.GetDealFinancingQuoteCollection(DealLeasingUC)
    End Function
    Public Function SaveDealFinancingQuoteCollection(ByVal DealLeasingUC As Long, ByVal DealFinancingQuotecol As clsDealFinancingQuoteCollection) As Boolean
        Return objDealFinancingQuote.SaveDealFinancingQuoteCollection(DealLeasingUC, DealFinancingQuotecol)
    End Function

End Class
