' Gives typed access to one row of the Crystal_TransactionData table, nested inside a DataSet
' subclass. Each property of the row class reads or writes exactly one column through the DataRow
' indexer, using the column object taken from the row's tableCrystal_TransactionData field. Reads
' convert the stored object with CType to Integer, String, Boolean, Decimal or Date. Any
' InvalidCastException, which is what a DBNull cell produces, is rethrown as a
' StrongTypingException with the original as its inner exception. Writes pass the value straight
' to the indexer, so type checks, change events and row-state tracking are left to DataRow. The
' table field must already refer to the owning table before any property is used, because every
' accessor dereferences it.
Partial Public Class dsTransactions
    Inherits DataSet

    Partial Public Class Crystal_TransactionDataRow
        Inherits DataRow

        ''' <summary>
        ''' Integer view of the PropertyUC_FK cell. The getter fetches the boxed object from the row
        ''' and lets VB's CType unbox it. A DBNull cell has no Integer form, so CType throws
        ''' InvalidCastException, which is caught just below.
        ''' </summary>
        Public Property PropertyUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyUC_FKColumn),Integer)
                Catch e As InvalidCastException
                    ' The message is the same text in every accessor of this class and does not
                    ' name the column. The stack trace or the inner exception is what shows which
                    ' property failed.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning through the DataRow indexer lets DataRow check the value against the
                ' column's DataType and raise ColumnChanging and ColumnChanged. Outside
                ' BeginEdit/EndEdit the change applies at once, and an Unchanged row becomes
                ' Modified.
                Me(Me.tableCrystal_TransactionData.PropertyUC_FKColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' String view of FileNumber. A DBNull cell still does not come back as Nothing, because
        ''' VB's CType from DBNull to String raises InvalidCastException, so the getter throws
        ''' instead.
        ''' </summary>
        Public Property FileNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.FileNumberColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' A Nothing assigned here is handed to the DataRow indexer as is; how the cell
                ' then stores it is decided by DataRow, not by this class.
                Me(Me.tableCrystal_TransactionData.FileNumberColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Read like PropertyUC_FK. The exception is the only way this getter signals an empty
        ''' cell, so callers that may meet DBNull should first test DataRow.IsNull with the table's
        ''' DealType_FKColumn.
        ''' </summary>
        Public Property DealType_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealType_FKColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealType_FKColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean view of Deleted. The stored Boolean is unboxed as is, and no False is
        ''' substituted for an empty cell, so a row whose Deleted cell is DBNull throws instead of
        ''' reading as not deleted.
        ''' </summary>
        Public Property Deleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DeletedColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DeletedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The stored String is returned as it is. An empty string is a valid value and is returned
        ''' normally; only DBNull raises.
        ''' </summary>
        Public Property DealName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealNameColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealNameColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Read and written like Deleted: both True and False come back unchanged, while an empty
        ''' cell is reported only through the StrongTypingException.
        ''' </summary>
        Public Property IsPrivate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.IsPrivateColumn),Boolean)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.IsPrivateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' This UC column is typed String, unlike the Integer UC columns around it, so a
        ''' numeric-looking value arrives as text and needs an explicit conversion before it is
        ''' compared with them.
        ''' </summary>
        Public Property DealTypeUC() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealTypeUCColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealTypeUCColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' VB's CType from Object to Integer also accepts other numeric boxes. If the cell held a
        ''' Decimal 2.5 it would read as 2, and 3.5 as 4, by round-half-to-even. A Long above
        ''' 2147483647 raises OverflowException, which this Try does not catch.
        ''' </summary>
        Public Property DealUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealUC_FKColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealUC_FKColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Only InvalidCastException is translated. Any other exception from the indexer, such as
        ''' the ArgumentException for a column that does not belong to this row's table, passes
        ''' through unchanged.
        ''' </summary>
        Public Property SpecificDealUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.SpecificDealUCColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.SpecificDealUCColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Same Integer path as the other UC columns: an Integer written here is boxed into the
        ''' cell, and the next read unboxes the same number, e.g. 42 in, 42 out.
        ''' </summary>
        Public Property QuoteBidOfferUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.QuoteBidOfferUCColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.QuoteBidOfferUCColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Broker text is returned exactly as stored, with no trimming or case change;
        ''' whitespace-only text counts as a value, not as empty.
        ''' </summary>
        Public Property DealBrokerageExclusiveBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageExclusiveBrokerColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageExclusiveBrokerColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps the price exact in base ten, so 1250000.50 reads back as 1250000.50 with
        ''' no binary rounding. An empty asking price throws rather than reading as 0.
        ''' </summary>
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Typed Integer although the name mentions a date, so a read never yields a Date. A stored
        ''' DateTime cannot be converted by CType to Integer; it would take the InvalidCastException
        ''' path and be reported with the DBNull message.
        ''' </summary>
        Public Property DealProcScheduleClosingDate() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealProcScheduleClosingDateColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealProcScheduleClosingDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' StatusCode, StatusUC and StatusDescription are three separate cells. Setting one never
        ''' updates the others, so a caller changing a status must write every one it relies on.
        ''' </summary>
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.StatusCodeColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.StatusCodeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' StatusUC is read through the Integer conversion; an empty status cell throws here even
        ''' when StatusCode holds text.
        ''' </summary>
        Public Property StatusUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.StatusUCColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.StatusUCColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The description is stored as plain text and is not looked up from StatusUC or StatusCode
        ''' by these accessors.
        ''' </summary>
        Public Property StatusDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.StatusDescriptionColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.StatusDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Loan amount, requested amount and received quote are independent Decimal cells, and
        ''' nothing here derives one from another.
        ''' </summary>
        Public Property DealFinancingLoanAmount() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingLoanAmountColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingLoanAmountColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A requested amount of 0 is an ordinary stored value and reads back as 0; only a DBNull
        ''' cell makes the getter throw.
        ''' </summary>
        Public Property DealFinancingQuoteAmountRequested() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmountRequestedColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmountRequestedColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' As with the other Decimal getters, a boxed Integer in the cell would still convert, e.g.
        ''' 500 reads as 500D, because CType widens it.
        ''' </summary>
        Public Property DealFinancingQuoteReceivedQuote() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealFinancingQuoteReceivedQuoteColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealFinancingQuoteReceivedQuoteColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Date is VB's name for System.DateTime. CType unboxes a stored DateTime, and no default
        ''' such as Date.MinValue is returned for an empty cell.
        ''' </summary>
        Public Property DealLeasingAvailability() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingAvailabilityColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingAvailabilityColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as String, so unit numbers like 12A or 007 survive a write and read unchanged,
        ''' leading zeros included.
        ''' </summary>
        Public Property DealLeasingUnitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingUnitNumberColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingUnitNumberColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Monthly and annual prices are stored separately. Writing 1000 here leaves the annual
        ''' cell at whatever was last written to it; it holds 12000 only if a caller set it so.
        ''' </summary>
        Public Property DealLeasingPriceMonthly() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingPriceMonthlyColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingPriceMonthlyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The annual price has its own cell and is not recalculated from the monthly or
        ''' per-square-foot values on read or write.
        ''' </summary>
        Public Property DealLeasingPriceAnnual() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingPriceAnnualColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingPriceAnnualColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' PSF is held as Decimal, so a price such as 27.35 keeps both decimal places exactly.
        ''' </summary>
        Public Property DealLeasingPricePSF() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingPricePSFColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingPricePSFColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Square footage is a whole-number property. A fractional value in the cell would be
        ''' rounded by CType on read, e.g. 1500.5 becomes 1500.
        ''' </summary>
        Public Property DealLeasingSQFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingSQFeetColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingSQFeetColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as an Integer code rather than a Boolean. These accessors give its values no
        ''' meaning and no range, so any Int32 written is kept.
        ''' </summary>
        Public Property DealLeasingDirectOrBrokerage() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingDirectOrBrokerageColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingDirectOrBrokerageColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Start and end dates are independent cells. An end date earlier than the start date is
        ''' stored as given, because neither setter compares them.
        ''' </summary>
        Public Property DealLeasingOfferStartDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferStartDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferStartDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Read with the same Date unboxing as the offer start date; an empty end date throws even
        ''' when the start date is set.
        ''' </summary>
        Public Property DealLeasingOfferEndDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferEndDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferEndDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Offer square footage is separate from DealLeasingSQFeet; writing one does not change the
        ''' other.
        ''' </summary>
        Public Property DealLeasingOfferSqFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferSqFeetColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferSqFeetColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The offer's monthly price is held apart from DealLeasingPriceMonthly, so a listing price
        ''' and an offer price can differ in the same row.
        ''' </summary>
        Public Property DealLeasingOfferPriceMonthly() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferPriceMonthlyColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferPriceMonthlyColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Annual offer amount, kept independently of the monthly offer price with no cross-check.
        ''' </summary>
        Public Property DealLeasingOfferAnnual() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Annual per-square-foot offer. It is not derived from DealLeasingOfferAnnual divided by
        ''' DealLeasingOfferSqFeet, so the three can disagree if written separately.
        ''' </summary>
        Public Property DealLeasingOfferAnnualPSF() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualPSFColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualPSFColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The offer date is an independent Date cell, unrelated to the offer start and end dates
        ''' in these accessors.
        ''' </summary>
        Public Property DealLeasingOfferDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The escalation amount and the escalation percentage are separate Decimal cells. Neither
        ''' setter derives the other, so writing one leaves the other unchanged.
        ''' </summary>
        Public Property DealLeasingOfferAnnualEscalation() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The percentage is stored as given, with no scaling; whether 3 or 0.03 is written is up
        ''' to the caller and is returned the same way.
        ''' </summary>
        Public Property DealLeasingOfferAnnualEscalationPct() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationPctColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferAnnualEscalationPctColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Free text comments. Long text is handed to the indexer unchanged, and any MaxLength set
        ''' on the column is enforced by DataColumn, not here.
        ''' </summary>
        Public Property DealLeasingOfferComments() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferCommentsColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferCommentsColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Typed String, not Boolean or Decimal, so a yes/no answer or an amount arrives as text
        ''' and must be parsed by the caller.
        ''' </summary>
        Public Property DealLeasingOfferDepositRequired() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferDepositRequiredColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferDepositRequiredColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Each last price has its own date cell, written by a separate setter. A reader can see a
        ''' new price beside an old date if only one of the two was assigned.
        ''' </summary>
        Public Property DealLeasingOfferLandlordLastPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Landlord last-price date, read with the same DateTime unboxing; an empty cell throws
        ''' rather than returning a default date.
        ''' </summary>
        Public Property DealLeasingOfferLandlordLastPriceDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferLandlordLastPriceDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Tenant last price mirrors the landlord pair. Its Decimal value and its date cell are
        ''' likewise updated independently.
        ''' </summary>
        Public Property DealLeasingOfferTenantLastPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' An empty tenant date throws even when DealLeasingOfferTenantLastPrice holds a value.
        ''' </summary>
        Public Property DealLeasingOfferTenantLastPriceDate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceDateColumn),Date)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferTenantLastPriceDateColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Owner text is stored as given; it is not linked to any key column by these accessors.
        ''' </summary>
        Public Property DealLeasingOfferOwner() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferOwnerColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferOwnerColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Offer broker is a separate text cell from DealBrokerageExclusiveBroker, and writing one
        ''' leaves the other as it was.
        ''' </summary>
        Public Property DealLeasingOfferBroker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealLeasingOfferBrokerColumn),String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealLeasingOfferBrokerColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Bid price uses the same exact Decimal conversion as the asking price. The two are not
        ''' compared, so a bid above the asking price is stored as written.
        ''' </summary>
        Public Property DealBrokerageBidPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidPriceColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidPriceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Integer key for the bid status, read through the same unboxing and DBNull translation as
        ''' the other _FK columns. Its value is not checked against any related table here.
        ''' </summary>
        Public Property DealBrokerageBidStatusUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.DealBrokerageBidStatusUC_FKColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.DealBrokerageBidStatusUC_FKColumn) = value
            End Set
        End Property

    End Class

End Class
