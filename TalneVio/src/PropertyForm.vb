''' <summary>
''' The record window of one property: its address, size, main contact and custom fields, and its rent roll,
''' expenses, other income, closing costs and replacement reserves. The rent roll, expense, income
''' and closing-cost collections are shown as tables; RentRollForm, ExpenseForm, AddIncomeForm,
''' ClosingCostsForm and ReplacementReservesForm edit copies of them and hand them back here. They
''' are written to the property's collections only when the property is saved. The property's
''' brokerage, financing and leasing deals are listed and edited here and saved with it; each opens
''' in the deal window and has its processing schedule (ProcessingScheduleForm) and status history.
''' </summary>
Partial Public Class PropertyForm
    Inherits SRCustomControls.SRForm

#Region "Variables"
    Dim mUniqueCode As Integer
    Dim objProperty As SRBusinessLogic.SRBLProperty
    ''' <summary>
    ''' The loaded property. Only its main row and the financial, rent roll, expense, income,
    ''' closing-cost, transactions and custom field parts are loaded, so a save writes only those.
    ''' </summary>
    Public prop As ZallaLix.clsProperty
    Dim DataLoading As Boolean
    ''' <summary>
    ''' Contact list shared with the rent roll's tenant column and import, refilled by
    ''' RefreshAllContactCombos.
    ''' </summary>
    Public dtContacts As DataTable
    Public rentrollcoldatatable As DataTable
    Public ExpenseColDataTable As DataTable
    Public AddIncomeColDataTable As DataTable
    Public ClosingCostsColDataTable As DataTable
    ''' <summary>
    ''' Column captions of the three expense years (current, one and two years back); they are also
    ''' the column names of ExpenseColDataTable.
    ''' </summary>
    Dim ExpColCurrent As String
    Dim ExpColCurrent1 As String
    Dim ExpColCurrent2 As String
    ''' <summary>
    ''' The property's deals in the order gexDeals lists them (brokerage, financing, leasing); a
    ''' row's Hidden_Index is the deal's place here.
    ''' </summary>
    Dim mDeals As New List(Of ZallaLix.clsDeal)
    Dim DealsDataTable As DataTable
    ''' <summary>
    ''' The deal types (tblDealTypes) and each type's statuses (tblStatus), read once per window.
    ''' </summary>
    Dim dtDealTypes As DataTable
    Dim DealStatusTables As New Dictionary(Of Integer, DataTable)
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        objProperty = New SRBusinessLogic.SRBLProperty
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Read by MainForm.CheckIfOpen to find an open window of the same property.
    ''' </summary>
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property
#End Region

#Region "Startup"
    ''' <summary>
    ''' Reuses an already open window for the same property instead of opening a second one.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal PropertyUC As Long)
        Dim f As PropertyForm

        If TalneVioApp.MainForm.CheckIfOpen(CInt(PropertyUC), f, "PropertyForm") Then
            If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal
            f.BringToFront()
            f.Show()
        Else
            f = New PropertyForm
            f.mUniqueCode = CInt(PropertyUC)
            f.LoadProperty()
            TalneVioApp.MainForm.AddToArray(f)
            f.Show()
        End If
    End Sub

    Private Sub LoadProperty()
        DataLoading = True
        prop = objProperty.GetPropertySimple(mUniqueCode)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eFinancials)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eRentRoll)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eExpense)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eIncome)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eClosingCosts)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eTransactions)
        objProperty.InitializePart(prop, ZallaLix.clsProperty.eParts.eCustomFields)
        fvCustomAttributes.SetupNewControl(FenriLio.Enums.eTables.ePropertyTable, mUniqueCode, {prop.PropertyClassificationUC_FK & ""}, prop.CustomAttributeCollection)

        RefreshAllContactCombos()
        txtFileAsName.Text = prop.PropertyFileAsName & ""
        txtStreetNumber.Text = prop.PropertyStreetNumber & ""
        txtStreetName.Text = prop.PropertyStreetName & ""
        txtCity.Text = prop.PropertyCity & ""
        txtState.Text = prop.PropertyState & ""
        txtZip.Text = prop.PropertyZip & ""
        txtNumSqFt.Value = prop.PropertySqFeet & ""
        txtNumUnits.Value = prop.PropertyNumberTotalUnits & ""
        If Val(prop.PropertyMainContactABookUC_FK & "") <> 0 Then cmbMainContact.SetComboSelectionValue(prop.PropertyMainContactABookUC_FK)
        Me.Text = "Property - " & txtFileAsName.Text

        ' The dialogs compare their totals with these boxes through Val, so each holds a number.
        With prop.PropertyFinancial
            txtAdditionalRentalIncome.Value = CDec(Val(.PropertyFinancialsAdditionalRentalIncome & ""))
            txtOtherIncome.Value = CDec(Val(.PropertyFinancialsOtherIncome & ""))
            txtROIClosingCostDollars.Value = CDec(Val(.PropertyFinancialsROI_ClosingCostDollars & ""))
            txtReplacementReserve.Value = CDec(Val(.PropertyFinancialsReserveExpenses & ""))
        End With

        rentrollcoldatatable = RentRollToDataTable(prop.RentRollCollection)
        ExpenseColDataTable = ExpensesToDataTable(prop.ExpensesCollection)
        AddIncomeColDataTable = AddIncomeToDataTable(prop.AddIncomeCollection)
        ClosingCostsColDataTable = ClosingCostsToDataTable(prop.ClosingCostsCollection)
        FillGridExWithDataTable(gexRentRoll, rentrollcoldatatable, True, False, True, False, False, False)
        FillGridExValueList(gexRentRoll, "SELECT PropertyClassificationUC as Value, PropertyClassificationType as Display FROM tblPropertyclassification WHERE PropertyClassificationIsUnit = 1", "Unit Type")
        FillGridExWithDataTable(gexExpenses, ExpenseColDataTable, True, False, True, False, False, False)
        txtTotalRentRoll.Value = SumColumn(rentrollcoldatatable, "Annual Rent")
        ' The stored rental income may have been entered in a calculator without a rent roll.
        If (prop.PropertyFinancial.PropertyFinancialsRentalIncome & "") <> "" Then
            txtTotalRentalIncome.Value = CDec(Val(prop.PropertyFinancial.PropertyFinancialsRentalIncome))
        Else
            txtTotalRentalIncome.Value = Val(txtTotalRentRoll.Value & "") + Val(txtAdditionalRentalIncome.Value & "")
        End If
        txtTotalCurrentExpenses.Value = SumColumn(ExpenseColDataTable, ExpColCurrent)
        txtTotalCurrentMinus1Expenses.Value = SumColumn(ExpenseColDataTable, ExpColCurrent1)
        txtTotalCurrentMinus2Expenses.Value = SumColumn(ExpenseColDataTable, ExpColCurrent2)

        ListDeals()

        chkPropertyFinancialMarkToSave.Checked = False
        DataLoading = False
        cmdSave.Enabled = False
    End Sub
#End Region

#Region "Collections to tables and back"
    ''' <summary>
    ''' The column names are the keys RentRollForm and RentRollImportForm use; the second column
    ''' (index 1) holds the unit's own property code, which RentRollForm's link opens.
    ''' </summary>
    Private Function RentRollToDataTable(ByVal col As ZallaLix.clsRentRollCollection) As DataTable
        Dim dt As New DataTable("RentRoll")
        Dim rr As ZallaLix.clsRentRoll
        Dim row As DataRow

        dt.Columns.Add("Hidden_RentRollUC", GetType(String))
        dt.Columns.Add("Hidden_RentRollPropertyUC_FK", GetType(String))
        dt.Columns.Add("Unit No", GetType(String))
        dt.Columns.Add("Unit Type", GetType(String))
        dt.Columns.Add("Tenant", GetType(String))
        dt.Columns.Add("Tenant Name", GetType(String))
        dt.Columns.Add("# Sq Ft", GetType(Decimal))
        dt.Columns.Add("Rooms", GetType(Decimal))
        dt.Columns.Add("Bedrooms", GetType(Decimal))
        dt.Columns.Add("Bathrooms", GetType(Decimal))
        dt.Columns.Add("Start Date", GetType(Date))
        dt.Columns.Add("End Date", GetType(Date))
        dt.Columns.Add("Monthly Rent", GetType(Decimal))
        dt.Columns.Add("Annual Rent", GetType(Decimal))
        dt.Columns.Add("Annual Rent Per Sq Ft", GetType(Decimal))
        dt.Columns.Add("CAM", GetType(Decimal))
        dt.Columns.Add("Taxes", GetType(Decimal))
        dt.Columns.Add("Insurance", GetType(Decimal))
        dt.Columns.Add("Comments", GetType(String))
        dt.Columns.Add("Percent Of Sq Ft", GetType(Decimal))
        dt.Columns.Add(" ", GetType(String))
        dt.Columns.Add("Hidden_SecurityDeposit", GetType(String))
        dt.Columns.Add("Hidden_PropSpaceTypeUC_FK", GetType(String))
        dt.Columns.Add("Hidden_Restricted", GetType(Boolean))
        dt.Columns.Add("Hidden_MarkToSave", GetType(Boolean))

        For Each rr In col
            row = dt.NewRow
            row("Hidden_RentRollUC") = rr.RentRollUC
            row("Hidden_RentRollPropertyUC_FK") = rr.RentRollPropertyUC_FK
            row("Unit No") = rr.RentRollUnitNumber
            row("Unit Type") = rr.RentRollPropertyClassificationUC_FK
            row("Tenant") = rr.RentRollTenantNameUC_FK
            row("Tenant Name") = rr.RentRollTenantName
            row("# Sq Ft") = ToCell(rr.RentRollSqFeet, False)
            row("Rooms") = ToCell(rr.RentRollRooms, False)
            row("Bedrooms") = ToCell(rr.RentRollBedrooms, False)
            row("Bathrooms") = ToCell(rr.RentRollBathrooms, False)
            row("Start Date") = ToCell(rr.RentRollStartDate, True)
            row("End Date") = ToCell(rr.RentRollEndDate, True)
            row("Monthly Rent") = ToCell(rr.RentRollMonthlyRent, False)
            row("Annual Rent") = ToCell(rr.RentRollAnnualRent, False)
            row("Annual Rent Per Sq Ft") = ToCell(rr.RentRollAnnualRentPSF, False)
            row("CAM") = ToCell(rr.RentRollCAM, False)
            row("Taxes") = ToCell(rr.RentRollTaxes, False)
            row("Insurance") = ToCell(rr.RentRollInsurance, False)
            row("Comments") = rr.RentRollComments
            row("Percent Of Sq Ft") = ToCell(rr.RentRollPercentOfSqFt, False)
            If Val(rr.RentRollPropertyUC_FK & "") > 0 Then row(" ") = "Open Unit"
            row("Hidden_SecurityDeposit") = rr.RentRollSecurityDeposit
            row("Hidden_PropSpaceTypeUC_FK") = rr.RentRollPropSpaceTypeUC_FK
            row("Hidden_Restricted") = False
            row("Hidden_MarkToSave") = False
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Private Function DataTableToRentRoll(ByVal dt As DataTable) As ZallaLix.clsRentRollCollection
        Dim col As New ZallaLix.clsRentRollCollection
        Dim rr As ZallaLix.clsRentRoll

        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted OrElse IsBlankRow(row) Then Continue For
            rr = New ZallaLix.clsRentRoll
            rr.RentRollUC = row("Hidden_RentRollUC") & ""
            rr.RentRollPropertyUC_FK = row("Hidden_RentRollPropertyUC_FK") & ""
            rr.RentRollUnitNumber = row("Unit No") & ""
            rr.RentRollPropertyClassificationUC_FK = row("Unit Type") & ""
            rr.RentRollTenantNameUC_FK = row("Tenant") & ""
            rr.RentRollTenantName = row("Tenant Name") & ""
            rr.RentRollSqFeet = row("# Sq Ft") & ""
            rr.RentRollRooms = row("Rooms") & ""
            rr.RentRollBedrooms = row("Bedrooms") & ""
            rr.RentRollBathrooms = row("Bathrooms") & ""
            rr.RentRollStartDate = row("Start Date") & ""
            rr.RentRollEndDate = row("End Date") & ""
            rr.RentRollMonthlyRent = row("Monthly Rent") & ""
            rr.RentRollAnnualRent = row("Annual Rent") & ""
            rr.RentRollAnnualRentPSF = row("Annual Rent Per Sq Ft") & ""
            rr.RentRollCAM = row("CAM") & ""
            rr.RentRollTaxes = row("Taxes") & ""
            rr.RentRollInsurance = row("Insurance") & ""
            rr.RentRollComments = row("Comments") & ""
            rr.RentRollPercentOfSqFt = row("Percent Of Sq Ft") & ""
            rr.RentRollSecurityDeposit = row("Hidden_SecurityDeposit") & ""
            rr.RentRollPropSpaceTypeUC_FK = row("Hidden_PropSpaceTypeUC_FK") & ""
            rr.MarkToSave = (row("Hidden_MarkToSave") & "") = "True" OrElse row.RowState <> DataRowState.Unchanged
            col.Add(rr)
        Next
        Return col
    End Function

    ''' <summary>
    ''' One row per expense, one column per year under the year's caption, as the collection pairs
    ''' them (Curr the latest year, ColA the one before, ColB two before). The captions come from
    ''' the stored years, or the current year and the two before it when none is stored. A blank row
    ''' ends the table: ExpenseForm keeps one there for new entries and leaves it out of its count.
    ''' </summary>
    Private Function ExpensesToDataTable(ByVal col As ZallaLix.clsExpensesCollection) As DataTable
        Dim dt As New DataTable("Expenses")
        Dim ex As ZallaLix.clsExpenses
        Dim row As DataRow

        ExpColCurrent = CStr(Now.Year)
        ExpColCurrent1 = CStr(Now.Year - 1)
        ExpColCurrent2 = CStr(Now.Year - 2)
        If col.Count > 0 AndAlso (col.Item(0).ExpensesYearCurr & "") <> "" Then
            ExpColCurrent = col.Item(0).ExpensesYearCurr
            ExpColCurrent1 = col.Item(0).ExpensesYearColA
            ExpColCurrent2 = col.Item(0).ExpensesYearColB
        End If

        dt.Columns.Add("Hidden_ExpenseUC", GetType(String))
        dt.Columns.Add("Hidden_ExpensePropertyUC_FK", GetType(String))
        dt.Columns.Add("Expense", GetType(String))
        dt.Columns.Add(ExpColCurrent2, GetType(Decimal))
        dt.Columns.Add(ExpColCurrent1, GetType(Decimal))
        dt.Columns.Add(ExpColCurrent, GetType(Decimal))
        dt.Columns.Add("Comments", GetType(String))
        dt.Columns.Add("Hidden_MarkToSave", GetType(Boolean))

        For Each ex In col
            row = dt.NewRow
            row("Hidden_ExpenseUC") = ex.ExpensesUC
            row("Hidden_ExpensePropertyUC_FK") = ex.ExpensesPropertyUC_FK
            row("Expense") = ex.ExpensesName
            row(ExpColCurrent1) = ToCell(ex.ExpensesAmountColA, False)
            row(ExpColCurrent2) = ToCell(ex.ExpensesAmountColB, False)
            row(ExpColCurrent) = ToCell(ex.ExpensesAmountCurr, False)
            row("Comments") = ex.ExpensesComments
            row("Hidden_MarkToSave") = False
            dt.Rows.Add(row)
        Next
        dt.Rows.Add(dt.NewRow)
        dt.AcceptChanges()
        Return dt
    End Function

    ''' <summary>
    ''' Every row is written back. An expense keeps its yearly record codes only while its years
    ''' are the ones it was loaded with; after a year was rolled they are stored anew.
    ''' </summary>
    Private Function DataTableToExpenses(ByVal dt As DataTable, ByVal old As ZallaLix.clsExpensesCollection) As ZallaLix.clsExpensesCollection
        Dim col As New ZallaLix.clsExpensesCollection
        Dim ex As ZallaLix.clsExpenses

        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted OrElse IsBlankRow(row) Then Continue For
            ex = New ZallaLix.clsExpenses
            ex.ExpensesUC = row("Hidden_ExpenseUC") & ""
            ex.ExpensesName = row("Expense") & ""
            ex.ExpensesAmountColA = row(ExpColCurrent1) & ""
            ex.ExpensesAmountColB = row(ExpColCurrent2) & ""
            ex.ExpensesAmountCurr = row(ExpColCurrent) & ""
            ex.ExpensesYearColA = ExpColCurrent1
            ex.ExpensesYearColB = ExpColCurrent2
            ' A year rolled in ExpenseForm is captioned "Current"; it is the year after the last.
            ex.ExpensesYearCurr = IIf(IsNumeric(ExpColCurrent), ExpColCurrent, CStr(Val(ExpColCurrent1) + 1))
            ex.ExpensesComments = row("Comments") & ""
            For Each o As ZallaLix.clsExpenses In old
                If ex.ExpensesUC <> "" AndAlso o.ExpensesUC = ex.ExpensesUC AndAlso o.ExpensesYearCurr = ex.ExpensesYearCurr Then
                    ex.ExpensesCurrUC = o.ExpensesCurrUC
                    ex.ExpensesColAUC = o.ExpensesColAUC
                    ex.ExpensesColBUC = o.ExpensesColBUC
                End If
            Next
            ex.MarkToSave = True
            col.Add(ex)
        Next
        Return col
    End Function

    Private Function AddIncomeToDataTable(ByVal col As ZallaLix.clsAddIncomeCollection) As DataTable
        Dim dt As New DataTable("AddIncome")
        Dim row As DataRow

        dt.Columns.Add("Hidden_AddIncomeUC", GetType(String))
        dt.Columns.Add("AddIncome", GetType(String))
        dt.Columns.Add("Amount", GetType(Decimal))
        dt.Columns.Add("Comments", GetType(String))
        For Each ai As ZallaLix.clsAddIncome In col
            row = dt.NewRow
            row("Hidden_AddIncomeUC") = ai.AddIncomeUC
            row("AddIncome") = ai.AddIncomeName
            row("Amount") = ToCell(ai.AddIncomeAmount, False)
            row("Comments") = ai.AddIncomeComments
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Private Function DataTableToAddIncome(ByVal dt As DataTable) As ZallaLix.clsAddIncomeCollection
        Dim col As New ZallaLix.clsAddIncomeCollection
        Dim ai As ZallaLix.clsAddIncome

        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted OrElse IsBlankRow(row) Then Continue For
            ai = New ZallaLix.clsAddIncome
            ai.AddIncomeUC = row("Hidden_AddIncomeUC") & ""
            ai.AddIncomeName = row("AddIncome") & ""
            ai.AddIncomeAmount = row("Amount") & ""
            ai.AddIncomeComments = row("Comments") & ""
            ai.MarkToSave = True
            col.Add(ai)
        Next
        Return col
    End Function

    Private Function ClosingCostsToDataTable(ByVal col As ZallaLix.clsClosingCostsCollection) As DataTable
        Dim dt As New DataTable("ClosingCosts")
        Dim row As DataRow

        dt.Columns.Add("Hidden_ClosingCostsUC", GetType(String))
        dt.Columns.Add("Description", GetType(String))
        dt.Columns.Add("Amount", GetType(Decimal))
        dt.Columns.Add("Comments", GetType(String))
        For Each cc As ZallaLix.clsClosingCosts In col
            row = dt.NewRow
            row("Hidden_ClosingCostsUC") = cc.ClosingCostsUC
            row("Description") = cc.ClosingCostsDescription
            row("Amount") = ToCell(cc.ClosingCostsAmount, False)
            row("Comments") = cc.ClosingCostsComments
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Private Function DataTableToClosingCosts(ByVal dt As DataTable) As ZallaLix.clsClosingCostsCollection
        Dim col As New ZallaLix.clsClosingCostsCollection
        Dim cc As ZallaLix.clsClosingCosts

        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted OrElse IsBlankRow(row) Then Continue For
            cc = New ZallaLix.clsClosingCosts
            cc.ClosingCostsUC = row("Hidden_ClosingCostsUC") & ""
            cc.ClosingCostsDescription = row("Description") & ""
            cc.ClosingCostsAmount = row("Amount") & ""
            cc.ClosingCostsComments = row("Comments") & ""
            cc.MarkToSave = True
            col.Add(cc)
        Next
        Return col
    End Function

    ''' <summary>
    ''' A stored value as a cell of a typed column: blank or unreadable text is an empty cell.
    ''' </summary>
    Private Shared Function ToCell(ByVal value As String, ByVal asDate As Boolean) As Object
        value = Trim(value & "")
        If asDate Then
            If IsDate(value) Then Return CDate(value)
        ElseIf IsNumeric(value) Then
            Return CDec(value)
        End If
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' The blank line the editing dialogs keep at the end of their tables is not an entry.
    ''' </summary>
    Private Shared Function IsBlankRow(ByVal row As DataRow) As Boolean
        For Each c As DataColumn In row.Table.Columns
            If c.DataType Is GetType(Boolean) Then Continue For
            If (row(c) & "") <> "" Then Return False
        Next
        Return True
    End Function

    Private Shared Function SumColumn(ByVal dt As DataTable, ByVal column As String) As Decimal
        Dim total As Decimal
        If Not dt.Columns.Contains(column) Then Return 0
        For Each row As DataRow In dt.Rows
            If row.RowState <> DataRowState.Deleted Then total += CDec(Val(row(column) & ""))
        Next
        Return total
    End Function
#End Region

#Region "Methods called by the financial dialogs"
    ''' <summary>
    ''' Refills dtContacts and the main contact combos (the property's and the deal's) after a
    ''' contact was added or changed elsewhere (ContactForm, the rent roll and its import). The
    ''' selected contacts are kept.
    ''' </summary>
    Public Sub RefreshAllContactCombos()
        Dim mABook As New SRBusinessLogic.SRBLAddressBook
        Dim selected As String = cmbMainContact.GetComboSelectionValue()
        Dim wasLoading As Boolean = DataLoading

        dtContacts = mABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        cmbMainContact.FillComboboxWithDataTable(dtContacts.Copy, True, True)
        If selected <> "" Then cmbMainContact.SetComboSelectionValue(selected)
        DataLoading = True
        selected = cmbDealMainContact.GetComboSelectionValue()
        cmbDealMainContact.FillComboboxWithDataTable(dtContacts.Copy, True, True)
        cmbDealMainContact.SetComboSelectionValue(selected)
        DataLoading = wasLoading
    End Sub

    ''' <summary>
    ''' Takes the expense year captions after ExpenseForm rolled a year; the table it hands back
    ''' has its year columns under these captions.
    ''' </summary>
    Public Sub SaveExpenseYearInfo(ByVal ColCurrent As String, ByVal ColCurrent1 As String, ByVal ColCurrent2 As String, ByVal dt As DataTable)
        ExpColCurrent = ColCurrent
        ExpColCurrent1 = ColCurrent1
        ExpColCurrent2 = ColCurrent2
        ExpenseColDataTable = dt.Copy
        gexExpenses.DataSource = ExpenseColDataTable
        gexExpenses.Refetch()
        cmdSave.Enabled = True
    End Sub
#End Region

#Region "Save and close"
    ''' <summary>
    ''' Writes the fields and the edited tables to the property and saves it. ReloadForm False
    ''' (a dialog still open over this window saves it) leaves the tables as they are; otherwise
    ''' the property is read back, so new rows get their codes.
    ''' </summary>
    Public Function SaveProperty(Optional ByVal ReloadForm As Boolean = True) As Boolean
        If prop Is Nothing Then Return False
        gexRentRoll.UpdateData()
        gexExpenses.UpdateData()

        prop.PropertyFileAsName = txtFileAsName.Text
        prop.PropertyStreetNumber = txtStreetNumber.Text
        prop.PropertyStreetName = txtStreetName.Text
        prop.PropertyCity = txtCity.Text
        prop.PropertyState = txtState.Text
        prop.PropertyZip = txtZip.Text
        prop.PropertySqFeet = txtNumSqFt.Value & ""
        prop.PropertyNumberTotalUnits = txtNumUnits.Value & ""
        prop.PropertyMainContactABookUC_FK = cmbMainContact.GetComboSelectionValue()

        With prop.PropertyFinancial
            ' The rental income the calculators read is the total RentRollForm hands back.
            .PropertyFinancialsRentalIncome = txtTotalRentalIncome.Value & ""
            .PropertyFinancialsAdditionalRentalIncome = txtAdditionalRentalIncome.Value & ""
            .PropertyFinancialsOtherIncome = txtOtherIncome.Value & ""
            .PropertyFinancialsROI_ClosingCostDollars = txtROIClosingCostDollars.Value & ""
            .PropertyFinancialsReserveExpenses = txtReplacementReserve.Value & ""
            .MarkToSave = True
        End With

        prop.RentRollCollection = DataTableToRentRoll(rentrollcoldatatable)
        prop.ExpensesCollection = DataTableToExpenses(ExpenseColDataTable, prop.ExpensesCollection)
        prop.AddIncomeCollection = DataTableToAddIncome(AddIncomeColDataTable)
        prop.ClosingCostsCollection = DataTableToClosingCosts(ClosingCostsColDataTable)
        fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)

        If Not objProperty.SaveProperty(prop) Then Return False
        chkPropertyFinancialMarkToSave.Checked = False
        cmdSave.Enabled = False
        TalneVioApp.MainForm.ReloadFolders(GetType(PropertiesFolder), GetType(PropertiesSubFolder), GetType(TransactionsFolder), GetType(TransactionsSubFolder))
        If ReloadForm Then
            ' The deal shown stays shown; a new one has its code now.
            Dim shown As String = If(CurrentDeal() Is Nothing, "", CurrentDeal().DealUC)
            LoadProperty()
            [Global].Functions.GridEx.SetGridExSelection(gexDeals, "Hidden_DealUC", shown)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the user picks Cancel, or picks Yes and the save fails.
    ''' </summary>
    Private Function CheckCloseForm() As Boolean
        If cmdSave.Enabled Then
            Select Case MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If Not SaveProperty(False) Then Return False
                Case DialogResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveProperty()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub PropertyForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If CheckCloseForm() Then
            cmdSave.Enabled = False
            TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileAsName.TextChanged, txtStreetNumber.TextChanged, txtStreetName.TextChanged, txtCity.TextChanged, txtState.TextChanged, txtZip.TextChanged, txtNumSqFt.TextChanged, txtNumUnits.TextChanged, cmbMainContact.SelectedValueChanged, fvCustomAttributes.ChangedItems
        If Not DataLoading Then cmdSave.Enabled = True
    End Sub
#End Region

#Region "Financial dialogs"
    Private Sub cmdRentRoll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRentRoll.Click
        RentRollForm.OpenForm(Me, rentrollcoldatatable, txtTotalRentalIncome, txtAdditionalRentalIncome, CInt(Val(prop.PropertyTypeUC_FK & "")))
    End Sub

    Private Sub cmdExpenses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExpenses.Click
        ExpenseForm.OpenForm(Me, ExpenseColDataTable, txtTotalCurrentExpenses, ExpColCurrent, ExpColCurrent1, ExpColCurrent2)
    End Sub

    Private Sub cmdAddIncome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddIncome.Click
        AddIncomeForm.OpenForm(Me, AddIncomeColDataTable, txtOtherIncome)
    End Sub

    Private Sub cmdClosingCosts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClosingCosts.Click
        ClosingCostsForm.OpenForm(Me, ClosingCostsColDataTable, txtROIClosingCostDollars)
    End Sub

    Private Sub cmdReplacementReserves_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReplacementReserves.Click
        ReplacementReservesForm.OpenForm(Me, prop.PropertyFinancial, txtReplacementReserve)
    End Sub

    ''' <summary>
    ''' Opens the report wizard on this property's fact sheet: the residential one for a residential property, else
    ''' the snapshot of the property's report data (vw_Crystal_PropertyData), to which the sheet adds photos and logo.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim rc As New ZallaLix.clsReportCriteria

        rc.reportMode = ZallaLix.clsReportCriteria.eReportMode.eProperty
        rc.IndividualReportUC = mUniqueCode
        rc.isResidential = Functions.Properties.PropertyClassificationIsResidential(CLng(Val(prop.PropertyClassificationUC_FK & "")))
        If rc.isResidential Then
            rc.reportType = ZallaLix.clsReportCriteria.eReportType.eResidentialFactSheet
        Else
            rc.reportType = ZallaLix.clsReportCriteria.eReportType.eIndividual
            rc.reportStyle = "Snapshot"
            rc.PropertyFinancialDS = (New SRBusinessLogic.SRBLReports).loadPropResidentialData(mUniqueCode)
            rc.PropertyFinancialDS.Tables(0).TableName = "vw_Crystal_PropertyData"
        End If

        Call frmReportWizard.OpenForIndividualReport(rc, False)
    End Sub
#End Region

#Region "Deals"
    ''' <summary>
    ''' Lists the property's deals in gexDeals and shows the first; the deal types and the main
    ''' contact list are filled the first time.
    ''' </summary>
    Private Sub ListDeals()
        If dtDealTypes Is Nothing Then
            dtDealTypes = GetDataTable("SELECT DealTypeUC AS Value, DealTypeDescription AS Display FROM tblDealTypes ORDER BY DealTypeUC", False)
            cmbDealType.FillComboboxWithDataTable(dtDealTypes.Copy, False, False)
            If dtDealTypes.Rows.Count > 0 Then cmbDealType.SetComboSelectionValue(CStr(dtDealTypes.Rows(0)("Value")))
        End If

        mDeals.Clear()
        For Each d As ZallaLix.clsDeal In prop.DealBrokerageCollection
            mDeals.Add(d)
        Next
        For Each d As ZallaLix.clsDeal In prop.DealFinancingCollection
            mDeals.Add(d)
        Next
        For Each d As ZallaLix.clsDeal In prop.DealLeasingCollection
            mDeals.Add(d)
        Next

        DealsDataTable = New DataTable("Deals")
        DealsDataTable.Columns.Add("Hidden_Index", GetType(Integer))
        DealsDataTable.Columns.Add("Hidden_DealUC", GetType(String))
        DealsDataTable.Columns.Add("Type", GetType(String))
        DealsDataTable.Columns.Add("Name", GetType(String))
        DealsDataTable.Columns.Add("Status", GetType(String))
        DealsDataTable.Columns.Add("Price", GetType(Decimal))
        DealsDataTable.Columns.Add("Main Contact", GetType(String))
        For i As Integer = 0 To mDeals.Count - 1
            Dim row As DataRow = DealsDataTable.NewRow
            row("Hidden_Index") = i
            DealsDataTable.Rows.Add(row)
            FillDealRow(row)
        Next
        DealsDataTable.AcceptChanges()
        FillGridExWithDataTable(gexDeals, DealsDataTable, True, False, False, False, False, True)
        If gexDeals.RowCount > 0 Then gexDeals.Row = 0
        ShowDeal()
    End Sub

    Private Sub FillDealRow(ByVal row As DataRow)
        Dim deal As ZallaLix.clsDeal = mDeals(CInt(row("Hidden_Index")))
        row("Hidden_DealUC") = deal.DealUC
        row("Type") = LookUp(dtDealTypes, deal.DealType_FK)
        row("Name") = deal.DealName
        row("Status") = LookUp(DealStatuses(deal), DealStatus(deal))
        row("Price") = CDec(Val(DealPrice(deal) & ""))
        row("Main Contact") = LookUp(dtContacts, DealMainContact(deal))
    End Sub

    Private Shared Function LookUp(ByVal dt As DataTable, ByVal value As String) As String
        For Each row As DataRow In dt.Rows
            If (row("Value") & "") = (value & "") AndAlso (value & "") <> "" Then Return row("Display") & ""
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The deal of the current row of gexDeals, or Nothing.
    ''' </summary>
    Private Function CurrentDeal() As ZallaLix.clsDeal
        Dim index As String = [Global].Functions.GridEx.GetSelectedCellValue(gexDeals, "Hidden_Index", False, False)
        If index = "" OrElse CInt(index) >= mDeals.Count Then Return Nothing
        Return mDeals(CInt(index))
    End Function

    ''' <summary>
    ''' Shows the current deal in the deal fields; a deal not yet saved has no window or status
    ''' history yet.
    ''' </summary>
    Private Sub ShowDeal()
        Dim deal As ZallaLix.clsDeal = CurrentDeal()
        Dim wasLoading As Boolean = DataLoading

        DataLoading = True
        txtDealName.Enabled = deal IsNot Nothing
        cmbDealStatus.Enabled = deal IsNot Nothing
        txtDealPrice.Enabled = deal IsNot Nothing
        cmbDealMainContact.Enabled = deal IsNot Nothing
        cmdProcessingSchedule.Enabled = deal IsNot Nothing
        cmdActionPlan.Enabled = deal IsNot Nothing
        cmdOpenDeal.Enabled = deal IsNot Nothing AndAlso Val(deal.DealUC & "") <> 0
        cmdStatusHistory.Enabled = deal IsNot Nothing AndAlso Val(deal.DealUC & "") <> 0
        If deal Is Nothing Then
            txtDealName.Text = ""
            cmbDealStatus.FillComboboxWithDataTable(New DataTable, False, False)
            txtDealPrice.Value = 0D
            cmbDealMainContact.SetComboSelectionValue("")
        Else
            txtDealName.Text = deal.DealName & ""
            cmbDealStatus.FillComboboxWithDataTable(DealStatuses(deal).Copy, False, True)
            cmbDealStatus.SetComboSelectionValue(DealStatus(deal) & "")
            Select Case CInt(Val(deal.DealType_FK & ""))
                Case FenriLio.Enums.eDealTypes.eFinancingDeal
                    lblDealPrice.Text = "Loan Amount"
                Case FenriLio.Enums.eDealTypes.eLeasingDeal
                    lblDealPrice.Text = "Monthly Rent"
                Case Else
                    lblDealPrice.Text = "Asking Price"
            End Select
            txtDealPrice.Value = CDec(Val(DealPrice(deal) & ""))
            cmbDealMainContact.SetComboSelectionValue(DealMainContact(deal))
        End If
        DataLoading = wasLoading
    End Sub

    Private Sub gexDeals_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDeals.SelectionChanged
        If Not DataLoading Then ShowDeal()
    End Sub

    ''' <summary>
    ''' The statuses a deal of this type may have (tblStatus: FinancingDeal, BrokerageDeal,
    ''' LeasingDeal), as Value and Display.
    ''' </summary>
    Private Function DealStatuses(ByVal deal As ZallaLix.clsDeal) As DataTable
        Dim dealType As Integer = CInt(Val(deal.DealType_FK & ""))
        Dim statuses As String = frmAutoStatus.BrokerageStatuses

        If Not DealStatusTables.ContainsKey(dealType) Then
            If dealType = FenriLio.Enums.eDealTypes.eFinancingDeal Then statuses = frmAutoStatus.FinancingStatuses
            If dealType = FenriLio.Enums.eDealTypes.eLeasingDeal Then statuses = frmAutoStatus.LeasingStatuses
            DealStatusTables(dealType) = GetDataTable(statuses, False)
        End If
        Return DealStatusTables(dealType)
    End Function

    ''' <summary>
    ''' The status, price and processing schedule each kind of deal keeps under its own names: the
    ''' asking price of a brokerage deal, the loan amount of a financing deal, the monthly rent of a
    ''' leasing deal.
    ''' </summary>
    Private Shared Function DealStatus(ByVal deal As ZallaLix.clsDeal) As String
        If TypeOf deal Is ZallaLix.clsDealFinancing Then Return CType(deal, ZallaLix.clsDealFinancing).DealFinancingStatusUC_FK
        If TypeOf deal Is ZallaLix.clsDealLeasing Then Return CType(deal, ZallaLix.clsDealLeasing).DealLeasingStatusUC_FK
        Return CType(deal, ZallaLix.clsDealBrokerage).DealBrokerageStatusUC_FK
    End Function

    Private Shared Function DealPrice(ByVal deal As ZallaLix.clsDeal) As String
        If TypeOf deal Is ZallaLix.clsDealFinancing Then Return CType(deal, ZallaLix.clsDealFinancing).DealFinancingLoanAmount
        If TypeOf deal Is ZallaLix.clsDealLeasing Then Return CType(deal, ZallaLix.clsDealLeasing).DealLeasingPriceMonthly
        Return CType(deal, ZallaLix.clsDealBrokerage).DealBrokerageAskingPrice
    End Function

    Private Shared Function DealProcSchedules(ByVal deal As ZallaLix.clsDeal) As ZallaLix.clsDealProcScheduleCollection
        If TypeOf deal Is ZallaLix.clsDealFinancing Then Return CType(deal, ZallaLix.clsDealFinancing).DealProcScheduleCollection
        If TypeOf deal Is ZallaLix.clsDealLeasing Then Return CType(deal, ZallaLix.clsDealLeasing).DealProcScheduleCollection
        Return CType(deal, ZallaLix.clsDealBrokerage).DealProcScheduleCollection
    End Function

    Private Shared Function DealMainContact(ByVal deal As ZallaLix.clsDeal) As String
        For i As Integer = 0 To deal.DealRelatedContactCollection.Count - 1
            If deal.DealRelatedContactCollection(i).DealRelatedContactsIsMain Then Return deal.DealRelatedContactCollection(i).DealRelatedContactsABookUC_FK & ""
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes the deal fields to the current deal, marks it to be saved with the property (as
    ''' modified by the current user) and shows it in its row.
    ''' </summary>
    Private Sub DealDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDealName.TextChanged, cmbDealStatus.SelectedValueChanged, txtDealPrice.TextChanged, cmbDealMainContact.SelectedValueChanged
        Dim deal As ZallaLix.clsDeal = CurrentDeal()
        If DataLoading OrElse deal Is Nothing Then Exit Sub
        Dim status As String = cmbDealStatus.GetComboSelectionValue()
        Dim price As String = txtDealPrice.Value & ""
        Dim contact As String = cmbDealMainContact.GetComboSelectionValue()
        Dim modified As String = FenriLio.Functions.Dates.GetNow("")

        deal.DealName = txtDealName.Text
        If TypeOf deal Is ZallaLix.clsDealFinancing Then
            With CType(deal, ZallaLix.clsDealFinancing)
                .DealFinancingStatusUC_FK = status
                .DealFinancingLoanAmount = price
                .DealFinancingWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                .DealFinancingDateTimeModified = modified
                .MarkToSave = True
            End With
        ElseIf TypeOf deal Is ZallaLix.clsDealLeasing Then
            With CType(deal, ZallaLix.clsDealLeasing)
                .DealLeasingStatusUC_FK = status
                .DealLeasingPriceMonthly = price
                .DealLeasingWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                .DealLeasingDateTimeModified = modified
                .MarkToSave = True
            End With
        Else
            With CType(deal, ZallaLix.clsDealBrokerage)
                .DealBrokerageStatusUC_FK = status
                .DealBrokerageAskingPrice = price
                .DealBrokerageWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                .DealBrokerageDateTimeModified = modified
                .MarkToSave = True
            End With
        End If
        ' The main contact is the one related contact marked main.
        For i As Integer = deal.DealRelatedContactCollection.Count - 1 To 0 Step -1
            If deal.DealRelatedContactCollection(i).DealRelatedContactsIsMain Then deal.DealRelatedContactCollection.RemoveAt(i)
        Next
        If Val(contact) <> 0 Then deal.DealRelatedContactCollection.Add(New ZallaLix.clsDealRelatedContact With {.DealRelatedContactsABookUC_FK = contact, .DealRelatedContactsIsMain = True})

        For Each row As DataRow In DealsDataTable.Rows
            If mDeals(CInt(row("Hidden_Index"))) Is deal Then FillDealRow(row)
        Next
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a deal of the type chosen beside the button, entered by the current user; it is named,
    ''' numbered and saved with the property.
    ''' </summary>
    Private Sub cmdNewDeal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewDeal.Click
        Dim deal As ZallaLix.clsDeal
        Dim entered As String = FenriLio.Functions.Dates.GetNow("")
        Dim user As String = FenriLio.PublicVariables.CurrentUserID

        Select Case CInt(Val(cmbDealType.GetComboSelectionValue() & ""))
            Case FenriLio.Enums.eDealTypes.eBrokerageDeal
                deal = New ZallaLix.clsDealBrokerage With {.DealBrokeragePropertyUC_FK = prop.PropertyUC, .DealBrokerageWhoEnteredUserLogin_FK = user, .DealBrokerageDateTimeEntered = entered, .MarkToSave = True}
                prop.DealBrokerageCollection.Add(deal)
            Case FenriLio.Enums.eDealTypes.eFinancingDeal
                deal = New ZallaLix.clsDealFinancing With {.DealFinancingPropertyUC_FK = prop.PropertyUC, .DealFinancingWhoEnteredUserLogin_FK = user, .DealFinancingDateTimeEntered = entered, .MarkToSave = True}
                prop.DealFinancingCollection.Add(deal)
            Case FenriLio.Enums.eDealTypes.eLeasingDeal
                deal = New ZallaLix.clsDealLeasing With {.DealLeasingPropertyUC_FK = prop.PropertyUC, .DealLeasingWhoEnteredUserLogin_FK = user, .DealLeasingDateTimeEntered = entered, .MarkToSave = True}
                prop.DealLeasingCollection.Add(deal)
            Case Else
                [Global].MsgBoxes.MissingInfo("a deal type")
                Exit Sub
        End Select
        deal.DealType_FK = cmbDealType.GetComboSelectionValue()
        deal.PropertyUC_FK = prop.PropertyUC

        ListDeals()
        gexDeals.Row = mDeals.IndexOf(deal)
        ShowDeal()
        cmdSave.Enabled = True
        txtDealName.Focus()
    End Sub

    Private Sub cmdOpenDeal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDeal.Click
        Dim deal As ZallaLix.clsDeal = CurrentDeal()
        If deal IsNot Nothing AndAlso Val(deal.DealUC & "") <> 0 Then TransactionForm.OpenForm(CLng(deal.DealUC), False)
    End Sub

    ''' <summary>
    ''' The deal's processing schedule, or the same as its action plan; the schedule is saved with
    ''' its deal, so the deal is saved with the property from now on.
    ''' </summary>
    Private Sub cmdProcessingSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcessingSchedule.Click, cmdActionPlan.Click
        Dim deal As ZallaLix.clsDeal = CurrentDeal()
        If deal Is Nothing Then Exit Sub
        If TypeOf deal Is ZallaLix.clsDealFinancing Then CType(deal, ZallaLix.clsDealFinancing).MarkToSave = True
        If TypeOf deal Is ZallaLix.clsDealLeasing Then CType(deal, ZallaLix.clsDealLeasing).MarkToSave = True
        If TypeOf deal Is ZallaLix.clsDealBrokerage Then CType(deal, ZallaLix.clsDealBrokerage).MarkToSave = True
        chkDealMarkToSave.Checked = False
        ProcessingScheduleForm.OpenForDealProcScheduleObject(Me, DealProcSchedules(deal), CType(CInt(Val(deal.DealType_FK & "")), FenriLio.Enums.eDealTypes), sender Is cmdActionPlan, chkDealMarkToSave)
    End Sub

    ''' <summary>
    ''' Ticked by the processing schedule as it is changed: the property has something to save.
    ''' </summary>
    Private Sub chkDealMarkToSave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDealMarkToSave.CheckedChanged
        If chkDealMarkToSave.Checked Then cmdSave.Enabled = True
    End Sub

    Private Sub cmdStatusHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatusHistory.Click
        Dim deal As ZallaLix.clsDeal = CurrentDeal()
        If deal IsNot Nothing AndAlso Val(deal.DealUC & "") <> 0 Then Call (New frmStatusHistory).OpenForm(CLng(deal.DealUC), CLng(Val(deal.DealType_FK & "")))
    End Sub
#End Region

End Class
