Option Strict Off
Option Explicit On

Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_Property_TransactionDataLongRow
        Inherits Global.System.Data.DataRow
        
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberFloors() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberFloorsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberFloorsColumn) = value
            End Set
        End Property
        
        Public Property PropertyBuildingSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBuildingSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBuildingSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyLotSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationUCColumn) = value
            End Set
        End Property
        
        Public Property CapRate() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.CapRateColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.CapRateColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_PurchasePrice() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_PurchasePriceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_PurchasePriceColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_closingCostDollars() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_closingCostDollarsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_closingCostDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_LoanAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_LoanAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_LoanAmountColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_NOI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_NOIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_NOIColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_MonthlyPI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_MonthlyPIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_MonthlyPIColumn) = value
            End Set
        End Property
        
        Public Property COC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.COCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.COCColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.MainContactColumn) = value
            End Set
        End Property
        
        Public Property MainContactPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.MainContactPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.MainContactPhoneColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageBidBuyerLastPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidBuyerLastPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidBuyerLastPriceColumn) = value
            End Set
        End Property
        
        Public Property DFQBankName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DFQBankNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DFQBankNameColumn) = value
            End Set
        End Property
        
        Public Property DFQBrokerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DFQBrokerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DFQBrokerNameColumn) = value
            End Set
        End Property
        
        Public Property Landlord() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.LandlordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.LandlordColumn) = value
            End Set
        End Property
        
        Public Property Tenant() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.TenantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.TenantColumn) = value
            End Set
        End Property
        
        Public Property Bidder() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.BidderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.BidderColumn) = value
            End Set
        End Property
        
        Public Property DBBBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.DBBBrokerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.DBBBrokerColumn) = value
            End Set
        End Property
        
        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.Logo1Column) = value
            End Set
        End Property
        
        Public Property LogoUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionDataLong.LogoUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionDataLong.LogoUCColumn) = value
            End Set
        End Property
        
        Public Function IsDealTypeUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealTypeUCColumn)
        End Function
        
        Public Sub SetDealTypeUCNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealTypeUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageAskingPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageAskingPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageAskingPriceNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageAskingPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealProcScheduleClosingDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealProcScheduleClosingDateColumn)
        End Function
        
        Public Sub SetDealProcScheduleClosingDateNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealProcScheduleClosingDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.StatusCodeColumn)
        End Function
        
        Public Sub SetStatusCodeNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.StatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.StatusUCColumn)
        End Function
        
        Public Sub SetStatusUCNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.StatusUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteAmountRequestedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteAmountRequestedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteAmountRequestedNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteAmountRequestedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteReceivedQuoteNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteReceivedQuoteColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteReceivedQuoteNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealFinancingQuoteReceivedQuoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferStartDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferStartDateColumn)
        End Function
        
        Public Sub SetDealLeasingOfferStartDateNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferStartDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingAvailabilityNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingAvailabilityColumn)
        End Function
        
        Public Sub SetDealLeasingAvailabilityNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingAvailabilityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingUnitNumberColumn)
        End Function
        
        Public Sub SetDealLeasingUnitNumberNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingUnitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingPriceMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceMonthlyColumn)
        End Function
        
        Public Sub SetDealLeasingPriceMonthlyNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceMonthlyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingPriceAnnualNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceAnnualColumn)
        End Function
        
        Public Sub SetDealLeasingPriceAnnualNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingPriceAnnualColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferBrokerNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferBrokerColumn)
        End Function
        
        Public Sub SetDealLeasingOfferBrokerNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealLeasingOfferBrokerColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageBidPriceNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.DealBrokerageBidPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFileASNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyFileASNameColumn)
        End Function
        
        Public Sub SetPropertyFileASNameNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFileASNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStreetNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNumberColumn)
        End Function
        
        Public Sub SetPropertyStreetNumberNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStreetNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNameColumn)
        End Function
        
        Public Sub SetPropertyStreetNameNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStreetNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyCityColumn)
        End Function
        
        Public Sub SetPropertyCityNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyCityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyStateColumn)
        End Function
        
        Public Sub SetPropertyStateNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyStateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyZipColumn)
        End Function
        
        Public Sub SetPropertyZipNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.NeighborhoodColumn)
        End Function
        
        Public Sub SetNeighborhoodNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.NeighborhoodColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberTotalUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberTotalUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberFloorsColumn)
        End Function
        
        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyNumberFloorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBuildingSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyBuildingSizeColumn)
        End Function
        
        Public Sub SetPropertyBuildingSizeNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyBuildingSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyLotSizeColumn)
        End Function
        
        Public Sub SetPropertyLotSizeNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyLotSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationTypeColumn)
        End Function
        
        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationUCColumn)
        End Function
        
        Public Sub SetPropertyClassificationUCNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyClassificationUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCapRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.CapRateColumn)
        End Function
        
        Public Sub SetCapRateNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.CapRateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFinancialsROI_PurchasePriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_PurchasePriceColumn)
        End Function
        
        Public Sub SetPropertyFinancialsROI_PurchasePriceNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_PurchasePriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFinancialsROI_closingCostDollarsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_closingCostDollarsColumn)
        End Function
        
        Public Sub SetPropertyFinancialsROI_closingCostDollarsNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_closingCostDollarsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFinancialsROI_LoanAmountNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_LoanAmountColumn)
        End Function
        
        Public Sub SetPropertyFinancialsROI_LoanAmountNull()
            Me(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_LoanAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFinancialsROI_NOINull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionDataLong.PropertyFinancialsROI_NOIColumn)
        End Function
        
    End Class
    
End Class
