' Forwards deal financing saves, loads, deletes and per-property collection work to one
' data-access object that each instance creates. No method catches anything, so exceptions from
' the data-access object reach the caller with their original type and stack trace, unlike the
' brokerage wrappers.
Option Strict Off
Option Explicit On
Imports RalneTo
Imports SRCustomControls
Imports FenriLio
Imports ZallaLix

Public Class SRBLDealFinancing

    ''' <summary>
    ''' Built once with two fixed constructor strings, and every method in the class uses this
    ''' object.
    ''' </summary>
    Private objDealFinancing As New _
   ZallaLix.SYSATRADealFinancing("TalneVio LLC", "TalneVio")
    '---------------------------------------------------------------
    'Purpose: Saving the DealFinancing
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/03/2007
    '---------------------------------------------------------------
    Public Function SaveDealFinancing(ByVal financingdeal As clsDealFinancing) As Boolean
        Return objDealFinancing.SaveDealFinancing(financingdeal)
    End Function

    '---------------------------------------------------------------
    'Purpose: Getting the DealFinancing
    'Arguments:
    'Returns: A clsDealFinancing object
    'Date: 09/17/2007
    '---------------------------------------------------------------
    Public Function GetDealFinancing(ByVal UniqueCode As Long) As ZallaLix.clsDealFinancing
        Return objDealFinancing.GetDealFinancing(UniqueCode)
    End Function

    '---------------------------------------------------------------
    'Purpose: Deleting the DealFinancing
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/03/2007
    '---------------------------------------------------------------
    Public Function DeleteDealFinancing(ByVal UniqueCode As Long) As Boolean
        Return objDealFinancing.DeleteDealFinancing(UniqueCode)
    End Function

    ''' <summary>
    ''' Collections are keyed by property code. SaveDealFinancingCollection takes the same key
    ''' together with the collection to store.
    ''' </summary>
    Public Function GetDealFinancingCollection(ByVal PropertyUC As Long) As clsDealFinancingCollection
        Return objDealFinancing.GetDealFinancingCollection(PropertyUC)
    End Function
    Public Function SaveDealFinancingCollection(ByVal PropertyUC As Long, ByVal DealFinancingcol As clsDealFinancingCollection) As Boolean
        Return objDealFinancing.SaveDealFinancingCollection(PropertyUC, DealFinancingcol)
    End Function

End Class
'END
