Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_Property_TransactionDataRow
        Inherits Global.System.Data.DataRow
        
        Public Property PropertyFileASName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFileASNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFileASNameColumn) = value
            End Set
        End Property

        Public Property PropertyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyDescriptionColumn) = value
            End Set
        End Property

        Public Property PropertyStreetNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNumberColumn) = value
            End Set
        End Property

        Public Property PropertyStreetName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNameColumn) = value
            End Set
        End Property

        Public Property PropertyCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyCityColumn) = value
            End Set
        End Property

        Public Property PropertyState() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyStateColumn) = value
            End Set
        End Property

        Public Property PropertyZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyZipColumn) = value
            End Set
        End Property

        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.NeighborhoodColumn) = value
            End Set
        End Property

        Public Property PropertyBlock() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyBlockColumn) = value
            End Set
        End Property

        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyLotColumn) = value
            End Set
        End Property

        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationTypeColumn) = value
            End Set
        End Property

        Public Property PropertyClassificationUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationUCColumn) = value
            End Set
        End Property

        Public Property CapRate() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.CapRateColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.CapRateColumn) = value
            End Set
        End Property

        Public Property PropertyFinancialsROI_PurchasePrice() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_PurchasePriceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_PurchasePriceColumn) = value
            End Set
        End Property

        Public Property PropertyFinancialsROI_closingCostDollars() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn) = value
            End Set
        End Property

        Public Property PropertyFinancialsROI_LoanAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_LoanAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_LoanAmountColumn) = value
            End Set
        End Property

        Public Property PropertyFinancialsROI_NOI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_NOIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_NOIColumn) = value
            End Set
        End Property

        Public Property PropertyFinancialsROI_MonthlyPI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_MonthlyPIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_MonthlyPIColumn) = value
            End Set
        End Property

        Public Property COC() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.COCColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.COCColumn) = value
            End Set
        End Property

        Public Property DealBrokerageBidBuyerLastPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DealBrokerageBidBuyerLastPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DealBrokerageBidBuyerLastPriceColumn) = value
            End Set
        End Property

        Public Property DFQBankName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DFQBankNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DFQBankNameColumn) = value
            End Set
        End Property

        Public Property DFQBrokerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DFQBrokerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DFQBrokerNameColumn) = value
            End Set
        End Property

        Public Property Landlord() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.LandlordColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.LandlordColumn) = value
            End Set
        End Property

        Public Property Tenant() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.TenantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.TenantColumn) = value
            End Set
        End Property

        Public Property Bidder() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.BidderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.BidderColumn) = value
            End Set
        End Property

        Public Property DBBBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.DBBBrokerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.DBBBrokerColumn) = value
            End Set
        End Property

        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.Logo1Column) = value
            End Set
        End Property

        Public Property LogoUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_Property_TransactionData.LogoUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_Property_TransactionData.LogoUCColumn) = value
            End Set
        End Property

        Public Function IsDealTypeUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealTypeUCColumn)
        End Function

        Public Sub SetDealTypeUCNull()
            Me(Me.tableCrystal_Property_TransactionData.DealTypeUCColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealBrokerageAskingPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealBrokerageAskingPriceColumn)
        End Function

        Public Sub SetDealBrokerageAskingPriceNull()
            Me(Me.tableCrystal_Property_TransactionData.DealBrokerageAskingPriceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealProcScheduleClosingDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealProcScheduleClosingDateColumn)
        End Function

        Public Sub SetDealProcScheduleClosingDateNull()
            Me(Me.tableCrystal_Property_TransactionData.DealProcScheduleClosingDateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.StatusCodeColumn)
        End Function

        Public Sub SetStatusCodeNull()
            Me(Me.tableCrystal_Property_TransactionData.StatusCodeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsStatusUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.StatusUCColumn)
        End Function

        Public Sub SetStatusUCNull()
            Me(Me.tableCrystal_Property_TransactionData.StatusUCColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealFinancingQuoteAmountRequestedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteAmountRequestedColumn)
        End Function

        Public Sub SetDealFinancingQuoteAmountRequestedNull()
            Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteAmountRequestedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealFinancingQuoteReceivedQuoteNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteReceivedQuoteColumn)
        End Function

        Public Sub SetDealFinancingQuoteReceivedQuoteNull()
            Me(Me.tableCrystal_Property_TransactionData.DealFinancingQuoteReceivedQuoteColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingOfferStartDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingOfferStartDateColumn)
        End Function

        Public Sub SetDealLeasingOfferStartDateNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferStartDateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingAvailabilityNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingAvailabilityColumn)
        End Function

        Public Sub SetDealLeasingAvailabilityNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingAvailabilityColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingUnitNumberColumn)
        End Function

        Public Sub SetDealLeasingUnitNumberNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingUnitNumberColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingPriceMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingPriceMonthlyColumn)
        End Function

        Public Sub SetDealLeasingPriceMonthlyNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceMonthlyColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingPriceAnnualNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingPriceAnnualColumn)
        End Function

        Public Sub SetDealLeasingPriceAnnualNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingPriceAnnualColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealLeasingOfferBrokerNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealLeasingOfferBrokerColumn)
        End Function

        Public Sub SetDealLeasingOfferBrokerNull()
            Me(Me.tableCrystal_Property_TransactionData.DealLeasingOfferBrokerColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDealBrokerageBidPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.DealBrokerageBidPriceColumn)
        End Function

        Public Sub SetDealBrokerageBidPriceNull()
            Me(Me.tableCrystal_Property_TransactionData.DealBrokerageBidPriceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFileASNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFileASNameColumn)
        End Function

        Public Sub SetPropertyFileASNameNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyFileASNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyDescriptionColumn)
        End Function

        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyStreetNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyStreetNumberColumn)
        End Function

        Public Sub SetPropertyStreetNumberNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNumberColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyStreetNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyStreetNameColumn)
        End Function

        Public Sub SetPropertyStreetNameNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyStreetNameColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyCityNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyCityColumn)
        End Function

        Public Sub SetPropertyCityNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyCityColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyStateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyStateColumn)
        End Function

        Public Sub SetPropertyStateNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyStateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyZipColumn)
        End Function

        Public Sub SetPropertyZipNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyZipColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.NeighborhoodColumn)
        End Function

        Public Sub SetNeighborhoodNull()
            Me(Me.tableCrystal_Property_TransactionData.NeighborhoodColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyBlockColumn)
        End Function

        Public Sub SetPropertyBlockNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyLotColumn)
        End Function

        Public Sub SetPropertyLotNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyClassificationTypeColumn)
        End Function

        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationTypeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyClassificationUCColumn)
        End Function

        Public Sub SetPropertyClassificationUCNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyClassificationUCColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCapRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.CapRateColumn)
        End Function

        Public Sub SetCapRateNull()
            Me(Me.tableCrystal_Property_TransactionData.CapRateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_PurchasePriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_PurchasePriceColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_PurchasePriceNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_PurchasePriceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_closingCostDollarsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_closingCostDollarsNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_LoanAmountNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_LoanAmountColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_LoanAmountNull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_LoanAmountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_NOINull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_NOIColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_NOINull()
            Me(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_NOIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_MonthlyPINull() As Boolean
            Return Me.IsNull(Me.tableCrystal_Property_TransactionData.PropertyFinancialsROI_MonthlyPIColumn)
        End Function

    End Class

End Class
