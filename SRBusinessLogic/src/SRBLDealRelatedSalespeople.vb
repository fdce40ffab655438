' Passes salesperson-to-deal relationship calls to one SYSATRADealRelatedSalespeople instance,
' with no error wrapping.
Imports ZallaLix

Public Class SRBLDealRelatedSalespeople

    Dim objDealRelatedSalespeople As New ZallaLix.SYSATRADealRelatedSalespeople("TalneVio LLC", "TalneVio")
    Public Function GetUserDealRelationship(ByVal dealuc As Long, ByVal abookuc As Long) As FenriLio.Enums.eUserDealPropertyRelationships
        Return objDealRelatedSalespeople.GetUserDealRelationship(dealuc, abookuc)
    End Function
    Public Function DeleteDealRelatedSalespersonIndividual(ByVal Dealuc As Long, ByVal ABookUC As Long) As Boolean
        Return objDealRelatedSalespeople.DeleteDealRelatedSalespersonIndividual(Dealuc, ABookUC)
    End Function
    ''' <summary>
    ''' Adds one salesperson through the data layer's AddDealRelatedSalespeople.
    ''' </summary>
    Public Function AddDealRelatedSalespersonIndividual(ByVal DealUC As Long, ByVal Salesperson As clsDealRelatedSalespeople) As Boolean
        Return objDealRelatedSalespeople.AddDealRelatedSalespeople(DealUC, Salesperson)
    End Function

    ''' <summary>
    ''' Watchers go through the collection save with a third argument of True, which the
    ''' single-salesperson add does not pass.
    ''' </summary>
    Public Function AddDealWatchers(ByVal DealUC As Long, ByVal watchers As clsDealRelatedSalespeopleCollection) As Boolean
        Return objDealRelatedSalespeople.SaveRelatedSalespeopleCollectionOnDeal(DealUC, watchers, True)

    End Function
End Class
