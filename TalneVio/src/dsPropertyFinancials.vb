' Defines one table of a property-financials DataSet and the typed row class that reads it.
' InitClass builds 118 columns covering property descriptors, financial and cash-return figures,
' images and a logo, and makes PropertyUC a non-null unique primary key. The table routes every
' row it creates through NewRowFromBuilder, so each row is a vw_Crystal_PropertyDataRow that
' caches its typed parent table. Row change and delete notifications run the base DataTable logic
' first and are then re-raised as typed events that carry the cast row and its action. The typed
' getters on the row turn a DBNull read into a StrongTypingException. Option Strict Off permits
' implicit narrowing and late binding in this file.
Option Strict Off
Option Explicit On

Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet
    
    Partial Public Class vw_Crystal_PropertyDataDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Builds the whole schema in one pass. Each column's ordinal equals its order of addition
        ''' here, so PropertyFileAsName is ordinal 0 and Logo1, added last, is ordinal 117.
        ''' Reordering or inserting a line shifts every later ordinal, which affects any consumer
        ''' that binds by position rather than by name. Every column is created with no expression
        ''' (Nothing) and MappingType.Element, so none is computed by the table and all are written
        ''' as child elements when the DataSet is serialized to XML.
        ''' </summary>
        Private Sub InitClass()
            ' Each field is assigned before Columns.Add, so the typed accessors, which read
            ' through these fields, use the same DataColumn instance that the table holds. The
            ' name string is what XML serialization and name-based lookups match against.
            Me.columnPropertyFileAsName = New Global.System.Data.DataColumn("PropertyFileAsName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileAsName)
            ' Integer columns hold value types, so a missing value can only be stored as DBNull.
            ' The matching row getter then throws StrongTypingException rather than returning 0.
            Me.columnPropertyTypeUC_FK = New Global.System.Data.DataColumn("PropertyTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyTypeUC_FK)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDescription)
            Me.columnPropertyAddress = New Global.System.Data.DataColumn("PropertyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyAddress)
            Me.columnPropertyCityStateZip = New Global.System.Data.DataColumn("PropertyCityStateZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCityStateZip)
            Me.columnPropertyCounty = New Global.System.Data.DataColumn("PropertyCounty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCounty)
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLocation)
            Me.columnPropertyBlock = New Global.System.Data.DataColumn("PropertyBlock", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBlock)
            Me.columnPropertyLot = New Global.System.Data.DataColumn("PropertyLot", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLot)
            ' PropertySqFeet is Integer, but the PropertySqFt breakdown columns near the end are
            ' String. Code that combines them must parse the strings first.
            Me.columnPropertySqFeet = New Global.System.Data.DataColumn("PropertySqFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFeet)
            Me.columnPropertyNumberFloors = New Global.System.Data.DataColumn("PropertyNumberFloors", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberFloors)
            Me.columnPropertyNumberBeds = New Global.System.Data.DataColumn("PropertyNumberBeds", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBeds)
            Me.columnPropertyNumberBaths = New Global.System.Data.DataColumn("PropertyNumberBaths", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBaths)
            ' The audit columns store the user login as a String and the time as a Date. Nothing
            ' in this table fills them automatically.
            Me.columnPropertyWhoModifiedUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoModifiedUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWhoModifiedUserLogin_FK)
            Me.columnPropertyNumberRooms = New Global.System.Data.DataColumn("PropertyNumberRooms", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRooms)
            Me.columnPropertyRoomLayout = New Global.System.Data.DataColumn("PropertyRoomLayout", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyRoomLayout)
            ' PropertyLotSize and PropertyBuildingSize are String columns. They accept free text,
            ' but they can't take part in numeric comparisons or DataTable expressions without
            ' conversion.
            Me.columnPropertyLotSize = New Global.System.Data.DataColumn("PropertyLotSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLotSize)
            Me.columnPropertyBuildingSize = New Global.System.Data.DataColumn("PropertyBuildingSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBuildingSize)
            Me.columnPropertyNumberBuildings = New Global.System.Data.DataColumn("PropertyNumberBuildings", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBuildings)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertyNumberCommercialUnits = New Global.System.Data.DataColumn("PropertyNumberCommercialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberCommercialUnits)
            Me.columnPropertyNumberResidentialUnits = New Global.System.Data.DataColumn("PropertyNumberResidentialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberResidentialUnits)
            Me.columnPropertyNumberRetailUnits = New Global.System.Data.DataColumn("PropertyNumberRetailUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRetailUnits)
            Me.columnPropertyUnitNumber = New Global.System.Data.DataColumn("PropertyUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitNumber)
            Me.columnPropertyUnitLine = New Global.System.Data.DataColumn("PropertyUnitLine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitLine)
            Me.columnPropertyClassificationUC_FK = New Global.System.Data.DataColumn("PropertyClassificationUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationUC_FK)
            Me.columnPropertyOwningEntityName = New Global.System.Data.DataColumn("PropertyOwningEntityName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyOwningEntityName)
            Me.columnPropertyMainContactABookUC_FK = New Global.System.Data.DataColumn("PropertyMainContactABookUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyMainContactABookUC_FK)
            ' Boolean flags still allow DBNull, because PropertyUC is the only column whose
            ' AllowDBNull is set to false. A flag can therefore be true, false or absent.
            Me.columnPropertyMyOwn = New Global.System.Data.DataColumn("PropertyMyOwn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyMyOwn)
            Me.columnPropertyEnviroIssues = New Global.System.Data.DataColumn("PropertyEnviroIssues", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyEnviroIssues)
            Me.columnPropertyPrivate = New Global.System.Data.DataColumn("PropertyPrivate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyPrivate)
            Me.columnPropertyComments = New Global.System.Data.DataColumn("PropertyComments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyComments)
            Me.columnPropertyDeleted = New Global.System.Data.DataColumn("PropertyDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDeleted)
            Me.columnPropertyDateTimeEntered = New Global.System.Data.DataColumn("PropertyDateTimeEntered", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDateTimeEntered)
            Me.columnPropertyWhoEnteredUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoEnteredUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWhoEnteredUserLogin_FK)
            Me.columnPropertyDateTimeModified = New Global.System.Data.DataColumn("PropertyDateTimeModified", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDateTimeModified)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnPropertyClassificationIsUnit = New Global.System.Data.DataColumn("PropertyClassificationIsUnit", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsUnit)
            Me.columnPropertyClassificationIsSingleFamily = New Global.System.Data.DataColumn("PropertyClassificationIsSingleFamily", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsSingleFamily)
            Me.columnPropertyClassificationIsResidential = New Global.System.Data.DataColumn("PropertyClassificationIsResidential", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsResidential)
            ' From ordinal 40 onward, most PropertyFinancials columns are Double. Money and
            ' percentages held as binary floating point can show small rounding differences, for
            ' example when a sum is compared with an exact decimal amount.
            Me.columnPropertyFinancialsEffectiveGrossIncome = New Global.System.Data.DataColumn("PropertyFinancialsEffectiveGrossIncome", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsEffectiveGrossIncome)
            Me.columnPropertyFinancialsVacancyPercent = New Global.System.Data.DataColumn("PropertyFinancialsVacancyPercent", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsVacancyPercent)
            Me.columnPropertyFinancialsVacancyDollars = New Global.System.Data.DataColumn("PropertyFinancialsVacancyDollars", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsVacancyDollars)
            Me.columnPropertyFinancialsReserveExpenses = New Global.System.Data.DataColumn("PropertyFinancialsReserveExpenses", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsReserveExpenses)
            ' PropertyFinancialsLoanType is a String among Double columns, so it holds a label
            ' rather than a number.
            Me.columnPropertyFinancialsLoanType = New Global.System.Data.DataColumn("PropertyFinancialsLoanType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLoanType)
            Me.columnPropertyFinancialsCapRate = New Global.System.Data.DataColumn("PropertyFinancialsCapRate", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsCapRate)
            Me.columnPropertyFinancialsInterestRate = New Global.System.Data.DataColumn("PropertyFinancialsInterestRate", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsInterestRate)
            Me.columnPropertyFinancialsLTV = New Global.System.Data.DataColumn("PropertyFinancialsLTV", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLTV)
            Me.columnPropertyFinancialsPurchasePrice = New Global.System.Data.DataColumn("PropertyFinancialsPurchasePrice", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsPurchasePrice)
            Me.columnPropertyFinancialsLoanAmount = New Global.System.Data.DataColumn("PropertyFinancialsLoanAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLoanAmount)
            Me.columnPropertyFinancialsTerm = New Global.System.Data.DataColumn("PropertyFinancialsTerm", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTerm)
            ' PropertyFinancialsAmort is a String, while PropertyFinancialsTerm beside it is a
            ' Double. Arithmetic on the amortization value requires parsing it.
            Me.columnPropertyFinancialsAmort = New Global.System.Data.DataColumn("PropertyFinancialsAmort", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsAmort)
            Me.columnPropertyFinancialsOtherIncome = New Global.System.Data.DataColumn("PropertyFinancialsOtherIncome", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsOtherIncome)
            Me.columnPropertyFinancialsRentalIncome = New Global.System.Data.DataColumn("PropertyFinancialsRentalIncome", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsRentalIncome)
            Me.columnPropertyFinancialsManagementExpensePercent = New Global.System.Data.DataColumn("PropertyFinancialsManagementExpensePercent", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsManagementExpensePercent)
            Me.columnPropertyFinancialsManagementExpenseDollars = New Global.System.Data.DataColumn("PropertyFinancialsManagementExpenseDollars", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsManagementExpenseDollars)
            Me.columnPropertyFinancialsOtherExpenses = New Global.System.Data.DataColumn("PropertyFinancialsOtherExpenses", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsOtherExpenses)
            Me.columnPropertyFinancialsTotalExpenses = New Global.System.Data.DataColumn("PropertyFinancialsTotalExpenses", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTotalExpenses)
            Me.columnPropertyFinancialsNOIBeforeRR = New Global.System.Data.DataColumn("PropertyFinancialsNOIBeforeRR", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsNOIBeforeRR)
            Me.columnPropertyFinancialsNOIAfterRR = New Global.System.Data.DataColumn("PropertyFinancialsNOIAfterRR", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsNOIAfterRR)
            Me.columnPropertyFinancialsROI_PurchasePrice = New Global.System.Data.DataColumn("PropertyFinancialsROI_PurchasePrice", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_PurchasePrice)
            Me.columnPropertyFinancialsROI_ClosingCostPercent = New Global.System.Data.DataColumn("PropertyFinancialsROI_ClosingCostPercent", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_ClosingCostPercent)
            Me.columnPropertyFinancialsROI_ClosingCostDollars = New Global.System.Data.DataColumn("PropertyFinancialsROI_ClosingCostDollars", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_ClosingCostDollars)
            Me.columnPropertyFinancialsROI_LoanAmount = New Global.System.Data.DataColumn("PropertyFinancialsROI_LoanAmount", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_LoanAmount)
            Me.columnPropertyFinancialsROI_NOI = New Global.System.Data.DataColumn("PropertyFinancialsROI_NOI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_NOI)
            Me.columnPropertyFinancialsROI_MonthlyPI = New Global.System.Data.DataColumn("PropertyFinancialsROI_MonthlyPI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_MonthlyPI)
            ' The TI and LC groups each hold a dollar total alongside per-square-foot and per-unit
            ' figures. All of these are stored values, so the table doesn't keep them consistent
            ' with one another.
            Me.columnPropertyFinancialsTIDollars = New Global.System.Data.DataColumn("PropertyFinancialsTIDollars", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTIDollars)
            Me.columnPropertyFinancialsTIDollarsPerSqFt = New Global.System.Data.DataColumn("PropertyFinancialsTIDollarsPerSqFt", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTIDollarsPerSqFt)
            Me.columnPropertyFinancialsTISqFt = New Global.System.Data.DataColumn("PropertyFinancialsTISqFt", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTISqFt)
            Me.columnPropertyFinancialsTIDollarsPerUnit = New Global.System.Data.DataColumn("PropertyFinancialsTIDollarsPerUnit", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTIDollarsPerUnit)
            Me.columnPropertyFinancialsTIUnits = New Global.System.Data.DataColumn("PropertyFinancialsTIUnits", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsTIUnits)
            Me.columnPropertyFinancialsLCDollars = New Global.System.Data.DataColumn("PropertyFinancialsLCDollars", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLCDollars)
            Me.columnPropertyFinancialsLCDollarsPerSqFt = New Global.System.Data.DataColumn("PropertyFinancialsLCDollarsPerSqFt", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLCDollarsPerSqFt)
            Me.columnPropertyFinancialsLCSqFt = New Global.System.Data.DataColumn("PropertyFinancialsLCSqFt", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLCSqFt)
            Me.columnPropertyFinancialsLCDollarsPerUnit = New Global.System.Data.DataColumn("PropertyFinancialsLCDollarsPerUnit", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLCDollarsPerUnit)
            Me.columnPropertyFinancialsLCUnits = New Global.System.Data.DataColumn("PropertyFinancialsLCUnits", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsLCUnits)
            Me.columnPropertyFinancialsComments = New Global.System.Data.DataColumn("PropertyFinancialsComments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsComments)
            Me.columnPropertyFinancialsDateTimeEntered = New Global.System.Data.DataColumn("PropertyFinancialsDateTimeEntered", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsDateTimeEntered)
            Me.columnPropertyFinancialsWhoEnteredUserLogin_FK = New Global.System.Data.DataColumn("PropertyFinancialsWhoEnteredUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsWhoEnteredUserLogin_FK)
            Me.columnPropertyFinancialsDateTimeModified = New Global.System.Data.DataColumn("PropertyFinancialsDateTimeModified", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsDateTimeModified)
            Me.columnPropertyFinancialsWhoModifiedUserLogin_FK = New Global.System.Data.DataColumn("PropertyFinancialsWhoModifiedUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsWhoModifiedUserLogin_FK)
            ' PropertyFinancialsCalculatorType is the only Integer among the financial columns and
            ' is stored exactly as supplied.
            Me.columnPropertyFinancialsCalculatorType = New Global.System.Data.DataColumn("PropertyFinancialsCalculatorType", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsCalculatorType)
            Me.columnPropertyFinancialsAdditionalRentalIncome = New Global.System.Data.DataColumn("PropertyFinancialsAdditionalRentalIncome", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsAdditionalRentalIncome)
            Me.columnBuildingCodeDescription = New Global.System.Data.DataColumn("BuildingCodeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuildingCodeDescription)
            ' PropertyUC is at ordinal 84. It is the column that the key constraint added after
            ' the last column relies on, and its position in the list has no effect on that key.
            Me.columnPropertyUC = New Global.System.Data.DataColumn("PropertyUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUC)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeighborhood)
            Me.columnBoroughDescription = New Global.System.Data.DataColumn("BoroughDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBoroughDescription)
            ' PropInfoSum is an ordinary String column with no expression. Whatever fills the
            ' table has to supply it, because the table never assembles it from the other property
            ' columns.
            Me.columnPropInfoSum = New Global.System.Data.DataColumn("PropInfoSum", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropInfoSum)
            ' PropertyFinancialsMontlyPI, PropertyFinancialsAnnualPI and the two DSCR columns are
            ' independent stored values. Changing the monthly figure does not update the annual
            ' one or the ratios.
            Me.columnPropertyFinancialsMontlyPI = New Global.System.Data.DataColumn("PropertyFinancialsMontlyPI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsMontlyPI)
            Me.columnPropertyFinancialsAnnualPI = New Global.System.Data.DataColumn("PropertyFinancialsAnnualPI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsAnnualPI)
            Me.columnPropertyFinancialsDSCRBeforeRR = New Global.System.Data.DataColumn("PropertyFinancialsDSCRBeforeRR", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsDSCRBeforeRR)
            Me.columnPropertyFinancialsDSCRAfterRR = New Global.System.Data.DataColumn("PropertyFinancialsDSCRAfterRR", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsDSCRAfterRR)
            ' The cash-return group, TotalCost through ROI, is stored rather than derived. Editing
            ' an input such as the purchase price leaves these values unchanged until the source
            ' supplies new ones.
            Me.columnTotalCost = New Global.System.Data.DataColumn("TotalCost", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalCost)
            Me.columnTotalCashInvestment = New Global.System.Data.DataColumn("TotalCashInvestment", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalCashInvestment)
            Me.columnNetCashReturn = New Global.System.Data.DataColumn("NetCashReturn", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNetCashReturn)
            Me.columnPrincipalReduction = New Global.System.Data.DataColumn("PrincipalReduction", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrincipalReduction)
            Me.columnTotalCashReturn = New Global.System.Data.DataColumn("TotalCashReturn", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotalCashReturn)
            Me.columnCashOnCash = New Global.System.Data.DataColumn("CashOnCash", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCashOnCash)
            Me.columnROI = New Global.System.Data.DataColumn("ROI", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnROI)
            Me.columnPropertyNumberIndustrialUnits = New Global.System.Data.DataColumn("PropertyNumberIndustrialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberIndustrialUnits)
            ' The ImageN columns are String, while each PhotoN beside them is a Byte() column
            ' holding raw binary data. The pairs are separate columns, and no link between them is
            ' enforced here.
            Me.columnImage1 = New Global.System.Data.DataColumn("Image1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImage1)
            Me.columnPhoto1 = New Global.System.Data.DataColumn("Photo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoto1)
            Me.columnImage2 = New Global.System.Data.DataColumn("Image2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImage2)
            Me.columnPhoto2 = New Global.System.Data.DataColumn("Photo2", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoto2)
            Me.columnImage3 = New Global.System.Data.DataColumn("Image3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImage3)
            Me.columnPhoto3 = New Global.System.Data.DataColumn("Photo3", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoto3)
            Me.columnImage4 = New Global.System.Data.DataColumn("Image4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImage4)
            Me.columnPhoto4 = New Global.System.Data.DataColumn("Photo4", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoto4)
            ' These four square-footage breakdowns are String columns. Summing them, for example a
            ' residential "1200" and a commercial "800", requires parsing both before adding to
            ' get 2000.
            Me.columnPropertySqFtResidential = New Global.System.Data.DataColumn("PropertySqFtResidential", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFtResidential)
            Me.columnPropertySqFtCommercial = New Global.System.Data.DataColumn("PropertySqFtCommercial", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFtCommercial)
            Me.columnPropertySqFtRetail = New Global.System.Data.DataColumn("PropertySqFtRetail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFtRetail)
            Me.columnPropertySqFtIndustrial = New Global.System.Data.DataColumn("PropertySqFtIndustrial", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFtIndustrial)
            Me.columnPropertyOwningEntityABookUC_FK = New Global.System.Data.DataColumn("PropertyOwningEntityABookUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyOwningEntityABookUC_FK)
            Me.columnPropertyNotes = New Global.System.Data.DataColumn("PropertyNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNotes)
            ' The residential down payment, taxes and insurance columns are Double. They are
            ' stored independently of the PropertyFinancials group.
            Me.columnPropertyResidentialDownPayment = New Global.System.Data.DataColumn("PropertyResidentialDownPayment", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyResidentialDownPayment)
            Me.columnPropertyResidentialTaxes = New Global.System.Data.DataColumn("PropertyResidentialTaxes", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyResidentialTaxes)
            Me.columnPropertyResidentialInsurance = New Global.System.Data.DataColumn("PropertyResidentialInsurance", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyResidentialInsurance)
            ' Logo1 is the 118th column, at ordinal 117. It holds binary data like the Photo
            ' columns.
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogo1)
            ' The final argument, True, marks this constraint as the primary key, so the table's
            ' PrimaryKey becomes PropertyUC and Rows.Find can look rows up by it. While
            ' constraints are enforced, adding a second row with PropertyUC 17 when one already
            ' exists throws ConstraintException.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("dsPropertyFinancialsKey1", New Global.System.Data.DataColumn() {Me.columnPropertyUC}, true))
            ' A row added without a PropertyUC value throws NoNullAllowedException. This makes
            ' explicit what the primary key already requires.
            Me.columnPropertyUC.AllowDBNull = false
            ' Marks the column as unique, in line with the key constraint above.
            Me.columnPropertyUC.Unique = true
        End Sub
        
        ''' <summary>
        ''' Returns a new detached row with default values. Because NewRow goes through
        ''' NewRowFromBuilder, the cast always succeeds. The row belongs to the table only after it
        ''' is filled, including PropertyUC, and passed to Rows.Add.
        ''' </summary>
        Public Function Newvw_Crystal_PropertyDataRow() As vw_Crystal_PropertyDataRow
            Return CType(Me.NewRow,vw_Crystal_PropertyDataRow)
        End Function
        
        ''' <summary>
        ''' DataTable calls this for every row it creates, including through NewRow and when loading
        ''' or merging data, so every row in the table is the typed class. The builder is passed
        ''' straight to the row constructor.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New vw_Crystal_PropertyDataRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base DataTable which row type to use when it creates arrays of rows
        ''' internally. That keeps those arrays consistent with the rows that NewRowFromBuilder
        ''' produces.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(vw_Crystal_PropertyDataRow)
        End Function
        
        ''' <summary>
        ''' Calls the base first, so the standard RowChanged event and the table's own processing
        ''' complete before typed subscribers run. Typed handlers therefore see the row after the
        ''' change, with e.Action set to, for example, Add after Rows.Add or Change after a property
        ''' setter.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent vw_Crystal_PropertyDataRowChanged(Me, New vw_Crystal_PropertyDataRowChangeEvent(CType(e.Row,vw_Crystal_PropertyDataRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Fires before the change is committed. An exception thrown by a typed handler propagates
        ''' through here, and the pending change does not take effect.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent vw_Crystal_PropertyDataRowChanging(Me, New vw_Crystal_PropertyDataRowChangeEvent(CType(e.Row,vw_Crystal_PropertyDataRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' When Deleted fires, the row state is already Deleted. A typed getter read inside the
        ''' handler throws DeletedRowInaccessibleException, and only the Original version of the
        ''' data can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent vw_Crystal_PropertyDataRowDeleted(Me, New vw_Crystal_PropertyDataRowChangeEvent(CType(e.Row,vw_Crystal_PropertyDataRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Fires before the row is marked deleted, so handlers can still read its current values
        ''' through the typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent vw_Crystal_PropertyDataRowDeleting(Me, New vw_Crystal_PropertyDataRowChangeEvent(CType(e.Row,vw_Crystal_PropertyDataRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of leaving it marked Deleted, so no
        ''' pending deletion remains for a later update. row.Delete is the call that keeps the row
        ''' and marks it as deleted instead.
        ''' </summary>
        Public Sub Removevw_Crystal_PropertyDataRow(ByVal row As vw_Crystal_PropertyDataRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    <System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class vw_Crystal_PropertyDataRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Declared Friend, so rows are created only from within the assembly, in practice through
        ''' NewRowFromBuilder. It caches the typed parent table so each accessor avoids casting
        ''' Me.Table on every call. The cast depends on the builder coming from a
        ''' vw_Crystal_PropertyDataDataTable.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablevw_Crystal_PropertyData = CType(Me.Table,vw_Crystal_PropertyDataDataTable)
        End Sub
        
        ''' <summary>
        ''' Reads and writes the Current version of the column through the cached column object.
        ''' Callers that may meet a missing value should test IsNull on the column first, because
        ''' the getter throws instead of returning Nothing.
        ''' </summary>
        Public Property PropertyFileAsName() As String
            Get
                Try 
                    ' In Visual Basic, converting DBNull to String with CType throws
                    ' InvalidCastException. The Catch below relies on that.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFileAsNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' Rethrows as StrongTypingException with the original exception as its inner
                    ' exception, so callers catch one exception type for missing values on any
                    ' typed property.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' On a row attached to the table and not inside BeginEdit, this assignment raises
                ' RowChanging and then RowChanged with Action Change, which reach the typed events
                ' through the overrides above. A detached row raises neither event.
                Me(Me.tablevw_Crystal_PropertyData.PropertyFileAsNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' An Integer property cannot represent a missing value. A DBNull in the column surfaces as
        ''' StrongTypingException, never as 0.
        ''' </summary>
        Public Property PropertyTypeUC_FK() As Integer
            Get
                Try 
                    ' If the column holds 3, the boxed value is unboxed and 3 is returned. If it
                    ' holds DBNull, the conversion throws InvalidCastException, which the Catch
                    ' below translates.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The parameter is an Integer, so this setter can't clear the column. Storing
                ' DBNull requires assigning DBNull.Value through the row indexer with this column.
                Me(Me.tablevw_Crystal_PropertyData.PropertyTypeUC_FKColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
