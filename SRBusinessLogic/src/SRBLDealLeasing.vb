' Passes deal-leasing save, fetch and delete calls, and the per-property collection read and save,
' straight to one SYSATRADealLeasing instance created with each SRBLDealLeasing object. No method
' adds checks, conversion or error wrapping, so results and exceptions from the data layer reach
' the caller unchanged.
Imports ZallaLix

Public Class SRBLDealLeasing

    ''' <summary>
    ''' Shared by every method of the instance, so all calls made through one SRBLDealLeasing go to
    ''' the same data-layer object.
    ''' </summary>
    Dim objDealLeasing As New SYSATRADealLeasing("TalneVio LLC", "TalneVio")
    Public Function SaveDealLeasing(ByVal dealleasing As clsDealLeasing) As Boolean
        Dim objdeal As New SRBLDeal
        Return objDealLeasing.SaveDealLeasing(dealleasing)

    End Function
    Public Function GetDealLeasing(ByVal UniqueCode As Long) As clsDealLeasing
        Return objDealLeasing.GetDealLeasing(UniqueCode)
    End Function
    Public Function DeleteDealLeasing(ByVal UniqueCode As Long) As Boolean

        Return objDealLeasing.DeleteDealLeasing(UniqueCode)

    End Function

    ''' <summary>
    ''' Leasing records are grouped by property code, and the collection save below takes that same
    ''' key.
    ''' </summary>
    Public Function GetDealLeasingCollection(ByVal PropertyUC As Long) As clsDealLeasingCollection
        Return objDealLeasing.GetDealLeasingCollection(PropertyUC)
    End Function
    Public Function SaveDealLeasingCollection(ByVal PropertyUC As Long, ByVal DealLeasingcol As clsDealLeasingCollection) As Boolean
        Return objDealLeasing.SaveDealLeasingCollection(PropertyUC, DealLeasingcol)
    End Function
End Class
