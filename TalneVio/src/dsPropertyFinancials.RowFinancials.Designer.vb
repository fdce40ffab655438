Option Strict Off
Option Explicit On

Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet
    
    Partial Public Class vw_Crystal_PropertyDataRow
        Inherits Global.System.Data.DataRow
        
        Private tablevw_Crystal_PropertyData As vw_Crystal_PropertyDataDataTable
        
        Public Property PropertyFinancialsLTV() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLTVColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLTVColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsPurchasePrice() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsPurchasePriceColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsPurchasePriceColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLoanAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanAmountColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTerm() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTermColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTermColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsAmort() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAmortColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAmortColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsOtherIncome() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherIncomeColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherIncomeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsRentalIncome() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsRentalIncomeColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsRentalIncomeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsManagementExpensePercent() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpensePercentColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpensePercentColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsManagementExpenseDollars() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpenseDollarsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpenseDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsOtherExpenses() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherExpensesColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherExpensesColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTotalExpenses() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTotalExpensesColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTotalExpensesColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsNOIBeforeRR() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIBeforeRRColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIBeforeRRColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsNOIAfterRR() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIAfterRRColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIAfterRRColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_PurchasePrice() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_PurchasePriceColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_PurchasePriceColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_ClosingCostPercent() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostPercentColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostPercentColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_ClosingCostDollars() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostDollarsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_LoanAmount() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_LoanAmountColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_LoanAmountColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_NOI() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_NOIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_NOIColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsROI_MonthlyPI() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_MonthlyPIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_MonthlyPIColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTIDollars() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTIDollarsPerSqFt() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerSqFtColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerSqFtColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTISqFt() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTISqFtColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTISqFtColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTIDollarsPerUnit() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerUnitColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerUnitColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsTIUnits() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIUnitsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLCDollars() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLCDollarsPerSqFt() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerSqFtColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerSqFtColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLCSqFt() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCSqFtColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCSqFtColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLCDollarsPerUnit() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerUnitColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerUnitColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLCUnits() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCUnitsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsComments() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCommentsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsDateTimeEntered() As Date
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeEnteredColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeEnteredColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsWhoEnteredUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoEnteredUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoEnteredUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsDateTimeModified() As Date
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeModifiedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeModifiedColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsWhoModifiedUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoModifiedUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoModifiedUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsCalculatorType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCalculatorTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCalculatorTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsAdditionalRentalIncome() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAdditionalRentalIncomeColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAdditionalRentalIncomeColumn) = value
            End Set
        End Property
        
        Public Property BuildingCodeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.BuildingCodeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.BuildingCodeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property BoroughDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.BoroughDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.BoroughDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropInfoSum() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropInfoSumColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropInfoSumColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsMontlyPI() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsMontlyPIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsMontlyPIColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsAnnualPI() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAnnualPIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAnnualPIColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
