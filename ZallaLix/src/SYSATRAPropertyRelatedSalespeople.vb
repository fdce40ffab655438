''' <summary>
''' Reads and writes the links between a property and its salespeople through stored procedures,
''' using the command plumbing inherited from SYSATRABase. Every data method follows the same
''' sequence on that shared inherited state: it assigns the procedure name to SQL, calls
''' InitializeCommand, adds parameters, and then either executes or fills a DataSet whose table is
''' looked up by the same name. Saving a collection is a clear-then-insert: one bulk delete for the
''' property, then one add call per entry. The relationship query reduces the first matching row's
''' watcher flag to an owner, watcher or not-related result.
''' </summary>
Public Class SYSATRAPropertyRelatedSalespeople
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub
    ''' <summary>
    ''' Shadows hides the base Dispose instead of overriding it, so a caller holding this object
    ''' through a SYSATRABase reference runs the base method directly; both paths end in
    ''' MyBase.Dispose.
    ''' </summary>
    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the salesperson links for the property in a single procedure call, passing
    ''' DeleteWatchers through as a bit whose effect is decided inside the procedure. The True
    ''' result does not say how many rows went.
    ''' </summary>
    Public Function DeleteRelatedSalespeopleOnProperty(ByVal Propertyuc As Long, ByVal DeleteWatchers As Boolean) As Boolean

        SQL = "usp_DeletePropertyRelatedSalespeople"
        InitializeCommand()
        AddParameter("@PropertyRelatedSalespeoplePropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(Propertyuc, True, -1))
        AddParameter("@DeleteWatchers", SqlDbType.Bit, 1, DeleteWatchers)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Replaces the property's salespeople with the collection given; an empty collection leaves
    ''' none. DeleteWatchers defaults to False. Returns True once the save completes.
    ''' </summary>
    Public Function SaveRelatedSalespeopleCollectionOnProperty(ByVal Propertyuc As Long, ByVal PropertyRelatedSalespeoplecol As clsPropertyRelatedSalespeopleCollection, Optional ByVal DeleteWatchers As Boolean = False) As Boolean
        'Add or update records
        Dim Salesperson As New clsPropertyRelatedSalespeople
        Dim dalabook As New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")

        ' The delete has to come before the loop, because the loop below only calls the add
        ' method; without it, links left out of the collection would not be removed.
        DeleteRelatedSalespeopleOnProperty(Propertyuc, DeleteWatchers)

        'Update all related salespeople in tblPropertyRelatedSalespeople table
        For Each Salesperson In PropertyRelatedSalespeoplecol
            ' One round trip per entry. The property code comes from the argument, not from the
            ' entry's own PropertyUC_FK field, so entries read from another property are attached
            ' to this one.
            AddPropertyRelatedSalespeople(Propertyuc, Salesperson)
        Next

        dalabook = Nothing
        Return True
    End Function

    
    Public Function AddPropertyRelatedSalespeople(ByVal PropertyUC As Long, ByVal PropertyRelatedSalespeople As clsPropertyRelatedSalespeople) As Boolean

        SQL = "usp_AddPropertyRelatedSalespeople"

        InitializeCommand()

        AddParameter("@PropertyRelatedSalespeoplePropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PropertyUC, True, -1))
        AddParameter("@PropertyRelatedSalespeopleABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PropertyRelatedSalespeople.PropertyRelatedSalespeopleABookUC_FK, True, -1))
        AddParameter("@PropertyRelatedSalespeopleSalespeopleTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PropertyRelatedSalespeople.PropertyRelatedSalespeopleSalespeopleTypeUC_FK, True, -1))
        AddParameter("@PropertyRelatedSalespeopleUserIsOnlyWatcher", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(PropertyRelatedSalespeople.PropertyRelatedSalespeopleUserIsOnlyWatcher, False))

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' A new object is built for each returned row, so a property with no salespeople yields an
    ''' empty collection, never Nothing.
    ''' </summary>
    Public Function GetRelatedSalespeopleCollectionOnProperty(ByVal PropertyUC As Long) As clsPropertyRelatedSalespeopleCollection

        Dim ds As New DataSet()
        Dim dt As DataTable
        Dim RelatedSP As clsPropertyRelatedSalespeople
        Dim RelatedSPCollection As New clsPropertyRelatedSalespeopleCollection

        SQL = "usp_GetRelatedSalespeopleOnProperty"
        InitializeCommand()


        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)

        ' The table name given to FillDataSet is the key read back on the next line; if the two
        ' strings differ, ds.Tables returns Nothing.
        FillDataSet(ds, "usp_GetRelatedSalespeopleOnProperty")

        dt = ds.Tables("usp_GetRelatedSalespeopleOnProperty")
        If dt.Rows.Count > 0 Then
            Dim intloop As Integer
            For intloop = 0 To dt.Rows.Count - 1
                RelatedSP = New clsPropertyRelatedSalespeople

                RelatedSP.PropertyRelatedSalespeoplePropertyUC_FK = dt.Rows(intloop)("PropertyRelatedSalespeoplePropertyUC_FK")
                ' Concatenating with an empty string turns each value into text, which VB converts
                ' to the property's type on assignment; the property code above is assigned
                ' without this step.
                RelatedSP.PropertyRelatedSalespeopleABookUC_FK = dt.Rows(intloop)("PropertyRelatedSalespeopleABookUC_FK") & ""
                RelatedSP.PropertyRelatedSalespeopleSalespeopleTypeUC_FK = dt.Rows(intloop)("PropertyRelatedSalespeopleSalespeopleTypeUC_FK") & ""
                RelatedSP.PropertyRelatedSalespeopleUserIsOnlyWatcher = dt.Rows(intloop)("PropertyRelatedSalespeopleUserIsOnlyWatcher") & ""
                RelatedSPCollection.Add(RelatedSP)
            Next intloop


        End If

        Return RelatedSPCollection


    End Function

    ''' <summary>
    ''' Removes one salesperson's link rather than all of them. The second parameter is spelled
    ''' Salesperson, not Salespeople as in the add, and it must match the name declared by this
    ''' procedure.
    ''' </summary>
    Public Function DeletePropertyRelatedSalespersonIndividual(ByVal propertyuc As Long, ByVal ABookUC As Long) As Boolean
        SQL = "usp_DeletePropertyRelatedSalespersonIndividual"
        InitializeCommand()
        AddParameter("@PropertyRelatedSalespeoplePropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(propertyuc, True, -1))
        AddParameter("@PropertyRelatedSalespersonABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ABookUC, True, -1))
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function GetUserPropertyRelationship(ByVal Propertyuc As Long, ByVal abookuc As Long) As FenriLio.Enums.eUserDealPropertyRelationships
        Dim ds As New DataSet()
        Dim dt As DataTable

        SQL = "usp_GetUserPropertyRelationship"
        InitializeCommand()
        AddParameter("@PropertyRelatedSalespeoplePropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(Propertyuc, True, -1))
        AddParameter("@PropertyRelatedSalespersonABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(abookuc, True, -1))
        FillDataSet(ds, "usp_GetUserPropertyRelationship")

        dt = ds.Tables("usp_GetUserPropertyRelationship")
        If dt.Rows.Count > 0 Then
            ' Only the first row is inspected: a stored flag of False gives eOwner and True gives
            ' eWatcher, while a property and code pair with no row at all gives eNotRelated.
            If dt.Rows(0)("PropertyRelatedSalespeopleUserIsOnlyWatcher") = False Then Return FenriLio.Enums.eUserDealPropertyRelationships.eOwner Else Return FenriLio.Enums.eUserDealPropertyRelationships.eWatcher
        Else
            Return FenriLio.Enums.eUserDealPropertyRelationships.eNotRelated
        End If

    End Function
End Class
