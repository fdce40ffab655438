' Exposes each column of one row of the address-book result table as a typed property, so callers
' read and write fields by name instead of through the untyped DataRow indexer. Every getter looks
' up its value through the column object held by the tableusp_GetABookAllInfo_ByEntryType field
' and converts it with CType. When that conversion raises InvalidCastException, which is what a
' DBNull value produces, the getter rethrows it as StrongTypingException. Every setter writes the
' value straight back through the same column object. The table field must refer to this row's
' table, with its column objects created, before any property is used; otherwise the indexer calls
' fail.
Option Strict Off
Option Explicit On

Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class usp_GetABookAllInfo_ByEntryTypeRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Returns the last name stored in this row. The indexer reads the Default version, so
        ''' between BeginEdit and EndEdit the getter sees the proposed text rather than the
        ''' committed one.
        ''' </summary>
        Public Property ABookLastName() As String
            Get
                Try 
                    ' The row is indexed by the column object, not by the column's name, so no
                    ' name lookup happens. The indexer raises ArgumentException if the column
                    ' belongs to a different table than this row.
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' Only InvalidCastException is caught here. Any other exception, such as
                    ' DeletedRowInaccessibleException on a deleted row, leaves the getter with its
                    ' own type.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The setter does no conversion itself. The DataRow indexer checks the value
                ' against the column's DataType and raises ColumnChanging and ColumnChanged on the
                ' table. An Unchanged row becomes Modified, so it appears in GetChanges
                ' afterwards.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLastNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter throws instead of returning Nothing. A caller that treats the suffix as
        ''' optional has to test the field for DBNull before reading, rather than testing the
        ''' result.
        ''' </summary>
        Public Property ABookSuffix() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSuffixColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSuffixColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Worked case: a stored string comes back from CType unchanged. A DBNull value makes the
        ''' same CType call raise InvalidCastException, and the caller receives
        ''' StrongTypingException with that cast error as its InnerException.
        ''' </summary>
        Public Property ABookFileAs() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFileAsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFileAsColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the column defines a MaxLength, writing a longer string through this setter makes the
        ''' indexer throw ArgumentException. Any shortening of the text is the caller's job.
        ''' </summary>
        Public Property ABookCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes go through the same column object. A value set here is therefore
        ''' returned by the next read of this row even before AcceptChanges is called.
        ''' </summary>
        Public Property ABookWhoEntered() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEnteredColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEnteredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type, so this getter has no empty result: a DBNull field throws. A
        ''' caller who assigns Nothing stores DateTime.MinValue rather than clearing the field.
        ''' </summary>
        Public Property ABookEnterDTStamp() As Date
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEnterDTStampColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEnterDTStampColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The indexer raises ColumnChanging before the value lands in the row. A handler elsewhere
        ''' can inspect or replace the proposed value written by this setter.
        ''' </summary>
        Public Property ABookWhoEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEditColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same value-type rule as the enter stamp applies. Comparing the two stamps is only
        ''' possible once both have been checked for DBNull, because reading either one while it is
        ''' DBNull throws.
        ''' </summary>
        Public Property ABookEditDTStamp() As Date
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEditDTStampColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEditDTStampColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the column is marked ReadOnly, this setter fails with ReadOnlyException once the row
        ''' belongs to a table. The getter is unaffected.
        ''' </summary>
        Public Property ABookCorpTitle() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCorpTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCorpTitleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Email1, Email2 and Email3 map to three independent columns. One of them being DBNull
        ''' says nothing about the others, so each read needs its own check.
        ''' </summary>
        Public Property Email1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Values are stored exactly as given. The setter does no trimming, case folding or format
        ''' check, so any normalising of addresses has to happen before assignment.
        ''' </summary>
        Public Property Email2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Inside an edit opened by BeginEdit, the value written here is only a proposed value.
        ''' CancelEdit discards it, while EndEdit makes it current.
        ''' </summary>
        Public Property Email3() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email3Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The stored text is returned as is, and nothing here checks that it is well formed. A
        ''' DBNull entry throws rather than yielding an empty string.
        ''' </summary>
        Public Property URL() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.URLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.URLColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each phone property from here through PhoneTTYTDD follows this same get and set pattern
        ''' over its own column. None of them formats or validates digits, so the text stored is the
        ''' text returned.
        ''' </summary>
        Public Property PhoneAssistant() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneAssistantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneAssistantColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading never alters RowState. Looping over rows to inspect phone numbers leaves
        ''' HasChanges on the DataSet as it was.
        ''' </summary>
        Public Property PhoneBusiness1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull in PhoneBusiness1 does not fall back to this column. No property here combines
        ''' or chooses between columns, so any fallback order is up to the caller.
        ''' </summary>
        Public Property PhoneBusiness2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each kind of fax number has its own column, and this accessor touches only
        ''' PhoneBusinessFaxColumn.
        ''' </summary>
        Public Property PhoneBusinessFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusinessFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusinessFaxColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If a unique constraint covers this column and EnforceConstraints is on, assigning a
        ''' value already used by another row makes the indexer throw ConstraintException.
        ''' </summary>
        Public Property PhoneCallback() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCallbackColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCallbackColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter does not compare the old and new values. Every assignment, even of the value
        ''' already stored, is handed to the indexer and its change events.
        ''' </summary>
        Public Property PhoneCar() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCarColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCarColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Writing here does not update ABookMainPhoneField or any other column; each setter
        ''' touches exactly one column.
        ''' </summary>
        Public Property PhoneCompany() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCompanyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCompanyColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The exception message names DBNull whatever caused the InvalidCastException. The
        ''' InnerException carries the original error when the causes must be told apart.
        ''' </summary>
        Public Property PhoneHome() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' PhoneHome and PhoneHome2 are separate columns, read and written independently, with no
        ''' ordering between them.
        ''' </summary>
        Public Property PhoneHome2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHome2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHome2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Calls may come in any order. No property depends on another having been set first,
        ''' because each reads and writes only its own column.
        ''' </summary>
        Public Property PhoneHomeFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeFaxColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is typed as String, so no numeric parsing happens in this accessor on the
        ''' way in or out.
        ''' </summary>
        Public Property PhoneISDN() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneISDNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneISDNColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' For this String column the getter's only way to signal a missing value is the
        ''' StrongTypingException raised on DBNull.
        ''' </summary>
        Public Property PhoneMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneMobileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneMobileColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern; the value is read from PhoneOtherColumn and written back to it.
        ''' </summary>
        Public Property PhoneOther() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern over PhoneOtherFaxColumn, kept apart from PhoneOther and from the business
        ''' and home fax columns.
        ''' </summary>
        Public Property PhoneOtherFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherFaxColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern; a DBNull pager field throws on read rather than returning Nothing.
        ''' </summary>
        Public Property PhonePager() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePagerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePagerColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This column is read and written like any other phone column. Nothing here derives it
        ''' from the other numbers or keeps it in step with them.
        ''' </summary>
        Public Property PhonePrimary() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePrimaryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePrimaryColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern over PhoneRadioColumn; the setter hands the value to the indexer unchanged.
        ''' </summary>
        Public Property PhoneRadio() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneRadioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneRadioColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern over PhoneTelexColumn; no format check is applied in either direction.
        ''' </summary>
        Public Property PhoneTelex() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTelexColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTelexColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the phone accessors; it follows the identical get and set pattern over
        ''' PhoneTTYTDDColumn.
        ''' </summary>
        Public Property PhoneTTYTDD() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTTYTDDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTTYTDDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a String. Nothing in these accessors checks it against the phone columns above, so
        ''' whatever text is stored is returned unchanged.
        ''' </summary>
        Public Property ABookMainPhoneField() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainPhoneFieldColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainPhoneFieldColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A DBNull flag is not read as False: the getter throws, so a filter that skips flagged
        ''' entries must handle DBNull separately. Setting the flag only changes this column; the
        ''' DataRow is not removed from its table.
        ''' </summary>
        Public Property ABookDeleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookDeletedColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' DBNull raises StrongTypingException rather than returning 0. Assigning Nothing stores 0,
        ''' because Nothing for an Integer is its default value, so a missing key shows only as
        ''' DBNull.
        ''' </summary>
        Public Property ABookStatusUC_FK() As Integer
            Get
                Try 
                    ' CType accepts a stored numeric value within Integer range. A value beyond
                    ' 2147483647 makes the conversion throw OverflowException, which the Catch
                    ' below does not translate.
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookStatusUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookStatusUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The whole text is returned in one piece, and no length limit is imposed here. Any limit
        ''' comes from the column's MaxLength, enforced by the indexer on write.
        ''' </summary>
        Public Property ABookNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookNotesColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the DataSet holds a relation on this column with an enforced foreign-key constraint,
        ''' writing a value that has no parent row makes the indexer throw
        ''' InvalidConstraintException.
        ''' </summary>
        Public Property ABookImportBatchUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookImportBatchUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookImportBatchUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Worked case: a stored 7 comes back as 7, DBNull throws, and writing 0 stores 0 rather
        ''' than clearing the field.
        ''' </summary>
        Public Property ABookEntityTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEntityTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEntityTypeUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The code is returned exactly as stored, including case and surrounding spaces, because
        ''' neither accessor alters the text.
        ''' </summary>
        Public Property ABookCompanyEntityCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This property exposes only the Default version of the value. To read the value from
        ''' before a change, callers must use the row indexer with DataRowVersion.Original.
        ''' </summary>
        Public Property ABookCompanyEntityDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as text in its own column. It is not copied into, or read from, any of the Phone
        ''' properties.
        ''' </summary>
        Public Property ABookCompanyEntityTollFreeNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityTollFreeNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyEntityTollFreeNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter cannot express a missing main contact except by throwing on DBNull. Code that
        ''' navigates to a contact must check for DBNull before using the value.
        ''' </summary>
        Public Property ABookMainContactUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainContactUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainContactUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' This setter does not check the value against any contact row. Any referential check
        ''' comes only from constraints defined on the table or the DataSet.
        ''' </summary>
        Public Property ABookAddressToContactUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookAddressToContactUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookAddressToContactUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the others, it reads and writes only its own column through the table field. A new
        ''' column needs a matching column object on the table before a property built this way can
        ''' refer to it.
        ''' </summary>
        Public Property ABookOwningEntityTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookOwningEntityTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookOwningEntityTypeUC_FKColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
