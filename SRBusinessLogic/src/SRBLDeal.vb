' Most methods forward deal calls to one data-layer object, while the list methods choose filter
' arguments by software level and by security rights read from shared global state. The largest
' method builds per-user deal query text, layering joins and WHERE conditions for deal type,
' archiving, teams, salespeople, privacy and approval before adding the caller's fragments. That
' text runs through the data layer's per-user deal call. Only the two collection methods catch and
' rethrow errors.
Imports ZallaLix
Imports ZallaLix.Global

Public Class SRBLDeal

    Private objDeal As New ZallaLix.SYSATRADeal("TalneVio LLC", "TalneVio")

    ''' <summary>
    ''' Values 0 to 2, ordered from no view to edit.
    ''' </summary>
    Public Enum eUserDealAccessLevel
        eCantView = 0
        eReadOnly = 1
        eCanEdit = 2
    End Enum

    Public Sub New()
    End Sub

    Public Function GetDealTypes() As DataSet
        Return objDeal.GetDealTypes()
    End Function

    ''' <summary>
    ''' Above software level 1 the caller's user, salesperson and permission arguments go to the
    ''' data layer. At level 1 or below they become empty lists, False for only-mine and True for
    ''' view and approve, while the team settings and deal code still pass through. The data call
    ''' takes the only-mine flag before the user list, which is not the order of this signature.
    ''' </summary>
    Public Function GetDealListByType(ByVal pDealType As Integer, ByVal pABookUCs As String, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, ByVal pUserIDs As String, Optional ByVal pOnlyMyDeals As Boolean = False, Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True, Optional ByVal pDealUC As Long = 0) As DataSet
        Dim dsdeals2 As DataSet

        Dim objSecurity As New SRBLUserSecurity

        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > 1 Then
            dsdeals2 = objDeal.GetDealListByType(pDealType, pABookUCs, ts, teamucs, pOnlyMyDeals, pUserIDs, pCanView, pCanApprove, pDealUC)
        Else
            dsdeals2 = objDeal.GetDealListByType(pDealType, "", ts, teamucs, False, "", True, True, pDealUC)
        End If

        Return dsdeals2
    End Function

    ''' <summary>
    ''' Same level switch as the list by type, for archived deals and without team arguments.
    ''' </summary>
    Public Function GetDealArchiveListByType(ByVal pDealType As Integer, ByVal pABookUCs As String, ByVal pUserIDs As String, Optional ByVal pOnlyMyDeals As Boolean = False, Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True) As DataTable
        Dim objDealArchives As DataTable
        Dim objSecurity As New SRBLUserSecurity
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > 1 Then
            objDealArchives = objDeal.GetDealArchiveListByType(pDealType, pABookUCs, pOnlyMyDeals, pUserIDs, pCanView, pCanApprove)
        Else
            objDealArchives = objDeal.GetDealArchiveListByType(pDealType, "", False, "", True, True)
        End If
        Return objDealArchives
    End Function

    Public Function GetDealListByProperty(ByVal propertyuc As Integer, ByVal UserID As String) As DataSet

        Dim objSecurity As New SRBLUserSecurity
        Dim ds, newds As DataSet

        ' Users with the right to view others' properties pass an empty user argument; everyone
        ' else is limited to their own ID. The result is then renamed and merged into a typed
        ' dataset.
        If objSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) = True Then
            ds = objDeal.GetDealListByProperty(propertyuc, "")
        Else
            ds = objDeal.GetDealListByProperty(propertyuc, UserID)
        End If
        ds.Tables(0).TableName = "usp_GetDealsByType"

        newds = New TalneVioDataSet
        newds.Merge(ds)

        Return newds
    End Function

    Public Function SaveDeal(ByVal deal As clsDeal) As Long
        Return objDeal.SaveDeal(deal)
    End Function

    Public Function GetDeal(ByVal UniqueCode As Long) As clsDeal
        Return objDeal.GetDeal(UniqueCode)
    End Function

    ''' <summary>
    ''' Returns -1 when the delete reports success, otherwise the Long default of 0.
    ''' </summary>
    Public Function DeleteDeal(ByVal UniqueCode As Long) As Long
        Dim _del As Long
        If objDeal.DeleteDeal(UniqueCode) Then
            _del = -1
        End If
        Return _del
    End Function

    Public Function DeleteDealFake(ByVal UniqueCode As Long) As Boolean
        Return objDeal.DeleteDealFake(UniqueCode)
    End Function

    Public Function ArchiveDeal(ByVal UniqueCode As Long, ByVal dealtype As FenriLio.Enums.eDealTypes) As Boolean
        Return objDeal.ArchiveDeal(UniqueCode, dealtype)
    End Function

    Public Function UnArchiveDeal(ByVal UniqueCode As Long, ByVal dealtype As FenriLio.Enums.eDealTypes) As Boolean
        Return objDeal.UnArchiveDeal(UniqueCode, dealtype)
    End Function

    ''' <summary>
    ''' The two cheap checks return before any query runs; the last step allows the edit when the
    ''' data query returns at least one row.
    ''' </summary>
    Public Function CanUserEditDeal(ByVal UserUCs As String, ByVal DealUC As Integer) As Boolean
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            Return True
        End If

        Dim dt As DataTable
        Dim objSecurity As New SRBLUserSecurity
        If objSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditDealsOfOthers) Then

            Return True
        End If

        dt = objDeal.CanUserEditDeal(UserUCs, DealUC)
        If dt.Rows.Count > 0 Then Return True Else Return False

    End Function

    Public Function GetDealsForUser(ByVal userucs As String, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "D.DealName", Optional ByVal DisplayColumnFields As String = "D.DealName", Optional ByVal AdditionalFields As String = "", Optional ByVal OnlyMyDeals As Boolean = False, Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal dealtype As FenriLio.Enums.eDealTypes = 0, Optional ByVal includearchived As Boolean = False) As DataTable
        Dim sql As String = GetDealsForUserSQL(userucs, ts, teamucs, ValueColumnName, DisplayColumnName, WhereIn, OrderBy, DisplayColumnFields, AdditionalFields, OnlyMyDeals, extrajoin, wherefilter, dealtype, includearchived)

        Return objDeal.GetDealsForUser(sql)
    End Function

    ''' <summary>
    ''' Join text builds up in sql and conditions build up in extrasql, which always starts with
    ''' WHERE so each later condition begins with AND. The two are joined only at the end, so a join
    ''' can still be appended after conditions are written. Caller fragments are inserted verbatim.
    ''' </summary>
    Public Function GetDealsForUserSQL(ByVal userucs As String, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "D.DealName", Optional ByVal DisplayColumnFields As String = "D.DealName", Optional ByVal AdditionalFields As String = "", Optional ByVal OnlyMyDeals As Boolean = False, Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal dealtype As FenriLio.Enums.eDealTypes = 0, Optional ByVal includearchived As Boolean = False) As String
        Dim objSecurity As New SRBLUserSecurity
        Dim sql, extrasql As String

        ' Commas go only between parts that are present: the defaults give "D.DealUC AS Value,
        ' D.DealName AS Display", an empty ValueColumnName gives "D.DealName AS Display", and the
        ' display part drops out when either its fields or its name is empty.
        Dim selectpart As String = CStr(IIf(ValueColumnName = "", "", "D.DealUC AS " & ValueColumnName))
        selectpart = selectpart & CStr(IIf(DisplayColumnFields = "" Or DisplayColumnName = "", "", IIf(selectpart = "", "", ", ") & DisplayColumnFields & " AS " & DisplayColumnName))
        sql = "SELECT DISTINCT " & selectpart

        If AdditionalFields <> "" Then
            sql = sql & IIf(selectpart = "", "", ", ") & AdditionalFields
        End If

        sql = sql & " FROM tblDeal D " & _
            " INNER JOIN tblProperty  P ON P.PropertyUC=D.PropertyUC_FK INNER JOIN tblDealTypes ON D.DealType_FK=tblDealTypes.DealTypeUC"


        ' Each detail table's join also matches the deal's type, so a deal gets at most its own
        ' type's detail row and the others stay null. A single type instead uses an inner join,
        ' dropping deals with no detail row.
        If dealtype = FenriLio.Enums.eDealTypes.eAllDeals Then
            sql = sql & " LEFT JOIN tblDealFinancing DF ON D.DealUC=DF.DealFinancingDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eFinancingDeal & _
            " LEFT JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eBrokerageDeal & _
            " LEFT JOIN tblDealLeasing DL ON D.DealUC=DL.DealLeasingDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eLeasingDeal
        End If

        If dealtype = FenriLio.Enums.eDealTypes.eFinancingDeal Then
            sql = sql & " INNER JOIN tblDealFinancing DF ON D.DealUC=DF.DealFinancingDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eFinancingDeal
        End If

        If dealtype = FenriLio.Enums.eDealTypes.eBrokerageDeal Then
            sql = sql & " INNER JOIN tblDealBrokerage DB ON D.DealUC=DB.DealBrokerageDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eBrokerageDeal
        End If

        If dealtype = FenriLio.Enums.eDealTypes.eLeasingDeal Then
            sql = sql & " INNER JOIN tblDealLeasing DL ON D.DealUC=DL.DealLeasingDealUC_FK AND D.DealType_FK=" & FenriLio.Enums.eDealTypes.eLeasingDeal
        End If

        extrasql = "WHERE D.Deleted = 0 AND P.PropertyDeleted=0"

        ' Only aliases joined above for this type are referenced; ISNULL turns a missing detail
        ' row into 0, so a deal of another type does not count as archived.
        If includearchived = False Then
            If dealtype = FenriLio.Enums.eDealTypes.eAllDeals Or dealtype = FenriLio.Enums.eDealTypes.eFinancingDeal Then
                extrasql &= " AND ISNULL(DF.DealFinancingArchived,0)=0"
            End If
            If dealtype = FenriLio.Enums.eDealTypes.eAllDeals Or dealtype = FenriLio.Enums.eDealTypes.eBrokerageDeal Then
                extrasql &= " AND ISNULL(DB.DealBrokerageArchived,0)=0"
            End If
            If dealtype = FenriLio.Enums.eDealTypes.eAllDeals Or dealtype = FenriLio.Enums.eDealTypes.eLeasingDeal Then
                extrasql &= " AND ISNULL(DL.DealLeasingArchived,0)=0"
            End If
        End If


        ' The inner join drops deals linked to no team, even when teamucs is empty.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ts.EnableTeams) = True And FenriLio.Functions.DataFormat.GetBooleanFromString(ts.FilterByTeams) = True Then
            sql = sql + " INNER JOIN dbo.tblDealRelatedTeam DRT ON DRT.DealUC_FK = D.DealUC"
            If teamucs <> "" Then
                extrasql &= " AND DRT.TeamUC_FK IN (" & teamucs & ") "
            End If
        End If

        If WhereIn <> "" Then
            extrasql = extrasql & " AND D.DealUC IN (" & WhereIn & ")"
        End If

        ' userucs is pasted into IN here, so it must be a numeric comma list.
        If OnlyMyDeals = True Then
            sql = sql & " INNER JOIN tblDealRelatedSalespeople DS ON DS.DealRelatedSalespeopleDealUC_FK = D.DealUC"
            extrasql = extrasql & " AND (DS.DealRelatedSalespeopleABookUC_FK IN (" & userucs & "))"
        Else
            sql = sql & " LEFT OUTER JOIN dbo.tblPropertyRelatedSalespeople PS ON PS.PropertyRelatedSalespeoplePropertyUC_FK = P.[PropertyUC] LEFT OUTER JOIN dbo.tblDealRelatedSalespeople DS ON DS.DealRelatedSalespeopleDealUC_FK = D.DealUC"
            'Private Deals visible only to the salespeople or to Admins
            Dim quoteducs As String = FenriLio.Functions.SQLFormat.Apostrophe(userucs)
            ' The user list goes to the table function as one quoted string with a comma
            ' separator, and each right is written as a literal 1=1 or 0=1. Example: a user with
            ' neither right sees a deal on a non-private property with approval status other than
            ' 3, a type other than 1 or 3 and no salesperson link to them pass the first group,
            ' but fail the second, so that deal is hidden.
            extrasql = extrasql & " AND (P.[PropertyPrivate]=0 OR (PS.PropertyRelatedSalespeopleABookUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & quoteducs & "' , ',')) OR DS.DealRelatedSalespeopleABookUniqueCode_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & quoteducs & "' , ',')) OR " & IIf(objSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers), "1", "0") & "=1 ) ) AND (" & IIf(objSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eApproveTransactions), "1", "0") & "=1 OR D.ApprovalStatus=3 OR P.PropertyPrivate=1 OR D.DealType_FK=1 OR D.DealType_FK=3 OR (PS.PropertyRelatedSalespeopleABookUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & quoteducs & "' , ',')) OR DS.DealRelatedSalespeopleABookUniqueCode_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & quoteducs & "' , ',')))) "
        End If

        ' Extra joins come after all built joins, so they can use D, P, DS and any of DF, DB, DL,
        ' DRT or PS that were added.
        If extrajoin <> "" Then
            sql = sql & " " & extrajoin
        End If

        If wherefilter <> "" Then
            ' Parentheses keep an OR in the caller's filter bound to its own terms.
            extrasql = extrasql & " AND (" & wherefilter & ")"
        End If

        sql = sql & " " & extrasql
        If OrderBy <> "" Then
            sql = sql & " ORDER BY " & OrderBy
        End If
        Return sql

    End Function

    ''' <summary>
    ''' Rethrows as a plain Exception with the original message and inner exception, dropping the
    ''' caught exception's own type.
    ''' </summary>
    Public Function GetDealCollection(ByVal PropertyUC As Long) As clsDealCollection
        Try
            Return objDeal.GetDealCollection(PropertyUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SaveDealCollection(ByVal PropertyUC As Long, ByVal Dealcol As clsDealCollection) As Boolean
        Try
            Return objDeal.SaveDealCollection(PropertyUC, Dealcol)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class
