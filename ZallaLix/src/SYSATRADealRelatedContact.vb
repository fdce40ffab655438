' Stores and loads the contacts linked to a deal through stored procedures, using the command
' helpers and shared SQL field inherited from SYSATRABase. Each method sets SQL to a procedure
' name, calls InitializeCommand, adds parameters, then executes or fills a DataSet. Saving
' replaces a deal's whole contact list: DeleteRelatedContactsOnDeal clears it and
' AddDealRelatedContact inserts one row per collection item. The getters read the list back, or
' just the main contact's key.
Imports System.Data.SqlClient
Public Class SYSATRADealRelatedContact
    Inherits SYSATRABase


    ''' <summary>
    ''' Company and Application are passed straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub


    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Removes every related-contact row for the deal in one procedure call, then returns True.
    ''' </summary>
    Public Function DeleteRelatedContactsOnDeal(ByVal Dealuc As Long) As Boolean

        SQL = "usp_DeleteDealRelatedContacts"

        InitializeCommand()
        AddParameter("@DealRelatedContactsDealUC_FK", SqlDbType.Int, 4, _
        GlobalFunctions.SqlFormatNumberValue(Dealuc, True, -1))
        ExecuteStoredProcedure()
        Return True

    End Function
    ''' <summary>
    ''' Deleting first and then adding means the stored list ends up matching the collection. An
    ''' empty collection leaves the deal with no related contacts, and duplicates in the collection
    ''' are inserted as separate rows.
    ''' </summary>
    Public Function SaveRelatedContactCollectionOnDeal(ByVal Dealuc As Long, ByVal DealRelatedContactcol As clsDealRelatedContactCollection) As Boolean
        Dim dealrelatedcontact As New clsDealRelatedContact
        Dim Abook As New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")

        ' This must run before the loop, or the inserts would pile up on top of the old rows.
        Call DeleteRelatedContactsOnDeal(Dealuc)
        For Each dealrelatedcontact In DealRelatedContactcol
            Call AddDealRelatedContact(Dealuc, dealrelatedcontact)
        Next
        Abook.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Inserts one link row. The description is sent both as text of up to 100 characters and as a
    ''' key, and IsMain is formatted with False as the fallback argument.
    ''' </summary>
    Public Function AddDealRelatedContact(ByVal DealUC As Long, ByVal dealrelatedcontact As clsDealRelatedContact) As Boolean

        SQL = "usp_AddDealRelatedContact"
        InitializeCommand()
        AddParameter("@DealRelatedContactsDealUC_FK", SqlDbType.Int, 4, _
        GlobalFunctions.SqlFormatNumberValue(DealUC, True, -1))
        AddParameter("@DealRelatedContactsABookUC_FK", SqlDbType.Int, 4, _
        GlobalFunctions.SqlFormatNumberValue(dealrelatedcontact.DealRelatedContactsABookUC_FK, True, -1))
        AddParameter("@DealRelatedContactsDescription", SqlDbType.VarChar, 100, _
          GlobalFunctions.SqlFormatCharValue(dealrelatedcontact.DealRelatedContactsDescription))
        AddParameter("@DealRelatedContactsDescription_FK", SqlDbType.Int, 4, _
        GlobalFunctions.SqlFormatNumberValue(dealrelatedcontact.DealRelatedContactsDescription_FK, True, -1))
        AddParameter("@DealRelatedContactsIsMain", SqlDbType.Bit, 1, _
        GlobalFunctions.SqlFormatBooleanValue(dealrelatedcontact.DealRelatedContactsIsMain, False))
        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Returns the main contact's key for the deal, or 0 when the procedure returns no rows.
    ''' </summary>
    Public Function GetDealMainContact(ByVal dealuc As Long) As Long
        Dim dsReturn As New Data.DataSet
        Dim dt As New Data.DataTable
        SQL = "usp_GetDealMainContact"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(dealuc, True, -1))
        FillDataSet(dsReturn, "usp_GetDealMainContact")
        dt = dsReturn.Tables("usp_GetDealMainContact")
        If dt.Rows.Count > 0 Then
            ' Appending "" turns a DBNull into an empty string, which Val reads as 0, while a
            ' value such as "42" gives 42.
            Return Val(dt.Rows(0).item("MainContact") & "")
        End If
        ' False converts to 0 as a Long.
        Return False
    End Function
    Public Function GetRelatedContactCollectionOnDeal(ByVal DealUC As Long) As clsDealRelatedContactCollection
        Dim dsReturn As New Data.DataSet
        Dim dt As Data.DataTable
        Dim dealrelatedcontact As clsDealRelatedContact
        Dim DealRelatedContactcol As New clsDealRelatedContactCollection
        Dim I As Integer

        SQL = "usp_GetRelatedContactsOnDeal"

        InitializeCommand()
        ' DealUC is passed as it is, without the SqlFormatNumberValue step the other methods use.
        AddParameter("@DealUC", SqlDbType.Int, 4, DealUC)
        FillDataSet(dsReturn, "usp_GetRelatedContactsOnDeal")
        dt = dsReturn.Tables("usp_GetRelatedContactsOnDeal")

        If dt.Rows.Count > 0 Then
            For I = 0 To dt.Rows.Count - 1
                dealrelatedcontact = New clsDealRelatedContact

                ' Every column except the deal key has "" appended, so a DBNull becomes an empty
                ' string before the property assignment converts it.
                dealrelatedcontact.DealRelatedContactsDealUC_FK = dt.Rows(I).Item("DealRelatedContactsDealUC_FK")
                dealrelatedcontact.DealRelatedContactsABookUC_FK = dt.Rows(I).Item("DealRelatedContactsABookUC_FK") & ""
                dealrelatedcontact.DealRelatedContactsDescription = dt.Rows(I).Item("DealRelatedContactsDescription") & ""
                dealrelatedcontact.DealRelatedContactsDescription_FK = dt.Rows(I).Item("DealRelatedContactsDescription_FK") & ""
                dealrelatedcontact.DealRelatedContactsIsMain = dt.Rows(I).Item("DealRelatedContactsIsMain") & ""
                DealRelatedContactcol.Add(dealrelatedcontact)
            Next
        End If
        ' The collection comes back empty when the deal has no rows.
        Return DealRelatedContactcol

    End Function
End Class
