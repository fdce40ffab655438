Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_Property_TransactionDataLongDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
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
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLocation)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertyNumberFloors = New Global.System.Data.DataColumn("PropertyNumberFloors", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberFloors)
            Me.columnPropertyBuildingSize = New Global.System.Data.DataColumn("PropertyBuildingSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBuildingSize)
            Me.columnPropertyLotSize = New Global.System.Data.DataColumn("PropertyLotSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLotSize)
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
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnMainContactPhone = New Global.System.Data.DataColumn("MainContactPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactPhone)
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
        
        Public Function NewCrystal_Property_TransactionDataLongRow() As Crystal_Property_TransactionDataLongRow
            Return CType(Me.NewRow,Crystal_Property_TransactionDataLongRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_Property_TransactionDataLongRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_Property_TransactionDataLongRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_Property_TransactionDataLongRowChanged(Me, New Crystal_Property_TransactionDataLongRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_Property_TransactionDataLongRowChanging(Me, New Crystal_Property_TransactionDataLongRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_Property_TransactionDataLongRowDeleted(Me, New Crystal_Property_TransactionDataLongRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_Property_TransactionDataLongRowDeleting(Me, New Crystal_Property_TransactionDataLongRowChangeEvent(CType(e.Row,Crystal_Property_TransactionDataLongRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_Property_TransactionDataLongRow(ByVal row As Crystal_Property_TransactionDataLongRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_Property_TransactionDataLongRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_Property_TransactionDataLong As Crystal_Property_TransactionDataLongDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_Property_TransactionDataLong = CType(Me.Table,Crystal_Property_TransactionDataLongDataTable)
        End Sub
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property DealTypeUC() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealTypeUCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealTypeUCColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property
        
        Public Property DealProcScheduleClosingDate() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealProcScheduleClosingDateColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealProcScheduleClosingDateColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property StatusUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.StatusUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.StatusUCColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteAmountRequested() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteAmountRequestedColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteAmountRequestedColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteReceivedQuote() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteReceivedQuoteColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteReceivedQuoteColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingOfferStartDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferStartDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferStartDateColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingAvailability() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingAvailabilityColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingAvailabilityColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingUnitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingUnitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingUnitNumberColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceMonthly() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceMonthlyColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceMonthlyColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceAnnual() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceAnnualColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceAnnualColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingOfferBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferBrokerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferBrokerColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageBidPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidPriceColumn) = value
            End Set
        End Property
        
        Public Property PropertyFileASName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFileASNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFileASNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyStreetNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNumberColumn) = value
            End Set
        End Property
        
        Public Property PropertyStreetName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyCityColumn) = value
            End Set
        End Property
        
        Public Property PropertyState() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStateColumn) = value
            End Set
        End Property
        
        Public Property PropertyZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyZipColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property PropertyBlock() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBlockColumn) = value
            End Set
        End Property
        
        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotColumn) = value
            End Set
        End Property
        
        Public Property PropertyLocation() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLocationColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
