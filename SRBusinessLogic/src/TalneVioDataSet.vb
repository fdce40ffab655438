' Defines a strongly typed DataTable and DataRow pair for contact records, each with identifier,
' name, company, address, e-mail, web and phone fields. InitClass builds the column schema and
' keeps each DataColumn in a field. The table overrides row creation so that every row it makes is
' a usp_GetPublicContactsRow. That row class caches its owning table and reads and writes each
' field through the cached column objects, casting values to the declared .NET type. The table's
' overridden change and delete hooks forward the base events as typed events carrying the typed
' row and the action.
Option Strict Off
Option Explicit On

Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class usp_GetPublicContactsDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' Builds the table schema; it has to run before any row exists, since every row property
        ''' reads a column object assigned here through the owning table. Columns are added in the
        ''' order written, so that order fixes each column's ordinal and the order of values in a
        ''' row's ItemArray; moving a line shifts every later ordinal. Each column is created with a
        ''' Nothing expression, so it holds stored values only, and with MappingType.Element, so it
        ''' is written as a child element when the DataSet is serialized to XML.
        ''' </summary>
        Private Sub InitClass()
            ' The only Integer column; it also gets the strictest settings below (auto-increment,
            ' non-null, read-only), which is why its row getter skips the DBNull guard that the
            ' other getters use.
            Me.columnABookUniqueCode = New Global.System.Data.DataColumn("ABookUniqueCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookUniqueCode)
            ' A Long column, unlike the Integer one above, so the row property casts to Long and
            ' assigning a value outside Long's range fails in the column's conversion rather than
            ' in the setter.
            Me.columnABookLocationUC = New Global.System.Data.DataColumn("ABookLocationUC", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationUC)
            ' From here on every column is a String. AllowDBNull is not changed for these, so they
            ' keep the DataColumn default of accepting DBNull, and each matching row getter has to
            ' turn a failed cast of a null into a StrongTypingException.
            Me.columnABookSalutation = New Global.System.Data.DataColumn("ABookSalutation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookSalutation)
            Me.columnABookFirstName = New Global.System.Data.DataColumn("ABookFirstName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookFirstName)
            Me.columnABookLastName = New Global.System.Data.DataColumn("ABookLastName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLastName)
            Me.columnABookSuffix = New Global.System.Data.DataColumn("ABookSuffix", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookSuffix)
            Me.columnABookFileAs = New Global.System.Data.DataColumn("ABookFileAs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookFileAs)
            Me.columnABookCompanyName = New Global.System.Data.DataColumn("ABookCompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyName)
            Me.columnABookEntryTypeDescription = New Global.System.Data.DataColumn("ABookEntryTypeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEntryTypeDescription)
            Me.columnABookLocationTypeDescription = New Global.System.Data.DataColumn("ABookLocationTypeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationTypeDescription)
            Me.columnABookLocationAddress1 = New Global.System.Data.DataColumn("ABookLocationAddress1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationAddress1)
            Me.columnABookLocationAddress2 = New Global.System.Data.DataColumn("ABookLocationAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationAddress2)
            Me.columnABookLocationCity = New Global.System.Data.DataColumn("ABookLocationCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationCity)
            Me.columnABookLocationState = New Global.System.Data.DataColumn("ABookLocationState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationState)
            ' The zip code is kept as text, so values such as "02134" keep their leading zero and
            ' extended forms with a hyphen fit without conversion.
            Me.columnABookLocationZipCode = New Global.System.Data.DataColumn("ABookLocationZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationZipCode)
            Me.columnABookCorpTitle = New Global.System.Data.DataColumn("ABookCorpTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCorpTitle)
            ' The three e-mail columns are separate and unrelated: nothing here requires Email1 to
            ' be filled before Email2 or Email3.
            Me.columnEmail1 = New Global.System.Data.DataColumn("Email1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail1)
            Me.columnEmail2 = New Global.System.Data.DataColumn("Email2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail2)
            Me.columnEmail3 = New Global.System.Data.DataColumn("Email3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail3)
            Me.columnURL = New Global.System.Data.DataColumn("URL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnURL)
            ' The phone columns that follow are all plain strings, so numbers are stored exactly
            ' as given, including spaces, punctuation or extension text.
            Me.columnPhoneAssistant = New Global.System.Data.DataColumn("PhoneAssistant", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneAssistant)
            Me.columnPhoneBusiness1 = New Global.System.Data.DataColumn("PhoneBusiness1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusiness1)
            Me.columnPhoneBusiness2 = New Global.System.Data.DataColumn("PhoneBusiness2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusiness2)
            Me.columnPhoneBusinessFax = New Global.System.Data.DataColumn("PhoneBusinessFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusinessFax)
            Me.columnPhoneCallback = New Global.System.Data.DataColumn("PhoneCallback", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCallback)
            Me.columnPhoneCar = New Global.System.Data.DataColumn("PhoneCar", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCar)
            Me.columnPhoneCompany = New Global.System.Data.DataColumn("PhoneCompany", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCompany)
            Me.columnPhoneHome = New Global.System.Data.DataColumn("PhoneHome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome)
            Me.columnPhoneHome2 = New Global.System.Data.DataColumn("PhoneHome2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome2)
            Me.columnPhoneHomeFax = New Global.System.Data.DataColumn("PhoneHomeFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHomeFax)
            Me.columnPhoneISDN = New Global.System.Data.DataColumn("PhoneISDN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneISDN)
            Me.columnPhoneMobile = New Global.System.Data.DataColumn("PhoneMobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneMobile)
            Me.columnPhoneOther = New Global.System.Data.DataColumn("PhoneOther", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneOther)
            Me.columnPhoneOtherFax = New Global.System.Data.DataColumn("PhoneOtherFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneOtherFax)
            Me.columnPhonePager = New Global.System.Data.DataColumn("PhonePager", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhonePager)
            Me.columnPhonePrimary = New Global.System.Data.DataColumn("PhonePrimary", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhonePrimary)
            Me.columnPhoneRadio = New Global.System.Data.DataColumn("PhoneRadio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneRadio)
            Me.columnPhoneTelex = New Global.System.Data.DataColumn("PhoneTelex", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneTelex)
            Me.columnPhoneTTYTDD = New Global.System.Data.DataColumn("PhoneTTYTDD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneTTYTDD)
            ' With AutoIncrement set and the default seed and step left as they are, rows added
            ' without a value for this column receive generated values from the table's counter.
            Me.columnABookUniqueCode.AutoIncrement = true
            ' With AllowDBNull false, storing DBNull in this column throws NoNullAllowedException,
            ' so a row in the table always has a usable Integer here.
            Me.columnABookUniqueCode.AllowDBNull = false
            ' ReadOnly means the value can no longer be changed once the row belongs to the table;
            ' assigning through the ABookUniqueCode setter on such a row throws ReadOnlyException.
            Me.columnABookUniqueCode.ReadOnly = true
            ' This column is auto-increment and read-only like ABookUniqueCode but leaves
            ' AllowDBNull at its default, so a null is still possible here and its getter guards
            ' against it.
            Me.columnABookLocationUC.AutoIncrement = true
            Me.columnABookLocationUC.ReadOnly = true
        End Sub
        
        ''' <summary>
        ''' NewRow creates the row through the overridden NewRowFromBuilder, so the cast always
        ''' succeeds; the returned row is detached and stays outside the table until it is added to
        ''' Rows.
        ''' </summary>
        Public Function Newusp_GetPublicContactsRow() As usp_GetPublicContactsRow
            Return CType(Me.NewRow,usp_GetPublicContactsRow)
        End Function
        
        ''' <summary>
        ''' The base DataTable calls this whenever it needs a row object, whether from NewRow, a
        ''' load or a merge. Returning the typed row here is what makes the casts in
        ''' Newusp_GetPublicContactsRow and in the event hooks below succeed for every row of this
        ''' table.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New usp_GetPublicContactsRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the row class to the base DataTable so that row arrays it creates internally are
        ''' typed as usp_GetPublicContactsRow; it must name the same class that NewRowFromBuilder
        ''' constructs.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(usp_GetPublicContactsRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first, so subscribers to the untyped RowChanged event are told
        ''' before the typed event fires. The test reads VB's hidden backing field of the event, so
        ''' no typed event-args object is allocated when nobody has subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.usp_GetPublicContactsRowChangedEvent) Is Nothing) Then
                RaiseEvent usp_GetPublicContactsRowChanged(Me, New usp_GetPublicContactsRowChangeEvent(CType(e.Row,usp_GetPublicContactsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' The same pattern as OnRowChanged, but it runs before a change is applied, so typed
        ''' handlers see the row while the change is still pending; e.Action tells them whether it
        ''' is an add, a change or another action.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.usp_GetPublicContactsRowChangingEvent) Is Nothing) Then
                RaiseEvent usp_GetPublicContactsRowChanging(Me, New usp_GetPublicContactsRowChangeEvent(CType(e.Row,usp_GetPublicContactsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Fires after a delete; the row passed on is the deleted row, whose current values can no
        ''' longer be read through the typed properties without asking for the original version.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.usp_GetPublicContactsRowDeletedEvent) Is Nothing) Then
                RaiseEvent usp_GetPublicContactsRowDeleted(Me, New usp_GetPublicContactsRowChangeEvent(CType(e.Row,usp_GetPublicContactsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Fires before a delete, while the row's current values can still be read through the
        ''' typed properties.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.usp_GetPublicContactsRowDeletingEvent) Is Nothing) Then
                RaiseEvent usp_GetPublicContactsRowDeleting(Me, New usp_GetPublicContactsRowChangeEvent(CType(e.Row,usp_GetPublicContactsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so no pending deletion is left behind to be sent back to a data source later; use the
        ''' row's Delete method when the removal has to be tracked.
        ''' </summary>
        Public Sub Removeusp_GetPublicContactsRow(ByVal row As usp_GetPublicContactsRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class usp_GetPublicContactsRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed reference to the owning table, set once in the constructor, so each
        ''' property can reach its column object directly instead of looking the column up by name
        ''' on every access.
        ''' </summary>
        Private tableusp_GetPublicContacts As usp_GetPublicContactsDataTable
        
        ''' <summary>
        ''' Friend, so only code in this assembly, in practice the table's NewRowFromBuilder,
        ''' creates rows; the builder ties the row to its table, so MyBase.New must run before
        ''' Me.Table is read and cast.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableusp_GetPublicContacts = CType(Me.Table,usp_GetPublicContactsDataTable)
        End Sub
        
        ''' <summary>
        ''' No Try block here because the column rejects DBNull, so a row in the table always holds
        ''' an Integer; the setter is bound by the column's ReadOnly flag and fails once the row has
        ''' been added.
        ''' </summary>
        Public Property ABookUniqueCode() As Integer
            Get
                Return CType(Me(Me.tableusp_GetPublicContacts.ABookUniqueCodeColumn),Integer)
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookUniqueCodeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The column allows DBNull, and a DBNull value cannot be cast to Long, so the
        ''' InvalidCastException is rethrown as a StrongTypingException with the original as its
        ''' inner exception. Callers that may meet a null should test it first, for example with
        ''' DataRow.IsNull on the column.
        ''' </summary>
        Public Property ABookLocationUC() As Long
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationUCColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Writing through the indexer also raises the table's RowChanging and RowChanged
                ' hooks; on a row already in the table this assignment fails because the column is
                ' read-only.
                Me(Me.tableusp_GetPublicContacts.ABookLocationUCColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' String getters share one rule: an empty string stored in the column comes back as an
        ''' empty string, while a DBNull value makes the cast fail and surfaces as
        ''' StrongTypingException, so empty and missing stay distinguishable to callers.
        ''' </summary>
        Public Property ABookSalutation() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookSalutationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Setters pass the value straight to the row indexer, so they apply no trimming,
                ' formatting or length check; whatever string is given is what later getters
                ' return.
                Me(Me.tableusp_GetPublicContacts.ABookSalutationColumn) = value
            End Set
        End Property
        
        Public Property ABookFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookFirstNameColumn) = value
            End Set
        End Property
        
        Public Property ABookLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLastNameColumn) = value
            End Set
        End Property
        
        Public Property ABookSuffix() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookSuffixColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookSuffixColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read and written independently of the name fields above; nothing in this row recomputes
        ''' it when first or last name changes.
        ''' </summary>
        Public Property ABookFileAs() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookFileAsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookFileAsColumn) = value
            End Set
        End Property
        
        Public Property ABookCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookCompanyNameColumn) = value
            End Set
        End Property
        
        Public Property ABookEntryTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookEntryTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookEntryTypeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationTypeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationTypeDescriptionColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The two address lines are separate columns; a second line set while the first is null is
        ''' stored as given, since no setter compares them.
        ''' </summary>
        Public Property ABookLocationAddress1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationAddress1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationAddress1Column) = value
            End Set
        End Property
        
        Public Property ABookLocationAddress2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationAddress2Column) = value
            End Set
        End Property
        
        Public Property ABookLocationCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationCityColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as free text with no length or code check in the setter, so any string is
        ''' accepted.
        ''' </summary>
        Public Property ABookLocationState() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationStateColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because the column is a String, the getter returns the zip code exactly as stored; a
        ''' numeric-looking value such as "02134" is never parsed, so its leading zero survives.
        ''' </summary>
        Public Property ABookLocationZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookLocationZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookLocationZipCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookCorpTitle() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.ABookCorpTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.ABookCorpTitleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each of Email1, Email2 and Email3 maps to its own column, and each getter throws
        ''' StrongTypingException on its own when that column is null, so reading one empty slot
        ''' does not affect the others.
        ''' </summary>
        Public Property Email1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.Email1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.Email1Column) = value
            End Set
        End Property
        
        Public Property Email2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.Email2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.Email2Column) = value
            End Set
        End Property
        
        Public Property Email3() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.Email3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.Email3Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Held as a plain string; the setter does not check that the text forms a well-formed
        ''' address.
        ''' </summary>
        Public Property URL() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.URLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.URLColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The phone properties from here on follow the same pattern: the getter casts the stored
        ''' value to String and turns a DBNull cast failure into StrongTypingException, and the
        ''' setter writes through the cached column, which raises the table's change events.
        ''' </summary>
        Public Property PhoneAssistant() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneAssistantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneAssistantColumn) = value
            End Set
        End Property
        
        Public Property PhoneBusiness1() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneBusiness1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneBusiness1Column) = value
            End Set
        End Property
        
        Public Property PhoneBusiness2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneBusiness2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneBusiness2Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Fax numbers have their own columns, separate from the voice numbers, so a row can hold a
        ''' business fax without any business phone and the reverse.
        ''' </summary>
        Public Property PhoneBusinessFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneBusinessFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneBusinessFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneCallback() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneCallbackColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneCallbackColumn) = value
            End Set
        End Property
        
        Public Property PhoneCar() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneCarColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneCarColumn) = value
            End Set
        End Property
        
        Public Property PhoneCompany() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneCompanyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneCompanyColumn) = value
            End Set
        End Property
        
        Public Property PhoneHome() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneHomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneHomeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A second home number in its own column; nothing here keeps PhoneHome and PhoneHome2
        ''' ordered, distinct or filled in sequence.
        ''' </summary>
        Public Property PhoneHome2() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneHome2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneHome2Column) = value
            End Set
        End Property
        
        Public Property PhoneHomeFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneHomeFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneHomeFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneISDN() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneISDNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneISDNColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The last typed accessor in this class; it shares its getter and setter behaviour with
        ''' the phone properties above, including the StrongTypingException on DBNull.
        ''' </summary>
        Public Property PhoneMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPublicContacts.PhoneMobileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPublicContacts.PhoneMobileColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
