' Gives the Crystal_TransactionData row typed read/write properties for brokerage-bid cells,
' financing-quote cells and a few descriptive cells. Every getter reads its cell through the
' DataRow indexer, using the column handle held by tableCrystal_TransactionData, and converts the
' boxed Object with CType. Any InvalidCastException from that line, which is what a DBNull cell
' produces, is rethrown as a StrongTypingException. Every setter writes the value straight back
' through the same indexer, so the table's own type checks, constraints and change tracking decide
' what is accepted. Nothing is cached, so the properties may be read and written in any order.
Option Strict Off
Option Explicit On


Partial Public Class dsTransactions
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_TransactionDataRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Property over the bid-date cell. Date is a value type with no null, so the getter can
        ''' only report an empty cell by throwing, and the setter can only store a real date, never
        ''' DBNull.
        ''' </summary>
        Public Property DealBrokerageBidDate() As Date
            Get
                ' Only InvalidCastException is caught here; any other exception raised while
                ' reading or converting the cell reaches the caller unchanged.
                Try 
                    ' The indexer returns the cell as a boxed Object, and CType unboxes or
                    ' converts it to Date at run time. When the cell holds DBNull.Value that
                    ' conversion fails with InvalidCastException, which is the case the Catch
                    ' below turns into a typed error.
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    ' Wraps the cast failure in the data layer's StrongTypingException and keeps
                    ' the original InvalidCastException as InnerException. The message names
                    ' DBNull, but any other failed conversion of the stored object is reported
                    ' with the same text.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writes through the DataRow indexer rather than a private field, so the column's
                ' type check, any constraints, the column-change events and the row's change
                ' tracking all see the write.
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Fees are kept as free text, not as a number, so no arithmetic or range check happens
        ''' here. The string the caller supplies is stored as given, subject only to what the column
        ''' itself enforces.
        ''' </summary>
        Public Property DealBrokerageBidFees() As String
            Get
                Try 
                    ' For a String property CType still throws on DBNull.Value rather than
                    ' returning Nothing or an empty string. An unset fee cell therefore reaches
                    ' the caller as StrongTypingException, not as blank text.
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidFeesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidFeesColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same String pattern as the fees property. A caller that wants blank text for a missing
        ''' comment has to check the cell for DBNull before reading, because the getter never
        ''' substitutes a default.
        ''' </summary>
        Public Property DealBrokerageBidComments() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidCommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidCommentsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is handled purely as a string with no parsing here, so any numeric or yes/no
        ''' meaning is left to the caller.
        ''' </summary>
        Public Property DealBrokerageBidDepositRequired() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidDepositRequiredColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidDepositRequiredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Held as text, so a caller that needs a count of days has to parse it. For example, the
        ''' string "30" must be converted by the caller before it can be added to a date.
        ''' </summary>
        Public Property DealBrokerageBidDueDiligencePeriod() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidDueDiligencePeriodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidDueDiligencePeriodColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal keeps money amounts exact in base ten. A stored 1250000.75 comes back as exactly
        ''' 1250000.75, with none of the binary rounding a Double could introduce.
        ''' </summary>
        Public Property DealBrokerageBidSellerLastPrice() As Decimal
            Get
                Try 
                    ' CType on a boxed Decimal unboxes it directly. If the cell held another
                    ' numeric type, Option Strict Off still lets CType convert it at run time
                    ' instead of rejecting the code at compile time.
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The setter's parameter is typed Decimal, so an Integer argument is widened
                ' before the write; for example 5 arrives as 5D.
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing ties this date to the price property above. Each is read and written
        ''' independently, so setting the price does not update the date, and a row may hold one
        ''' while the other is DBNull.
        ''' </summary>
        Public Property DealBrokerageBidSellerLastPriceDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidSellerLastPriceDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Buyer-side counterpart of the seller price, with the same Decimal handling. The two
        ''' values are stored in separate cells and are never compared here.
        ''' </summary>
        Public Property DealBrokerageBidBuyerLastPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with the seller date, reading this property throws StrongTypingException when the
        ''' buyer date cell holds DBNull.
        ''' </summary>
        Public Property DealBrokerageBidBuyerLastPriceDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidBuyerLastPriceDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean flag in a cell. Setting it to True only changes the stored value; it does not
        ''' call DataRow.Delete, so the row stays in the table.
        ''' </summary>
        Public Property DealBrokerageBidDeleted() As Boolean
            Get
                Try 
                    ' A DBNull flag is not read as False: the conversion fails and the getter
                    ' throws, so a flag that was never set cannot be read through this property.
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidDeletedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Deposit amounts live in independent cells. For example, an initial deposit of 50000 and
        ''' a second deposit of 25000 are stored separately, and any total of 75000 must be computed
        ''' by the caller.
        ''' </summary>
        Public Property DealBrokerageBidInitialDeposit() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidInitialDepositColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidInitialDepositColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageBidSecondDeposit() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidSecondDepositColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidSecondDepositColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull closing date throws on read like every other Date property here, so callers
        ''' must test the cell before reading it.
        ''' </summary>
        Public Property DealBrokerageBidClosingDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as Decimal, so this code does not decide whether it holds an amount or a
        ''' fraction; the getter returns the number exactly as stored.
        ''' </summary>
        Public Property DealBrokerageBidMortgageContingency() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidMortgageContingencyColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidMortgageContingencyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The closing-days text and the closing date above are separate cells; nothing here
        ''' derives one from the other.
        ''' </summary>
        Public Property DealBrokerageBidClosingDays() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDaysColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidClosingDaysColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sits among the bid cells but uses the same read and write path; the row treats all these
        ''' cells alike.
        ''' </summary>
        Public Property AdditionalSaleInfoDateOnMarket() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.AdditionalSaleInfoDateOnMarketColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.AdditionalSaleInfoDateOnMarketColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer key value. Writing it changes only this cell, and any relation or constraint
        ''' defined on the table decides whether the new value is accepted.
        ''' </summary>
        Public Property DealFinancingQuoteDealFinancingUC_FK() As Integer
            Get
                Try 
                    ' A DBNull key cannot come back as 0: reading an unset key throws, so a 0 from
                    ' this getter means a stored zero.
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDealFinancingUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDealFinancingUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The requested and received dates are independent. No ordering between them is checked
        ''' here, so a received date earlier than the requested one is stored as given.
        ''' </summary>
        Public Property DealFinancingQuoteDateRequested() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateRequestedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateRequestedColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteDateReceived() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateReceivedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateReceivedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Distinct from the Term property further down, which reads TermColumn; the two are
        ''' separate cells and may hold different text.
        ''' </summary>
        Public Property DealFinancingQuoteTerm() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteTermColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteTermColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text, not a number, so any schedule length must be parsed by the caller.
        ''' </summary>
        Public Property DealFinancingQuoteAmort() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmortColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmortColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell read and written on its own; it is not kept in step with any of the row's
        ''' numeric properties.
        ''' </summary>
        Public Property DealFinancingQuotePPP() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuotePPPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuotePPPColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The text fees sit next to the numeric DealFinancingQuoteFeePct. The two are separate
        ''' cells, and neither is computed from the other.
        ''' </summary>
        Public Property DealFinancingQuoteFees() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeesColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteComments() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCommentsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A VB Date also carries a time of day, so this property keeps both the date and the time
        ''' exactly as stored in the cell.
        ''' </summary>
        Public Property DealFinancingQuoteDateTimeEntered() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateTimeEnteredColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDateTimeEnteredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String key rather than Integer. The getter returns it unchanged, with case and spacing
        ''' exactly as stored.
        ''' </summary>
        Public Property DealFinancingQuoteWhoEnteredUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteWhoEnteredUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteWhoEnteredUserLogin_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Decimal value. This code does not fix whether 1.5 means one and a half percent or a
        ''' fraction; it stores and returns the number unchanged.
        ''' </summary>
        Public Property DealFinancingQuoteFeePct() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeePctColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFeePctColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The interest rate is its own cell and is not computed here from
        ''' DealFinancingQuoteIndexRate and DealFinancingQuoteSpreadRate. A quote with an index of
        ''' 4.25 and a spread of 2.00 keeps whatever interest rate was stored, whether or not that
        ''' is 6.25.
        ''' </summary>
        Public Property DealFinancingQuoteInterestRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteInterestRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteInterestRateColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuotePrePaymentAllowedPercent() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedPercentColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedPercentColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag does not gate the index-rate properties; they can be read and written whatever
        ''' it holds.
        ''' </summary>
        Public Property DealFinancingQuoteIndexed() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading works regardless of the Indexed flag; only a DBNull cell makes the getter throw.
        ''' </summary>
        Public Property DealFinancingQuoteIndexRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteSpreadRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteSpreadRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteSpreadRateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The date of the index rate is stored separately, so changing DealFinancingQuoteIndexRate
        ''' does not touch it.
        ''' </summary>
        Public Property DealFinancingQuoteIndexRateDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateDateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteIndexRateDateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flag for the quote cells, separate from DealBrokerageBidDeleted. Setting one leaves the
        ''' other cell unchanged, and neither removes the row.
        ''' </summary>
        Public Property DealFinancingQuoteDeleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteDeletedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' No bound check is made between floor and cap. A floor greater than the cap, say 8
        ''' against 6, is stored without complaint unless the table itself rejects it.
        ''' </summary>
        Public Property DealFinancingQuoteFloorRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFloorRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteFloorRateColumn) = value
            End Set
        End Property
        
        Public Property DealFinancingQuoteCapRate() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCapRateColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteCapRateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returned exactly as stored; the code does not compute it from any amount in the row.
        ''' </summary>
        Public Property DealFinancingQuoteLoanToValue() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteLoanToValueColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteLoanToValueColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The dollar and percent prepayment values are independent cells, so setting one does not
        ''' recompute the other.
        ''' </summary>
        Public Property DealFinancingQuotePrePaymentAllowedDollar() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedDollarColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuotePrePaymentAllowedDollarColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this cell holds DBNull, reading it throws rather than returning False. Code that
        ''' toggles selection should set the cell before it first reads it.
        ''' </summary>
        Public Property Selected() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.SelectedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.SelectedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Description text held in this row's own cell, so changing it does not affect any other
        ''' row.
        ''' </summary>
        Public Property LoanTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.LoanTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.LoanTypeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property Term() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.TermColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.TermColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer cell. As with the key property above, an unset value throws on read instead of
        ''' returning 0.
        ''' </summary>
        Public Property DealTypeUC1() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealTypeUC1Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealTypeUC1Column) = value
            End Set
        End Property
        
        Public Property DealTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealTypeDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the rest, it reads and writes its cell directly with no caching, so a value changed
        ''' elsewhere through the row's indexer is seen on the next read.
        ''' </summary>
        Public Property PropertyFileASName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFileASNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFileASNameColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
