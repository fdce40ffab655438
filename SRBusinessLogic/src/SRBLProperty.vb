' Connects property records to ZallaLix.SYSATRAProperty and adds rules for the file-as name on
' save, duplicate detection and per-user visibility. SaveProperty may rewrite the file-as name
' after a direct classification query. Duplicate detection and list loading both go through
' GetPropertiesForUserSQL, which builds one SELECT DISTINCT from column, team, security, ownership
' and caller filters. GetPropertiesForUser then runs that SQL. Edit and view checks first
' short-circuit on software level and security rights held in ZallaLix.clsSYSATRAGlobal.
Option Strict Off
Option Explicit On

Imports ZallaLix.clsProperty
Imports RalneTo

Public Class SRBLProperty

    Private objProperty As New ZallaLix.SYSATRAProperty("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")

    Public Function SaveProperty(ByVal prop As ZallaLix.clsProperty, Optional ByVal FromTransactionForm As Boolean = False) As Boolean

        'Format the propertyFileAs by Street Number and Street Name if desired
        If Trim(prop.PropertyFileAsName) = "" OrElse PropertyClassificationIsResidential(Val(prop.PropertyClassificationUC_FK & "")) Then
            ' This runs when the name is blank or the classification query returns True, and
            ' OrElse skips that query when the name is blank. Example: number " 12 " and name "Elm
            ' St" give "12 Elm St". With no number, the outer Trim turns " Elm St" into "Elm St".
            ' A null classification reaches the query as 0 through Val(x & "").
            prop.PropertyFileAsName = Trim(Trim(prop.PropertyStreetNumber) & " " & Trim(prop.PropertyStreetName))
        End If

        Return objProperty.SaveProperty(prop, FromTransactionForm)

    End Function

    ''' <summary>
    ''' Queries through a new SYSATRABase instead of objProperty. It returns True only when a row
    ''' exists and its PropertyClassTypeUC_FK evaluates to 1. A missing row or a null column (Val of
    ''' "" is 0) gives False.
    ''' </summary>
    Private Function PropertyClassificationIsResidential(ByVal PropertyClassificationUC As Long) As Boolean
        Dim dt As DataTable
        Dim dba As New ZallaLix.SYSATRABase("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")

        dba.SQL = "SELECT PropertyClassTypeUC_FK FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        dba.InitializeCommand()
        dt = dba.GetDataTable

        If dt.Rows.Count > 0 Then
            If Val(dt.Rows(0)("PropertyClassTypeUC_FK") & "") = 1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function GetProperty(ByVal UniqueCode As Long) As ZallaLix.clsProperty

        Return objProperty.GetProperty(UniqueCode)

    End Function

    Public Function GetPropertySimple(ByVal UniqueCode As Long) As ZallaLix.clsProperty

        Return objProperty.GetPropertySimple(UniqueCode)

    End Function

    Public Sub InitializePart(ByVal prop As ZallaLix.clsProperty, ByVal part As ZallaLix.clsProperty.eParts)

        objProperty.InitializePart(prop, part)

    End Sub

    Public Function DeleteProperty(ByVal UniqueCode As Long) As Boolean

        Return objProperty.DeleteProperty(UniqueCode)

    End Function

    Public Function DeletePropertyFake(ByVal UniqueCode As Long) As Boolean

        Return objProperty.DeletePropertyFake(UniqueCode)

    End Function

    Public Function RecoverProperty(ByVal UniqueCode As Long) As Boolean

        Return objProperty.RecoverProperty(UniqueCode)

    End Function

    Public Function GetPropertyListByClass(ByVal pClassType As Integer, _
                                   ByVal pABookUCs As String, _
                                   ByVal ts As ZallaLix.clsAdmin.clsTeamSettings, _
                                   ByVal teamucs As String, _
                                   ByVal pOnlyMyProperties As Boolean, _
                                   ByVal PUserIDs As String, _
                                   ByVal pCanView As Boolean, _
                                   ByVal pCanApprove As Boolean, _
                                   ByVal pShowUnits As Boolean, _
                                   Optional ByVal pPropertyuc As Long = 0) As DataSet

        Dim bl As New SRBusinessLogic.SRBLUserSecurity

        Dim ds As DataSet

        ' Above the basic level the caller's filters pass through. At basic level the address-book
        ' and user ID lists are blanked and OnlyMyProperties is forced False, so only class, team,
        ' permission and unit arguments narrow the list.
        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            ds = objProperty.GetPropertyListByClass(pClassType, pABookUCs, ts, teamucs, pOnlyMyProperties, PUserIDs, pCanView, pCanApprove, pShowUnits, pPropertyuc)
        Else
            ds = objProperty.GetPropertyListByClass(pClassType, "", ts, teamucs, False, "", pCanView, _
                                                    pCanApprove, pShowUnits, pPropertyuc)
        End If

        ' Expects the data layer to return at least one table, otherwise Tables(0) throws.
        ds.Tables(0).TableName = "usp_GetPropertyList_ByClassification"      'Only added to file the temp dataset

        Return ds

    End Function

    Public Function GetPropertyClassType() As DataSet

        Return objProperty.GetPropertyClass

    End Function

    Public Function GetPropertyClassType(ByVal ABookUC As Long) As DataSet

        Return objProperty.GetPropertyClass(ABookUC)

    End Function

    Public Function GetPropertyDuplicate(ByVal prop As ZallaLix.clsProperty) As Long

        Dim dt As New DataTable
        Dim where As String

        If prop.PropertyFileAsName = "" Then
            Return 0
        End If

        ' where starts as Nothing, which VB compares equal to "", so the first clause gets no
        ' leading AND. Excluding the record's own PropertyUC stops a saved property from matching
        ' itself.
        If Val(prop.PropertyUC) <> 0 Then
            where &= IIf(where = "", "", " AND ") & "PropertyUC<>" & prop.PropertyUC
        End If
        If prop.PropertyFileAsName <> "" Then
            where &= IIf(where = "", "", " AND ") & "PropertyFileAsName='" & FenriLio.Functions.SQLFormat.Apostrophe(prop.PropertyFileAsName) & "'"
        End If

        ' Example: PropertyUC 42 and name Elm Lot give (PropertyUC<>42 AND PropertyFileAsName='Elm
        ' Lot'). GetPropertiesForUserSQL then appends this as AND (...).
        If where <> "" Then
            where = "(" & where & ")"
        End If

        ' The search reuses the current user's visibility query, so a same-named property the user
        ' cannot see is not reported. Ordering by the displayed column keeps the ORDER BY term in
        ' the DISTINCT select list.
        dt = GetPropertiesForUser(FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
                                   ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, _
                                   FenriLio.PublicVariables.MyTeams, _
                                   "PropertyUC", "Display", , _
                                   "P.PropertyFileAsName", "P.PropertyFileAsName", _
                                   , , , where)

        Dim PUC As Long
        ' Only the first matching row counts, and with no match PUC keeps its default of 0.
        If dt.Rows.Count > 0 Then
            PUC = Val(dt.Rows(0).Item("PropertyUC"))
        End If

        dt = Nothing

        Return PUC

    End Function

    ''' <summary>
    ''' GetPropertiesForUserSQL is also public and gives the same SQL text without running it. Here
    ''' that text is executed by objProperty.
    ''' </summary>
    Public Function GetPropertiesForUser(ByVal UserUCs As String, ByVal ts As ZallaLix.clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "P.PropertyFileAsName", Optional ByVal DisplayColumnFields As String = "P.PropertyFileAsName", Optional ByVal AdditionalFields As String = "", Optional ByVal OnlyMyProperties As Boolean = False, Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As DataTable

        Try
            Dim sql As String
            sql = GetPropertiesForUserSQL(UserUCs, ts, teamucs, ValueColumnName, DisplayColumnName, WhereIn, OrderBy, DisplayColumnFields, AdditionalFields, OnlyMyProperties, extrajoin, wherefilter)

            Return objProperty.GetPropertiesForUser(sql)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Joins are appended to sqlselect after FROM, and AND clauses to sqlwhere, which always starts
    ''' with the PropertyDeleted = 0 test. UserUCs, teamucs and WhereIn are inserted raw inside IN
    ''' (...). Each must be a non-empty comma-separated list such as "5,9" whenever a clause using
    ''' it is added.
    ''' </summary>
    Public Function GetPropertiesForUserSQL(ByVal UserUCs As String, ByVal ts As ZallaLix.clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "P.PropertyFileAsName", Optional ByVal DisplayColumnFields As String = "P.PropertyFileAsName", Optional ByVal AdditionalFields As String = "", Optional ByVal OnlyMyProperties As Boolean = False, Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As String

        Try
            Dim secbl As New SRBusinessLogic.SRBLUserSecurity

            Dim sql As String
            Dim sqlselect As String
            Dim sqlwhere As String
            Dim sqlFields As String


            'this whole section is a list of values
            sqlFields = IIf(ValueColumnName = "", "", "P.PropertyUC AS " & ValueColumnName)
            ' The display column needs both an expression and an alias, and gets a comma only
            ' after a value column. If every field argument is empty, the SELECT has no columns
            ' and the query fails.
            sqlFields &= IIf(DisplayColumnFields = "" Or DisplayColumnName = "", "", IIf(sqlFields = "", "", ", ") & DisplayColumnFields & " AS " & DisplayColumnName)
            sqlselect = "SELECT DISTINCT " & sqlFields
            If AdditionalFields <> "" Then
                sqlselect &= IIf(sqlFields = "", "", ", ") & AdditionalFields
            End If
            sqlselect &= " FROM tblProperty P"

            sqlwhere = "WHERE P.PropertyDeleted = 0"
            ' Both settings must parse as true. The INNER JOIN then drops properties with no team
            ' row even when teamucs is empty and no IN filter is added. DISTINCT removes the
            ' repeats caused by several teams.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(ts.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ts.FilterByTeams) Then
                sqlselect &= " INNER JOIN dbo.tblPropertyRelatedTeam PRT ON PRT.PropertyUC_FK = P.PropertyUC"
                If teamucs <> "" Then
                    sqlwhere &= " AND PRT.TeamUC_FK IN (" & teamucs & ") "
                End If
            End If

            ' These joins apply only when own properties were not requested, the level is above
            ' basic, and the user lacks at least one of the two rights. Holding both rights skips
            ' this whole block.
            If OnlyMyProperties = False AndAlso ZallaLix.clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic AndAlso (Not secbl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) Or Not secbl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eApproveTransactions)) Then
                sqlselect &= " LEFT OUTER JOIN tblPropertyRelatedSalespeople ON P.PropertyUC = tblPropertyRelatedSalespeople.PropertyRelatedSalespeoplePropertyUC_FK LEFT JOIN tblDeal ON tblDeal.PropertyUC_FK = P.PropertyUC LEFT JOIN tblDealRelatedSalespeople DS ON DS.DealRelatedSalespeopleDealUC_FK = tblDeal.DealUC"
                ' Without the view-others right, a property stays when it is not private or when a
                ' UserUCs entry is a salesperson on it or on a non-deleted deal for it.
                If Not secbl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) Then
                    sqlwhere &= " AND (PropertyRelatedSalespeopleABookUC_FK IN( " & UserUCs & ") OR P.PropertyPrivate = 0" & _
                                " OR (ISNULL(tblDeal.Deleted, 0)=0 AND DS.DealRelatedSalespeopleABookUniqueCode_FK IN ( " & UserUCs & ")))"
                End If
                ' Without the approve right, a row stays when the property is private or has no
                ' deal. It also stays when the deal is type 1 or 3, or type 2 with approval status
                ' 3, or when the user is a salesperson. Each deal gives its own row, so one
                ' passing deal is enough.
                If Not secbl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eApproveTransactions) Then
                    sqlwhere &= " AND ((P.PropertyPrivate=1) OR (IsNull(Dealuc,0)=0) OR " & _
                                "(tblDeal.DealType_FK=2 AND tblDeal.ApprovalStatus=3) OR " & _
                                "(PropertyRelatedSalespeopleABookUC_FK IN (" & UserUCs & ")) OR " & _
                                "(ISNULL(tblDeal.Deleted, 0)=0 AND DealRelatedSalespeopleABookUniqueCode_FK IN (" & UserUCs & ")) OR (tblDeal.DealType_FK=1) OR (tblDeal.DealType_FK=3))"
                End If
            End If

            If WhereIn <> "" Then
                sqlwhere &= " AND P.PropertyUC IN (" & WhereIn & ")"
            End If

            ' This branch joins tblDeal and the alias DS just as the security branch does. The
            ' OnlyMyProperties = False test above keeps the two from entering the same query.
            If OnlyMyProperties Then
                sqlselect &= " LEFT JOIN tblPropertyRelatedSalespeople PS ON PS.PropertyRelatedSalespeoplePropertyUC_FK = P.PropertyUC LEFT JOIN tblDeal ON tblDeal.PropertyUC_FK = P.PropertyUC LEFT JOIN tblDealRelatedSalespeople DS ON DS.DealRelatedSalespeopleDealUC_FK = tblDeal.DealUC"
                sqlwhere &= " AND (PS.PropertyRelatedSalespeopleABookUC_FK IN (" & UserUCs & _
                            ") OR (ISNULL(tblDeal.Deleted, 0)=0 AND DS.DealRelatedSalespeopleABookUniqueCode_FK IN ( " & UserUCs & ")))"
            End If

            If extrajoin <> "" Then
                sqlselect &= " " & extrajoin
            End If

            ' The caller's filter is put in parentheses so an OR inside it cannot escape the chain
            ' of ANDs.
            If wherefilter <> "" Then
                sqlwhere &= " AND (" & wherefilter & ")"
            End If

            sql = sqlselect & " " & sqlwhere

            ' Example: value column PropertyUC, display Display, basic level and no teams give
            ' SELECT DISTINCT P.PropertyUC AS PropertyUC, P.PropertyFileAsName AS Display FROM
            ' tblProperty P WHERE P.PropertyDeleted = 0 ORDER BY P.PropertyFileAsName.
            If OrderBy <> "" Then
                sql &= " ORDER BY " & OrderBy
            End If

            Return sql

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    Public Enum eUserPropertyAccessLevel
        eCantView
        eReadOnly
        eCanEdit
    End Enum

    ''' <summary>
    ''' The basic level allows editing outright, then the eEditDealsOfOthers right does. Otherwise
    ''' editing needs at least one row from the data layer for these UserUCs and this PropertyUC.
    ''' </summary>
    Public Function CanUserEditProperty(ByVal UserUCs As String, ByVal PropertyUC As Integer) As Boolean

        If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            Return True
        End If

        Dim dt As DataTable
        Dim bl As New SRBLUserSecurity

        If bl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditDealsOfOthers) Then
            Return True
        End If
        dt = objProperty.CanUserEditProperty(UserUCs, PropertyUC)
        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function

    Public Function CanUserViewProperty(ByVal UserUCs As String, ByVal PropertyUC As Integer) As Boolean

        Dim bl As New SRBLUserSecurity
        ' Any one of the view-others right, an empty UserUCs or the basic level grants access. Or
        ' does not short-circuit, so HasSecurityRight always runs.
        If bl.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewPropertiesofOthers) Or (UserUCs = "") Or ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            Return True
        End If

        Dim dt As DataTable
        dt = objProperty.CanUserViewProperty(UserUCs, PropertyUC)
        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False

    End Function

    Public Function GetStatusOrder(ByVal UniqueCode As Integer) As String
        Return objProperty.GetStatusOrder(UniqueCode)
    End Function

    Public Function GetPackageTotals(ByVal packagepropuc As Long) As DataTable
        Return objProperty.GetPackageTotals(packagepropuc)
    End Function

    Public Function GetPropertyTypeMode(ByVal uc As Long) As ZallaLix.GlobalFunctions.ePropertyTypeMode
        Return objProperty.GetPropertyTypeMode(uc)
    End Function

    Public Function RemovePropertyFromPackage(ByVal propuc As Long) As Boolean
        Return objProperty.RemovePropertyFromPackage(propuc)
    End Function

    Public Function GetPropertiesInPackage(ByVal packageuc As Long) As DataTable
        Return objProperty.GetPropertiesInPackage(packageuc)
    End Function

    Public Function GetPackageIETotals(ByVal packageuc As Long) As DataTable
        Return objProperty.GetPackageIETotals(packageuc)
    End Function

    Public Function GetPropertyDataControlInfo(ByVal propertyuc As Long) As DataTable
        Return objProperty.GetPropertyDataControlInfo(propertyuc)
    End Function

End Class
