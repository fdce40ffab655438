'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThrough(),  _
 Global.System.ComponentModel.ToolboxItem(true)>  _
Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Private tabletblAddressBook As tblAddressBookDataTable

    Private tabletblAppointmentCategories As tblAppointmentCategoriesDataTable

    Private tabletblAppointments As tblAppointmentsDataTable

    Private tabletblPriorities As tblPrioritiesDataTable

    Private tableVWAppointmentContacts As VWAppointmentContactsDataTable

    Private tablevwContactDetailDisplay As vwContactDetailDisplayDataTable

    Private tableVWDetails As VWDetailsDataTable

    Private tableVWEntryType As VWEntryTypeDataTable

    Private tableusp_GetPublicContacts As usp_GetPublicContactsDataTable

    Private tableusp_UseridAppointmentView As usp_UseridAppointmentViewDataTable

    Private tableusp_GetPropertyList_ByClassification As usp_GetPropertyList_ByClassificationDataTable

    Private tableusp_GetToDoList_ByUser As usp_GetToDoList_ByUserDataTable

    Private tableusp_GetDocuments As usp_GetDocumentsDataTable

    Private tableTable1 As Table1DataTable

    Private tabletblCalendarItems As tblCalendarItemsDataTable

    Private tableusp_GetABookAllInfo_ByEntryType As usp_GetABookAllInfo_ByEntryTypeDataTable

    Private tableTable11 As Table11DataTable

    Private tableTable2 As Table2DataTable

    Private tableTable3 As Table3DataTable

    Private tableusp_GetDealsByType As usp_GetDealsByTypeDataTable

    Private tableTable12 As Table12DataTable

    Private tableTable21 As Table21DataTable

    Private tableTable31 As Table31DataTable

    Private tableTable4 As Table4DataTable

    Private tableTable5 As Table5DataTable

    Private tableTable6 As Table6DataTable

    Private tableTable7 As Table7DataTable

    Public Sub New()
        MyBase.New
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("tblAddressBook")) Is Nothing) Then
                Me.Tables.Add(New tblAddressBookDataTable(ds.Tables("tblAddressBook")))
            End If
            If (Not (ds.Tables("tblAppointmentCategories")) Is Nothing) Then
                Me.Tables.Add(New tblAppointmentCategoriesDataTable(ds.Tables("tblAppointmentCategories")))
            End If
            If (Not (ds.Tables("tblAppointments")) Is Nothing) Then
                Me.Tables.Add(New tblAppointmentsDataTable(ds.Tables("tblAppointments")))
            End If
            If (Not (ds.Tables("tblPriorities")) Is Nothing) Then
                Me.Tables.Add(New tblPrioritiesDataTable(ds.Tables("tblPriorities")))
            End If
            If (Not (ds.Tables("VWAppointmentContacts")) Is Nothing) Then
                Me.Tables.Add(New VWAppointmentContactsDataTable(ds.Tables("VWAppointmentContacts")))
            End If
            If (Not (ds.Tables("vwContactDetailDisplay")) Is Nothing) Then
                Me.Tables.Add(New vwContactDetailDisplayDataTable(ds.Tables("vwContactDetailDisplay")))
            End If
            If (Not (ds.Tables("VWDetails")) Is Nothing) Then
                Me.Tables.Add(New VWDetailsDataTable(ds.Tables("VWDetails")))
            End If
            If (Not (ds.Tables("VWEntryType")) Is Nothing) Then
                Me.Tables.Add(New VWEntryTypeDataTable(ds.Tables("VWEntryType")))
            End If
            If (Not (ds.Tables("usp_GetPublicContacts")) Is Nothing) Then
                Me.Tables.Add(New usp_GetPublicContactsDataTable(ds.Tables("usp_GetPublicContacts")))
            End If
            If (Not (ds.Tables("usp_UseridAppointmentView")) Is Nothing) Then
                Me.Tables.Add(New usp_UseridAppointmentViewDataTable(ds.Tables("usp_UseridAppointmentView")))
            End If
            If (Not (ds.Tables("usp_GetPropertyList_ByClassification")) Is Nothing) Then
                Me.Tables.Add(New usp_GetPropertyList_ByClassificationDataTable(ds.Tables("usp_GetPropertyList_ByClassification")))
            End If
            If (Not (ds.Tables("usp_GetToDoList_ByUser")) Is Nothing) Then
                Me.Tables.Add(New usp_GetToDoList_ByUserDataTable(ds.Tables("usp_GetToDoList_ByUser")))
            End If
            If (Not (ds.Tables("usp_GetDocuments")) Is Nothing) Then
                Me.Tables.Add(New usp_GetDocumentsDataTable(ds.Tables("usp_GetDocuments")))
            End If
            If (Not (ds.Tables("Table1")) Is Nothing) Then
                Me.Tables.Add(New Table1DataTable(ds.Tables("Table1")))
            End If
            If (Not (ds.Tables("tblCalendarItems")) Is Nothing) Then
                Me.Tables.Add(New tblCalendarItemsDataTable(ds.Tables("tblCalendarItems")))
            End If
            If (Not (ds.Tables("usp_GetABookAllInfo_ByEntryType")) Is Nothing) Then
                Me.Tables.Add(New usp_GetABookAllInfo_ByEntryTypeDataTable(ds.Tables("usp_GetABookAllInfo_ByEntryType")))
            End If
            If (Not (ds.Tables("Table11")) Is Nothing) Then
                Me.Tables.Add(New Table11DataTable(ds.Tables("Table11")))
            End If
            If (Not (ds.Tables("Table2")) Is Nothing) Then
                Me.Tables.Add(New Table2DataTable(ds.Tables("Table2")))
            End If
            If (Not (ds.Tables("Table3")) Is Nothing) Then
                Me.Tables.Add(New Table3DataTable(ds.Tables("Table3")))
            End If
            If (Not (ds.Tables("usp_GetDealsByType")) Is Nothing) Then
                Me.Tables.Add(New usp_GetDealsByTypeDataTable(ds.Tables("usp_GetDealsByType")))
            End If
            If (Not (ds.Tables("Table12")) Is Nothing) Then
                Me.Tables.Add(New Table12DataTable(ds.Tables("Table12")))
            End If
            If (Not (ds.Tables("Table21")) Is Nothing) Then
                Me.Tables.Add(New Table21DataTable(ds.Tables("Table21")))
            End If
            If (Not (ds.Tables("Table31")) Is Nothing) Then
                Me.Tables.Add(New Table31DataTable(ds.Tables("Table31")))
            End If
            If (Not (ds.Tables("Table4")) Is Nothing) Then
                Me.Tables.Add(New Table4DataTable(ds.Tables("Table4")))
            End If
            If (Not (ds.Tables("Table5")) Is Nothing) Then
                Me.Tables.Add(New Table5DataTable(ds.Tables("Table5")))
            End If
            If (Not (ds.Tables("Table6")) Is Nothing) Then
                Me.Tables.Add(New Table6DataTable(ds.Tables("Table6")))
            End If
            If (Not (ds.Tables("Table7")) Is Nothing) Then
                Me.Tables.Add(New Table7DataTable(ds.Tables("Table7")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.InitClass
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tblAddressBook() As tblAddressBookDataTable
        Get
            Return Me.tabletblAddressBook
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tblAppointmentCategories() As tblAppointmentCategoriesDataTable
        Get
            Return Me.tabletblAppointmentCategories
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tblAppointments() As tblAppointmentsDataTable
        Get
            Return Me.tabletblAppointments
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tblPriorities() As tblPrioritiesDataTable
        Get
            Return Me.tabletblPriorities
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property VWAppointmentContacts() As VWAppointmentContactsDataTable
        Get
            Return Me.tableVWAppointmentContacts
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property vwContactDetailDisplay() As vwContactDetailDisplayDataTable
        Get
            Return Me.tablevwContactDetailDisplay
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property VWDetails() As VWDetailsDataTable
        Get
            Return Me.tableVWDetails
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property VWEntryType() As VWEntryTypeDataTable
        Get
            Return Me.tableVWEntryType
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetPublicContacts() As usp_GetPublicContactsDataTable
        Get
            Return Me.tableusp_GetPublicContacts
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_UseridAppointmentView() As usp_UseridAppointmentViewDataTable
        Get
            Return Me.tableusp_UseridAppointmentView
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetPropertyList_ByClassification() As usp_GetPropertyList_ByClassificationDataTable
        Get
            Return Me.tableusp_GetPropertyList_ByClassification
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetToDoList_ByUser() As usp_GetToDoList_ByUserDataTable
        Get
            Return Me.tableusp_GetToDoList_ByUser
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetDocuments() As usp_GetDocumentsDataTable
        Get
            Return Me.tableusp_GetDocuments
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table1() As Table1DataTable
        Get
            Return Me.tableTable1
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property tblCalendarItems() As tblCalendarItemsDataTable
        Get
            Return Me.tabletblCalendarItems
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetABookAllInfo_ByEntryType() As usp_GetABookAllInfo_ByEntryTypeDataTable
        Get
            Return Me.tableusp_GetABookAllInfo_ByEntryType
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table11() As Table11DataTable
        Get
            Return Me.tableTable11
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table2() As Table2DataTable
        Get
            Return Me.tableTable2
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table3() As Table3DataTable
        Get
            Return Me.tableTable3
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property usp_GetDealsByType() As usp_GetDealsByTypeDataTable
        Get
            Return Me.tableusp_GetDealsByType
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table12() As Table12DataTable
        Get
            Return Me.tableTable12
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table21() As Table21DataTable
        Get
            Return Me.tableTable21
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table31() As Table31DataTable
        Get
            Return Me.tableTable31
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table4() As Table4DataTable
        Get
            Return Me.tableTable4
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table5() As Table5DataTable
        Get
            Return Me.tableTable5
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table6() As Table6DataTable
        Get
            Return Me.tableTable6
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Table7() As Table7DataTable
        Get
            Return Me.tableTable7
        End Get
    End Property

    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As TalneVioDataSet = CType(MyBase.Clone, TalneVioDataSet)
        cln.InitVars
        Return cln
    End Function

    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.Reset
        Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
        ds.ReadXml(reader)
        If (Not (ds.Tables("tblAddressBook")) Is Nothing) Then
            Me.Tables.Add(New tblAddressBookDataTable(ds.Tables("tblAddressBook")))
        End If
        If (Not (ds.Tables("tblAppointmentCategories")) Is Nothing) Then
            Me.Tables.Add(New tblAppointmentCategoriesDataTable(ds.Tables("tblAppointmentCategories")))
        End If
        If (Not (ds.Tables("tblAppointments")) Is Nothing) Then
            Me.Tables.Add(New tblAppointmentsDataTable(ds.Tables("tblAppointments")))
        End If
        If (Not (ds.Tables("tblPriorities")) Is Nothing) Then
            Me.Tables.Add(New tblPrioritiesDataTable(ds.Tables("tblPriorities")))
        End If
        If (Not (ds.Tables("VWAppointmentContacts")) Is Nothing) Then
            Me.Tables.Add(New VWAppointmentContactsDataTable(ds.Tables("VWAppointmentContacts")))
        End If
        If (Not (ds.Tables("vwContactDetailDisplay")) Is Nothing) Then
            Me.Tables.Add(New vwContactDetailDisplayDataTable(ds.Tables("vwContactDetailDisplay")))
        End If
        If (Not (ds.Tables("VWDetails")) Is Nothing) Then
            Me.Tables.Add(New VWDetailsDataTable(ds.Tables("VWDetails")))
        End If
        If (Not (ds.Tables("VWEntryType")) Is Nothing) Then
            Me.Tables.Add(New VWEntryTypeDataTable(ds.Tables("VWEntryType")))
        End If
        If (Not (ds.Tables("usp_GetPublicContacts")) Is Nothing) Then
            Me.Tables.Add(New usp_GetPublicContactsDataTable(ds.Tables("usp_GetPublicContacts")))
        End If
        If (Not (ds.Tables("usp_UseridAppointmentView")) Is Nothing) Then
            Me.Tables.Add(New usp_UseridAppointmentViewDataTable(ds.Tables("usp_UseridAppointmentView")))
        End If
        If (Not (ds.Tables("usp_GetPropertyList_ByClassification")) Is Nothing) Then
            Me.Tables.Add(New usp_GetPropertyList_ByClassificationDataTable(ds.Tables("usp_GetPropertyList_ByClassification")))
        End If
        If (Not (ds.Tables("usp_GetToDoList_ByUser")) Is Nothing) Then
            Me.Tables.Add(New usp_GetToDoList_ByUserDataTable(ds.Tables("usp_GetToDoList_ByUser")))
        End If
        If (Not (ds.Tables("usp_GetDocuments")) Is Nothing) Then
            Me.Tables.Add(New usp_GetDocumentsDataTable(ds.Tables("usp_GetDocuments")))
        End If
        If (Not (ds.Tables("Table1")) Is Nothing) Then
            Me.Tables.Add(New Table1DataTable(ds.Tables("Table1")))
        End If
        If (Not (ds.Tables("tblCalendarItems")) Is Nothing) Then
            Me.Tables.Add(New tblCalendarItemsDataTable(ds.Tables("tblCalendarItems")))
        End If
        If (Not (ds.Tables("usp_GetABookAllInfo_ByEntryType")) Is Nothing) Then
            Me.Tables.Add(New usp_GetABookAllInfo_ByEntryTypeDataTable(ds.Tables("usp_GetABookAllInfo_ByEntryType")))
        End If
        If (Not (ds.Tables("Table11")) Is Nothing) Then
            Me.Tables.Add(New Table11DataTable(ds.Tables("Table11")))
        End If
        If (Not (ds.Tables("Table2")) Is Nothing) Then
            Me.Tables.Add(New Table2DataTable(ds.Tables("Table2")))
        End If
        If (Not (ds.Tables("Table3")) Is Nothing) Then
            Me.Tables.Add(New Table3DataTable(ds.Tables("Table3")))
        End If
        If (Not (ds.Tables("usp_GetDealsByType")) Is Nothing) Then
            Me.Tables.Add(New usp_GetDealsByTypeDataTable(ds.Tables("usp_GetDealsByType")))
        End If
        If (Not (ds.Tables("Table12")) Is Nothing) Then
            Me.Tables.Add(New Table12DataTable(ds.Tables("Table12")))
        End If
        If (Not (ds.Tables("Table21")) Is Nothing) Then
            Me.Tables.Add(New Table21DataTable(ds.Tables("Table21")))
        End If
        If (Not (ds.Tables("Table31")) Is Nothing) Then
            Me.Tables.Add(New Table31DataTable(ds.Tables("Table31")))
        End If
        If (Not (ds.Tables("Table4")) Is Nothing) Then
            Me.Tables.Add(New Table4DataTable(ds.Tables("Table4")))
        End If
        If (Not (ds.Tables("Table5")) Is Nothing) Then
            Me.Tables.Add(New Table5DataTable(ds.Tables("Table5")))
        End If
        If (Not (ds.Tables("Table6")) Is Nothing) Then
            Me.Tables.Add(New Table6DataTable(ds.Tables("Table6")))
        End If
        If (Not (ds.Tables("Table7")) Is Nothing) Then
            Me.Tables.Add(New Table7DataTable(ds.Tables("Table7")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
        Me.InitVars
    End Sub

    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

End Class
