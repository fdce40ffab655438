Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_Property_TransactionDataDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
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
        
        Friend ReadOnly Property COCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOC
            End Get
        End Property
        
        Friend ReadOnly Property DealBrokerageBidBuyerLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidBuyerLastPrice
            End Get
        End Property
        
        Friend ReadOnly Property DFQBankNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDFQBankName
            End Get
        End Property
        
        Friend ReadOnly Property DFQBrokerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDFQBrokerName
            End Get
        End Property
        
        Friend ReadOnly Property LandlordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLandlord
            End Get
        End Property
        
        Friend ReadOnly Property TenantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTenant
            End Get
        End Property
        
        Friend ReadOnly Property BidderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBidder
            End Get
        End Property
        
        Friend ReadOnly Property DBBBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDBBBroker
            End Get
        End Property
        
        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property
        
        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As Crystal_Property_TransactionDataRow
            Get
                Return CType(Me.Rows(index),Crystal_Property_TransactionDataRow)
            End Get
        End Property
        
        Public Overloads Sub AddCrystal_Property_TransactionDataRow(ByVal row As Crystal_Property_TransactionDataRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddCrystal_Property_TransactionDataRow( _
                    ByVal PropertyUC As Integer,  _
                    ByVal DealTypeUC As String,  _
                    ByVal DealBrokerageAskingPrice As Decimal,  _
                    ByVal DealProcScheduleClosingDate As Integer,  _
                    ByVal StatusCode As String,  _
                    ByVal StatusUC As Integer,  _
                    ByVal DealFinancingQuoteAmountRequested As Decimal,  _
                    ByVal DealFinancingQuoteReceivedQuote As Decimal,  _
                    ByVal DealLeasingOfferStartDate As Date,  _
                    ByVal DealLeasingAvailability As Date,  _
                    ByVal DealLeasingUnitNumber As String,  _
                    ByVal DealLeasingPriceMonthly As Decimal,  _
                    ByVal DealLeasingPriceAnnual As Decimal,  _
                    ByVal DealLeasingOfferBroker As String,  _
                    ByVal DealBrokerageBidPrice As Decimal,  _
                    ByVal PropertyFileASName As String,  _
                    ByVal PropertyDescription As String,  _
                    ByVal PropertyStreetNumber As String,  _
                    ByVal PropertyStreetName As String,  _
                    ByVal PropertyCity As String,  _
                    ByVal PropertyState As String,  _
                    ByVal PropertyZip As String,  _
                    ByVal Neighborhood As String,  _
                    ByVal PropertyBlock As String,  _
                    ByVal PropertyLot As String,  _
                    ByVal PropertyClassificationType As String,  _
                    ByVal PropertyClassificationUC As Integer,  _
                    ByVal CapRate As Integer,  _
                    ByVal PropertyFinancialsROI_PurchasePrice As String,  _
                    ByVal PropertyFinancialsROI_closingCostDollars As String,  _
                    ByVal PropertyFinancialsROI_LoanAmount As String,  _
                    ByVal PropertyFinancialsROI_NOI As String,  _
                    ByVal PropertyFinancialsROI_MonthlyPI As String,  _
                    ByVal COC As Decimal,  _
                    ByVal DealBrokerageBidBuyerLastPrice As Decimal,  _
                    ByVal DFQBankName As String,  _
                    ByVal DFQBrokerName As String,  _
                    ByVal Landlord As String,  _
                    ByVal Tenant As String,  _
                    ByVal Bidder As String,  _
                    ByVal DBBBroker As String,  _
                    ByVal Logo1() As Byte,  _
                    ByVal LogoUC As Integer) As Crystal_Property_TransactionDataRow
            Dim rowCrystal_Property_TransactionDataRow As Crystal_Property_TransactionDataRow = CType(Me.NewRow,Crystal_Property_TransactionDataRow)
            Dim columnValuesArray() As Object = New Object() {PropertyUC, DealTypeUC, DealBrokerageAskingPrice, DealProcScheduleClosingDate, StatusCode, StatusUC, DealFinancingQuoteAmountRequested, DealFinancingQuoteReceivedQuote, DealLeasingOfferStartDate, DealLeasingAvailability, DealLeasingUnitNumber, DealLeasingPriceMonthly, DealLeasingPriceAnnual, DealLeasingOfferBroker, DealBrokerageBidPrice, PropertyFileASName, PropertyDescription, PropertyStreetNumber, PropertyStreetName, PropertyCity, PropertyState, PropertyZip, Neighborhood, PropertyBlock, PropertyLot, PropertyClassificationType, PropertyClassificationUC, CapRate, PropertyFinancialsROI_PurchasePrice, PropertyFinancialsROI_closingCostDollars, PropertyFinancialsROI_LoanAmount, PropertyFinancialsROI_NOI, PropertyFinancialsROI_MonthlyPI, COC, DealBrokerageBidBuyerLastPrice, DFQBankName, DFQBrokerName, Landlord, Tenant, Bidder, DBBBroker, Logo1, LogoUC}
            rowCrystal_Property_TransactionDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCrystal_Property_TransactionDataRow)
            Return rowCrystal_Property_TransactionDataRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Crystal_Property_TransactionDataDataTable = CType(MyBase.Clone,Crystal_Property_TransactionDataDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Crystal_Property_TransactionDataDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnPropertyUC = MyBase.Columns("PropertyUC")
            Me.columnDealTypeUC = MyBase.Columns("DealTypeUC")
            Me.columnDealBrokerageAskingPrice = MyBase.Columns("DealBrokerageAskingPrice")
            Me.columnDealProcScheduleClosingDate = MyBase.Columns("DealProcScheduleClosingDate")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusUC = MyBase.Columns("StatusUC")
            Me.columnDealFinancingQuoteAmountRequested = MyBase.Columns("DealFinancingQuoteAmountRequested")
            Me.columnDealFinancingQuoteReceivedQuote = MyBase.Columns("DealFinancingQuoteReceivedQuote")
            Me.columnDealLeasingOfferStartDate = MyBase.Columns("DealLeasingOfferStartDate")
            Me.columnDealLeasingAvailability = MyBase.Columns("DealLeasingAvailability")
            Me.columnDealLeasingUnitNumber = MyBase.Columns("DealLeasingUnitNumber")
            Me.columnDealLeasingPriceMonthly = MyBase.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPriceAnnual = MyBase.Columns("DealLeasingPriceAnnual")
            Me.columnDealLeasingOfferBroker = MyBase.Columns("DealLeasingOfferBroker")
            Me.columnDealBrokerageBidPrice = MyBase.Columns("DealBrokerageBidPrice")
            Me.columnPropertyFileASName = MyBase.Columns("PropertyFileASName")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyStreetNumber = MyBase.Columns("PropertyStreetNumber")
            Me.columnPropertyStreetName = MyBase.Columns("PropertyStreetName")
            Me.columnPropertyCity = MyBase.Columns("PropertyCity")
            Me.columnPropertyState = MyBase.Columns("PropertyState")
            Me.columnPropertyZip = MyBase.Columns("PropertyZip")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyClassificationUC = MyBase.Columns("PropertyClassificationUC")
            Me.columnCapRate = MyBase.Columns("CapRate")
            Me.columnPropertyFinancialsROI_PurchasePrice = MyBase.Columns("PropertyFinancialsROI_PurchasePrice")
            Me.columnPropertyFinancialsROI_closingCostDollars = MyBase.Columns("PropertyFinancialsROI_closingCostDollars")
            Me.columnPropertyFinancialsROI_LoanAmount = MyBase.Columns("PropertyFinancialsROI_LoanAmount")
            Me.columnPropertyFinancialsROI_NOI = MyBase.Columns("PropertyFinancialsROI_NOI")
            Me.columnPropertyFinancialsROI_MonthlyPI = MyBase.Columns("PropertyFinancialsROI_MonthlyPI")
            Me.columnCOC = MyBase.Columns("COC")
            Me.columnDealBrokerageBidBuyerLastPrice = MyBase.Columns("DealBrokerageBidBuyerLastPrice")
            Me.columnDFQBankName = MyBase.Columns("DFQBankName")
            Me.columnDFQBrokerName = MyBase.Columns("DFQBrokerName")
            Me.columnLandlord = MyBase.Columns("Landlord")
            Me.columnTenant = MyBase.Columns("Tenant")
            Me.columnBidder = MyBase.Columns("Bidder")
            Me.columnDBBBroker = MyBase.Columns("DBBBroker")
            Me.columnLogo1 = MyBase.Columns("Logo1")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
        End Sub
        
        Private Sub InitClass()
            Me.columnPropertyUC = New Global.System.Data.DataColumn("PropertyUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUC)
            Me.columnDealTypeUC = New Global.System.Data.DataColumn("DealTypeUC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealTypeUC)
            Me.columnDealBrokerageAskingPrice = New Global.System.Data.DataColumn("DealBrokerageAskingPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealBrokerageAskingPrice)
            Me.columnDealProcScheduleClosingDate = New Global.System.Data.DataColumn("DealProcScheduleClosingDate", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealProcScheduleClosingDate)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusCode)
            Me.columnStatusUC = New Global.System.Data.DataColumn("StatusUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusUC)
            Me.columnDealFinancingQuoteAmountRequested = New Global.System.Data.DataColumn("DealFinancingQuoteAmountRequested", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealFinancingQuoteAmountRequested)
            Me.columnDealFinancingQuoteReceivedQuote = New Global.System.Data.DataColumn("DealFinancingQuoteReceivedQuote", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealFinancingQuoteReceivedQuote)
            Me.columnDealLeasingOfferStartDate = New Global.System.Data.DataColumn("DealLeasingOfferStartDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingOfferStartDate)
            Me.columnDealLeasingAvailability = New Global.System.Data.DataColumn("DealLeasingAvailability", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingAvailability)
            Me.columnDealLeasingUnitNumber = New Global.System.Data.DataColumn("DealLeasingUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingUnitNumber)
            Me.columnDealLeasingPriceMonthly = New Global.System.Data.DataColumn("DealLeasingPriceMonthly", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingPriceMonthly)
            Me.columnDealLeasingPriceAnnual = New Global.System.Data.DataColumn("DealLeasingPriceAnnual", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingPriceAnnual)
            Me.columnDealLeasingOfferBroker = New Global.System.Data.DataColumn("DealLeasingOfferBroker", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingOfferBroker)
            Me.columnDealBrokerageBidPrice = New Global.System.Data.DataColumn("DealBrokerageBidPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealBrokerageBidPrice)
            Me.columnPropertyFileASName = New Global.System.Data.DataColumn("PropertyFileASName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileASName)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDescription)
            Me.columnPropertyStreetNumber = New Global.System.Data.DataColumn("PropertyStreetNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyStreetNumber)
            Me.columnPropertyStreetName = New Global.System.Data.DataColumn("PropertyStreetName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyStreetName)
            Me.columnPropertyCity = New Global.System.Data.DataColumn("PropertyCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCity)
            Me.columnPropertyState = New Global.System.Data.DataColumn("PropertyState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyState)
            Me.columnPropertyZip = New Global.System.Data.DataColumn("PropertyZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyZip)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeighborhood)
            Me.columnPropertyBlock = New Global.System.Data.DataColumn("PropertyBlock", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBlock)
            Me.columnPropertyLot = New Global.System.Data.DataColumn("PropertyLot", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLot)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnPropertyClassificationUC = New Global.System.Data.DataColumn("PropertyClassificationUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationUC)
            Me.columnCapRate = New Global.System.Data.DataColumn("CapRate", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCapRate)
            Me.columnPropertyFinancialsROI_PurchasePrice = New Global.System.Data.DataColumn("PropertyFinancialsROI_PurchasePrice", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_PurchasePrice)
            Me.columnPropertyFinancialsROI_closingCostDollars = New Global.System.Data.DataColumn("PropertyFinancialsROI_closingCostDollars", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_closingCostDollars)
            Me.columnPropertyFinancialsROI_LoanAmount = New Global.System.Data.DataColumn("PropertyFinancialsROI_LoanAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_LoanAmount)
            Me.columnPropertyFinancialsROI_NOI = New Global.System.Data.DataColumn("PropertyFinancialsROI_NOI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_NOI)
            Me.columnPropertyFinancialsROI_MonthlyPI = New Global.System.Data.DataColumn("PropertyFinancialsROI_MonthlyPI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsROI_MonthlyPI)
            Me.columnCOC = New Global.System.Data.DataColumn("COC", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOC)
            Me.columnDealBrokerageBidBuyerLastPrice = New Global.System.Data.DataColumn("DealBrokerageBidBuyerLastPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealBrokerageBidBuyerLastPrice)
            Me.columnDFQBankName = New Global.System.Data.DataColumn("DFQBankName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDFQBankName)
            Me.columnDFQBrokerName = New Global.System.Data.DataColumn("DFQBrokerName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDFQBrokerName)
            Me.columnLandlord = New Global.System.Data.DataColumn("Landlord", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLandlord)
            Me.columnTenant = New Global.System.Data.DataColumn("Tenant", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTenant)
            Me.columnBidder = New Global.System.Data.DataColumn("Bidder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBidder)
            Me.columnDBBBroker = New Global.System.Data.DataColumn("DBBBroker", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDBBBroker)
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogo1)
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogoUC)
            Me.columnPropertyUC.AllowDBNull = false
        End Sub
        
        Public Function NewCrystal_Property_TransactionDataRow() As Crystal_Property_TransactionDataRow
            Return CType(Me.NewRow,Crystal_Property_TransactionDataRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_Property_TransactionDataRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_Property_TransactionDataRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_Property_TransactionDataRowChanged(Me, New Crystal_Property_TransactionDataRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_Property_TransactionDataRowChanging(Me, New Crystal_Property_TransactionDataRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_Property_TransactionDataRowDeleted(Me, New Crystal_Property_TransactionDataRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_Property_TransactionDataRowDeleting(Me, New Crystal_Property_TransactionDataRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_Property_TransactionDataRow(ByVal row As Crystal_Property_TransactionDataRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_Property_TransactionDataRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_Property_TransactionData As Crystal_Property_TransactionDataDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_Property_TransactionData = CType(Me.Table,Crystal_Property_TransactionDataDataTable)
        End Sub
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property DealTypeUC() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealTypeUCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealTypeUCColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property
        
        Public Property DealProcScheduleClosingDate() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealProcScheduleClosingDateColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealProcScheduleClosingDateColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property StatusUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.StatusUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.StatusUCColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteAmountRequested() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteAmountRequestedColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteAmountRequestedColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteReceivedQuote() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteReceivedQuoteColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteReceivedQuoteColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingOfferStartDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferStartDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferStartDateColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingAvailability() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingAvailabilityColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingAvailabilityColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingUnitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingUnitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingUnitNumberColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceMonthly() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceMonthlyColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceMonthlyColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceAnnual() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceAnnualColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceAnnualColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingOfferBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferBrokerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferBrokerColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageBidPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealBrokerageBidPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealBrokerageBidPriceColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
