Imports System.Data.SqlClient
Imports Xunit
Imports SRBusinessLogic

''' <summary>
''' Jobs whose SQL runs through the database's own functions (030_Functions.sql), against the SQL Server
''' stand-in with the installed database.
''' </summary>
Public Class DatabaseFunctionsTests
    Public Sub New()
        SRBLCommissionsTests.UseStandIn()
    End Sub

    Private Shared Function Bid(ByVal buyerLastPrice As String) As ZallaLix.clsDealBrokerageBid
        Return New ZallaLix.clsDealBrokerageBid With {.MarkToSave = True, .DealBrokerageBidBuyerLastPrice = buyerLastPrice}
    End Function

    ' The deal's commission (the document field codes' summary) is the highest bid's: 480,000 over 450,000 and over
    ' a bid with no price yet; once a commission is stored on that bid, it is that commission.
    <Fact>
    Public Sub DealCommissionSummaryIsTakenFromTheHighestBid()
        Dim deal As New ZallaLix.clsDealBrokerage With {.DealName = "Summary sale", .FileNumber = "F-S1", .DealType_FK = "2",
            .DealBrokerageAskingPrice = "500000", .DealBrokerageStatusUC_FK = "4", .DealBrokerageWhoEnteredUserLogin_FK = "agent"}
        deal.DealBrokerageBidCollection.Add(Bid("450000"))
        deal.DealBrokerageBidCollection.Add(Bid("480000"))
        deal.DealBrokerageBidCollection.Add(Bid(""))
        Call (New SRBLDealBrokerage).SaveDealBrokerage(deal)
        Dim pooled As New ZallaLix.clsDeal With {.DealUC = deal.DealUC, .DealType_FK = "2"}
        Dim bl As New SRBLCommissions
        Assert.Equal(480000.0, Val(bl.GetSummaryCommissionsForDeal(pooled).CommissionBusinessAmount))

        Dim uc As Long = bl.SaveCommissions(New ZallaLix.clsCommissions With {.CommissionDealUC_FK = deal.DealUC, .CommissionTableUC_FK = FenriLio.Enums.eTables.eBidTable,
            .CommissionRecordUC_FK = deal.DealBrokerageBidCollection(1).DealBrokerageBidUC, .CommissionBusinessAmount = "480000",
            .CommissionFeePercent = "5", .CommissionFeeDollar = "24000", .CommissionFeeEnteredValue = 1, .CommissionWhoEnteredUserLogin_FK = "agent",
            .CommissionDetailsCollection = New ZallaLix.clsCommissionDetailsCollection})
        Assert.Equal(uc, CLng(bl.GetSummaryCommissionsForDeal(pooled).CommissionUC))
    End Sub

    ' A new contact is a duplicate of a stored one whose phone has the same digits, however they are written; the
    ' stored one's main phone (the fax cover sheet's) is the phone it names.
    <Fact>
    Public Sub StoredContactIsFoundByItsPhoneDigitsAndGivesItsMainPhone()
        Dim db As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim status As Integer
        Using cmd As New SqlCommand("INSERT INTO tblStatus (StatusType, StatusDescription, StatusOrder) VALUES ('Contact', 'Active', 1) SELECT CAST(SCOPE_IDENTITY() AS int)", db.GetConnection())
            db.OpenConnection()
            status = CInt(cmd.ExecuteScalar())
            db.CloseConnection()
        End Using
        ' What the program has at hand once a user has logged on: the admin settings and the user's rights.
        If ZallaLix.Global.PublicVariables.AdminSettings Is Nothing Then
            ZallaLix.Global.PublicVariables.AdminSettings = New ZallaLix.clsAdmin With {.TeamSettings = New ZallaLix.clsAdmin.clsTeamSettings}
        End If
        If ZallaLix.clsSYSATRAGlobal.dsSecurityRights Is Nothing OrElse ZallaLix.clsSYSATRAGlobal.dsSecurityRights.Tables.Count = 0 Then
            ZallaLix.clsSYSATRAGlobal.dsSecurityRights = (New SRBLUserSecurity).GetUserSecurityRights("agent")
        End If
        Dim digits As String = CStr(New Random().Next(1000000, 9999999))
        Dim bl As New SRBLAddressBook
        Dim stored As New ZallaLix.clsAddressBookIndividual With {.FileAs = "Stored " & digits, .LastName = "Stored", .StatusUC_FK = status,
            .PhoneMobile = "(917) " & digits.Substring(0, 3) & "-" & digits.Substring(3), .PhoneBusiness1 = "212-555-0100", .MainPhoneField = "PhoneMobile"}
        Dim storedUC As Integer = bl.SaveContactInfo("", stored)
        Assert.Equal(stored.PhoneMobile, bl.GetABookMainPhoneNumber(storedUC))

        Dim caller As New ZallaLix.clsAddressBookIndividual With {.FileAs = "Caller " & digits, .LastName = "Caller", .PhoneHome = "917." & digits}
        Assert.Equal(CLng(storedUC), bl.GetABookDuplicate(caller))
        caller.PhoneHome = "918." & digits
        Assert.Equal(0L, bl.GetABookDuplicate(caller))
        ' A contact with no name, phone or e-mail to compare is nobody's duplicate.
        Assert.Equal(0L, bl.GetABookDuplicate(New ZallaLix.clsAddressBookIndividual))
    End Sub
End Class
