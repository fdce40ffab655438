' Keeps the links between a deal and address-book salespeople, each link carrying a salesperson
' type and a watcher-only flag, by running stored procedures through the inherited SYSATRABase
' helpers. Each database method works in the same order: it sets the procedure name in SQL, calls
' InitializeCommand, adds parameters, and then executes the procedure or fills a DataSet.
' SaveRelatedSalespeopleCollectionOnDeal replaces a deal's whole set by calling
' DeleteRelatedSalespeopleOnDeal once and then AddDealRelatedSalespeople for each item.
' GetRelatedSalespeopleCollectionOnDeal reads the set back, and GetUserDealRelationship sorts one
' person's link into owner, watcher or not related.
Imports System.Data.SqlClient
Imports FenriLio

Public Class SYSATRADealRelatedSalespeople

    Inherits SYSATRABase

    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


#Region "Add,Update,Retreive"

    ''' <summary>
    ''' DeleteWatchers is sent as a bit, so the procedure decides whether watcher-only rows are
    ''' removed as well. The method returns True whenever ExecuteStoredProcedure returns without
    ''' throwing, so the result tells nothing about how many rows were removed.
    ''' </summary>
    Public Function DeleteRelatedSalespeopleOnDeal(ByVal Dealuc As Long, ByVal DeleteWatchers As Boolean) As Boolean

        SQL = "usp_DeleteDealRelatedSalespeople"

        InitializeCommand()
        AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, _
                       SqlFormatNumberValue(CStr(Dealuc), True, -1))
        AddParameter("@DeleteWatchers", SqlDbType.Bit, 1, DeleteWatchers)
        ExecuteStoredProcedure()

        DeleteRelatedSalespeopleOnDeal = True


    End Function
    ''' <summary>
    ''' Removes only the one link named by the pair of deal code and address-book code. The deal's
    ''' other salespeople stay in place.
    ''' </summary>
    Public Function DeleteDealRelatedSalespersonIndividual(ByVal Dealuc As Long, ByVal ABookUC As Long) As Boolean

        SQL = "usp_DeleteDealRelatedSalespersonIndividual"

        InitializeCommand()
        AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, _
                       SqlFormatNumberValue(CStr(Dealuc), True, -1))
        AddParameter("@DealRelatedSalespersonABookUniqueCode_FK", SqlDbType.Int, 4, _
              SqlFormatNumberValue(CStr(ABookUC), True, -1))
        ExecuteStoredProcedure()

        DeleteDealRelatedSalespersonIndividual = True


    End Function
    ''' <summary>
    ''' Clears the deal first and then inserts, so the stored set ends up matching the collection
    ''' instead of being merged with it. For example, a deal linked to A and B, saved with a
    ''' collection holding B and C, ends up with B and C. An empty collection leaves the deal with
    ''' no links, subject to DeleteWatchers, which defaults to False.
    ''' </summary>
    Public Function SaveRelatedSalespeopleCollectionOnDeal(ByVal Dealuc As Long, ByVal DealRelatedSalespeoplecol As clsDealRelatedSalespeopleCollection, _
            Optional ByVal DeleteWatchers As Boolean = False) As Boolean
        Dim DealRelatedSalespeople As New clsDealRelatedSalespeople
        Dim abookda As New SYSATRAAddressBook("Example Corp", "ExampleApp")

        DeleteRelatedSalespeopleOnDeal(Dealuc, DeleteWatchers)

        For Each DealRelatedSalespeople In DealRelatedSalespeoplecol
            AddDealRelatedSalespeople(Dealuc, DealRelatedSalespeople)
        Next

        abookda.Dispose()

        SaveRelatedSalespeopleCollectionOnDeal = True

    End Function
    ''' <summary>
    ''' The deal code is converted with CStr before SqlFormatNumberValue. The address-book and type
    ''' codes are passed to SqlFormatNumberValue straight from the item's properties.
    ''' </summary>
    Public Function AddDealRelatedSalespeople(ByVal DealUC As Long, ByVal dealrelatedSalespeople As clsDealRelatedSalespeople) As Boolean

        SQL = "usp_AddDealRelatedSalespeople"

        InitializeCommand()
        AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, _
                                 SqlFormatNumberValue(CStr(DealUC), True, -1))
        AddParameter("@DealRelatedSalespeopleABookUniqueCode_FK", SqlDbType.Int, 4, _
                          SqlFormatNumberValue(dealrelatedSalespeople.DealRelatedSalespeopleABookUniqueCode_FK, True, -1))
        AddParameter("@DealRelatedSalespeopleSalespeopleTypeUC_FK", SqlDbType.Int, 4, _
              SqlFormatNumberValue(dealrelatedSalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK, True, -1))
        AddParameter("@DealRelatedSalespeopleUserIsOnlyWatcher", SqlDbType.Bit, 1, _
              SqlFormatBooleanValue(dealrelatedSalespeople.DealRelatedSalespeopleUserIsOnlyWatcher, False))

        ExecuteStoredProcedure()

        AddDealRelatedSalespeople = True

    End Function
    ''' <summary>
    ''' Returns a collection even when no rows come back, so callers get an empty collection rather
    ''' than Nothing. Each column except the deal code is joined with an empty string before CStr,
    ''' which turns a database null into an empty string.
    ''' </summary>
    Public Function GetRelatedSalespeopleCollectionOnDeal(ByVal DealUC As Long) As clsDealRelatedSalespeopleCollection

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim dealrelatedSalespeople As clsDealRelatedSalespeople
        SQL = "usp_GetRelatedSalespeopleOnDeal"
        InitializeCommand()
        ' This procedure takes its key as @DealUC with the raw Long. The other methods here send
        ' @DealRelatedSalespeopleDealUC_FK through SqlFormatNumberValue instead.
        AddParameter("@DealUC", SqlDbType.Int, 4, DealUC)
        FillDataSet(ds, "usp_GetRelatedSalespeopleOnDeal")
        Dim dealrelatedSalespeoplecollection As New clsDealRelatedSalespeopleCollection
        dt = ds.Tables("usp_GetRelatedSalespeopleOnDeal")

        If dt.Rows.Count > 0 Then
            Dim i As Integer

            For i = 0 To dt.Rows.Count - 1
                dealrelatedSalespeople = New clsDealRelatedSalespeople
                dealrelatedSalespeople.DealRelatedSalespeopleDealUC_FK = dt.Rows(i).Item("DealRelatedSalespeopleDealUC_FK")
                dealrelatedSalespeople.DealRelatedSalespeopleABookUniqueCode_FK = CStr(dt.Rows(i).Item("DealRelatedSalespeopleABookUniqueCode_FK") & "")
                dealrelatedSalespeople.DealRelatedSalespeopleSalespeopleTypeUC_FK = CStr(dt.Rows(i).Item("DealRelatedSalespeopleSalespeopleTypeUC_FK") & "")
                dealrelatedSalespeople.DealRelatedSalespeopleUserIsOnlyWatcher = CStr(dt.Rows(i).Item("DealRelatedSalespeopleUserIsOnlyWatcher") & "")


                dealrelatedSalespeoplecollection.Add(dealrelatedSalespeople)

            Next i

        End If

        GetRelatedSalespeopleCollectionOnDeal = dealrelatedSalespeoplecollection


    End Function
    ''' <summary>
    ''' Looks up one person's link on a deal and maps it to the relationship enum.
    ''' </summary>
    Public Function GetUserDealRelationship(ByVal dealuc As Long, ByVal abookuc As Long) As Enums.eUserDealPropertyRelationships

        Dim ds As New DataSet
        Dim dt As DataTable

        SQL = "usp_GetUserDealRelationship"
        InitializeCommand()
        AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(dealuc), True, -1))
        AddParameter("@DealRelatedSalespersonABookUniqueCode_FK", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(abookuc), True, -1))


        FillDataSet(ds, "usp_GetUserDealRelationship")
        dt = ds.Tables("usp_GetUserDealRelationship")

        ' Only the first row is read. A watcher flag of False means eOwner, and True
        ' means eWatcher. When there is no row at all, the result is
        ' eNotRelated.
        If dt.Rows.Count > 0 Then
            If dt.Rows(0).Item("DealRelatedSalespeopleUserIsOnlyWatcher") = False Then
                Return Enums.eUserDealPropertyRelationships.eOwner
            Else
                Return Enums.eUserDealPropertyRelationships.eWatcher
            End If
        Else
            Return Enums.eUserDealPropertyRelationships.eNotRelated
        End If


    End Function
    
#End Region


End Class
