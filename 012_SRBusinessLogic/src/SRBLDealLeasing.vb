Imports ZallaLix

''' <summary>
''' Methods here call the data layer without a Try block, so its exceptions reach the caller
''' with their original type and stack trace.
''' </summary>
Public Class SRBLDealLeasing

    Dim objDealLeasing As New SYSATRADealLeasing("TalneVio LLC", "TalneVio")
    ''' <summary>
    ''' Saving a deal records no offer history; the data layer's save result is returned
    ''' unchanged.
    ''' </summary>
    Public Function SaveDealLeasing(ByVal dealleasing As clsDealLeasing) As Boolean
        Dim objdeal As New SRBLDeal
        Dim dl_offer_history As Boolean
        dl_offer_history = objDealLeasing.SaveDealLeasing(dealleasing)

        Return dl_offer_history

    End Function
    Public Function GetDealLeasing(ByVal UniqueCode As Long) As clsDealLeasing
        Dim dl_offer As clsDealLeasing
        dl_offer = objDealLeasing.GetDealLeasing(UniqueCode)
        Return dl_offer
    End Function
    Public Function DeleteDealLeasing(ByVal UniqueCode As Long) As Boolean

        Dim dl_offer_delete As Boolean

        dl_offer_delete = objDealLeasing.DeleteDealLeasing(UniqueCode)

        Return dl_offer_delete

    End Function

    Public Function GetDealLeasingCollection(ByVal PropertyUC As Long) As clsDealLeasingCollection
        Dim DealLeasingcol As clsDealLeasingCollection
        DealLeasingcol = objDealLeasing.GetDealLeasingCollection(PropertyUC)
        Return DealLeasingcol
    End Function
    Public Function SaveDealLeasingCollection(ByVal PropertyUC As Long, ByVal DealLeasingcol As clsDealLeasingCollection) As Boolean
        Dim dl_offer_history As Boolean
        dl_offer_history = objDealLeasing.SaveDealLeasingCollection(PropertyUC, DealLeasingcol)
        Return dl_offer_history
    End Function
End Class
