' These helpers support copying records from an old database configuration to a new one, by
' reading lookup values and rewriting child collections before they are saved. GetLookupValue
' turns a lookup unique code into its display text, building a SELECT from per-table mappings such
' as GetTableDisplayFieldName. The Fix routines walk collections in place: they set each row's own
' unique code to 0, stamp spec.NewUserLogin, translate foreign keys through GetNewUC, and set
' MarkToSave. UseConfigInfo switches the active configuration, while GetDataTable and ExecuteSQL
' are given an explicit configuration, so the order of these calls decides which database each
' step reads or writes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DAB = ZallaLix
Imports RES = SRVB6DataImport.My.Resources

Partial Public Class SRToSRDataExport

    ''' <summary>
    ''' Appends extra column names and matching literal values to two parallel comma lists. For
    ''' example, etblQuoteStatus turns fieldlist "A" and valuelist "'x'" into "A,StatusType" and
    ''' "'x','Quote'". An empty list gets no leading comma. City, Neighborhood and unlisted tables
    ''' add nothing, and the result is always True.
    ''' </summary>
    Private Function TableAddSpecificFieldValueInfo(ByVal tbl As eLogicalLookupTables, ByRef fieldlist As String, ByRef valuelist As String) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblCity
            Case eLogicalLookupTables.etblNeighborhood
            Case eLogicalLookupTables.etblContactStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Contact'"
            Case eLogicalLookupTables.etblFinancingDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'FinancingDeal'"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'BrokerageDeal'"
            Case eLogicalLookupTables.etblLeasingDealStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'LeasingDeal'"
            Case eLogicalLookupTables.etblQuoteStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Quote'"
            Case eLogicalLookupTables.etblBidStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Bid'"
            Case eLogicalLookupTables.etblOfferStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Offer'"
            Case eLogicalLookupTables.etblLeadStatus
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "StatusType"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'Lead'"
            Case eLogicalLookupTables.etblLeadResponseStatus
                ' Two columns are added at once, so the value list gets two matching zeros to keep
                ' both lists aligned.
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "LeadResponseStatusShowForFollowup,LeadResponseStatusShowForReturn"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "0,0"
            Case eLogicalLookupTables.etblZipList
                fieldlist = fieldlist & IIf(fieldlist = "", "", ",") & "ZipListPref"
                valuelist = valuelist & IIf(valuelist = "", "", ",") & "'P'"
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns the display text for one lookup row, or Nothing when uc is empty or no row matches.
    ''' configinfo is made the active configuration before the query object is built. Only the first
    ''' matching row is used.
    ''' </summary>
    Private Function GetLookupValue(ByVal configinfo As Global.SRVB6DataImport.[Global].Functions.Config.clsConfigInfo, ByVal tbl As eLogicalLookupTables, ByVal uc As String) As String
        Dim sSQL As String
        Dim dt As DataTable
        Dim UCIsString As Boolean
        Dim DisplayFieldName As String

        UseConfigInfo(configinfo)
        Dim da As New DAB.SYSATRABase("TalneVio LLC", "TalneVio")

        If uc = "" Then Return Nothing

        Dim TableRealName As String = GetTableRealName(tbl)
        Dim TableUCName As String = GetTableUCName(tbl)
        UCIsString = TableIsUCString(tbl)
        DisplayFieldName = GetTableDisplayFieldName(tbl)
        '-- build the select command
        sSQL = "SELECT " & DisplayFieldName & " AS Display FROM " & _
            TableRealName & " WHERE " & _
            TableUCName & "="
        ' String codes are quoted, with apostrophes escaped by da.Apostrophe. Numeric codes are
        ' appended bare, so uc "12" gives a WHERE clause ending in "=12".
        If UCIsString Then
            sSQL = sSQL & "'" & da.Apostrophe(uc) & "'"
        Else
            sSQL = sSQL & uc
        End If
        da.SQL = sSQL
        da.InitializeCommand()
        dt = da.GetDataTable
        If dt.Rows.Count = 0 Then Return Nothing

        '-- get the value
        Return dt.Rows(0).Item("Display")

    End Function

    ''' <summary>
    ''' Maps each logical table to the column shown to users. A table with no Case here falls off
    ''' the end and returns Nothing, because that is the default for a String function. A new lookup
    ''' table needs an entry here for GetLookupValue to work.
    ''' </summary>
    Private Function GetTableDisplayFieldName(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                Return "ABookEntryTypeDescription"
            Case eLogicalLookupTables.etblABookLocationType
                Return "ABookLocationTypeDescription"
            Case eLogicalLookupTables.etblAppointmentCategories
                Return "CategoryName"
            Case eLogicalLookupTables.etblBorough
                Return "BoroughDescription"
            Case eLogicalLookupTables.etblBuildingCode
                Return "BuildingCodeDescription"
            Case eLogicalLookupTables.etblCity
                Return "City"
            Case eLogicalLookupTables.etblHouseType
                Return "PropHouseType"
            Case eLogicalLookupTables.etblLoanTypes
                Return "LoanTypeDescription"
            Case eLogicalLookupTables.etblNeighborhood
                Return "Neighborhood"
            Case eLogicalLookupTables.etblPriorities
                Return "Priority"
            Case eLogicalLookupTables.etblLookupInvestmentType
                Return "LookupInvestmentTypeName"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                Return "LookupLenderClosingCostName"
            Case eLogicalLookupTables.etblLookupLenderDocs
                Return "LookupLenderDocsName"
            Case eLogicalLookupTables.etblLookupLenderIndex
                Return "LookupLenderIndexName"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                Return "LookupLenderLoanTermName"
            Case eLogicalLookupTables.etblLookupLenderType
                Return "LookupLenderTypeName"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                Return "LookupTenantIndustryName"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                Return "LookupTenantSpaceClassTypeName"
            Case eLogicalLookupTables.etblMainContactDescriptions
                Return "MainContactDescription"
            Case eLogicalLookupTables.etblPropertyClassification
                Return "PropertyClassificationType"
            Case eLogicalLookupTables.etblPropertyFacade
                Return "PropFacadeType"
            Case eLogicalLookupTables.etblPropertyHeat
                Return "PropHeatDescription"
            Case eLogicalLookupTables.etblPropertySpaceType
                Return "PropSpaceType"
            Case eLogicalLookupTables.etblPropertyWaste
                Return "PropWasteDescription"
            Case eLogicalLookupTables.etblPropertyWater
                Return "PropWaterDescription"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                Return "PropWaterHeatDescription"
            Case eLogicalLookupTables.etblDivisions
                Return "DivisionType"
            Case eLogicalLookupTables.etblState
                Return "State"
            Case eLogicalLookupTables.etblSalespeopleTypes
                Return "SalespeopleTypeDescription"
            ' These eight status tables all use StatusDescription. They are the same eight for
            ' which TableAddSpecificFieldValueInfo writes a distinct StatusType value.
            Case eLogicalLookupTables.etblContactStatus, _
                eLogicalLookupTables.etblFinancingDealStatus, _
                eLogicalLookupTables.etblBrokerageDealStatus, _
                eLogicalLookupTables.etblLeasingDealStatus, _
                eLogicalLookupTables.etblQuoteStatus, _
                eLogicalLookupTables.etblLeadStatus, _
                eLogicalLookupTables.etblBidStatus, _
                eLogicalLookupTables.etblOfferStatus
                Return "StatusDescription"
            Case eLogicalLookupTables.etblLeadResponseStatus
                Return "LeadResponseStatus"
            Case eLogicalLookupTables.etblZipList
                Return "ZipListZip"

            Case eLogicalLookupTables.etblDocTemplateCategories
                Return "DocTemplateCategoryName"
            Case eLogicalLookupTables.etblExpenseTypes
                Return "ExpenseTypeName"
            Case eLogicalLookupTables.etblAddIncome
                Return "IncomeTypeName"
            Case eLogicalLookupTables.etblProcessSchedule
                Return "ProcSchedTypeEvent"
            Case eLogicalLookupTables.etblAmort
                Return "Amort"
            Case eLogicalLookupTables.etblContactInteractionTypes
                Return "ActivityTypeDescription"
            Case eLogicalLookupTables.etblTerm
                Return "Term"
            Case eLogicalLookupTables.etblOptions
                Return "OptionName"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                Return "PrePaymentPenalty"
            Case eLogicalLookupTables.etblIndexes
                Return "IndexName"
        End Select
    End Function

    ''' <summary>
    ''' True only for the eight status tables. Every other table reaches End Function and gets the
    ''' Boolean default, False.
    ''' </summary>
    Private Function TableUsesIdentity(ByVal tbl As eLogicalLookupTables) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus, _
                eLogicalLookupTables.etblFinancingDealStatus, _
                eLogicalLookupTables.etblBrokerageDealStatus, _
                eLogicalLookupTables.etblLeasingDealStatus, _
                eLogicalLookupTables.etblQuoteStatus, _
                eLogicalLookupTables.etblLeadStatus, _
                eLogicalLookupTables.etblBidStatus, _
                eLogicalLookupTables.etblOfferStatus
                Return True
        End Select
    End Function
    ''' <summary>
    ''' For each attribute, this reads its field definition from the old system and finds a field
    ''' with the same name in the new system. If there is none, it creates the field there, along
    ''' with a copy of its lookup list. The attribute's field foreign key is then pointed at the new
    ''' field's unique code. bl is constructed while the old configuration is active, and cafld
    ''' after switching to the new one; keep that order when adding objects here.
    ''' </summary>
    Private Sub FixCustomAttributeCollection(ByVal cacol As DAB.clsCustomAttributeCollection)

        '-- For each custom attribute in the collection, link it to the corresponding field
        '-- in the new system, matched by the field name

        UseConfigInfo(spec.oldconfiginfo)

        Dim bl As New SRBusinessLogic.SRBLCustomAttributeField
        Dim fld2 As DAB.clsCustomAttributeField
        Dim firstfld As DAB.clsCustomAttributeField
        Dim cafld As SRBusinessLogic.SRBLCustomAttributeField
        Dim dt As DataTable
        Dim c, i As Integer
        Dim newuc As String
        UseConfigInfo(spec.newconfiginfo)
        cafld = New SRBusinessLogic.SRBLCustomAttributeField

        For i = 0 To cacol.Count - 1
            ' Resetting the unique code and setting MarkToSave makes each attribute a new row when
            ' the collection is saved.
            cacol(i).CustomAttributeUC = 0
            cacol(i).MarkToSave = True
            cacol(i).CustomAttributeWhoEnteredUserLogin_FK = spec.NewUserLogin
            ' Only a modifier that is already set is replaced, so an empty modifier stays empty.
            If cacol(i).CustomAttributeWhoModifiedUserLogin_FK <> "" Then _
                cacol(i).CustomAttributeWhoModifiedUserLogin_FK = spec.NewUserLogin

            ' The old field unique code is read through bl, which was created under the old
            ' configuration.
            firstfld = bl.GetCustomAttributeField(CLng(cacol(i).CustomAttributeFieldUC_FK))

            fld2 = cafld.GetCustomAttributeFieldByName(firstfld.CustomAttributeFieldName)
            ' Val of an empty or missing code is 0, so 0 here means no field with this name exists
            ' yet in the new system.
            If Val(fld2.CustomAttributeFieldUC) = 0 Then
                ' Zeroing the unique code makes SaveCustomAttributeField below store the
                ' definition as a new field. The code assigned by that save is read back into
                ' newuc.
                firstfld.CustomAttributeFieldUC = 0
                firstfld.CustomAttributeFieldWhoEntered = spec.NewUserLogin
                If firstfld.CustomAttributeFieldLookupListUC_FK <> "" Then
                    ' The lookup list header is read from the old configuration. If it has
                    ' vanished, the foreign key is cleared so the new field is saved without a
                    ' list.
                    dt = GetDataTable("SELECT * FROM tblCustomAttributeFieldLookupLists WHERE " & _
                        "CustomAttributeFieldLookupListUC=" & firstfld.CustomAttributeFieldLookupListUC_FK, spec.oldconfiginfo)
                    If dt.Rows.Count = 0 Then
                        firstfld.CustomAttributeFieldLookupListUC_FK = ""
                    Else
                        ' The new configuration is made active again before the list logic and
                        ' data-access objects are created, so the list and its items land in the
                        ' new system.
                        UseConfigInfo(spec.newconfiginfo)
                        Dim bl2 As New SRBusinessLogic.SRBLCustomAttributeFieldLookupList
                        Dim da2 As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
                        Dim newlist As New DAB.clsCustomAttributeFieldLookupList
                        Dim newlistuc As Long
                        Dim sSQL As String
                        Dim oldlistuc As String = firstfld.CustomAttributeFieldLookupListUC_FK

                        newlist.CustomAttributeFieldLookupListName = dt.Rows(0).Item("CustomAttributeFieldLookupListName")
                        '--save it
                        bl2.SaveCustomAttributeFieldLookupList(newlist)
                        ' The list's unique code is read only after the save, and the field is
                        ' repointed to the new list.
                        firstfld.CustomAttributeFieldLookupListUC_FK = newlist.CustomAttributeFieldLookupListUC

                        '-- copy data
                        sSQL = "SELECT * FROM tblCustomAttributeFieldLookupListData WHERE " & _
                            "CustomAttributeFieldLookupListUC_FK=" & oldlistuc
                        dt = GetDataTable(sSQL, spec.oldconfiginfo)
                        ' Each old list item gets a fresh unique code from GetNextUniqueCode and
                        ' is inserted under the new list's code. Its name (with apostrophes
                        ' escaped) and its order are kept.
                        For c = 0 To dt.Rows.Count - 1
                            newlistuc = da2.GetNextUniqueCode("tblCustomAttributeFieldLookupListData", _
                                "CustomAttributeFieldLookupListDataUC", _
                                "", _
                                0, False)
                            sSQL = "INSERT INTO tblCustomAttributeFieldLookupListData" & _
                                "(CustomAttributeFieldLookupListDataUC,CustomAttributeFieldLookupListUC_FK," & _
                                "CustomAttributeFieldLookupListDataName,CustomAttributeFieldLookupListDataOrder) " & _
                                "VALUES(" & newlistuc & "," & _
                                newlist.CustomAttributeFieldLookupListUC & ",'" & _
                                FenriLio.Functions.SQLFormat.Apostrophe(dt.Rows(c).Item("CustomAttributeFieldLookupListDataName")) & "'," & _
                                dt.Rows(c).Item("CustomAttributeFieldLookupListDataOrder") & ")"
                            ExecuteSQL(sSQL, spec.newconfiginfo)
                        Next
                    End If
                End If
                cafld.SaveCustomAttributeField(firstfld)
                newuc = firstfld.CustomAttributeFieldUC
            Else
                ' An existing field with the same name is reused as is; no list data is copied.
                newuc = fld2.CustomAttributeFieldUC
            End If
            cacol(i).CustomAttributeFieldUC_FK = newuc
        Next
    End Sub
    ''' <summary>
    ''' Numeric foreign keys are translated through GetNewUC with the type codes shown, and
    ''' non-numeric ones such as empty strings are left alone. The e-mail document link is always
    ''' dropped. Each row is reset so that it saves as new, owned by spec.NewUserLogin.
    ''' </summary>
    Private Sub FixProcSchedCollection(ByVal col As DAB.clsDealProcScheduleCollection)
        Dim cnt As Integer
        For cnt = 0 To col.Count - 1
            If IsNumeric(col(cnt).DealProcScheduleApptUC_FK) Then _
                col(cnt).DealProcScheduleApptUC_FK = GetNewUC(29, col(cnt).DealProcScheduleApptUC_FK)
            If IsNumeric(col(cnt).DealProcScheduleContactUC_FK) Then _
                col(cnt).DealProcScheduleContactUC_FK = GetNewUC(1, col(cnt).DealProcScheduleContactUC_FK)

            col(cnt).DealProcScheduleEMailDocUC_FK = ""

            If IsNumeric(col(cnt).DealProcScheduleToDoUC_FK) Then _
                col(cnt).DealProcScheduleToDoUC_FK = GetNewUC(30, col(cnt).DealProcScheduleToDoUC_FK)

            col(cnt).DealProcScheduleUC = 0
            col(cnt).DealProcScheduleWhoEnteredUserLogin_FK = spec.NewUserLogin
            If col(cnt).DealProcScheduleWhoModifiedUserLogin_FK <> "" Then _
                col(cnt).DealProcScheduleWhoModifiedUserLogin_FK = spec.NewUserLogin
            col(cnt).MarkToSave = True
        Next
    End Sub

    ''' <summary>
    ''' Contacts are remapped first, then the salespeople list is replaced by the new user alone.
    ''' </summary>
    Private Sub FixDeal(ByVal d As DAB.clsDeal)
        FixDealRelatedContactCollection(d.DealRelatedContactCollection)
        FixDealRelatedSalespersonCollection(d.DealRelatedSalespeopleCollection)
    End Sub

    ''' <summary>
    ''' A manual loop is used because RemoveAt shifts later items down. When a contact has no
    ''' mapping, GetNewUC gives an empty code and the row is removed. i then steps back and rows
    ''' shrinks, so the item that moved into slot i is checked next. Example with three items where
    ''' item 1 maps to empty: i goes 0, then 1 (removed, back to 0, rows becomes 1), then 1 again
    ''' for the former item 2, and the loop ends.
    ''' </summary>
    Private Sub FixPropertyRelatedContactCollection(ByVal c As DAB.clsRelatedContactCollection)
        Dim i As Integer
        Dim rows As Long
        rows = c.Count - 1
        i = 0
        Do While i <= rows
            c(i).ContactUniqueCode = GetNewUC(1, c(i).ContactUniqueCode)
            If c(i).ContactUniqueCode = "" Then
                c.RemoveAt(i)
                i = i - 1
                rows = rows - 1
            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Same removal pattern as FixPropertyRelatedContactCollection, applied to deal contacts by
    ''' their address book foreign key.
    ''' </summary>
    Private Sub FixDealRelatedContactCollection(ByVal c As DAB.clsDealRelatedContactCollection)
        Dim i As Integer
        Dim rows As Long
        rows = c.Count - 1
        i = 0
        Do While i <= rows
            c(i).DealRelatedContactsABookUC_FK = GetNewUC(1, c(i).DealRelatedContactsABookUC_FK)
            If c(i).DealRelatedContactsABookUC_FK = "" Then
                c.RemoveAt(i)
                i = i - 1
                rows = rows - 1
            End If
            i = i + 1
        Loop
    End Sub

    ''' <summary>
    ''' All original salespeople are discarded. The collection ends with exactly one entry, which
    ''' links to NewUserABookUC.
    ''' </summary>
    Private Sub FixPropertyRelatedSalespersonCollection(ByVal c As DAB.clsPropertyRelatedSalespeopleCollection)
        Dim r As New DAB.clsPropertyRelatedSalespeople

        '-- replace the collection with just the property owner
        c.Clear()
        r.PropertyRelatedSalespeopleABookUC_FK = NewUserABookUC
        c.Add(r)
    End Sub
    ''' <summary>
    ''' Same as the property version: the result is one entry pointing at NewUserABookUC.
    ''' </summary>
    Private Sub FixDealRelatedSalespersonCollection(ByVal c As DAB.clsDealRelatedSalespeopleCollection)
        Dim r As New DAB.clsDealRelatedSalespeople

        '-- replace the collection with just the file owner
        c.Clear()
        r.DealRelatedSalespeopleABookUniqueCode_FK = NewUserABookUC
        c.Add(r)
    End Sub

    ''' <summary>
    ''' c is ByRef because, when autoentryfromrr is True, the caller's collection is replaced by the
    ''' rent roll that SRBLRentRoll returns for propertyuc, and the passed-in rows are ignored.
    ''' Otherwise each row is reset so it saves as new under spec.NewUserLogin.
    ''' </summary>
    Private Sub FixRentRollCollection(ByVal propertyuc As Long, ByRef c As DAB.clsRentRollCollection, ByVal autoentryfromrr As Boolean)
        If autoentryfromrr = True Then
            c = New SRBusinessLogic.SRBLRentRoll().GetRentRollCollection(propertyuc)
        Else
            Dim i As Integer
            Dim rows As Long
            rows = c.Count - 1
            For i = 0 To rows
                c(i).RentRollUC = 0
                ' Each lookup foreign key that is set is passed to GetLookupReplacementUC with its
                ' matching lookup table. Empty keys are skipped.
                If c(i).RentRollPropertyClassificationUC_FK <> "" Then _
                    GetLookupReplacementUC(c(i).RentRollPropertyClassificationUC_FK, eLogicalLookupTables.etblPropertyClassification)
                If c(i).RentRollPropSpaceTypeUC_FK <> "" Then
                    GetLookupReplacementUC(c(i).RentRollPropSpaceTypeUC_FK, eLogicalLookupTables.etblPropertySpaceType)
                End If
                If c(i).RentRollPropertyUC_FK <> "" Then
                    ' The property link goes through GetNewUC with type code 2.
                    c(i).RentRollPropertyUC_FK = GetNewUC(2, c(i).RentRollPropertyUC_FK)
                End If
                ' The tenant is remapped only when its foreign key is numeric; any other value is
                ' kept as it is.
                If IsNumeric(c(i).RentRollTenantNameUC_FK) Then
                    c(i).RentRollTenantNameUC_FK = GetNewUC(1, c(i).RentRollTenantNameUC_FK)
                End If
                c(i).RentRollWhoEnteredUserLogin_FK = spec.NewUserLogin
                If c(i).RentRollWhoModifiedUserLogin_FK <> "" Then _
                    c(i).RentRollWhoModifiedUserLogin_FK = spec.NewUserLogin
                c(i).MarkToSave = True
            Next
        End If
    End Sub
End Class
