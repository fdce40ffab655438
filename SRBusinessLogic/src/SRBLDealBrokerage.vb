' Passes deal brokerage records, and collections of them keyed by a property code, between callers
' and one data-access object held by the class. Each public method forwards its arguments
' unchanged to the method of the same name on that object and returns its result. Any exception is
' replaced by a new base Exception that carries the original's message and inner exception, so
' callers cannot catch the original exception type. No other state is kept, so the methods can be
' called in any order.
Imports FenriLio
Imports RalneTo
Imports ZallaLix
Public Class SRBLDealBrokerage
    ''' <summary>
    ''' Created once per instance with two fixed constructor strings, and every method below goes
    ''' through it, so all calls on one instance share the same data-access object.
    ''' </summary>
    Private objDealBrokerage As _
   New ZallaLix.SYSATRADealBrokerage("TalneVio LLC", "TalneVio")
    '---------------------------------------------------------------
    'Purpose: Saving the DealBrokerage
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/03/2007
    '---------------------------------------------------------------
    Public Function SaveDealBrokerage(ByVal brokdeal As clsDealBrokerage) As Boolean
        Try
            Dim objBLDeal As New SRBLDeal
            Return objDealBrokerage.SaveDealBrokerage(brokdeal)
        Catch exp As Exception
            ' The new exception keeps the message but wraps only the original's inner exception,
            ' not the original itself, so the original type and stack trace are lost to the
            ' caller.
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

    '---------------------------------------------------------------
    'Purpose: Getting the DealBrokerage
    'Arguments:
    'Returns: A clsDealBrokerage object
    'Date: 08/03/2007
    '---------------------------------------------------------------
    Public Function GetDealBrokerage(ByVal UniqueCode As Long) As ZallaLix.clsDealBrokerage
        Try
            Return objDealBrokerage.GetDealBrokerage(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

    '---------------------------------------------------------------
    'Purpose: Deleting the DealBrokerage
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/02/2007
    '---------------------------------------------------------------
    Public Function DeleteDealBrokerage(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealBrokerage.DeleteDealBrokerage(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' The four filter values are passed straight through, and the data-access object alone decides
    ''' which rows the returned table holds.
    ''' </summary>
    Public Function GetUnapprovedPublicBrokerageDeals(ByVal ABookUCS As String, ByVal pCanView As Boolean, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String) As DataTable
        Try
            Return objDealBrokerage.GetUnapprovedPublicBrokerageDeals(ABookUCS, pCanView, ts, teamucs)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

    Public Function GetDealBrokerageCollection(ByVal PropertyUC As Long) As clsDealBrokerageCollection
        Try
            Return objDealBrokerage.GetDealBrokerageCollection(PropertyUC)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' The property code and the collection go in one call, and the Boolean is whatever the
    ''' data-access object reports.
    ''' </summary>
    Public Function SaveDealBrokerageCollection(ByVal PropertyUC As Long, ByVal DealBrokeragecol As clsDealBrokerageCollection) As Boolean
        Try
            Return objDealBrokerage.SaveDealBrokerageCollection(PropertyUC, DealBrokeragecol)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

End Class
