' Builds the typed DataSet's set of tables and keeps its typed table fields pointed at the tables
' its Tables collection holds. InitClass creates one instance of each typed table class and adds
' it under the TableName that class's constructor sets. InitVars later finds each table again by
' that same name and casts it back to its typed class. For four tables it also asks the table to
' re-read its column fields by name. SchemaChanged runs InitVars when a table is removed, so the
' field of a table that is gone becomes Nothing. Tables that have columns expose them through
' read-only properties backed by fields, and each row-change class carries one row and the
' DataRowAction for a change.
Option Strict Off
Option Explicit On

' The parts of the typed DataSet that its other files leave out: the DataSet's own set-up, the members
' of the four typed tables that those files use but do not hold, and the tables that no file holds,
' whose columns come from what is merged or filled into them (Merge and Fill add the columns).
Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' Builds the DataSet's tables when the DataSet is first set up. Each typed constructor has
    ''' already set its TableName, and Tables.Add throws DuplicateNameException when that name is
    ''' already in the collection, so every typed class here must keep a distinct name. The order of
    ''' the Add calls fixes each table's index in Tables. InitVars does not depend on that order,
    ''' because it finds each table by name.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name when the DataSet is written out as XML.
        Me.DataSetName = "TalneVioDataSet"
        ' With constraints enforced, a row change in any table that breaks a unique or foreign-key
        ' constraint throws a ConstraintException instead of being kept. Fill and Merge into these
        ' tables are subject to the same check.
        Me.EnforceConstraints = true
        ' Each typed table is stored in its field before it is added, so the field and the Tables
        ' entry are the same object. InitVars restores this pairing by looking the table up by
        ' name.
        Me.tabletblAddressBook = New tblAddressBookDataTable()
        MyBase.Tables.Add(Me.tabletblAddressBook)
        Me.tabletblAppointmentCategories = New tblAppointmentCategoriesDataTable()
        MyBase.Tables.Add(Me.tabletblAppointmentCategories)
        Me.tabletblAppointments = New tblAppointmentsDataTable()
        MyBase.Tables.Add(Me.tabletblAppointments)
        Me.tabletblPriorities = New tblPrioritiesDataTable()
        MyBase.Tables.Add(Me.tabletblPriorities)
        Me.tableVWAppointmentContacts = New VWAppointmentContactsDataTable()
        MyBase.Tables.Add(Me.tableVWAppointmentContacts)
        Me.tablevwContactDetailDisplay = New vwContactDetailDisplayDataTable()
        MyBase.Tables.Add(Me.tablevwContactDetailDisplay)
        Me.tableVWDetails = New VWDetailsDataTable()
        MyBase.Tables.Add(Me.tableVWDetails)
        Me.tableVWEntryType = New VWEntryTypeDataTable()
        MyBase.Tables.Add(Me.tableVWEntryType)
        ' usp_GetPublicContacts, usp_GetPropertyList_ByClassification,
        ' usp_GetABookAllInfo_ByEntryType and Table7 are the tables whose constructors run
        ' BeginInit, InitClass and EndInit. They are also the four tables whose own InitVars the
        ' DataSet's InitVars calls.
        Me.tableusp_GetPublicContacts = New usp_GetPublicContactsDataTable()
        MyBase.Tables.Add(Me.tableusp_GetPublicContacts)
        Me.tableusp_UseridAppointmentView = New usp_UseridAppointmentViewDataTable()
        MyBase.Tables.Add(Me.tableusp_UseridAppointmentView)
        Me.tableusp_GetPropertyList_ByClassification = New usp_GetPropertyList_ByClassificationDataTable()
        MyBase.Tables.Add(Me.tableusp_GetPropertyList_ByClassification)
        Me.tableusp_GetToDoList_ByUser = New usp_GetToDoList_ByUserDataTable()
        MyBase.Tables.Add(Me.tableusp_GetToDoList_ByUser)
        Me.tableusp_GetDocuments = New usp_GetDocumentsDataTable()
        MyBase.Tables.Add(Me.tableusp_GetDocuments)
        ' The TableN tables are added interleaved with other tables and out of numeric order
        ' (Table11 comes after Table1, and Table12 after usp_GetDealsByType). Their index in
        ' Tables therefore does not follow their number, so look them up by name.
        Me.tableTable1 = New Table1DataTable()
        MyBase.Tables.Add(Me.tableTable1)
        Me.tabletblCalendarItems = New tblCalendarItemsDataTable()
        MyBase.Tables.Add(Me.tabletblCalendarItems)
        Me.tableusp_GetABookAllInfo_ByEntryType = New usp_GetABookAllInfo_ByEntryTypeDataTable()
        MyBase.Tables.Add(Me.tableusp_GetABookAllInfo_ByEntryType)
        Me.tableTable11 = New Table11DataTable()
        MyBase.Tables.Add(Me.tableTable11)
        Me.tableTable2 = New Table2DataTable()
        MyBase.Tables.Add(Me.tableTable2)
        Me.tableTable3 = New Table3DataTable()
        MyBase.Tables.Add(Me.tableTable3)
        Me.tableusp_GetDealsByType = New usp_GetDealsByTypeDataTable()
        MyBase.Tables.Add(Me.tableusp_GetDealsByType)
        Me.tableTable12 = New Table12DataTable()
        MyBase.Tables.Add(Me.tableTable12)
        Me.tableTable21 = New Table21DataTable()
        MyBase.Tables.Add(Me.tableTable21)
        Me.tableTable31 = New Table31DataTable()
        MyBase.Tables.Add(Me.tableTable31)
        Me.tableTable4 = New Table4DataTable()
        MyBase.Tables.Add(Me.tableTable4)
        Me.tableTable5 = New Table5DataTable()
        MyBase.Tables.Add(Me.tableTable5)
        Me.tableTable6 = New Table6DataTable()
        MyBase.Tables.Add(Me.tableTable6)
        ' Table7 is added last, so it has the highest index. It is the only TableN table whose
        ' column fields the DataSet's InitVars asks to rebind.
        Me.tableTable7 = New Table7DataTable()
        MyBase.Tables.Add(Me.tableTable7)
    End Sub

    ''' <summary>
    ''' Parameterless form, used by SchemaChanged. It passes True, so the four tables with their own
    ''' InitVars also rebind their column fields.
    ''' </summary>
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub

    ''' <summary>
    ''' Re-points every typed table field at the table of the same name in Tables. The name indexer
    ''' returns Nothing when no table has that name, so the field of a removed table becomes
    ''' Nothing. If a table of that name exists but is not the typed class, for example a plain
    ''' DataTable, the CType throws InvalidCastException. With initTable False, only the table
    ''' fields are refreshed, and each table's column fields keep whatever they held.
    ''' </summary>
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Each string here must equal the TableName that the matching typed constructor sets. For
        ' example, "tblAddressBook" must match the tblAddressBookDataTable constructor. If one is
        ' renamed without the other, the field becomes Nothing after InitVars runs.
        Me.tabletblAddressBook = CType(MyBase.Tables("tblAddressBook"),tblAddressBookDataTable)
        Me.tabletblAppointmentCategories = CType(MyBase.Tables("tblAppointmentCategories"),tblAppointmentCategoriesDataTable)
        Me.tabletblAppointments = CType(MyBase.Tables("tblAppointments"),tblAppointmentsDataTable)
        ' For the tbl and view tables before usp_GetPublicContacts, only the table field is reset,
        ' and nothing here touches their columns.
        Me.tabletblPriorities = CType(MyBase.Tables("tblPriorities"),tblPrioritiesDataTable)
        Me.tableVWAppointmentContacts = CType(MyBase.Tables("VWAppointmentContacts"),VWAppointmentContactsDataTable)
        Me.tablevwContactDetailDisplay = CType(MyBase.Tables("vwContactDetailDisplay"),vwContactDetailDisplayDataTable)
        Me.tableVWDetails = CType(MyBase.Tables("VWDetails"),VWDetailsDataTable)
        Me.tableVWEntryType = CType(MyBase.Tables("VWEntryType"),VWEntryTypeDataTable)
        Me.tableusp_GetPublicContacts = CType(MyBase.Tables("usp_GetPublicContacts"),usp_GetPublicContactsDataTable)
        ' AndAlso tests for Nothing only when initTable is True. The Nothing test skips the call
        ' when the lookup above found no table, as after that table's removal, so InitVars is
        ' never called on Nothing.
        If (initTable = true) AndAlso (Not (Me.tableusp_GetPublicContacts) Is Nothing) Then
            ' The table reloads its column fields by name from its own Columns, so its column
            ' properties reflect columns added or replaced since it was built.
            Me.tableusp_GetPublicContacts.InitVars()
        End If
        Me.tableusp_UseridAppointmentView = CType(MyBase.Tables("usp_UseridAppointmentView"),usp_UseridAppointmentViewDataTable)
        Me.tableusp_GetPropertyList_ByClassification = CType(MyBase.Tables("usp_GetPropertyList_ByClassification"),usp_GetPropertyList_ByClassificationDataTable)
        ' Same guard and column rebind as for usp_GetPublicContacts, applied to the property-list
        ' table.
        If (initTable = true) AndAlso (Not (Me.tableusp_GetPropertyList_ByClassification) Is Nothing) Then
            Me.tableusp_GetPropertyList_ByClassification.InitVars()
        End If
        Me.tableusp_GetToDoList_ByUser = CType(MyBase.Tables("usp_GetToDoList_ByUser"),usp_GetToDoList_ByUserDataTable)
        ' usp_GetToDoList_ByUser and usp_GetDocuments only have their table reference refreshed.
        Me.tableusp_GetDocuments = CType(MyBase.Tables("usp_GetDocuments"),usp_GetDocumentsDataTable)
        Me.tableTable1 = CType(MyBase.Tables("Table1"),Table1DataTable)
        Me.tabletblCalendarItems = CType(MyBase.Tables("tblCalendarItems"),tblCalendarItemsDataTable)
        Me.tableusp_GetABookAllInfo_ByEntryType = CType(MyBase.Tables("usp_GetABookAllInfo_ByEntryType"),usp_GetABookAllInfo_ByEntryTypeDataTable)
        ' Same guard for usp_GetABookAllInfo_ByEntryType, so its column fields follow the columns
        ' it currently holds.
        If (initTable = true) AndAlso (Not (Me.tableusp_GetABookAllInfo_ByEntryType) Is Nothing) Then
            Me.tableusp_GetABookAllInfo_ByEntryType.InitVars()
        End If
        Me.tableTable11 = CType(MyBase.Tables("Table11"),Table11DataTable)
        Me.tableTable2 = CType(MyBase.Tables("Table2"),Table2DataTable)
        Me.tableTable3 = CType(MyBase.Tables("Table3"),Table3DataTable)
        Me.tableusp_GetDealsByType = CType(MyBase.Tables("usp_GetDealsByType"),usp_GetDealsByTypeDataTable)
        Me.tableTable12 = CType(MyBase.Tables("Table12"),Table12DataTable)
        Me.tableTable21 = CType(MyBase.Tables("Table21"),Table21DataTable)
        Me.tableTable31 = CType(MyBase.Tables("Table31"),Table31DataTable)
        Me.tableTable4 = CType(MyBase.Tables("Table4"),Table4DataTable)
        Me.tableTable5 = CType(MyBase.Tables("Table5"),Table5DataTable)
        Me.tableTable6 = CType(MyBase.Tables("Table6"),Table6DataTable)
        Me.tableTable7 = CType(MyBase.Tables("Table7"),Table7DataTable)
        ' Table7 is the last table rebound, and it is the only TableN table rebound with its
        ' columns.
        If (initTable = true) AndAlso (Not (Me.tableTable7) Is Nothing) Then
            Me.tableTable7.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Handler for changes to the Tables collection. Only a removal triggers InitVars.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Add and Refresh actions fall through. A table added to Tables after construction is
        ' therefore not picked up by a typed field until something else calls InitVars.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            ' Runs the full rebind with initTable True. The removed table's field becomes Nothing,
            ' because its name is no longer found.
            Me.InitVars()
        End If
    End Sub

    Partial Public Class usp_GetPublicContactsDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' The four events below use the typed usp_GetPublicContactsRowChangeEventHandler delegate.
        ''' Subscribers attach handlers of that type, not the base DataRowChangeEventHandler.
        ''' </summary>
        Public Event usp_GetPublicContactsRowChanging As usp_GetPublicContactsRowChangeEventHandler

        Public Event usp_GetPublicContactsRowChanged As usp_GetPublicContactsRowChangeEventHandler

        Public Event usp_GetPublicContactsRowDeleting As usp_GetPublicContactsRowChangeEventHandler

        Public Event usp_GetPublicContactsRowDeleted As usp_GetPublicContactsRowChangeEventHandler

        ''' <summary>
        ''' Column fields: each holds the DataColumn of the same name in this table's Columns.
        ''' InitVars below sets each one from Columns by name. A field stays Nothing when no column
        ''' of that name exists at the time.
        ''' </summary>
        Private columnABookUniqueCode As Global.System.Data.DataColumn

        Private columnABookLocationUC As Global.System.Data.DataColumn

        Private columnABookSalutation As Global.System.Data.DataColumn

        Private columnABookFirstName As Global.System.Data.DataColumn

        Private columnABookLastName As Global.System.Data.DataColumn

        Private columnABookSuffix As Global.System.Data.DataColumn

        Private columnABookFileAs As Global.System.Data.DataColumn

        Private columnABookCompanyName As Global.System.Data.DataColumn

        Private columnABookEntryTypeDescription As Global.System.Data.DataColumn

        Private columnABookLocationTypeDescription As Global.System.Data.DataColumn

        Private columnABookLocationAddress1 As Global.System.Data.DataColumn

        Private columnABookLocationAddress2 As Global.System.Data.DataColumn

        Private columnABookLocationCity As Global.System.Data.DataColumn

        Private columnABookLocationState As Global.System.Data.DataColumn

        Private columnABookLocationZipCode As Global.System.Data.DataColumn

        Private columnABookCorpTitle As Global.System.Data.DataColumn

        ''' <summary>
        ''' The three e-mail columns and URL are separate columns that share one row. Code writing a
        ''' contact's address must choose the specific field it means.
        ''' </summary>
        Private columnEmail1 As Global.System.Data.DataColumn

        Private columnEmail2 As Global.System.Data.DataColumn

        Private columnEmail3 As Global.System.Data.DataColumn

        Private columnURL As Global.System.Data.DataColumn

        ''' <summary>
        ''' The phone fields each map to their own column name. Their order here has no effect,
        ''' because binding is by name.
        ''' </summary>
        Private columnPhoneAssistant As Global.System.Data.DataColumn

        Private columnPhoneBusiness1 As Global.System.Data.DataColumn

        Private columnPhoneBusiness2 As Global.System.Data.DataColumn

        Private columnPhoneBusinessFax As Global.System.Data.DataColumn

        Private columnPhoneCallback As Global.System.Data.DataColumn

        Private columnPhoneCar As Global.System.Data.DataColumn

        Private columnPhoneCompany As Global.System.Data.DataColumn

        Private columnPhoneHome As Global.System.Data.DataColumn

        Private columnPhoneHome2 As Global.System.Data.DataColumn

        Private columnPhoneHomeFax As Global.System.Data.DataColumn

        Private columnPhoneISDN As Global.System.Data.DataColumn

        Private columnPhoneMobile As Global.System.Data.DataColumn

        Private columnPhoneOther As Global.System.Data.DataColumn

        Private columnPhoneOtherFax As Global.System.Data.DataColumn

        Private columnPhonePager As Global.System.Data.DataColumn

        Private columnPhonePrimary As Global.System.Data.DataColumn

        Private columnPhoneRadio As Global.System.Data.DataColumn

        Private columnPhoneTelex As Global.System.Data.DataColumn

        Private columnPhoneTTYTDD As Global.System.Data.DataColumn

        ''' <summary>
        ''' Builds the table under its fixed name. BeginInit and EndInit bracket InitClass so that
        ''' setting up the columns counts as one initialization step.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This name is the key the DataSet's InitVars uses to find the table again. It must
            ' stay equal to "usp_GetPublicContacts" there.
            Me.TableName = "usp_GetPublicContacts"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from another table, not its columns or rows. The source
        ''' must belong to a DataSet, because that DataSet's settings are read for each comparison.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' CaseSensitive is set only when the source differs from its own DataSet. Otherwise
            ' the new table keeps following the DataSet it later joins. For example, a source with
            ' False in a DataSet with False leaves the new table unset.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared through their names from ToString, so two CultureInfo objects
            ' for the same culture count as equal. en-US against en-US copies nothing.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            ' Namespace follows the same rule. A table whose namespace equals its DataSet's keeps
            ' inheriting the namespace of whatever DataSet holds it.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied every time, with no comparison against the
            ' DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Each Column property returns the cached field instead of looking up Columns by name. It
        ''' is Nothing until InitClass or InitVars has set the field, and it goes stale if the
        ''' column is replaced without InitVars running again.
        ''' </summary>
        Public ReadOnly Property ABookUniqueCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode
            End Get
        End Property

        Public ReadOnly Property ABookLocationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationUC
            End Get
        End Property

        Public ReadOnly Property ABookSalutationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSalutation
            End Get
        End Property

        Public ReadOnly Property ABookFirstNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFirstName
            End Get
        End Property

        Public ReadOnly Property ABookLastNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLastName
            End Get
        End Property

        Public ReadOnly Property ABookSuffixColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSuffix
            End Get
        End Property

        Public ReadOnly Property ABookFileAsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFileAs
            End Get
        End Property

        Public ReadOnly Property ABookCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyName
            End Get
        End Property

        Public ReadOnly Property ABookEntryTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEntryTypeDescription
            End Get
        End Property

        Public ReadOnly Property ABookLocationTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeDescription
            End Get
        End Property

        Public ReadOnly Property ABookLocationAddress1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress1
            End Get
        End Property

        Public ReadOnly Property ABookLocationAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress2
            End Get
        End Property

        Public ReadOnly Property ABookLocationCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationCity
            End Get
        End Property

        Public ReadOnly Property ABookLocationStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationState
            End Get
        End Property

        Public ReadOnly Property ABookLocationZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationZipCode
            End Get
        End Property

        Public ReadOnly Property ABookCorpTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCorpTitle
            End Get
        End Property

        ''' <summary>
        ''' Email1Column through Email3Column return three distinct columns. A loop over contact
        ''' e-mails has to read all three accessors.
        ''' </summary>
        Public ReadOnly Property Email1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail1
            End Get
        End Property

        Public ReadOnly Property Email2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail2
            End Get
        End Property

        Public ReadOnly Property Email3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail3
            End Get
        End Property

        Public ReadOnly Property URLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnURL
            End Get
        End Property

        ''' <summary>
        ''' The Phone accessors follow the same pattern as the name and address accessors. A Nothing
        ''' result means the column was absent when the fields were last bound.
        ''' </summary>
        Public ReadOnly Property PhoneAssistantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneAssistant
            End Get
        End Property

        Public ReadOnly Property PhoneBusiness1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness1
            End Get
        End Property

        Public ReadOnly Property PhoneBusiness2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness2
            End Get
        End Property

        Public ReadOnly Property PhoneBusinessFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusinessFax
            End Get
        End Property

        Public ReadOnly Property PhoneCallbackColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCallback
            End Get
        End Property

        Public ReadOnly Property PhoneCarColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCar
            End Get
        End Property

        Public ReadOnly Property PhoneCompanyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCompany
            End Get
        End Property

        Public ReadOnly Property PhoneHomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome
            End Get
        End Property

        Public ReadOnly Property PhoneHome2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome2
            End Get
        End Property

        Public ReadOnly Property PhoneHomeFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHomeFax
            End Get
        End Property

        Public ReadOnly Property PhoneISDNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneISDN
            End Get
        End Property

        Public ReadOnly Property PhoneMobileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneMobile
            End Get
        End Property

        Public ReadOnly Property PhoneOtherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOther
            End Get
        End Property

        Public ReadOnly Property PhoneOtherFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOtherFax
            End Get
        End Property

        Public ReadOnly Property PhonePagerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePager
            End Get
        End Property

        Public ReadOnly Property PhonePrimaryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePrimary
            End Get
        End Property

        Public ReadOnly Property PhoneRadioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneRadio
            End Get
        End Property

        Public ReadOnly Property PhoneTelexColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTelex
            End Get
        End Property

        Public ReadOnly Property PhoneTTYTDDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTTYTDD
            End Get
        End Property

        ''' <summary>
        ''' Re-reads every column field above from Columns by exact name, and the DataSet's InitVars
        ''' calls it when initTable is True. Each string must match the column name produced by the
        ''' table's setup or by the filled result. If it doesn't, that field and its property become
        ''' Nothing instead of the call failing here.
        ''' </summary>
        Friend Sub InitVars()
            ' ABookUniqueCode also exists in usp_GetABookAllInfo_ByEntryType. A DataColumn belongs
            ' to one table, so each table has its own column object bound to its own field.
            Me.columnABookUniqueCode = MyBase.Columns("ABookUniqueCode")
            Me.columnABookLocationUC = MyBase.Columns("ABookLocationUC")
            Me.columnABookSalutation = MyBase.Columns("ABookSalutation")
            Me.columnABookFirstName = MyBase.Columns("ABookFirstName")
            Me.columnABookLastName = MyBase.Columns("ABookLastName")
            Me.columnABookSuffix = MyBase.Columns("ABookSuffix")
            Me.columnABookFileAs = MyBase.Columns("ABookFileAs")
            Me.columnABookCompanyName = MyBase.Columns("ABookCompanyName")
            Me.columnABookEntryTypeDescription = MyBase.Columns("ABookEntryTypeDescription")
            Me.columnABookLocationTypeDescription = MyBase.Columns("ABookLocationTypeDescription")
            Me.columnABookLocationAddress1 = MyBase.Columns("ABookLocationAddress1")
            Me.columnABookLocationAddress2 = MyBase.Columns("ABookLocationAddress2")
            Me.columnABookLocationCity = MyBase.Columns("ABookLocationCity")
            Me.columnABookLocationState = MyBase.Columns("ABookLocationState")
            Me.columnABookLocationZipCode = MyBase.Columns("ABookLocationZipCode")
            Me.columnABookCorpTitle = MyBase.Columns("ABookCorpTitle")
            Me.columnEmail1 = MyBase.Columns("Email1")
            Me.columnEmail2 = MyBase.Columns("Email2")
            Me.columnEmail3 = MyBase.Columns("Email3")
            Me.columnURL = MyBase.Columns("URL")
            Me.columnPhoneAssistant = MyBase.Columns("PhoneAssistant")
            Me.columnPhoneBusiness1 = MyBase.Columns("PhoneBusiness1")
            Me.columnPhoneBusiness2 = MyBase.Columns("PhoneBusiness2")
            Me.columnPhoneBusinessFax = MyBase.Columns("PhoneBusinessFax")
            Me.columnPhoneCallback = MyBase.Columns("PhoneCallback")
            Me.columnPhoneCar = MyBase.Columns("PhoneCar")
            Me.columnPhoneCompany = MyBase.Columns("PhoneCompany")
            Me.columnPhoneHome = MyBase.Columns("PhoneHome")
            Me.columnPhoneHome2 = MyBase.Columns("PhoneHome2")
            Me.columnPhoneHomeFax = MyBase.Columns("PhoneHomeFax")
            Me.columnPhoneISDN = MyBase.Columns("PhoneISDN")
            Me.columnPhoneMobile = MyBase.Columns("PhoneMobile")
            Me.columnPhoneOther = MyBase.Columns("PhoneOther")
            Me.columnPhoneOtherFax = MyBase.Columns("PhoneOtherFax")
            Me.columnPhonePager = MyBase.Columns("PhonePager")
            Me.columnPhonePrimary = MyBase.Columns("PhonePrimary")
            Me.columnPhoneRadio = MyBase.Columns("PhoneRadio")
            Me.columnPhoneTelex = MyBase.Columns("PhoneTelex")
            Me.columnPhoneTTYTDD = MyBase.Columns("PhoneTTYTDD")
        End Sub

    End Class

    ''' <summary>
    ''' Event data pairing one typed row with the DataRowAction that describes the change. Both
    ''' values are fixed at construction, because the fields are private and only read back through
    ''' the properties.
    ''' </summary>
    Public Class usp_GetPublicContactsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As usp_GetPublicContactsRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores the row reference, not a copy, so a handler reading Row later sees the row's
        ''' current values.
        ''' </summary>
        Public Sub New(ByVal row As usp_GetPublicContactsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Typed as usp_GetPublicContactsRow, so handlers reach that row's typed members without a
        ''' cast.
        ''' </summary>
        Public ReadOnly Property Row() As usp_GetPublicContactsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Tells handlers which change occurred, for example DataRowAction.Add for a new row,
        ''' Change for an edit or Delete for a removal.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class usp_GetPropertyList_ByClassificationDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Fields for the property-list columns. InitClass creates each one with its data type, and
        ''' InitVars re-reads them by name, so both methods must list the same column names.
        ''' </summary>
        Private columnPropertyUnitLine As Global.System.Data.DataColumn

        Private columnPropertyCity As Global.System.Data.DataColumn

        Private columnPropertyState As Global.System.Data.DataColumn

        Private columnPropertyZip As Global.System.Data.DataColumn

        Private columnPropertyCounty As Global.System.Data.DataColumn

        Private columnPropertyLocation As Global.System.Data.DataColumn

        Private columnPropertyChildCount As Global.System.Data.DataColumn

        Private columnPropertyParentCount As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        Private columnPropertySqFeet As Global.System.Data.DataColumn

        Private columnPropertyNumberFloors As Global.System.Data.DataColumn

        Private columnPropertyNumberBeds As Global.System.Data.DataColumn

        Private columnPropertyNumberBaths As Global.System.Data.DataColumn

        Private columnPropertyNumberRooms As Global.System.Data.DataColumn

        Private columnPropertyRoomLayout As Global.System.Data.DataColumn

        Private columnPropertyLotSize As Global.System.Data.DataColumn

        Private columnPropertyBuildingSize As Global.System.Data.DataColumn

        Private columnPropertyNumberBuildings As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberCommercialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberResidentialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberRetailUnits As Global.System.Data.DataColumn

        Private columnPropertyOwningEntityName As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnBoroughDescription As Global.System.Data.DataColumn

        Private columnBuildingCodeDescription As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyFileAsName As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyStreetNumber As Global.System.Data.DataColumn

        Private columnPropertyStreetName As Global.System.Data.DataColumn

        Private columnPropertyUnitNumber As Global.System.Data.DataColumn

        ''' <summary>
        ''' Builds the table under its fixed name, with InitClass between BeginInit and EndInit, so
        ''' the table starts with its full column set.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The DataSet's InitVars looks this name up, so the two strings must stay identical.
            Me.TableName = "usp_GetPropertyList_ByClassification"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Same settings copy as for usp_GetPublicContactsDataTable. It copies CaseSensitive,
        ''' Locale and Namespace only where they differ from the source's DataSet, plus Prefix and
        ''' MinimumCapacity. It copies no columns and no rows.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' When the source's Locale matches its DataSet's, the new table gets no explicit
            ' Locale and inherits one from the DataSet it is later added to.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            ' MinimumCapacity is the number of rows the table reserves room for up front. A source
            ' set to 200 makes the new table start with room for 200 rows.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Returns the field InitClass created. Because it is cached, it stays valid after rows are
        ''' added and changes only when InitVars rebinds it.
        ''' </summary>
        Public ReadOnly Property PropertyUnitLineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitLine
            End Get
        End Property

        Public ReadOnly Property PropertyCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCity
            End Get
        End Property

        Public ReadOnly Property PropertyStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyState
            End Get
        End Property

        Public ReadOnly Property PropertyZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyZip
            End Get
        End Property

        Public ReadOnly Property PropertyCountyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCounty
            End Get
        End Property

        Public ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        ''' <summary>
        ''' InitClass types PropertyChildCount and PropertyParentCount as Integer. A value read
        ''' through these columns is an Integer, or DBNull when empty.
        ''' </summary>
        Public ReadOnly Property PropertyChildCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyChildCount
            End Get
        End Property

        Public ReadOnly Property PropertyParentCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyParentCount
            End Get
        End Property

        Public ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Public ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        ''' <summary>
        ''' PropertySqFeet is typed Integer in InitClass, so this column holds whole numbers only.
        ''' </summary>
        Public ReadOnly Property PropertySqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFeet
            End Get
        End Property

        Public ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Public ReadOnly Property PropertyNumberBedsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBeds
            End Get
        End Property

        Public ReadOnly Property PropertyNumberBathsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBaths
            End Get
        End Property

        Public ReadOnly Property PropertyNumberRoomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRooms
            End Get
        End Property

        ''' <summary>
        ''' PropertyRoomLayout is a String column, unlike the room and bath counts, which are
        ''' Decimal.
        ''' </summary>
        Public ReadOnly Property PropertyRoomLayoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyRoomLayout
            End Get
        End Property

        Public ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        Public ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        Public ReadOnly Property PropertyNumberBuildingsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBuildings
            End Get
        End Property

        Public ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Public ReadOnly Property PropertyNumberCommercialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberCommercialUnits
            End Get
        End Property

        Public ReadOnly Property PropertyNumberResidentialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberResidentialUnits
            End Get
        End Property

        Public ReadOnly Property PropertyNumberRetailUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRetailUnits
            End Get
        End Property

        Public ReadOnly Property PropertyOwningEntityNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyOwningEntityName
            End Get
        End Property

        Public ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Public ReadOnly Property BoroughDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBoroughDescription
            End Get
        End Property

        Public ReadOnly Property BuildingCodeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuildingCodeDescription
            End Get
        End Property

        Public ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Public ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Public ReadOnly Property PropertyFileAsNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileAsName
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Public ReadOnly Property PropertyStreetNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetNumber
            End Get
        End Property

        Public ReadOnly Property PropertyStreetNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetName
            End Get
        End Property

        Public ReadOnly Property PropertyUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitNumber
            End Get
        End Property

        ''' <summary>
        ''' Rebinds each field to the column of the same name in Columns. The list covers the same
        ''' names, in the same order, that InitClass adds. If a column has been removed and not
        ''' re-added, its field becomes Nothing, and so does the matching property.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnPropertyUnitLine = MyBase.Columns("PropertyUnitLine")
            Me.columnPropertyCity = MyBase.Columns("PropertyCity")
            Me.columnPropertyState = MyBase.Columns("PropertyState")
            Me.columnPropertyZip = MyBase.Columns("PropertyZip")
            Me.columnPropertyCounty = MyBase.Columns("PropertyCounty")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyChildCount = MyBase.Columns("PropertyChildCount")
            Me.columnPropertyParentCount = MyBase.Columns("PropertyParentCount")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertySqFeet = MyBase.Columns("PropertySqFeet")
            Me.columnPropertyNumberFloors = MyBase.Columns("PropertyNumberFloors")
            Me.columnPropertyNumberBeds = MyBase.Columns("PropertyNumberBeds")
            Me.columnPropertyNumberBaths = MyBase.Columns("PropertyNumberBaths")
            Me.columnPropertyNumberRooms = MyBase.Columns("PropertyNumberRooms")
            Me.columnPropertyRoomLayout = MyBase.Columns("PropertyRoomLayout")
            Me.columnPropertyLotSize = MyBase.Columns("PropertyLotSize")
            Me.columnPropertyBuildingSize = MyBase.Columns("PropertyBuildingSize")
            Me.columnPropertyNumberBuildings = MyBase.Columns("PropertyNumberBuildings")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberCommercialUnits = MyBase.Columns("PropertyNumberCommercialUnits")
            Me.columnPropertyNumberResidentialUnits = MyBase.Columns("PropertyNumberResidentialUnits")
            Me.columnPropertyNumberRetailUnits = MyBase.Columns("PropertyNumberRetailUnits")
            Me.columnPropertyOwningEntityName = MyBase.Columns("PropertyOwningEntityName")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnBoroughDescription = MyBase.Columns("BoroughDescription")
            Me.columnBuildingCodeDescription = MyBase.Columns("BuildingCodeDescription")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyFileAsName = MyBase.Columns("PropertyFileAsName")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyStreetNumber = MyBase.Columns("PropertyStreetNumber")
            Me.columnPropertyStreetName = MyBase.Columns("PropertyStreetName")
            Me.columnPropertyUnitNumber = MyBase.Columns("PropertyUnitNumber")
        End Sub

        ''' <summary>
        ''' Creates each result column with its type, adds it to Columns and keeps it in its field.
        ''' Each column's expression is Nothing, so values are stored, not computed, and
        ''' MappingType.Element writes each value as a child element when the table is written as
        ''' XML. Of the 34 columns, 10 are Integer, 2 are Decimal and the rest are String.
        ''' </summary>
        Private Sub InitClass()
            ' Columns are added in this order, which fixes their ordinals. Code indexing a row by
            ' number, such as row(0) for PropertyUnitLine, depends on this order.
            Me.columnPropertyUnitLine = New Global.System.Data.DataColumn("PropertyUnitLine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitLine)
            Me.columnPropertyCity = New Global.System.Data.DataColumn("PropertyCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCity)
            Me.columnPropertyState = New Global.System.Data.DataColumn("PropertyState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyState)
            Me.columnPropertyZip = New Global.System.Data.DataColumn("PropertyZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyZip)
            Me.columnPropertyCounty = New Global.System.Data.DataColumn("PropertyCounty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCounty)
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLocation)
            ' The count columns are Integer. AllowDBNull is left at its default of True, so a row
            ' may still have no value in them.
            Me.columnPropertyChildCount = New Global.System.Data.DataColumn("PropertyChildCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyChildCount)
            Me.columnPropertyParentCount = New Global.System.Data.DataColumn("PropertyParentCount", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyParentCount)
            Me.columnPropertyBlock = New Global.System.Data.DataColumn("PropertyBlock", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBlock)
            Me.columnPropertyLot = New Global.System.Data.DataColumn("PropertyLot", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLot)
            ' Area, floors and beds are Integer, so they hold whole numbers only.
            Me.columnPropertySqFeet = New Global.System.Data.DataColumn("PropertySqFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFeet)
            Me.columnPropertyNumberFloors = New Global.System.Data.DataColumn("PropertyNumberFloors", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberFloors)
            Me.columnPropertyNumberBeds = New Global.System.Data.DataColumn("PropertyNumberBeds", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBeds)
            ' Baths and rooms are Decimal, unlike the other counts, so values such as 1.5 baths or
            ' 3.5 rooms are stored exactly.
            Me.columnPropertyNumberBaths = New Global.System.Data.DataColumn("PropertyNumberBaths", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBaths)
            Me.columnPropertyNumberRooms = New Global.System.Data.DataColumn("PropertyNumberRooms", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRooms)
            Me.columnPropertyRoomLayout = New Global.System.Data.DataColumn("PropertyRoomLayout", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyRoomLayout)
            ' Lot and building sizes are String columns. Sorting on them is textual, so "100"
            ' sorts before "20".
            Me.columnPropertyLotSize = New Global.System.Data.DataColumn("PropertyLotSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLotSize)
            Me.columnPropertyBuildingSize = New Global.System.Data.DataColumn("PropertyBuildingSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBuildingSize)
            ' The building and unit counts are Integer, like the other whole-number counts above.
            Me.columnPropertyNumberBuildings = New Global.System.Data.DataColumn("PropertyNumberBuildings", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBuildings)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertyNumberCommercialUnits = New Global.System.Data.DataColumn("PropertyNumberCommercialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberCommercialUnits)
            Me.columnPropertyNumberResidentialUnits = New Global.System.Data.DataColumn("PropertyNumberResidentialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberResidentialUnits)
            Me.columnPropertyNumberRetailUnits = New Global.System.Data.DataColumn("PropertyNumberRetailUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRetailUnits)
            ' From here to the end, every column is String, including the street number. A street
            ' number such as "12A" is therefore kept as written.
            Me.columnPropertyOwningEntityName = New Global.System.Data.DataColumn("PropertyOwningEntityName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyOwningEntityName)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeighborhood)
            Me.columnBoroughDescription = New Global.System.Data.DataColumn("BoroughDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBoroughDescription)
            Me.columnBuildingCodeDescription = New Global.System.Data.DataColumn("BuildingCodeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuildingCodeDescription)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnPropertyFileAsName = New Global.System.Data.DataColumn("PropertyFileAsName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileAsName)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDescription)
            Me.columnPropertyStreetNumber = New Global.System.Data.DataColumn("PropertyStreetNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyStreetNumber)
            Me.columnPropertyStreetName = New Global.System.Data.DataColumn("PropertyStreetName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyStreetName)
            Me.columnPropertyUnitNumber = New Global.System.Data.DataColumn("PropertyUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitNumber)
        End Sub

        ''' <summary>
        ''' The DataTable calls this whenever it creates a row, so every row in this table is a
        ''' usp_GetPropertyList_ByClassificationRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New usp_GetPropertyList_ByClassificationRow(builder)
        End Function

        ''' <summary>
        ''' Must name the same class that NewRowFromBuilder creates, so that the table's declared
        ''' row type and its actual rows agree.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(usp_GetPropertyList_ByClassificationRow)
        End Function

    End Class

    Partial Public Class usp_GetPropertyList_ByClassificationRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Reached through NewRowFromBuilder. The base constructor takes the owning table from the
        ''' builder, so Me.Table is already set. The cast stores a typed reference to that table,
        ''' which lets the row's typed members reach its column fields without casting each time.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableusp_GetPropertyList_ByClassification = CType(Me.Table,usp_GetPropertyList_ByClassificationDataTable)
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as the usp_GetPublicContacts event data, with Row typed to this table's row
    ''' class.
    ''' </summary>
    Public Class usp_GetPropertyList_ByClassificationRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As usp_GetPropertyList_ByClassificationRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Keeps the row reference and the action unchanged. Neither is checked, so Row may be
        ''' Nothing if the caller passes Nothing.
        ''' </summary>
        Public Sub New(ByVal row As usp_GetPropertyList_ByClassificationRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Typed as usp_GetPropertyList_ByClassificationRow, so handlers can use its typed members
        ''' directly.
        ''' </summary>
        Public ReadOnly Property Row() As usp_GetPropertyList_ByClassificationRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class usp_GetABookAllInfo_ByEntryTypeDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Row-change events for this table, declared with the table's own typed delegate.
        ''' </summary>
        Public Event usp_GetABookAllInfo_ByEntryTypeRowChanging As usp_GetABookAllInfo_ByEntryTypeRowChangeEventHandler

        Public Event usp_GetABookAllInfo_ByEntryTypeRowChanged As usp_GetABookAllInfo_ByEntryTypeRowChangeEventHandler

        Public Event usp_GetABookAllInfo_ByEntryTypeRowDeleting As usp_GetABookAllInfo_ByEntryTypeRowChangeEventHandler

        Public Event usp_GetABookAllInfo_ByEntryTypeRowDeleted As usp_GetABookAllInfo_ByEntryTypeRowChangeEventHandler

        ''' <summary>
        ''' Many of these column names also occur in usp_GetPublicContactsDataTable. Each table
        ''' still has its own fields and its own DataColumn objects, so a column from one table
        ''' cannot be used to read a row of the other.
        ''' </summary>
        Private columnABookUniqueCode As Global.System.Data.DataColumn

        Private columnABookSalutation As Global.System.Data.DataColumn

        Private columnABookFirstName As Global.System.Data.DataColumn

        Private columnABookMiddleName As Global.System.Data.DataColumn

        Private columnABookLastName As Global.System.Data.DataColumn

        Private columnABookSuffix As Global.System.Data.DataColumn

        Private columnABookFileAs As Global.System.Data.DataColumn

        Private columnABookCompanyName As Global.System.Data.DataColumn

        Private columnABookWhoEntered As Global.System.Data.DataColumn

        ''' <summary>
        ''' The ABook and ABookLocation columns with WhoEntered, EnterDTStamp, WhoEdit and
        ''' EditDTStamp are separate columns. One row can carry different values in each set.
        ''' </summary>
        Private columnABookEnterDTStamp As Global.System.Data.DataColumn

        Private columnABookWhoEdit As Global.System.Data.DataColumn

        Private columnABookEditDTStamp As Global.System.Data.DataColumn

        Private columnABookCorpTitle As Global.System.Data.DataColumn

        Private columnEmail1 As Global.System.Data.DataColumn

        Private columnEmail2 As Global.System.Data.DataColumn

        Private columnEmail3 As Global.System.Data.DataColumn

        Private columnURL As Global.System.Data.DataColumn

        Private columnPhoneAssistant As Global.System.Data.DataColumn

        Private columnPhoneBusiness1 As Global.System.Data.DataColumn

        Private columnPhoneBusiness2 As Global.System.Data.DataColumn

        Private columnPhoneBusinessFax As Global.System.Data.DataColumn

        Private columnPhoneCallback As Global.System.Data.DataColumn

        Private columnPhoneCar As Global.System.Data.DataColumn

        Private columnPhoneCompany As Global.System.Data.DataColumn

        Private columnPhoneHome As Global.System.Data.DataColumn

        Private columnPhoneHome2 As Global.System.Data.DataColumn

        Private columnPhoneHomeFax As Global.System.Data.DataColumn

        Private columnPhoneISDN As Global.System.Data.DataColumn

        Private columnPhoneMobile As Global.System.Data.DataColumn

        Private columnPhoneOther As Global.System.Data.DataColumn

        Private columnPhoneOtherFax As Global.System.Data.DataColumn

        Private columnPhonePager As Global.System.Data.DataColumn

        Private columnPhonePrimary As Global.System.Data.DataColumn

        Private columnPhoneRadio As Global.System.Data.DataColumn

        Private columnPhoneTelex As Global.System.Data.DataColumn

        Private columnPhoneTTYTDD As Global.System.Data.DataColumn

        Private columnABookMainPhoneField As Global.System.Data.DataColumn

        Private columnABookDeleted As Global.System.Data.DataColumn

        Private columnABookStatusUC_FK As Global.System.Data.DataColumn

        Private columnABookNotes As Global.System.Data.DataColumn

        Private columnABookImportBatchUC_FK As Global.System.Data.DataColumn

        Private columnABookEntityTypeUC_FK As Global.System.Data.DataColumn

        Private columnABookCompanyEntityCode As Global.System.Data.DataColumn

        Private columnABookCompanyEntityDescription As Global.System.Data.DataColumn

        Private columnABookCompanyEntityTollFreeNumber As Global.System.Data.DataColumn

        Private columnABookMainContactUC_FK As Global.System.Data.DataColumn

        Private columnABookAddressToContactUC_FK As Global.System.Data.DataColumn

        Private columnABookOwningEntityTypeUC_FK As Global.System.Data.DataColumn

        ''' <summary>
        ''' ABookLocationUC, ABookUniqueCode_FK and ABookUniqueCode are three different columns.
        ''' Code reading one of them must use the accessor for that exact name.
        ''' </summary>
        Private columnABookLocationUC As Global.System.Data.DataColumn

        Private columnABookUniqueCode_FK As Global.System.Data.DataColumn

        Private columnABookLocationTypeUC_FK As Global.System.Data.DataColumn

        Private columnABookLocationAddress1 As Global.System.Data.DataColumn

        Private columnABookLocationAddress2 As Global.System.Data.DataColumn

        Private columnABookLocationCity As Global.System.Data.DataColumn

        Private columnABookLocationState As Global.System.Data.DataColumn

        Private columnABookLocationZipCode As Global.System.Data.DataColumn

        Private columnABookLocationWhoEntered As Global.System.Data.DataColumn

        Private columnABookLocationEnterDTStamp As Global.System.Data.DataColumn

        Private columnABookLocationWhoEdit As Global.System.Data.DataColumn

        Private columnABookLocationEditDTStamp As Global.System.Data.DataColumn

        Private columnABookLocationDefault As Global.System.Data.DataColumn

        Private columnABookLocationTypeUC As Global.System.Data.DataColumn

        Private columnABookLocationTypeDescription As Global.System.Data.DataColumn

        Private columnABookEntryTypeDescription As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusDescription As Global.System.Data.DataColumn

        Private columnStatusType As Global.System.Data.DataColumn

        Private columnMainContactFileAsName As Global.System.Data.DataColumn

        Private columnMainContactMainPhone As Global.System.Data.DataColumn

        Private columnMainContactMainEmail As Global.System.Data.DataColumn

        Private columnMainContactMainFax As Global.System.Data.DataColumn

        ''' <summary>
        ''' Builds the table under its fixed name, with InitClass between BeginInit and EndInit. The
        ''' DataSet's InitVars later asks this table to rebind its column fields by name.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Must match the "usp_GetABookAllInfo_ByEntryType" string in the DataSet's InitVars,
            ' or the typed field is reset to Nothing when InitVars runs.
            Me.TableName = "usp_GetABookAllInfo_ByEntryType"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Copies only the table's settings from the source: the three inherited settings where
        ''' they differ from the source's DataSet, and always Prefix and MinimumCapacity. The source
        ''' must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Returns this table's own ABookUniqueCode column. Compare it by name, not by reference,
        ''' with the column of the same name in usp_GetPublicContactsDataTable.
        ''' </summary>
        Public ReadOnly Property ABookUniqueCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode
            End Get
        End Property

        Public ReadOnly Property ABookSalutationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSalutation
            End Get
        End Property

        Public ReadOnly Property ABookFirstNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFirstName
            End Get
        End Property

        Public ReadOnly Property ABookMiddleNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookMiddleName
            End Get
        End Property

        Public ReadOnly Property ABookLastNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLastName
            End Get
        End Property

        Public ReadOnly Property ABookSuffixColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSuffix
            End Get
        End Property

        Public ReadOnly Property ABookFileAsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFileAs
            End Get
        End Property

        Public ReadOnly Property ABookCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyName
            End Get
        End Property

        Public ReadOnly Property ABookWhoEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookWhoEntered
            End Get
        End Property

        Public ReadOnly Property ABookEnterDTStampColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEnterDTStamp
            End Get
        End Property

        Public ReadOnly Property ABookWhoEditColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookWhoEdit
            End Get
        End Property

        Public ReadOnly Property ABookEditDTStampColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEditDTStamp
            End Get
        End Property

        Public ReadOnly Property ABookCorpTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCorpTitle
            End Get
        End Property

        Public ReadOnly Property Email1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail1
            End Get
        End Property

        Public ReadOnly Property Email2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail2
            End Get
        End Property

        Public ReadOnly Property Email3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail3
            End Get
        End Property

        Public ReadOnly Property URLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnURL
            End Get
        End Property

        Public ReadOnly Property PhoneAssistantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneAssistant
            End Get
        End Property

        Public ReadOnly Property PhoneBusiness1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness1
            End Get
        End Property

        Public ReadOnly Property PhoneBusiness2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness2
            End Get
        End Property

        Public ReadOnly Property PhoneBusinessFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusinessFax
            End Get
        End Property

        Public ReadOnly Property PhoneCallbackColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCallback
            End Get
        End Property

        Public ReadOnly Property PhoneCarColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCar
            End Get
        End Property

        Public ReadOnly Property PhoneCompanyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCompany
            End Get
        End Property

        Public ReadOnly Property PhoneHomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome
            End Get
        End Property

        Public ReadOnly Property PhoneHome2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome2
            End Get
        End Property

        Public ReadOnly Property PhoneHomeFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHomeFax
            End Get
        End Property

        Public ReadOnly Property PhoneISDNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneISDN
            End Get
        End Property

        Public ReadOnly Property PhoneMobileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneMobile
            End Get
        End Property

        Public ReadOnly Property PhoneOtherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOther
            End Get
        End Property

        Public ReadOnly Property PhoneOtherFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOtherFax
            End Get
        End Property

        Public ReadOnly Property PhonePagerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePager
            End Get
        End Property

        Public ReadOnly Property PhonePrimaryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePrimary
            End Get
        End Property

        Public ReadOnly Property PhoneRadioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneRadio
            End Get
        End Property

        Public ReadOnly Property PhoneTelexColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTelex
            End Get
        End Property

        Public ReadOnly Property PhoneTTYTDDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTTYTDD
            End Get
        End Property

        Public ReadOnly Property ABookMainPhoneFieldColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookMainPhoneField
            End Get
        End Property

        ''' <summary>
        ''' Returns the ABookDeleted column. Filtering on it, for example with Select or a DataView,
        ''' has to be done by the caller.
        ''' </summary>
        Public ReadOnly Property ABookDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookDeleted
            End Get
        End Property

        Public ReadOnly Property ABookStatusUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookStatusUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookNotes
            End Get
        End Property

        Public ReadOnly Property ABookImportBatchUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookImportBatchUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookEntityTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEntityTypeUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookCompanyEntityCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyEntityCode
            End Get
        End Property

        Public ReadOnly Property ABookCompanyEntityDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyEntityDescription
            End Get
        End Property

        Public ReadOnly Property ABookCompanyEntityTollFreeNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyEntityTollFreeNumber
            End Get
        End Property

        ''' <summary>
        ''' The columns whose names end in _FK are plain columns of this table. No relation or
        ''' constraint over them is set up here.
        ''' </summary>
        Public ReadOnly Property ABookMainContactUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookMainContactUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookAddressToContactUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookAddressToContactUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookOwningEntityTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookOwningEntityTypeUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookLocationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationUC
            End Get
        End Property

        Public ReadOnly Property ABookUniqueCode_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode_FK
            End Get
        End Property

        Public ReadOnly Property ABookLocationTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeUC_FK
            End Get
        End Property

        Public ReadOnly Property ABookLocationAddress1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress1
            End Get
        End Property

        Public ReadOnly Property ABookLocationAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress2
            End Get
        End Property

        Public ReadOnly Property ABookLocationCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationCity
            End Get
        End Property

        Public ReadOnly Property ABookLocationStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationState
            End Get
        End Property

        Public ReadOnly Property ABookLocationZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationZipCode
            End Get
        End Property

        Public ReadOnly Property ABookLocationWhoEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationWhoEntered
            End Get
        End Property

        Public ReadOnly Property ABookLocationEnterDTStampColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationEnterDTStamp
            End Get
        End Property

        Public ReadOnly Property ABookLocationWhoEditColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationWhoEdit
            End Get
        End Property

        Public ReadOnly Property ABookLocationEditDTStampColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationEditDTStamp
            End Get
        End Property

        Public ReadOnly Property ABookLocationDefaultColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationDefault
            End Get
        End Property

        Public ReadOnly Property ABookLocationTypeUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeUC
            End Get
        End Property

        Public ReadOnly Property ABookLocationTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeDescription
            End Get
        End Property

        Public ReadOnly Property ABookEntryTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEntryTypeDescription
            End Get
        End Property

        Public ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Public ReadOnly Property StatusDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusDescription
            End Get
        End Property

        Public ReadOnly Property StatusTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusType
            End Get
        End Property

        Public ReadOnly Property MainContactFileAsNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactFileAsName
            End Get
        End Property

        Public ReadOnly Property MainContactMainPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactMainPhone
            End Get
        End Property

        Public ReadOnly Property MainContactMainEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactMainEmail
            End Get
        End Property

        ''' <summary>
        ''' This is the last column accessor. Like the others, it returns Nothing when the bound
        ''' field was not found by name at the last rebind.
        ''' </summary>
        Public ReadOnly Property MainContactMainFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactMainFax
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Event data for this table's row changes. It holds the typed row and its DataRowAction, and
    ''' both are read-only after construction.
    ''' </summary>
    Public Class usp_GetABookAllInfo_ByEntryTypeRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As usp_GetABookAllInfo_ByEntryTypeRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores the row reference and the action as given, so the Row property returns the same
        ''' row object the caller passed in.
        ''' </summary>
        Public Sub New(ByVal row As usp_GetABookAllInfo_ByEntryTypeRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As usp_GetABookAllInfo_ByEntryTypeRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Partial Public Class Table7DataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Among the TableN classes in this file, only Table7 runs BeginInit, InitClass and EndInit
        ''' in its constructor, and only Table7 is asked by the DataSet's InitVars to rebind its
        ''' columns.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Table7"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Copies table settings from the source the same way the other typed tables do, and copies
        ''' no columns or rows. The source must have a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The Table7 accessors return fields that this table's own set-up and InitVars fill.
        ''' Before that, each returns Nothing.
        ''' </summary>
        Public ReadOnly Property DealUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Public ReadOnly Property DealNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealName
            End Get
        End Property

        Public ReadOnly Property PropertyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyName
            End Get
        End Property

        Public ReadOnly Property DealTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealType
            End Get
        End Property

        Public ReadOnly Property FileNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFileNumber
            End Get
        End Property

        Public ReadOnly Property AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress
            End Get
        End Property

        Public ReadOnly Property PropertyCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCity
            End Get
        End Property

        Public ReadOnly Property PropertyStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyState
            End Get
        End Property

        Public ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property

        Public ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Public ReadOnly Property PropertyZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyZip
            End Get
        End Property

        Public ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Public ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Public ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        ''' <summary>
        ''' DealLeasingPriceMonthly and DealLeasingPriceMonthly1 are two distinct columns. The
        ''' trailing digit is part of the name the field is bound to, so callers must pick the one
        ''' they mean.
        ''' </summary>
        Public ReadOnly Property DealLeasingPriceMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Public ReadOnly Property DealLeasingPriceMonthly1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly1
            End Get
        End Property

        Public ReadOnly Property DealLeasingSQFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingSQFeet
            End Get
        End Property

        Public ReadOnly Property DealLeasingAvailabilityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingAvailability
            End Get
        End Property

        ''' <summary>
        ''' Hands back the Rows enumerator, so For Each over the table yields its DataRow objects.
        ''' Each item comes out typed as Object, and with Option Strict Off a loop variable declared
        ''' As DataRow takes it without an explicit cast.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' Its constructor only names the table, with no BeginInit or InitClass, so this class has no
    ''' column properties. Callers reach its columns through the base Columns collection by name.
    ''' </summary>
    Public Class tblAddressBookDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The DataSet's InitVars finds this table by "tblAddressBook", so this string and that
            ' lookup must stay the same.
            Me.TableName = "tblAddressBook"
        End Sub

        ''' <summary>
        ''' Copies only CaseSensitive, Locale and Namespace where they differ from the source's
        ''' DataSet, plus Prefix and MinimumCapacity. A source not held in a DataSet cannot be
        ''' copied, because table.DataSet is read.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Row-change data for tblAddressBook. Row is an untyped DataRow, so handlers read columns by
    ''' name or ordinal, for example e.Row("SomeColumn").
    ''' </summary>
    Public Class tblAddressBookRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Keeps the row reference, not a copy, so a handler sees the row's values as they are when
        ''' it reads them.
        ''' </summary>
        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table like tblAddressBook, with no column fields or typed accessors.
    ''' </summary>
    Public Class tblAppointmentCategoriesDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Looked up by this exact name in the DataSet's InitVars.
            Me.TableName = "tblAppointmentCategories"
        End Sub

        ''' <summary>
        ''' Copies settings only where the source differs from its own DataSet, so otherwise the
        ''' copy keeps following the DataSet it is added to.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Holds an untyped DataRow and the action. Both are set once here and then only read.
    ''' </summary>
    Public Class tblAppointmentCategoriesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table. Its columns, like those of the other tbl tables, are reached by name
    ''' through Columns.
    ''' </summary>
    Public Class tblAppointmentsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' This name is the lookup key in the DataSet's InitVars for the tabletblAppointments
            ' field.
            Me.TableName = "tblAppointments"
        End Sub

        ''' <summary>
        ''' Settings copy that takes Locale only when the source's culture name differs from its
        ''' DataSet's. en-US against en-GB copies it, and en-US against en-US does not.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped event data for tblAppointments rows. The Action value, such as Add or Delete, is
    ''' passed through unchanged.
    ''' </summary>
    Public Class tblAppointmentsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, created and added by the DataSet's InitClass and refreshed by name in
    ''' InitVars.
    ''' </summary>
    Public Class tblPrioritiesDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must match the "tblPriorities" lookup in the DataSet's InitVars.
            Me.TableName = "tblPriorities"
        End Sub

        ''' <summary>
        ''' Copies Prefix and MinimumCapacity every time, and the three inherited settings only when
        ''' the source overrides its DataSet's value.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Event data with an untyped row. A handler gets no compile-time check of column names.
    ''' </summary>
    Public Class tblPrioritiesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only view table.
    ''' </summary>
    Public Class VWAppointmentContactsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The capital "VW" in this name must match the lookup in the DataSet's InitVars
            ' exactly. Keep both spellings alike when renaming.
            Me.TableName = "VWAppointmentContacts"
        End Sub

        ''' <summary>
        ''' Copies table settings only. The source's columns and rows are left behind.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for VWAppointmentContacts.
    ''' </summary>
    Public Class VWAppointmentContactsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table whose name starts with lower-case "vw". The DataSet's InitVars looks it up
    ''' with the same casing.
    ''' </summary>
    Public Class vwContactDetailDisplayDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' "vwContactDetailDisplay" here and in the DataSet's InitVars are the same string.
            ' Changing only one leaves tablevwContactDetailDisplay Nothing after InitVars.
            Me.TableName = "vwContactDetailDisplay"
        End Sub

        ''' <summary>
        ''' Same settings copy, and the source must be inside a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Row and Action are kept as given. A Nothing row passes straight through to handlers.
    ''' </summary>
    Public Class vwContactDetailDisplayRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table refreshed by name when the DataSet rebinds.
    ''' </summary>
    Public Class VWDetailsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableVWDetails in the DataSet's InitVars.
            Me.TableName = "VWDetails"
        End Sub

        ''' <summary>
        ''' Copies only settings, conditional on differences from the source's DataSet, plus Prefix
        ''' and MinimumCapacity.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for VWDetails.
    ''' </summary>
    Public Class VWDetailsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table with no typed columns in this class.
    ''' </summary>
    Public Class VWEntryTypeDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must equal the "VWEntryType" lookup in the DataSet's InitVars.
            Me.TableName = "VWEntryType"
        End Sub

        ''' <summary>
        ''' Settings copy. Namespace is set only when the source's namespace differs from its
        ''' DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data. Handlers read the change kind from Action.
    ''' </summary>
    Public Class VWEntryTypeRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table for the usp_UseridAppointmentView results. The DataSet's InitVars rebinds
    ''' only its table field, never its columns.
    ''' </summary>
    Public Class usp_UseridAppointmentViewDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' This name is the key the DataSet's InitVars uses to refresh
            ' tableusp_UseridAppointmentView.
            Me.TableName = "usp_UseridAppointmentView"
        End Sub

        ''' <summary>
        ''' Copies only settings, so a copy made from a filled table starts with no columns.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for this table.
    ''' </summary>
    Public Class usp_UseridAppointmentViewRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table. Its table field is refreshed by InitVars with no column rebind.
    ''' </summary>
    Public Class usp_GetToDoList_ByUserDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must match the "usp_GetToDoList_ByUser" lookup in the DataSet's InitVars.
            Me.TableName = "usp_GetToDoList_ByUser"
        End Sub

        ''' <summary>
        ''' Settings copy, with CaseSensitive taken only when the source differs from its DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Event data holding the row reference and the change kind.
    ''' </summary>
    Public Class usp_GetToDoList_ByUserRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table for document results, refreshed by name in InitVars.
    ''' </summary>
    Public Class usp_GetDocumentsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must match the "usp_GetDocuments" lookup in the DataSet's InitVars.
            Me.TableName = "usp_GetDocuments"
        End Sub

        ''' <summary>
        ''' Copies settings, not data. MinimumCapacity reserves row space but adds no rows.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped event data. The row is stored as given.
    ''' </summary>
    Public Class usp_GetDocumentsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table. Table11 and Table12 are separate tables, and a lookup of "Table1" never
    ''' returns either of them.
    ''' </summary>
    Public Class Table1DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The name InitVars uses for tableTable1. The digits are part of the exact name.
            Me.TableName = "Table1"
        End Sub

        ''' <summary>
        ''' Settings copy into an empty table.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table1.
    ''' </summary>
    Public Class Table1RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, added between Table1 and usp_GetABookAllInfo_ByEntryType in InitClass.
    ''' </summary>
    Public Class tblCalendarItemsDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must match the "tblCalendarItems" lookup in the DataSet's InitVars.
            Me.TableName = "tblCalendarItems"
        End Sub

        ''' <summary>
        ''' Copies the overriding settings of the source table only.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Event data with an untyped row and its DataRowAction.
    ''' </summary>
    Public Class tblCalendarItemsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, separate from Table1 even though the names share a prefix.
    ''' </summary>
    Public Class Table11DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' InitVars looks up "Table11" exactly, so Table1 and Table11 never resolve to each
            ' other.
            Me.TableName = "Table11"
        End Sub

        ''' <summary>
        ''' Settings copy. Prefix is taken as given.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table11.
    ''' </summary>
    Public Class Table11RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, distinct from Table21.
    ''' </summary>
    Public Class Table2DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable2.
            Me.TableName = "Table2"
        End Sub

        ''' <summary>
        ''' Copies settings only where they differ from the source's DataSet, plus Prefix and
        ''' MinimumCapacity.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table2.
    ''' </summary>
    Public Class Table2RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, distinct from Table31.
    ''' </summary>
    Public Class Table3DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable3.
            Me.TableName = "Table3"
        End Sub

        ''' <summary>
        ''' Settings copy. The source table's DataSet must be set.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table3.
    ''' </summary>
    Public Class Table3RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table for deal results. The DataSet's InitVars refreshes only its table field.
    ''' </summary>
    Public Class usp_GetDealsByTypeDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' Must match the "usp_GetDealsByType" lookup in the DataSet's InitVars.
            Me.TableName = "usp_GetDealsByType"
        End Sub

        ''' <summary>
        ''' Copies settings only. Deal rows in the source are not carried over.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for usp_GetDealsByType.
    ''' </summary>
    Public Class usp_GetDealsByTypeRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table. Its name differs from Table1 and Table2 by digits only, so it stays a
    ''' separate lookup.
    ''' </summary>
    Public Class Table12DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable12.
            Me.TableName = "Table12"
        End Sub

        ''' <summary>
        ''' Settings copy, conditional on differences from the source's DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table12.
    ''' </summary>
    Public Class Table12RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, separate from Table2.
    ''' </summary>
    Public Class Table21DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable21.
            Me.TableName = "Table21"
        End Sub

        ''' <summary>
        ''' Copies only table settings.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table21.
    ''' </summary>
    Public Class Table21RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, separate from Table3.
    ''' </summary>
    Public Class Table31DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable31.
            Me.TableName = "Table31"
        End Sub

        ''' <summary>
        ''' Settings copy into a new, empty table.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table31.
    ''' </summary>
    Public Class Table31RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table. Unlike Table7, it gets no InitClass and no column rebind.
    ''' </summary>
    Public Class Table4DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable4.
            Me.TableName = "Table4"
        End Sub

        ''' <summary>
        ''' Copies settings only, conditional where the DataSet supplies a default.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table4.
    ''' </summary>
    Public Class Table4RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, refreshed by name only.
    ''' </summary>
    Public Class Table5DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable5.
            Me.TableName = "Table5"
        End Sub

        ''' <summary>
        ''' Settings copy. The source must be held in a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table5.
    ''' </summary>
    Public Class Table5RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Named-only table, added just before Table7 in InitClass.
    ''' </summary>
    Public Class Table6DataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New
            ' The lookup key for tableTable6.
            Me.TableName = "Table6"
        End Sub

        ''' <summary>
        ''' Copies Prefix and MinimumCapacity always, and CaseSensitive, Locale and Namespace only
        ''' when the source overrides its DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
    End Class

    ''' <summary>
    ''' Untyped row-change data for Table6. Row and Action are fixed once constructed.
    ''' </summary>
    Public Class Table6RowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Global.System.Data.DataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Global.System.Data.DataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Global.System.Data.DataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
