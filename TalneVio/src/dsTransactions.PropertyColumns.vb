' Gives each Crystal_TransactionData row typed read and write access to its property, financial,
' contact, banker and status cells, plus paired DBNull checks and clearers for more columns. Every
' getter looks up its DataColumn through the row's tableCrystal_TransactionData table, reads the
' cell with the DataRow indexer, and converts the Object with CType. A DBNull cell makes that
' conversion throw InvalidCastException, which is rethrown as StrongTypingException. Setters write
' back through the same indexer, so the DataRow's own type checks, constraints and change tracking
' apply. Callers that may meet empty cells test with an Is...Null method or DataRow.IsNull before
' reading, and clear with the matching Set...Null.
Option Strict Off
Option Explicit On

Partial Public Class dsTransactions
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_TransactionDataRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Text accessor for the description column. A DBNull cell cannot be converted to String,
        ''' so reading an unset description throws instead of returning Nothing or an empty string.
        ''' </summary>
        Public Property PropertyDescription() As String
            Get
                ' Only InvalidCastException is caught. Other failures from the indexer pass
                ' through unwrapped, for example DeletedRowInaccessibleException when the row has
                ' been deleted.
                Try 
                    ' Me(column) is the DataRow indexer keyed by DataColumn. It returns the
                    ' Default version, which is the proposed value while BeginEdit is open and the
                    ' current value otherwise. Under Option Strict Off, CType on that Object
                    ' converts at run time.
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The cast error is kept as InnerException, so callers can catch one exception
                    ' type for every typed read on this row class and still see the cause.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The DataRow checks the value against the column's DataType and constraints. It
                ' also marks an unchanged row Modified, which a later adapter update relies on.
                Me(Me.tableCrystal_TransactionData.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same read path as PropertyDescription but targets its own column, so writing
        ''' the address never touches the description.
        ''' </summary>
        Public Property PropertyAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyAddressColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A single text cell; this accessor does no splitting or parsing, so callers get the whole
        ''' stored string as one value.
        ''' </summary>
        Public Property PropertyCityStateZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyCityStateZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyCityStateZipColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain pass-through in both directions. Any length, uniqueness or null rules come from
        ''' the DataColumn definition, not from this property.
        ''' </summary>
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.NeighborhoodColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed as String, so if the column stores text, a cell holding "0012" comes back as
        ''' "0012" with its leading zeros intact. No numeric conversion is applied here.
        ''' </summary>
        Public Property PropertyBlock() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyBlockColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of PropertyBlock. Setting one does not validate or change the other, so any
        ''' pairing between them is up to the caller.
        ''' </summary>
        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyLotColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same conversion and wrapping as the other text accessors. An empty-string cell reads
        ''' back as "" without error; only DBNull throws.
        ''' </summary>
        Public Property PropertyLocation() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyLocationColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer accessor. Because Integer cannot be Nothing, assigning Nothing through this
        ''' setter stores 0, not DBNull. Clearing the cell needs DBNull written to it directly.
        ''' </summary>
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    ' Trace: a cell holding 12 returns 12. A DBNull cell makes the runtime
                    ' conversion throw InvalidCastException, which the Catch below turns into
                    ' StrongTypingException.
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A separate Integer column with the same cast-and-wrap logic. Nothing here keeps floor
        ''' counts consistent with PropertyNumberTotalUnits.
        ''' </summary>
        Public Property PropertyNumberFloors() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyNumberFloorsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyNumberFloorsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Size is kept as String, so any units or formatting in the cell survive unchanged.
        ''' Callers needing arithmetic must parse the text themselves.
        ''' </summary>
        Public Property PropertyBuildingSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyBuildingSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyBuildingSizeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same String handling as PropertyBuildingSize but on its own column. The two sizes are
        ''' read and written independently.
        ''' </summary>
        Public Property PropertyLotSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyLotSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyLotSizeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text classification column. PropertyClassTypeUC_FK and
        ''' PropertyClassificationIsResidential are separate cells, and this setter does not update
        ''' them.
        ''' </summary>
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer cell read with the same conversion as the other Integer accessors. Writing it
        ''' leaves the text classification untouched, so the two can drift apart unless the caller
        ''' sets both.
        ''' </summary>
        Public Property PropertyClassTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyClassTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyClassTypeUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean accessor. A DBNull cell throws rather than reading as False, so "unknown" stays
        ''' distinct from an explicit False. Assigning Nothing stores False.
        ''' </summary>
        Public Property PropertyClassificationIsResidential() As Boolean
            Get
                Try 
                    ' CType to Boolean under Option Strict Off converts whatever Object the cell
                    ' holds at run time. A True cell returns True; DBNull fails into the Catch.
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyClassificationIsResidentialColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyClassificationIsResidentialColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Purchase price is exposed as String, so no currency parsing, rounding or validation
        ''' happens here. A text cell of "1,250,000" comes back character for character.
        ''' </summary>
        Public Property PropertyFinancialsROI_PurchasePrice() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_PurchasePriceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_PurchasePriceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Closing cost is also String. Any total built from it and
        ''' PropertyFinancialsROI_PurchasePrice must convert both strings first, and either may
        ''' throw on read if its cell is DBNull.
        ''' </summary>
        Public Property PropertyFinancialsROI_closingCostDollars() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Loan amount as text, read and written through its own column with no link to the price
        ''' or closing-cost cells.
        ''' </summary>
        Public Property PropertyFinancialsROI_LoanAmount() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_LoanAmountColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_LoanAmountColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Another text-typed financial cell. Code computing a return from NOI and purchase price
        ''' must parse both values, and must check each for DBNull first because both getters throw
        ''' on empty cells.
        ''' </summary>
        Public Property PropertyFinancialsROI_NOI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_NOIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_NOIColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Monthly payment text, stored as given. The setter does not recompute it from
        ''' PropertyFinancialsROI_LoanAmount or any other column.
        ''' </summary>
        Public Property PropertyFinancialsROI_MonthlyPI() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_MonthlyPIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_MonthlyPIColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text lookup column; the getter returns the stored description and performs no lookup of
        ''' its own.
        ''' </summary>
        Public Property BoroughDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BoroughDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BoroughDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent text cell; it is not derived from BoroughDescription or PropertyCityStateZip
        ''' in this code.
        ''' </summary>
        Public Property PropertyCounty() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.PropertyCountyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.PropertyCountyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' quoteStatus and bidStatus are separate columns. Each accessor reads only its own cell,
        ''' and a DBNull in one does not affect reading the other.
        ''' </summary>
        Public Property quoteStatus() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.quoteStatusColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.quoteStatusColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same text pattern as quoteStatus. Writing a bid status does not change any quote,
        ''' StatusCode or StatusOrder cell.
        ''' </summary>
        Public Property bidStatus() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.bidStatusColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.bidStatusColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Single text cell. OtherContacts and MainContactDescription are held in their own columns
        ''' and are not combined here.
        ''' </summary>
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.MainContactColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Whatever delimiter or layout the stored text uses is passed through unchanged; this
        ''' accessor does no splitting into separate contacts.
        ''' </summary>
        Public Property OtherContacts() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.OtherContactsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.OtherContactsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell returned as stored, with no parsing into individual names.
        ''' </summary>
        Public Property Salespersons() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.SalespersonsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.SalespersonsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Separate from MainContact. Setting one leaves the other as it was, so the two can
        ''' describe different things if not updated together.
        ''' </summary>
        Public Property MainContactDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.MainContactDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.MainContactDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Notes come back as the full stored string. Like every getter here, an unset (DBNull)
        ''' note throws StrongTypingException rather than returning "".
        ''' </summary>
        Public Property Notes() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.NotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.NotesColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer accessor likely used for sorting. A DBNull cell throws on read, so sorting code
        ''' must check the cell with DataRow.IsNull before reading it.
        ''' </summary>
        Public Property StatusOrder() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.StatusOrderColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.StatusOrderColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' StatusOrder1 is a distinct column from StatusOrder. Both use the same Integer
        ''' conversion, and reading one never falls back to the other when it is DBNull.
        ''' </summary>
        Public Property StatusOrder1() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.StatusOrder1Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.StatusOrder1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Phone kept as text, so formatting such as spaces or dashes is preserved exactly as
        ''' stored.
        ''' </summary>
        Public Property BankerPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BankerPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BankerPhoneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell, independent of BankName. Changing the banker does not change the bank.
        ''' </summary>
        Public Property BankerName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BankerNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BankerNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell read and written through its own column with the shared
        ''' DBNull-to-StrongTypingException path.
        ''' </summary>
        Public Property BankName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BankNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BankNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell; nothing here ties it to bidStatus, so a bidder can be recorded with any or no
        ''' bid status.
        ''' </summary>
        Public Property Bidder() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BidderColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BidderColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell returned as stored; no lookup against other rows or tables happens in this
        ''' accessor.
        ''' </summary>
        Public Property Broker() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.BrokerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.BrokerColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text cell returned as stored. Reading it on a deleted row raises
        ''' DeletedRowInaccessibleException, which the Catch does not wrap.
        ''' </summary>
        Public Property Tenant() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_TransactionData.TenantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_TransactionData.TenantColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataRow.IsNull with a DataColumn tests the Default version for DBNull without converting
        ''' it, so it never throws on an empty cell. Call it before a typed read of the same column.
        ''' </summary>
        Public Function IsPropertyUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyUC_FKColumn)
        End Function
        
        Public Sub SetPropertyUC_FKNull()
            ' Convert.DBNull is DBNull.Value, so afterwards IsPropertyUC_FKNull returns True. This
            ' is the way to empty a value-type cell, because an Integer setter stores 0 for
            ' Nothing.
            Me(Me.tableCrystal_TransactionData.PropertyUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True only for DBNull. A cell holding an empty string or zero is not null, so
        ''' this returns False for it.
        ''' </summary>
        Public Function IsFileNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.FileNumberColumn)
        End Function
        
        Public Sub SetFileNumberNull()
            ' Goes through the indexer like a setter, so column constraints apply. A column that
            ' disallows nulls raises an exception here instead of storing DBNull.
            Me(Me.tableCrystal_TransactionData.FileNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Lets callers detect a missing deal type before any typed read would throw on the empty
        ''' cell.
        ''' </summary>
        Public Function IsDealType_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealType_FKColumn)
        End Function
        
        Public Sub SetDealType_FKNull()
            ' Clears only this cell; DealTypeUC and DealUC_FK stay as they were.
            Me(Me.tableCrystal_TransactionData.DealType_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A DBNull here is neither True nor False. This check only reports the empty state, and
        ''' callers decide what an empty Deleted cell means.
        ''' </summary>
        Public Function IsDeletedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DeletedColumn)
        End Function
        
        Public Sub SetDeletedNull()
            ' After this call the cell is DBNull, and any typed read of this column throws
            ' StrongTypingException until a value is written again.
            Me(Me.tableCrystal_TransactionData.DeletedColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Empty strings are values, not nulls, so a DealName of "" makes this return False.
        ''' </summary>
        Public Function IsDealNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealNameColumn)
        End Function
        
        Public Sub SetDealNameNull()
            ' Marks the row as changed just like a normal write, so the null is sent back on the
            ' next adapter update.
            Me(Me.tableCrystal_TransactionData.DealNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsIsPrivateNull() As Boolean
            ' Reports whether the IsPrivate cell holds DBNull, the state where a typed Boolean
            ' read would throw.
            Return Me.IsNull(Me.tableCrystal_TransactionData.IsPrivateColumn)
        End Function
        
        Public Sub SetIsPrivateNull()
            ' Writing DBNull is the only way shown here to leave this flag unset, since a Boolean
            ' setter would store False for Nothing.
            Me(Me.tableCrystal_TransactionData.IsPrivateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealTypeUCNull() As Boolean
            ' Checks its own column only; DealUC_FK and SpecificDealUC are tested by their own
            ' methods.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealTypeUCColumn)
        End Function
        
        Public Sub SetDealTypeUCNull()
            Me(Me.tableCrystal_TransactionData.DealTypeUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealUC_FKNull() As Boolean
            ' Returns True when the cell holds DBNull, letting callers skip related lookups that
            ' need a key.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealUC_FKColumn)
        End Function
        
        Public Sub SetDealUC_FKNull()
            ' Clears the key cell. Relation or foreign-key constraints on the DataSet, if any are
            ' defined, are checked as part of this write.
            Me(Me.tableCrystal_TransactionData.DealUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSpecificDealUCNull() As Boolean
            ' Same DBNull test, applied to the SpecificDealUC column.
            Return Me.IsNull(Me.tableCrystal_TransactionData.SpecificDealUCColumn)
        End Function
        
        Public Sub SetSpecificDealUCNull()
            Me(Me.tableCrystal_TransactionData.SpecificDealUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsQuoteBidOfferUCNull() As Boolean
            ' Same DBNull test on the QuoteBidOfferUC column; it says nothing about quoteStatus or
            ' bidStatus.
            Return Me.IsNull(Me.tableCrystal_TransactionData.QuoteBidOfferUCColumn)
        End Function
        
        Public Sub SetQuoteBidOfferUCNull()
            Me(Me.tableCrystal_TransactionData.QuoteBidOfferUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageExclusiveBrokerNull() As Boolean
            ' Same DBNull test on its own column, independent of the Broker text property.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageExclusiveBrokerColumn)
        End Function
        
        Public Sub SetDealBrokerageExclusiveBrokerNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageExclusiveBrokerColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageAskingPriceNull() As Boolean
            ' Distinguishes an unrecorded asking price (DBNull) from any stored value, including
            ' zero or "".
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealBrokerageAskingPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageAskingPriceNull()
            Me(Me.tableCrystal_TransactionData.DealBrokerageAskingPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealProcScheduleClosingDateNull() As Boolean
            ' DBNull is the only empty marker this recognizes. A cell holding any non-null value,
            ' even a default one, makes it return False.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealProcScheduleClosingDateColumn)
        End Function
        
        Public Sub SetDealProcScheduleClosingDateNull()
            ' Removes the scheduled closing value entirely instead of storing a placeholder.
            Me(Me.tableCrystal_TransactionData.DealProcScheduleClosingDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusCodeNull() As Boolean
            ' StatusCode, StatusUC and StatusDescription are three separate columns, and each has
            ' its own check.
            Return Me.IsNull(Me.tableCrystal_TransactionData.StatusCodeColumn)
        End Function
        
        Public Sub SetStatusCodeNull()
            ' Clears only StatusCode; the other status cells keep their values.
            Me(Me.tableCrystal_TransactionData.StatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.StatusUCColumn)
        End Function
        
        Public Sub SetStatusUCNull()
            Me(Me.tableCrystal_TransactionData.StatusUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusDescriptionNull() As Boolean
            ' Lets display code detect a missing description rather than catching
            ' StrongTypingException on read.
            Return Me.IsNull(Me.tableCrystal_TransactionData.StatusDescriptionColumn)
        End Function
        
        Public Sub SetStatusDescriptionNull()
            Me(Me.tableCrystal_TransactionData.StatusDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingLoanAmountNull() As Boolean
            ' A separate column from PropertyFinancialsROI_LoanAmount; this tests only the deal
            ' financing cell.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingLoanAmountColumn)
        End Function
        
        Public Sub SetDealFinancingLoanAmountNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingLoanAmountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteAmountRequestedNull() As Boolean
            ' True only when the requested amount cell holds DBNull.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteAmountRequestedColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteAmountRequestedNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteAmountRequestedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealFinancingQuoteReceivedQuoteNull() As Boolean
            ' Checks the received-quote cell independently of the requested amount, so either can
            ' be empty while the other is set.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealFinancingQuoteReceivedQuoteColumn)
        End Function
        
        Public Sub SetDealFinancingQuoteReceivedQuoteNull()
            Me(Me.tableCrystal_TransactionData.DealFinancingQuoteReceivedQuoteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingAvailabilityNull() As Boolean
            ' DBNull test on the leasing availability column.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingAvailabilityColumn)
        End Function
        
        Public Sub SetDealLeasingAvailabilityNull()
            Me(Me.tableCrystal_TransactionData.DealLeasingAvailabilityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingUnitNumberNull() As Boolean
            ' Uses the Default row version, so while BeginEdit is open it reports on the proposed
            ' unit number rather than the committed one.
            Return Me.IsNull(Me.tableCrystal_TransactionData.DealLeasingUnitNumberColumn)
        End Function
        
    End Class
    
End Class
