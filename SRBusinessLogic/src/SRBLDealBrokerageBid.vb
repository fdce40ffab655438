' Wraps bid data access for deal brokerage: saving, loading, deleting, selecting and unselecting
' single bids, and loading or saving bid collections keyed by a deal code. Most methods forward to
' one bid data-access object, and a second object answers whether a related contact is saved on a
' property. Saving adds one rule above the basic software level: a bid with no bidder, no broker
' and no price is refused before anything is stored. Other failures are rethrown as a new base
' Exception holding the original message and inner exception.
Imports RalneTo
Imports SRCustomControls
Imports FenriLio
Imports ZallaLix
Public Class SRBLDealBrokerageBid

    ''' <summary>
    ''' Only IsRelatedContactSaved uses this object. It is separate from the bid object below, and
    ''' each instance of this class creates its own copy of both.
    ''' </summary>
    Private objDealRelatedContact As _
      New ZallaLix.SYSATRARelatedContact("TalneVio LLC", "TalneVio")

    Private objDealBrokerageBid As _
    New ZallaLix.SYSATRADealBrokerageBid("TalneVio LLC", "TalneVio")
    '---------------------------------------------------------------
    'Purpose: Saving the DealBrokerageBid
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/04/2007
    '---------------------------------------------------------------
    Public Function SaveDealBrokerageBid(ByVal brokbid As clsDealBrokerageBid) As Boolean
        Dim oldbid As New clsDealBrokerageBid
        Try
            ' The check runs only when the global software level is above eBasic. At eBasic a bid
            ' with all three fields empty still goes on to be saved.
            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > Enums.eSoftwareLevel.eBasic Then
                ' The bid fails only when all three values are empty, so one filled value is
                ' enough. For example, a bid with only a price of "1000" passes. And evaluates all
                ' three properties.
                If brokbid.DealBrokerageBidBidderUC_FK = "" And brokbid.DealBrokerageBidBrokerUC_FK = "" And brokbid.DealBrokerageBidPrice = "" Then
                    Throw New SRBLExceptionMissingBidInfo
                End If
            End If

            SaveDealBrokerageBid = objDealBrokerageBid.SaveDealBrokerageBid(brokbid)
        Catch ex As SRBLExceptionMissingBidInfo
            SaveDealBrokerageBid = False
            Throw ex
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try

    End Function

    '---------------------------------------------------------------
    'Purpose: Getting the DealBrokerageBid
    'Arguments:
    'Returns: A clsDealBrokerageBid object
    'Date: 08/03/2007
    '---------------------------------------------------------------
    Public Function GetDealBrokerageBid(ByVal UniqueCode As Long) As ZallaLix.clsDealBrokerageBid
        Try
            Return objDealBrokerageBid.GetDealBrokerageBid(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try

    End Function

    '---------------------------------------------------------------
    'Purpose: Deleting the DealBrokerageBid
    'Arguments:
    'Returns: A bool showing the result
    'Date: 08/07/2007
    '---------------------------------------------------------------
    Public Function DeleteDealBrokerageBid(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealBrokerageBid.DeleteDealBrokerageBid(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try

    End Function
    ''' <summary>
    ''' Calls a different data-access method from DeleteDealBrokerageBid above, although both take
    ''' the same bid code.
    ''' </summary>
    Public Function DeleteDealBrokerageBidFake(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealBrokerageBid.DeleteDealBrokerageBidFake(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try

    End Function
    '---------------------------------------------------------------
    'Purpose: Selecting One DealBrokerageBid for the related deal
    'Arguments:
    'Returns: A bool
    'Date: 08/07/2007
    '---------------------------------------------------------------
    Public Function SelectDealBrokerageBid(ByVal UniqueCode As Long) As Boolean
        ' Selecting and unselecting act on the bid by its code, and the Boolean comes straight
        ' from the data-access object.
        Try
            Return objDealBrokerageBid.SelectDealBrokerageBid(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function


    '---------------------------------------------------------------
    'Purpose: UnSelecting One DealBrokerageBid for the related deal
    'Arguments:
    'Returns: A bool
    'Date: 08/07/2007
    '---------------------------------------------------------------
    Public Function UnSelectDealBrokerageBid(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDealBrokerageBid.UnSelectDealBrokerageBid(UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

    Public Function IsRelatedContactSaved(ByVal PropertyUC As Long, ByVal UniqueCode As Long) As Boolean
        Try
            ' Returns the result of the related-contact lookup for this property and contact code
            ' as this method's Boolean.
            Return objDealRelatedContact.GetOneRelatedContactOnProperty(PropertyUC, UniqueCode)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' The bid collection is loaded by this key, and SaveDealBrokerageBidCollection below takes the
    ''' same key together with the collection to store.
    ''' </summary>
    Public Function GetDealBrokerageBidCollection(ByVal DealLeasingUC As Long) As clsDealBrokerageBidCollection
        Try
            Return objDealBrokerageBid.GetDealBrokerageBidCollection(DealLeasingUC)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function
    Public Function SaveDealBrokerageBidCollection(ByVal DealLeasingUC As Long, ByVal DealBrokerageBidcol As clsDealBrokerageBidCollection) As Boolean
        Try
            Return objDealBrokerageBid.SaveDealBrokerageBidCollection(DealLeasingUC, DealBrokerageBidcol)
        Catch exp As Exception
            Throw New Exception(exp.Message, exp.InnerException)
        End Try
    End Function

End Class
