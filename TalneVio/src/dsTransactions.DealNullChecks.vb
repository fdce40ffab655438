' Adds null-test and null-assignment helpers to the row class of the Crystal_TransactionData
' table, mostly in Is…Null/Set…Null pairs per column, covering leasing deals and offers, brokerage
' bids, financing quotes, deal and loan types, and property details. Every Is…Null function passes
' the column object from the row's tableCrystal_TransactionData reference to DataRow.IsNull. Every
' Set…Null sub stores System.Convert.DBNull into that same column through the row indexer. Within
' a pair, once the Set…Null call succeeds, the matching Is…Null returns True until another value
' is stored in that column. Apart from the row's own column values, no state is kept.
Partial Public Class dsTransactions
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_TransactionDataRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' System.Convert.DBNull is the same object as DBNull.Value, which a DataRow uses to mark a
        ''' column as holding no value. Storing it clears the unit number without removing the
        ''' column or the row.
        ''' </summary>
        Public Sub SetDealLeasingUnitNumberNull()
            ' Indexing by the DataColumn object skips a lookup by name. The column must belong to
            ' this row's table, or the indexer throws ArgumentException.
            Me(Me.tableCrystal_TransactionData.DealLeasingUnitNumberColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only when the stored value is DBNull. A stored monthly price of 0 is a real
        ''' value and gives False, so zero and missing stay distinct.
        ''' </summary>
        Public Function IsDealLeasingPriceMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingPriceMonthlyColumn)
        End Function
        
        ''' <summary>
        ''' If the column's AllowDBNull is False, this assignment throws NoNullAllowedException
        ''' instead of clearing the value.
        ''' </summary>
        Public Sub SetDealLeasingPriceMonthlyNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingPriceMonthlyColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' IsNull reads the row's Default version. That is the proposed value during a BeginEdit
        ''' and the current value otherwise. So a null stored inside an uncommitted edit already
        ''' reads as True here.
        ''' </summary>
        Public Function IsDealLeasingPriceAnnualNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingPriceAnnualColumn)
        End Function
        
        ''' <summary>
        ''' Outside an edit, the write goes to the current version. An Unchanged row then reports
        ''' Modified until AcceptChanges is called, so the null counts as a pending change.
        ''' </summary>
        Public Sub SetDealLeasingPriceAnnualNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingPriceAnnualColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A row that has been deleted has no current value to read, so this test throws
        ''' DeletedRowInaccessibleException on it. Check RowState first when scanning rows that may
        ''' be deleted.
        ''' </summary>
        Public Function IsDealLeasingPricePSFNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingPricePSFColumn)
        End Function
        
        ''' <summary>
        ''' Writing to a deleted row throws in the same way. A Detached row can be written, even
        ''' though it is not yet in the table's Rows collection.
        ''' </summary>
        Public Sub SetDealLeasingPricePSFNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingPricePSFColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The square-footage column is independent of the PSF price column above. Clearing or
        ''' filling one does not affect the other, so one can be null while the other holds a value.
        ''' </summary>
        Public Function IsDealLeasingSQFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingSQFeetColumn)
        End Function
        
        ''' <summary>
        ''' Each assignment raises the table's ColumnChanging and ColumnChanged events with DBNull
        ''' as the proposed value. A handler that validates this column sees the null before it is
        ''' stored.
        ''' </summary>
        Public Sub SetDealLeasingSQFeetNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingSQFeetColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Gives True only for DBNull. Any stored choice, whatever its value, gives False.
        ''' </summary>
        Public Function IsDealLeasingDirectOrBrokerageNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingDirectOrBrokerageColumn)
        End Function
        
        Public Sub SetDealLeasingDirectOrBrokerageNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingDirectOrBrokerageColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Start and end dates are tested separately. Code that compares the two dates needs both
        ''' checks to return False before reading either one.
        ''' </summary>
        Public Function IsDealLeasingOfferStartDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferStartDateColumn)
        End Function
        
        ''' <summary>
        ''' Clears only the start date. The end date below keeps its value unless its own sub is
        ''' called.
        ''' </summary>
        Public Sub SetDealLeasingOfferStartDateNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferStartDateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferEndDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferEndDateColumn)
        End Function
        
        Public Sub SetDealLeasingOfferEndDateNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferEndDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This offer square-footage column is separate from DealLeasingSQFeet above. Each Set sub
        ''' touches exactly one column, so clearing one leaves the other as it was.
        ''' </summary>
        Public Function IsDealLeasingOfferSqFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferSqFeetColumn)
        End Function
        
        Public Sub SetDealLeasingOfferSqFeetNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferSqFeetColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferPriceMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferPriceMonthlyColumn)
        End Function
        
        Public Sub SetDealLeasingOfferPriceMonthlyNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferPriceMonthlyColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The annual amount and the AnnualPSF amount below are separate columns. A True here says
        ''' nothing about whether the PSF figure is present.
        ''' </summary>
        Public Function IsDealLeasingOfferAnnualNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualColumn)
        End Function
        
        Public Sub SetDealLeasingOfferAnnualNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferAnnualPSFNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualPSFColumn)
        End Function
        
        Public Sub SetDealLeasingOfferAnnualPSFNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualPSFColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The offer date is its own column, apart from the offer start and end dates. All three
        ''' must be tested separately.
        ''' </summary>
        Public Function IsDealLeasingOfferDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferDateColumn)
        End Function
        
        Public Sub SetDealLeasingOfferDateNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The escalation amount and the escalation Pct below are stored independently. Either can
        ''' be null while the other holds a number, such as an amount of 0 with a Pct that is still
        ''' missing.
        ''' </summary>
        Public Function IsDealLeasingOfferAnnualEscalationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationColumn)
        End Function
        
        Public Sub SetDealLeasingOfferAnnualEscalationNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferAnnualEscalationPctNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationPctColumn)
        End Function
        
        Public Sub SetDealLeasingOfferAnnualEscalationPctNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationPctColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A comments column gives True only when it holds DBNull. Any stored string gives False,
        ''' because IsNull tests for DBNull and not for content.
        ''' </summary>
        Public Function IsDealLeasingOfferCommentsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferCommentsColumn)
        End Function
        
        Public Sub SetDealLeasingOfferCommentsNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferCommentsColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferDepositRequiredNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferDepositRequiredColumn)
        End Function
        
        Public Sub SetDealLeasingOfferDepositRequiredNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferDepositRequiredColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The landlord's last price and its date are two columns. Clearing the price leaves the
        ''' date in place, so code that drops the whole pair calls both Set subs.
        ''' </summary>
        Public Function IsDealLeasingOfferLandlordLastPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceColumn)
        End Function
        
        Public Sub SetDealLeasingOfferLandlordLastPriceNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferLandlordLastPriceDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceDateColumn)
        End Function
        
        Public Sub SetDealLeasingOfferLandlordLastPriceDateNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Mirrors the landlord pair above for the tenant side, again as a separate price column
        ''' and date column.
        ''' </summary>
        Public Function IsDealLeasingOfferTenantLastPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceColumn)
        End Function
        
        Public Sub SetDealLeasingOfferTenantLastPriceNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferTenantLastPriceDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceDateColumn)
        End Function
        
        Public Sub SetDealLeasingOfferTenantLastPriceDateNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Owner and broker below are separate columns, each tested and cleared on its own.
        ''' </summary>
        Public Function IsDealLeasingOfferOwnerNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferOwnerColumn)
        End Function
        
        Public Sub SetDealLeasingOfferOwnerNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferOwnerColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingOfferBrokerNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingOfferBrokerColumn)
        End Function
        
        Public Sub SetDealLeasingOfferBrokerNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingOfferBrokerColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The bid price test starts the brokerage bid columns. Like every test here, it reports
        ''' False for a stored 0 and True only for DBNull.
        ''' </summary>
        Public Function IsDealBrokerageBidPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageBidPriceNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidPriceColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This _FK column is tested like any other. The call makes no lookup of a related row.
        ''' </summary>
        Public Function IsDealBrokerageBidStatusUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidStatusUC_FKColumn)
        End Function
        
        ''' <summary>
        ''' The sub does no lookup of its own. Any relation check on this column comes only from
        ''' constraints defined on the dataset while EnforceConstraints is on.
        ''' </summary>
        Public Sub SetDealBrokerageBidStatusUC_FKNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidStatusUC_FKColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidDateColumn)
        End Function
        
        Public Sub SetDealBrokerageBidDateNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Fees are independent of the bid price, so a bid can carry a price while its fees are
        ''' still DBNull.
        ''' </summary>
        Public Function IsDealBrokerageBidFeesNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidFeesColumn)
        End Function
        
        Public Sub SetDealBrokerageBidFeesNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidFeesColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidCommentsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidCommentsColumn)
        End Function
        
        Public Sub SetDealBrokerageBidCommentsNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidCommentsColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A True here means no value was stored. It does not mean a stored value of False or 0.
        ''' </summary>
        Public Function IsDealBrokerageBidDepositRequiredNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidDepositRequiredColumn)
        End Function
        
        Public Sub SetDealBrokerageBidDepositRequiredNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidDepositRequiredColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidDueDiligencePeriodNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidDueDiligencePeriodColumn)
        End Function
        
        Public Sub SetDealBrokerageBidDueDiligencePeriodNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidDueDiligencePeriodColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The seller's last price and its date are separate columns, like the landlord and tenant
        ''' pairs above. The buyer pair below follows the same rule.
        ''' </summary>
        Public Function IsDealBrokerageBidSellerLastPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageBidSellerLastPriceNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidSellerLastPriceDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceDateColumn)
        End Function
        
        Public Sub SetDealBrokerageBidSellerLastPriceDateNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceDateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidBuyerLastPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageBidBuyerLastPriceNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidBuyerLastPriceDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceDateColumn)
        End Function
        
        Public Sub SetDealBrokerageBidBuyerLastPriceDateNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Deleted here is a data column and is unrelated to DataRowState.Deleted. Nulling it does
        ''' not remove the row, while a row removed with Delete makes this call throw.
        ''' </summary>
        Public Function IsDealBrokerageBidDeletedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidDeletedColumn)
        End Function
        
        Public Sub SetDealBrokerageBidDeletedNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidDeletedColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The initial and second deposit columns are tested independently. A second deposit can be
        ''' present while the initial one is DBNull.
        ''' </summary>
        Public Function IsDealBrokerageBidInitialDepositNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidInitialDepositColumn)
        End Function
        
        Public Sub SetDealBrokerageBidInitialDepositNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidInitialDepositColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidSecondDepositNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidSecondDepositColumn)
        End Function
        
        Public Sub SetDealBrokerageBidSecondDepositNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidSecondDepositColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The closing date and the ClosingDays count below are separate columns. Nothing here
        ''' derives one from the other, so both must be checked.
        ''' </summary>
        Public Function IsDealBrokerageBidClosingDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDateColumn)
        End Function
        
        Public Sub SetDealBrokerageBidClosingDateNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidMortgageContingencyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidMortgageContingencyColumn)
        End Function
        
        Public Sub SetDealBrokerageBidMortgageContingencyNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidMortgageContingencyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageBidClosingDaysNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDaysColumn)
        End Function
        
        Public Sub SetDealBrokerageBidClosingDaysNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDaysColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsAdditionalSaleInfoDateOnMarketNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.AdditionalSaleInfoDateOnMarketColumn)
        End Function
        
        Public Sub SetAdditionalSaleInfoDateOnMarketNull()
            Me(Me.tableCrystal_TransactionData.AdditionalSaleInfoDateOnMarketColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This _FK column belongs to the financing quote group. Nulling it follows the same
        ''' constraint rule as the bid status _FK above.
        ''' </summary>
        Public Function IsDealFinancingQuoteDealFinancingUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteDealFinancingUC_FKColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteDealFinancingUC_FKNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDealFinancingUC_FKColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The requested and received dates are separate columns. A quote can have a requested date
        ''' while its received date is still DBNull.
        ''' </summary>
        Public Function IsDealFinancingQuoteDateRequestedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteDateRequestedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteDateRequestedNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateRequestedColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteDateReceivedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteDateReceivedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteDateReceivedNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateReceivedColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This quote term column is distinct from the Term column further down. Clearing one
        ''' leaves the other unchanged.
        ''' </summary>
        Public Function IsDealFinancingQuoteTermNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteTermColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteTermNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteTermColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteAmortNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteAmortColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteAmortNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmortColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' PPP is tested like the other quote fields, and False means any stored value.
        ''' </summary>
        Public Function IsDealFinancingQuotePPPNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuotePPPColumn)
        End Function
        
        Public Sub SetDealFinancingQuotePPPNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuotePPPColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteFeesNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteFeesColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteFeesNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeesColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteCommentsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteCommentsColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteCommentsNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCommentsColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The entry timestamp and the WhoEnteredUserLogin_FK column below are separate. Either can
        ''' be null on its own.
        ''' </summary>
        Public Function IsDealFinancingQuoteDateTimeEnteredNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteDateTimeEnteredColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteDateTimeEnteredNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateTimeEnteredColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteWhoEnteredUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteWhoEnteredUserLogin_FKColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteWhoEnteredUserLogin_FKNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteWhoEnteredUserLogin_FKColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The fee percentage is independent of the Fees column above, so a quote can hold one
        ''' while the other is DBNull.
        ''' </summary>
        Public Function IsDealFinancingQuoteFeePctNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteFeePctColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteFeePctNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeePctColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteInterestRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteInterestRateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteInterestRateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteInterestRateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The Percent form here and the Dollar form further down are separate columns. Both may
        ''' hold values, or neither may.
        ''' </summary>
        Public Function IsDealFinancingQuotePrePaymentAllowedPercentNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedPercentColumn)
        End Function
        
        Public Sub SetDealFinancingQuotePrePaymentAllowedPercentNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedPercentColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The Indexed column, the index rate, the spread rate and the index rate date are four
        ''' independent columns. Clearing Indexed does not clear the rates.
        ''' </summary>
        Public Function IsDealFinancingQuoteIndexedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteIndexedNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexedColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteIndexRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteIndexRateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteSpreadRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteSpreadRateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteSpreadRateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteSpreadRateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteIndexRateDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateDateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteIndexRateDateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Like the bid's Deleted column, this is ordinary column data. A row removed with
        ''' DataRow.Delete would make this test throw instead of returning a result.
        ''' </summary>
        Public Function IsDealFinancingQuoteDeletedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteDeletedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteDeletedNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDeletedColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The floor rate and the cap rate below are stored separately. Nothing here checks how
        ''' they compare, so either may be DBNull.
        ''' </summary>
        Public Function IsDealFinancingQuoteFloorRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteFloorRateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteFloorRateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFloorRateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteCapRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteCapRateColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteCapRateNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCapRateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only for DBNull. A stored ratio of 0 returns False.
        ''' </summary>
        Public Function IsDealFinancingQuoteLoanToValueNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteLoanToValueColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteLoanToValueNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteLoanToValueColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuotePrePaymentAllowedDollarNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedDollarColumn)
        End Function
        
        Public Sub SetDealFinancingQuotePrePaymentAllowedDollarNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedDollarColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Selected is a column value like the rest, and this test reads the row's Default version.
        ''' During an open edit it reflects the proposed value.
        ''' </summary>
        Public Function IsSelectedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.SelectedColumn)
        End Function
        
        Public Sub SetSelectedNull()
            Me(Me.tableCrystal_TransactionData.SelectedColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsLoanTypeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.LoanTypeDescriptionColumn)
        End Function
        
        Public Sub SetLoanTypeDescriptionNull()
            Me(Me.tableCrystal_TransactionData.LoanTypeDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' This Term column is separate from DealFinancingQuoteTerm above. Each has its own test
        ''' and its own clear.
        ''' </summary>
        Public Function IsTermNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.TermColumn)
        End Function
        
        Public Sub SetTermNull()
            Me(Me.tableCrystal_TransactionData.TermColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' DealTypeUC1 and DealTypeDescription below are separate columns, so a description can be
        ''' present while DealTypeUC1 is DBNull.
        ''' </summary>
        Public Function IsDealTypeUC1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealTypeUC1Column)
        End Function
        
        Public Sub SetDealTypeUC1Null()
            Me(Me.tableCrystal_TransactionData.DealTypeUC1Column) = System.Convert.DBNull
        End Sub
        
        Public Function IsDealTypeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealTypeDescriptionColumn)
        End Function
        
        Public Sub SetDealTypeDescriptionNull()
            Me(Me.tableCrystal_TransactionData.DealTypeDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The property columns that follow are each tested and cleared on their own. Filling the
        ''' address does not fill the city-state-zip column, or the reverse.
        ''' </summary>
        Public Function IsPropertyFileASNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFileASNameColumn)
        End Function
        
        Public Sub SetPropertyFileASNameNull()
            Me(Me.tableCrystal_TransactionData.PropertyFileASNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableCrystal_TransactionData.PropertyDescriptionColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tableCrystal_TransactionData.PropertyAddressColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityStateZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyCityStateZipColumn)
        End Function
        
        Public Sub SetPropertyCityStateZipNull()
            Me(Me.tableCrystal_TransactionData.PropertyCityStateZipColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.NeighborhoodColumn)
        End Function
        
        Public Sub SetNeighborhoodNull()
            Me(Me.tableCrystal_TransactionData.NeighborhoodColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Block and lot are separate columns, so both tests are needed before treating the pair as
        ''' present.
        ''' </summary>
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tableCrystal_TransactionData.PropertyBlockColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tableCrystal_TransactionData.PropertyLotColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Like the tests above, this returns True only when the location column holds DBNull on
        ''' the row's Default version, and it throws on a deleted row.
        ''' </summary>
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyLocationColumn)
        End Function
        
    End Class
    
End Class
