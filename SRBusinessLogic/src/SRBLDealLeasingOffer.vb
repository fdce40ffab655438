' Wraps the leasing-offer data layer and, above the basic software level, writes a change history
' when an offer is saved. SaveDealLeasingOffer reads the stored offer before saving and again
' after, then hands both to offerHistoryField, which calls OfferCompareFields once per tracked
' field. OfferCompareFields writes a history row through AddOfferHistory only when the old value
' is non-empty and differs from the new one. Each wrapping Try rethrows a failure as a new
' Exception with the original message and the original's InnerException. One instance holds two
' data-layer objects: one for offers and one for related contacts.
Imports ZallaLix

Public Class SRBLDealLeasingOffer
    Dim objDealRelatedContact As New SYSATRARelatedContact("TalneVio LLC", "TalneVio")
    Dim objDealLeasingOffer As New SYSATRADealLeasingOffer("TalneVio LLC", "TalneVio")
    Public Function SaveDealLeasingOffer(ByVal dealleasingoffer As clsDealLeasingOffer) As Boolean
        ' Stays a blank offer when no prior read happens (basic level, or a zero code), and then
        ' serves as the "old" side of the comparison.
        Dim oldoffer As New clsDealLeasingOffer
        Dim dl_offer_history As Boolean

        Try
            If clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then

                ' Val turns a zero, empty or non-numeric code into 0, which marks an offer with
                ' nothing stored yet, so no prior read is made.
                If Val(dealleasingoffer.DealLeasingOfferUC) <> 0 Then
                    ' Must happen before the save below, because after it the stored values are
                    ' already overwritten and the old side would equal the new.
                    oldoffer = objDealLeasingOffer.GetDealLeasingOffer(CLng(dealleasingoffer.DealLeasingOfferUC))
                End If
            End If

            ' The value returned to the caller is this save result; the history steps that follow
            ' do not change it.
            dl_offer_history = objDealLeasingOffer.SaveDealLeasingOffer(dealleasingoffer)

            If clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
                ' Reads the offer back by its code so the comparison uses the stored values rather
                ' than those passed in; reassigning the ByVal parameter does not affect the
                ' caller's reference.
                dealleasingoffer = objDealLeasingOffer.GetDealLeasingOffer(CLng(dealleasingoffer.DealLeasingOfferUC))
                offerHistoryField(oldoffer, dealleasingoffer)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        Return dl_offer_history

    End Function
    Private Function offerHistoryField(ByVal oldoffer As clsDealLeasingOffer, ByVal newoffer As clsDealLeasingOffer)
        Try
            Dim objab As New SYSATRAAddressBook("TalneVio LLC", "TalneVio")
            ' Every history row for this save is keyed by the old offer's code.
            Dim UC As Long = CLng(oldoffer.DealLeasingOfferUC)


            ' Contact foreign keys are resolved to address-book display names, so the history
            ' shows names, not codes; Val and CLng turn an empty key into 0 before the lookup.
            OfferCompareFields(UC, "Tenant", objab.GetABookFileAsName(CLng(Val(oldoffer.DealLeasingOfferOnBehalfOfUC_FK))), objab.GetABookFileAsName(CLng(Val(newoffer.DealLeasingOfferOnBehalfOfUC_FK))), newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Broker", objab.GetABookFileAsName(CLng(Val(oldoffer.DealLeasingOfferBrokerUC_FK))), objab.GetABookFileAsName(CLng(Val(newoffer.DealLeasingOfferBrokerUC_FK))), newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Co-Broker", objab.GetABookFileAsName(CLng(Val(oldoffer.DealLeasingOfferCoBrokerUC_FK))), objab.GetABookFileAsName(CLng(Val(newoffer.DealLeasingOfferCoBrokerUC_FK))), newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Landlord", objab.GetABookFileAsName(CLng(Val(oldoffer.DealLeasingOfferOwnerUC_FK))), objab.GetABookFileAsName(CLng(Val(newoffer.DealLeasingOfferOwnerUC_FK))), newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            ' Dates and square footage have no format argument, so their values are recorded
            ' unformatted.
            OfferCompareFields(UC, "Start Date", oldoffer.DealLeasingOfferStartDate, newoffer.DealLeasingOfferStartDate, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "End Date", oldoffer.DealLeasingOfferEndDate, newoffer.DealLeasingOfferEndDate, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Number Square Feet", oldoffer.DealLeasingOfferSqFeet, newoffer.DealLeasingOfferSqFeet, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            ' "currency" makes OfferCompareFields run numeric values through FormatCurrency before
            ' recording them.
            OfferCompareFields(UC, "Monthly Rent", oldoffer.DealLeasingOfferPriceMonthly, newoffer.DealLeasingOfferPriceMonthly, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            OfferCompareFields(UC, "Annual Rent", oldoffer.DealLeasingOfferAnnual, newoffer.DealLeasingOfferAnnual, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            OfferCompareFields(UC, "Annual Rent Per Sq Ft.", oldoffer.DealLeasingOfferAnnualPSF, newoffer.DealLeasingOfferAnnualPSF, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            OfferCompareFields(UC, "Landlord's Last Price", oldoffer.DealLeasingOfferLandlordLastPrice, newoffer.DealLeasingOfferLandlordLastPrice, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            OfferCompareFields(UC, "Landlord's Last Price Date", oldoffer.DealLeasingOfferLandlordLastPriceDate, newoffer.DealLeasingOfferLandlordLastPriceDate, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Tenant's Last Price", oldoffer.DealLeasingOfferTenantLastPrice, newoffer.DealLeasingOfferTenantLastPrice, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            OfferCompareFields(UC, "Tenant's Last Price Date", oldoffer.DealLeasingOfferTenantLastPriceDate, newoffer.DealLeasingOfferTenantLastPriceDate, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK)
            OfferCompareFields(UC, "Annual Escalation", oldoffer.DealLeasingOfferAnnualEscalation, newoffer.DealLeasingOfferAnnualEscalation, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            ' "decimal" is used only for the percentage, which is recorded with three decimal
            ' places.
            OfferCompareFields(UC, "Annual Escalation %", oldoffer.DealLeasingOfferAnnualEscalationPct, newoffer.DealLeasingOfferAnnualEscalationPct, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "decimal")
            OfferCompareFields(UC, "Deposit", oldoffer.DealLeasingOfferDepositRequired, newoffer.DealLeasingOfferDepositRequired, newoffer.DealLeasingOfferWhoModifiedUserLogin_FK, "currency")
            objab.Dispose()

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Compares two raw string values and, when they differ, records them, optionally reformatted,
    ''' as one history row. The comparison happens before formatting, so "1000" against "1000.00"
    ''' counts as a change even though both format the same.
    ''' </summary>
    Private Function OfferCompareFields(ByVal uc As Long, ByVal Title As String, ByVal oldfield As String, ByVal newfield As String, ByVal whomodified As String, Optional ByVal format As String = "")
        Try

            ' In VB a string compared with Nothing is treated as empty, so an empty old value
            ' writes no row; a field set for the first time goes unrecorded. Example: old "1500",
            ' new "1750" with "currency" is recorded under a US culture as "$1,500.00" and
            ' "$1,750.00".
            If oldfield <> Nothing And oldfield <> newfield Then
                If format = "currency" Then
                    Dim oldvar, newvar As String
                    ' Non-numeric values are passed through as they are, so a cleared field can
                    ' still be recorded with an empty new value.
                    If IsNumeric(oldfield) Then
                        oldvar = FormatCurrency(oldfield, ,,,)
                    Else
                        oldvar = oldfield
                    End If
                    If IsNumeric(newfield) Then
                        newvar = FormatCurrency(newfield, ,,,)
                    Else
                        newvar = newfield
                    End If
                    objDealLeasingOffer.AddOfferHistory(uc, Title, oldvar, newvar, whomodified)
                ElseIf format = "decimal" Then
                    Dim oldvar, newvar As String
                    If IsNumeric(oldfield) Then
                        ' Three decimal places: "4.5" becomes "4.500" and "2.12345" becomes
                        ' "2.123".
                        oldvar = FormatNumber(oldfield, 3, ,,)
                    Else
                        oldvar = oldfield
                    End If
                    If IsNumeric(newfield) Then
                        newvar = FormatNumber(newfield, 3, ,,)
                    Else
                        newvar = newfield
                    End If
                    objDealLeasingOffer.AddOfferHistory(uc, Title, oldvar, newvar, whomodified)
                Else
                    ' Dates and names land here and are stored exactly as compared.
                    objDealLeasingOffer.AddOfferHistory(uc, Title, oldfield, newfield, whomodified)
                End If


            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetDealLeasingOffer(ByVal UniqueCode As Long) As clsDealLeasingOffer
        Try

            Return objDealLeasingOffer.GetDealLeasingOffer(UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteDealLeasingOffer(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealLeasingOffer.DeleteDealLeasingOffer(UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetDealLeasingOfferList() As TalneVioDataSet
        Try
            ' Returns a typed TalneVioDataSet rather than the raw DataSet the data layer gives.
            Dim ds As DataSet = objDealLeasingOffer.GetDealLeasingOfferList()
            ' Merge pairs tables by TableName, so this name decides which table of
            ' TalneVioDataSet receives the rows. Tables(0) throws if the data layer returns no
            ' table.
            ds.Tables(0).TableName = "usp_GetDealLeasingOffers"
            Dim dataset As New TalneVioDataSet()
            dataset.Merge(ds)

            Return dataset

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function SelectDealLeasingOffer(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealLeasingOffer.SelectDealLeasingOffer(UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function UnSelectDealLeasingOffer(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealLeasingOffer.UnSelectDealLeasingOffer(UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Passes the code to the data layer's DeleteDealLeasingOfferFake, a call separate from
    ''' DeleteDealLeasingOffer above.
    ''' </summary>
    Public Function DeleteDealLeasingOfferFake(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealLeasingOffer.DeleteDealLeasingOfferFake(UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' The only method that uses the related-contact data object; it checks by property code and
    ''' contact code together.
    ''' </summary>
    Public Function IsRelatedContactSaved(ByVal PropertyUC As Long, ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealRelatedContact.GetOneRelatedContactOnProperty(PropertyUC, UniqueCode)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    Public Function GetDealLeasingOfferCollection(ByVal DealLeasingUC As Long) As clsDealLeasingOfferCollection
        Try

            Return objDealLeasingOffer.GetDealLeasingOfferCollection(DealLeasingUC)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Saves the whole offer collection against the parent leasing deal's code, the same key
    ''' GetDealLeasingOfferCollection reads by.
    ''' </summary>
    Public Function SaveDealLeasingOfferCollection(ByVal DealLeasingUC As Long, ByVal DealLeasingOffercol As clsDealLeasingOfferCollection) As Boolean
        Try

            Return objDealLeasingOffer.SaveDealLeasingOfferCollection(DealLeasingUC, DealLeasingOffercol)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
End Class
