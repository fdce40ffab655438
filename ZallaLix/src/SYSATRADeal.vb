' Handles the deal records: listing, loading, saving, deleting, archiving and file numbering. It
' also brings in the related child records, which are notes, salespeople, contacts, price
' analysis, additional sale info and custom attributes. Every database call follows the same
' order: set SQL, call InitializeCommand, add parameters, then fill or execute, so each step
' replaces the shared command left by the one before. SaveDeal is the main write path: it assigns
' a file number and a unique code when needed, writes the deal row, and then saves each child set
' against that code. FillDeal reverses this, loading the row and then pulling each child set by
' the same code.
Imports FenriLio

Public Class SYSATRADeal
    Inherits SYSATRABase

    ''' <summary>
    ''' Helper objects for the child records, built with the same company and application values as
    ''' this instance and disposed together with it in Dispose.
    ''' </summary>
    Private objNotes As SYSATRANotes
    Private objDealRelatedContact As SYSATRADealRelatedContact
    Private objDealRelatedSalespeople As SYSATRADealRelatedSalespeople
    Private objPriceAnalysis As SYSATRAPriceAnalysis
    Private objAdditionalSaleInfo As SYSATRAAdditionalSaleInfo
    Private objCustomAttribute As SYSATRACustomAttribute

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objNotes = New SYSATRANotes(Company, Application)
        objDealRelatedContact = New SYSATRADealRelatedContact(Company, Application)
        objDealRelatedSalespeople = New SYSATRADealRelatedSalespeople(Company, Application)
        objPriceAnalysis = New SYSATRAPriceAnalysis(Company, Application)
        objAdditionalSaleInfo = New SYSATRAAdditionalSaleInfo(Company, Application)
        objCustomAttribute = New SYSATRACustomAttribute(Company, Application)
    End Sub

    ''' <summary>
    ''' Disposes the base first and then each of the six child helpers, so none of them outlives the
    ''' deal object.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
        objNotes.Dispose()
        objDealRelatedContact.Dispose()
        objDealRelatedSalespeople.Dispose()
        objPriceAnalysis.Dispose()
        objAdditionalSaleInfo.Dispose()
        objCustomAttribute.Dispose()
    End Sub

    Public Function GetDealTypes() As DataSet
        GetDealTypes = New DataSet
        SQL = "SELECT * FROM tblDealTypes"
        InitializeCommand()
        FillDataSet(GetDealTypes, "DealTypes")
    End Function


    Public Function GetDealListByType(ByVal pDealType As Integer, ByVal pABookUCs As String, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, ByVal pOnlyMyDeals As Boolean, ByVal pUserIDs As String, Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True, Optional ByVal pDealUC As Long = 0) As DataSet
        GetDealListByType = New DataSet
        If GetBooleanFromString(ts.EnableTeams) Then
            SQL = "usp_GetDealsByType_Teams"
            ' With teams on but team filtering off, a leading 0 is added to the team list. For
            ' example, "5,7" becomes "0,5,7" and "" becomes "0".
            If Not GetBooleanFromString(ts.FilterByTeams) Then
                teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
            End If
        Else
            SQL = "usp_GetDealsByType"
        End If
        InitializeCommand()
        If pDealType <> 0 Then AddParameter("@DealType", SqlDbType.Int, 4, pDealType)
        If pABookUCs <> "" Then AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, pABookUCs)
        AddParameter("@MyTransactions", SqlDbType.Bit, 1, pOnlyMyDeals)
        AddParameter("@UserIDs", SqlDbType.VarChar, 4000, pUserIDs)
        AddParameter("@CanView", SqlDbType.Bit, 1, pCanView)
        AddParameter("@CanApprove", SqlDbType.Bit, 1, pCanApprove)
        If GetBooleanFromString(ts.EnableTeams) Then
            AddParameter("@TeamString", SqlDbType.VarChar, 4000, teamucs)
        End If
        If pDealUC <> 0 Then AddParameter("@DealUC", SqlDbType.Int, 4, FenriLio.Functions.DataFormat.SqlFormatNumberValue(CStr(pDealUC), False))
        ' The result table is named usp_GetDealsByType even when the Teams procedure ran, so
        ' callers can always look it up by that one name.
        FillDataSet(GetDealListByType, "usp_GetDealsByType")
    End Function

    ''' <summary>
    ''' Works like GetDealListByType, but reads the team settings and the current user's teams from
    ''' the global settings instead of parameters. It returns only the first table of the result.
    ''' </summary>
    Public Function GetDealArchiveListByType(ByVal pDealType As Integer, ByVal pABookUCs As String, ByVal pOnlyMyDeals As Boolean, ByVal pUserIDs As String, Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True) As DataTable
        Dim teamucs As String = FenriLio.PublicVariables.MyTeams

        Dim ds As New DataSet
        If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
            SQL = "usp_GetDealArchiveListByType_Teams"
            If Not GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
            End If
        Else
            SQL = "usp_GetDealArchiveListByType"
        End If
        InitializeCommand()
        If pDealType <> 0 Then AddParameter("@DealType", SqlDbType.Int, 4, pDealType)
        If pABookUCs <> "" Then AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, pABookUCs)
        AddParameter("@MyTransactions", SqlDbType.Bit, 1, pOnlyMyDeals)
        AddParameter("@UserIDs", SqlDbType.VarChar, 4000, pUserIDs)
        AddParameter("@CanView", SqlDbType.Bit, 1, pCanView)
        AddParameter("@CanApprove", SqlDbType.Bit, 1, pCanApprove)
        If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
            AddParameter("@TeamString", SqlDbType.VarChar, 4000, teamucs)
        End If
        FillDataSet(ds, "usp_GetDealArchiveListByType")
        Return ds.Tables(0)
    End Function

    Public Function GetDealListByProperty(ByVal propertyuc As Integer, ByVal UserIDs As String) As DataSet
        GetDealListByProperty = New DataSet
        SQL = "usp_GetDealsByProperty"
        InitializeCommand()
        If propertyuc <> 0 Then AddParameter("@PropertyUC", SqlDbType.Int, 4, propertyuc)
        AddParameter("@UserIDs", SqlDbType.VarChar, 4000, UserIDs)
        FillDataSet(GetDealListByProperty, "usp_GetDealsByProperty")
    End Function

    ''' <summary>
    ''' Chooses insert or update by whether Val(DealUC) is 0. For example, "" or "0" inserts, while
    ''' "42" updates deal 42. The return value is the deal's unique code in both cases.
    ''' </summary>
    Public Function SaveDeal(ByVal deal As clsDeal) As Long

        'Add File number 
        If deal.FileNumber = "" And (Val(deal.PropertyUC_FK) <> 0) Then
            deal.FileNumber = GetNextFileNumber(CLng(deal.PropertyUC_FK), 0, "")
        End If

        If Val(deal.DealUC) = 0 Then
            ' The new code is written back into the deal object, so every child save below, and
            ' the caller, sees the real key and not 0.
            deal.DealUC = CStr(GetNextUniqueCode("tblDeal", "DealUC", "", 0, False))
            SaveDeal = AddDeal(deal)
            objDealRelatedSalespeople.SaveRelatedSalespeopleCollectionOnDeal(CLng(deal.DealUC), deal.DealRelatedSalespeopleCollection, False)
            ' A new deal with no salespeople of its own takes on the property's salespeople. This
            ' only happens on insert; an update with an empty collection leaves the deal's
            ' salespeople as the save above left them.
            If deal.DealRelatedSalespeopleCollection.Count = 0 Then
                SavePropertySalespeopleAsDealSalespeople(CLng(deal.DealUC), CLng(deal.PropertyUC_FK))
            End If
            objDealRelatedContact.SaveRelatedContactCollectionOnDeal(CLng(deal.DealUC), deal.DealRelatedContactCollection)
        Else
            SaveDeal = UpdateDeal(deal)
            objDealRelatedSalespeople.SaveRelatedSalespeopleCollectionOnDeal(CLng(deal.DealUC), deal.DealRelatedSalespeopleCollection, False)
            objDealRelatedContact.SaveRelatedContactCollectionOnDeal(CLng(deal.DealUC), deal.DealRelatedContactCollection)
        End If

        ' The child objects are given the deal's code before saving, so a newly inserted deal's
        ' price analysis and sale info point at its new key. FillDeal sets these to Nothing for
        ' non-brokerage deals, which is why they are skipped here.
        If (Not deal.PriceAnalysis Is Nothing) Then
            deal.PriceAnalysis.PriceAnalysisDealUC_FK = deal.DealUC
            objPriceAnalysis.SavePriceAnalysis(deal.PriceAnalysis)
        End If

        If (Not deal.AdditionalSaleInfo Is Nothing) Then
            deal.AdditionalSaleInfo.AdditionalSaleInfoDealUC_FK = deal.DealUC
            objAdditionalSaleInfo.SaveAdditionalSaleInfo(deal.AdditionalSaleInfo)
        End If

        objCustomAttribute.SaveCustomAttributeCollection(FenriLio.Enums.eTables.eDealTable, CLng(deal.DealUC), deal.CustomAttributeCollection)

    End Function

    ''' <summary>
    ''' Inserts the row using the DealUC that SaveDeal has already assigned, and returns that same
    ''' value converted to Long. Unlike UpdateDeal, it also records DealWhoEntered.
    ''' </summary>
    Private Function AddDeal(ByVal deal As clsDeal) As Long
        SQL = "usp_AddDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, SqlFormatNumberValue(deal.DealUC, True, -1))
        AddParameter("@PropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(deal.PropertyUC_FK, True, -1))
        AddParameter("@FileNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(deal.FileNumber))
        AddParameter("@DealName", SqlDbType.VarChar, 100, SqlFormatCharValue(deal.DealName))
        AddParameter("@DealType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(deal.DealType_FK, True, -1))
        AddParameter("@Deleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(deal.Deleted), False))
        AddParameter("@IsPrivate", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(deal.IsPrivate), False))
        AddParameter("@ApprovalStatus", SqlDbType.Int, 4, SqlFormatNumberValue(deal.ApprovalStatus, True, -1))
        AddParameter("@DealWhoEntered", SqlDbType.VarChar, 100, deal.DealWhoEntered)
        ExecuteStoredProcedure()
        AddDeal = CLng(deal.DealUC)
    End Function


    ''' <summary>
    ''' Replaces all salesperson links on the deal with the ids in a comma-separated string, all
    ''' under one salesperson type. Existing links are deleted first, so an empty string or a lone
    ''' "," leaves the deal with no salespeople. Each element goes through CInt, so every element
    ''' must be numeric.
    ''' </summary>
    Public Function SaveDealRelatedSalespeople(ByVal DealUC As String, ByVal RelatedSalespeopleString As String, ByVal SalespeopleTypeUC As String)
        DeleteDealRelatedSalespeople(DealUC)
        Dim i As Integer
        Dim SalespeopleArr() As String
        If RelatedSalespeopleString <> "" And RelatedSalespeopleString <> "," Then
            SalespeopleArr = Split(RelatedSalespeopleString, ",")
            For i = 0 To UBound(SalespeopleArr)
                ' The command is rebuilt on each pass, so each id gets its own procedure call with
                ' fresh parameters.
                SQL = "usp_SaveDealRelatedSalespeople"
                InitializeCommand()
                AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, DealUC)
                AddParameter("@DealRelatedSalespeopleABookUniqueCode_FK", SqlDbType.Int, 4, CInt(SalespeopleArr(i)))
                AddParameter("@DealRelatedSalespeopleSalespeopleTypeUC_FK", SqlDbType.Int, 4, SalespeopleTypeUC)
                ExecuteStoredProcedure()
            Next
        End If
    End Function

    Private Function DeleteDealRelatedSalespeople(ByVal DealUC As String)
        SQL = "usp_DeleteDealRelatedSalespeople"
        InitializeCommand()
        AddParameter("@DealRelatedSalespeopleDealUC_FK", SqlDbType.Int, 4, DealUC)
        ExecuteStoredProcedure()
    End Function

    Private Function DeleteDealRelatedContacts(ByVal DealUC As String)
        SQL = "usp_DeleteDealRelatedContacts"
        InitializeCommand()
        AddParameter("@DealRelatedContactsDealUC_FK", SqlDbType.Int, 4, DealUC)
        ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' Sends the same fields as AddDeal except DealWhoEntered, so the person who first entered the
    ''' deal is not overwritten on update.
    ''' </summary>
    Private Function UpdateDeal(ByVal deal As clsDeal) As Long
        SQL = "usp_UpdateDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, SqlFormatNumberValue(deal.DealUC, True, -1))
        AddParameter("@PropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(deal.PropertyUC_FK, True, -1))
        AddParameter("@FileNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(deal.FileNumber))
        AddParameter("@DealName", SqlDbType.VarChar, 100, SqlFormatCharValue(deal.DealName))
        AddParameter("@DealType_FK", SqlDbType.Int, 4, SqlFormatNumberValue(deal.DealType_FK, True, -1))
        AddParameter("@Deleted", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(deal.Deleted), False))
        AddParameter("@IsPrivate", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(deal.IsPrivate), False))
        AddParameter("@ApprovalStatus", SqlDbType.Int, 4, SqlFormatNumberValue(deal.ApprovalStatus, True, -1))
        ExecuteStoredProcedure()
        UpdateDeal = CLng(deal.DealUC)
    End Function

    ''' <summary>
    ''' Returns a new clsDeal filled by FillDeal. If no row matches, the object stays with its
    ''' default values.
    ''' </summary>
    Public Function GetDeal(ByVal UniqueCode As Long) As clsDeal
        GetDeal = New clsDeal
        FillDeal(GetDeal, UniqueCode)
    End Function

    ''' <summary>
    ''' Loads the deal row and then its child sets, all keyed by UniqueCode. If there are no rows, d
    ''' is left untouched.
    ''' </summary>
    Public Sub FillDeal(ByVal d As clsDeal, ByVal UniqueCode As Long)
        Dim ds As New DataSet
        SQL = "usp_GetDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetDeal")
        Dim dt As DataTable = ds.Tables("usp_GetDeal")
        If dt.Rows.Count > 0 Then
            ' Appending "" turns a DBNull column into an empty string, so the string properties
            ' never hold DBNull.
            d.DealUC = dt.Rows(0).Item("DealUC") & ""
            d.DealType_FK = dt.Rows(0).Item("DealType_FK") & ""
            d.DealName = dt.Rows(0).Item("DealName") & ""
            d.Deleted = dt.Rows(0).Item("Deleted") & ""
            d.FileNumber = dt.Rows(0).Item("FileNumber") & ""
            d.PropertyUC_FK = dt.Rows(0).Item("PropertyUC_FK") & ""
            d.IsPrivate = dt.Rows(0).Item("IsPrivate") & ""
            d.ApprovalStatus = dt.Rows(0).Item("ApprovalStatus") & ""
            d.DealRelatedSalespeopleCollection = objDealRelatedSalespeople.GetRelatedSalespeopleCollectionOnDeal(UniqueCode)
            d.DealRelatedContactCollection = objDealRelatedContact.GetRelatedContactCollectionOnDeal(UniqueCode)
            d.Notes = objNotes.GetNote(UniqueCode)
            ' Only brokerage deals load a price analysis and additional sale info. Every other
            ' type gets Nothing, and SaveDeal reads that as "nothing to save".
            If CDbl(d.DealType_FK) = FenriLio.Enums.eDealTypes.eBrokerageDeal Then
                d.PriceAnalysis = objPriceAnalysis.GetPriceAnalysis(UniqueCode)
                d.AdditionalSaleInfo = objAdditionalSaleInfo.GetAdditionalSaleInfo(UniqueCode)
            Else
                d.PriceAnalysis = Nothing
                d.AdditionalSaleInfo = Nothing
            End If
            d.CustomAttributeCollection = objCustomAttribute.GetCustomAttributeCollection(FenriLio.Enums.eTables.eDealTable, UniqueCode)
        End If
    End Sub

    ''' <summary>
    ''' Custom attributes are removed before the deal row, so they never refer to a deal that is
    ''' already gone. The result is always True once both calls return.
    ''' </summary>
    Public Function DeleteDeal(ByVal UniqueCode As Long) As Boolean
        objCustomAttribute.DeleteCustomAttributesOnRecord(FenriLio.Enums.eTables.eDealTable, UniqueCode)
        SQL = "usp_DeleteDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        DeleteDeal = True
    End Function
    ''' <summary>
    ''' Runs a separate procedure from DeleteDeal and leaves the custom attributes alone. It returns
    ''' True once the call completes.
    ''' </summary>
    Public Function DeleteDealFake(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteDealFake"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        DeleteDealFake = True
    End Function

    ''' <summary>
    ''' The deal type is passed alongside the code, and True is returned once the procedure has run
    ''' without an exception. UnArchiveDeal below mirrors this.
    ''' </summary>
    Public Function ArchiveDeal(ByVal UniqueCode As Long, ByVal dealtype As FenriLio.Enums.eDealTypes) As Boolean
        SQL = "usp_ArchiveDeal"
        InitializeCommand()
        AddParameter("@DealType", SqlDbType.Int, 4, dealtype)
        AddParameter("@DealUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        ArchiveDeal = True
    End Function

    Public Function UnArchiveDeal(ByVal UniqueCode As Long, ByVal dealtype As FenriLio.Enums.eDealTypes) As Boolean
        SQL = "usp_UnArchiveDeal"
        InitializeCommand()
        AddParameter("@DealType", SqlDbType.Int, 4, dealtype)
        AddParameter("@DealUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        UnArchiveDeal = True
    End Function


    ''' <summary>
    ''' Copies each salesperson link on the property onto the deal, keeping the address-book code,
    ''' salesperson type and watcher flag. It uses its own two helper objects and disposes them at
    ''' the end, separate from the class fields.
    ''' </summary>
    Public Function SavePropertySalespeopleAsDealSalespeople(ByVal dealUC As Long, ByVal propertyUC As Long)
        Dim objPropertyRelatedSalespeople As New SYSATRAPropertyRelatedSalespeople("Northwind Widgets Inc", "NorthwindApp")
        Dim objDealRelatedSalespeople As New SYSATRADealRelatedSalespeople("Northwind Widgets Inc", "NorthwindApp")

        Dim ps As New clsProperty
        Dim prs As New clsPropertyRelatedSalespeople
        Dim drs As New clsDealRelatedSalespeople

        ps.PropertyRelatedSalespeopleCollection = objPropertyRelatedSalespeople.GetRelatedSalespeopleCollectionOnProperty(propertyUC)

        ' One clsDealRelatedSalespeople object has its fields overwritten on each pass before
        ' being passed to AddDealRelatedSalespeople.
        For Each prs In ps.PropertyRelatedSalespeopleCollection
            drs.DealRelatedSalespeopleABookUniqueCode_FK = prs.PropertyRelatedSalespeopleABookUC_FK
            drs.DealRelatedSalespeopleDealUC_FK = CStr(dealUC)
            drs.DealRelatedSalespeopleSalespeopleTypeUC_FK = prs.PropertyRelatedSalespeopleSalespeopleTypeUC_FK
            drs.DealRelatedSalespeopleUserIsOnlyWatcher = prs.PropertyRelatedSalespeopleUserIsOnlyWatcher
            objDealRelatedSalespeople.AddDealRelatedSalespeople(dealUC, drs)
        Next
        objPropertyRelatedSalespeople.Dispose()
        objDealRelatedSalespeople.Dispose()

    End Function

    ''' <summary>
    ''' Returns the table the procedure produces for the given user codes and deal, and leaves any
    ''' reading of that table to the caller.
    ''' </summary>
    Public Function CanUserEditDeal(ByVal UserUCs As String, ByVal DealUC As Integer) As DataTable
        Dim dt As New DataTable
        SQL = "usp_CanUserEditDeal"
        InitializeCommand()
        AddParameter("@UserUCs", SqlDbType.VarChar, 1000, UserUCs)
        AddParameter("@DealUC", SqlDbType.Int, 4, DealUC)
        FillDataTable(dt)
        CanUserEditDeal = dt
    End Function

    ''' <summary>
    ''' Runs whatever SQL text the caller supplies, as it stands, and returns the result.
    ''' </summary>
    Public Function GetDealsForUser(ByVal sqlText As String) As DataTable
        GetDealsForUser = New DataTable
        SQL = sqlText
        InitializeCommand()
        FillDataTable(GetDealsForUser)
    End Function

    ''' <summary>
    ''' Deletes every deal row for the property directly, without touching custom attributes or
    ''' other child records.
    ''' </summary>
    Public Function DeleteDealsOnProperty(ByVal Propertyuc As Long) As Boolean
        SQL = "DELETE FROM tblDeal WHERE [PropertyUC_FK] = " & Propertyuc
        InitializeCommand()
        ExecuteStoredProcedure()
        DeleteDealsOnProperty = True
    End Function

    ''' <summary>
    ''' Deletes the property's deals whose codes are missing from Dealcol. If the collection is
    ''' empty or has no numeric DealUC, the NOT IN clause is never added and every deal on the
    ''' property is deleted.
    ''' </summary>
    Public Function DeleteDealsOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal Dealcol As clsDealCollection) As Boolean
        Dim deal As clsDeal
        Dim UCstring As String

        SQL = "DELETE FROM tblDeal WHERE [PropertyUC_FK] = @PropertyUC"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, Propertyuc)
        For Each deal In Dealcol
            If IsNumeric(deal.DealUC) Then
                ' Parameter names are numbered by the current parameter count. @PropertyUC is
                ' already the first parameter, so the deals get @DealUC1, @DealUC2 and so on,
                ' giving "NOT IN (@DealUC1,@DealUC2)".
                UCstring = UCstring & IIf(UCstring = "", "", ",") & "@DealUC" & Command.Parameters.Count
                AddParameter("@DealUC" & Command.Parameters.Count, SqlDbType.Int, 4, deal.DealUC)
            End If
        Next
        ' The extra clause is added to the command's text after the parameters exist, while SQL
        ' itself keeps the base statement.
        If UCstring <> "" Then Command.CommandText = SQL & " AND [DealUC] NOT IN (" & UCstring & ")"
        ExecuteStoredProcedure()
        DeleteDealsOnPropertyNotInCollection = True

    End Function

    ''' <summary>
    ''' First removes the property's deals that are not in the collection, then stamps the property
    ''' code onto each deal object in the collection.
    ''' </summary>
    Public Function SaveDealCollection(ByVal Propertyuc As Long, ByVal Dealcol As clsDealCollection) As Boolean
        DeleteDealsOnPropertyNotInCollection(Propertyuc, Dealcol)
        Dim deal As clsDeal
        For Each deal In Dealcol
            deal.PropertyUC_FK = CStr(Propertyuc)
        Next
    End Function

    ''' <summary>
    ''' Each deal in the returned collection has only DealUC set. Callers that need full records
    ''' must load each one, for example with GetDeal.
    ''' </summary>
    Public Function GetDealCollection(ByVal PropertyUC As Long) As clsDealCollection
        Dim ds As New DataSet
        SQL = "usp_GetDealsOnProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataSet(ds, "usp_GetDealsOnProperty")
        Dim dt As DataTable
        GetDealCollection = New clsDealCollection
        dt = ds.Tables("usp_GetDealsOnProperty")
        If dt.Rows.Count > 0 Then
            Dim i As Integer
            Dim deal As clsDeal
            For i = 0 To dt.Rows.Count - 1
                deal = New clsDeal
                deal.DealUC = dt.Rows(i).Item("DealUC") & ""
                GetDealCollection.Add(deal)
            Next
        End If
    End Function

    Public Function GetNextFileNumberByPropertyUC(ByVal propertyuc As Long) As String

        GetNextFileNumberByPropertyUC = GetNextFileNumber(propertyuc, 0, "")

    End Function

    Public Function GetNextFileNumberByPropertyClassificationUC(ByVal propclassificationuc As Long, ByVal propclassificationtype As String) As String

        GetNextFileNumberByPropertyClassificationUC = GetNextFileNumber(0, propclassificationuc, propclassificationtype)

    End Function

    ''' <summary>
    ''' Builds the next file number in one of two formats, chosen by the DealSettings
    ''' FileNumberType. A nonzero propertyuc replaces propclassificationuc with that property's
    ''' classification, so callers pass either a property or a classification, not both.
    ''' </summary>
    Private Function GetNextFileNumber(Optional ByVal propertyuc As Long = 0, Optional ByVal propclassificationuc As Long = 0, Optional ByVal propclassificationtype As String = "") As String

        Dim lastfilenumber As String
        Dim prefixtext As String
        If propertyuc <> 0 Then
            propclassificationuc = GetPropertyClassificationUC(propertyuc)
        End If
        ' Type 1 numbers run per classification as a three-letter prefix, a dash and a number. For
        ' example, a last number of "RES-105" gives Len 7 - 4 = 3, Right gives "105", and the next
        ' number is "RES-106".
        If CDbl([Global].PublicVariables.AdminSettings.DealSettings.FileNumberType) = 1 Then
            lastfilenumber = GetLastFileNumberPropClassificationEntered(propclassificationuc)
            Dim rightchar As String
            ' A last number that is empty, missing or purely numeric does not fit the prefixed
            ' form, so the sequence restarts at 100, for example "RES-100". A missing row returns
            ' Nothing, which compares equal to "".
            If lastfilenumber <> "" And Not IsNumeric(lastfilenumber) Then
                rightchar = Microsoft.VisualBasic.Right(lastfilenumber, Microsoft.VisualBasic.Len(lastfilenumber) - 4)
                lastfilenumber = Val(rightchar) + 1
            Else
                lastfilenumber = 100
            End If
            ' The prefix comes from the classification's stored type, falling back to the caller's
            ' propclassificationtype when that is empty. Only its first three characters are used,
            ' in upper case.
            prefixtext = GetPropertyClassificationDescription(propclassificationuc)
            If prefixtext = "" Then
                prefixtext = propclassificationtype
            End If
            rightchar = Microsoft.VisualBasic.Left(prefixtext, 3)
            lastfilenumber = UCase(rightchar) & "-" & lastfilenumber
        Else

            ' Every other setting uses one plain counter across deals. For example, "1005" becomes
            ' 1006, while a non-numeric or missing last number starts the sequence at 1000.
            lastfilenumber = GetLastFileNumberEntered()
            If IsNumeric(lastfilenumber) Then
                lastfilenumber = CInt(lastfilenumber) + 1
            Else
                lastfilenumber = 1000
            End If

        End If

        Return lastfilenumber

    End Function

    ''' <summary>
    ''' Returns the file number of the deal with the highest DealUC. When teams are on and filtering
    ''' by team applies, this is limited to deals linked to the user's teams. No row leaves the
    ''' result as Nothing.
    ''' </summary>
    Private Function GetLastFileNumberEntered() As String

        Dim teamucs As String = FenriLio.PublicVariables.MyTeams
        If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            ' When users may belong to many teams, team 0 is added to the list, so "5,7" becomes
            ' "0,5,7". The list then passes through ToIntegerList before being inserted into the
            ' SQL.
            If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.AllowManyTeams) Then
                teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
            End If
            SQL = "SELECT FileNumber FROM tblDeal WHERE DealUC = (SELECT MAX(DealUC) FROM tblDeal D INNER JOIN dbo.tblDealRelatedTeam DRT ON DRT.DealUC_FK = D.DealUC WHERE DRT.TeamUC_FK IN (" & ToIntegerList(teamucs) & ") )"
        Else
            SQL = "SELECT FileNumber FROM tblDeal WHERE DealUC = (SELECT MAX(DealUC) FROM tblDeal)"
        End If

        InitializeCommand()
        Dim dt As DataTable
        dt = GetDataTable()
        If dt.Rows.Count > 0 Then
            GetLastFileNumberEntered = dt.Rows(0).Item(0) & ""
        End If

    End Function

    ''' <summary>
    ''' Same as GetLastFileNumberEntered, but limited to deals whose property has the given
    ''' classification and whose FileNumber is not null. This keeps the type 1 sequence separate for
    ''' each classification.
    ''' </summary>
    Private Function GetLastFileNumberPropClassificationEntered(ByVal PropertyClassificationUC_FK As Long) As String

        Dim teamucs As String = FenriLio.PublicVariables.MyTeams
        If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            If GetBooleanFromString([Global].PublicVariables.AdminSettings.TeamSettings.AllowManyTeams) Then
                teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
            End If
            SQL = "SELECT FileNumber FROM tblDeal WHERE DealUC = (SELECT MAX(DealUC) FROM tblDeal D INNER JOIN dbo.tblDealRelatedTeam DRT ON DRT.DealUC_FK = D.DealUC " & _
                " LEFT JOIN tblProperty ON PropertyUC_FK = PropertyUC WHERE PropertyClassificationUC_FK = " & PropertyClassificationUC_FK _
                & " AND FileNumber is not null AND DRT.TeamUC_FK IN (" & ToIntegerList(teamucs) & "))"
        Else
            SQL = "SELECT FileNumber FROM tblDeal WHERE DealUC = (SELECT MAX(DealUC) FROM tblDeal" & _
                " LEFT JOIN tblProperty ON PropertyUC_FK = PropertyUC WHERE PropertyClassificationUC_FK = " & PropertyClassificationUC_FK _
                & " AND FileNumber is not null)"
        End If

        InitializeCommand()
        Dim dt As DataTable
        dt = GetDataTable()
        If dt.Rows.Count > 0 Then
            GetLastFileNumberPropClassificationEntered = dt.Rows(0).Item(0) & ""
        End If

    End Function

    ''' <summary>
    ''' Turns a comma-separated list into integers in invariant-culture form, skipping blank
    ''' entries, so " 3, ,12" becomes "3,12". Any entry that is not an integer makes Long.Parse
    ''' throw, so no raw text reaches the IN list.
    ''' </summary>
    Private Function ToIntegerList(ByVal ids As String) As String
        Dim parts As New System.Collections.Generic.List(Of String)
        For Each item As String In Split(ids, ",")
            If item.Trim() <> "" Then
                parts.Add(Long.Parse(item.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Returns 0 when the property has no row or a null classification. GetNextFileNumber then
    ''' looks up numbers under classification 0.
    ''' </summary>
    Private Function GetPropertyClassificationUC(ByVal propertyuc As Long) As Long

        SQL = "SELECT PropertyClassificationUC_FK FROM tblProperty WHERE PropertyUC=" & propertyuc
        InitializeCommand()
        Dim dt As DataTable
        dt = GetDataTable()
        If dt.Rows.Count > 0 Then
            GetPropertyClassificationUC = Val(dt.Rows(0).Item(0) & "")
        End If

    End Function

    ''' <summary>
    ''' Returns Nothing when the classification is not found and "" when its type is null.
    ''' GetNextFileNumber treats both as empty and falls back to the caller's type.
    ''' </summary>
    Private Function GetPropertyClassificationDescription(ByVal propclassificationuc As Long) As String

        SQL = "SELECT PropertyClassificationType FROM tblPropertyClassification WHERE PropertyClassificationUC=" & propclassificationuc
        InitializeCommand()
        Dim dt As DataTable
        dt = GetDataTable()
        If dt.Rows.Count > 0 Then
            GetPropertyClassificationDescription = dt.Rows(0).Item(0) & ""
        End If

    End Function

End Class
