' Exposes the columns of a usp_GetABookAllInfo_ByEntryType row as typed values. Every accessor
' reads or writes through the row's indexer, using a column object taken from
' tableusp_GetABookAllInfo_ByEntryType, so that field must be set before any member here is used.
' Getters cast the stored object to the declared type. When a cell holds DBNull, the cast fails
' and the getter rethrows it as a StrongTypingException. The Is...Null functions let callers test
' for DBNull before reading, and the Set...Null subs clear a cell by storing Convert.DBNull. All
' writes go through DataRow, so its type checks, change events and RowState tracking apply to each
' one.
Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class usp_GetABookAllInfo_ByEntryTypeRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Holds a 64-bit value. CType unboxes the stored object, so a cell holding 42L returns 42.
        ''' A DBNull cell cannot convert, so it ends in the StrongTypingException below instead of
        ''' returning 0.
        ''' </summary>
        Public Property ABookLocationUC() As Long
            Get
                ' Only InvalidCastException is caught. A NullReferenceException from an unset
                ' table field, or any other error from the indexer, passes out unchanged.
                Try 
                    ' The DataColumn indexer returns the current version of the value. On a
                    ' deleted row there is no current version, so this read throws
                    ' DeletedRowInaccessibleException, which this Try does not catch.
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationUCColumn),Long)
                Catch e As Global.System.InvalidCastException
                    ' The failed cast is kept as the inner exception. The message text is the same
                    ' for every column, so the column involved has to be found from the calling
                    ' property in the stack trace.
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' DataRow checks the value against the column's DataType and constraints on
                ' assignment. If the row is Unchanged and no BeginEdit is open, the write moves
                ' its RowState to Modified.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationUCColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read as Integer, so a stored 7 returns 7. A DBNull key throws instead of giving 0, so
        ''' callers that can meet rows without this key must guard the read.
        ''' </summary>
        Public Property ABookUniqueCode_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookUniqueCode_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The value is boxed into the row. If it cannot be stored as the column's
                ' DataType, the DataRow indexer throws ArgumentException, not
                ' StrongTypingException.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookUniqueCode_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String getters keep the same rule as the numeric ones: a DBNull cell throws instead of
        ''' becoming Nothing or an empty string. To callers, an empty text value and a missing one
        ''' are therefore different cases.
        ''' </summary>
        Public Property ABookLocationTypeUC_FK() As String
            Get
                Try 
                    ' The cast is a VB string conversion of the boxed object, so a non-string
                    ' value in the cell is turned into text. Only DBNull, or a value that cannot
                    ' convert, reaches the Catch.
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeUC_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writes only this cell. ABookLocationTypeUC further down is a separate column and
                ' is not kept in step with this one by any code here.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeUC_FKColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each address line is its own column. A row can hold Address1 while Address2 is DBNull;
        ''' in that case the first getter returns text and the second throws, so each needs its own
        ''' check.
        ''' </summary>
        Public Property ABookLocationAddress1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationAddress1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' No trimming, length check or format check happens here. Whatever string is
                ' passed is handed to DataRow as-is, and only the column's own MaxLength or
                ' constraints can reject it.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationAddress1Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same read pattern as Address1. A blank second line stored as DBNull throws here, while
        ''' one stored as an empty string returns "".
        ''' </summary>
        Public Property ABookLocationAddress2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationAddress2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The city is returned exactly as stored, with no normalisation of case or spacing.
        ''' </summary>
        Public Property ABookLocationCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationCityColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The state is held as free text. Nothing here limits it to a code list or a fixed length.
        ''' </summary>
        Public Property ABookLocationState() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationStateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The zip code is a String column, so a value such as 02134 keeps its leading zero through
        ''' a read and write. An integer type would reduce it to 2134.
        ''' </summary>
        Public Property ABookLocationZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationZipCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the stored "who entered" text for the location part of the row. Like the other
        ''' strings, it throws on DBNull.
        ''' </summary>
        Public Property ABookLocationWhoEntered() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationWhoEnteredColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Setting this does not touch ABookLocationEnterDTStamp. The name and the time are
                ' written separately, so any code that needs both must set both.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationWhoEnteredColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unboxes a DateTime. A DBNull stamp throws instead of returning Date.MinValue, so code
        ''' that displays entry times must test the cell first.
        ''' </summary>
        Public Property ABookLocationEnterDTStamp() As Date
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationEnterDTStampColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The Date is stored as given. No time-zone or precision change happens in this
                ' setter.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationEnterDTStampColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the editor value separately from WhoEntered. Both are independent cells of the
        ''' same row.
        ''' </summary>
        Public Property ABookLocationWhoEdit() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationWhoEditColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationWhoEditColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read independently of the enter stamp. Nothing here keeps the edit time at or after the
        ''' enter time, so that ordering depends on whoever writes these columns.
        ''' </summary>
        Public Property ABookLocationEditDTStamp() As Date
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationEditDTStampColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationEditDTStampColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The cell can hold True, False or DBNull, but only the first two can come out of this
        ''' getter. DBNull throws instead of reading as False.
        ''' </summary>
        Public Property ABookLocationDefault() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationDefaultColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' A Boolean passed in is boxed and stored. The setter does nothing to other rows,
                ' so if only one default location per book is wanted, the caller must clear the
                ' others.
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationDefaultColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Distinct from ABookLocationTypeUC_FK above. The two are separate cells, and reading one
        ''' says nothing about the other's value or nullness.
        ''' </summary>
        Public Property ABookLocationTypeUC() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeUCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeUCColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The description text sits in the row beside the type code. Changing the code through a
        ''' setter does not refresh this text.
        ''' </summary>
        Public Property ABookLocationTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLocationTypeDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the entry type description as stored in this row. Like the other descriptions,
        ''' it is plain text in the cell, not looked up at read time.
        ''' </summary>
        Public Property ABookEntryTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEntryTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEntryTypeDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The status code is read as text. Any comparison against known codes is left to callers
        ''' and is case-sensitive under ordinary String equality.
        ''' </summary>
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Paired by name with StatusCode, but each is its own cell. A row can carry a code with a
        ''' DBNull description, and then only this getter throws.
        ''' </summary>
        Public Property StatusDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same String read-and-throw pattern as the other status columns.
        ''' </summary>
        Public Property StatusType() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.StatusTypeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Main contact values are carried as flat columns of this row. Writing them here changes
        ''' only this row's cells, not any separate contact data.
        ''' </summary>
        Public Property MainContactFileAsName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactFileAsNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactFileAsNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The phone number is text, so formatting characters such as spaces, dashes or a leading +
        ''' are kept exactly as stored.
        ''' </summary>
        Public Property MainContactMainPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainPhoneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returned as stored. No address-format check is made on read or write.
        ''' </summary>
        Public Property MainContactMainEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainEmailColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Fax follows the same pattern as the main phone: text cell, DBNull throws on read.
        ''' </summary>
        Public Property MainContactMainFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.MainContactMainFaxColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataRow.IsNull returns True only when the cell holds DBNull. An empty string counts as a
        ''' value, so this returns False for "".
        ''' </summary>
        Public Function IsABookSalutationNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSalutationColumn)
        End Function
        
        ''' <summary>
        ''' Convert.DBNull is DBNull.Value. The write goes through the indexer like any setter, so
        ''' it can also move an Unchanged row to Modified.
        ''' </summary>
        Public Sub SetABookSalutationNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSalutationColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Lets callers test the first-name cell before reading it, so a missing name does not end
        ''' in an exception.
        ''' </summary>
        Public Function IsABookFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFirstNameColumn)
        End Function
        
        ''' <summary>
        ''' Clears the first name to DBNull. After this, IsABookFirstNameNull returns True.
        ''' </summary>
        Public Sub SetABookFirstNameNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFirstNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookMiddleNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMiddleNameColumn)
        End Function
        
        Public Sub SetABookMiddleNameNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMiddleNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each name part has its own test. A row can have a last name while first and middle are
        ''' DBNull.
        ''' </summary>
        Public Function IsABookLastNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLastNameColumn)
        End Function
        
        Public Sub SetABookLastNameNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookLastNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookSuffixNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSuffixColumn)
        End Function
        
        Public Sub SetABookSuffixNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSuffixColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Testing FileAs separately matters because it is its own cell. It is not built from the
        ''' name parts by any code here.
        ''' </summary>
        Public Function IsABookFileAsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFileAsColumn)
        End Function
        
        Public Sub SetABookFileAsNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFileAsColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True means the company cell is DBNull, not that the entry is a person rather than a
        ''' company.
        ''' </summary>
        Public Function IsABookCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyNameColumn)
        End Function
        
        Public Sub SetABookCompanyNameNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookWhoEnteredNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEnteredColumn)
        End Function
        
        Public Sub SetABookWhoEnteredNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEnteredColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Check this before reading the entry stamp as a Date, since a DBNull cell cannot convert
        ''' to a date.
        ''' </summary>
        Public Function IsABookEnterDTStampNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEnterDTStampColumn)
        End Function
        
        ''' <summary>
        ''' Stores DBNull rather than a sentinel date, so IsABookEnterDTStampNull reports it as
        ''' empty afterwards.
        ''' </summary>
        Public Sub SetABookEnterDTStampNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEnterDTStampColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookWhoEditNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEditColumn)
        End Function
        
        Public Sub SetABookWhoEditNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookWhoEditColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Same DBNull test for the edit stamp. It is independent of the enter stamp test above.
        ''' </summary>
        Public Function IsABookEditDTStampNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEditDTStampColumn)
        End Function
        
        Public Sub SetABookEditDTStampNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookEditDTStampColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookCorpTitleNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCorpTitleColumn)
        End Function
        
        Public Sub SetABookCorpTitleNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookCorpTitleColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Each of Email1, Email2 and Email3 is tested on its own. A null Email1 says nothing about
        ''' Email2 or Email3.
        ''' </summary>
        Public Function IsEmail1Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.Email1Column)
        End Function
        
        Public Sub SetEmail1Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmail2Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.Email2Column)
        End Function
        
        Public Sub SetEmail2Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmail3Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.Email3Column)
        End Function
        
        Public Sub SetEmail3Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.Email3Column) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Only DBNull counts as null here; an empty URL string does not.
        ''' </summary>
        Public Function IsURLNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.URLColumn)
        End Function
        
        Public Sub SetURLNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.URLColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneAssistantNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneAssistantColumn)
        End Function
        
        Public Sub SetPhoneAssistantNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneAssistantColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The phone columns from here down each get their own test and clear pair. Each pair reads
        ''' or writes one cell through the same column object.
        ''' </summary>
        Public Function IsPhoneBusiness1Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness1Column)
        End Function
        
        Public Sub SetPhoneBusiness1Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneBusiness2Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness2Column)
        End Function
        
        Public Sub SetPhoneBusiness2Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusiness2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneBusinessFaxNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusinessFaxColumn)
        End Function
        
        Public Sub SetPhoneBusinessFaxNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneBusinessFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneCallbackNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCallbackColumn)
        End Function
        
        Public Sub SetPhoneCallbackNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCallbackColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneCarNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCarColumn)
        End Function
        
        Public Sub SetPhoneCarNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCarColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneCompanyNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCompanyColumn)
        End Function
        
        Public Sub SetPhoneCompanyNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneCompanyColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Home and Home2 are separate cells. Clearing one with its Set sub leaves the other
        ''' unchanged.
        ''' </summary>
        Public Function IsPhoneHomeNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeColumn)
        End Function
        
        Public Sub SetPhoneHomeNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneHome2Null() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHome2Column)
        End Function
        
        Public Sub SetPhoneHome2Null()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHome2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneHomeFaxNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeFaxColumn)
        End Function
        
        Public Sub SetPhoneHomeFaxNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneHomeFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneISDNNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneISDNColumn)
        End Function
        
        Public Sub SetPhoneISDNNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneISDNColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Returns True when the mobile cell holds DBNull.
        ''' </summary>
        Public Function IsPhoneMobileNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneMobileColumn)
        End Function
        
        Public Sub SetPhoneMobileNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneMobileColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneOtherNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherColumn)
        End Function
        
        Public Sub SetPhoneOtherNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneOtherFaxNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherFaxColumn)
        End Function
        
        Public Sub SetPhoneOtherFaxNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneOtherFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhonePagerNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePagerColumn)
        End Function
        
        Public Sub SetPhonePagerNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePagerColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Tests the primary phone cell. It is separate from ABookMainPhoneField further down; the
        ''' two are not linked by any code here.
        ''' </summary>
        Public Function IsPhonePrimaryNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePrimaryColumn)
        End Function
        
        Public Sub SetPhonePrimaryNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhonePrimaryColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneRadioNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneRadioColumn)
        End Function
        
        Public Sub SetPhoneRadioNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneRadioColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneTelexNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTelexColumn)
        End Function
        
        Public Sub SetPhoneTelexNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTelexColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneTTYTDDNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTTYTDDColumn)
        End Function
        
        Public Sub SetPhoneTTYTDDNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.PhoneTTYTDDColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' True when the main-phone-field cell is DBNull. No other phone cell is consulted.
        ''' </summary>
        Public Function IsABookMainPhoneFieldNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainPhoneFieldColumn)
        End Function
        
        Public Sub SetABookMainPhoneFieldNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMainPhoneFieldColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' A True result means this cell holds DBNull. It does not mean that anything is deleted; a
        ''' False value in the cell makes this return False.
        ''' </summary>
        Public Function IsABookDeletedNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookDeletedColumn)
        End Function
        
        ''' <summary>
        ''' Sets the cell to DBNull, which differs from storing False. After this call,
        ''' IsABookDeletedNull returns True.
        ''' </summary>
        Public Sub SetABookDeletedNull()
            Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookDeletedColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Applies the same DBNull test to the status key cell, so callers can tell an unset status
        ''' key from a set one.
        ''' </summary>
        Public Function IsABookStatusUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetABookAllInfo_ByEntryType.ABookStatusUC_FKColumn)
        End Function
        
    End Class
    
End Class
