' Fetches DataSets for property, transaction, rent-roll, deal-by-deal, contact and summary
' reports, and stores named report-criteria records, all through inherited command helpers. The
' report loaders choose a procedure from the report kind. When both the EnableTeams and
' FilterByTeams admin settings are on, they choose a "_Teams" variant instead, and that variant is
' the only one sent @TeamString. Each clsReportCriteria selection becomes a formatted parameter.
' Five of the seven loaders append a note to the shared clsSYSATRAGlobal.strReportsError text when
' the first result table has no rows, and they return the DataSet either way. GetReportCriteria,
' SaveReportCriteria and UpdateReportCriteria move the same criteria fields between the object and
' the database columns, and DeleteReportCriteria removes a record by its key.
Imports System.Data.SqlClient
Imports FenriLio.Functions.DataFormat

''' <summary>
''' Report data access on top of SYSATRABase. Each method sets SQL before calling InitializeCommand,
''' adds its parameters after that call, and then fills or executes. Stored procedure names and
''' parameter names must match the database exactly.
''' </summary>
Public Class SYSATRAReports
    Inherits SYSATRABase

    ''' <summary>
    ''' Hands company and application to SYSATRABase unchanged. SQL and Command are not declared in
    ''' this class, and every method writes SQL before using it. Two calls running at once on one
    ''' instance would therefore overwrite each other's command text.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Sub Dispose()
        'shut down the dbConnection (if existing)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the data for one residential property through a single procedure keyed by property id.
    ''' The DataSet is returned even when it is empty, so callers must check it themselves or read
    ''' strReportsError.
    ''' </summary>
    Public Function loadPropResidentialData(ByVal propertyID As Integer) As DataSet

        Dim ds As New DataSet

        ' The stored procedure name goes into the inherited SQL field. InitializeCommand builds
        ' its command from whatever text that field holds at the moment of the call.
        SQL = "usp_Crystal_PropertyData_Residential"
        InitializeCommand()
        ' The property id is sent as @propID, a 4-byte int. The rent-roll loader calls the same
        ' kind of key @propertyID, so each name must match its own procedure.
        AddParameter("@propID", SqlDbType.Int, 4, propertyID)

        ' The second argument names the filled table. GetReportCriteria later finds its table by
        ' exactly such a name, so the name is how callers locate the rows.
        FillDataSet(ds, "loadPropResidentialData")

        ' Each note starts with a space and is appended, never assigned. Two empty runs in a row
        ' therefore leave " ... no rows. ... no rows." in the shared string, and nothing in this
        ' class clears it.
        If ds Is Nothing Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is Nothing."
        ' Only Tables(0) is counted. A run whose first table is empty gets flagged even if later
        ' tables hold rows, and the flag does not stop the method from returning the DataSet.
        If ds.Tables(0).Rows.Count = 0 Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is empty - no rows."

        Return ds

    End Function

    ''' <summary>
    ''' Loads one deal's transaction data. The user id and salesperson flag let the procedure filter
    ''' by the requesting user.
    ''' </summary>
    Public Function loadTransData(ByVal dealID As Integer, ByVal userID As String, ByVal userIsSalesperson As Boolean) As DataSet

        Dim ds As New DataSet

        SQL = "usp_Crystal_TransactionData"
        InitializeCommand()
        AddParameter("@dealID", SqlDbType.Int, 4, dealID)
        ' The single userID is sent as @userIDs with type Char and size 4. Both the name and the
        ' fixed length must match what the procedure declares.
        AddParameter("@userIDs", SqlDbType.Char, 4, userID)
        ' The Boolean goes in directly as the Bit value. The criteria-based loaders instead pass
        ' their flags through SqlFormatBooleanValue.
        AddParameter("@UserIsSalesperson", SqlDbType.Bit, 1, userIsSalesperson)

        FillDataSet(ds, "loadTransData")

        If ds Is Nothing Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is Nothing."
        If ds.Tables(0).Rows.Count = 0 Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is empty - no rows."

        Return ds

    End Function

    Public Function loadRentRollData(ByVal propertyID As Integer, ByVal userID As String, ByVal userIsSalesperson As Boolean) As DataSet

        Dim ds As New DataSet

        SQL = "usp_Crystal_RentRoll"
        InitializeCommand()
        AddParameter("@propertyID", SqlDbType.Int, 4, propertyID)
        AddParameter("@userIDs", SqlDbType.Char, 4, userID)
        AddParameter("@UserIsSalesperson", SqlDbType.Bit, 1, userIsSalesperson)

        FillDataSet(ds, "loadRentRollData")

        If ds Is Nothing Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is Nothing."
        If ds.Tables(0).Rows.Count = 0 Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is empty - no rows."

        Return ds

    End Function

    ''' <summary>
    ''' Runs the deal-by-deal report in one of three forms picked by reporttype: 1 is the main list,
    ''' 2 is the subreport and 3 is separate sheets. The permission flags and every criteria filter
    ''' are sent as parameters, and the fill uses a long command timeout.
    ''' </summary>
    Public Function loadTransShortData(ByVal pABookUCs As String, ByVal pOnlyMyDeals As Boolean, ByVal pUserids As String, _
                                    ByVal pCanView As Boolean, ByVal pCanApprove As Boolean, _
                                    ByVal pCanViewMyCommissions As Boolean, ByVal pCanViewOthersCommissions As Boolean, _
                                    ByVal pReportCriteria As clsReportCriteria, ByVal reporttype As Integer) As DataSet

        Dim ds As New DataSet

        ' Both settings are strings turned into Booleans by GetBooleanFromString, and both must be
        ' true for a team procedure. For example, EnableTeams true with FilterByTeams false falls
        ' to the Else branch and runs the plain procedure.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
            ' This test repeats the FilterByTeams half of the outer condition, so it is true
            ' whenever execution reaches it.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                ' reporttype maps 1, 2 and 3 to the three team procedures, and any other value
                ' assigns nothing here.
                If reporttype = 1 Then
                    SQL = "usp_Crystal_DealByDeal_Teams"
                ElseIf reporttype = 2 Then
                    SQL = "usp_Crystal_DealByDealSubReport_Teams"
                ElseIf reporttype = 3 Then
                    SQL = "usp_Crystal_DealByDeal_SeparateSheets_Teams"
                End If
            End If
        Else
            ' This is the same mapping without the _Teams suffix. For a reporttype outside 1 to 3,
            ' no assignment happens, and SQL keeps whatever the previous call on this instance
            ' left there.
            If reporttype = 1 Then
                SQL = "usp_Crystal_DealByDeal"
            ElseIf reporttype = 2 Then
                SQL = "usp_Crystal_DealByDealSubReport"
            ElseIf reporttype = 3 Then
                SQL = "usp_Crystal_DealByDeal_SeparateSheets"
            End If
        End If

        ' The command is built only after SQL has been chosen in one of the branches above. Every
        ' AddParameter that follows attaches to this command.
        InitializeCommand()
        ' The address-book code list is limited to 1000 characters. Most other list parameters
        ' here allow 4000.
        AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, GlobalFunctions.SqlFormatCharValue(pABookUCs))
        ' Each Bit parameter in this method goes through SqlFormatBooleanValue with False as its
        ' second argument, the same pattern used for every criteria flag.
        AddParameter("@MyTransactions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pOnlyMyDeals, False))
        AddParameter("@UserIDs", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pUserids))
        AddParameter("@CanView", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanView, False))
        AddParameter("@CanApprove", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanApprove, False))
        AddParameter("@CanViewMyCommissions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanViewMyCommissions, False))
        AddParameter("@CanViewOthersCommissions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanViewOthersCommissions, False))

        'reportCriteria
        AddParameter("@DealTypeString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedDealTypes))
        ' Status code lists are limited to 200 characters.
        AddParameter("@StatusCodeString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatus))
        AddParameter("@StatusCodeChangedToString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatusChangedTo))
        ' Criteria dates are held as strings, which GetReportCriteria fills with CStr.
        ' SqlFormatDateValue turns each string into the SmallDateTime value. These parameters use
        ' the "StatusChanged" names, while loadGeneralDSReport sends the same fields under shorter
        ' names.
        AddParameter("@StatusChangedFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedFromDate))
        AddParameter("@StatusChangedToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedToDate))
        AddParameter("@CurrentStatusChangedFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedFromDate))
        AddParameter("@CurrentStatusChangedToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedToDate))
        AddParameter("@ClassificationString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedTypes))
        AddParameter("@SelectedMainContact", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedMainContact))
        AddParameter("@SelectedSalespeople", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedSalespeople))
        ' Integer criteria go through SqlFormatNumberValue with True and -1, the same call used
        ' for every Int parameter built from a criteria object in this class.
        AddParameter("@SalespeopleVsCommissionSplitters", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(pReportCriteria.SalespeopleVsCommissionSplitters, True, -1))
        AddParameter("@PropHouseTypes", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedPropHouseTypes))
        AddParameter("@WithCommissions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.withCommissions, False))
        AddParameter("@AllSalespeopleSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.AllSalespeopleSelected, False))
        AddParameter("@Banks", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedBanks))
        AddParameter("@ExpectedClosingDateFrom", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.ExpectedClosingDateFrom))
        AddParameter("@ExpectedClosingDateTo", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.ExpectedClosingDateTo))
        AddParameter("@ExpectedClosingDateSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.ExpectedClosingDateSelected, False))
        AddParameter("@Cities", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedCities))
        AddParameter("@States", SqlDbType.VarChar, 2000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStates))

        ' @TeamString is added under the same two-setting condition that picked a _Teams
        ' procedure. Team procedures therefore always get it and plain ones never do, and changing
        ' one test without the other breaks that pairing.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                ' The team list comes from FenriLio.PublicVariables.MyTeams and not from the
                ' criteria object, so it reflects the session's own teams.
                AddParameter("@TeamString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(FenriLio.PublicVariables.MyTeams))
            End If
        End If

        ' The timeout is set on the command that InitializeCommand created, so it has to come
        ' after that call. The string "600" is converted implicitly to 600 seconds, which is ten
        ' minutes instead of the ADO.NET default of 30 seconds.
        Command.CommandTimeout = "600"
        ' Each reporttype fills a table with its own name, and callers find the result by that
        ' name.
        If reporttype = 1 Then
            FillDataSet(ds, "Crystal_DealByDeal")
        ElseIf reporttype = 2 Then
            FillDataSet(ds, "Crystal_DealByDealSubReport")
        ElseIf reporttype = 3 Then
            ' @GroupByValue is added only for the separate-sheets form, from SortBy, and before
            ' that form's fill. Forms 1 and 2 never send it.
            AddParameter("@GroupByValue", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.SortBy))
            FillDataSet(ds, "Crystal_DealByDeal_SeparateSheets")
        End If

        ' This is the same empty-result note as in the other loaders, applied to whichever table
        ' the chosen form filled.
        If ds Is Nothing Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is Nothing."
        If ds.Tables(0).Rows.Count = 0 Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is empty - no rows."

        Return ds

    End Function

    ''' <summary>
    ''' Loads up to four photos of one property. Any photo argument left out is sent as 0. There is
    ''' no empty-result check here, so an empty result leaves strReportsError unchanged.
    ''' </summary>
    Public Function loadPhotos(ByVal propertyUC As Integer, Optional ByVal photo1 As Integer = 0, _
                                Optional ByVal photo2 As Integer = 0, Optional ByVal photo3 As Integer = 0, _
                                Optional ByVal photo4 As Integer = 0) As DataSet

        Dim ds As New DataSet

        SQL = "usp_Crystal_PropertyData_Photos"
        InitializeCommand()
        ' All five ids are always sent, including the zero defaults, so the procedure receives one
        ' value for every parameter it declares.
        AddParameter("@photo1", SqlDbType.Int, 4, photo1)
        AddParameter("@photo2", SqlDbType.Int, 4, photo2)
        AddParameter("@photo3", SqlDbType.Int, 4, photo3)
        AddParameter("@photo4", SqlDbType.Int, 4, photo4)
        AddParameter("@propertyUC", SqlDbType.Int, 4, propertyUC)

        ' The table is named "images", the same name loadLogo uses, so callers read either result
        ' the same way.
        FillDataSet(ds, "images")

        Return ds

    End Function

    ''' <summary>
    ''' Returns the path and location flags of documents that match a table id and a use type. The
    ''' integers are written into the query text instead of being added as parameters. For example,
    ''' logoTableEnum 3 and DocumentUseType 5 give "WHERE DocumentTableUC_FK=3 AND DocumentType = 2
    ''' AND DocumentUseTypeUC = 5 AND DocumentDeleted = 0".
    ''' </summary>
    Public Function loadLogo(ByVal logoTableEnum As Integer, ByVal DocumentUseType As Integer) As DataSet

        Dim ds As New DataSet

        ' The inner join keeps only documents whose use-type key exists in tblDocumentUseType, and
        ' rows with DocumentDeleted not 0 are left out.
        SQL = "SELECT DocumentPath, DocumentIsLinkToComputer, DocumentLocationChosenByUser " & _
              " FROM tblDocuments INNER JOIN dbo.tblDocumentUseType ON DocumentUseTypeUC = DocumentUseType_FK " & _
              " WHERE DocumentTableUC_FK=" & logoTableEnum & " AND DocumentType = 2" & _
              " AND DocumentUseTypeUC = " & DocumentUseType & " AND DocumentDeleted = 0 "
        ' No AddParameter follows, because every value is already inside the SQL text.
        InitializeCommand()

        ' Like loadPhotos, this skips the empty-result note, so a missing logo shows up only as an
        ' empty table.
        FillDataSet(ds, "images")

        Return ds

    End Function

    ''' <summary>
    ''' Routes a report run by pReportCriteria.ReportName into four groups: property and summary
    ''' reports, residential lists, contact lists, and single contact info. Each group has its own
    ''' procedure names and parameter set. The optional permission flags default to True, so a
    ''' caller that omits them sends full view rights.
    ''' </summary>
    Public Function loadGeneralDSReport(ByVal pReportCriteria As clsReportCriteria, _
                                            Optional ByVal pABookUCs As String = "", _
                                            Optional ByVal pOnlyMyDeals As Boolean = False, Optional ByVal pUserids As String = "", _
                                            Optional ByVal pCanView As Boolean = True, Optional ByVal pCanApprove As Boolean = True, _
                                            Optional ByVal pCanViewMyCommissions As Boolean = True, _
                                            Optional ByVal pCanViewOthersCommissions As Boolean = True, _
                                            Optional ByVal pCanPrintContactsOfOthers As Boolean = True) As DataSet

        Dim ds As New DataSet

        ' The first group covers five report names. They share one base parameter list, and the
        ' summary kinds get extra parameters just before their fill.
        If pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort _
        Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong _
        Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary _
        Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eStatusSummary Then
            ' Team variants are picked only when both settings are true, as in loadTransShortData.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                ' This repeats the FilterByTeams test from the line above, so it is true whenever
                ' reached.
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    ' Each of the five report names maps to its own _Teams procedure.
                    If pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort Then
                        SQL = "usp_Crystal_Property_TransactionData_Teams"
                    ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong Then
                        SQL = "usp_Crystal_Property_TransactionDataLong_Teams"
                    ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary Then
                        SQL = "usp_Crystal_SalespersonSummary_Teams"
                    ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Then
                        SQL = "usp_Crystal_AcquisitionPipeline_Teams"
                    ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eStatusSummary Then
                        SQL = "usp_Crystal_StatusSummary_Teams"
                    End If
                End If
            Else
                ' These are the plain procedures for the same five report names.
                If pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort Then
                    SQL = "usp_Crystal_Property_TransactionData"
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong Then
                    SQL = "usp_Crystal_Property_TransactionDataLong"
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary Then
                    SQL = "usp_Crystal_SalespersonSummary"
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Then
                    SQL = "usp_Crystal_AcquisitionPipeline"
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eStatusSummary Then
                    SQL = "usp_Crystal_StatusSummary"
                End If
            End If

            ' The command is built once for whichever of the five procedures was chosen.
            InitializeCommand()

            ' @TeamString follows the same two-setting test as the procedure choice, so only
            ' _Teams procedures receive it.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    AddParameter("@TeamString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(FenriLio.PublicVariables.MyTeams))
                End If
            End If

            ' This block goes to every report in the group. @CanViewMyCommissions and
            ' @CanViewOthersCommissions are not in it; they are added only for the summary kinds
            ' below.
            AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, GlobalFunctions.SqlFormatCharValue(pABookUCs))
            AddParameter("@MyTransactions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pOnlyMyDeals, False))
            AddParameter("@UserIDs", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pUserids))
            AddParameter("@CanView", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanView, False))
            AddParameter("@CanApprove", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanApprove, False))

            'reportCriteria
            AddParameter("@DealTypeString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedDealTypes))
            AddParameter("@StatusCodeString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatus))
            AddParameter("@StatusCodeChangedToString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatusChangedTo))
            ' Here the status dates are named @StatusFromDate, @StatusToDate,
            ' @CurrentStatusFromDate and @CurrentStatusToDate. The deal-by-deal procedures use
            ' longer names for the same criteria fields.
            AddParameter("@StatusFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedFromDate))
            AddParameter("@StatusToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedToDate))
            AddParameter("@CurrentStatusFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedFromDate))
            AddParameter("@CurrentStatusToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedToDate))
            AddParameter("@ClassificationString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedTypes))
            AddParameter("@SelectedMainContact", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedMainContact))
            AddParameter("@SelectedSalespeople", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedSalespeople))
            ' In this group @AllSalespeopleSelected comes before
            ' @SalespeopleVsCommissionSplitters, which is the reverse of loadTransShortData, but
            ' it carries the same values.
            AddParameter("@AllSalespeopleSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.AllSalespeopleSelected, False))
            AddParameter("@SalespeopleVsCommissionSplitters", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(pReportCriteria.SalespeopleVsCommissionSplitters, True, -1))
            AddParameter("@PropHouseTypes", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedPropHouseTypes))

            ' Cities and states are sent to all five reports in this group.
            AddParameter("@Cities", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedCities))
            AddParameter("@States", SqlDbType.VarChar, 2000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStates))
            ' Only the acquisition pipeline procedure takes the DealTeam and Divisions flags.
            If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Then
                AddParameter("@DealTeam", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.DealTeam, False))
                AddParameter("@Divisions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.Divisions, False))
            End If
            ' Property short and long add @IncludeRentRollUnits, taken from the
            ' PropertyUnitsVisibleOnMainScreen admin setting and not from the criteria.
            If pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort Then
                AddParameter("@IncludeRentRollUnits", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen), False))
            End If

            ' The property reports fill right away. They never receive the commission, bank or
            ' expected-closing parameters added in the summary branch below.
            If pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort Then
                FillDataSet(ds, "Crystal_Property_TransactionData")
            ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong Then
                FillDataSet(ds, "Crystal_Property_TransactionDataLong")
            ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary _
            Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eStatusSummary Then
                ' These parameters are added after the fill target is chosen but before
                ' FillDataSet. Salesperson summary, acquisition pipeline and status summary all
                ' receive the commission flags, banks and expected-closing dates.
                AddParameter("@CanViewMyCommissions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanViewMyCommissions, False))
                AddParameter("@CanViewOthersCommissions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanViewOthersCommissions, False))
                AddParameter("@Banks", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedBanks))
                AddParameter("@ExpectedClosingDateFrom", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.ExpectedClosingDateFrom))
                AddParameter("@ExpectedClosingDateTo", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.ExpectedClosingDateTo))
                AddParameter("@ExpectedClosingDateSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.ExpectedClosingDateSelected, False))
                ' Each summary kind fills a table named for its procedure.
                If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eAcquisitionPipeline Then
                    FillDataSet(ds, "Crystal_AcquisitionPipeline")
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eSalespersonSummary Then
                    FillDataSet(ds, "Crystal_SalespersonSummary")
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eStatusSummary Then
                    FillDataSet(ds, "Crystal_StatusSummary")
                End If

            End If


        ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyShort _
        Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyLong Then
            ' For the residential lists, the short name selects the ...ListShort procedure and any
            ' other name in this branch selects the long one.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyShort Then
                        SQL = "usp_Crystal_PropertyData_ResidentialListShort_Teams"
                    Else
                        SQL = "usp_Crystal_PropertyData_ResidentialList_Teams"
                    End If
                End If
            Else
                If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyShort Then
                    SQL = "usp_Crystal_PropertyData_ResidentialListShort"
                Else
                    SQL = "usp_Crystal_PropertyData_ResidentialList"
                End If
            End If

            ' The command is built for the residential procedure chosen above.
            InitializeCommand()

            ' @TeamString is again added only when the _Teams procedure was chosen.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    AddParameter("@TeamString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(FenriLio.PublicVariables.MyTeams))
                End If
            End If
            ' The residential branch sends no @MyTransactions, @DealTypeString, commission flags,
            ' banks or expected-closing dates, so pOnlyMyDeals has no effect for these reports.
            AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, GlobalFunctions.SqlFormatCharValue(pABookUCs))
            AddParameter("@UserIDs", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pUserids))
            AddParameter("@CanView", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanView, False))
            AddParameter("@CanApprove", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanApprove, False))

            'reportCriteria
            AddParameter("@StatusCodeString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatus))
            AddParameter("@StatusCodeChangedToString", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatusChangedTo))
            AddParameter("@StatusFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedFromDate))
            AddParameter("@StatusToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.StatusChangedToDate))
            AddParameter("@CurrentStatusFromDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedFromDate))
            AddParameter("@CurrentStatusToDate", SqlDbType.SmallDateTime, 8, GlobalFunctions.SqlFormatDateValue(pReportCriteria.CurrentStatusChangedToDate))
            AddParameter("@ClassificationString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedTypes))
            AddParameter("@SelectedMainContact", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedMainContact))
            AddParameter("@SelectedSalespeople", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedSalespeople))
            AddParameter("@AllSalespeopleSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pReportCriteria.AllSalespeopleSelected, False))
            AddParameter("@PropHouseTypes", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedPropHouseTypes))

            AddParameter("@Cities", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedCities))
            AddParameter("@States", SqlDbType.VarChar, 2000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStates))
            ' Both residential lists always receive @IncludeRentRollUnits from the same admin
            ' setting the property reports use.
            AddParameter("@IncludeRentRollUnits", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen), False))

            ' Short and long fill differently named tables, matching the procedure that ran.
            If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialPropertyShort Then
                FillDataSet(ds, "Crystal_PropertyData_ResidentialListShort")
            Else
                FillDataSet(ds, "Crystal_PropertyData_ResidentialList")
            End If


        ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong Or pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort Then
            ' For the contact lists, the short form's procedure name is singular
            ' ("GetContactShort") and the long form's is plural, and each string must match the
            ' database as written.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) AndAlso FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong Then
                        SQL = "usp_Crystal_GetContactsLong_Teams"
                    ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort Then
                        SQL = "usp_Crystal_GetContactShort_Teams"
                    End If
                End If
            Else
                If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong Then
                    SQL = "usp_Crystal_GetContactsLong"
                ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort Then
                    SQL = "usp_Crystal_GetContactShort"
                End If
            End If

            InitializeCommand()

            If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
                If FenriLio.Functions.DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                    ' The contact team procedures get the same team string as the deal reports.
                    AddParameter("@TeamString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(FenriLio.PublicVariables.MyTeams))
                End If
            End If
            ' Contact reports reuse selectedTypes and selectedStatus under contact-specific names,
            ' @ABookEntryTypeUC and @ABookStatusUC_FK, each limited to 200 characters.
            AddParameter("@ABookEntryTypeUC", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedTypes))
            AddParameter("@ABookStatusUC_FK", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(pReportCriteria.selectedStatus))
            AddParameter("@SelectedUsers", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pReportCriteria.SelectedUsers))
            ' ContactGroupToPrint is formatted as an Int with the same SqlFormatNumberValue
            ' pattern used for other integer criteria.
            AddParameter("@ContactGroupToPrint", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(pReportCriteria.ContactGroupToPrint, True, -1))
            ' pCanPrintContactsOfOthers is read only in this branch, and the other report groups
            ' ignore it.
            AddParameter("@CanPrintOthersContacts", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(pCanPrintContactsOfOthers, False))
            ' The user list that other branches send as @UserIDs goes to the contact procedures as
            ' @UserID.
            AddParameter("@UserID", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(pUserids))

            If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong Then
                FillDataSet(ds, "Crystal_GetContactsLong")
            ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort Then
                FillDataSet(ds, "Crystal_GetContactShort")
            End If

        ElseIf pReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactInfo Then
            ' Contact info has no team variant and takes a single key, IndividualReportUC, as
            ' @ABookUniqueCode.
            SQL = "usp_Crystal_GetContactInfo"
            InitializeCommand()
            AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(pReportCriteria.IndividualReportUC, True, -1))
            FillDataSet(ds, "Crystal_GetContactInfo")
        End If

        ' These checks run after whichever branch filled ds, so every report group gets the same
        ' empty-result notes.
        If ds Is Nothing Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is Nothing."
        If ds.Tables(0).Rows.Count = 0 Then clsSYSATRAGlobal.strReportsError &= " The dataset returned from database is empty - no rows."

        Return ds

    End Function

    ''' <summary>
    ''' Loads one saved criteria record into a new clsReportCriteria. If no row comes back, the
    ''' object is returned with its default values.
    ''' </summary>
    Public Function GetReportCriteria(ByVal ReportCriteriaUC As Integer) As clsReportCriteria
        Dim ds As New DataSet
        Dim dtReportCriteria As DataTable
        ' Inside this method the name clsReportCriteria refers to this local instance, so members
        ' are set on the object rather than on the type.
        Dim clsReportCriteria As New clsReportCriteria

        SQL = "usp_GetReportCriteria"
        InitializeCommand()
        AddParameter("@ReportCriteriaUC", SqlDbType.Int, 4, ReportCriteriaUC)
        ' The table is named after the procedure so that the next line can find it by that name.
        FillDataSet(ds, "usp_GetReportCriteria")
        ' Only Rows(0) is read, so if the procedure returns several rows, the rest are ignored.
        dtReportCriteria = ds.Tables("usp_GetReportCriteria")
        ' With zero rows, the whole mapping is skipped and the fresh default object is returned.
        If dtReportCriteria.Rows.Count > 0 Then
            ' Appending "" turns a DBNull into "" and any other value into its text before
            ' conversion. For example, 42 becomes "42" and then 42. The columns read with CInt or
            ' CBool and no IsDBNull test must hold a value, because a NULL there becomes "" before
            ' the conversion.
            clsReportCriteria.ReportCriteriaUC = CInt(dtReportCriteria.Rows(0).Item("ReportCriteriaUC") & "")
            clsReportCriteria.ReportCriteriaName = CStr(dtReportCriteria.Rows(0).Item("ReportCriteriaName") & "")
            ' The stored ReportId integer becomes ReportName, the reverse of CInt(ReportName) in
            ' the save and update methods.
            clsReportCriteria.ReportName = CInt(dtReportCriteria.Rows(0).Item("ReportId") & "")
            clsReportCriteria.TabSet = CStr(dtReportCriteria.Rows(0).Item("ReportTabSet") & "")
            clsReportCriteria.reportMode = CInt(dtReportCriteria.Rows(0).Item("reportMode") & "")
            clsReportCriteria.reportType = CInt(dtReportCriteria.Rows(0).Item("reportType") & "")
            clsReportCriteria.selectedStatus = CStr(dtReportCriteria.Rows(0).Item("ReportSelectStatus") & "")
            clsReportCriteria.selectedTypes = CStr(dtReportCriteria.Rows(0).Item("ReportSelectTypes") & "")

            ' These three flags are guarded with IsDBNull, so a NULL column leaves the object's
            ' default in place instead of being converted.
            If Not IsDBNull(dtReportCriteria.Rows(0).Item("ReportBrokerageSelected")) Then clsReportCriteria.brokerageSelected = CBool(dtReportCriteria.Rows(0).Item("ReportBrokerageSelected") & "")
            If Not IsDBNull(dtReportCriteria.Rows(0).Item("ReportFinancingSelected")) Then clsReportCriteria.financingSelected = CBool(dtReportCriteria.Rows(0).Item("ReportFinancingSelected") & "")
            If Not IsDBNull(dtReportCriteria.Rows(0).Item("ReportLeasingSelected")) Then clsReportCriteria.leasingSelected = CBool(dtReportCriteria.Rows(0).Item("ReportLeasingSelected") & "")
            clsReportCriteria.selectedDealTypes = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedDealTypes") & "")
            clsReportCriteria.printOption = CInt(dtReportCriteria.Rows(0).Item("ReportPrintOption") & "")
            clsReportCriteria.SortBy = CStr(dtReportCriteria.Rows(0).Item("ReportSortBy") & "")
            clsReportCriteria.isResidential = CBool(dtReportCriteria.Rows(0).Item("ReportIsResidential") & "")
            clsReportCriteria.selectedPhotos = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedPhotos") & "")
            clsReportCriteria.selectedStatusChangedTo = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedStatusChangeTo") & "")
            ' Dates stay strings, and a NULL date column becomes "". The loaders later pass these
            ' strings through SqlFormatDateValue.
            clsReportCriteria.StatusChangedFromDate = CStr(dtReportCriteria.Rows(0).Item("ReportStatusChangedFromDate") & "")
            ' The column name is ReportStatusChangeToDate, without a "d", and it must match the
            ' result set exactly.
            clsReportCriteria.StatusChangedToDate = CStr(dtReportCriteria.Rows(0).Item("ReportStatusChangeToDate") & "")

            clsReportCriteria.selectedSalespeople = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedSalespeople") & "")
            clsReportCriteria.AllSalespeopleSelected = CBool(dtReportCriteria.Rows(0).Item("ReportAllSalespeopleSelected") & "")
            clsReportCriteria.SalespeopleVsCommissionSplitters = CInt(dtReportCriteria.Rows(0).Item("ReportSalesVsComm") & "")
            clsReportCriteria.selectedMainContact = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedMainContact") & "")
            clsReportCriteria.selectedPropHouseTypes = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedPropHouseTypes") & "")
            clsReportCriteria.withCommissions = CBool(dtReportCriteria.Rows(0).Item("ReportWithComm") & "")
            clsReportCriteria.selectedBanks = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedBanks") & "")
            clsReportCriteria.ExpectedClosingDateFrom = CStr(dtReportCriteria.Rows(0).Item("ReportExpectedClosingDateFrom") & "")
            clsReportCriteria.ExpectedClosingDateTo = CStr(dtReportCriteria.Rows(0).Item("ReportExpectedClosingDateTo") & "")

            clsReportCriteria.ExpectedClosingDateSelected = CBool(dtReportCriteria.Rows(0).Item("ReportExpectedClosingDateSelected") & "")
            clsReportCriteria.selectedCities = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedCities") & "")
            clsReportCriteria.selectedStates = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedStates") & "")

            clsReportCriteria.DealTeam = CBool(dtReportCriteria.Rows(0).Item("ReportDealTeam") & "")
            clsReportCriteria.Divisions = CBool(dtReportCriteria.Rows(0).Item("ReportDivisions") & "")

            clsReportCriteria.CurrentStatusChangedFromDate = CStr(dtReportCriteria.Rows(0).Item("ReportCurrentStatusChangedFromDate") & "")
            clsReportCriteria.CurrentStatusChangedToDate = CStr(dtReportCriteria.Rows(0).Item("ReportCurrentStatusChangedToDate") & "")

            clsReportCriteria.SelectedUsers = CStr(dtReportCriteria.Rows(0).Item("ReportSelectedUsers") & "")
            ' No explicit conversion is applied. The text is converted implicitly to whatever type
            ' ContactGroupToPrint has.
            clsReportCriteria.ContactGroupToPrint = dtReportCriteria.Rows(0).Item("ReportContactGroupToPrint") & ""
            ' separateSheets is read last and matches the @ReportSeparateSheets parameter that
            ' both save and update send.
            clsReportCriteria.separateSheets = CBool(dtReportCriteria.Rows(0).Item("ReportSeparateSheets") & "")

        End If
        ' The same object is returned whether it was filled or left at its defaults, so callers
        ' cannot tell "not found" apart except by its fields.
        Return clsReportCriteria
    End Function

    ''' <summary>
    ''' Inserts a new criteria record. It takes the next key from GetNextUniqueCode for
    ''' tblReportCriteria.ReportCriteriaUC and writes that key into the caller's object. The
    ''' parameter list matches UpdateReportCriteria one for one.
    ''' </summary>
    Public Function SaveReportCriteria(ByVal ReportCriteria As clsReportCriteria) As Boolean
        Dim Success As Boolean, NextUniqueId As Long
        NextUniqueId = GetNextUniqueCode("tblReportCriteria", "ReportCriteriaUC", "", 0, False)
        ' The key is stored on the passed object before the parameters are built. That way
        ' @ReportCriteriaUC carries the new key, and the caller keeps it for later updates or
        ' deletes.
        ReportCriteria.ReportCriteriaUC = NextUniqueId
        SQL = "usp_SaveReportCriteria"
        InitializeCommand()

        AddParameter("@ReportCriteriaUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.ReportCriteriaUC, True, -1))
        AddParameter("@ReportCriteriaName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(ReportCriteria.ReportCriteriaName))
        ' The owner is always the current session user, read from PublicVariables.CurrentUser and
        ' not from the criteria object.
        AddParameter("@ReportUserId_FK", SqlDbType.VarChar, 100, Global.ZallaLix.Global.PublicVariables.CurrentUser.UserID)
        ' ReportName is cast to its integer value for @ReportId, which GetReportCriteria turns
        ' back into the enum.
        AddParameter("@ReportId", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.ReportName), True, -1))
        AddParameter("@ReportTabSet", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(ReportCriteria.TabSet))
        AddParameter("@ReportMode", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.reportMode), True, -1))
        AddParameter("@ReportType", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.reportType), True, -1))
        AddParameter("@ReportSelectStatus", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStatus))
        AddParameter("@ReportSelectTypes", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedTypes))

        AddParameter("@ReportBrokerageSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.brokerageSelected, False))
        AddParameter("@ReportFinancingSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.financingSelected, False))
        AddParameter("@ReportLeasingSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.leasingSelected, False))
        AddParameter("@ReportSelectedDealTypes", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedDealTypes))

        AddParameter("@ReportPrintOption", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.printOption), True, -1))
        AddParameter("@ReportSortBy", SqlDbType.VarChar, 300, GlobalFunctions.SqlFormatCharValue(ReportCriteria.SortBy))
        AddParameter("@ReportIsResidential", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.isResidential, False))

        AddParameter("@ReportSelectedPhotos", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedPhotos))
        AddParameter("@ReportSelectedStatusChangeTo", SqlDbType.VarChar, 300, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStatusChangedTo))
        ' Saved dates use DateTime parameters, while the report loaders send the same fields as
        ' SmallDateTime.
        AddParameter("@ReportStatusChangedFromDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.StatusChangedFromDate))
        AddParameter("@ReportStatusChangeToDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.StatusChangedToDate))

        AddParameter("@ReportSelectedSalespeople", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedSalespeople))
        AddParameter("@ReportAllSalespeopleSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.AllSalespeopleSelected, False))
        ' SalespeopleVsCommissionSplitters is saved under the shorter column parameter name
        ' @ReportSalesVsComm, the name GetReportCriteria reads back as ReportSalesVsComm.
        AddParameter("@ReportSalesVsComm", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.SalespeopleVsCommissionSplitters, True, -1))
        AddParameter("@ReportSelectedMainContact", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedMainContact))
        AddParameter("@ReportSelectedPropHouseTypes", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedPropHouseTypes))
        AddParameter("@ReportWithComm", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.withCommissions, False))

        AddParameter("@ReportSelectedBanks", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedBanks))
        AddParameter("@ReportExpectedClosingDateFrom", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.ExpectedClosingDateFrom))
        AddParameter("@ReportExpectedClosingDateTo", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.ExpectedClosingDateTo))
        AddParameter("@ReportExpectedClosingDateSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.ExpectedClosingDateSelected, False))
        AddParameter("@ReportSelectedCities", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedCities))
        AddParameter("@ReportSelectedStates", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStates))

        AddParameter("@ReportDealTeam", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.DealTeam, False))
        AddParameter("@ReportDivisions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.Divisions, False))

        AddParameter("@ReportCurrentStatusChangedFromDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.CurrentStatusChangedFromDate))
        AddParameter("@ReportCurrentStatusChangedToDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.CurrentStatusChangedToDate))
        AddParameter("@ReportSelectedUsers", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.SelectedUsers))
        ' ContactGroupToPrint goes through SqlFormatNumberValue like the other integer fields.
        AddParameter("@ReportContactGroupToPrint", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.ContactGroupToPrint, True, -1))

        'Contacts Report
        AddParameter("@ReportSeparateSheets", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.separateSheets, False))

        ' Nothing is read back from the procedure. The only result is that the call returned.
        ExecuteStoredProcedure()
        ' Success becomes True whenever ExecuteStoredProcedure returns without throwing, so False
        ' is never returned.
        Success = True

        Return Success
    End Function


    ''' <summary>
    ''' Rewrites an existing record with the same parameters as SaveReportCriteria, keyed by the
    ''' ReportCriteriaUC already on the object, with no new key drawn.
    ''' </summary>
    Public Function UpdateReportCriteria(ByVal ReportCriteria As clsReportCriteria) As Boolean
        SQL = "usp_UpdateReportCriteria"
        InitializeCommand()
        ' The key must be one the object got from SaveReportCriteria or GetReportCriteria; this
        ' method does not check that it exists.
        AddParameter("@ReportCriteriaUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.ReportCriteriaUC, True, -1))
        AddParameter("@ReportCriteriaName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(ReportCriteria.ReportCriteriaName))
        ' The owner column is set to the current user on every update, so whoever edits a record
        ' also becomes its owner.
        AddParameter("@ReportUserId_FK", SqlDbType.VarChar, 100, Global.ZallaLix.Global.PublicVariables.CurrentUser.UserID)
        AddParameter("@ReportId", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.ReportName), True, -1))
        AddParameter("@ReportTabSet", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(ReportCriteria.TabSet))
        AddParameter("@ReportMode", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.reportMode), True, -1))
        AddParameter("@ReportType", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.reportType), True, -1))
        AddParameter("@ReportSelectStatus", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStatus))
        AddParameter("@ReportSelectTypes", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedTypes))

        AddParameter("@ReportBrokerageSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.brokerageSelected, False))
        AddParameter("@ReportFinancingSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.financingSelected, False))
        AddParameter("@ReportLeasingSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.leasingSelected, False))
        AddParameter("@ReportSelectedDealTypes", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedDealTypes))

        AddParameter("@ReportPrintOption", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CInt(ReportCriteria.printOption), True, -1))
        AddParameter("@ReportSortBy", SqlDbType.VarChar, 300, GlobalFunctions.SqlFormatCharValue(ReportCriteria.SortBy))
        AddParameter("@ReportIsResidential", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.isResidential, False))

        AddParameter("@ReportSelectedPhotos", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedPhotos))
        AddParameter("@ReportSelectedStatusChangeTo", SqlDbType.VarChar, 300, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStatusChangedTo))
        AddParameter("@ReportStatusChangedFromDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.StatusChangedFromDate))
        AddParameter("@ReportStatusChangeToDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.StatusChangedToDate))

        AddParameter("@ReportSelectedSalespeople", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedSalespeople))
        AddParameter("@ReportAllSalespeopleSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.AllSalespeopleSelected, False))
        AddParameter("@ReportSalesVsComm", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.SalespeopleVsCommissionSplitters, True, -1))
        AddParameter("@ReportSelectedMainContact", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedMainContact))
        AddParameter("@ReportSelectedPropHouseTypes", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedPropHouseTypes))
        AddParameter("@ReportWithComm", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.withCommissions, False))

        AddParameter("@ReportSelectedBanks", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedBanks))
        AddParameter("@ReportExpectedClosingDateFrom", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.ExpectedClosingDateFrom))
        AddParameter("@ReportExpectedClosingDateTo", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.ExpectedClosingDateTo))
        AddParameter("@ReportExpectedClosingDateSelected", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.ExpectedClosingDateSelected, False))
        AddParameter("@ReportSelectedCities", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedCities))
        AddParameter("@ReportSelectedStates", SqlDbType.VarChar, 200, GlobalFunctions.SqlFormatCharValue(ReportCriteria.selectedStates))


        AddParameter("@ReportDealTeam", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.DealTeam, False))
        AddParameter("@ReportDivisions", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.Divisions, False))
        AddParameter("@ReportCurrentStatusChangedFromDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.CurrentStatusChangedFromDate))
        AddParameter("@ReportCurrentStatusChangedToDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(ReportCriteria.CurrentStatusChangedToDate))

        AddParameter("@ReportSelectedUsers", SqlDbType.VarChar, 500, GlobalFunctions.SqlFormatCharValue(ReportCriteria.SelectedUsers))
        AddParameter("@ReportContactGroupToPrint", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(ReportCriteria.ContactGroupToPrint, True, -1))

        'Contacts Report
        AddParameter("@ReportSeparateSheets", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue(ReportCriteria.separateSheets, False))

        ' As in the save method, no output is read, and the method reports True once the call
        ' returns.
        ExecuteStoredProcedure()
        Return True
    End Function


    ''' <summary>
    ''' Removes one criteria record by key. The key is taken as a Long but sent in a 4-byte Int
    ''' parameter.
    ''' </summary>
    Public Function DeleteReportCriteria(ByVal ReportCriteriaUC As Long) As Boolean
        SQL = "usp_DeleteReportCriteria"
        InitializeCommand()
        ' This uses FenriLio's two-argument SqlFormatNumberValue and not the three-argument
        ' GlobalFunctions one that the other methods use.
        AddParameter("@ReportCriteriaUC", SqlDbType.Int, 4, FenriLio.Functions.DataFormat.SqlFormatNumberValue(ReportCriteriaUC, False))
        ExecuteStoredProcedure()
        ' True is returned whenever execution gets past ExecuteStoredProcedure, whether or not a
        ' row matched the key.
        Return True
    End Function

End Class
