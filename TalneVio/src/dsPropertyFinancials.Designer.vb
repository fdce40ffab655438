Option Strict Off
Option Explicit On

Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet
    
    Partial Public Class vw_Crystal_PropertyDataDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnPropertyFileAsName As Global.System.Data.DataColumn
        
        Private columnPropertyTypeUC_FK As Global.System.Data.DataColumn
        
        Private columnPropertyDescription As Global.System.Data.DataColumn
        
        Private columnPropertyAddress As Global.System.Data.DataColumn
        
        Private columnPropertyCityStateZip As Global.System.Data.DataColumn
        
        Private columnPropertyCounty As Global.System.Data.DataColumn
        
        Private columnPropertyLocation As Global.System.Data.DataColumn
        
        Private columnPropertyBlock As Global.System.Data.DataColumn
        
        Private columnPropertyLot As Global.System.Data.DataColumn
        
        Private columnPropertySqFeet As Global.System.Data.DataColumn
        
        Private columnPropertyNumberFloors As Global.System.Data.DataColumn
        
        Private columnPropertyNumberBeds As Global.System.Data.DataColumn
        
        Private columnPropertyNumberBaths As Global.System.Data.DataColumn
        
        Private columnPropertyWhoModifiedUserLogin_FK As Global.System.Data.DataColumn
        
        Private columnPropertyNumberRooms As Global.System.Data.DataColumn
        
        Private columnPropertyRoomLayout As Global.System.Data.DataColumn
        
        Private columnPropertyLotSize As Global.System.Data.DataColumn
        
        Private columnPropertyBuildingSize As Global.System.Data.DataColumn
        
        Private columnPropertyNumberBuildings As Global.System.Data.DataColumn
        
        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn
        
        Private columnPropertyNumberCommercialUnits As Global.System.Data.DataColumn
        
        Private columnPropertyNumberResidentialUnits As Global.System.Data.DataColumn
        
        Private columnPropertyNumberRetailUnits As Global.System.Data.DataColumn
        
        Private columnPropertyUnitNumber As Global.System.Data.DataColumn
        
        Private columnPropertyUnitLine As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationUC_FK As Global.System.Data.DataColumn
        
        Private columnPropertyOwningEntityName As Global.System.Data.DataColumn
        
        Private columnPropertyMainContactABookUC_FK As Global.System.Data.DataColumn
        
        Private columnPropertyMyOwn As Global.System.Data.DataColumn
        
        Private columnPropertyEnviroIssues As Global.System.Data.DataColumn
        
        Private columnPropertyPrivate As Global.System.Data.DataColumn
        
        Private columnPropertyComments As Global.System.Data.DataColumn
        
        Private columnPropertyDeleted As Global.System.Data.DataColumn
        
        Private columnPropertyDateTimeEntered As Global.System.Data.DataColumn
        
        Private columnPropertyWhoEnteredUserLogin_FK As Global.System.Data.DataColumn
        
        Private columnPropertyDateTimeModified As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationType As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationIsUnit As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationIsSingleFamily As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationIsResidential As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsEffectiveGrossIncome As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsVacancyPercent As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsVacancyDollars As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsReserveExpenses As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLoanType As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsCapRate As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsInterestRate As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLTV As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsPurchasePrice As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLoanAmount As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTerm As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsAmort As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsOtherIncome As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsRentalIncome As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsManagementExpensePercent As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsManagementExpenseDollars As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsOtherExpenses As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTotalExpenses As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsNOIBeforeRR As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsNOIAfterRR As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_PurchasePrice As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_ClosingCostPercent As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_ClosingCostDollars As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_LoanAmount As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_NOI As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsROI_MonthlyPI As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTIDollars As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTIDollarsPerSqFt As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTISqFt As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTIDollarsPerUnit As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsTIUnits As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLCDollars As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLCDollarsPerSqFt As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLCSqFt As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLCDollarsPerUnit As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsLCUnits As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsComments As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsDateTimeEntered As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsWhoEnteredUserLogin_FK As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsDateTimeModified As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsWhoModifiedUserLogin_FK As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsCalculatorType As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsAdditionalRentalIncome As Global.System.Data.DataColumn
        
        Private columnBuildingCodeDescription As Global.System.Data.DataColumn
        
        Private columnPropertyUC As Global.System.Data.DataColumn
        
        Private columnNeighborhood As Global.System.Data.DataColumn
        
        Private columnBoroughDescription As Global.System.Data.DataColumn
        
        Private columnPropInfoSum As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsMontlyPI As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsAnnualPI As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsDSCRBeforeRR As Global.System.Data.DataColumn
        
        Private columnPropertyFinancialsDSCRAfterRR As Global.System.Data.DataColumn
        
        Private columnTotalCost As Global.System.Data.DataColumn
        
        Private columnTotalCashInvestment As Global.System.Data.DataColumn
        
        Private columnNetCashReturn As Global.System.Data.DataColumn
        
        Private columnPrincipalReduction As Global.System.Data.DataColumn
        
        Private columnTotalCashReturn As Global.System.Data.DataColumn
        
        Private columnCashOnCash As Global.System.Data.DataColumn
        
        Private columnROI As Global.System.Data.DataColumn
        
        Private columnPropertyNumberIndustrialUnits As Global.System.Data.DataColumn
        
        Private columnImage1 As Global.System.Data.DataColumn
        
        Private columnPhoto1 As Global.System.Data.DataColumn
        
        Private columnImage2 As Global.System.Data.DataColumn
        
        Private columnPhoto2 As Global.System.Data.DataColumn
        
        Private columnImage3 As Global.System.Data.DataColumn
        
        Private columnPhoto3 As Global.System.Data.DataColumn
        
        Private columnImage4 As Global.System.Data.DataColumn
        
        Private columnPhoto4 As Global.System.Data.DataColumn
        
        Private columnPropertySqFtResidential As Global.System.Data.DataColumn
        
        Private columnPropertySqFtCommercial As Global.System.Data.DataColumn
        
        Private columnPropertySqFtRetail As Global.System.Data.DataColumn
        
        Private columnPropertySqFtIndustrial As Global.System.Data.DataColumn
        
        Private columnPropertyOwningEntityABookUC_FK As Global.System.Data.DataColumn
        
        Private columnPropertyNotes As Global.System.Data.DataColumn
        
        Private columnPropertyResidentialDownPayment As Global.System.Data.DataColumn
        
        Private columnPropertyResidentialTaxes As Global.System.Data.DataColumn
        
        Private columnPropertyResidentialInsurance As Global.System.Data.DataColumn
        
        Private columnLogo1 As Global.System.Data.DataColumn
        
        Friend ReadOnly Property ROIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnROI
            End Get
        End Property
        
        Friend ReadOnly Property PropertyNumberIndustrialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberIndustrialUnits
            End Get
        End Property
        
        Friend ReadOnly Property Image1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnImage1
            End Get
        End Property
        
        Friend ReadOnly Property Photo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoto1
            End Get
        End Property
        
        Friend ReadOnly Property Image2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnImage2
            End Get
        End Property
        
        Friend ReadOnly Property Photo2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoto2
            End Get
        End Property
        
        Friend ReadOnly Property Image3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnImage3
            End Get
        End Property
        
        Friend ReadOnly Property Photo3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoto3
            End Get
        End Property
        
        Friend ReadOnly Property Image4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnImage4
            End Get
        End Property
        
        Friend ReadOnly Property Photo4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoto4
            End Get
        End Property
        
        Friend ReadOnly Property PropertySqFtResidentialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFtResidential
            End Get
        End Property
        
        Friend ReadOnly Property PropertySqFtCommercialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFtCommercial
            End Get
        End Property
        
        Friend ReadOnly Property PropertySqFtRetailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFtRetail
            End Get
        End Property
        
        Friend ReadOnly Property PropertySqFtIndustrialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFtIndustrial
            End Get
        End Property
        
        Friend ReadOnly Property PropertyOwningEntityABookUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyOwningEntityABookUC_FK
            End Get
        End Property
        
        Friend ReadOnly Property PropertyNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNotes
            End Get
        End Property
        
        Friend ReadOnly Property PropertyResidentialDownPaymentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyResidentialDownPayment
            End Get
        End Property
        
        Friend ReadOnly Property PropertyResidentialTaxesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyResidentialTaxes
            End Get
        End Property
        
        Friend ReadOnly Property PropertyResidentialInsuranceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyResidentialInsurance
            End Get
        End Property
        
        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As vw_Crystal_PropertyDataRow
            Get
                Return CType(Me.Rows(index),vw_Crystal_PropertyDataRow)
            End Get
        End Property
        
        Public Overloads Sub Addvw_Crystal_PropertyDataRow(ByVal row As vw_Crystal_PropertyDataRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function Addvw_Crystal_PropertyDataRow( _
                    ByVal PropertyFileAsName As String,  _
                    ByVal PropertyTypeUC_FK As Integer,  _
                    ByVal PropertyDescription As String,  _
                    ByVal PropertyAddress As String,  _
                    ByVal PropertyCityStateZip As String,  _
                    ByVal PropertyCounty As String,  _
                    ByVal PropertyLocation As String,  _
                    ByVal PropertyBlock As String,  _
                    ByVal PropertyLot As String,  _
                    ByVal PropertySqFeet As Integer,  _
                    ByVal PropertyNumberFloors As Integer,  _
                    ByVal PropertyNumberBeds As Integer,  _
                    ByVal PropertyNumberBaths As Integer,  _
                    ByVal PropertyWhoModifiedUserLogin_FK As String,  _
                    ByVal PropertyNumberRooms As Integer,  _
                    ByVal PropertyRoomLayout As String,  _
                    ByVal PropertyLotSize As String,  _
                    ByVal PropertyBuildingSize As String,  _
                    ByVal PropertyNumberBuildings As Integer,  _
                    ByVal PropertyNumberTotalUnits As Integer,  _
                    ByVal PropertyNumberCommercialUnits As Integer,  _
                    ByVal PropertyNumberResidentialUnits As Integer,  _
                    ByVal PropertyNumberRetailUnits As Integer,  _
                    ByVal PropertyUnitNumber As String,  _
                    ByVal PropertyUnitLine As String,  _
                    ByVal PropertyClassificationUC_FK As Integer,  _
                    ByVal PropertyOwningEntityName As String,  _
                    ByVal PropertyMainContactABookUC_FK As Integer,  _
                    ByVal PropertyMyOwn As Boolean,  _
                    ByVal PropertyEnviroIssues As String,  _
                    ByVal PropertyPrivate As Boolean,  _
                    ByVal PropertyComments As String,  _
                    ByVal PropertyDeleted As Boolean,  _
                    ByVal PropertyDateTimeEntered As Date,  _
                    ByVal PropertyWhoEnteredUserLogin_FK As String,  _
                    ByVal PropertyDateTimeModified As Date,  _
                    ByVal PropertyClassificationType As String,  _
                    ByVal PropertyClassificationIsUnit As Boolean,  _
                    ByVal PropertyClassificationIsSingleFamily As Boolean,  _
                    ByVal PropertyClassificationIsResidential As Boolean,  _
                    ByVal PropertyFinancialsEffectiveGrossIncome As Double,  _
                    ByVal PropertyFinancialsVacancyPercent As Double,  _
                    ByVal PropertyFinancialsVacancyDollars As Double,  _
                    ByVal PropertyFinancialsReserveExpenses As Double,  _
                    ByVal PropertyFinancialsLoanType As String,  _
                    ByVal PropertyFinancialsCapRate As Double,  _
                    ByVal PropertyFinancialsInterestRate As Double,  _
                    ByVal PropertyFinancialsLTV As Double,  _
                    ByVal PropertyFinancialsPurchasePrice As Double,  _
                    ByVal PropertyFinancialsLoanAmount As Double,  _
                    ByVal PropertyFinancialsTerm As Double,  _
                    ByVal PropertyFinancialsAmort As String,  _
                    ByVal PropertyFinancialsOtherIncome As Double,  _
                    ByVal PropertyFinancialsRentalIncome As Double,  _
                    ByVal PropertyFinancialsManagementExpensePercent As Double,  _
                    ByVal PropertyFinancialsManagementExpenseDollars As Double,  _
                    ByVal PropertyFinancialsOtherExpenses As Double,  _
                    ByVal PropertyFinancialsTotalExpenses As Double,  _
                    ByVal PropertyFinancialsNOIBeforeRR As Double,  _
                    ByVal PropertyFinancialsNOIAfterRR As Double,  _
                    ByVal PropertyFinancialsROI_PurchasePrice As Double,  _
                    ByVal PropertyFinancialsROI_ClosingCostPercent As Double,  _
                    ByVal PropertyFinancialsROI_ClosingCostDollars As Double,  _
                    ByVal PropertyFinancialsROI_LoanAmount As Double,  _
                    ByVal PropertyFinancialsROI_NOI As Double,  _
                    ByVal PropertyFinancialsROI_MonthlyPI As Double,  _
                    ByVal PropertyFinancialsTIDollars As Double,  _
                    ByVal PropertyFinancialsTIDollarsPerSqFt As Double,  _
                    ByVal PropertyFinancialsTISqFt As Double,  _
                    ByVal PropertyFinancialsTIDollarsPerUnit As Double,  _
                    ByVal PropertyFinancialsTIUnits As Double,  _
                    ByVal PropertyFinancialsLCDollars As Double,  _
                    ByVal PropertyFinancialsLCDollarsPerSqFt As Double,  _
                    ByVal PropertyFinancialsLCSqFt As Double,  _
                    ByVal PropertyFinancialsLCDollarsPerUnit As Double,  _
                    ByVal PropertyFinancialsLCUnits As Double,  _
                    ByVal PropertyFinancialsComments As String,  _
                    ByVal PropertyFinancialsDateTimeEntered As Date,  _
                    ByVal PropertyFinancialsWhoEnteredUserLogin_FK As String,  _
                    ByVal PropertyFinancialsDateTimeModified As Date,  _
                    ByVal PropertyFinancialsWhoModifiedUserLogin_FK As String,  _
                    ByVal PropertyFinancialsCalculatorType As Integer,  _
                    ByVal PropertyFinancialsAdditionalRentalIncome As Double,  _
                    ByVal BuildingCodeDescription As String,  _
                    ByVal PropertyUC As Integer,  _
                    ByVal Neighborhood As String,  _
                    ByVal BoroughDescription As String,  _
                    ByVal PropInfoSum As String,  _
                    ByVal PropertyFinancialsMontlyPI As Double,  _
                    ByVal PropertyFinancialsAnnualPI As Double,  _
                    ByVal PropertyFinancialsDSCRBeforeRR As Double,  _
                    ByVal PropertyFinancialsDSCRAfterRR As Double,  _
                    ByVal TotalCost As Double,  _
                    ByVal TotalCashInvestment As Double,  _
                    ByVal NetCashReturn As Double,  _
                    ByVal PrincipalReduction As Double,  _
                    ByVal TotalCashReturn As Double,  _
                    ByVal CashOnCash As Double,  _
                    ByVal ROI As Double,  _
                    ByVal PropertyNumberIndustrialUnits As Integer,  _
                    ByVal Image1 As String,  _
                    ByVal Photo1() As Byte,  _
                    ByVal Image2 As String,  _
                    ByVal Photo2() As Byte,  _
                    ByVal Image3 As String,  _
                    ByVal Photo3() As Byte,  _
                    ByVal Image4 As String,  _
                    ByVal Photo4() As Byte,  _
                    ByVal PropertySqFtResidential As String,  _
                    ByVal PropertySqFtCommercial As String,  _
                    ByVal PropertySqFtRetail As String,  _
                    ByVal PropertySqFtIndustrial As String,  _
                    ByVal PropertyOwningEntityABookUC_FK As Integer,  _
                    ByVal PropertyNotes As String,  _
                    ByVal PropertyResidentialDownPayment As Double,  _
                    ByVal PropertyResidentialTaxes As Double,  _
                    ByVal PropertyResidentialInsurance As Double,  _
                    ByVal Logo1() As Byte) As vw_Crystal_PropertyDataRow
            Dim rowvw_Crystal_PropertyDataRow As vw_Crystal_PropertyDataRow = CType(Me.NewRow,vw_Crystal_PropertyDataRow)
            Dim columnValuesArray() As Object = New Object() {PropertyFileAsName, PropertyTypeUC_FK, PropertyDescription, PropertyAddress, PropertyCityStateZip, PropertyCounty, PropertyLocation, PropertyBlock, PropertyLot, PropertySqFeet, PropertyNumberFloors, PropertyNumberBeds, PropertyNumberBaths, PropertyWhoModifiedUserLogin_FK, PropertyNumberRooms, PropertyRoomLayout, PropertyLotSize, PropertyBuildingSize, PropertyNumberBuildings, PropertyNumberTotalUnits, PropertyNumberCommercialUnits, PropertyNumberResidentialUnits, PropertyNumberRetailUnits, PropertyUnitNumber, PropertyUnitLine, PropertyClassificationUC_FK, PropertyOwningEntityName, PropertyMainContactABookUC_FK, PropertyMyOwn, PropertyEnviroIssues, PropertyPrivate, PropertyComments, PropertyDeleted, PropertyDateTimeEntered, PropertyWhoEnteredUserLogin_FK, PropertyDateTimeModified, PropertyClassificationType, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential, PropertyFinancialsEffectiveGrossIncome, PropertyFinancialsVacancyPercent, PropertyFinancialsVacancyDollars, PropertyFinancialsReserveExpenses, PropertyFinancialsLoanType, PropertyFinancialsCapRate, PropertyFinancialsInterestRate, PropertyFinancialsLTV, PropertyFinancialsPurchasePrice, PropertyFinancialsLoanAmount, PropertyFinancialsTerm, PropertyFinancialsAmort, PropertyFinancialsOtherIncome, PropertyFinancialsRentalIncome, PropertyFinancialsManagementExpensePercent, PropertyFinancialsManagementExpenseDollars, PropertyFinancialsOtherExpenses, PropertyFinancialsTotalExpenses, PropertyFinancialsNOIBeforeRR, PropertyFinancialsNOIAfterRR, PropertyFinancialsROI_PurchasePrice, PropertyFinancialsROI_ClosingCostPercent, PropertyFinancialsROI_ClosingCostDollars, PropertyFinancialsROI_LoanAmount, PropertyFinancialsROI_NOI, PropertyFinancialsROI_MonthlyPI, PropertyFinancialsTIDollars, PropertyFinancialsTIDollarsPerSqFt, PropertyFinancialsTISqFt, PropertyFinancialsTIDollarsPerUnit, PropertyFinancialsTIUnits, PropertyFinancialsLCDollars, PropertyFinancialsLCDollarsPerSqFt, PropertyFinancialsLCSqFt, PropertyFinancialsLCDollarsPerUnit, PropertyFinancialsLCUnits, PropertyFinancialsComments, PropertyFinancialsDateTimeEntered, PropertyFinancialsWhoEnteredUserLogin_FK, PropertyFinancialsDateTimeModified, PropertyFinancialsWhoModifiedUserLogin_FK, PropertyFinancialsCalculatorType, PropertyFinancialsAdditionalRentalIncome, BuildingCodeDescription, PropertyUC, Neighborhood, BoroughDescription, PropInfoSum, PropertyFinancialsMontlyPI, PropertyFinancialsAnnualPI, PropertyFinancialsDSCRBeforeRR, PropertyFinancialsDSCRAfterRR, TotalCost, TotalCashInvestment, NetCashReturn, PrincipalReduction, TotalCashReturn, CashOnCash, ROI, PropertyNumberIndustrialUnits, Image1, Photo1, Image2, Photo2, Image3, Photo3, Image4, Photo4, PropertySqFtResidential, PropertySqFtCommercial, PropertySqFtRetail, PropertySqFtIndustrial, PropertyOwningEntityABookUC_FK, PropertyNotes, PropertyResidentialDownPayment, PropertyResidentialTaxes, PropertyResidentialInsurance, Logo1}
            rowvw_Crystal_PropertyDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowvw_Crystal_PropertyDataRow)
            Return rowvw_Crystal_PropertyDataRow
        End Function
        
        Public Function FindByPropertyUC(ByVal PropertyUC As Integer) As vw_Crystal_PropertyDataRow
            Return CType(Me.Rows.Find(New Object() {PropertyUC}),vw_Crystal_PropertyDataRow)
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As vw_Crystal_PropertyDataDataTable = CType(MyBase.Clone,vw_Crystal_PropertyDataDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New vw_Crystal_PropertyDataDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnPropertyFileAsName = MyBase.Columns("PropertyFileAsName")
            Me.columnPropertyTypeUC_FK = MyBase.Columns("PropertyTypeUC_FK")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyAddress = MyBase.Columns("PropertyAddress")
            Me.columnPropertyCityStateZip = MyBase.Columns("PropertyCityStateZip")
            Me.columnPropertyCounty = MyBase.Columns("PropertyCounty")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertySqFeet = MyBase.Columns("PropertySqFeet")
            Me.columnPropertyNumberFloors = MyBase.Columns("PropertyNumberFloors")
            Me.columnPropertyNumberBeds = MyBase.Columns("PropertyNumberBeds")
            Me.columnPropertyNumberBaths = MyBase.Columns("PropertyNumberBaths")
            Me.columnPropertyWhoModifiedUserLogin_FK = MyBase.Columns("PropertyWhoModifiedUserLogin_FK")
            Me.columnPropertyNumberRooms = MyBase.Columns("PropertyNumberRooms")
            Me.columnPropertyRoomLayout = MyBase.Columns("PropertyRoomLayout")
            Me.columnPropertyLotSize = MyBase.Columns("PropertyLotSize")
            Me.columnPropertyBuildingSize = MyBase.Columns("PropertyBuildingSize")
            Me.columnPropertyNumberBuildings = MyBase.Columns("PropertyNumberBuildings")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberCommercialUnits = MyBase.Columns("PropertyNumberCommercialUnits")
            Me.columnPropertyNumberResidentialUnits = MyBase.Columns("PropertyNumberResidentialUnits")
            Me.columnPropertyNumberRetailUnits = MyBase.Columns("PropertyNumberRetailUnits")
            Me.columnPropertyUnitNumber = MyBase.Columns("PropertyUnitNumber")
            Me.columnPropertyUnitLine = MyBase.Columns("PropertyUnitLine")
            Me.columnPropertyClassificationUC_FK = MyBase.Columns("PropertyClassificationUC_FK")
            Me.columnPropertyOwningEntityName = MyBase.Columns("PropertyOwningEntityName")
            Me.columnPropertyMainContactABookUC_FK = MyBase.Columns("PropertyMainContactABookUC_FK")
            Me.columnPropertyMyOwn = MyBase.Columns("PropertyMyOwn")
            Me.columnPropertyEnviroIssues = MyBase.Columns("PropertyEnviroIssues")
            Me.columnPropertyPrivate = MyBase.Columns("PropertyPrivate")
            Me.columnPropertyComments = MyBase.Columns("PropertyComments")
            Me.columnPropertyDeleted = MyBase.Columns("PropertyDeleted")
            Me.columnPropertyDateTimeEntered = MyBase.Columns("PropertyDateTimeEntered")
            Me.columnPropertyWhoEnteredUserLogin_FK = MyBase.Columns("PropertyWhoEnteredUserLogin_FK")
            Me.columnPropertyDateTimeModified = MyBase.Columns("PropertyDateTimeModified")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyClassificationIsUnit = MyBase.Columns("PropertyClassificationIsUnit")
            Me.columnPropertyClassificationIsSingleFamily = MyBase.Columns("PropertyClassificationIsSingleFamily")
            Me.columnPropertyClassificationIsResidential = MyBase.Columns("PropertyClassificationIsResidential")
            Me.columnPropertyFinancialsEffectiveGrossIncome = MyBase.Columns("PropertyFinancialsEffectiveGrossIncome")
            Me.columnPropertyFinancialsVacancyPercent = MyBase.Columns("PropertyFinancialsVacancyPercent")
            Me.columnPropertyFinancialsVacancyDollars = MyBase.Columns("PropertyFinancialsVacancyDollars")
            Me.columnPropertyFinancialsReserveExpenses = MyBase.Columns("PropertyFinancialsReserveExpenses")
            Me.columnPropertyFinancialsLoanType = MyBase.Columns("PropertyFinancialsLoanType")
            Me.columnPropertyFinancialsCapRate = MyBase.Columns("PropertyFinancialsCapRate")
            Me.columnPropertyFinancialsInterestRate = MyBase.Columns("PropertyFinancialsInterestRate")
            Me.columnPropertyFinancialsLTV = MyBase.Columns("PropertyFinancialsLTV")
            Me.columnPropertyFinancialsPurchasePrice = MyBase.Columns("PropertyFinancialsPurchasePrice")
            Me.columnPropertyFinancialsLoanAmount = MyBase.Columns("PropertyFinancialsLoanAmount")
            Me.columnPropertyFinancialsTerm = MyBase.Columns("PropertyFinancialsTerm")
            Me.columnPropertyFinancialsAmort = MyBase.Columns("PropertyFinancialsAmort")
            Me.columnPropertyFinancialsOtherIncome = MyBase.Columns("PropertyFinancialsOtherIncome")
            Me.columnPropertyFinancialsRentalIncome = MyBase.Columns("PropertyFinancialsRentalIncome")
            Me.columnPropertyFinancialsManagementExpensePercent = MyBase.Columns("PropertyFinancialsManagementExpensePercent")
            Me.columnPropertyFinancialsManagementExpenseDollars = MyBase.Columns("PropertyFinancialsManagementExpenseDollars")
            Me.columnPropertyFinancialsOtherExpenses = MyBase.Columns("PropertyFinancialsOtherExpenses")
            Me.columnPropertyFinancialsTotalExpenses = MyBase.Columns("PropertyFinancialsTotalExpenses")
            Me.columnPropertyFinancialsNOIBeforeRR = MyBase.Columns("PropertyFinancialsNOIBeforeRR")
            Me.columnPropertyFinancialsNOIAfterRR = MyBase.Columns("PropertyFinancialsNOIAfterRR")
            Me.columnPropertyFinancialsROI_PurchasePrice = MyBase.Columns("PropertyFinancialsROI_PurchasePrice")
            Me.columnPropertyFinancialsROI_ClosingCostPercent = MyBase.Columns("PropertyFinancialsROI_ClosingCostPercent")
            Me.columnPropertyFinancialsROI_ClosingCostDollars = MyBase.Columns("PropertyFinancialsROI_ClosingCostDollars")
            Me.columnPropertyFinancialsROI_LoanAmount = MyBase.Columns("PropertyFinancialsROI_LoanAmount")
            Me.columnPropertyFinancialsROI_NOI = MyBase.Columns("PropertyFinancialsROI_NOI")
            Me.columnPropertyFinancialsROI_MonthlyPI = MyBase.Columns("PropertyFinancialsROI_MonthlyPI")
            Me.columnPropertyFinancialsTIDollars = MyBase.Columns("PropertyFinancialsTIDollars")
            Me.columnPropertyFinancialsTIDollarsPerSqFt = MyBase.Columns("PropertyFinancialsTIDollarsPerSqFt")
            Me.columnPropertyFinancialsTISqFt = MyBase.Columns("PropertyFinancialsTISqFt")
            Me.columnPropertyFinancialsTIDollarsPerUnit = MyBase.Columns("PropertyFinancialsTIDollarsPerUnit")
            Me.columnPropertyFinancialsTIUnits = MyBase.Columns("PropertyFinancialsTIUnits")
            Me.columnPropertyFinancialsLCDollars = MyBase.Columns("PropertyFinancialsLCDollars")
            Me.columnPropertyFinancialsLCDollarsPerSqFt = MyBase.Columns("PropertyFinancialsLCDollarsPerSqFt")
            Me.columnPropertyFinancialsLCSqFt = MyBase.Columns("PropertyFinancialsLCSqFt")
            Me.columnPropertyFinancialsLCDollarsPerUnit = MyBase.Columns("PropertyFinancialsLCDollarsPerUnit")
            Me.columnPropertyFinancialsLCUnits = MyBase.Columns("PropertyFinancialsLCUnits")
            Me.columnPropertyFinancialsComments = MyBase.Columns("PropertyFinancialsComments")
            Me.columnPropertyFinancialsDateTimeEntered = MyBase.Columns("PropertyFinancialsDateTimeEntered")
            Me.columnPropertyFinancialsWhoEnteredUserLogin_FK = MyBase.Columns("PropertyFinancialsWhoEnteredUserLogin_FK")
            Me.columnPropertyFinancialsDateTimeModified = MyBase.Columns("PropertyFinancialsDateTimeModified")
            Me.columnPropertyFinancialsWhoModifiedUserLogin_FK = MyBase.Columns("PropertyFinancialsWhoModifiedUserLogin_FK")
            Me.columnPropertyFinancialsCalculatorType = MyBase.Columns("PropertyFinancialsCalculatorType")
            Me.columnPropertyFinancialsAdditionalRentalIncome = MyBase.Columns("PropertyFinancialsAdditionalRentalIncome")
            Me.columnBuildingCodeDescription = MyBase.Columns("BuildingCodeDescription")
            Me.columnPropertyUC = MyBase.Columns("PropertyUC")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnBoroughDescription = MyBase.Columns("BoroughDescription")
            Me.columnPropInfoSum = MyBase.Columns("PropInfoSum")
            Me.columnPropertyFinancialsMontlyPI = MyBase.Columns("PropertyFinancialsMontlyPI")
            Me.columnPropertyFinancialsAnnualPI = MyBase.Columns("PropertyFinancialsAnnualPI")
            Me.columnPropertyFinancialsDSCRBeforeRR = MyBase.Columns("PropertyFinancialsDSCRBeforeRR")
            Me.columnPropertyFinancialsDSCRAfterRR = MyBase.Columns("PropertyFinancialsDSCRAfterRR")
            Me.columnTotalCost = MyBase.Columns("TotalCost")
            Me.columnTotalCashInvestment = MyBase.Columns("TotalCashInvestment")
            Me.columnNetCashReturn = MyBase.Columns("NetCashReturn")
            Me.columnPrincipalReduction = MyBase.Columns("PrincipalReduction")
            Me.columnTotalCashReturn = MyBase.Columns("TotalCashReturn")
            Me.columnCashOnCash = MyBase.Columns("CashOnCash")
            Me.columnROI = MyBase.Columns("ROI")
            Me.columnPropertyNumberIndustrialUnits = MyBase.Columns("PropertyNumberIndustrialUnits")
            Me.columnImage1 = MyBase.Columns("Image1")
            Me.columnPhoto1 = MyBase.Columns("Photo1")
            Me.columnImage2 = MyBase.Columns("Image2")
            Me.columnPhoto2 = MyBase.Columns("Photo2")
            Me.columnImage3 = MyBase.Columns("Image3")
            Me.columnPhoto3 = MyBase.Columns("Photo3")
            Me.columnImage4 = MyBase.Columns("Image4")
            Me.columnPhoto4 = MyBase.Columns("Photo4")
            Me.columnPropertySqFtResidential = MyBase.Columns("PropertySqFtResidential")
            Me.columnPropertySqFtCommercial = MyBase.Columns("PropertySqFtCommercial")
            Me.columnPropertySqFtRetail = MyBase.Columns("PropertySqFtRetail")
            Me.columnPropertySqFtIndustrial = MyBase.Columns("PropertySqFtIndustrial")
            Me.columnPropertyOwningEntityABookUC_FK = MyBase.Columns("PropertyOwningEntityABookUC_FK")
            Me.columnPropertyNotes = MyBase.Columns("PropertyNotes")
            Me.columnPropertyResidentialDownPayment = MyBase.Columns("PropertyResidentialDownPayment")
            Me.columnPropertyResidentialTaxes = MyBase.Columns("PropertyResidentialTaxes")
            Me.columnPropertyResidentialInsurance = MyBase.Columns("PropertyResidentialInsurance")
            Me.columnLogo1 = MyBase.Columns("Logo1")
        End Sub
        
    End Class
    
End Class
