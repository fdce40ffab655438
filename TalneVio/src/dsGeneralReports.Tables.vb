' The parts of the typed DataSet dsGeneralReports that its other files leave out: the DataSet's own set-up, and
' the members of its tables that those files use but do not hold (columns and their types come
' from the typed row properties and the tables' own column lists).
Partial Public Class dsGeneralReports

    Private tableCrystal_AcquisitionPipeline As Crystal_AcquisitionPipelineDataTable

    Private tableCrystal_GetContactInfo As Crystal_GetContactInfoDataTable

    Private tableCrystal_GetContactShort As Crystal_GetContactShortDataTable

    Private tableCrystal_GetContactsLong As Crystal_GetContactsLongDataTable

    Private tableCrystal_PropertyData_ResidentialList As Crystal_PropertyData_ResidentialListDataTable

    Private tableCrystal_PropertyData_ResidentialListShort As Crystal_PropertyData_ResidentialListShortDataTable

    Private tableCrystal_Property_TransactionData As Crystal_Property_TransactionDataDataTable

    Private tableCrystal_Property_TransactionDataLong As Crystal_Property_TransactionDataLongDataTable

    Private tableCrystal_RentRoll As Crystal_RentRollDataTable

    Private tableCrystal_SalespersonSummary As Crystal_SalespersonSummaryDataTable

    Private tableCrystal_StatusSummary As Crystal_StatusSummaryDataTable

    ''' <summary>
    ''' BeginInit and EndInit bracket InitClass, so the DataSet treats adding all eleven tables as
    ''' one initialization that completes at EndInit. Until InitClass has run, every table property
    ''' below returns Nothing, because its field still holds its default.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Returns the table InitClass created. InitClass adds it first, so it is also Tables(0), and
    ''' Tables("Crystal_AcquisitionPipeline") reaches the same object.
    ''' </summary>
    Public ReadOnly Property Crystal_AcquisitionPipeline() As Crystal_AcquisitionPipelineDataTable
        Get
            Return Me.tableCrystal_AcquisitionPipeline
        End Get
    End Property

    ''' <summary>
    ''' Tables(1) by the order InitClass adds tables in. The property and the name lookup return one
    ''' shared instance.
    ''' </summary>
    Public ReadOnly Property Crystal_GetContactInfo() As Crystal_GetContactInfoDataTable
        Get
            Return Me.tableCrystal_GetContactInfo
        End Get
    End Property

    ''' <summary>
    ''' Tables(2). The table's own InitClass adds no columns, so the instance returned here starts
    ''' with no columns as well as no rows.
    ''' </summary>
    Public ReadOnly Property Crystal_GetContactShort() As Crystal_GetContactShortDataTable
        Get
            Return Me.tableCrystal_GetContactShort
        End Get
    End Property

    ''' <summary>
    ''' Tables(3), the contacts table whose fields include ValuesArray and both URL and URL1.
    ''' </summary>
    Public ReadOnly Property Crystal_GetContactsLong() As Crystal_GetContactsLongDataTable
        Get
            Return Me.tableCrystal_GetContactsLong
        End Get
    End Property

    ''' <summary>
    ''' Tables(4) by InitClass order; it is a different instance from the Short table at Tables(5).
    ''' </summary>
    Public ReadOnly Property Crystal_PropertyData_ResidentialList() As Crystal_PropertyData_ResidentialListDataTable
        Get
            Return Me.tableCrystal_PropertyData_ResidentialList
        End Get
    End Property

    ''' <summary>
    ''' Tables(5); its InitVars rebinds 58 column fields by name.
    ''' </summary>
    Public ReadOnly Property Crystal_PropertyData_ResidentialListShort() As Crystal_PropertyData_ResidentialListShortDataTable
        Get
            Return Me.tableCrystal_PropertyData_ResidentialListShort
        End Get
    End Property

    ''' <summary>
    ''' Tables(6), the shorter of the two transaction tables.
    ''' </summary>
    Public ReadOnly Property Crystal_Property_TransactionData() As Crystal_Property_TransactionDataDataTable
        Get
            Return Me.tableCrystal_Property_TransactionData
        End Get
    End Property

    ''' <summary>
    ''' Tables(7), the longer transaction table; its InitVars rebinds 50 column fields by name.
    ''' </summary>
    Public ReadOnly Property Crystal_Property_TransactionDataLong() As Crystal_Property_TransactionDataLongDataTable
        Get
            Return Me.tableCrystal_Property_TransactionDataLong
        End Get
    End Property

    ''' <summary>
    ''' Tables(8). Unlike most tables here, its InitClass builds typed columns, so its column fields
    ''' are already set when this property first returns it.
    ''' </summary>
    Public ReadOnly Property Crystal_RentRoll() As Crystal_RentRollDataTable
        Get
            Return Me.tableCrystal_RentRoll
        End Get
    End Property

    ''' <summary>
    ''' Tables(9); all seven of its columns are String.
    ''' </summary>
    Public ReadOnly Property Crystal_SalespersonSummary() As Crystal_SalespersonSummaryDataTable
        Get
            Return Me.tableCrystal_SalespersonSummary
        End Get
    End Property

    ''' <summary>
    ''' Tables(10), the last table added. Like Crystal_GetContactShort, it starts with no columns.
    ''' </summary>
    Public ReadOnly Property Crystal_StatusSummary() As Crystal_StatusSummaryDataTable
        Get
            Return Me.tableCrystal_StatusSummary
        End Get
    End Property

    ''' <summary>
    ''' Names the DataSet, then builds each table and adds it to Tables in a fixed order. The order
    ''' sets each table's index: Crystal_AcquisitionPipeline is Tables(0), Crystal_RentRoll is
    ''' Tables(8) and Crystal_StatusSummary is Tables(10), eleven in all. Each table's constructor
    ''' gives it a distinct TableName before Add, which matters because a DataSet refuses a second
    ''' table of the same name with a DuplicateNameException.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name when the DataSet is written as XML.
        Me.DataSetName = "dsGeneralReports"
        ' The table's constructor runs first: it sets the TableName and runs the table's own
        ' InitClass between BeginInit and EndInit. The table therefore reaches Tables.Add already
        ' named and with whatever columns that InitClass builds.
        Me.tableCrystal_AcquisitionPipeline = New Crystal_AcquisitionPipelineDataTable()
        ' MyBase.Tables is the same collection as Me.Tables. Add links the table to this DataSet,
        ' and a DataTable can belong to only one DataSet at a time.
        MyBase.Tables.Add(Me.tableCrystal_AcquisitionPipeline)
        Me.tableCrystal_GetContactInfo = New Crystal_GetContactInfoDataTable()
        MyBase.Tables.Add(Me.tableCrystal_GetContactInfo)
        ' Goes in as Tables(2) with no columns, since its InitClass adds none.
        Me.tableCrystal_GetContactShort = New Crystal_GetContactShortDataTable()
        MyBase.Tables.Add(Me.tableCrystal_GetContactShort)
        Me.tableCrystal_GetContactsLong = New Crystal_GetContactsLongDataTable()
        MyBase.Tables.Add(Me.tableCrystal_GetContactsLong)
        Me.tableCrystal_PropertyData_ResidentialList = New Crystal_PropertyData_ResidentialListDataTable()
        MyBase.Tables.Add(Me.tableCrystal_PropertyData_ResidentialList)
        Me.tableCrystal_PropertyData_ResidentialListShort = New Crystal_PropertyData_ResidentialListShortDataTable()
        MyBase.Tables.Add(Me.tableCrystal_PropertyData_ResidentialListShort)
        Me.tableCrystal_Property_TransactionData = New Crystal_Property_TransactionDataDataTable()
        MyBase.Tables.Add(Me.tableCrystal_Property_TransactionData)
        Me.tableCrystal_Property_TransactionDataLong = New Crystal_Property_TransactionDataLongDataTable()
        MyBase.Tables.Add(Me.tableCrystal_Property_TransactionDataLong)
        ' The rent roll table goes in as Tables(8), with its 23 typed columns already built by its
        ' constructor.
        Me.tableCrystal_RentRoll = New Crystal_RentRollDataTable()
        MyBase.Tables.Add(Me.tableCrystal_RentRoll)
        Me.tableCrystal_SalespersonSummary = New Crystal_SalespersonSummaryDataTable()
        MyBase.Tables.Add(Me.tableCrystal_SalespersonSummary)
        Me.tableCrystal_StatusSummary = New Crystal_StatusSummaryDataTable()
        ' The last Add; after this line Tables.Count is 11 and every table field is set.
        MyBase.Tables.Add(Me.tableCrystal_StatusSummary)
    End Sub

    Partial Public Class Crystal_AcquisitionPipelineDataTable

        ''' <summary>
        ''' Handlers attach with AddHandler, or through a WithEvents variable, and must match
        ''' Crystal_AcquisitionPipelineRowChangeEventHandler. The arguments class below is built
        ''' from a row of this table and a DataRowAction.
        ''' </summary>
        Public Event Crystal_AcquisitionPipelineRowChanging As Crystal_AcquisitionPipelineRowChangeEventHandler

        Public Event Crystal_AcquisitionPipelineRowChanged As Crystal_AcquisitionPipelineRowChangeEventHandler

        Public Event Crystal_AcquisitionPipelineRowDeleting As Crystal_AcquisitionPipelineRowChangeEventHandler

        Public Event Crystal_AcquisitionPipelineRowDeleted As Crystal_AcquisitionPipelineRowChangeEventHandler

        ''' <summary>
        ''' Each column field stays Nothing until something assigns it this table's DataColumn. The
        ''' Friend Column properties below return the field as it stands, so they can return
        ''' Nothing.
        ''' </summary>
        Private columnDealUC As Global.System.Data.DataColumn

        Private columnDealName As Global.System.Data.DataColumn

        Private columnPropertyFileASName As Global.System.Data.DataColumn

        Private columnPropertyAddress As Global.System.Data.DataColumn

        Private columnPropertyFinancialsCapRate As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertySqFeet As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusUC As Global.System.Data.DataColumn

        Private columnStatusDescription As Global.System.Data.DataColumn

        Private columnStatusOrder As Global.System.Data.DataColumn

        Private columnStatusHistoryDateTimeEntered As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnSalespersons As Global.System.Data.DataColumn

        Private columnCompanyInitials As Global.System.Data.DataColumn

        Private columnCompanyName As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnDealTeam As Global.System.Data.DataColumn

        Private columnDivisionType As Global.System.Data.DataColumn

        Private columnDivisions As Global.System.Data.DataColumn

        ''' <summary>
        ''' ValuesArray is the last column field declared for this table, and several other report
        ''' tables here end with the same name.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' TableName is set before BeginInit, so the table carries its name from the start. That
        ''' name is the key the DataSet finds it by once its InitClass adds it. DataTable.EndInit
        ''' completes any column and constraint set-up deferred while initialization was in
        ''' progress.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_AcquisitionPipeline"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Friend, so only code in the same assembly gets the DataColumn. It returns the field
        ''' directly, without the name lookup that Columns("DealUC") performs.
        ''' </summary>
        Friend ReadOnly Property DealUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Friend ReadOnly Property DealNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealName
            End Get
        End Property

        Friend ReadOnly Property PropertyFileASNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        ''' <summary>
        ''' Returns the ValuesArray field, which is Nothing until it has been assigned.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event arguments that pair one Crystal_AcquisitionPipelineRow with the DataRowAction applied
    ''' to it. Both are fixed by the constructor and exposed read-only, so one handler can't change
    ''' what the next handler sees.
    ''' </summary>
    Public Class Crystal_AcquisitionPipelineRowChangeEvent
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' Holds a reference to the row itself, not a copy, so reading it gives the row's values at
        ''' the time of reading.
        ''' </summary>
        Private eventRow As Crystal_AcquisitionPipelineRow

        ''' <summary>
        ''' DataRowAction states what happened to the row, for example Add, Change, Delete, Commit
        ''' or Rollback.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores both arguments as given. A Nothing row is accepted, and Row then returns Nothing.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_AcquisitionPipelineRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_AcquisitionPipelineRow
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

    Partial Public Class Crystal_GetContactInfoDataTable

        ''' <summary>
        ''' Declared with Crystal_GetContactInfoRowChangeEventHandler as their type; a handler's
        ''' signature must match that delegate.
        ''' </summary>
        Public Event Crystal_GetContactInfoRowChanging As Crystal_GetContactInfoRowChangeEventHandler

        Public Event Crystal_GetContactInfoRowChanged As Crystal_GetContactInfoRowChangeEventHandler

        Public Event Crystal_GetContactInfoRowDeleting As Crystal_GetContactInfoRowChangeEventHandler

        Public Event Crystal_GetContactInfoRowDeleted As Crystal_GetContactInfoRowChangeEventHandler

        ''' <summary>
        ''' The 45 column fields run from ABookUniqueCode to Logo1. InitVars below reassigns each of
        ''' them from Columns by name, in the same order.
        ''' </summary>
        Private columnABookUniqueCode As Global.System.Data.DataColumn

        Private columnABookLocationUC As Global.System.Data.DataColumn

        Private columnABookSalutation As Global.System.Data.DataColumn

        Private columnABookFirstName As Global.System.Data.DataColumn

        Private columnABookLastName As Global.System.Data.DataColumn

        Private columnABookSuffix As Global.System.Data.DataColumn

        Private columnABookFileAs As Global.System.Data.DataColumn

        Private columnABookCompanyName As Global.System.Data.DataColumn

        Private columnABookLocationTypeDescription As Global.System.Data.DataColumn

        Private columnABookLocationAddress1 As Global.System.Data.DataColumn

        Private columnABookLocationAddress2 As Global.System.Data.DataColumn

        Private columnABookLocationCity As Global.System.Data.DataColumn

        Private columnABookLocationState As Global.System.Data.DataColumn

        Private columnABookLocationZipCode As Global.System.Data.DataColumn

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

        Private columnABookNotes As Global.System.Data.DataColumn

        Private columnFullAddress As Global.System.Data.DataColumn

        Private columnCityStateZip As Global.System.Data.DataColumn

        Private columnEmail As Global.System.Data.DataColumn

        Private columnContactTypes As Global.System.Data.DataColumn

        ''' <summary>
        ''' LogoUC and Logo1 close this table's field list; the same pair of names appears in
        ''' several other report tables here.
        ''' </summary>
        Private columnLogoUC As Global.System.Data.DataColumn

        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_GetContactInfo, then runs InitClass between BeginInit and
        ''' EndInit, the same sequence every table constructor here uses.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_GetContactInfo"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the field, which after InitVars holds whatever Columns("ABookUniqueCode") found,
        ''' or Nothing.
        ''' </summary>
        Friend ReadOnly Property ABookUniqueCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode
            End Get
        End Property

        Friend ReadOnly Property ABookLocationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationUC
            End Get
        End Property

        Friend ReadOnly Property ABookSalutationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSalutation
            End Get
        End Property

        Friend ReadOnly Property ABookFirstNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFirstName
            End Get
        End Property

        Friend ReadOnly Property ABookLastNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLastName
            End Get
        End Property

        Friend ReadOnly Property ABookSuffixColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSuffix
            End Get
        End Property

        Friend ReadOnly Property ABookFileAsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFileAs
            End Get
        End Property

        Friend ReadOnly Property ABookCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyName
            End Get
        End Property

        Friend ReadOnly Property ABookLocationTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeDescription
            End Get
        End Property

        Friend ReadOnly Property ABookLocationAddress1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress1
            End Get
        End Property

        Friend ReadOnly Property ABookLocationAddress2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationAddress2
            End Get
        End Property

        Friend ReadOnly Property ABookLocationCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationCity
            End Get
        End Property

        Friend ReadOnly Property ABookLocationStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationState
            End Get
        End Property

        Friend ReadOnly Property ABookLocationZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationZipCode
            End Get
        End Property

        Friend ReadOnly Property ABookCorpTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCorpTitle
            End Get
        End Property

        Friend ReadOnly Property Email1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail1
            End Get
        End Property

        Friend ReadOnly Property Email2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail2
            End Get
        End Property

        Friend ReadOnly Property Email3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail3
            End Get
        End Property

        Friend ReadOnly Property URLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnURL
            End Get
        End Property

        Friend ReadOnly Property PhoneAssistantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneAssistant
            End Get
        End Property

        Friend ReadOnly Property PhoneBusiness1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness1
            End Get
        End Property

        Friend ReadOnly Property PhoneBusiness2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness2
            End Get
        End Property

        Friend ReadOnly Property PhoneBusinessFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusinessFax
            End Get
        End Property

        Friend ReadOnly Property PhoneCallbackColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCallback
            End Get
        End Property

        Friend ReadOnly Property PhoneCarColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCar
            End Get
        End Property

        Friend ReadOnly Property PhoneCompanyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneCompany
            End Get
        End Property

        Friend ReadOnly Property PhoneHomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome
            End Get
        End Property

        Friend ReadOnly Property PhoneHome2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome2
            End Get
        End Property

        Friend ReadOnly Property PhoneHomeFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHomeFax
            End Get
        End Property

        Friend ReadOnly Property PhoneISDNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneISDN
            End Get
        End Property

        Friend ReadOnly Property PhoneMobileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneMobile
            End Get
        End Property

        Friend ReadOnly Property PhoneOtherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOther
            End Get
        End Property

        Friend ReadOnly Property PhoneOtherFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOtherFax
            End Get
        End Property

        Friend ReadOnly Property PhonePagerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePager
            End Get
        End Property

        Friend ReadOnly Property PhonePrimaryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePrimary
            End Get
        End Property

        Friend ReadOnly Property PhoneRadioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneRadio
            End Get
        End Property

        Friend ReadOnly Property PhoneTelexColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTelex
            End Get
        End Property

        Friend ReadOnly Property PhoneTTYTDDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneTTYTDD
            End Get
        End Property

        Friend ReadOnly Property ABookNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookNotes
            End Get
        End Property

        Friend ReadOnly Property FullAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFullAddress
            End Get
        End Property

        Friend ReadOnly Property CityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCityStateZip
            End Get
        End Property

        Friend ReadOnly Property EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail
            End Get
        End Property

        Friend ReadOnly Property ContactTypesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnContactTypes
            End Get
        End Property

        ''' <summary>
        ''' The LogoUC column field; like the rest, it reflects the last InitVars run or the last
        ''' direct assignment.
        ''' </summary>
        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property

        ''' <summary>
        ''' Returns the Logo1 field. After InitVars it is the same DataColumn object that
        ''' Columns("Logo1") returns.
        ''' </summary>
        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property

        ''' <summary>
        ''' Reassigns every column field from the table's current Columns collection by name. The
        ''' fields hold references, so if columns are removed and re-added, the fields keep pointing
        ''' at the old DataColumn objects until this runs. A name with no matching column sets its
        ''' field to Nothing rather than throwing. When no exact match exists, the lookup falls back
        ''' to a case-insensitive one.
        ''' </summary>
        Friend Sub InitVars()
            ' Each string must name a column in Columns. A spelling that differs by more than
            ' letter case leaves the field Nothing, and the matching Column property then returns
            ' Nothing.
            Me.columnABookUniqueCode = MyBase.Columns("ABookUniqueCode")
            Me.columnABookLocationUC = MyBase.Columns("ABookLocationUC")
            Me.columnABookSalutation = MyBase.Columns("ABookSalutation")
            Me.columnABookFirstName = MyBase.Columns("ABookFirstName")
            Me.columnABookLastName = MyBase.Columns("ABookLastName")
            Me.columnABookSuffix = MyBase.Columns("ABookSuffix")
            Me.columnABookFileAs = MyBase.Columns("ABookFileAs")
            Me.columnABookCompanyName = MyBase.Columns("ABookCompanyName")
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
            Me.columnABookNotes = MyBase.Columns("ABookNotes")
            Me.columnFullAddress = MyBase.Columns("FullAddress")
            Me.columnCityStateZip = MyBase.Columns("CityStateZip")
            Me.columnEmail = MyBase.Columns("Email")
            Me.columnContactTypes = MyBase.Columns("ContactTypes")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
            Me.columnLogo1 = MyBase.Columns("Logo1")
        End Sub

        ''' <summary>
        ''' For Each over the table walks Rows in index order, one DataRow per step. Rows still
        ''' holds rows marked Deleted until AcceptChanges, so the loop meets them too, and reading
        ''' their current values throws DeletedRowInaccessibleException.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class

    ''' <summary>
    ''' Same shape as the other RowChangeEvent classes: one typed row and its DataRowAction, both
    ''' read-only after construction.
    ''' </summary>
    Public Class Crystal_GetContactInfoRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_GetContactInfoRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_GetContactInfoRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the stored row, or Nothing if the event was built with Nothing.
        ''' </summary>
        Public ReadOnly Property Row() As Crystal_GetContactInfoRow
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

    Partial Public Class Crystal_GetContactShortDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' These four events take Crystal_GetContactShortRowChangeEventHandler; the arguments class
        ''' for them is Crystal_GetContactShortRowChangeEvent below.
        ''' </summary>
        Public Event Crystal_GetContactShortRowChanging As Crystal_GetContactShortRowChangeEventHandler

        Public Event Crystal_GetContactShortRowChanged As Crystal_GetContactShortRowChangeEventHandler

        Public Event Crystal_GetContactShortRowDeleting As Crystal_GetContactShortRowChangeEventHandler

        Public Event Crystal_GetContactShortRowDeleted As Crystal_GetContactShortRowChangeEventHandler

        ''' <summary>
        ''' Sets the name and runs the empty InitClass, so a new Crystal_GetContactShort table has
        ''' no columns. Reading a row by column name fails until columns with those names are added.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_GetContactShort"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' There are no column fields to refresh, so this does nothing whenever it is called.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        ''' <summary>
        ''' Adds no columns, so the constructor's BeginInit and EndInit bracket an empty set-up.
        ''' </summary>
        Private Sub InitClass()
        End Sub

        ''' <summary>
        ''' DataTable.NewRow calls this, so NewRow on this table returns a
        ''' Crystal_GetContactShortRow behind a DataRow reference, and a CType to the typed row
        ''' succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_GetContactShortRow(builder)
        End Function

        ''' <summary>
        ''' Names the row class the DataTable uses when it creates arrays of rows, such as the
        ''' result of Select, so those arrays hold Crystal_GetContactShortRow elements.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_GetContactShortRow)
        End Function
    End Class

    Partial Public Class Crystal_GetContactShortRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Keeps the typed table this row was built for, so code in the row can use it without
        ''' casting Me.Table each time.
        ''' </summary>
        Private tableCrystal_GetContactShort As Crystal_GetContactShortDataTable

        ''' <summary>
        ''' Friend, and it needs the DataRowBuilder the DataTable supplies, so rows come from
        ''' NewRowFromBuilder rather than from callers outside the assembly.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' MyBase.New has already set Me.Table from the builder. CType throws
            ' InvalidCastException if that table is not a Crystal_GetContactShortDataTable.
            Me.tableCrystal_GetContactShort = CType(Me.Table,Crystal_GetContactShortDataTable)
        End Sub
    End Class

    ''' <summary>
    ''' Carries one Crystal_GetContactShortRow and its DataRowAction; both are set only in the
    ''' constructor.
    ''' </summary>
    Public Class Crystal_GetContactShortRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_GetContactShortRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_GetContactShortRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_GetContactShortRow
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

    Partial Public Class Crystal_GetContactsLongDataTable

        ''' <summary>
        ''' These four events take Crystal_GetContactsLongRowChangeEventHandler, and each handler
        ''' must match that delegate.
        ''' </summary>
        Public Event Crystal_GetContactsLongRowChanging As Crystal_GetContactsLongRowChangeEventHandler

        Public Event Crystal_GetContactsLongRowChanged As Crystal_GetContactsLongRowChangeEventHandler

        Public Event Crystal_GetContactsLongRowDeleting As Crystal_GetContactsLongRowChangeEventHandler

        Public Event Crystal_GetContactsLongRowDeleted As Crystal_GetContactsLongRowChangeEventHandler

        ''' <summary>
        ''' The 46 column fields include both URL and URL1, and Email beside Email1 to Email3. Each
        ''' name is a separate column, and no code here copies values between them.
        ''' </summary>
        Private columnABookUniqueCode As Global.System.Data.DataColumn

        Private columnABookSalutation As Global.System.Data.DataColumn

        Private columnABookFirstName As Global.System.Data.DataColumn

        Private columnABookMiddleName As Global.System.Data.DataColumn

        Private columnABookLastName As Global.System.Data.DataColumn

        Private columnABookSuffix As Global.System.Data.DataColumn

        Private columnABookFileAs As Global.System.Data.DataColumn

        Private columnABookCompanyName As Global.System.Data.DataColumn

        Private columnURL As Global.System.Data.DataColumn

        Private columnABookCorpTitle As Global.System.Data.DataColumn

        Private columnEmail1 As Global.System.Data.DataColumn

        Private columnEmail2 As Global.System.Data.DataColumn

        Private columnEmail3 As Global.System.Data.DataColumn

        Private columnURL1 As Global.System.Data.DataColumn

        Private columnPhoneBusiness1 As Global.System.Data.DataColumn

        Private columnPhoneBusinessFax As Global.System.Data.DataColumn

        Private columnPhoneHome As Global.System.Data.DataColumn

        Private columnPhoneHome2 As Global.System.Data.DataColumn

        Private columnPhoneHomeFax As Global.System.Data.DataColumn

        Private columnPhoneMobile As Global.System.Data.DataColumn

        Private columnPhoneOther As Global.System.Data.DataColumn

        Private columnPhonePrimary As Global.System.Data.DataColumn

        Private columnEmail As Global.System.Data.DataColumn

        Private columnFullPhoneNumber As Global.System.Data.DataColumn

        Private columnContactTypes As Global.System.Data.DataColumn

        Private columnABookDeleted As Global.System.Data.DataColumn

        Private columnABookStatusUC_FK As Global.System.Data.DataColumn

        Private columnABookNotes As Global.System.Data.DataColumn

        Private columnABookLocationUC As Global.System.Data.DataColumn

        Private columnABookUniqueCode_FK As Global.System.Data.DataColumn

        Private columnABookLocationTypeUC_FK As Global.System.Data.DataColumn

        Private columnFullAddress As Global.System.Data.DataColumn

        Private columnABookLocationCity As Global.System.Data.DataColumn

        Private columnABookLocationState As Global.System.Data.DataColumn

        Private columnABookLocationZipCode As Global.System.Data.DataColumn

        Private columnABookLocationDefault As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusDescription As Global.System.Data.DataColumn

        Private columnStatusType As Global.System.Data.DataColumn

        Private columnLogoUC As Global.System.Data.DataColumn

        Private columnABookCompanyEntityTollFreeNumber As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnMainContactPhone As Global.System.Data.DataColumn

        Private columnABookEntityTypeUC_FK As Global.System.Data.DataColumn

        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' ValuesArray comes last, as it does in Crystal_AcquisitionPipeline.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_GetContactsLong and runs its InitClass inside BeginInit and
        ''' EndInit, so it is named and set up before the DataSet adds it as Tables(3).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_GetContactsLong"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Friend, like every Column property here; returns the field, which is Nothing until it is
        ''' assigned.
        ''' </summary>
        Friend ReadOnly Property ABookUniqueCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode
            End Get
        End Property

        Friend ReadOnly Property ABookSalutationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSalutation
            End Get
        End Property

        Friend ReadOnly Property ABookFirstNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFirstName
            End Get
        End Property

        Friend ReadOnly Property ABookMiddleNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookMiddleName
            End Get
        End Property

        Friend ReadOnly Property ABookLastNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLastName
            End Get
        End Property

        Friend ReadOnly Property ABookSuffixColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookSuffix
            End Get
        End Property

        Friend ReadOnly Property ABookFileAsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFileAs
            End Get
        End Property

        Friend ReadOnly Property ABookCompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyName
            End Get
        End Property

        Friend ReadOnly Property URLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnURL
            End Get
        End Property

        Friend ReadOnly Property ABookCorpTitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCorpTitle
            End Get
        End Property

        Friend ReadOnly Property Email1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail1
            End Get
        End Property

        Friend ReadOnly Property Email2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail2
            End Get
        End Property

        Friend ReadOnly Property Email3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail3
            End Get
        End Property

        Friend ReadOnly Property URL1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnURL1
            End Get
        End Property

        Friend ReadOnly Property PhoneBusiness1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusiness1
            End Get
        End Property

        Friend ReadOnly Property PhoneBusinessFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneBusinessFax
            End Get
        End Property

        Friend ReadOnly Property PhoneHomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome
            End Get
        End Property

        Friend ReadOnly Property PhoneHome2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHome2
            End Get
        End Property

        Friend ReadOnly Property PhoneHomeFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneHomeFax
            End Get
        End Property

        Friend ReadOnly Property PhoneMobileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneMobile
            End Get
        End Property

        Friend ReadOnly Property PhoneOtherColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhoneOther
            End Get
        End Property

        Friend ReadOnly Property PhonePrimaryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhonePrimary
            End Get
        End Property

        Friend ReadOnly Property EmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmail
            End Get
        End Property

        Friend ReadOnly Property FullPhoneNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFullPhoneNumber
            End Get
        End Property

        Friend ReadOnly Property ContactTypesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnContactTypes
            End Get
        End Property

        Friend ReadOnly Property ABookDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookDeleted
            End Get
        End Property

        Friend ReadOnly Property ABookStatusUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookStatusUC_FK
            End Get
        End Property

        Friend ReadOnly Property ABookNotesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookNotes
            End Get
        End Property

        Friend ReadOnly Property ABookLocationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationUC
            End Get
        End Property

        Friend ReadOnly Property ABookUniqueCode_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode_FK
            End Get
        End Property

        Friend ReadOnly Property ABookLocationTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationTypeUC_FK
            End Get
        End Property

        Friend ReadOnly Property FullAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFullAddress
            End Get
        End Property

        Friend ReadOnly Property ABookLocationCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationCity
            End Get
        End Property

        Friend ReadOnly Property ABookLocationStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationState
            End Get
        End Property

        Friend ReadOnly Property ABookLocationZipCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationZipCode
            End Get
        End Property

        Friend ReadOnly Property ABookLocationDefaultColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookLocationDefault
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property StatusDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusDescription
            End Get
        End Property

        Friend ReadOnly Property StatusTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusType
            End Get
        End Property

        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property

        Friend ReadOnly Property ABookCompanyEntityTollFreeNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookCompanyEntityTollFreeNumber
            End Get
        End Property

        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Friend ReadOnly Property MainContactPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactPhone
            End Get
        End Property

        Friend ReadOnly Property ABookEntityTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookEntityTypeUC_FK
            End Get
        End Property

        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property

        ''' <summary>
        ''' Returns the ValuesArray field as it stands.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Read-only pairing of a Crystal_GetContactsLongRow with its DataRowAction; the row is held by
    ''' reference.
    ''' </summary>
    Public Class Crystal_GetContactsLongRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_GetContactsLongRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_GetContactsLongRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_GetContactsLongRow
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

    Partial Public Class Crystal_PropertyData_ResidentialListDataTable

        ''' <summary>
        ''' These events take Crystal_PropertyData_ResidentialListRowChangeEventHandler; handler
        ''' signatures must match that delegate.
        ''' </summary>
        Public Event Crystal_PropertyData_ResidentialListRowChanging As Crystal_PropertyData_ResidentialListRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListRowChanged As Crystal_PropertyData_ResidentialListRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListRowDeleting As Crystal_PropertyData_ResidentialListRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListRowDeleted As Crystal_PropertyData_ResidentialListRowChangeEventHandler

        ''' <summary>
        ''' The 59 column fields begin with PropertyFileAsName, spelled with a lower-case s, while
        ''' the transaction and rent roll tables use PropertyFileASName. Each table keeps its own
        ''' spelling in its field and Column property.
        ''' </summary>
        Private columnPropertyFileAsName As Global.System.Data.DataColumn

        Private columnPropertyTypeUC_FK As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyAddress As Global.System.Data.DataColumn

        Private columnPropertyCityStateZip As Global.System.Data.DataColumn

        Private columnPropertyCounty As Global.System.Data.DataColumn

        Private columnPropertyLocation As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        Private columnPropertySqFeet As Global.System.Data.DataColumn

        Private columnPropertyNumberFloors As Global.System.Data.DataColumn

        Private columnPropertyNumberBeds As Global.System.Data.DataColumn

        Private columnPropertyNumberBaths As Global.System.Data.DataColumn

        Private columnPropertyWhoModifiedUserLogin_FK As Global.System.Data.DataColumn

        Private columnPropertyNumberRooms As Global.System.Data.DataColumn

        Private columnPropertyRoomLayout As Global.System.Data.DataColumn

        Private columnPropertyLotSize As Global.System.Data.DataColumn

        Private columnPropertyBuildingSize As Global.System.Data.DataColumn

        Private columnPropertyNumberBuildings As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberCommercialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberResidentialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberRetailUnits As Global.System.Data.DataColumn

        Private columnPropertyUnitNumber As Global.System.Data.DataColumn

        Private columnPropertyUnitLine As Global.System.Data.DataColumn

        Private columnPropertyClassificationUC_FK As Global.System.Data.DataColumn

        Private columnPropertyOwningEntityName As Global.System.Data.DataColumn

        Private columnPropertyMainContactABookUC_FK As Global.System.Data.DataColumn

        Private columnPropertyMyOwn As Global.System.Data.DataColumn

        Private columnPropertyEnviroIssues As Global.System.Data.DataColumn

        Private columnPropertyPrivate As Global.System.Data.DataColumn

        Private columnPropertyComments As Global.System.Data.DataColumn

        Private columnPropertyDeleted As Global.System.Data.DataColumn

        Private columnPropertyDateTimeEntered As Global.System.Data.DataColumn

        Private columnPropertyWhoEnteredUserLogin_FK As Global.System.Data.DataColumn

        Private columnPropertyDateTimeModified As Global.System.Data.DataColumn

        Private columnPropertyHouseType As Global.System.Data.DataColumn

        Private columnPropertyFacade As Global.System.Data.DataColumn

        Private columnPropertyHeat As Global.System.Data.DataColumn

        Private columnPropertyWater As Global.System.Data.DataColumn

        Private columnPropertyWaste As Global.System.Data.DataColumn

        Private columnPropertyWaterHeat As Global.System.Data.DataColumn

        Private columnPropertyPool As Global.System.Data.DataColumn

        Private columnPropertyGarage As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsUnit As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsSingleFamily As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsResidential As Global.System.Data.DataColumn

        Private columnBuildingCodeDescription As Global.System.Data.DataColumn

        Private columnPropertyUC As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnBoroughDescription As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnMainContactPhone As Global.System.Data.DataColumn

        Private columnLogoUC As Global.System.Data.DataColumn

        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' ValuesArray is the 59th field and the one the Short table does not list among the names
        ''' its InitVars rebinds.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_PropertyData_ResidentialList; the DataSet adds it as Tables(4).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_PropertyData_ResidentialList"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the field for PropertyFileAsName, with the spelling this table uses.
        ''' </summary>
        Friend ReadOnly Property PropertyFileAsNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileAsName
            End Get
        End Property

        Friend ReadOnly Property PropertyTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyTypeUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyCityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCityStateZip
            End Get
        End Property

        Friend ReadOnly Property PropertyCountyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCounty
            End Get
        End Property

        Friend ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertySqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFeet
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBedsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBeds
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBathsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBaths
            End Get
        End Property

        Friend ReadOnly Property PropertyWhoModifiedUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoModifiedUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRoomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRooms
            End Get
        End Property

        Friend ReadOnly Property PropertyRoomLayoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyRoomLayout
            End Get
        End Property

        Friend ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        Friend ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBuildingsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBuildings
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberCommercialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberCommercialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberResidentialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberResidentialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRetailUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRetailUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitNumber
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitLineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitLine
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyOwningEntityNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyOwningEntityName
            End Get
        End Property

        Friend ReadOnly Property PropertyMainContactABookUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMainContactABookUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyMyOwnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMyOwn
            End Get
        End Property

        Friend ReadOnly Property PropertyEnviroIssuesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyEnviroIssues
            End Get
        End Property

        Friend ReadOnly Property PropertyPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyPrivate
            End Get
        End Property

        Friend ReadOnly Property PropertyCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyComments
            End Get
        End Property

        Friend ReadOnly Property PropertyDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDeleted
            End Get
        End Property

        Friend ReadOnly Property PropertyDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property PropertyWhoEnteredUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoEnteredUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyDateTimeModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeModified
            End Get
        End Property

        Friend ReadOnly Property PropertyHouseTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyHouseType
            End Get
        End Property

        ''' <summary>
        ''' Returns the ValuesArray field, which is Nothing until it is assigned.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property
    End Class

    Partial Public Class Crystal_PropertyData_ResidentialListShortDataTable

        ''' <summary>
        ''' These events take Crystal_PropertyData_ResidentialListShortRowChangeEventHandler.
        ''' </summary>
        Public Event Crystal_PropertyData_ResidentialListShortRowChanging As Crystal_PropertyData_ResidentialListShortRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListShortRowChanged As Crystal_PropertyData_ResidentialListShortRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListShortRowDeleting As Crystal_PropertyData_ResidentialListShortRowChangeEventHandler

        Public Event Crystal_PropertyData_ResidentialListShortRowDeleted As Crystal_PropertyData_ResidentialListShortRowChangeEventHandler

        ''' <summary>
        ''' The 58 column fields carry the same names, in the same order, as the first 58 declared
        ''' for Crystal_PropertyData_ResidentialList. InitVars below rebinds all 58.
        ''' </summary>
        Private columnPropertyFileAsName As Global.System.Data.DataColumn

        Private columnPropertyTypeUC_FK As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyAddress As Global.System.Data.DataColumn

        Private columnPropertyCityStateZip As Global.System.Data.DataColumn

        Private columnPropertyCounty As Global.System.Data.DataColumn

        Private columnPropertyLocation As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        Private columnPropertySqFeet As Global.System.Data.DataColumn

        Private columnPropertyNumberFloors As Global.System.Data.DataColumn

        Private columnPropertyNumberBeds As Global.System.Data.DataColumn

        Private columnPropertyNumberBaths As Global.System.Data.DataColumn

        Private columnPropertyWhoModifiedUserLogin_FK As Global.System.Data.DataColumn

        Private columnPropertyNumberRooms As Global.System.Data.DataColumn

        Private columnPropertyRoomLayout As Global.System.Data.DataColumn

        Private columnPropertyLotSize As Global.System.Data.DataColumn

        Private columnPropertyBuildingSize As Global.System.Data.DataColumn

        Private columnPropertyNumberBuildings As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberCommercialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberResidentialUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberRetailUnits As Global.System.Data.DataColumn

        Private columnPropertyUnitNumber As Global.System.Data.DataColumn

        Private columnPropertyUnitLine As Global.System.Data.DataColumn

        Private columnPropertyClassificationUC_FK As Global.System.Data.DataColumn

        Private columnPropertyOwningEntityName As Global.System.Data.DataColumn

        Private columnPropertyMainContactABookUC_FK As Global.System.Data.DataColumn

        Private columnPropertyMyOwn As Global.System.Data.DataColumn

        Private columnPropertyEnviroIssues As Global.System.Data.DataColumn

        Private columnPropertyPrivate As Global.System.Data.DataColumn

        Private columnPropertyComments As Global.System.Data.DataColumn

        Private columnPropertyDeleted As Global.System.Data.DataColumn

        Private columnPropertyDateTimeEntered As Global.System.Data.DataColumn

        Private columnPropertyWhoEnteredUserLogin_FK As Global.System.Data.DataColumn

        Private columnPropertyDateTimeModified As Global.System.Data.DataColumn

        Private columnPropertyHouseType As Global.System.Data.DataColumn

        Private columnPropertyFacade As Global.System.Data.DataColumn

        Private columnPropertyHeat As Global.System.Data.DataColumn

        Private columnPropertyWater As Global.System.Data.DataColumn

        Private columnPropertyWaste As Global.System.Data.DataColumn

        Private columnPropertyWaterHeat As Global.System.Data.DataColumn

        Private columnPropertyPool As Global.System.Data.DataColumn

        Private columnPropertyGarage As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsUnit As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsSingleFamily As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsResidential As Global.System.Data.DataColumn

        Private columnBuildingCodeDescription As Global.System.Data.DataColumn

        Private columnPropertyUC As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnBoroughDescription As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnMainContactPhone As Global.System.Data.DataColumn

        Private columnLogoUC As Global.System.Data.DataColumn

        ''' <summary>
        ''' Logo1 is the last field, so Logo1Column is the final Column property below.
        ''' </summary>
        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_PropertyData_ResidentialListShort; the DataSet adds it as
        ''' Tables(5), directly after the table it shares its first 58 names with.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_PropertyData_ResidentialListShort"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the PropertyFileAsName field; after InitVars it is
        ''' Columns("PropertyFileAsName").
        ''' </summary>
        Friend ReadOnly Property PropertyFileAsNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileAsName
            End Get
        End Property

        Friend ReadOnly Property PropertyTypeUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyTypeUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyCityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCityStateZip
            End Get
        End Property

        Friend ReadOnly Property PropertyCountyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCounty
            End Get
        End Property

        Friend ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertySqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFeet
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBedsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBeds
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBathsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBaths
            End Get
        End Property

        Friend ReadOnly Property PropertyWhoModifiedUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoModifiedUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRoomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRooms
            End Get
        End Property

        Friend ReadOnly Property PropertyRoomLayoutColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyRoomLayout
            End Get
        End Property

        Friend ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        Friend ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberBuildingsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberBuildings
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberCommercialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberCommercialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberResidentialUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberResidentialUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberRetailUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberRetailUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitNumber
            End Get
        End Property

        Friend ReadOnly Property PropertyUnitLineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUnitLine
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyOwningEntityNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyOwningEntityName
            End Get
        End Property

        Friend ReadOnly Property PropertyMainContactABookUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMainContactABookUC_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyMyOwnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyMyOwn
            End Get
        End Property

        Friend ReadOnly Property PropertyEnviroIssuesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyEnviroIssues
            End Get
        End Property

        Friend ReadOnly Property PropertyPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyPrivate
            End Get
        End Property

        Friend ReadOnly Property PropertyCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyComments
            End Get
        End Property

        Friend ReadOnly Property PropertyDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDeleted
            End Get
        End Property

        Friend ReadOnly Property PropertyDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property PropertyWhoEnteredUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWhoEnteredUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property PropertyDateTimeModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDateTimeModified
            End Get
        End Property

        Friend ReadOnly Property PropertyHouseTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyHouseType
            End Get
        End Property

        Friend ReadOnly Property PropertyFacadeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFacade
            End Get
        End Property

        Friend ReadOnly Property PropertyHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyHeat
            End Get
        End Property

        Friend ReadOnly Property PropertyWaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWater
            End Get
        End Property

        Friend ReadOnly Property PropertyWasteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWaste
            End Get
        End Property

        Friend ReadOnly Property PropertyWaterHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWaterHeat
            End Get
        End Property

        Friend ReadOnly Property PropertyPoolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyPool
            End Get
        End Property

        Friend ReadOnly Property PropertyGarageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyGarage
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsUnit
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsSingleFamilyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsSingleFamily
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property

        Friend ReadOnly Property BuildingCodeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuildingCodeDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property

        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Friend ReadOnly Property BoroughDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBoroughDescription
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Friend ReadOnly Property MainContactPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactPhone
            End Get
        End Property

        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property

        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property

        ''' <summary>
        ''' Rebinds all 58 fields from Columns by name, in declaration order. A missing column
        ''' leaves its field Nothing rather than raising an error, so a failure shows up only when
        ''' the Column property is used.
        ''' </summary>
        Friend Sub InitVars()
            ' The name uses the lower-case s spelling; an exact match is tried before the
            ' case-insensitive fallback.
            Me.columnPropertyFileAsName = MyBase.Columns("PropertyFileAsName")
            Me.columnPropertyTypeUC_FK = MyBase.Columns("PropertyTypeUC_FK")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyAddress = MyBase.Columns("PropertyAddress")
            Me.columnPropertyCityStateZip = MyBase.Columns("PropertyCityStateZip")
            Me.columnPropertyCounty = MyBase.Columns("PropertyCounty")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertySqFeet = MyBase.Columns("PropertySqFeet")
            Me.columnPropertyNumberFloors = MyBase.Columns("PropertyNumberFloors")
            Me.columnPropertyNumberBeds = MyBase.Columns("PropertyNumberBeds")
            Me.columnPropertyNumberBaths = MyBase.Columns("PropertyNumberBaths")
            Me.columnPropertyWhoModifiedUserLogin_FK = MyBase.Columns("PropertyWhoModifiedUserLogin_FK")
            Me.columnPropertyNumberRooms = MyBase.Columns("PropertyNumberRooms")
            Me.columnPropertyRoomLayout = MyBase.Columns("PropertyRoomLayout")
            Me.columnPropertyLotSize = MyBase.Columns("PropertyLotSize")
            Me.columnPropertyBuildingSize = MyBase.Columns("PropertyBuildingSize")
            Me.columnPropertyNumberBuildings = MyBase.Columns("PropertyNumberBuildings")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberCommercialUnits = MyBase.Columns("PropertyNumberCommercialUnits")
            Me.columnPropertyNumberResidentialUnits = MyBase.Columns("PropertyNumberResidentialUnits")
            Me.columnPropertyNumberRetailUnits = MyBase.Columns("PropertyNumberRetailUnits")
            Me.columnPropertyUnitNumber = MyBase.Columns("PropertyUnitNumber")
            Me.columnPropertyUnitLine = MyBase.Columns("PropertyUnitLine")
            Me.columnPropertyClassificationUC_FK = MyBase.Columns("PropertyClassificationUC_FK")
            Me.columnPropertyOwningEntityName = MyBase.Columns("PropertyOwningEntityName")
            Me.columnPropertyMainContactABookUC_FK = MyBase.Columns("PropertyMainContactABookUC_FK")
            Me.columnPropertyMyOwn = MyBase.Columns("PropertyMyOwn")
            Me.columnPropertyEnviroIssues = MyBase.Columns("PropertyEnviroIssues")
            Me.columnPropertyPrivate = MyBase.Columns("PropertyPrivate")
            Me.columnPropertyComments = MyBase.Columns("PropertyComments")
            Me.columnPropertyDeleted = MyBase.Columns("PropertyDeleted")
            Me.columnPropertyDateTimeEntered = MyBase.Columns("PropertyDateTimeEntered")
            Me.columnPropertyWhoEnteredUserLogin_FK = MyBase.Columns("PropertyWhoEnteredUserLogin_FK")
            Me.columnPropertyDateTimeModified = MyBase.Columns("PropertyDateTimeModified")
            Me.columnPropertyHouseType = MyBase.Columns("PropertyHouseType")
            Me.columnPropertyFacade = MyBase.Columns("PropertyFacade")
            Me.columnPropertyHeat = MyBase.Columns("PropertyHeat")
            Me.columnPropertyWater = MyBase.Columns("PropertyWater")
            Me.columnPropertyWaste = MyBase.Columns("PropertyWaste")
            Me.columnPropertyWaterHeat = MyBase.Columns("PropertyWaterHeat")
            Me.columnPropertyPool = MyBase.Columns("PropertyPool")
            Me.columnPropertyGarage = MyBase.Columns("PropertyGarage")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyClassificationIsUnit = MyBase.Columns("PropertyClassificationIsUnit")
            Me.columnPropertyClassificationIsSingleFamily = MyBase.Columns("PropertyClassificationIsSingleFamily")
            Me.columnPropertyClassificationIsResidential = MyBase.Columns("PropertyClassificationIsResidential")
            Me.columnBuildingCodeDescription = MyBase.Columns("BuildingCodeDescription")
            Me.columnPropertyUC = MyBase.Columns("PropertyUC")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnBoroughDescription = MyBase.Columns("BoroughDescription")
            Me.columnDealBrokerageAskingPrice = MyBase.Columns("DealBrokerageAskingPrice")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnMainContactPhone = MyBase.Columns("MainContactPhone")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
            ' The last rebinding; after it, every field matches a current column or is Nothing.
            Me.columnLogo1 = MyBase.Columns("Logo1")
        End Sub

        ''' <summary>
        ''' Enumerates Rows in order, including rows marked Deleted until AcceptChanges; their
        ''' current values can't be read.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class

    ''' <summary>
    ''' Event arguments for this table: a Crystal_PropertyData_ResidentialListShortRow and its
    ''' DataRowAction, both fixed when the object is built.
    ''' </summary>
    Public Class Crystal_PropertyData_ResidentialListShortRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_PropertyData_ResidentialListShortRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_PropertyData_ResidentialListShortRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_PropertyData_ResidentialListShortRow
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

    Partial Public Class Crystal_Property_TransactionDataDataTable

        ''' <summary>
        ''' These events take Crystal_Property_TransactionDataRowChangeEventHandler.
        ''' </summary>
        Public Event Crystal_Property_TransactionDataRowChanging As Crystal_Property_TransactionDataRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataRowChanged As Crystal_Property_TransactionDataRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataRowDeleting As Crystal_Property_TransactionDataRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataRowDeleted As Crystal_Property_TransactionDataRowChangeEventHandler

        ''' <summary>
        ''' 44 column fields, from PropertyUC to ValuesArray. Deal leasing, financing and bid
        ''' columns sit beside property address and ROI columns in one row.
        ''' </summary>
        Private columnPropertyUC As Global.System.Data.DataColumn

        Private columnDealTypeUC As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnDealProcScheduleClosingDate As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusUC As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteAmountRequested As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteReceivedQuote As Global.System.Data.DataColumn

        Private columnDealLeasingOfferStartDate As Global.System.Data.DataColumn

        Private columnDealLeasingAvailability As Global.System.Data.DataColumn

        Private columnDealLeasingUnitNumber As Global.System.Data.DataColumn

        Private columnDealLeasingPriceMonthly As Global.System.Data.DataColumn

        Private columnDealLeasingPriceAnnual As Global.System.Data.DataColumn

        Private columnDealLeasingOfferBroker As Global.System.Data.DataColumn

        Private columnDealBrokerageBidPrice As Global.System.Data.DataColumn

        Private columnPropertyFileASName As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyStreetNumber As Global.System.Data.DataColumn

        Private columnPropertyStreetName As Global.System.Data.DataColumn

        Private columnPropertyCity As Global.System.Data.DataColumn

        Private columnPropertyState As Global.System.Data.DataColumn

        Private columnPropertyZip As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyClassificationUC As Global.System.Data.DataColumn

        Private columnCapRate As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_PurchasePrice As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_closingCostDollars As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_LoanAmount As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_NOI As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_MonthlyPI As Global.System.Data.DataColumn

        Private columnCOC As Global.System.Data.DataColumn

        Private columnDealBrokerageBidBuyerLastPrice As Global.System.Data.DataColumn

        Private columnDFQBankName As Global.System.Data.DataColumn

        Private columnDFQBrokerName As Global.System.Data.DataColumn

        Private columnLandlord As Global.System.Data.DataColumn

        Private columnTenant As Global.System.Data.DataColumn

        Private columnBidder As Global.System.Data.DataColumn

        Private columnDBBBroker As Global.System.Data.DataColumn

        Private columnLogoUC As Global.System.Data.DataColumn

        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' ValuesArray is the last field declared here.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_Property_TransactionData; the DataSet adds it as Tables(6).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_Property_TransactionData"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the PropertyUC field, which is Nothing until it is assigned.
        ''' </summary>
        Friend ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property

        Friend ReadOnly Property DealTypeUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTypeUC
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property DealProcScheduleClosingDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealProcScheduleClosingDate
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property StatusUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusUC
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteAmountRequestedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteAmountRequested
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteReceivedQuoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteReceivedQuote
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferStartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferStartDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingAvailabilityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingAvailability
            End Get
        End Property

        Friend ReadOnly Property DealLeasingUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingUnitNumber
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceAnnualColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceAnnual
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferBroker
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidPrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFileASNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyStreetNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetNumber
            End Get
        End Property

        Friend ReadOnly Property PropertyStreetNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetName
            End Get
        End Property

        Friend ReadOnly Property PropertyCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCity
            End Get
        End Property

        Friend ReadOnly Property PropertyStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyState
            End Get
        End Property

        Friend ReadOnly Property PropertyZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyZip
            End Get
        End Property

        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC
            End Get
        End Property

        Friend ReadOnly Property CapRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCapRate
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_PurchasePriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_PurchasePrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_closingCostDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_closingCostDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_LoanAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_LoanAmount
            End Get
        End Property

        ''' <summary>
        ''' Returns the ValuesArray field as it stands.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Pairs a Crystal_Property_TransactionDataRow with its DataRowAction; neither can be changed
    ''' after construction.
    ''' </summary>
    Public Class Crystal_Property_TransactionDataRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_Property_TransactionDataRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_Property_TransactionDataRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_Property_TransactionDataRow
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

    Partial Public Class Crystal_Property_TransactionDataLongDataTable

        ''' <summary>
        ''' These events take Crystal_Property_TransactionDataLongRowChangeEventHandler.
        ''' </summary>
        Public Event Crystal_Property_TransactionDataLongRowChanging As Crystal_Property_TransactionDataLongRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataLongRowChanged As Crystal_Property_TransactionDataLongRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataLongRowDeleting As Crystal_Property_TransactionDataLongRowChangeEventHandler

        Public Event Crystal_Property_TransactionDataLongRowDeleted As Crystal_Property_TransactionDataLongRowChangeEventHandler

        ''' <summary>
        ''' 50 column fields. InitVars below rebinds each one, in this order.
        ''' </summary>
        Private columnPropertyUC As Global.System.Data.DataColumn

        Private columnDealTypeUC As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnDealProcScheduleClosingDate As Global.System.Data.DataColumn

        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusUC As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteAmountRequested As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteReceivedQuote As Global.System.Data.DataColumn

        Private columnDealLeasingOfferStartDate As Global.System.Data.DataColumn

        Private columnDealLeasingAvailability As Global.System.Data.DataColumn

        Private columnDealLeasingUnitNumber As Global.System.Data.DataColumn

        Private columnDealLeasingPriceMonthly As Global.System.Data.DataColumn

        Private columnDealLeasingPriceAnnual As Global.System.Data.DataColumn

        Private columnDealLeasingOfferBroker As Global.System.Data.DataColumn

        Private columnDealBrokerageBidPrice As Global.System.Data.DataColumn

        Private columnPropertyFileASName As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyStreetNumber As Global.System.Data.DataColumn

        Private columnPropertyStreetName As Global.System.Data.DataColumn

        Private columnPropertyCity As Global.System.Data.DataColumn

        Private columnPropertyState As Global.System.Data.DataColumn

        Private columnPropertyZip As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        ''' <summary>
        ''' PropertyLocation through PropertyLotSize, and MainContact with MainContactPhone after
        ''' COC, are names this table declares beyond Crystal_Property_TransactionData's fields. The
        ''' shared names keep the same relative order.
        ''' </summary>
        Private columnPropertyLocation As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberFloors As Global.System.Data.DataColumn

        Private columnPropertyBuildingSize As Global.System.Data.DataColumn

        Private columnPropertyLotSize As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyClassificationUC As Global.System.Data.DataColumn

        Private columnCapRate As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_PurchasePrice As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_closingCostDollars As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_LoanAmount As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_NOI As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_MonthlyPI As Global.System.Data.DataColumn

        Private columnCOC As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnMainContactPhone As Global.System.Data.DataColumn

        Private columnDealBrokerageBidBuyerLastPrice As Global.System.Data.DataColumn

        Private columnDFQBankName As Global.System.Data.DataColumn

        Private columnDFQBrokerName As Global.System.Data.DataColumn

        Private columnLandlord As Global.System.Data.DataColumn

        Private columnTenant As Global.System.Data.DataColumn

        Private columnBidder As Global.System.Data.DataColumn

        Private columnDBBBroker As Global.System.Data.DataColumn

        Private columnLogoUC As Global.System.Data.DataColumn

        ''' <summary>
        ''' Logo1 is the last field, and the last name InitVars rebinds.
        ''' </summary>
        Private columnLogo1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' Names the table Crystal_Property_TransactionDataLong; the DataSet adds it as Tables(7).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_Property_TransactionDataLong"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the PropertyUC field; after InitVars it is Columns("PropertyUC") or Nothing.
        ''' </summary>
        Friend ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property

        Friend ReadOnly Property DealTypeUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTypeUC
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property DealProcScheduleClosingDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealProcScheduleClosingDate
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property StatusUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusUC
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteAmountRequestedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteAmountRequested
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteReceivedQuoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteReceivedQuote
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferStartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferStartDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingAvailabilityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingAvailability
            End Get
        End Property

        Friend ReadOnly Property DealLeasingUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingUnitNumber
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceAnnualColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceAnnual
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferBroker
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidPrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFileASNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyStreetNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetNumber
            End Get
        End Property

        Friend ReadOnly Property PropertyStreetNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyStreetName
            End Get
        End Property

        Friend ReadOnly Property PropertyCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCity
            End Get
        End Property

        Friend ReadOnly Property PropertyStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyState
            End Get
        End Property

        Friend ReadOnly Property PropertyZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyZip
            End Get
        End Property

        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Friend ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        Friend ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC
            End Get
        End Property

        Friend ReadOnly Property CapRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCapRate
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_PurchasePriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_PurchasePrice
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_closingCostDollarsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_closingCostDollars
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_LoanAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_LoanAmount
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_NOIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_NOI
            End Get
        End Property

        Friend ReadOnly Property PropertyFinancialsROI_MonthlyPIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsROI_MonthlyPI
            End Get
        End Property

        Friend ReadOnly Property COCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOC
            End Get
        End Property

        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Friend ReadOnly Property MainContactPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactPhone
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidBuyerLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidBuyerLastPrice
            End Get
        End Property

        Friend ReadOnly Property DFQBankNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDFQBankName
            End Get
        End Property

        Friend ReadOnly Property DFQBrokerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDFQBrokerName
            End Get
        End Property

        Friend ReadOnly Property LandlordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLandlord
            End Get
        End Property

        Friend ReadOnly Property TenantColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTenant
            End Get
        End Property

        Friend ReadOnly Property BidderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBidder
            End Get
        End Property

        Friend ReadOnly Property DBBBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDBBBroker
            End Get
        End Property

        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property

        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property

        ''' <summary>
        ''' Rebinds all 50 fields by name from the current Columns. A field whose column is absent
        ''' becomes Nothing, with no error until that Column property is used.
        ''' </summary>
        Friend Sub InitVars()
            ' The strings here must match the column names exactly or differ only in letter case,
            ' for example PropertyFileASName with its capital AS.
            Me.columnPropertyUC = MyBase.Columns("PropertyUC")
            Me.columnDealTypeUC = MyBase.Columns("DealTypeUC")
            Me.columnDealBrokerageAskingPrice = MyBase.Columns("DealBrokerageAskingPrice")
            Me.columnDealProcScheduleClosingDate = MyBase.Columns("DealProcScheduleClosingDate")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusUC = MyBase.Columns("StatusUC")
            Me.columnDealFinancingQuoteAmountRequested = MyBase.Columns("DealFinancingQuoteAmountRequested")
            Me.columnDealFinancingQuoteReceivedQuote = MyBase.Columns("DealFinancingQuoteReceivedQuote")
            Me.columnDealLeasingOfferStartDate = MyBase.Columns("DealLeasingOfferStartDate")
            Me.columnDealLeasingAvailability = MyBase.Columns("DealLeasingAvailability")
            Me.columnDealLeasingUnitNumber = MyBase.Columns("DealLeasingUnitNumber")
            Me.columnDealLeasingPriceMonthly = MyBase.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPriceAnnual = MyBase.Columns("DealLeasingPriceAnnual")
            Me.columnDealLeasingOfferBroker = MyBase.Columns("DealLeasingOfferBroker")
            Me.columnDealBrokerageBidPrice = MyBase.Columns("DealBrokerageBidPrice")
            Me.columnPropertyFileASName = MyBase.Columns("PropertyFileASName")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnPropertyStreetNumber = MyBase.Columns("PropertyStreetNumber")
            Me.columnPropertyStreetName = MyBase.Columns("PropertyStreetName")
            Me.columnPropertyCity = MyBase.Columns("PropertyCity")
            Me.columnPropertyState = MyBase.Columns("PropertyState")
            Me.columnPropertyZip = MyBase.Columns("PropertyZip")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnPropertyBlock = MyBase.Columns("PropertyBlock")
            Me.columnPropertyLot = MyBase.Columns("PropertyLot")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberFloors = MyBase.Columns("PropertyNumberFloors")
            Me.columnPropertyBuildingSize = MyBase.Columns("PropertyBuildingSize")
            Me.columnPropertyLotSize = MyBase.Columns("PropertyLotSize")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnPropertyClassificationUC = MyBase.Columns("PropertyClassificationUC")
            Me.columnCapRate = MyBase.Columns("CapRate")
            Me.columnPropertyFinancialsROI_PurchasePrice = MyBase.Columns("PropertyFinancialsROI_PurchasePrice")
            Me.columnPropertyFinancialsROI_closingCostDollars = MyBase.Columns("PropertyFinancialsROI_closingCostDollars")
            Me.columnPropertyFinancialsROI_LoanAmount = MyBase.Columns("PropertyFinancialsROI_LoanAmount")
            Me.columnPropertyFinancialsROI_NOI = MyBase.Columns("PropertyFinancialsROI_NOI")
            Me.columnPropertyFinancialsROI_MonthlyPI = MyBase.Columns("PropertyFinancialsROI_MonthlyPI")
            Me.columnCOC = MyBase.Columns("COC")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnMainContactPhone = MyBase.Columns("MainContactPhone")
            Me.columnDealBrokerageBidBuyerLastPrice = MyBase.Columns("DealBrokerageBidBuyerLastPrice")
            Me.columnDFQBankName = MyBase.Columns("DFQBankName")
            Me.columnDFQBrokerName = MyBase.Columns("DFQBrokerName")
            Me.columnLandlord = MyBase.Columns("Landlord")
            Me.columnTenant = MyBase.Columns("Tenant")
            Me.columnBidder = MyBase.Columns("Bidder")
            Me.columnDBBBroker = MyBase.Columns("DBBBroker")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
            ' The last rebinding; it leaves Logo1Column pointing at the current Logo1 column, or
            ' Nothing.
            Me.columnLogo1 = MyBase.Columns("Logo1")
        End Sub

        ''' <summary>
        ''' For Each over this table yields each DataRow in Rows, including rows marked Deleted
        ''' until AcceptChanges.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class

    ''' <summary>
    ''' Event arguments holding a Crystal_Property_TransactionDataLongRow by reference, with its
    ''' DataRowAction.
    ''' </summary>
    Public Class Crystal_Property_TransactionDataLongRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_Property_TransactionDataLongRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_Property_TransactionDataLongRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_Property_TransactionDataLongRow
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

    Partial Public Class Crystal_RentRollDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' These events take Crystal_RentRollRowChangeEventHandler.
        ''' </summary>
        Public Event Crystal_RentRollRowChanging As Crystal_RentRollRowChangeEventHandler

        Public Event Crystal_RentRollRowChanged As Crystal_RentRollRowChangeEventHandler

        Public Event Crystal_RentRollRowDeleting As Crystal_RentRollRowChangeEventHandler

        Public Event Crystal_RentRollRowDeleted As Crystal_RentRollRowChangeEventHandler

        ''' <summary>
        ''' 23 column fields, each built and assigned by InitClass below, in this order.
        ''' </summary>
        Private columnRentRollPercentOfSqFt As Global.System.Data.DataColumn

        Private columnNumApt As Global.System.Data.DataColumn

        Private columnNumCom As Global.System.Data.DataColumn

        Private columnPropertyFileASName As Global.System.Data.DataColumn

        Private columnParentProperty As Global.System.Data.DataColumn

        Private columnChildProperty As Global.System.Data.DataColumn

        Private columnRentRollTenantName As Global.System.Data.DataColumn

        Private columnRentRollUnitNumber As Global.System.Data.DataColumn

        Private columnRentRollStartDate As Global.System.Data.DataColumn

        Private columnRentRollEndDate As Global.System.Data.DataColumn

        Private columnRentRollMonthlyRent As Global.System.Data.DataColumn

        Private columnRentRollAnnualRent As Global.System.Data.DataColumn

        Private columnRentRollAnnualRentPSF As Global.System.Data.DataColumn

        Private columnRentRollSqFeet As Global.System.Data.DataColumn

        Private columnRentRollBedrooms As Global.System.Data.DataColumn

        Private columnRentRollBathrooms As Global.System.Data.DataColumn

        Private columnRentRollRooms As Global.System.Data.DataColumn

        Private columnParentPropertyClassification As Global.System.Data.DataColumn

        Private columnChildPropertyClassification As Global.System.Data.DataColumn

        Private columnPropClassTypeName As Global.System.Data.DataColumn

        Private columnPropertyAddress As Global.System.Data.DataColumn

        Private columnPropertyCityStateZip As Global.System.Data.DataColumn

        Private columnPropertyClassificationUC_FK As Global.System.Data.DataColumn

        ''' <summary>
        ''' InitClass below builds all 23 columns and stores each one in its field as it goes, so
        ''' every field is set when this constructor returns. InitVars only needs to find them again
        ''' by name.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_RentRoll"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the field InitClass set, the Decimal column RentRollPercentOfSqFt.
        ''' </summary>
        Friend ReadOnly Property RentRollPercentOfSqFtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollPercentOfSqFt
            End Get
        End Property

        Friend ReadOnly Property NumAptColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumApt
            End Get
        End Property

        Friend ReadOnly Property NumComColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumCom
            End Get
        End Property

        Friend ReadOnly Property PropertyFileASNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property ParentPropertyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParentProperty
            End Get
        End Property

        Friend ReadOnly Property ChildPropertyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnChildProperty
            End Get
        End Property

        Friend ReadOnly Property RentRollTenantNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollTenantName
            End Get
        End Property

        Friend ReadOnly Property RentRollUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollUnitNumber
            End Get
        End Property

        Friend ReadOnly Property RentRollStartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollStartDate
            End Get
        End Property

        Friend ReadOnly Property RentRollEndDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollEndDate
            End Get
        End Property

        Friend ReadOnly Property RentRollMonthlyRentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollMonthlyRent
            End Get
        End Property

        Friend ReadOnly Property RentRollAnnualRentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollAnnualRent
            End Get
        End Property

        Friend ReadOnly Property RentRollAnnualRentPSFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollAnnualRentPSF
            End Get
        End Property

        Friend ReadOnly Property RentRollSqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollSqFeet
            End Get
        End Property

        Friend ReadOnly Property RentRollBedroomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollBedrooms
            End Get
        End Property

        Friend ReadOnly Property RentRollBathroomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollBathrooms
            End Get
        End Property

        Friend ReadOnly Property RentRollRoomsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRentRollRooms
            End Get
        End Property

        Friend ReadOnly Property ParentPropertyClassificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParentPropertyClassification
            End Get
        End Property

        Friend ReadOnly Property ChildPropertyClassificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnChildPropertyClassification
            End Get
        End Property

        Friend ReadOnly Property PropClassTypeNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropClassTypeName
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyCityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCityStateZip
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationUC_FK
            End Get
        End Property

        ''' <summary>
        ''' Uses the same 23 names, in the same order, as InitClass. Right after InitClass each
        ''' lookup finds the column already held in its field, so running it then changes nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnRentRollPercentOfSqFt = MyBase.Columns("RentRollPercentOfSqFt")
            Me.columnNumApt = MyBase.Columns("NumApt")
            Me.columnNumCom = MyBase.Columns("NumCom")
            ' PropertyFileASName, with a capital AS, matches the name InitClass gives the fourth
            ' column, so the exact match succeeds.
            Me.columnPropertyFileASName = MyBase.Columns("PropertyFileASName")
            Me.columnParentProperty = MyBase.Columns("ParentProperty")
            Me.columnChildProperty = MyBase.Columns("ChildProperty")
            Me.columnRentRollTenantName = MyBase.Columns("RentRollTenantName")
            Me.columnRentRollUnitNumber = MyBase.Columns("RentRollUnitNumber")
            Me.columnRentRollStartDate = MyBase.Columns("RentRollStartDate")
            Me.columnRentRollEndDate = MyBase.Columns("RentRollEndDate")
            Me.columnRentRollMonthlyRent = MyBase.Columns("RentRollMonthlyRent")
            Me.columnRentRollAnnualRent = MyBase.Columns("RentRollAnnualRent")
            Me.columnRentRollAnnualRentPSF = MyBase.Columns("RentRollAnnualRentPSF")
            Me.columnRentRollSqFeet = MyBase.Columns("RentRollSqFeet")
            Me.columnRentRollBedrooms = MyBase.Columns("RentRollBedrooms")
            Me.columnRentRollBathrooms = MyBase.Columns("RentRollBathrooms")
            Me.columnRentRollRooms = MyBase.Columns("RentRollRooms")
            Me.columnParentPropertyClassification = MyBase.Columns("ParentPropertyClassification")
            Me.columnChildPropertyClassification = MyBase.Columns("ChildPropertyClassification")
            Me.columnPropClassTypeName = MyBase.Columns("PropClassTypeName")
            Me.columnPropertyAddress = MyBase.Columns("PropertyAddress")
            Me.columnPropertyCityStateZip = MyBase.Columns("PropertyCityStateZip")
            Me.columnPropertyClassificationUC_FK = MyBase.Columns("PropertyClassificationUC_FK")
        End Sub

        ''' <summary>
        ''' Builds each column with a name, a type, no expression (Nothing) and MappingType.Element,
        ''' adds it, and keeps it in its field. Columns land in Columns in this order, so
        ''' RentRollPercentOfSqFt is Columns(0) and PropertyClassificationUC_FK is Columns(22).
        ''' MappingType.Element writes each column as a child element when the table is written as
        ''' XML.
        ''' </summary>
        Private Sub InitClass()
            ' The only Decimal column. Assigning a value the row can't convert to Decimal, such as
            ' "n/a", is refused with an ArgumentException.
            Me.columnRentRollPercentOfSqFt = New Global.System.Data.DataColumn("RentRollPercentOfSqFt", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollPercentOfSqFt)
            ' NumApt and NumCom are the only Integer columns. A row where they were never set
            ' reads DBNull, not 0.
            Me.columnNumApt = New Global.System.Data.DataColumn("NumApt", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumApt)
            Me.columnNumCom = New Global.System.Data.DataColumn("NumCom", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumCom)
            ' This spelling is the one InitVars and PropertyFileASNameColumn rely on.
            Me.columnPropertyFileASName = New Global.System.Data.DataColumn("PropertyFileASName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileASName)
            Me.columnParentProperty = New Global.System.Data.DataColumn("ParentProperty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParentProperty)
            Me.columnChildProperty = New Global.System.Data.DataColumn("ChildProperty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnChildProperty)
            Me.columnRentRollTenantName = New Global.System.Data.DataColumn("RentRollTenantName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollTenantName)
            Me.columnRentRollUnitNumber = New Global.System.Data.DataColumn("RentRollUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollUnitNumber)
            ' Start and end dates are String columns, so sorting or filtering on them compares
            ' text: "10/1" sorts before "9/1".
            Me.columnRentRollStartDate = New Global.System.Data.DataColumn("RentRollStartDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollStartDate)
            Me.columnRentRollEndDate = New Global.System.Data.DataColumn("RentRollEndDate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollEndDate)
            ' Rents are also String columns. "1200" sorts before "900", and adding two rents needs
            ' a numeric conversion first.
            Me.columnRentRollMonthlyRent = New Global.System.Data.DataColumn("RentRollMonthlyRent", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollMonthlyRent)
            Me.columnRentRollAnnualRent = New Global.System.Data.DataColumn("RentRollAnnualRent", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollAnnualRent)
            Me.columnRentRollAnnualRentPSF = New Global.System.Data.DataColumn("RentRollAnnualRentPSF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollAnnualRentPSF)
            Me.columnRentRollSqFeet = New Global.System.Data.DataColumn("RentRollSqFeet", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollSqFeet)
            Me.columnRentRollBedrooms = New Global.System.Data.DataColumn("RentRollBedrooms", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollBedrooms)
            Me.columnRentRollBathrooms = New Global.System.Data.DataColumn("RentRollBathrooms", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollBathrooms)
            Me.columnRentRollRooms = New Global.System.Data.DataColumn("RentRollRooms", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRentRollRooms)
            Me.columnParentPropertyClassification = New Global.System.Data.DataColumn("ParentPropertyClassification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParentPropertyClassification)
            Me.columnChildPropertyClassification = New Global.System.Data.DataColumn("ChildPropertyClassification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnChildPropertyClassification)
            Me.columnPropClassTypeName = New Global.System.Data.DataColumn("PropClassTypeName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropClassTypeName)
            Me.columnPropertyAddress = New Global.System.Data.DataColumn("PropertyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyAddress)
            Me.columnPropertyCityStateZip = New Global.System.Data.DataColumn("PropertyCityStateZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCityStateZip)
            ' PropertyClassificationUC_FK is the 23rd and last column, a String, even though other
            ' tables name a similar field PropertyClassificationUC.
            Me.columnPropertyClassificationUC_FK = New Global.System.Data.DataColumn("PropertyClassificationUC_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationUC_FK)
        End Sub

        ''' <summary>
        ''' DataTable.NewRow calls this, so new rows in this table are Crystal_RentRollRow objects.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_RentRollRow(builder)
        End Function

        ''' <summary>
        ''' Names the row class used for arrays of rows, such as the result of Select on this table.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_RentRollRow)
        End Function
    End Class

    Partial Public Class Crystal_RentRollRow

        ''' <summary>
        ''' Friend; only the table's NewRowFromBuilder makes these rows, passing the DataTable's
        ''' builder.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' Me.Table is already set from the builder. CType throws InvalidCastException if the
            ' row's table is not a Crystal_RentRollDataTable.
            Me.tableCrystal_RentRoll = CType(Me.Table,Crystal_RentRollDataTable)
        End Sub
    End Class

    Partial Public Class Crystal_SalespersonSummaryDataTable

        ''' <summary>
        ''' Names the table Crystal_SalespersonSummary and builds its seven columns through
        ''' InitClass; the DataSet adds it as Tables(9).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_SalespersonSummary"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Returns the field InitClass set for NumberOfDeals, a String column.
        ''' </summary>
        Friend ReadOnly Property NumberOfDealsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNumberOfDeals
            End Get
        End Property

        Friend ReadOnly Property ABookFileAsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookFileAs
            End Get
        End Property

        Friend ReadOnly Property ABookUniqueCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnABookUniqueCode
            End Get
        End Property

        Friend ReadOnly Property BusinessAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBusinessAmount
            End Get
        End Property

        Friend ReadOnly Property FeesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFees
            End Get
        End Property

        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property

        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property

        ''' <summary>
        ''' Re-finds the seven columns by the names InitClass gives them, in the same order. Right
        ''' after construction it changes nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnNumberOfDeals = MyBase.Columns("NumberOfDeals")
            Me.columnABookFileAs = MyBase.Columns("ABookFileAs")
            Me.columnABookUniqueCode = MyBase.Columns("ABookUniqueCode")
            Me.columnBusinessAmount = MyBase.Columns("BusinessAmount")
            Me.columnFees = MyBase.Columns("Fees")
            Me.columnLogo1 = MyBase.Columns("Logo1")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
        End Sub

        ''' <summary>
        ''' Builds the seven columns in order, all String, so NumberOfDeals is Columns(0) and LogoUC
        ''' is Columns(6).
        ''' </summary>
        Private Sub InitClass()
            ' NumberOfDeals is text: a count of 12 is held as "12" and sorts before "9".
            Me.columnNumberOfDeals = New Global.System.Data.DataColumn("NumberOfDeals", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumberOfDeals)
            Me.columnABookFileAs = New Global.System.Data.DataColumn("ABookFileAs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookFileAs)
            Me.columnABookUniqueCode = New Global.System.Data.DataColumn("ABookUniqueCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookUniqueCode)
            Me.columnBusinessAmount = New Global.System.Data.DataColumn("BusinessAmount", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBusinessAmount)
            Me.columnFees = New Global.System.Data.DataColumn("Fees", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFees)
            ' Logo1 is a String column here.
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogo1)
            ' LogoUC is a String column here, while dsFaxCoverSheet types its LogoUC as Integer,
            ' so a value copied between the two goes through a conversion.
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogoUC)
        End Sub

        ''' <summary>
        ''' DataTable.NewRow calls this, so NewRow returns a Crystal_SalespersonSummaryRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_SalespersonSummaryRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_SalespersonSummaryRow)
        End Function

        ''' <summary>
        ''' Enumerates Rows in order, rows marked Deleted included until AcceptChanges.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class

    Partial Public Class Crystal_SalespersonSummaryRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The typed table this row belongs to, set once in the constructor.
        ''' </summary>
        Private tableCrystal_SalespersonSummary As Crystal_SalespersonSummaryDataTable

        ''' <summary>
        ''' Friend; built from the DataTable's builder through NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' CType throws InvalidCastException if the builder's table is not a
            ' Crystal_SalespersonSummaryDataTable.
            Me.tableCrystal_SalespersonSummary = CType(Me.Table,Crystal_SalespersonSummaryDataTable)
        End Sub
    End Class

    ''' <summary>
    ''' Read-only pair of a Crystal_SalespersonSummaryRow and its DataRowAction.
    ''' </summary>
    Public Class Crystal_SalespersonSummaryRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_SalespersonSummaryRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As Crystal_SalespersonSummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As Crystal_SalespersonSummaryRow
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

    Partial Public Class Crystal_StatusSummaryDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' These events take Crystal_StatusSummaryRowChangeEventHandler.
        ''' </summary>
        Public Event Crystal_StatusSummaryRowChanging As Crystal_StatusSummaryRowChangeEventHandler

        Public Event Crystal_StatusSummaryRowChanged As Crystal_StatusSummaryRowChangeEventHandler

        Public Event Crystal_StatusSummaryRowDeleting As Crystal_StatusSummaryRowChangeEventHandler

        Public Event Crystal_StatusSummaryRowDeleted As Crystal_StatusSummaryRowChangeEventHandler

        ''' <summary>
        ''' Names the table Crystal_StatusSummary and runs the empty InitClass, so a new table has
        ''' no columns; the DataSet adds it as Tables(10).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Crystal_StatusSummary"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' There are no fields to rebind, so this does nothing.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        ''' <summary>
        ''' Adds no columns, the same as Crystal_GetContactShort's InitClass.
        ''' </summary>
        Private Sub InitClass()
        End Sub

        ''' <summary>
        ''' DataTable.NewRow calls this, so NewRow returns a Crystal_StatusSummaryRow, even on a
        ''' table with no columns.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_StatusSummaryRow(builder)
        End Function

        ''' <summary>
        ''' Names the row class used for arrays of rows, such as the result of Select.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_StatusSummaryRow)
        End Function
    End Class

    Partial Public Class Crystal_StatusSummaryRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The typed table this row belongs to.
        ''' </summary>
        Private tableCrystal_StatusSummary As Crystal_StatusSummaryDataTable

        ''' <summary>
        ''' Friend; rows come from NewRowFromBuilder with the DataTable's builder.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' CType throws InvalidCastException if the builder's table is not a
            ' Crystal_StatusSummaryDataTable.
            Me.tableCrystal_StatusSummary = CType(Me.Table,Crystal_StatusSummaryDataTable)
        End Sub
    End Class

    ''' <summary>
    ''' Event arguments holding a Crystal_StatusSummaryRow and its DataRowAction, both fixed at
    ''' construction.
    ''' </summary>
    Public Class Crystal_StatusSummaryRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As Crystal_StatusSummaryRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores both values as given; a Nothing row is accepted.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_StatusSummaryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the stored row reference, not a copy.
        ''' </summary>
        Public ReadOnly Property Row() As Crystal_StatusSummaryRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Returns the DataRowAction the event was built with, for example Add or Delete.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
