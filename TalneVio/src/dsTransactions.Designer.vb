Partial Public Class dsTransactions
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_TransactionDataDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassTypeUC_FK
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property
        
        Friend ReadOnly Property PropertyFinancialsROI_PurchasePriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_PurchasePrice
            End Get
        End Property
        
        Friend ReadOnly Property PropertyFinancialsROI_closingCostDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_closingCostDollars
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
        
        Friend ReadOnly Property PropertyFinancialsROI_MonthlyPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_MonthlyPI
            End Get
        End Property
        
        Friend ReadOnly Property BoroughDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBoroughDescription
            End Get
        End Property
        
        Friend ReadOnly Property PropertyCountyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCounty
            End Get
        End Property
        
        Friend ReadOnly Property quoteStatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnquoteStatus
            End Get
        End Property
        
        Friend ReadOnly Property bidStatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbidStatus
            End Get
        End Property
        
        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property
        
        Friend ReadOnly Property OtherContactsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOtherContacts
            End Get
        End Property
        
        Friend ReadOnly Property SalespersonsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSalespersons
            End Get
        End Property
        
        Friend ReadOnly Property MainContactDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactDescription
            End Get
        End Property
        
        Friend ReadOnly Property NotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNotes
            End Get
        End Property
        
        Friend ReadOnly Property StatusOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusOrder
            End Get
        End Property
        
        Friend ReadOnly Property StatusOrder1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusOrder1
            End Get
        End Property
        
        Friend ReadOnly Property BankerPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankerPhone
            End Get
        End Property
        
        Friend ReadOnly Property BankerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankerName
            End Get
        End Property
        
        Friend ReadOnly Property BankNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBankName
            End Get
        End Property
        
        Friend ReadOnly Property BidderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBidder
            End Get
        End Property
        
        Friend ReadOnly Property BrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBroker
            End Get
        End Property
        
        Friend ReadOnly Property TenantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTenant
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_TransactionDataRow
            Get
                Return CType(Me.Rows(index),Crystal_TransactionDataRow)
            End Get
        End Property
        
        Public Overloads Sub AddCrystal_TransactionDataRow(ByVal row As Crystal_TransactionDataRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddCrystal_TransactionDataRow( _
                    ByVal DealUC As Integer,  _
                    ByVal PropertyUC_FK As Integer,  _
                    ByVal FileNumber As String,  _
                    ByVal DealType_FK As Integer,  _
                    ByVal Deleted As Boolean,  _
                    ByVal DealName As String,  _
                    ByVal IsPrivate As Boolean,  _
                    ByVal DealTypeUC As String,  _
                    ByVal DealUC_FK As Integer,  _
                    ByVal SpecificDealUC As Integer,  _
                    ByVal QuoteBidOfferUC As Integer,  _
                    ByVal DealBrokerageExclusiveBroker As String,  _
                    ByVal DealBrokerageAskingPrice As Decimal,  _
                    ByVal DealProcScheduleClosingDate As Integer,  _
                    ByVal StatusCode As String,  _
                    ByVal StatusUC As Integer,  _
                    ByVal StatusDescription As String,  _
                    ByVal DealFinancingLoanAmount As Decimal,  _
                    ByVal DealFinancingQuoteAmountRequested As Decimal,  _
                    ByVal DealFinancingQuoteReceivedQuote As Decimal,  _
                    ByVal DealLeasingAvailability As Date,  _
                    ByVal DealLeasingUnitNumber As String,  _
                    ByVal DealLeasingPriceMonthly As Decimal,  _
                    ByVal DealLeasingPriceAnnual As Decimal,  _
                    ByVal DealLeasingPricePSF As Decimal,  _
                    ByVal DealLeasingSQFeet As Integer,  _
                    ByVal DealLeasingDirectOrBrokerage As Integer,  _
                    ByVal DealLeasingOfferStartDate As Date,  _
                    ByVal DealLeasingOfferEndDate As Date,  _
                    ByVal DealLeasingOfferSqFeet As Integer,  _
                    ByVal DealLeasingOfferPriceMonthly As Decimal,  _
                    ByVal DealLeasingOfferAnnual As Decimal,  _
                    ByVal DealLeasingOfferAnnualPSF As Decimal,  _
                    ByVal DealLeasingOfferDate As Date,  _
                    ByVal DealLeasingOfferAnnualEscalation As Decimal,  _
                    ByVal DealLeasingOfferAnnualEscalationPct As Decimal,  _
                    ByVal DealLeasingOfferComments As String,  _
                    ByVal DealLeasingOfferDepositRequired As String,  _
                    ByVal DealLeasingOfferLandlordLastPrice As Decimal,  _
                    ByVal DealLeasingOfferLandlordLastPriceDate As Date,  _
                    ByVal DealLeasingOfferTenantLastPrice As Decimal,  _
                    ByVal DealLeasingOfferTenantLastPriceDate As Date,  _
                    ByVal DealLeasingOfferOwner As String,  _
                    ByVal DealLeasingOfferBroker As String,  _
                    ByVal DealBrokerageBidPrice As Decimal,  _
                    ByVal DealBrokerageBidStatusUC_FK As Integer,  _
                    ByVal DealBrokerageBidDate As Date,  _
                    ByVal DealBrokerageBidFees As String,  _
                    ByVal DealBrokerageBidComments As String,  _
                    ByVal DealBrokerageBidDepositRequired As String,  _
                    ByVal DealBrokerageBidDueDiligencePeriod As String,  _
                    ByVal DealBrokerageBidSellerLastPrice As Decimal,  _
                    ByVal DealBrokerageBidSellerLastPriceDate As Date,  _
                    ByVal DealBrokerageBidBuyerLastPrice As Decimal,  _
                    ByVal DealBrokerageBidBuyerLastPriceDate As Date,  _
                    ByVal DealBrokerageBidDeleted As Boolean,  _
                    ByVal DealBrokerageBidInitialDeposit As Decimal,  _
                    ByVal DealBrokerageBidSecondDeposit As Decimal,  _
                    ByVal DealBrokerageBidClosingDate As Date,  _
                    ByVal DealBrokerageBidMortgageContingency As Decimal,  _
                    ByVal DealBrokerageBidClosingDays As String,  _
                    ByVal AdditionalSaleInfoDateOnMarket As Date,  _
                    ByVal DealFinancingQuoteDealFinancingUC_FK As Integer,  _
                    ByVal DealFinancingQuoteDateRequested As Date,  _
                    ByVal DealFinancingQuoteDateReceived As Date,  _
                    ByVal DealFinancingQuoteTerm As String,  _
                    ByVal DealFinancingQuoteAmort As String,  _
                    ByVal DealFinancingQuotePPP As String,  _
                    ByVal DealFinancingQuoteFees As String,  _
                    ByVal DealFinancingQuoteComments As String,  _
                    ByVal DealFinancingQuoteDateTimeEntered As Date,  _
                    ByVal DealFinancingQuoteWhoEnteredUserLogin_FK As String,  _
                    ByVal DealFinancingQuoteFeePct As Decimal,  _
                    ByVal DealFinancingQuoteInterestRate As Decimal,  _
                    ByVal DealFinancingQuotePrePaymentAllowedPercent As Decimal,  _
                    ByVal DealFinancingQuoteIndexed As Boolean,  _
                    ByVal DealFinancingQuoteIndexRate As Decimal,  _
                    ByVal DealFinancingQuoteSpreadRate As Decimal,  _
                    ByVal DealFinancingQuoteIndexRateDate As Date,  _
                    ByVal DealFinancingQuoteDeleted As Boolean,  _
                    ByVal DealFinancingQuoteFloorRate As Decimal,  _
                    ByVal DealFinancingQuoteCapRate As Decimal,  _
                    ByVal DealFinancingQuoteLoanToValue As Decimal,  _
                    ByVal DealFinancingQuotePrePaymentAllowedDollar As Decimal,  _
                    ByVal Selected As Boolean,  _
                    ByVal LoanTypeDescription As String,  _
                    ByVal Term As String,  _
                    ByVal DealTypeUC1 As Integer,  _
                    ByVal DealTypeDescription As String,  _
                    ByVal PropertyFileASName As String,  _
                    ByVal PropertyDescription As String,  _
                    ByVal PropertyAddress As String,  _
                    ByVal PropertyCityStateZip As String,  _
                    ByVal Neighborhood As String,  _
                    ByVal PropertyBlock As String,  _
                    ByVal PropertyLot As String,  _
                    ByVal PropertyLocation As String,  _
                    ByVal PropertyNumberTotalUnits As Integer,  _
                    ByVal PropertyNumberFloors As Integer,  _
                    ByVal PropertyBuildingSize As String,  _
                    ByVal PropertyLotSize As String,  _
                    ByVal PropertyClassificationType As String,  _
                    ByVal PropertyClassTypeUC_FK As Integer,  _
                    ByVal PropertyClassificationIsResidential As Boolean,  _
                    ByVal PropertyFinancialsROI_PurchasePrice As String,  _
                    ByVal PropertyFinancialsROI_closingCostDollars As String,  _
                    ByVal PropertyFinancialsROI_LoanAmount As String,  _
                    ByVal PropertyFinancialsROI_NOI As String,  _
                    ByVal PropertyFinancialsROI_MonthlyPI As String,  _
                    ByVal BoroughDescription As String,  _
                    ByVal PropertyCounty As String,  _
                    ByVal quoteStatus As String,  _
                    ByVal bidStatus As String,  _
                    ByVal MainContact As String,  _
                    ByVal OtherContacts As String,  _
                    ByVal Salespersons As String,  _
                    ByVal MainContactDescription As String,  _
                    ByVal Notes As String,  _
                    ByVal StatusOrder As Integer,  _
                    ByVal StatusOrder1 As Integer,  _
                    ByVal BankerPhone As String,  _
                    ByVal BankerName As String,  _
                    ByVal BankName As String,  _
                    ByVal Bidder As String,  _
                    ByVal Broker As String,  _
                    ByVal Tenant As String) As Crystal_TransactionDataRow
            Dim rowCrystal_TransactionDataRow As Crystal_TransactionDataRow = CType(Me.NewRow,Crystal_TransactionDataRow)
            Dim columnValuesArray() As Object = New Object() {DealUC, PropertyUC_FK, FileNumber, DealType_FK, Deleted, DealName, IsPrivate, DealTypeUC, DealUC_FK, SpecificDealUC, QuoteBidOfferUC, DealBrokerageExclusiveBroker, DealBrokerageAskingPrice, DealProcScheduleClosingDate, StatusCode, StatusUC, StatusDescription, DealFinancingLoanAmount, DealFinancingQuoteAmountRequested, DealFinancingQuoteReceivedQuote, DealLeasingAvailability, DealLeasingUnitNumber, DealLeasingPriceMonthly, DealLeasingPriceAnnual, DealLeasingPricePSF, DealLeasingSQFeet, DealLeasingDirectOrBrokerage, DealLeasingOfferStartDate, DealLeasingOfferEndDate, DealLeasingOfferSqFeet, DealLeasingOfferPriceMonthly, DealLeasingOfferAnnual, DealLeasingOfferAnnualPSF, DealLeasingOfferDate, DealLeasingOfferAnnualEscalation, DealLeasingOfferAnnualEscalationPct, DealLeasingOfferComments, DealLeasingOfferDepositRequired, DealLeasingOfferLandlordLastPrice, DealLeasingOfferLandlordLastPriceDate, DealLeasingOfferTenantLastPrice, DealLeasingOfferTenantLastPriceDate, DealLeasingOfferOwner, DealLeasingOfferBroker, DealBrokerageBidPrice, DealBrokerageBidStatusUC_FK, DealBrokerageBidDate, DealBrokerageBidFees, DealBrokerageBidComments, DealBrokerageBidDepositRequired, DealBrokerageBidDueDiligencePeriod, DealBrokerageBidSellerLastPrice, DealBrokerageBidSellerLastPriceDate, DealBrokerageBidBuyerLastPrice, DealBrokerageBidBuyerLastPriceDate, DealBrokerageBidDeleted, DealBrokerageBidInitialDeposit, DealBrokerageBidSecondDeposit, DealBrokerageBidClosingDate, DealBrokerageBidMortgageContingency, DealBrokerageBidClosingDays, AdditionalSaleInfoDateOnMarket, DealFinancingQuoteDealFinancingUC_FK, DealFinancingQuoteDateRequested, DealFinancingQuoteDateReceived, DealFinancingQuoteTerm, DealFinancingQuoteAmort, DealFinancingQuotePPP, DealFinancingQuoteFees, DealFinancingQuoteComments, DealFinancingQuoteDateTimeEntered, DealFinancingQuoteWhoEnteredUserLogin_FK, DealFinancingQuoteFeePct, DealFinancingQuoteInterestRate, DealFinancingQuotePrePaymentAllowedPercent, DealFinancingQuoteIndexed, DealFinancingQuoteIndexRate, DealFinancingQuoteSpreadRate, DealFinancingQuoteIndexRateDate, DealFinancingQuoteDeleted, DealFinancingQuoteFloorRate, DealFinancingQuoteCapRate, DealFinancingQuoteLoanToValue, DealFinancingQuotePrePaymentAllowedDollar, Selected, LoanTypeDescription, Term, DealTypeUC1, DealTypeDescription, PropertyFileASName, PropertyDescription, PropertyAddress, PropertyCityStateZip, Neighborhood, PropertyBlock, PropertyLot, PropertyLocation, PropertyNumberTotalUnits, PropertyNumberFloors, PropertyBuildingSize, PropertyLotSize, PropertyClassificationType, PropertyClassTypeUC_FK, PropertyClassificationIsResidential, PropertyFinancialsROI_PurchasePrice, PropertyFinancialsROI_closingCostDollars, PropertyFinancialsROI_LoanAmount, PropertyFinancialsROI_NOI, PropertyFinancialsROI_MonthlyPI, BoroughDescription, PropertyCounty, quoteStatus, bidStatus, MainContact, OtherContacts, Salespersons, MainContactDescription, Notes, StatusOrder, StatusOrder1, BankerPhone, BankerName, BankName, Bidder, Broker, Tenant}
            rowCrystal_TransactionDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCrystal_TransactionDataRow)
            Return rowCrystal_TransactionDataRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Crystal_TransactionDataDataTable = CType(MyBase.Clone,Crystal_TransactionDataDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Crystal_TransactionDataDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnDealUC = MyBase.Columns("DealUC")
            Me.columnPropertyUC_FK = MyBase.Columns("PropertyUC_FK")
            Me.columnFileNumber = MyBase.Columns("FileNumber")
            Me.columnDealType_FK = MyBase.Columns("DealType_FK")
            Me.columnDeleted = MyBase.Columns("Deleted")
            Me.columnDealName = MyBase.Columns("DealName")
            Me.columnIsPrivate = MyBase.Columns("IsPrivate")
            Me.columnDealTypeUC = MyBase.Columns("DealTypeUC")
            Me.columnDealUC_FK = MyBase.Columns("DealUC_FK")
            Me.columnSpecificDealUC = MyBase.Columns("SpecificDealUC")
            Me.columnQuoteBidOfferUC = MyBase.Columns("QuoteBidOfferUC")
            Me.columnDealBrokerageExclusiveBroker = MyBase.Columns("DealBrokerageExclusiveBroker")
            Me.columnDealBrokerageAskingPrice = MyBase.Columns("DealBrokerageAskingPrice")
            Me.columnDealProcScheduleClosingDate = MyBase.Columns("DealProcScheduleClosingDate")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusUC = MyBase.Columns("StatusUC")
            Me.columnStatusDescription = MyBase.Columns("StatusDescription")
            Me.columnDealFinancingLoanAmount = MyBase.Columns("DealFinancingLoanAmount")
            Me.columnDealFinancingQuoteAmountRequested = MyBase.Columns("DealFinancingQuoteAmountRequested")
            Me.columnDealFinancingQuoteReceivedQuote = MyBase.Columns("DealFinancingQuoteReceivedQuote")
            Me.columnDealLeasingAvailability = MyBase.Columns("DealLeasingAvailability")
            Me.columnDealLeasingUnitNumber = MyBase.Columns("DealLeasingUnitNumber")
            Me.columnDealLeasingPriceMonthly = MyBase.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPriceAnnual = MyBase.Columns("DealLeasingPriceAnnual")
            Me.columnDealLeasingPricePSF = MyBase.Columns("DealLeasingPricePSF")
            Me.columnDealLeasingSQFeet = MyBase.Columns("DealLeasingSQFeet")
            Me.columnDealLeasingDirectOrBrokerage = MyBase.Columns("DealLeasingDirectOrBrokerage")
            Me.columnDealLeasingOfferStartDate = MyBase.Columns("DealLeasingOfferStartDate")
            Me.columnDealLeasingOfferEndDate = MyBase.Columns("DealLeasingOfferEndDate")
            Me.columnDealLeasingOfferSqFeet = MyBase.Columns("DealLeasingOfferSqFeet")
            Me.columnDealLeasingOfferPriceMonthly = MyBase.Columns("DealLeasingOfferPriceMonthly")
            Me.columnDealLeasingOfferAnnual = MyBase.Columns("DealLeasingOfferAnnual")
            Me.columnDealLeasingOfferAnnualPSF = MyBase.Columns("DealLeasingOfferAnnualPSF")
            Me.columnDealLeasingOfferDate = MyBase.Columns("DealLeasingOfferDate")
            Me.columnDealLeasingOfferAnnualEscalation = MyBase.Columns("DealLeasingOfferAnnualEscalation")
            Me.columnDealLeasingOfferAnnualEscalationPct = MyBase.Columns("DealLeasingOfferAnnualEscalationPct")
            Me.columnDealLeasingOfferComments = MyBase.Columns("DealLeasingOfferComments")
            Me.columnDealLeasingOfferDepositRequired = MyBase.Columns("DealLeasingOfferDepositRequired")
            Me.columnDealLeasingOfferLandlordLastPrice = MyBase.Columns("DealLeasingOfferLandlordLastPrice")
            Me.columnDealLeasingOfferLandlordLastPriceDate = MyBase.Columns("DealLeasingOfferLandlordLastPriceDate")
            Me.columnDealLeasingOfferTenantLastPrice = MyBase.Columns("DealLeasingOfferTenantLastPrice")
            Me.columnDealLeasingOfferTenantLastPriceDate = MyBase.Columns("DealLeasingOfferTenantLastPriceDate")
            Me.columnDealLeasingOfferOwner = MyBase.Columns("DealLeasingOfferOwner")
            Me.columnDealLeasingOfferBroker = MyBase.Columns("DealLeasingOfferBroker")
            Me.columnDealBrokerageBidPrice = MyBase.Columns("DealBrokerageBidPrice")
            Me.columnDealBrokerageBidStatusUC_FK = MyBase.Columns("DealBrokerageBidStatusUC_FK")
            Me.columnDealBrokerageBidDate = MyBase.Columns("DealBrokerageBidDate")
            Me.columnDealBrokerageBidFees = MyBase.Columns("DealBrokerageBidFees")
            Me.columnDealBrokerageBidComments = MyBase.Columns("DealBrokerageBidComments")
            Me.columnDealBrokerageBidDepositRequired = MyBase.Columns("DealBrokerageBidDepositRequired")
            Me.columnDealBrokerageBidDueDiligencePeriod = MyBase.Columns("DealBrokerageBidDueDiligencePeriod")
            Me.columnDealBrokerageBidSellerLastPrice = MyBase.Columns("DealBrokerageBidSellerLastPrice")
            Me.columnDealBrokerageBidSellerLastPriceDate = MyBase.Columns("DealBrokerageBidSellerLastPriceDate")
            Me.columnDealBrokerageBidBuyerLastPrice = MyBase.Columns("DealBrokerageBidBuyerLastPrice")
            Me.columnDealBrokerageBidBuyerLastPriceDate = MyBase.Columns("DealBrokerageBidBuyerLastPriceDate")
            Me.columnDealBrokerageBidDeleted = MyBase.Columns("DealBrokerageBidDeleted")
            Me.columnDealBrokerageBidInitialDeposit = MyBase.Columns("DealBrokerageBidInitialDeposit")
            Me.columnDealBrokerageBidSecondDeposit = MyBase.Columns("DealBrokerageBidSecondDeposit")
            Me.columnDealBrokerageBidClosingDate = MyBase.Columns("DealBrokerageBidClosingDate")
            Me.columnDealBrokerageBidMortgageContingency = MyBase.Columns("DealBrokerageBidMortgageContingency")
            Me.columnDealBrokerageBidClosingDays = MyBase.Columns("DealBrokerageBidClosingDays")
            Me.columnAdditionalSaleInfoDateOnMarket = MyBase.Columns("AdditionalSaleInfoDateOnMarket")
            Me.columnDealFinancingQuoteDealFinancingUC_FK = MyBase.Columns("DealFinancingQuoteDealFinancingUC_FK")
            Me.columnDealFinancingQuoteDateRequested = MyBase.Columns("DealFinancingQuoteDateRequested")
            Me.columnDealFinancingQuoteDateReceived = MyBase.Columns("DealFinancingQuoteDateReceived")
            Me.columnDealFinancingQuoteTerm = MyBase.Columns("DealFinancingQuoteTerm")
            Me.columnDealFinancingQuoteAmort = MyBase.Columns("DealFinancingQuoteAmort")
            Me.columnDealFinancingQuotePPP = MyBase.Columns("DealFinancingQuotePPP")
            Me.columnDealFinancingQuoteFees = MyBase.Columns("DealFinancingQuoteFees")
            Me.columnDealFinancingQuoteComments = MyBase.Columns("DealFinancingQuoteComments")
            Me.columnDealFinancingQuoteDateTimeEntered = MyBase.Columns("DealFinancingQuoteDateTimeEntered")
            Me.columnDealFinancingQuoteWhoEnteredUserLogin_FK = MyBase.Columns("DealFinancingQuoteWhoEnteredUserLogin_FK")
            Me.columnDealFinancingQuoteFeePct = MyBase.Columns("DealFinancingQuoteFeePct")
            Me.columnDealFinancingQuoteInterestRate = MyBase.Columns("DealFinancingQuoteInterestRate")
            Me.columnDealFinancingQuotePrePaymentAllowedPercent = MyBase.Columns("DealFinancingQuotePrePaymentAllowedPercent")
            Me.columnDealFinancingQuoteIndexed = MyBase.Columns("DealFinancingQuoteIndexed")
            Me.columnDealFinancingQuoteIndexRate = MyBase.Columns("DealFinancingQuoteIndexRate")
            Me.columnDealFinancingQuoteSpreadRate = MyBase.Columns("DealFinancingQuoteSpreadRate")
            Me.columnDealFinancingQuoteIndexRateDate = MyBase.Columns("DealFinancingQuoteIndexRateDate")
            Me.columnDealFinancingQuoteDeleted = MyBase.Columns("DealFinancingQuoteDeleted")
            Me.columnDealFinancingQuoteFloorRate = MyBase.Columns("DealFinancingQuoteFloorRate")
            Me.columnDealFinancingQuoteCapRate = MyBase.Columns("DealFinancingQuoteCapRate")
            Me.columnDealFinancingQuoteLoanToValue = MyBase.Columns("DealFinancingQuoteLoanToValue")
            Me.columnDealFinancingQuotePrePaymentAllowedDollar = MyBase.Columns("DealFinancingQuotePrePaymentAllowedDollar")
            Me.columnSelected = MyBase.Columns("Selected")
            Me.columnLoanTypeDescription = MyBase.Columns("LoanTypeDescription")
            Me.columnTerm = MyBase.Columns("Term")
            Me.columnDealTypeUC1 = MyBase.Columns("DealTypeUC1")
            Me.columnDealTypeDescription = MyBase.Columns("DealTypeDescription")
            Me.columnPropertyFileASName = MyBase.Columns("PropertyFileASName")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyAddress = MyBase.Columns("PropertyAddress")
            Me.columnPropertyCityStateZip = MyBase.Columns("PropertyCityStateZip")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberFloors = MyBase.Columns("PropertyNumberFloors")
            Me.columnPropertyBuildingSize = MyBase.Columns("PropertyBuildingSize")
            Me.columnPropertyLotSize = MyBase.Columns("PropertyLotSize")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyClassTypeUC_FK = MyBase.Columns("PropertyClassTypeUC_FK")
            Me.columnPropertyClassificationIsResidential = MyBase.Columns("PropertyClassificationIsResidential")
            Me.columnPropertyFinancialsROI_PurchasePrice = MyBase.Columns("PropertyFinancialsROI_PurchasePrice")
            Me.columnPropertyFinancialsROI_closingCostDollars = MyBase.Columns("PropertyFinancialsROI_closingCostDollars")
            Me.columnPropertyFinancialsROI_LoanAmount = MyBase.Columns("PropertyFinancialsROI_LoanAmount")
            Me.columnPropertyFinancialsROI_NOI = MyBase.Columns("PropertyFinancialsROI_NOI")
            Me.columnPropertyFinancialsROI_MonthlyPI = MyBase.Columns("PropertyFinancialsROI_MonthlyPI")
            Me.columnBoroughDescription = MyBase.Columns("BoroughDescription")
            Me.columnPropertyCounty = MyBase.Columns("PropertyCounty")
            Me.columnquoteStatus = MyBase.Columns("quoteStatus")
            Me.columnbidStatus = MyBase.Columns("bidStatus")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnOtherContacts = MyBase.Columns("OtherContacts")
            Me.columnSalespersons = MyBase.Columns("Salespersons")
            Me.columnMainContactDescription = MyBase.Columns("MainContactDescription")
            Me.columnNotes = MyBase.Columns("Notes")
            Me.columnStatusOrder = MyBase.Columns("StatusOrder")
            Me.columnStatusOrder1 = MyBase.Columns("StatusOrder1")
            Me.columnBankerPhone = MyBase.Columns("BankerPhone")
            Me.columnBankerName = MyBase.Columns("BankerName")
            Me.columnBankName = MyBase.Columns("BankName")
            Me.columnBidder = MyBase.Columns("Bidder")
            Me.columnBroker = MyBase.Columns("Broker")
            Me.columnTenant = MyBase.Columns("Tenant")
        End Sub
        
    End Class
    
End Class
