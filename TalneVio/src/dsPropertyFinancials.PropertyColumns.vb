' Exposes each column of a property-data view row as a typed .NET property, so callers can read
' and write cells by name instead of by untyped indexing. Every getter fetches the cell through
' DataRow's indexer, using a column object taken from tablevw_Crystal_PropertyData, and converts
' it with CType. A DBNull cell makes that conversion raise InvalidCastException, which the getter
' rethrows as StrongTypingException. Every setter writes the typed value back through the same
' indexer, so DataRow's own conversion, change tracking and column events apply. No property
' computes, validates or links values; each reads and writes exactly one column, so
' tablevw_Crystal_PropertyData must refer to the row's table before any property is used.
Option Strict Off
Option Explicit On

Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet
    
    Partial Public Class vw_Crystal_PropertyDataRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Every property below follows this shape. A DBNull cell makes the getter throw rather
        ''' than return Nothing or an empty string, so call DataRow.IsNull on the column first when
        ''' the view may leave the description empty.
        ''' </summary>
        Public Property PropertyDescription() As String
            Get
                ' Only InvalidCastException is caught, so anything else raised on the next line
                ' reaches the caller unwrapped. That includes a NullReferenceException when
                ' tablevw_Crystal_PropertyData is Nothing, or DeletedRowInaccessibleException for
                ' a row removed with DataRow.Delete.
                Try 
                    ' Me(column) is DataRow's indexer keyed by a DataColumn, which returns the
                    ' value's default version as Object; CType then applies VB conversion rules to
                    ' get a String. When the cell holds DBNull.Value, that conversion fails with
                    ' InvalidCastException.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' Rethrows as a data-layer exception type and keeps the original
                    ' InvalidCastException as InnerException. The message is fixed text, so it
                    ' reads the same for every property and does not name the column.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Assigning through the indexer makes DataRow convert the value to the column's
                ' DataType and raise the table's ColumnChanging and ColumnChanged events. Outside
                ' a BeginEdit block it also marks an Unchanged row as Modified until
                ' AcceptChanges. Because the parameter is typed String, this setter can never be
                ' handed DBNull.Value.
                Me(Me.tablevw_Crystal_PropertyData.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyAddress() As String
            Get
                Try 
                    ' The text is returned as stored, with no trimming, casing or formatting.
                    ' Blank-looking output can therefore come from a stored empty or whitespace
                    ' string, while a missing value throws instead.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyAddressColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is a single column read as one String. Nothing here splits it into parts or builds
        ''' it from other columns.
        ''' </summary>
        Public Property PropertyCityStateZip() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyCityStateZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The assignment touches only this column. No other location-related cell on the
                ' row changes as a side effect.
                Me(Me.tablevw_Crystal_PropertyData.PropertyCityStateZipColumn) = value
            End Set
        End Property
        
        Public Property PropertyCounty() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyCountyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyCountyColumn) = value
            End Set
        End Property
        
        Public Property PropertyLocation() As String
            Get
                Try 
                    ' Same pattern as the other String getters: a stored value comes straight
                    ' back, and a DBNull cell becomes StrongTypingException.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyLocationColumn) = value
            End Set
        End Property
        
        Public Property PropertyBlock() As String
            Get
                Try 
                    ' Block and lot are read as Strings, so the getter returns the stored text as
                    ' is and does no numeric parsing or padding.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyBlockColumn) = value
            End Set
        End Property
        
        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyLotColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is the first Integer property. When the cell holds an Int32 such as 1850, CType
        ''' returns 1850 unchanged. A DBNull cell throws StrongTypingException and never yields 0,
        ''' so a caller that wants a default must test DataRow.IsNull first.
        ''' </summary>
        Public Property PropertySqFeet() As Integer
            Get
                Try 
                    ' CType to Integer from Object follows VB rules: a stored Double is rounded
                    ' half to even, so 2.5 gives 2 and 3.5 gives 4. A value out of Int32 range
                    ' raises OverflowException, which this Catch does not intercept.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertySqFeetColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' A value of 0 is written as a real zero. Because DBNull cannot be passed to an
                ' Integer parameter, this setter has no way to mark the square footage as unknown.
                Me(Me.tablevw_Crystal_PropertyData.PropertySqFeetColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberFloors() As Integer
            Get
                Try 
                    ' Zero and negative counts pass through unchanged in both directions; neither
                    ' the getter nor the setter imposes a range.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberFloorsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberFloorsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBeds() As Integer
            Get
                Try 
                    ' The counts on this row are independent columns. Reading beds does not
                    ' consult rooms or floors, and no relation between them is enforced here.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBedsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBedsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBaths() As Integer
            Get
                Try 
                    ' Same Integer pattern: an Int32 cell comes back unchanged, and DBNull becomes
                    ' StrongTypingException with the InvalidCastException inside.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBathsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBathsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The key is returned as a raw String. The property does no lookup of the referenced
        ''' record and does not check that it exists.
        ''' </summary>
        Public Property PropertyWhoModifiedUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyWhoModifiedUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing here does not also update PropertyDateTimeModified. Callers that want
                ' both to change must set each one.
                Me(Me.tablevw_Crystal_PropertyData.PropertyWhoModifiedUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberRooms() As Integer
            Get
                Try 
                    ' As with the other counts, a DBNull cell throws instead of returning 0.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRoomsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRoomsColumn) = value
            End Set
        End Property
        
        Public Property PropertyRoomLayout() As String
            Get
                Try 
                    ' Room layout is free text returned exactly as stored, with no parsing into
                    ' room counts.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyRoomLayoutColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyRoomLayoutColumn) = value
            End Set
        End Property
        
        Public Property PropertyLotSize() As String
            Get
                Try 
                    ' Lot size and building size are Strings, not numbers, so no unit conversion
                    ' or arithmetic happens on read. A value containing units comes back verbatim.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyLotSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyLotSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyBuildingSize() As String
            Get
                Try 
                    ' Same String pattern as lot size: stored text in, stored text out.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyBuildingSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyBuildingSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBuildings() As Integer
            Get
                Try 
                    ' Integer read via CType; an Int32 cell such as 3 returns 3, and DBNull
                    ' throws.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBuildingsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBuildingsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The total is its own column and is read independently of the commercial, residential and
        ''' retail counts below. Nothing here keeps it equal to their sum: stored values of 10, 4, 5
        ''' and 2 are returned as they are.
        ''' </summary>
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Setting the total does not adjust the per-type unit counts, and setting a
                ' per-type count does not adjust the total.
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberCommercialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberCommercialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberCommercialUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberResidentialUnits() As Integer
            Get
                Try 
                    ' Same Integer pattern; a zero stored value returns 0, while DBNull throws.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberResidentialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberResidentialUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberRetailUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRetailUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRetailUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyUnitNumber() As String
            Get
                Try 
                    ' Unit number and unit line are Strings, so leading zeros or letters in the
                    ' stored value are preserved on read.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyUnitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyUnitNumberColumn) = value
            End Set
        End Property
        
        Public Property PropertyUnitLine() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyUnitLineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyUnitLineColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This Integer key and the classification type and flag columns further down are separate
        ''' cells. Setting the key through this setter leaves those cells as they were; it does not
        ''' refresh them.
        ''' </summary>
        Public Property PropertyClassificationUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyOwningEntityName() As String
            Get
                Try 
                    ' The owning entity name is stored text returned as is; no lookup of the
                    ' entity happens here.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyMainContactABookUC_FK() As Integer
            Get
                Try 
                    ' An Integer key, read and written like the count properties. This property
                    ' does not resolve or check the contact record.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyMainContactABookUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyMainContactABookUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyMyOwn() As Boolean
            Get
                Try 
                    ' CType returns a stored Boolean unchanged. A DBNull cell throws
                    ' StrongTypingException rather than reading as False, so an unset flag cannot
                    ' be told apart from an error without DataRow.IsNull.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyMyOwnColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyMyOwnColumn) = value
            End Set
        End Property
        
        Public Property PropertyEnviroIssues() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyEnviroIssuesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyEnviroIssuesColumn) = value
            End Set
        End Property
        
        Public Property PropertyPrivate() As Boolean
            Get
                Try 
                    ' Same Boolean pattern as PropertyMyOwn; the getter does no filtering or
                    ' access check based on the flag's value.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyPrivateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyPrivateColumn) = value
            End Set
        End Property
        
        Public Property PropertyComments() As String
            Get
                Try 
                    ' Comments are free text returned as stored. A DBNull cell throws here just as
                    ' it does for every other String column.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyCommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyCommentsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an ordinary Boolean column. Setting it to True only changes the cell and the row
        ''' state; it does not call DataRow.Delete or remove the row from the table, and it is
        ''' distinct from a RowState of Deleted.
        ''' </summary>
        Public Property PropertyDeleted() As Boolean
            Get
                Try 
                    ' Reading any column of a row whose RowState is Deleted fails inside the
                    ' indexer, before the cast. That exception is not InvalidCastException, so it
                    ' is not wrapped.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyDeletedColumn) = value
            End Set
        End Property
        
        Public Property PropertyDateTimeEntered() As Date
            Get
                Try 
                    ' A DBNull cell throws instead of returning Date.MinValue. A stored DateTime
                    ' comes back as the same value.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeEnteredColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The Date is written as given. No current time is stamped and no time-zone
                ' conversion is made, so the caller supplies the entered timestamp.
                Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeEnteredColumn) = value
            End Set
        End Property
        
        Public Property PropertyWhoEnteredUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyWhoEnteredUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyWhoEnteredUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyDateTimeModified() As Date
            Get
                Try 
                    ' This cell is not touched automatically when other setters run. Changing
                    ' PropertyComments, for example, leaves the modified timestamp as it was
                    ' unless the caller sets it too.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeModifiedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeModifiedColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    ' Classification text is read as stored. It is not derived from
                    ' PropertyClassificationUC_FK by this class.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsUnit() As Boolean
            Get
                Try 
                    ' This flag and the single-family and residential flags below are independent
                    ' Boolean columns. The code enforces no combination between them, so all three
                    ' may be True or all False.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsUnitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsUnitColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsSingleFamily() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsSingleFamilyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsSingleFamilyColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsResidential() As Boolean
            Get
                Try 
                    ' Same Boolean pattern: a stored value is returned unchanged, and DBNull
                    ' throws StrongTypingException.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsResidentialColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsResidentialColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsEffectiveGrossIncome() As Double
            Get
                Try 
                    ' Financial figures are Doubles returned exactly as stored; the getter
                    ' performs no calculation. A stored 120000.0 comes back as 120000.0.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsEffectiveGrossIncomeColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsEffectiveGrossIncomeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsVacancyPercent() As Double
            Get
                Try 
                    ' The getter applies no scaling, so the stored number is returned as is,
                    ' whatever scale the data uses for a percentage.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyPercentColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyPercentColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsVacancyDollars() As Double
            Get
                Try 
                    ' Vacancy dollars is a separate column, not computed from the percentage and
                    ' gross income. With 100000 gross income and 5 percent stored, this getter
                    ' still returns whatever dollar figure the cell holds.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyDollarsColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Setting dollars does not update the percentage, and setting the percentage does
                ' not update dollars; callers must keep the two consistent themselves.
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyDollarsColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsReserveExpenses() As Double
            Get
                Try 
                    ' Same Double pattern; a DBNull cell throws rather than reading as 0.0.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsReserveExpensesColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsReserveExpensesColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsLoanType() As String
            Get
                Try 
                    ' Loan type is stored text returned verbatim; nothing maps it to a fixed set
                    ' of values.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsCapRate() As Double
            Get
                Try 
                    ' Cap rate is returned as stored with no scaling, and it is not derived from
                    ' the income or expense columns on this row.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCapRateColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCapRateColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsInterestRate() As Double
            Get
                Try 
                    ' Interest rate follows the same Double pattern. Like every getter here, it
                    ' throws StrongTypingException for DBNull, so test DataRow.IsNull first when
                    ' the value may be absent.
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsInterestRateColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsInterestRateColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
