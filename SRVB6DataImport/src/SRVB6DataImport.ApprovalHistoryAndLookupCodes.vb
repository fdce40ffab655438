Option Strict Off
Option Explicit On 
Imports RalneTo
Imports ZallaLix
Imports FenriLio.Functions
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports FenriLio
Imports FenriLio.Enums
Imports FenriLio.Functions.Dates
Imports FenriLio.Functions.Lead
Imports FenriLio.Functions.DataMapping
Imports FenriLio.Functions.Contact
Imports FenriLio.Functions.SearchPerformance
Imports FenriLio.Functions.StandardDocTemplate
Partial Public Class SRVB6DataImport

    '##################### Approval History Functions - BEGIN ############################
    Private Sub ImportApprovalHistoryOnDeal(ByVal oldpropertyid As Long, ByVal prop As clsProperty)
        '#########################################################
        Dim dealuc As Long
        '**********************************************************
        'Description: Saving approval history
        '**********************************************************
        Dim sqlupdatedeal As String
        '**********************************************************
        Dim casesr As clsDealApproval
        '**********************************************************
        Dim srdadeal As SYSATRADealApproval
        '**********************************************************
        Dim dt As DataTable
        '**********************************************************
        Dim rownum As Integer
        '**********************************************************
        Dim queuecase As Boolean
        '**********************************************************
        'Instantiate the business object
        srdadeal = New SYSATRADealApproval("<database-net-password>", "<database-password>")

        'Extract the deal unique code from the prop object
        If prop.DealFinancingCollection.Count > 0 Then
            ' The deal key comes from the first non-empty collection, checked as financing, then
            ' brokerage, then leasing. If all three are empty, dealuc stays 0 and the updates and
            ' history rows below use DealUC 0.
            dealuc = CLng(prop.DealFinancingCollection.Item(0).DealFinancingDealUC_FK)
        ElseIf prop.DealBrokerageCollection.Count > 0 Then
            dealuc = CLng(prop.DealBrokerageCollection.Item(0).DealBrokerageDealUC_FK)
        ElseIf prop.DealLeasingCollection.Count > 0 Then
            dealuc = CLng(prop.DealLeasingCollection.Item(0).DealLeasingDealUC_FK)
        End If

        'Check if property is approved to be in queue
        If GetBooleanFromString(GetDataFromSql("SELECT Approved FROM Property WHERE PropertyID=" & oldpropertyid)) Then
            'Property is not queued
            'Set the approval status to approved
            sqlupdatedeal = "UPDATE tblDeal SET ApprovalStatus=" & eApprovalStatus.eApp & " WHERE DealUC=" & dealuc
            ' An approved property ends up Approved whatever its history holds. queuecase False
            ' stops Loop 2 from overwriting that status.
            ExecuteSQLNet(sqlupdatedeal)
            queuecase = False
        Else
            'Set the case variable
            queuecase = True
        End If

        'Get all records from ApprovalStatusChanges for the property
        dt = GetDataTable("SELECT * FROM ApprovalStatusChanges WHERE PropertyID=" & oldpropertyid & " ORDER BY [DateTime]")
        ' On an empty history table this loop does not run, and only the status update below
        ' applies.
        For rownum = 0 To dt.Rows.Count - 1
            'Loop 1: Create a new approval history for each record
            casesr = New clsDealApproval

            'Set the User field
            casesr.DealApprovalABookUC_FK = GetSRNetID("Users", CStr(Val(dt.Rows(rownum).Item("Who") & "")), "UniqueCode")
            'Set the Date Time field
            casesr.DealApprovalDateTime = CStr(dt.Rows(rownum).Item("DateTime") & "")
            'Set the DealUC field
            casesr.DealApprovalDealUC_FK = CStr(dealuc)
            'Set the Notes field
            casesr.DealApprovalNotes = CStr(dt.Rows(rownum).Item("Notes") & "")
            'Set the new approval status
            casesr.DealApprovalStatusUC_FK = CStr(GetNewApprovalStatus(Val(dt.Rows(rownum).Item("ApprovalStatusUC") & "")))
            'Save the record
            srdadeal.SaveDealApprovalHistory(casesr)
        Next
        'Loop 2: Update the ApprovalStatus flag on the tblDeal table if the deal is still not approved
        If queuecase Then
            ' The deal needs at least one history row here. The row taken as current is the last
            ' one in DateTime order.
            If dt.Rows.Count - 1 >= 0 Then
                'Update the status with the status from the last row
                sqlupdatedeal = "UPDATE tblDeal SET ApprovalStatus=" & CLng(GetNewApprovalStatus(Val(dt.Rows(dt.Rows.Count - 1).Item("ApprovalStatusUC") & ""))) & " WHERE DealUC=" & dealuc
                ExecuteSQLNet(sqlupdatedeal)
            Else
                'Does not exist any approval history
                sqlupdatedeal = "UPDATE tblDeal SET ApprovalStatus=" & eApprovalStatus.eSub & " WHERE DealUC=" & dealuc
                ' A queued deal with no history at all is marked eSub.
                ExecuteSQLNet(sqlupdatedeal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the old approval codes to eApprovalStatus. For example, 4 becomes eRej and 3 becomes
    ''' eApp. Codes 1 and 5, and any other value including 0, become eSub.
    ''' </summary>
    Private Function GetNewApprovalStatus(ByVal oldstatus As Long) As Long
        Select Case oldstatus
            Case 1, 5
                'Case where you don't know the answer
                Return eApprovalStatus.eSub
            Case 2
                Return eApprovalStatus.eSentBack
            Case 3
                'Case when status is approved
                Return eApprovalStatus.eApp
            Case 4
                'Case when is in queue and adjusted bid
                Return eApprovalStatus.eRej
            Case Else
                'Case where you don't know the answer
                Return eApprovalStatus.eSub
        End Select
    End Function
    '##################### Approval History Functions - END ##############################

    '**********************************************************
    'Procedure:         SetFileAsName
    'Description:       Sets the File As Name
    '**********************************************************
    Private Sub SetFileAsName(ByVal contact As clsAddressBook)
        Dim dt As DataTable
        Dim fileas As String
        Dim names As clsFullName
        'Get the File As Name
        If TypeOf contact Is clsAddressBookIndividual Then
            Dim ind As clsAddressBookIndividual
            ind = CType(contact, clsAddressBookIndividual)
            names = New clsFullName
            names.FirstName = ind.FirstName
            names.LastName = ind.LastName
            names.MiddleName = ind.MiddleName
            names.Suffix = ind.Suffix
            names.Salutation = ind.Salutation
            dt = GetContactIndividualFileAsChoices(names, "")
            ' fileas stays Nothing when no choice comes back. In VB, Nothing = "" is True, so the
            ' next line then falls back to the company name.
            If dt.Rows.Count > 0 Then fileas = CStr(dt.Rows(0).Item("Name"))
            If fileas = "" Then fileas = contact.CompanyName
        Else
            ' Any contact that is not an individual is filed under its company name.
            fileas = contact.CompanyName
        End If
        'Save the  file as
        contact.FileAs = fileas
    End Sub

    ''' <summary>
    ''' Returns only the first column of the first row. With no rows the result is Nothing.
    ''' </summary>
    Private Function SqlGetDuplicateUCMSDE(ByVal sql As String, ByVal ParamArray values() As Object) As String
        '**********************************************************
        'Description: gets duplicate users unique code
        'Parameters: sql - the search criteria
        'Returns: newuc - the unique code of the first record found
        '**********************************************************
        Dim dt As DataTable
        Dim sqlb As SYSATRABase = New SYSATRABase("<database-net-password>", "<database-password>")
        Dim newuc As String

        'Set the sql
        sqlb.SQL = sql
        sqlb.InitializeCommand()
        ' values are the sql's parameters @p0, @p1, ...
        For v As Integer = 0 To values.Length - 1
            sqlb.Command.Parameters.AddWithValue("@p" & v, values(v))
        Next

        'Execute to check duplicates
        dt = sqlb.GetDataTable()

        'Check if record exist
        If dt.Rows.Count > 0 Then
            'Assign the unique code
            newuc = CStr(dt.Rows(0).Item(0))
        End If

        'Dispose table
        dt.Dispose()
        dt = Nothing

        'Clean memory
        sqlb.Dispose()
        sqlb = Nothing

        Return newuc
    End Function

    ''' <summary>
    ''' uc is put into the SQL unquoted, so a string key must arrive already quoted. "''" is treated
    ''' the same as an empty value. Returns Nothing when uc is empty or no row matches.
    ''' </summary>
    Private Function GetSRNetID(ByVal tablename As String, ByVal uc As String, Optional ByVal ucname As String = "UniqueCode") As String
        Dim dt As DataTable
        Dim sql As String
        'This procedure will return the SRNetID based on the uc that was passed.

        If uc = "" Or uc = "''" Then Exit Function

        sql = "SELECT SRNetID FROM " & tablename & " WHERE " & ucname & "=" & uc
        dt = GetDataTable(sql)

        If dt.Rows.Count > 0 Then GetSRNetID = CStr(dt.Rows(0).Item("SRNetID") & "")
        dt.Dispose()
        dt = Nothing
    End Function

    ''' <summary>
    ''' Finds the code of a lookup value in the given table, and inserts a new row when no field
    ''' matches. Returns Nothing for "" or "0". Any failure is rethrown with the last SQL text
    ''' attached.
    ''' </summary>
    Private Function GetUC(ByVal tbl As eLogicalLookupTables, ByVal value As String) As String
        Dim sql As String
        Try
            Dim sqlb As New SYSATRABase("<database-net-password>", "<database-password>")
            Dim insertstr As String
            Dim fields As String
            Dim dt As DataTable
            Dim fieldarray() As String
            Dim fieldvalue As String
            Dim i As Integer
            Dim startuptoucquote As Boolean
            Dim tablename As String
            Dim insertvalues As String
            Dim uc As String
            Dim lengtharray() As String
            Dim lengths As String
            Dim specificvalue As String
            Dim ucname As String
            Dim usesidentity As Boolean
            Dim wherecriteria As String
            If value = "" Or value = "0" Then Exit Function
            tablename = GetTableRealName(tbl)
            fields = GetTableFieldNames(tbl)
            fieldarray = Split(fields, ",")
            ucname = GetTableUCName(tbl)
            startuptoucquote = TableIsUCString(tbl)
            wherecriteria = GetTableWhereClause(tbl)

            'Get fields lengths
            sqlb.FillSchema = True
            ' FillSchema makes each column's MaxLength available. Columns with no length, such as
            ' numeric ones, report -1.
            sqlb.SQL = "SELECT * FROM " & tablename
            sqlb.InitializeCommand()
            dt = sqlb.GetDataTable()
            For i = LBound(fieldarray) To UBound(fieldarray)
                ' Lengths are joined in fieldarray order, so lengtharray(i) always belongs to
                ' fieldarray(i). A name not found in the table fails here.
                lengths &= IIf(lengths = "", "", ",") & dt.Columns.Item(fieldarray(i)).MaxLength
            Next
            sqlb.FillSchema = False
            lengtharray = Split(lengths, ",")

            'First check to see if we can find the record
            For i = LBound(fieldarray) To UBound(fieldarray)
                'Verify if we are testing for the UC field.  This will always be a match
                'based on the VB6 code.  The only exception is for certain fields where
                'the name of the field doesn't include "UC" but is a UC just the same.
                'That's when we don't want to default the value.
                'AND return the 'UC (or PK...they are the same)
                If fieldarray(i) = ucname And startuptoucquote = False Then
                    ' A numeric key is compared by Val. For example, "12" matches code 12, and
                    ' "Bronx" becomes 0.
                    fieldvalue = CStr(Val(value))
                ElseIf Val(lengtharray(i)) = -1 Then
                    'use the uc pass in...This is problematic.
                    'In vb6 they used PK for indexes and depending of section of code they set PK with
                    'the uc code of a different table and if they have a problem they just rely in what section they were working
                    'to fix the problem.  Then they went and generated an id field on the table but never populated it
                    'sadly the id field is the PK.
                    fieldvalue = CStr(Val(value))
                Else
                    'Make sure the value doesn't exceed the field length
                    fieldvalue = Left(value, CInt(Val(lengtharray(i))))
                    fieldvalue = "'" & sqlb.Apostrophe(fieldvalue) & "'"
                End If
                ' The same value is tried against every field in turn, and the first match wins.
                ' For etblCity, "Bronx" is checked as CityUC=0 and then as City='Bronx'. The
                ' status where clause keeps the six status kinds apart.
                sql = "SELECT " & ucname & " AS UC FROM " & tablename & " WHERE " & fieldarray(i) & "=" & fieldvalue & IIf(wherecriteria = "", "", " AND " & wherecriteria)
                sqlb.SQL = sql

                sqlb.InitializeCommand()
                dt = sqlb.GetDataTable()
                ' With Option Strict Off, any non-zero row count counts as True.
                If dt.Rows.Count Then
                    'The value was found so get the uc and get out
                    uc = CStr(dt.Rows(0).Item("UC"))
                    Return uc
                End If
            Next
            'If we got this far the record wasn't found.
            'Insert the new value
            usesidentity = TableUsesIdentity(tbl)
            For i = LBound(fieldarray) To UBound(fieldarray)
                ' When the table uses identity, the UC column is left out of the insert and the
                ' database supplies it.
                If fieldarray(i) <> ucname Or usesidentity = False Then
                    insertstr = insertstr & IIf(insertstr = "", "", ",") & fieldarray(i)
                    ' A column with no length is numeric and gets the value as a number, as
                    ' in the lookup above.
                    If Val(lengtharray(i)) > 0 Then
                        specificvalue = Left(value, CInt(lengtharray(i)))
                    Else
                        specificvalue = CStr(Val(value))
                    End If
                    specificvalue = GetTableFieldCustomFormatValue(tbl, fieldarray(i), specificvalue)
                    If fieldarray(i) = ucname Then
                        If startuptoucquote Then
                            'uc is string and we have already the value
                            uc = specificvalue
                            insertvalues = insertvalues & IIf(insertvalues = "", "", ",") & "'" & sqlb.Apostrophe(specificvalue) & "'"
                        Else
                            ' For numeric keys that are not identity, the next code is fetched
                            ' before the insert. That fetched value is what GetUC returns.
                            uc = sqlb.GetNextUniqueCode(tablename, ucname, "", 0, False)
                            insertvalues = insertvalues & IIf(insertvalues = "", "", ",") & uc
                        End If
                    Else
                        'Just add a value
                        insertvalues = insertvalues & IIf(insertvalues = "", "", ",") & "'" & sqlb.Apostrophe(specificvalue) & "'"
                    End If
                End If
            Next
            ' Called after the column and value lists are complete and before the INSERT text is
            ' built.
            TableAddSpecificFieldValueInfo(tbl, insertstr, insertvalues)
            If usesidentity Then
                'Insert new value
                sql = "INSERT INTO " & tablename & "(" & insertstr & _
                        ") VALUES(" & insertvalues & ");" & _
                        "SELECT @@Identity"
                sqlb.SQL = sql
                sqlb.InitializeCommand()
                dt = sqlb.GetDataTable()
                If dt.Rows.Count > 0 Then
                    ' If no row comes back, uc stays Nothing and the function returns Nothing.
                    uc = CStr(dt.Rows(0).Item(0) & "")
                End If
            Else
                'Insert new value
                sql = "INSERT INTO " & tablename & "(" & insertstr & _
                        ") VALUES(" & insertvalues & ")"
                sqlb.SQL = sql
                sqlb.InitializeCommand()
                ' This path has no result set. uc was already set while the values were built.
                sqlb.ExecuteStoredProcedure()
            End If
            Return uc
        Catch ex As Exception
            ' sql holds the last statement built. It is empty if the failure happened before the
            ' first lookup query.
            Throw New Exception(ex.ToString & " --- SQL: " & sql)
        End Try
    End Function

    ''' <summary>
    ''' Names the key column used in lookups and inserts. A table not listed here returns Nothing.
    ''' </summary>
    Private Function GetTableUCName(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                GetTableUCName = "ABookEntryTypeUC"
            Case eLogicalLookupTables.etblABookLocationType
                GetTableUCName = "ABookLocationTypeUC"
            Case eLogicalLookupTables.etblAppointmentCategories
                GetTableUCName = "AppointmentCategoryUC"
            Case eLogicalLookupTables.etblBorough
                GetTableUCName = "BoroughCode"
            Case eLogicalLookupTables.etblBuildingCode
                GetTableUCName = "BuildingCode"
            Case eLogicalLookupTables.etblCity
                GetTableUCName = "CityUC"
            Case eLogicalLookupTables.etblHouseType
                GetTableUCName = "PropHouseTypeUC"
            Case eLogicalLookupTables.etblLoanTypes
                GetTableUCName = "LoanTypeUC"
            Case eLogicalLookupTables.etblLookupInvestmentType
                GetTableUCName = "LookupInvestmentTypeUC"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                GetTableUCName = "LookupLenderClosingCostUC"
            Case eLogicalLookupTables.etblLookupLenderDocs
                GetTableUCName = "LookupLenderDocsUC"
            Case eLogicalLookupTables.etblLookupLenderIndex
                GetTableUCName = "LookupLenderIndexUC"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                GetTableUCName = "LookupLenderLoanTermUC"
            Case eLogicalLookupTables.etblLookupLenderType
                GetTableUCName = "LookupLenderTypeUC"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                GetTableUCName = "LookupTenantIndustryUC"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                GetTableUCName = "LookupTenantSpaceClassTypeUC"
            Case eLogicalLookupTables.etblMainContactDescriptions
                GetTableUCName = "MainContactDescriptionUC"
            Case eLogicalLookupTables.etblNeighborhood
                GetTableUCName = "NeighborhoodUC"
            Case eLogicalLookupTables.etblPriorities
                GetTableUCName = "PriorityUC"
            Case eLogicalLookupTables.etblPropertyClassification
                GetTableUCName = "PropertyClassificationUC"
            Case eLogicalLookupTables.etblPropertyFacade
                GetTableUCName = "PropFacadeUC"
            Case eLogicalLookupTables.etblPropertySpaceType
                GetTableUCName = "PropSpaceTypeUC"
            Case eLogicalLookupTables.etblPropertyHeat
                GetTableUCName = "PropHeatUC"
            Case eLogicalLookupTables.etblPropertyWaste
                GetTableUCName = "PropWasteUC"
            Case eLogicalLookupTables.etblPropertyWater
                GetTableUCName = "PropWaterUC"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                GetTableUCName = "PropWaterHeatUC"
            Case eLogicalLookupTables.etblState
                GetTableUCName = "StateUC"
            Case eLogicalLookupTables.etblSalespeopleTypes
                GetTableUCName = "SalespeopleTypeUC"
            ' The six status kinds share one table and one StatusUC key. They are told apart only
            ' by GetTableWhereClause.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblLeadStatus
                GetTableUCName = "StatusUC"
            Case eLogicalLookupTables.etblLeadResponseStatus
                GetTableUCName = "LeadResponseStatusUC"
            Case eLogicalLookupTables.etblZipList
                GetTableUCName = "ZipListUC"
            Case eLogicalLookupTables.etblDocTemplateCategories
                GetTableUCName = "DocTemplateCategoryUC"
            Case eLogicalLookupTables.etblExpenseTypes
                GetTableUCName = "ExpenseTypeUC"
            Case eLogicalLookupTables.etblAddIncome
                GetTableUCName = "IncomeTypeUC"
            Case eLogicalLookupTables.etblProcessSchedule
                GetTableUCName = "ProcSchedUC"
            Case eLogicalLookupTables.etblAmort
                GetTableUCName = "AmortUC"
            Case eLogicalLookupTables.etblTerm
                GetTableUCName = "TermUC"
            Case eLogicalLookupTables.etblOptions
                GetTableUCName = "OptionUC"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                GetTableUCName = "PrePaymentPenaltyUC"
            Case eLogicalLookupTables.etblIndexes
                GetTableUCName = "IndexUC"
        End Select
    End Function

    ''' <summary>
    ''' The field list is comma-separated with the key column included. GetUC reads the lengths in
    ''' this same order and tries each field as a match in turn.
    ''' </summary>
    Private Function GetTableFieldNames(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblABookEntryType
                GetTableFieldNames = "ABookEntryTypeUC,ABookEntryTypeDescription"
            Case eLogicalLookupTables.etblABookLocationType
                GetTableFieldNames = "ABookLocationTypeUC,ABookLocationTypeDescription,ABookLocationDefault"
            Case eLogicalLookupTables.etblAppointmentCategories
                GetTableFieldNames = "AppointmentCategoryUC,CategoryName,Description"
            Case eLogicalLookupTables.etblBorough
                GetTableFieldNames = "BoroughCode,BoroughDescription"
            Case eLogicalLookupTables.etblBuildingCode
                GetTableFieldNames = "BuildingCode,BuildingCodeDescription"
            Case eLogicalLookupTables.etblCity
                GetTableFieldNames = "CityUC,City"
            Case eLogicalLookupTables.etblHouseType
                GetTableFieldNames = "PropHouseTypeUC,PropHouseType"
            Case eLogicalLookupTables.etblLoanTypes
                GetTableFieldNames = "LoanTypeUC,LoanTypeDescription"
            Case eLogicalLookupTables.etblNeighborhood
                GetTableFieldNames = "NeighborhoodUC,Neighborhood"
            Case eLogicalLookupTables.etblPriorities
                GetTableFieldNames = "PriorityUC,Priority,PriorityOrder"
            Case eLogicalLookupTables.etblLookupInvestmentType
                GetTableFieldNames = "LookupInvestmentTypeUC,LookupInvestmentTypeName"
            Case eLogicalLookupTables.etblLookupLenderClosingCost
                GetTableFieldNames = "LookupLenderClosingCostUC,LookupLenderClosingCostName"
            Case eLogicalLookupTables.etblLookupLenderDocs
                GetTableFieldNames = "LookupLenderDocsUC,LookupLenderDocsName"
            Case eLogicalLookupTables.etblLookupLenderIndex
                GetTableFieldNames = "LookupLenderIndexUC,LookupLenderIndexName"
            Case eLogicalLookupTables.etblLookupLenderLoanTerm
                GetTableFieldNames = "LookupLenderLoanTermUC,LookupLenderLoanTermName"
            Case eLogicalLookupTables.etblLookupLenderType
                GetTableFieldNames = "LookupLenderTypeUC,LookupLenderTypeName"
            Case eLogicalLookupTables.etblLookupTenantIndustry
                GetTableFieldNames = "LookupTenantIndustryUC,LookupTenantIndustryName"
            Case eLogicalLookupTables.etblLookupTenantSpaceClassType
                GetTableFieldNames = "LookupTenantSpaceClassTypeUC,LookupTenantSpaceClassTypeName"
            Case eLogicalLookupTables.etblMainContactDescriptions
                GetTableFieldNames = "MainContactDescriptionUC,MainContactDescription"
            Case eLogicalLookupTables.etblPropertyClassification
                GetTableFieldNames = "PropertyClassificationUC,PropertyClassificationType,PropertyClassificationIsUnit,PropertyClassTypeUC_FK"
            Case eLogicalLookupTables.etblPropertyFacade
                GetTableFieldNames = "PropFacadeUC,PropFacadeType"
            Case eLogicalLookupTables.etblPropertyHeat
                GetTableFieldNames = "PropHeatUC,PropHeatDescription"
            Case eLogicalLookupTables.etblPropertySpaceType
                GetTableFieldNames = "PropSpaceTypeUC,PropSpaceType"
            Case eLogicalLookupTables.etblPropertyWaste
                GetTableFieldNames = "PropWasteUC,PropWasteDescription"
            Case eLogicalLookupTables.etblPropertyWater
                GetTableFieldNames = "PropWaterUC,PropWaterDescription"
            Case eLogicalLookupTables.etblPropertyWaterHeat
                GetTableFieldNames = "PropWaterHeatUC,PropWaterHeatDescription"
            Case eLogicalLookupTables.etblState
                GetTableFieldNames = "StateUC,StateCode,State"
            Case eLogicalLookupTables.etblSalespeopleTypes
                GetTableFieldNames = "SalespeopleTypeUC,SalespeopleTypeDescription"
            ' Each status lookup compares StatusUC, StatusCode and StatusDescription within its
            ' own StatusType.
            Case eLogicalLookupTables.etblContactStatus, eLogicalLookupTables.etblFinancingDealStatus, eLogicalLookupTables.etblBrokerageDealStatus, eLogicalLookupTables.etblLeasingDealStatus, eLogicalLookupTables.etblQuoteStatus, eLogicalLookupTables.etblLeadStatus
                GetTableFieldNames = "StatusUC,StatusCode,StatusDescription"
            Case eLogicalLookupTables.etblLeadResponseStatus
                GetTableFieldNames = "LeadResponseStatusUC,LeadResponseStatus"
            Case eLogicalLookupTables.etblZipList
                GetTableFieldNames = "ZipListUC,ZipListZip,ZipListCity,ZipListState,ZipListAreaCode,ZipListCountyFIPS,ZipListCounty"
            Case eLogicalLookupTables.etblDocTemplateCategories
                GetTableFieldNames = "DocTemplateCategoryUC,DocTemplateCategoryName"
            Case eLogicalLookupTables.etblExpenseTypes
                GetTableFieldNames = "ExpenseTypeUC,ExpenseTypeName"
            Case eLogicalLookupTables.etblAddIncome
                GetTableFieldNames = "IncomeTypeUC,IncomeTypeName"
            Case eLogicalLookupTables.etblProcessSchedule
                GetTableFieldNames = "ProcSchedUC,ProcSchedTypeEvent"
            Case eLogicalLookupTables.etblAmort
                GetTableFieldNames = "AmortUC,Amort"
            Case eLogicalLookupTables.etblTerm
                GetTableFieldNames = "TermUC,Term"
            Case eLogicalLookupTables.etblOptions
                GetTableFieldNames = "OptionUC,OptionName"
            Case eLogicalLookupTables.etblPrePaymentPenalty
                GetTableFieldNames = "PrePaymentPenaltyUC,PrePaymentPenalty"
            Case eLogicalLookupTables.etblIndexes
                GetTableFieldNames = "IndexUC,IndexName"
        End Select
    End Function

    ''' <summary>
    ''' Only status tables get an extra filter. Every other table returns Nothing, so GetUC adds no
    ''' AND clause.
    ''' </summary>
    Private Function GetTableWhereClause(ByVal tbl As eLogicalLookupTables) As String
        Select Case tbl
            Case eLogicalLookupTables.etblContactStatus
                GetTableWhereClause = "StatusType='Contact'"
            Case eLogicalLookupTables.etblFinancingDealStatus
                GetTableWhereClause = "StatusType='FinancingDeal'"
            Case eLogicalLookupTables.etblBrokerageDealStatus
                GetTableWhereClause = "StatusType='BrokerageDeal'"
            Case eLogicalLookupTables.etblLeasingDealStatus
                GetTableWhereClause = "StatusType='LeasingDeal'"
            Case eLogicalLookupTables.etblLeadStatus
                GetTableWhereClause = "StatusType='Lead'"
            Case eLogicalLookupTables.etblQuoteStatus
                GetTableWhereClause = "StatusType='Quote'"
        End Select
    End Function

    ''' <summary>
    ''' These four tables use string keys. Their key values are quoted in both the lookup and the
    ''' insert, and the value itself becomes the key. All other tables default to False, meaning
    ''' numeric keys.
    ''' </summary>
    Private Function TableIsUCString(ByVal tbl As eLogicalLookupTables) As Boolean
        Select Case tbl
            Case eLogicalLookupTables.etblBorough, eLogicalLookupTables.etblBuildingCode, eLogicalLookupTables.etblABookEntryType, eLogicalLookupTables.etblABookLocationType
                Return True
        End Select
    End Function
End Class
