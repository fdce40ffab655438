' The parts of the typed DataSet dsPropertyFinancials that its other files leave out: the DataSet's own set-up, and
' the members of its tables that those files use but do not hold (columns and their types come
' from the typed row properties and the tables' own column lists).
Partial Public Class dsPropertyFinancials

    ''' <summary>
    ''' Holds the vw_Crystal_PropertyDataDataTable that InitClass creates. The
    ''' vw_Crystal_PropertyData property hands out this same reference, and InitClass also puts it
    ''' in Tables. Code that reaches the table through the property and code that finds it in Tables
    ''' therefore work on one object and see the same rows.
    ''' </summary>
    Private tablevw_Crystal_PropertyData As vw_Crystal_PropertyDataDataTable

    ''' <summary>
    ''' Builds the DataSet in a fixed order: BeginInit, then InitClass, then EndInit. BeginInit and
    ''' EndInit are the DataSet's own ISupportInitialize pair, so the name and the table set up
    ''' inside InitClass are applied as one initialization step. EndInit has to come after
    ''' InitClass. Calling it first would close the initialization before any table is in place.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Read-only, so callers cannot swap in a different table, though they can still add, change or
    ''' remove its rows. Because InitClass adds this table to Tables, and its constructor names it,
    ''' dataSet.Tables("vw_Crystal_PropertyData") returns the very object this property returns.
    ''' </summary>
    Public ReadOnly Property vw_Crystal_PropertyData() As vw_Crystal_PropertyDataDataTable
        Get
            Return Me.tablevw_Crystal_PropertyData
        End Get
    End Property

    ''' <summary>
    ''' Sets the DataSet name, creates the table, and registers it, in that order. The table has to
    ''' exist before Tables.Add runs, because DataTableCollection.Add rejects Nothing with an
    ''' ArgumentNullException.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName is the name a DataSet uses as its root element when written out with
        ' WriteXml. Changing this string changes the document element that any reader of that XML
        ' expects.
        Me.DataSetName = "dsPropertyFinancials"
        ' The table's constructor names it "vw_Crystal_PropertyData" and runs its own
        ' initialization. By the next line the table already carries the name under which Tables
        ' will index it.
        Me.tablevw_Crystal_PropertyData = New vw_Crystal_PropertyDataDataTable()
        ' DataTableCollection.Add needs a table name not yet used in this DataSet, and a table
        ' that belongs to no other DataSet. Adding a second table named "vw_Crystal_PropertyData"
        ' would raise DuplicateNameException. Adding this table to another DataSet afterwards
        ' would raise ArgumentException.
        MyBase.Tables.Add(Me.tablevw_Crystal_PropertyData)
    End Sub

    Partial Public Class vw_Crystal_PropertyDataDataTable

        ''' <summary>
        ''' All four row events use vw_Crystal_PropertyDataRowChangeEventHandler. One handler method
        ''' with the signature (sender As Object, e As vw_Crystal_PropertyDataRowChangeEvent) can
        ''' therefore be attached to any of them, and it reads the typed row from e.Row without
        ''' casting from DataRow.
        ''' </summary>
        Public Event vw_Crystal_PropertyDataRowChanging As vw_Crystal_PropertyDataRowChangeEventHandler

        Public Event vw_Crystal_PropertyDataRowChanged As vw_Crystal_PropertyDataRowChangeEventHandler

        ''' <summary>
        ''' The Deleting and Deleted pair uses the same argument type as the Changing and Changed
        ''' pair. A handler attached to events of both pairs tells them apart through e.Action, or
        ''' by which event it was attached to.
        ''' </summary>
        Public Event vw_Crystal_PropertyDataRowDeleting As vw_Crystal_PropertyDataRowChangeEventHandler

        Public Event vw_Crystal_PropertyDataRowDeleted As vw_Crystal_PropertyDataRowChangeEventHandler

        ''' <summary>
        ''' Backing field for ValuesArrayColumn. It starts as Nothing, and the property returns
        ''' whatever it holds, so the property yields Nothing for as long as the field is
        ''' unassigned.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' Backing field for sColumn, paired by the same columnX-to-XColumn naming as every other
        ''' field here. A rename of either one must keep the pair matched, since only the getter's
        ''' Return statement links them.
        ''' </summary>
        Private columns As Global.System.Data.DataColumn

        ''' <summary>
        ''' Sets TableName before BeginInit, so the table carries its name throughout initialization
        ''' and when the enclosing DataSet adds it to Tables. BeginInit and EndInit here are the
        ''' DataTable's own ISupportInitialize pair. The table's InitClass runs between them, just
        ''' as in the DataSet constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "vw_Crystal_PropertyData"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Each ...Column property is Friend and read-only, and returns the stored DataColumn
        ''' object itself rather than its name, so code in the same assembly can pass it straight to
        ''' DataRow members. For example, row(PropertyFileAsNameColumn) reads that column's value
        ''' for one row, and row.IsNull(PropertyFileAsNameColumn) tests it for DBNull. Both match
        ''' the column by object, not by a name string.
        ''' </summary>
        Friend ReadOnly Property PropertyFileAsNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileAsName
            End Get
        End Property

        ''' <summary>
        ''' Getters whose names end in _FK behave like every other getter in this class. They return
        ''' a field and perform no lookup into any other table, so the getter itself carries no key
        ''' rule.
        ''' </summary>
        Friend ReadOnly Property PropertyTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyTypeUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyCityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCityStateZip
            End Get
        End Property

        Friend ReadOnly Property PropertyCountyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCounty
            End Get
        End Property

        Friend ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertySqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFeet
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBedsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBeds
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBathsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBaths
            End Get
        End Property

        ''' <summary>
        ''' The getters are not grouped by the order in which a row's columns are read or written.
        ''' Finding a column means searching by name, not by position in this list.
        ''' </summary>
        Friend ReadOnly Property PropertyWhoModifiedUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoModifiedUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRoomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRooms
            End Get
        End Property

        Friend ReadOnly Property PropertyRoomLayoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyRoomLayout
            End Get
        End Property

        Friend ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        Friend ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBuildingsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBuildings
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberCommercialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberCommercialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberResidentialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberResidentialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRetailUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRetailUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitNumber
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitLineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitLine
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyOwningEntityNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyOwningEntityName
            End Get
        End Property

        Friend ReadOnly Property PropertyMainContactABookUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMainContactABookUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyMyOwnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMyOwn
            End Get
        End Property

        Friend ReadOnly Property PropertyEnviroIssuesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyEnviroIssues
            End Get
        End Property

        Friend ReadOnly Property PropertyPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyPrivate
            End Get
        End Property

        Friend ReadOnly Property PropertyCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyComments
            End Get
        End Property

        Friend ReadOnly Property PropertyDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDeleted
            End Get
        End Property

        Friend ReadOnly Property PropertyDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property PropertyWhoEnteredUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoEnteredUserLogin_FK
            End Get
        End Property

        ''' <summary>
        ''' PropertyDateTimeModified here and PropertyFinancialsDateTimeModified further down return
        ''' different fields. Code comparing modification times has to pick the column by its
        ''' prefix; reading one never reports the value of the other.
        ''' </summary>
        Friend ReadOnly Property PropertyDateTimeModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeModified
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsUnit
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsSingleFamilyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsSingleFamily
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property

        ''' <summary>
        ''' From here, getters with the PropertyFinancials prefix return a second family of columns.
        ''' Both families are fields of this one table class, so a single row of
        ''' vw_Crystal_PropertyData is used for property details and financial figures alike.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsEffectiveGrossIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsEffectiveGrossIncome
            End Get
        End Property

        ''' <summary>
        ''' Pairs such as VacancyPercent and VacancyDollars, or ManagementExpensePercent and
        ''' ManagementExpenseDollars, are separate columns. The getters compute nothing from one
        ''' another, so a value stored in the percent column is not reflected in the dollars column
        ''' by this code.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsVacancyPercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsVacancyPercent
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsVacancyDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsVacancyDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsReserveExpensesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsReserveExpenses
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLoanTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLoanType
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsCapRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsCapRate
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsInterestRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsInterestRate
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLTVColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLTV
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsPurchasePriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsPurchasePrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLoanAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLoanAmount
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTermColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTerm
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsAmortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsAmort
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsOtherIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsOtherIncome
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsRentalIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsRentalIncome
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsManagementExpensePercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsManagementExpensePercent
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsManagementExpenseDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsManagementExpenseDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsOtherExpensesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsOtherExpenses
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTotalExpensesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTotalExpenses
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsNOIBeforeRRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsNOIBeforeRR
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsNOIAfterRRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsNOIAfterRR
            End Get
        End Property

        ''' <summary>
        ''' The ROI_ columns are separate from non-ROI columns of similar name. For example,
        ''' PropertyFinancialsROI_LoanAmount and PropertyFinancialsLoanAmount return different
        ''' fields, so choosing the wrong getter reads a different value with no error raised.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsROI_PurchasePriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_PurchasePrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_ClosingCostPercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_ClosingCostPercent
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_ClosingCostDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_ClosingCostDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_LoanAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_LoanAmount
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_NOIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_NOI
            End Get
        End Property

        ''' <summary>
        ''' PropertyFinancialsROI_MonthlyPI here and PropertyFinancialsMontlyPI further down are two
        ''' distinct columns with distinct fields. Each getter's name must be kept exactly as it
        ''' stands, because code using one never reaches the other.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsROI_MonthlyPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_MonthlyPI
            End Get
        End Property

        ''' <summary>
        ''' The TI group and the LC group each have five getters: dollars, dollars per sq ft, sq ft,
        ''' dollars per unit, and units. Each returns its own field, and no arithmetic links them
        ''' inside this class.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsTIDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTIDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTIDollarsPerSqFtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTIDollarsPerSqFt
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTISqFtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTISqFt
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTIDollarsPerUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTIDollarsPerUnit
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsTIUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsTIUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLCDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLCDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLCDollarsPerSqFtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLCDollarsPerSqFt
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLCSqFtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLCSqFt
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLCDollarsPerUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLCDollarsPerUnit
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsLCUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsLCUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsComments
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsWhoEnteredUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsWhoEnteredUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsDateTimeModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsDateTimeModified
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsWhoModifiedUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsWhoModifiedUserLogin_FK
            End Get
        End Property

        ''' <summary>
        ''' Like every getter here, this returns the column object only. Whatever values the column
        ''' holds are read and interpreted by the code that indexes a row with it.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsCalculatorTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsCalculatorType
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsAdditionalRentalIncomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsAdditionalRentalIncome
            End Get
        End Property

        ''' <summary>
        ''' The getters from here on drop the Property prefix, but each still returns a field of
        ''' this same table. TableName stays "vw_Crystal_PropertyData" for all of them.
        ''' </summary>
        Friend ReadOnly Property BuildingCodeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuildingCodeDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property

        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Friend ReadOnly Property BoroughDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBoroughDescription
            End Get
        End Property

        Friend ReadOnly Property PropInfoSumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropInfoSum
            End Get
        End Property

        ''' <summary>
        ''' Spelled as it stands and distinct from PropertyFinancialsROI_MonthlyPI. The two getters
        ''' return different DataColumn objects.
        ''' </summary>
        Friend ReadOnly Property PropertyFinancialsMontlyPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsMontlyPI
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsAnnualPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsAnnualPI
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsDSCRBeforeRRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsDSCRBeforeRR
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsDSCRAfterRRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsDSCRAfterRR
            End Get
        End Property

        ''' <summary>
        ''' TotalCost through CashOnCash are plain getters like the rest. Any value that looks
        ''' derivable from other columns is only what the row holds, since nothing here calculates
        ''' it.
        ''' </summary>
        Friend ReadOnly Property TotalCostColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalCost
            End Get
        End Property

        Friend ReadOnly Property TotalCashInvestmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalCashInvestment
            End Get
        End Property

        Friend ReadOnly Property NetCashReturnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNetCashReturn
            End Get
        End Property

        Friend ReadOnly Property PrincipalReductionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrincipalReduction
            End Get
        End Property

        Friend ReadOnly Property TotalCashReturnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalCashReturn
            End Get
        End Property

        Friend ReadOnly Property CashOnCashColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCashOnCash
            End Get
        End Property

        ''' <summary>
        ''' Returns columnValuesArray without checking it. A caller that passes the result to the
        ''' DataRow indexer while the field is still Nothing gets an ArgumentNullException from
        ''' DataRow, not a message naming this column.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property

        ''' <summary>
        ''' Returns the field named columns, following the same naming pairing as the other getters.
        ''' It behaves exactly like them, including returning Nothing while that field is
        ''' unassigned.
        ''' </summary>
        Friend ReadOnly Property sColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columns
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Carries one typed row and the DataRowAction taken on it to handlers of the four table
    ''' events. Both values are set only by the constructor and exposed read-only, so once an
    ''' instance exists, neither the row reference nor the action can be replaced through it.
    ''' </summary>
    Public Class vw_Crystal_PropertyDataRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As vw_Crystal_PropertyDataRow

        ''' <summary>
        ''' A DataRowAction value, such as Add, Change, Delete, Commit or Rollback, as passed to the
        ''' constructor.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores both arguments as given, with no check. A row of Nothing is kept and later
        ''' returned as Nothing by Row.
        ''' </summary>
        Public Sub New(ByVal row As vw_Crystal_PropertyDataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the typed vw_Crystal_PropertyDataRow, so a handler can read columns through the
        ''' row's typed members without casting a plain DataRow.
        ''' </summary>
        Public ReadOnly Property Row() As vw_Crystal_PropertyDataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' A handler serving several of the table's events can branch on this value. For example,
        ''' comparing it with DataRowAction.Delete separates deletions from other actions that share
        ''' the same delegate.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Shared by all four events of vw_Crystal_PropertyDataDataTable. Because sender is typed As
    ''' Object, a handler that needs table members must cast it, while e already arrives typed.
    ''' </summary>
    Public Delegate Sub vw_Crystal_PropertyDataRowChangeEventHandler(ByVal sender As Object, ByVal e As vw_Crystal_PropertyDataRowChangeEvent)
End Class
