''' <summary>
''' Typed DataSet holding three tables that stand side by side: the commission sub-report, the deal
''' rows and the per-salesperson sheets. No DataRelation is defined between them, although all three
''' carry a DealUC column. The parameterless constructor builds them in code. The serialization
''' constructor and ReadXmlSerializable rebuild them from a schema, and then only the tables named
''' in that schema exist.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.ToolboxItem(True)> _
Public Class dsTransactionsList
    Inherits DataSet

    ''' <summary>
    ''' The typed properties return these fields. InitVars keeps them in step with Tables. They can
    ''' be Nothing after a table is removed, or after a load whose schema lacked the table.
    ''' </summary>
    Private tableCrystal_DealByDealSubReport As Crystal_DealByDealSubReportDataTable
    ''' <summary>
    ''' Bound to the table named Crystal_DealByDeal, either directly by InitClass or by name in
    ''' InitVars. After a deserialization or ReadXml whose schema had no table of that name, it
    ''' stays Nothing, and so does the Crystal_DealByDeal property that returns it.
    ''' </summary>
    Private tableCrystal_DealByDeal As Crystal_DealByDealDataTable
    ''' <summary>
    ''' Bound the same way for the sheet table. SchemaChanged rebinds only on a removal, so a sheet
    ''' table added to Tables by hand is not seen through this field until InitVars runs.
    ''' </summary>
    Private tableCrystal_DealByDeal_SeparateSheets As Crystal_DealByDeal_SeparateSheetsDataTable

    ''' <summary>
    ''' Builds the three tables with their fixed columns and rules.
    ''' </summary>
    Public Sub New()
        ' The base constructor leaves Tables empty and the DataSet defaults in place. InitClass
        ' then sets the name, namespace, locale, case rule and constraint setting before it adds
        ' any table.
        MyBase.New()

        ' InitClass assigns the three cached table fields itself while it creates the tables. This
        ' path therefore needs no InitVars call, because the fields already point at the tables
        ' just added.
        Call InitClass()

        ' SchemaChanged never looks at its sender. A removal from either collection leads to the
        ' same full rebind of all three table fields and their columns.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged

        ' Registered after InitClass, so the initial table adds never reach SchemaChanged.
        ' Relations share the handler, although InitClass defines none.
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        ' A removed relation also reruns InitVars. That rebinds only table and column fields, so
        ' for a relation it changes nothing, but every table and column is looked up again by
        ' name.
        AddHandler Relations.CollectionChanged, schemaChangedHandler

    End Sub

    ''' <summary>
    ''' Rebuilds the data set during binary deserialization. The stored schema decides which typed
    ''' tables exist. A table not named in it is never created, so its typed property returns
    ''' Nothing afterwards. On this path InitClass is not run, so column rules such as AllowDBNull
    ''' and ReadOnly come from the stored schema.
    ''' </summary>
    Protected Sub New( _
        ByVal info As System.Runtime.Serialization.SerializationInfo, _
        ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The parameterless base constructor is called instead of the base serialization
        ' constructor, so nothing is read from info yet. The schema entry is read by hand below,
        ' and the row data later by GetSerializationData.
        MyBase.New()

        ' GetValue throws a SerializationException when the stream holds no "XmlSchema" entry. A
        ' stored Nothing falls through to InitClass instead.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)

        ' Visual Basic gives Is a higher precedence than Not, so this reads as Not (strSchema Is
        ' Nothing). Each table check below follows the same pattern.
        If (Not (strSchema) Is Nothing) Then

            ' This scratch DataSet carries only the parsed schema. It holds no rows on this path
            ' and supplies the templates for the typed table constructors, the settings copied
            ' below and the source of the Merge.
            Dim ds As New DataSet

            ' ReadXmlSchema builds tables, columns and constraints from the string but loads no
            ' data. A malformed schema throws here, before any table has been added to this
            ' instance, so a failed load leaves no typed tables behind.
            Call ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))

            ' Each typed table starts empty, carrying only the source table's name and table-level
            ' settings; its columns arrive with the Merge below. The typed table has to be in
            ' Tables before the Merge. Otherwise Merge would add a plain DataTable under that
            ' name, and the cast in InitVars would then throw InvalidCastException.
            If (Not (ds.Tables("Crystal_DealByDealSubReport")) Is Nothing) Then

                ' The typed constructor reads settings from the scratch table and from that
                ' table's DataSet, which is the scratch DataSet. Adding the shell now gives the
                ' Merge a typed table of this name to fill instead of one it would create itself.
                Call Tables.Add(New Crystal_DealByDealSubReportDataTable(ds.Tables("Crystal_DealByDealSubReport")))

            End If

            If (Not (ds.Tables("Crystal_DealByDeal")) Is Nothing) Then

                ' The deal table follows the same pattern. Its columns come from the stored
                ' schema, so they can differ from the 36 that InitClass defines for a data set
                ' built in code.
                Call Tables.Add(New Crystal_DealByDealDataTable(ds.Tables("Crystal_DealByDeal")))

            End If

            If (Not (ds.Tables("Crystal_DealByDeal_SeparateSheets")) Is Nothing) Then

                ' The sheet table again. The three adds follow InitClass order, so when all three
                ' names are present, their positions in Tables match a data set built in code.
                Call Tables.Add(New Crystal_DealByDeal_SeparateSheetsDataTable(ds.Tables("Crystal_DealByDeal_SeparateSheets")))

            End If

            ' These are set before the Merge, so the merged tables pick up the stored name,
            ' namespace, locale and case rule rather than the DataSet defaults.
            Me.DataSetName = ds.DataSetName
            ' Prefix is copied as stored. It is the XML prefix written for the namespace when this
            ' instance is serialized again.
            Me.Prefix = ds.Prefix
            ' The namespace is set before the Merge. Typed tables that kept the DataSet namespace,
            ' because their source matched it, then report the stored namespace and not the
            ' default.
            Me.Namespace = ds.Namespace
            ' Setting Locale on the DataSet also applies to tables that have not set their own.
            ' Here those are the typed tables whose source locale matched the stored DataSet
            ' locale when their constructors compared them.
            Me.Locale = ds.Locale
            ' CaseSensitive is inherited the same way as Locale. Tables that did not pin their own
            ' value compare strings in filters, sorts and lookups under the stored rule from here
            ' on.
            Me.CaseSensitive = ds.CaseSensitive
            ' The stored constraint setting is copied as it was. If it was off, the null rules on
            ' the columns are not checked after loading.
            Me.EnforceConstraints = ds.EnforceConstraints

            ' preserveChanges False lets the incoming values win. MissingSchemaAction.Add is what
            ' creates the columns on the still-empty typed tables. It also adds any schema table
            ' without a typed counterpart as a plain DataTable.
            Call Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
            ' Until this call the cached table and column fields are Nothing. It binds them to the
            ' tables and columns that the Merge just filled in.
            Call InitVars()

        Else

            ' With no stored schema, the fixed tables and columns are built in code, the same way
            ' as in the parameterless constructor.
            Call InitClass()

        End If

        ' Loads the row data into whatever tables now exist. It has to follow the schema setup
        ' above so that rows land in the typed tables.
        Call GetSerializationData(info, context)

        ' The handlers are hooked only at the end of construction, so the table adds above never
        ' reach SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf SchemaChanged

        ' Any table that the Merge added as a plain DataTable is already in Tables by now. A later
        ' removal of it still reaches SchemaChanged and rebinds the typed fields.
        AddHandler Tables.CollectionChanged, schemaChangedHandler
        ' Relations defined by the stored schema already exist at this point. Only their later
        ' removals reach SchemaChanged.
        AddHandler Relations.CollectionChanged, schemaChangedHandler

    End Sub


    ''' <summary>
    ''' Hidden from the property grid. The value can be Nothing when a loaded schema had no such
    ''' table.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Crystal_DealByDealSubReport() As Crystal_DealByDealSubReportDataTable
        Get
            ' The cached field is returned with no lookup in Tables. After a table is added by
            ' hand under this name, the property keeps returning the old value until InitVars
            ' runs.
            Return Me.tableCrystal_DealByDealSubReport
        End Get
    End Property

    ''' <summary>
    ''' Accessor for the deal table. It returns Nothing after a load whose schema lacked
    ''' Crystal_DealByDeal, and after that table is removed from Tables.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Crystal_DealByDeal() As Crystal_DealByDealDataTable
        Get
            ' The Content visibility points the designer at the table's contents.
            ' ShouldSerializeCrystal_DealByDeal returning False keeps it from writing any of them.
            Return Me.tableCrystal_DealByDeal
        End Get
    End Property

    ''' <summary>
    ''' Accessor for the sheet table, hidden from the property grid like the other two. The same
    ''' cases leave it Nothing.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Crystal_DealByDeal_SeparateSheets() As Crystal_DealByDeal_SeparateSheetsDataTable
        Get
            ' Code that indexes rows through this property, as in
            ' ds.Crystal_DealByDeal_SeparateSheets(0), needs a Nothing check first when the
            ' instance came from a stored schema or from ReadXml.
            Return Me.tableCrystal_DealByDeal_SeparateSheets
        End Get
    End Property

    ''' <summary>
    ''' Copies structure only, no rows. InitVars then points the clone's table fields at its own
    ''' tables, so its typed properties do not hand back this instance's tables.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        ' The cast relies on the base Clone creating an instance of this class. The copy carries
        ' the tables, columns and constraints, but its cached table fields cannot be relied on
        ' until InitVars below.
        Dim cln As dsTransactionsList = CType(MyBase.Clone, dsTransactionsList)

        ' Without this call, the clone's typed properties could be Nothing or could point at
        ' tables outside its own Tables. InitVars also rebinds every table's column fields on the
        ' clone.
        cln.InitVars()

        ' The declared return type is DataSet, so callers cast back to dsTransactionsList to reach
        ' the typed properties.
        Return cln
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from writing the Tables collection as code. The tables
    ''' are recreated by InitClass or from the schema.
    ''' </summary>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Returning False keeps the designer from writing the Relations collection as code.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Replaces the entire content from XML. Reset drops every table first, so a table the XML
    ''' lacks stays absent and its typed property returns Nothing after the call.
    ''' </summary>
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)

        ' After Reset the cached table fields cannot be relied on until the InitVars call at the
        ' end of this method.
        Call Me.Reset()

        ' The XML is read into a plain DataSet first. Its tables then serve as templates for the
        ' typed shells and, with their rows, as the source of the Merge.
        Dim ds As New DataSet

        ' ReadXml reads or infers the schema from the XML itself into a plain DataSet. The typed
        ' tables are then wrapped around its tables by name.
        Call ds.ReadXml(reader)

        ' The lookup is by table name. A table that appears in the XML under another name is
        ' merged as a plain DataTable, and the typed property stays Nothing.
        If (Not (ds.Tables("Crystal_DealByDealSubReport")) Is Nothing) Then

            ' Unlike on the serialization path, the scratch DataSet here holds the XML's rows as
            ' well. The shell added now stays empty until the Merge copies both columns and rows
            ' into it.
            Call Tables.Add(New Crystal_DealByDealSubReportDataTable(ds.Tables("Crystal_DealByDealSubReport")))

        End If

        ' When the XML carries no inline schema, ReadXml infers one, and inferred columns have
        ' type String. The typed getters then convert those strings through Visual Basic's runtime
        ' conversion instead of reading stored numbers, flags and dates.
        If (Not (ds.Tables("Crystal_DealByDeal")) Is Nothing) Then

            ' An inferred schema sets neither AllowDBNull False nor ReadOnly. The rules that
            ' InitClass puts on DealUC, DealTypeUC, SpecificDealUC and the read-only columns are
            ' then absent from a table built this way.
            Call Tables.Add(New Crystal_DealByDealDataTable(ds.Tables("Crystal_DealByDeal")))

        End If

        ' With an inferred schema, a table exists only if the XML holds elements for it. XML
        ' without sheet rows therefore leaves the sheet property Nothing after this method.
        If (Not (ds.Tables("Crystal_DealByDeal_SeparateSheets")) Is Nothing) Then

            Call Tables.Add(New Crystal_DealByDeal_SeparateSheetsDataTable(ds.Tables("Crystal_DealByDeal_SeparateSheets")))

        End If

        ' The name that ReadXml gave the scratch DataSet replaces dsTransactionsList. Reset does
        ' not restore the name that InitClass sets.
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        ' A plain DataSet starts with the current culture. Unless the XML's schema records a
        ' locale, the culture of the machine running this code replaces the en-US locale that
        ' InitClass would set.
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        ' The value is copied as read. On an inferred schema it is the plain DataSet default,
        ' which enforces constraints.
        Me.EnforceConstraints = ds.EnforceConstraints

        ' As in the serialization constructor, this Merge supplies the columns of the empty typed
        ' tables and overwrites with the incoming values.
        Call Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)

        ' Binds the cached fields to the tables and columns the Merge produced.
        Call InitVars()

    End Sub

    ''' <summary>
    ''' Gives XML serializers the schema of the tables as they stand now, including tables and
    ''' columns added at run time.
    ''' </summary>
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema

        ' The schema is written into memory only to be parsed straight back. This turns the live
        ' tables, including any added at run time, into an XmlSchema object.
        Dim stream As New System.IO.MemoryStream

        ' With Nothing as the encoding, XmlTextWriter writes UTF-8 and leaves the encoding
        ' attribute out of the declaration.
        Call WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))

        ' The stream is rewound because the writer left its position at the end. Reading without
        ' this would start after the schema that was just written.
        stream.Position = 0

        ' With Nothing as the validation handler, XmlSchema.Read throws on a schema error instead
        ' of reporting it to a callback.
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)

    End Function

    ''' <summary>
    ''' Looks each table up by name and casts it. A plain DataTable under one of these names makes
    ''' the cast throw InvalidCastException. A missing table leaves its field Nothing and skips its
    ''' column binding.
    ''' </summary>
    Friend Sub InitVars()

        ' Tables(name) returns Nothing when no table has that name, and CType of Nothing gives
        ' Nothing. A missing table therefore leaves the field Nothing without an exception.
        Me.tableCrystal_DealByDealSubReport = CType(Me.Tables("Crystal_DealByDealSubReport"), Crystal_DealByDealSubReportDataTable)

        If (Not (Me.tableCrystal_DealByDealSubReport) Is Nothing) Then

            ' The table's own InitVars binds its column fields, and every typed row property reads
            ' through them. Without it, a table filled by Merge would have Nothing in each of
            ' those fields.
            Call Me.tableCrystal_DealByDealSubReport.InitVars()

        End If

        ' The deal table is cast by the same rule. If this cast throws, the rebind stops here, and
        ' the sheet field keeps whatever it held before.
        Me.tableCrystal_DealByDeal = CType(Me.Tables("Crystal_DealByDeal"), Crystal_DealByDealDataTable)

        If (Not (Me.tableCrystal_DealByDeal) Is Nothing) Then

            ' Binds the deal table's column fields by name. Any column that the loaded schema
            ' lacks leaves its field Nothing.
            Call Me.tableCrystal_DealByDeal.InitVars()

        End If

        ' Bound last. A table renamed at run time drops out of this lookup, and its field turns
        ' Nothing just as after a removal.
        Me.tableCrystal_DealByDeal_SeparateSheets = CType(Me.Tables("Crystal_DealByDeal_SeparateSheets"), Crystal_DealByDeal_SeparateSheetsDataTable)

        If (Not (Me.tableCrystal_DealByDeal_SeparateSheets) Is Nothing) Then

            ' The guard is needed because calling InitVars through a Nothing field would throw
            ' NullReferenceException.
            Call Me.tableCrystal_DealByDeal_SeparateSheets.InitVars()

        End If

    End Sub

    ''' <summary>
    ''' Fixed defaults for a data set built in code. The deserialization and ReadXml paths take
    ''' these values from the stored schema instead.
    ''' </summary>
    Private Sub InitClass()

        ' This becomes the name of the root element that WriteXml writes and the data set name
        ' recorded in the schema.
        Me.DataSetName = "dsTransactionsList"
        Me.Prefix = ""
        ' Written by WriteXml and WriteXmlSchema, and inherited by each table that does not set
        ' its own namespace.
        Me.Namespace = "http://tempuri.org/dsTransactionsList.xsd"
        ' A fixed culture makes sorting, string comparison and expression parsing behave as en-US
        ' on every machine, whatever the user's regional settings.
        Me.Locale = New System.Globalization.CultureInfo("en-US")
        ' String comparisons in Select filters, sorts and lookups ignore case.
        Me.CaseSensitive = False
        ' With constraints enforced, the null rules on the columns are checked as rows are added
        ' and edited.
        Me.EnforceConstraints = True

        ' The order of these adds sets the positional order of Tables. Code that indexes Tables by
        ' number depends on it.
        Me.tableCrystal_DealByDealSubReport = New Crystal_DealByDealSubReportDataTable

        ' These adds happen before either constructor hooks SchemaChanged, so they raise
        ' CollectionChanged with no handler of this class attached.
        Call Me.Tables.Add(Me.tableCrystal_DealByDealSubReport)

        Me.tableCrystal_DealByDeal = New Crystal_DealByDealDataTable

        ' Second add, so Tables(1) is Crystal_DealByDeal in a data set built in code. On the
        ' schema paths the index depends on which of the three names were present.
        Call Me.Tables.Add(Me.tableCrystal_DealByDeal)

        Me.tableCrystal_DealByDeal_SeparateSheets = New Crystal_DealByDeal_SeparateSheetsDataTable

        ' Third and last add. On the other construction paths, tables that the Merge creates on
        ' its own come after the typed ones.
        Call Me.Tables.Add(Me.tableCrystal_DealByDeal_SeparateSheets)

    End Sub

    ''' <summary>
    ''' Found by name through the ShouldSerialize convention. It keeps the designer from writing the
    ''' typed table property, which the constructors rebuild. Renaming the property requires
    ''' renaming this method.
    ''' </summary>
    Private Function ShouldSerializeCrystal_DealByDealSubReport() As Boolean
        Return False
    End Function

    Private Function ShouldSerializeCrystal_DealByDeal() As Boolean
        ' The same rule applies to the deal-table property. Private is enough, because the
        ' designer finds these methods by reflection through their names.
        Return False
    End Function

    Private Function ShouldSerializeCrystal_DealByDeal_SeparateSheets() As Boolean
        ' Same rule for the sheet-table property.
        Return False
    End Function

    ''' <summary>
    ''' Only removals trigger a rebind, so the property of a removed table turns Nothing at once.
    ''' Adding a table does not refresh the fields; after replacing a table by hand, InitVars has to
    ''' be called.
    ''' </summary>
    Private Sub SchemaChanged( _
        ByVal sender As Object, _
        ByVal e As System.ComponentModel.CollectionChangeEventArgs)

        ' Example: removing Crystal_DealByDeal from Tables raises a Remove, InitVars sets the deal
        ' field to Nothing, and the other two fields are rebound to the same tables as before. Add
        ' and Refresh actions pass through with no rebind.
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then

            ' All three tables and their columns are rebound, not only the one removed. A removal
            ' therefore also picks up tables added by hand since the last rebind.
            Call InitVars()

        End If

    End Sub


    ''' <summary>
    ''' Handler signature for the typed row events. The event argument already carries the row cast
    ''' to its typed class.
    ''' </summary>
    Public Delegate Sub Crystal_DealByDealSubReportRowChangeEventHandler( _
        ByVal sender As Object, _
        ByVal e As Crystal_DealByDealSubReportRowChangeEvent)

    ''' <summary>
    ''' Same shape for the deal table's four typed events. e.Row is already a Crystal_DealByDealRow,
    ''' so handlers need no cast.
    ''' </summary>
    Public Delegate Sub Crystal_DealByDealRowChangeEventHandler( _
        ByVal sender As Object, _
        ByVal e As Crystal_DealByDealRowChangeEvent)

    ''' <summary>
    ''' Same shape for the sheet table. Handlers receive a Crystal_DealByDeal_SeparateSheetsRow
    ''' directly.
    ''' </summary>
    Public Delegate Sub Crystal_DealByDeal_SeparateSheetsRowChangeEventHandler( _
        ByVal sender As Object, _
        ByVal e As Crystal_DealByDeal_SeparateSheetsRowChangeEvent)


    ''' <summary>
    ''' Typed table for the commission sub-report. It implements IEnumerable so that For Each walks
    ''' Rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealSubReportDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Column fields are set by InitClass on a table built in code, and by InitVars after a
        ''' Merge or a Clone. Typed rows reach them only through the Friend column properties below.
        ''' </summary>
        Private columnDealUC As DataColumn
        Private columnWithCommissions As DataColumn
        Private columnOtherCommissions As DataColumn
        ''' <summary>
        ''' UserUCs is a String column. Together with the two Boolean commission flags and Token, it
        ''' is read-only once a row is in the table.
        ''' </summary>
        Private columnUserUCs As DataColumn
        Private columnCommissionDetailsFeeAmount As DataColumn
        Private columnCommissionDetailsFeePercent As DataColumn
        Private columnCommissionContact As DataColumn
        ''' <summary>
        ''' Token is an Integer column present in all three tables, and it is read-only in each of
        ''' them.
        ''' </summary>
        Private columnToken As DataColumn

        ''' <summary>
        ''' Builds the fixed columns. CreateInstance relies on this constructor when cloning.
        ''' </summary>
        Friend Sub New()
            ' This name must match the one the data set uses in InitVars and in both loaders.
            ' Under another name the table is never bound to the typed property.
            MyBase.New("Crystal_DealByDealSubReport")

            ' InitClass assigns each column field as it creates that column, so no InitVars call
            ' follows on this path.
            Call InitClass()

        End Sub

        ''' <summary>
        ''' Copies only table-level settings. No columns and no rows are copied; the columns come
        ''' later through Merge. InitClass is not called.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Only the name reaches the base constructor. Columns, rows and constraints of the
            ' source are not copied, and the source table itself is left unchanged.
            MyBase.New(table.TableName)

            ' CaseSensitive, Locale and Namespace are copied only when they differ from the source
            ' DataSet's. When equal, the new table inherits them from the DataSet it is added to.
            ' The source table must belong to a DataSet, because its DataSet settings are read
            ' here.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then _
                Me.CaseSensitive = table.CaseSensitive

            ' Locales are compared by name. Example: a source table locale of en-US under a
            ' DataSet locale of en-US compares equal, so nothing is copied, and the new table
            ' takes the locale of whatever DataSet it joins.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then _
                Me.Locale = table.Locale

            ' Namespace follows the same rule: only a namespace that differs from the source
            ' DataSet's is pinned on the new table.
            If (table.Namespace <> table.DataSet.Namespace) Then _
                Me.Namespace = table.Namespace

            ' Prefix, MinimumCapacity and DisplayExpression are copied whatever their values. No
            ' comparison with the DataSet is made for them.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression

        End Sub

        ''' <summary>
        ''' Same as Rows.Count, so rows marked Deleted but not yet accepted are included.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' These Friend properties give the row class access to the cached fields. Each one returns
        ''' Nothing when InitVars found no column of that name.
        ''' </summary>
        Friend ReadOnly Property DealUCColumn() As DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Friend ReadOnly Property WithCommissionsColumn() As DataColumn
            Get
                Return Me.columnWithCommissions
            End Get
        End Property

        Friend ReadOnly Property OtherCommissionsColumn() As DataColumn
            Get
                Return Me.columnOtherCommissions
            End Get
        End Property

        Friend ReadOnly Property UserUCsColumn() As DataColumn
            Get
                Return Me.columnUserUCs
            End Get
        End Property

        ''' <summary>
        ''' The sheet table also has a column of this name, but each table holds its own DataColumn
        ''' object, so these fields never point across tables.
        ''' </summary>
        Friend ReadOnly Property CommissionDetailsFeeAmountColumn() As DataColumn
            Get
                Return Me.columnCommissionDetailsFeeAmount
            End Get
        End Property

        Friend ReadOnly Property CommissionDetailsFeePercentColumn() As DataColumn
            Get
                Return Me.columnCommissionDetailsFeePercent
            End Get
        End Property

        Friend ReadOnly Property CommissionContactColumn() As DataColumn
            Get
                Return Me.columnCommissionContact
            End Get
        End Property

        ''' <summary>
        ''' Read by the row's Token getter and setter, IsTokenNull and SetTokenNull.
        ''' </summary>
        Friend ReadOnly Property TokenColumn() As DataColumn
            Get
                Return Me.columnToken
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly. Deleted but unaccepted rows count, and an index outside 0 to
        ''' Count - 1 throws.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_DealByDealSubReportRow
            Get
                ' Default property, so table(0) is the first row in Rows order. That is the order
                ' of insertion, not a sort order.
                Return CType(Me.Rows(index), Crystal_DealByDealSubReportRow)
            End Get
        End Property

        ''' <summary>
        ''' These typed events are raised from the overrides below, each after the base DataTable
        ''' event of the same kind.
        ''' </summary>
        Public Event Crystal_DealByDealSubReportRowChanged As Crystal_DealByDealSubReportRowChangeEventHandler

        ''' <summary>
        ''' Changing events fire before a change is applied. A handler that throws cancels the
        ''' change, and the exception leaves the call that made it.
        ''' </summary>
        Public Event Crystal_DealByDealSubReportRowChanging As Crystal_DealByDealSubReportRowChangeEventHandler

        ''' <summary>
        ''' Deleted fires both for Delete and for RemoveCrystal_DealByDealSubReportRow, since
        ''' Rows.Remove deletes the row before it accepts the deletion.
        ''' </summary>
        Public Event Crystal_DealByDealSubReportRowDeleted As Crystal_DealByDealSubReportRowChangeEventHandler

        Public Event Crystal_DealByDealSubReportRowDeleting As Crystal_DealByDealSubReportRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewCrystal_DealByDealSubReportRow on this table and must not be
        ''' added yet. A row that belongs to another table, or is already here, makes Rows.Add
        ''' throw.
        ''' </summary>
        Public Overloads Sub AddCrystal_DealByDealSubReportRow(ByVal row As Crystal_DealByDealSubReportRow)

            ' The AllowDBNull rule on DealUC is checked here. A row from
            ' NewCrystal_DealByDealSubReportRow whose DealUC was never set is refused while
            ' constraints are enforced.
            Call Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Builds and adds a row in one call. The value-type parameters cannot carry Nothing, so
        ''' every Integer, Boolean and Decimal column gets a real value, such as 0 or False, rather
        ''' than DBNull. A String argument of Nothing leaves its column DBNull, because ItemArray
        ''' skips Nothing entries.
        ''' </summary>
        Public Overloads Function AddCrystal_DealByDealSubReportRow( _
            ByVal DealUC As Integer, _
            ByVal WithCommissions As Boolean, _
            ByVal OtherCommissions As Boolean, _
            ByVal UserUCs As String, _
            ByVal CommissionDetailsFeeAmount As Decimal, _
            ByVal CommissionDetailsFeePercent As Decimal, _
            ByVal CommissionContact As String, _
            ByVal Token As Integer) As Crystal_DealByDealSubReportRow

            ' NewRow goes through NewRowFromBuilder, so the cast cannot fail. On a table built in
            ' code no column has a DefaultValue, so the detached row holds DBNull everywhere until
            ' ItemArray is set.
            Dim rowCrystal_DealByDealSubReportRow As Crystal_DealByDealSubReportRow = CType(Me.NewRow, Crystal_DealByDealSubReportRow)

            ' ItemArray is positional, so this order must match the column order built in
            ' InitClass. The ReadOnly columns (WithCommissions, OtherCommissions, UserUCs, Token)
            ' can be filled only because the row is still detached here. Once it is added, writes
            ' to them throw ReadOnlyException.
            rowCrystal_DealByDealSubReportRow.ItemArray = New Object() { _
                DealUC, _
                WithCommissions, _
                OtherCommissions, _
                UserUCs, _
                CommissionDetailsFeeAmount, _
                CommissionDetailsFeePercent, _
                CommissionContact, _
                Token}

            ' DealUC is always supplied by this overload, since its parameter is an Integer, so
            ' its AllowDBNull rule cannot fail here. Rows.Add raises the Changing and Changed
            ' events with action Add.
            Call Me.Rows.Add(rowCrystal_DealByDealSubReportRow)

            ' The returned row is already attached, so its read-only columns now refuse writes.
            ' Their values have to come in through this call's parameters.
            Return rowCrystal_DealByDealSubReportRow
        End Function

        ''' <summary>
        ''' Yields the rows as Object, including deleted but unaccepted ones. Changing Rows during a
        ''' For Each throws InvalidOperationException.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

            ' The enumerator walks the live collection, not a snapshot. Its items are DataRow
            ' objects, and a loop variable typed as the row class makes Visual Basic cast each
            ' one.
            Return Me.Rows.GetEnumerator

        End Function

        ''' <summary>
        ''' Copies structure only, no rows. InitVars then binds the cached column fields to the
        ''' columns the clone actually holds.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the new table through CreateInstance below, which is why this
            ' cast holds.
            Dim cln As Crystal_DealByDealSubReportDataTable = CType(MyBase.Clone, Crystal_DealByDealSubReportDataTable)

            cln.InitVars()

            ' The declared type is DataTable, so callers cast back to reach the typed members.
            Return cln
        End Function

        ''' <summary>
        ''' The base Clone and Copy create the new table through this method. Returning this class
        ''' keeps clones typed and their rows typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable

            ' This runs the Friend parameterless constructor, and with it InitClass, before the
            ' base Clone or Copy continues with the new table.
            Return New Crystal_DealByDealSubReportDataTable

        End Function

        ''' <summary>
        ''' Binds the column fields by name. A column missing from the table leaves its field
        ''' Nothing, and the matching typed row property then throws instead of returning a value.
        ''' </summary>
        Friend Sub InitVars()

            ' Columns(name) returns Nothing for a missing name instead of throwing. That is how a
            ' partial schema leaves a column field Nothing.
            Me.columnDealUC = Me.Columns("DealUC")
            Me.columnWithCommissions = Me.Columns("WithCommissions")
            Me.columnOtherCommissions = Me.Columns("OtherCommissions")
            Me.columnUserUCs = Me.Columns("UserUCs")
            Me.columnCommissionDetailsFeeAmount = Me.Columns("CommissionDetailsFeeAmount")
            Me.columnCommissionDetailsFeePercent = Me.Columns("CommissionDetailsFeePercent")
            Me.columnCommissionContact = Me.Columns("CommissionContact")
            ' The order of these assignments does not matter; only the names do. Each name must
            ' match the one that InitClass gives its column.
            Me.columnToken = Me.Columns("Token")

        End Sub

        ''' <summary>
        ''' Defines the columns and their order. Keep this in step with InitVars, the Add overload's
        ''' parameters and its ItemArray.
        ''' </summary>
        Private Sub InitClass()

            ' The Nothing argument is the expression, so the column stores values instead of
            ' computing them. MappingType.Element writes each value as a child element in XML.
            Me.columnDealUC = New DataColumn("DealUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            ' Columns.Add fixes ordinals in call order. DealUC is ordinal 0, which is why it comes
            ' first in the Add overload's ItemArray.
            Me.Columns.Add(Me.columnDealUC)

            ' WithCommissions takes ordinal 1 and OtherCommissions ordinal 2. Both are Boolean
            ' columns.
            Me.columnWithCommissions = New DataColumn("WithCommissions", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnWithCommissions)

            Me.columnOtherCommissions = New DataColumn("OtherCommissions", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnOtherCommissions)

            ' UserUCs, at ordinal 3, is the first String column in this table.
            Me.columnUserUCs = New DataColumn("UserUCs", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnUserUCs)

            ' Ordinal 4. Decimal keeps exact decimal digits, so an amount such as 0.10 is stored
            ' without binary rounding.
            Me.columnCommissionDetailsFeeAmount = New DataColumn("CommissionDetailsFeeAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionDetailsFeeAmount)

            ' Ordinal 5. The percentage is stored as given, and nothing in this class scales it
            ' between a 0 to 1 range and a 0 to 100 range.
            Me.columnCommissionDetailsFeePercent = New DataColumn("CommissionDetailsFeePercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionDetailsFeePercent)

            ' Ordinal 6, a String column.
            Me.columnCommissionContact = New DataColumn("CommissionContact", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionContact)

            ' Ordinal 7, the last column. The Add overload's final parameter and ItemArray entry
            ' map to it.
            Me.columnToken = New DataColumn("Token", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnToken)

            ' DealUC is the only column here that refuses DBNull. That is why its row property has
            ' no DBNull guard.
            Me.columnDealUC.AllowDBNull = False

            ' ReadOnly constrains only rows that are already in the table. Values are set on a
            ' detached row, through NewCrystal_DealByDealSubReportRow or the Add overload. After
            ' the add, the typed setter and SetWithCommissionsNull both throw ReadOnlyException.
            Me.columnWithCommissions.ReadOnly = True

            ' OtherCommissions follows the same read-only rule as WithCommissions.
            Me.columnOtherCommissions.ReadOnly = True

            ' UserUCs can be set or cleared only before the row joins the table.
            Me.columnUserUCs.ReadOnly = True

            ' CommissionDetailsFeeAmount, CommissionDetailsFeePercent and CommissionContact carry
            ' neither rule. They accept DBNull and can be changed at any time.
            Me.columnToken.ReadOnly = True

        End Sub

        ''' <summary>
        ''' Returns a detached row that is not yet in the table. Its ReadOnly columns can still be
        ''' set until it is passed to AddCrystal_DealByDealSubReportRow.
        ''' </summary>
        Public Function NewCrystal_DealByDealSubReportRow() As Crystal_DealByDealSubReportRow
            ' The row is not added here. Set DealUC before passing the row to
            ' AddCrystal_DealByDealSubReportRow, because that column refuses DBNull.
            Return CType(Me.NewRow, Crystal_DealByDealSubReportRow)
        End Function

        ''' <summary>
        ''' The base table calls this for every new row, so every row in this table is the typed
        ''' class. The casts in Item, NewCrystal_DealByDealSubReportRow and the event overrides
        ''' depend on it.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
            ByVal builder As DataRowBuilder) As DataRow

            ' The base DataTable supplies the builder, and the row constructor caches this table
            ' from it.
            Return New Crystal_DealByDealSubReportRow(builder)

        End Function

        ''' <summary>
        ''' This must name the class that NewRowFromBuilder creates. The base table uses it when it
        ''' builds arrays of rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(Crystal_DealByDealSubReportRow)

        End Function


        ''' <summary>
        ''' The base event is raised first, then the typed one, both for the same row and action.
        ''' The cast holds because NewRowFromBuilder only creates this row class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Changed fires after the value is applied. The typed arguments are built anew on each
            ' call from e.Row and e.Action.
            MyBase.OnRowChanged(e)
            ' RaiseEvent does nothing when no handler is attached to the typed event.
            RaiseEvent Crystal_DealByDealSubReportRowChanged(Me, New Crystal_DealByDealSubReportRowChangeEvent(CType(e.Row, Crystal_DealByDealSubReportRow), e.Action))

        End Sub

        ''' <summary>
        ''' The base handlers run first. A typed handler that throws aborts the pending change,
        ''' although plain RowChanging handlers have already seen it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' The typed Changing event receives the same DataRowAction as the base event, for
            ' example Add during Rows.Add or Change for a column write.
            RaiseEvent Crystal_DealByDealSubReportRowChanging(Me, New Crystal_DealByDealSubReportRowChangeEvent(CType(e.Row, Crystal_DealByDealSubReportRow), e.Action))

        End Sub

        ''' <summary>
        ''' At this point the row is already deleted. The typed properties read the current version,
        ''' so they throw instead of returning values. Read the needed fields in the Deleting event.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            ' For RemoveCrystal_DealByDealSubReportRow this fires with action Delete. The
            ' acceptance that follows then raises RowChanging and RowChanged with action Commit.
            RaiseEvent Crystal_DealByDealSubReportRowDeleted(Me, New Crystal_DealByDealSubReportRowChangeEvent(CType(e.Row, Crystal_DealByDealSubReportRow), e.Action))

        End Sub

        ''' <summary>
        ''' The row is still readable here, which makes this the last point to read its values
        ''' before deletion.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_DealByDealSubReportRowDeleting(Me, New Crystal_DealByDealSubReportRowChangeEvent(CType(e.Row, Crystal_DealByDealSubReportRow), e.Action))

        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the deletion at once. The row leaves with no
        ''' Deleted state and is not counted as a pending change. Calling Delete on the row instead
        ''' keeps it for change tracking. A row that is not in this table makes Remove throw.
        ''' </summary>
        Public Sub RemoveCrystal_DealByDealSubReportRow(ByVal row As Crystal_DealByDealSubReportRow)

            Call Me.Rows.Remove(row)

        End Sub

    End Class

    ''' <summary>
    ''' Typed row for the sub-report. Each property reads and writes the current version through the
    ''' column fields cached on its table.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealSubReportRow
        Inherits DataRow

        ''' <summary>
        ''' Cached once in the constructor, so each typed property reaches its column fields without
        ''' looking up Table.
        ''' </summary>
        Private tableCrystal_DealByDealSubReport As Crystal_DealByDealSubReportDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            ' The base constructor ties the row to the builder's table, so Me.Table is already set
            ' when the next line reads it.
            MyBase.New(rb)

            ' Me.Table is the table whose NewRowFromBuilder made this row, so the cast always
            ' succeeds. A row never moves to another table.
            Me.tableCrystal_DealByDealSubReport = CType(Me.Table, Crystal_DealByDealSubReportDataTable)

        End Sub

        Public Property DealUC() As Integer
            Get

                ' There is no DBNull guard, because the column refuses nulls. Should a DBNull
                ' reach it anyway, the cast throws a bare InvalidCastException instead of a
                ' StrongTypingException.
                Return CType(Me(Me.tableCrystal_DealByDealSubReport.DealUCColumn), Integer)

            End Get
            Set(ByVal Value As Integer)

                ' On an attached row, writing through the indexer raises RowChanging and
                ' RowChanged with action Change. An Integer can never be DBNull, so the
                ' AllowDBNull rule never refuses a value from this setter.
                Me(Me.tableCrystal_DealByDealSubReport.DealUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' If InitVars left WithCommissionsColumn Nothing, indexing with it throws
        ''' ArgumentNullException, which the Catch below does not convert.
        ''' </summary>
        Public Property WithCommissions() As Boolean
            Get

                ' The cast fails on DBNull with InvalidCastException. It is rethrown as
                ' StrongTypingException with the original as the inner exception. Call
                ' IsWithCommissionsNull first when the value may be absent.
                Try

                    ' CType on an Object value uses Visual Basic's runtime conversion, so a column
                    ' loaded with another type, such as String from an inferred schema, is
                    ' converted when it can be. A value that cannot be converted also throws
                    ' InvalidCastException and lands in the Catch below.
                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.WithCommissionsColumn), Boolean)

                Catch e As InvalidCastException

                    ' The original exception is kept as InnerException. IsWithCommissionsNull
                    ' tells a true DBNull apart from a failed conversion.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                ' WithCommissions is read-only. This throws ReadOnlyException once the row is in
                ' the table.
                Me(Me.tableCrystal_DealByDealSubReport.WithCommissionsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Same pattern as WithCommissions: a guarded read, and a write that is refused once the
        ''' row is attached.
        ''' </summary>
        Public Property OtherCommissions() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.OtherCommissionsColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                ' OtherCommissions is read-only. This works only on a detached row.
                Me(Me.tableCrystal_DealByDealSubReport.OtherCommissionsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' UserUCs is read-only and nullable. It can be set only on a detached row, and a DBNull
        ''' value makes this getter throw.
        ''' </summary>
        Public Property UserUCs() As String
            Get

                Try

                    ' String columns behave the same way. Visual Basic cannot convert DBNull to
                    ' String, so a null UserUCs throws StrongTypingException rather than returning
                    ' Nothing or an empty string.
                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.UserUCsColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' UserUCs is read-only. Setting it on a row already in the table throws
                ' ReadOnlyException.
                Me(Me.tableCrystal_DealByDealSubReport.UserUCsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Writable at any time and nullable. Clear it with SetCommissionDetailsFeeAmountNull and
        ''' test it with IsCommissionDetailsFeeAmountNull.
        ''' </summary>
        Public Property CommissionDetailsFeeAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeeAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                ' Decimal values are stored unchanged; no rounding or scaling happens in this
                ' class.
                Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeeAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' The percentage is read with the same guarded pattern as the amount above.
        ''' </summary>
        Public Property CommissionDetailsFeePercent() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeePercentColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                ' No range check happens here, so values such as 12.5 and 0.125 are both stored as
                ' given.
                Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeePercentColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' CommissionContact is writable and nullable. Its getter throws on DBNull instead of
        ''' returning Nothing.
        ''' </summary>
        Public Property CommissionContact() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.CommissionContactColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDealSubReport.CommissionContactColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Token is read with a guard, and its write is refused on rows already attached.
        ''' </summary>
        Public Property Token() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDealSubReport.TokenColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' Token is read-only, so this throws for rows already added.
                Me(Me.tableCrystal_DealByDealSubReport.TokenColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Tests the current version. Use this before reading WithCommissions to avoid
        ''' StrongTypingException.
        ''' </summary>
        Public Function IsWithCommissionsNull() As Boolean

            ' A True result here means the WithCommissions getter would throw
            ' StrongTypingException.
            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.WithCommissionsColumn)

        End Function

        ''' <summary>
        ''' WithCommissions is read-only. Clearing it on a row that is already in the table throws
        ''' ReadOnlyException.
        ''' </summary>
        Public Sub SetWithCommissionsNull()

            ' System.Convert.DBNull is DBNull.Value. Assigning it is how a column is cleared,
            ' because the typed setters accept only real values.
            Me(Me.tableCrystal_DealByDealSubReport.WithCommissionsColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the OtherCommissions getter would throw.
        ''' </summary>
        Public Function IsOtherCommissionsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.OtherCommissionsColumn)

        End Function

        ''' <summary>
        ''' OtherCommissions is read-only, so this works only before the row is added.
        ''' </summary>
        Public Sub SetOtherCommissionsNull()

            Me(Me.tableCrystal_DealByDealSubReport.OtherCommissionsColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the UserUCs getter would throw.
        ''' </summary>
        Public Function IsUserUCsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.UserUCsColumn)

        End Function

        ''' <summary>
        ''' UserUCs is read-only. This throws on a row already in the table.
        ''' </summary>
        Public Sub SetUserUCsNull()

            Me(Me.tableCrystal_DealByDealSubReport.UserUCsColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' There is no null test or clear for DealUC. That column refuses DBNull, so this row class
        ''' offers no pair of methods for it.
        ''' </summary>
        Public Function IsCommissionDetailsFeeAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeeAmountColumn)

        End Function

        ''' <summary>
        ''' The column is writable and nullable, so this works on attached rows and raises the
        ''' change events like any other write.
        ''' </summary>
        Public Sub SetCommissionDetailsFeeAmountNull()

            Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeeAmountColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' The null test for the percentage, paired with its getter as for the amount.
        ''' </summary>
        Public Function IsCommissionDetailsFeePercentNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeePercentColumn)

        End Function

        ''' <summary>
        ''' Clears the percentage, and it is accepted at any time.
        ''' </summary>
        Public Sub SetCommissionDetailsFeePercentNull()

            Me(Me.tableCrystal_DealByDealSubReport.CommissionDetailsFeePercentColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the CommissionContact getter would throw.
        ''' </summary>
        Public Function IsCommissionContactNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.CommissionContactColumn)

        End Function

        ''' <summary>
        ''' Accepted at any time. Afterwards the CommissionContact getter throws until a value is
        ''' set again.
        ''' </summary>
        Public Sub SetCommissionContactNull()

            Me(Me.tableCrystal_DealByDealSubReport.CommissionContactColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the Token getter would throw.
        ''' </summary>
        Public Function IsTokenNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDealSubReport.TokenColumn)

        End Function

        ''' <summary>
        ''' Token is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetTokenNull()

            Me(Me.tableCrystal_DealByDealSubReport.TokenColumn) = System.Convert.DBNull

        End Sub

    End Class

    ''' <summary>
    ''' Holds the row and the action fixed at construction. Action tells Add, Change, Delete, Commit
    ''' and the other DataRowAction cases apart.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealSubReportRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and never changed. The row is held by reference, so reading
        ''' it later shows its state at that moment, not a copy.
        ''' </summary>
        Private eventRow As Crystal_DealByDealSubReportRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' Public, so other code can build the same arguments. The table builds a new instance for
        ''' each event it raises.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_DealByDealSubReportRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action

        End Sub

        ''' <summary>
        ''' Typed access to the row, so handlers need no cast.
        ''' </summary>
        Public ReadOnly Property Row() As Crystal_DealByDealSubReportRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' For Deleted events the action is Delete, and the row's typed properties can no longer be
        ''' read.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Typed table of deal rows. It carries the financing, leasing, status and commission fields,
    ''' and For Each walks Rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Thirty-six column fields, one for each column that InitClass creates, listed in the same
        ''' order.
        ''' </summary>
        Private columnDealUC As DataColumn
        Private columnPropertyUC_FK As DataColumn
        Private columnFileNumber As DataColumn
        ''' <summary>
        ''' OnlyNumericFileNum is an Integer column beside the String FileNumber. It is read-only,
        ''' while FileNumber stays writable.
        ''' </summary>
        Private columnOnlyNumericFileNum As DataColumn
        Private columnDealType_FK As DataColumn
        Private columnDealName As DataColumn
        Private columnWithCommissions As DataColumn
        Private columnSalespersonsInitials As DataColumn
        Private columnDealTypeUC As DataColumn
        ''' <summary>
        ''' DealUC_FK is an Integer column separate from DealUC, and unlike DealUC it accepts
        ''' DBNull.
        ''' </summary>
        Private columnDealUC_FK As DataColumn
        ''' <summary>
        ''' SpecificDealUC refuses DBNull, like DealUC.
        ''' </summary>
        Private columnSpecificDealUC As DataColumn
        Private columnDealBrokerageAskingPrice As DataColumn
        Private columnStatusCode As DataColumn
        Private columnStatusUC As DataColumn
        Private columnStatusOrder As DataColumn
        Private columnStatusHistoryDateTimeEntered As DataColumn
        Private columnDealFinancingLoanAmount As DataColumn
        Private columnDealFinancingQuoteBankName As DataColumn
        ''' <summary>
        ''' Only this table has DealFinancingQuoteAmountRequested; the sheet table has no such
        ''' column.
        ''' </summary>
        Private columnDealFinancingQuoteAmountRequested As DataColumn
        Private columnDealLeasingPriceMonthly As DataColumn
        Private columnDealLeasingPricePSF As DataColumn
        Private columnDealLeasingOfferOnBehalfOf As DataColumn
        Private columnDealBrokerageBidBidder As DataColumn
        Private columnDealTypeDescription As DataColumn
        Private columnPropertyAddress As DataColumn
        Private columnPropertyClassificationIsResidential As DataColumn
        Private columnMainContact As DataColumn
        Private columnCommissionBusinessAmount As DataColumn
        Private columnCommissionFeePercent As DataColumn
        Private columnCommissionFeeDollar As DataColumn
        ''' <summary>
        ''' TotalThirdPartySplits is read-only in this table, though not in the sheet table.
        ''' </summary>
        Private columnTotalThirdPartySplits As DataColumn
        Private columnToken As DataColumn
        Private columnExpectedClosing As DataColumn
        ''' <summary>
        ''' Selected is a writable, nullable Boolean column.
        ''' </summary>
        Private columnSelected As DataColumn
        Private columnBusinessAmount As DataColumn
        ''' <summary>
        ''' Last field here. The sheet table places PropertyFileASName earlier, after
        ''' DealTypeDescription.
        ''' </summary>
        Private columnPropertyFileASName As DataColumn

        Friend Sub New()
            ' The data set's lookups use this name, and any other name leaves the typed property
            ' unbound.
            MyBase.New("Crystal_DealByDeal")

            ' Builds all 36 columns and sets their rules.
            Call InitClass()

        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns or rows, and expects a table that belongs
        ''' to a DataSet. Settings equal to the source DataSet's are left to be inherited.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Only the name reaches the base constructor. The columns arrive later through the
            ' Merge with MissingSchemaAction.Add.
            MyBase.New(table.TableName)

            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then _
                Me.CaseSensitive = table.CaseSensitive

            ' Example: a source table with locale en-GB in a DataSet with en-US differs, so the
            ' new table pins en-GB and keeps it in whatever DataSet it joins.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then _
                Me.Locale = table.Locale

            ' The namespace is pinned only when the source table's differs from its DataSet's.
            If (table.Namespace <> table.DataSet.Namespace) Then _
                Me.Namespace = table.Namespace

            ' Prefix, MinimumCapacity and DisplayExpression are copied without comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression

        End Sub

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Same as Rows.Count, with deleted but unaccepted rows included.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Read by the DealUC property. There is no null test for this column.
        ''' </summary>
        Friend ReadOnly Property DealUCColumn() As DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Friend ReadOnly Property PropertyUC_FKColumn() As DataColumn
            Get
                Return Me.columnPropertyUC_FK
            End Get
        End Property

        Friend ReadOnly Property FileNumberColumn() As DataColumn
            Get
                Return Me.columnFileNumber
            End Get
        End Property

        Friend ReadOnly Property OnlyNumericFileNumColumn() As DataColumn
            Get
                Return Me.columnOnlyNumericFileNum
            End Get
        End Property

        Friend ReadOnly Property DealType_FKColumn() As DataColumn
            Get
                Return Me.columnDealType_FK
            End Get
        End Property

        Friend ReadOnly Property DealNameColumn() As DataColumn
            Get
                Return Me.columnDealName
            End Get
        End Property

        Friend ReadOnly Property WithCommissionsColumn() As DataColumn
            Get
                Return Me.columnWithCommissions
            End Get
        End Property

        Friend ReadOnly Property SalespersonsInitialsColumn() As DataColumn
            Get
                Return Me.columnSalespersonsInitials
            End Get
        End Property

        ''' <summary>
        ''' Read by DealTypeUC, which has no null test because on a table built in code the column
        ''' refuses DBNull.
        ''' </summary>
        Friend ReadOnly Property DealTypeUCColumn() As DataColumn
            Get
                Return Me.columnDealTypeUC
            End Get
        End Property

        Friend ReadOnly Property DealUC_FKColumn() As DataColumn
            Get
                Return Me.columnDealUC_FK
            End Get
        End Property

        ''' <summary>
        ''' Read by SpecificDealUC, which likewise has no null test.
        ''' </summary>
        Friend ReadOnly Property SpecificDealUCColumn() As DataColumn
            Get
                Return Me.columnSpecificDealUC
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property StatusUCColumn() As DataColumn
            Get
                Return Me.columnStatusUC
            End Get
        End Property

        Friend ReadOnly Property StatusOrderColumn() As DataColumn
            Get
                Return Me.columnStatusOrder
            End Get
        End Property

        Friend ReadOnly Property StatusHistoryDateTimeEnteredColumn() As DataColumn
            Get
                Return Me.columnStatusHistoryDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property DealFinancingLoanAmountColumn() As DataColumn
            Get
                Return Me.columnDealFinancingLoanAmount
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteBankNameColumn() As DataColumn
            Get
                Return Me.columnDealFinancingQuoteBankName
            End Get
        End Property

        ''' <summary>
        ''' Accessor for the column that only this table has.
        ''' </summary>
        Friend ReadOnly Property DealFinancingQuoteAmountRequestedColumn() As DataColumn
            Get
                Return Me.columnDealFinancingQuoteAmountRequested
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceMonthlyColumn() As DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPricePSFColumn() As DataColumn
            Get
                Return Me.columnDealLeasingPricePSF
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferOnBehalfOfColumn() As DataColumn
            Get
                Return Me.columnDealLeasingOfferOnBehalfOf
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidBidderColumn() As DataColumn
            Get
                Return Me.columnDealBrokerageBidBidder
            End Get
        End Property

        Friend ReadOnly Property DealTypeDescriptionColumn() As DataColumn
            Get
                Return Me.columnDealTypeDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property

        Friend ReadOnly Property MainContactColumn() As DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Friend ReadOnly Property CommissionBusinessAmountColumn() As DataColumn
            Get
                Return Me.columnCommissionBusinessAmount
            End Get
        End Property

        Friend ReadOnly Property CommissionFeePercentColumn() As DataColumn
            Get
                Return Me.columnCommissionFeePercent
            End Get
        End Property

        Friend ReadOnly Property CommissionFeeDollarColumn() As DataColumn
            Get
                Return Me.columnCommissionFeeDollar
            End Get
        End Property

        ''' <summary>
        ''' Read by TotalThirdPartySplits and its null pair. A write through it works here only on
        ''' detached rows.
        ''' </summary>
        Friend ReadOnly Property TotalThirdPartySplitsColumn() As DataColumn
            Get
                Return Me.columnTotalThirdPartySplits
            End Get
        End Property

        Friend ReadOnly Property TokenColumn() As DataColumn
            Get
                Return Me.columnToken
            End Get
        End Property

        Friend ReadOnly Property ExpectedClosingColumn() As DataColumn
            Get
                Return Me.columnExpectedClosing
            End Get
        End Property

        Friend ReadOnly Property SelectedColumn() As DataColumn
            Get
                Return Me.columnSelected
            End Get
        End Property

        Friend ReadOnly Property BusinessAmountColumn() As DataColumn
            Get
                Return Me.columnBusinessAmount
            End Get
        End Property

        ''' <summary>
        ''' Last accessor, matching the last column.
        ''' </summary>
        Friend ReadOnly Property PropertyFileASNameColumn() As DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        ''' <summary>
        ''' Default property, with rows in Rows order, which is insertion order. The cast holds
        ''' because this table creates only Crystal_DealByDealRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_DealByDealRow
            Get
                Return CType(Me.Rows(index), Crystal_DealByDealRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised before a change applies. A handler that throws cancels the change.
        ''' </summary>
        Public Event Crystal_DealByDealRowChanging As Crystal_DealByDealRowChangeEventHandler

        ''' <summary>
        ''' Raised after a change applies, with the same action the Changing event carried.
        ''' </summary>
        Public Event Crystal_DealByDealRowChanged As Crystal_DealByDealRowChangeEventHandler

        ''' <summary>
        ''' Raised while the row's values can still be read.
        ''' </summary>
        Public Event Crystal_DealByDealRowDeleting As Crystal_DealByDealRowChangeEventHandler

        ''' <summary>
        ''' Raised after the row is marked deleted.
        ''' </summary>
        Public Event Crystal_DealByDealRowDeleted As Crystal_DealByDealRowChangeEventHandler

        ''' <summary>
        ''' DealUC, DealTypeUC and SpecificDealUC must hold values before this call, or Rows.Add
        ''' refuses the row while constraints are enforced.
        ''' </summary>
        Public Overloads Sub AddCrystal_DealByDealRow(ByVal row As Crystal_DealByDealRow)

            Call Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Builds and adds a deal row in one call. DealUC, DealTypeUC and SpecificDealUC do not
        ''' allow nulls. DealTypeUC is a String, so passing Nothing leaves it DBNull and the row is
        ''' refused on Rows.Add while constraints are enforced. A Date argument of Nothing becomes
        ''' 1/1/0001, not DBNull; call SetExpectedClosingNull or SetStatusHistoryDateTimeEnteredNull
        ''' afterwards if a null is wanted.
        ''' </summary>
        Public Overloads Function AddCrystal_DealByDealRow( _
            ByVal DealUC As Integer, _
            ByVal PropertyUC_FK As Integer, _
            ByVal FileNumber As String, _
            ByVal OnlyNumericFileNum As Integer, _
            ByVal DealType_FK As Integer, _
            ByVal DealName As String, _
            ByVal WithCommissions As Boolean, _
            ByVal SalespersonsInitials As String, _
            ByVal DealTypeUC As String, _
            ByVal DealUC_FK As Integer, _
            ByVal SpecificDealUC As Integer, _
            ByVal DealBrokerageAskingPrice As Decimal, _
            ByVal StatusCode As String, _
            ByVal StatusUC As Integer, _
            ByVal StatusOrder As Integer, _
            ByVal StatusHistoryDateTimeEntered As Date, _
            ByVal DealFinancingLoanAmount As Decimal, _
            ByVal DealFinancingQuoteBankName As String, _
            ByVal DealFinancingQuoteAmountRequested As Decimal, _
            ByVal DealLeasingPriceMonthly As Decimal, _
            ByVal DealLeasingPricePSF As Decimal, _
            ByVal DealLeasingOfferOnBehalfOf As String, _
            ByVal DealBrokerageBidBidder As String, _
            ByVal DealTypeDescription As String, _
            ByVal PropertyAddress As String, _
            ByVal PropertyClassificationIsResidential As Boolean, _
            ByVal MainContact As String, _
            ByVal CommissionBusinessAmount As Decimal, _
            ByVal CommissionFeePercent As Decimal, _
            ByVal CommissionFeeDollar As Decimal, _
            ByVal TotalThirdPartySplits As Decimal, _
            ByVal Token As Integer, _
            ByVal ExpectedClosing As Date, _
            ByVal Selected As Boolean, _
            ByVal BusinessAmount As Decimal, _
            ByVal PropertyFileASName As String) As Crystal_DealByDealRow

            ' The cast cannot fail, because NewRow goes through NewRowFromBuilder. On a table
            ' built in code every column of the new row starts as DBNull.
            Dim rowCrystal_DealByDealRow As Crystal_DealByDealRow = CType(Me.NewRow, Crystal_DealByDealRow)

            ' Positional: this order has to match InitClass exactly. Inserting a column means
            ' changing InitClass, InitVars, the parameter list and this array together. The
            ' ReadOnly columns OnlyNumericFileNum, WithCommissions, SalespersonsInitials,
            ' TotalThirdPartySplits and Token are set here while the row is still detached.
            rowCrystal_DealByDealRow.ItemArray = New Object() { _
                DealUC, _
                PropertyUC_FK, _
                FileNumber, _
                OnlyNumericFileNum, _
                DealType_FK, _
                DealName, _
                WithCommissions, _
                SalespersonsInitials, _
                DealTypeUC, _
                DealUC_FK, _
                SpecificDealUC, _
                DealBrokerageAskingPrice, _
                StatusCode, _
                StatusUC, _
                StatusOrder, _
                StatusHistoryDateTimeEntered, _
                DealFinancingLoanAmount, _
                DealFinancingQuoteBankName, _
                DealFinancingQuoteAmountRequested, _
                DealLeasingPriceMonthly, _
                DealLeasingPricePSF, _
                DealLeasingOfferOnBehalfOf, _
                DealBrokerageBidBidder, _
                DealTypeDescription, _
                PropertyAddress, _
                PropertyClassificationIsResidential, _
                MainContact, _
                CommissionBusinessAmount, _
                CommissionFeePercent, _
                CommissionFeeDollar, _
                TotalThirdPartySplits, _
                Token, _
                ExpectedClosing, _
                Selected, _
                BusinessAmount, _
                PropertyFileASName}

            ' Null rules are checked at this point. A DBNull in DealTypeUC makes the add throw,
            ' and the row stays out of the table.
            Call Me.Rows.Add(rowCrystal_DealByDealRow)

            ' The row is returned attached, so its five read-only columns now refuse writes.
            Return rowCrystal_DealByDealRow
        End Function

        ''' <summary>
        ''' Yields rows as Object, deleted but unaccepted ones included. Modifying Rows inside the
        ''' loop throws.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

            ' A live enumerator. A loop variable typed as Crystal_DealByDealRow makes Visual Basic
            ' cast each item.
            Return Me.Rows.GetEnumerator

        End Function

        ''' <summary>
        ''' Copies structure only, no rows. The column fields are rebound by name on the clone.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the copy through CreateInstance below, so this cast holds.
            Dim cln As Crystal_DealByDealDataTable = CType(MyBase.Clone, Crystal_DealByDealDataTable)

            cln.InitVars()

            ' Returned as DataTable, so callers cast it back.
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable

            ' Runs the Friend constructor, and with it InitClass, for the new table.
            Return New Crystal_DealByDealDataTable

        End Function

        ''' <summary>
        ''' Column fields are bound by name. A column missing from a schema-built table leaves its
        ''' field Nothing, and its typed property throws.
        ''' </summary>
        Friend Sub InitVars()

            ' Columns(name) gives Nothing for a missing name instead of throwing.
            Me.columnDealUC = Me.Columns("DealUC")
            Me.columnPropertyUC_FK = Me.Columns("PropertyUC_FK")
            Me.columnFileNumber = Me.Columns("FileNumber")
            Me.columnOnlyNumericFileNum = Me.Columns("OnlyNumericFileNum")
            Me.columnDealType_FK = Me.Columns("DealType_FK")
            Me.columnDealName = Me.Columns("DealName")
            Me.columnWithCommissions = Me.Columns("WithCommissions")
            Me.columnSalespersonsInitials = Me.Columns("SalespersonsInitials")
            ' If the schema lacks DealTypeUC, this field is Nothing, and the DealTypeUC property
            ' throws ArgumentNullException when used.
            Me.columnDealTypeUC = Me.Columns("DealTypeUC")
            Me.columnDealUC_FK = Me.Columns("DealUC_FK")
            Me.columnSpecificDealUC = Me.Columns("SpecificDealUC")
            Me.columnDealBrokerageAskingPrice = Me.Columns("DealBrokerageAskingPrice")
            Me.columnStatusCode = Me.Columns("StatusCode")
            Me.columnStatusUC = Me.Columns("StatusUC")
            Me.columnStatusOrder = Me.Columns("StatusOrder")
            ' Bound by name like the rest. The order mirrors InitClass, but only the names matter.
            Me.columnStatusHistoryDateTimeEntered = Me.Columns("StatusHistoryDateTimeEntered")
            Me.columnDealFinancingLoanAmount = Me.Columns("DealFinancingLoanAmount")
            Me.columnDealFinancingQuoteBankName = Me.Columns("DealFinancingQuoteBankName")
            Me.columnDealFinancingQuoteAmountRequested = Me.Columns("DealFinancingQuoteAmountRequested")
            Me.columnDealLeasingPriceMonthly = Me.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPricePSF = Me.Columns("DealLeasingPricePSF")
            Me.columnDealLeasingOfferOnBehalfOf = Me.Columns("DealLeasingOfferOnBehalfOf")
            Me.columnDealBrokerageBidBidder = Me.Columns("DealBrokerageBidBidder")
            Me.columnDealTypeDescription = Me.Columns("DealTypeDescription")
            Me.columnPropertyAddress = Me.Columns("PropertyAddress")
            Me.columnPropertyClassificationIsResidential = Me.Columns("PropertyClassificationIsResidential")
            Me.columnMainContact = Me.Columns("MainContact")
            Me.columnCommissionBusinessAmount = Me.Columns("CommissionBusinessAmount")
            Me.columnCommissionFeePercent = Me.Columns("CommissionFeePercent")
            Me.columnCommissionFeeDollar = Me.Columns("CommissionFeeDollar")
            Me.columnTotalThirdPartySplits = Me.Columns("TotalThirdPartySplits")
            Me.columnToken = Me.Columns("Token")
            Me.columnExpectedClosing = Me.Columns("ExpectedClosing")
            Me.columnSelected = Me.Columns("Selected")
            Me.columnBusinessAmount = Me.Columns("BusinessAmount")
            ' Last binding. A column added to InitClass needs a line here too, or a table built
            ' from a schema leaves it unbound.
            Me.columnPropertyFileASName = Me.Columns("PropertyFileASName")

        End Sub

        ''' <summary>
        ''' Defines the 36 columns in the order that the Add overload's ItemArray and parameter list
        ''' rely on.
        ''' </summary>
        Private Sub InitClass()

            ' Ordinal 0. The Nothing argument is the expression, so values are stored, not
            ' computed, and MappingType.Element writes each value as a child element in XML.
            Me.columnDealUC = New DataColumn("DealUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealUC)

            Me.columnPropertyUC_FK = New DataColumn("PropertyUC_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyUC_FK)

            Me.columnFileNumber = New DataColumn("FileNumber", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnFileNumber)

            ' Ordinal 3, an Integer column marked read-only, next to the String FileNumber at
            ' ordinal 2.
            Me.columnOnlyNumericFileNum = New DataColumn("OnlyNumericFileNum", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnOnlyNumericFileNum)

            Me.columnDealType_FK = New DataColumn("DealType_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealType_FK)

            Me.columnDealName = New DataColumn("DealName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealName)

            Me.columnWithCommissions = New DataColumn("WithCommissions", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnWithCommissions)

            Me.columnSalespersonsInitials = New DataColumn("SalespersonsInitials", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSalespersonsInitials)

            ' Ordinal 8 here. The sheet table places DealTypeUC at ordinal 10, after Deleted and
            ' SortBy, so ItemArray positions do not carry over between the two tables.
            Me.columnDealTypeUC = New DataColumn("DealTypeUC", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealTypeUC)

            Me.columnDealUC_FK = New DataColumn("DealUC_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealUC_FK)

            ' Ordinal 10, an Integer column that refuses DBNull.
            Me.columnSpecificDealUC = New DataColumn("SpecificDealUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSpecificDealUC)

            Me.columnDealBrokerageAskingPrice = New DataColumn("DealBrokerageAskingPrice", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealBrokerageAskingPrice)

            Me.columnStatusCode = New DataColumn("StatusCode", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusCode)

            Me.columnStatusUC = New DataColumn("StatusUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusUC)

            Me.columnStatusOrder = New DataColumn("StatusOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusOrder)

            ' Ordinal 15. It is one of two DateTime columns; ExpectedClosing at ordinal 32 is the
            ' other.
            Me.columnStatusHistoryDateTimeEntered = New DataColumn("StatusHistoryDateTimeEntered", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusHistoryDateTimeEntered)

            Me.columnDealFinancingLoanAmount = New DataColumn("DealFinancingLoanAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealFinancingLoanAmount)

            Me.columnDealFinancingQuoteBankName = New DataColumn("DealFinancingQuoteBankName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealFinancingQuoteBankName)

            ' Ordinal 18, the column that the sheet table does not have. From here on, ordinals in
            ' the two tables no longer line up.
            Me.columnDealFinancingQuoteAmountRequested = New DataColumn("DealFinancingQuoteAmountRequested", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealFinancingQuoteAmountRequested)

            Me.columnDealLeasingPriceMonthly = New DataColumn("DealLeasingPriceMonthly", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingPriceMonthly)

            Me.columnDealLeasingPricePSF = New DataColumn("DealLeasingPricePSF", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingPricePSF)

            Me.columnDealLeasingOfferOnBehalfOf = New DataColumn("DealLeasingOfferOnBehalfOf", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingOfferOnBehalfOf)

            Me.columnDealBrokerageBidBidder = New DataColumn("DealBrokerageBidBidder", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealBrokerageBidBidder)

            Me.columnDealTypeDescription = New DataColumn("DealTypeDescription", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealTypeDescription)

            Me.columnPropertyAddress = New DataColumn("PropertyAddress", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyAddress)

            ' Ordinal 25, a Boolean column that stays writable and nullable.
            Me.columnPropertyClassificationIsResidential = New DataColumn("PropertyClassificationIsResidential", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyClassificationIsResidential)

            Me.columnMainContact = New DataColumn("MainContact", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnMainContact)

            Me.columnCommissionBusinessAmount = New DataColumn("CommissionBusinessAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionBusinessAmount)

            Me.columnCommissionFeePercent = New DataColumn("CommissionFeePercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionFeePercent)

            Me.columnCommissionFeeDollar = New DataColumn("CommissionFeeDollar", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionFeeDollar)

            ' Ordinal 30. It is marked read-only below, unlike the same column in the sheet table.
            Me.columnTotalThirdPartySplits = New DataColumn("TotalThirdPartySplits", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnTotalThirdPartySplits)

            ' Ordinal 31, the Token column.
            Me.columnToken = New DataColumn("Token", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnToken)

            Me.columnExpectedClosing = New DataColumn("ExpectedClosing", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnExpectedClosing)

            ' Ordinal 33, a writable Boolean column.
            Me.columnSelected = New DataColumn("Selected", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSelected)

            Me.columnBusinessAmount = New DataColumn("BusinessAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnBusinessAmount)

            ' Ordinal 35, the last column and the last ItemArray entry.
            Me.columnPropertyFileASName = New DataColumn("PropertyFileASName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyFileASName)

            ' DealUC, DealTypeUC and SpecificDealUC refuse DBNull. Their row properties therefore
            ' read without a DBNull guard.
            Me.columnDealUC.AllowDBNull = False

            ' From here on, ReadOnly columns accept values only while a row is detached. Once the
            ' row is added, the typed setters and the matching SetXNull methods throw
            ' ReadOnlyException.
            Me.columnOnlyNumericFileNum.ReadOnly = True

            ' WithCommissions is read-only here, as in the other two tables.
            Me.columnWithCommissions.ReadOnly = True

            ' SalespersonsInitials is a String column that is read-only once a row is added.
            Me.columnSalespersonsInitials.ReadOnly = True

            ' DealTypeUC is a String key, so it is the one null-refusing column that an Add
            ' overload caller can leave DBNull by passing Nothing.
            Me.columnDealTypeUC.AllowDBNull = False

            ' The Add overload always supplies SpecificDealUC, because its parameter is an
            ' Integer.
            Me.columnSpecificDealUC.AllowDBNull = False

            ' In this table TotalThirdPartySplits is read-only. In
            ' Crystal_DealByDeal_SeparateSheets the same column stays writable.
            Me.columnTotalThirdPartySplits.ReadOnly = True

            ' This completes the five read-only columns: OnlyNumericFileNum, WithCommissions,
            ' SalespersonsInitials, TotalThirdPartySplits and Token.
            Me.columnToken.ReadOnly = True

        End Sub

        Public Function NewCrystal_DealByDealRow() As Crystal_DealByDealRow
            ' Returns a detached row. Set DealUC, DealTypeUC and SpecificDealUC before passing it
            ' to AddCrystal_DealByDealRow.
            Return CType(Me.NewRow, Crystal_DealByDealRow)
        End Function

        ''' <summary>
        ''' Every row of this table is created here, so casts to Crystal_DealByDealRow elsewhere
        ''' cannot fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
            ByVal builder As DataRowBuilder) As DataRow

            ' The base table supplies the builder, and the row caches this table from it.
            Return New Crystal_DealByDealRow(builder)

        End Function

        Protected Overrides Function GetRowType() As System.Type

            ' This must name the class that NewRowFromBuilder creates.
            Return GetType(Crystal_DealByDealRow)

        End Function


        ''' <summary>
        ''' Plain RowChanged handlers run before the typed event. Both receive the same row and
        ''' DataRowAction.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' RaiseEvent does nothing when no handler is attached.
            RaiseEvent Crystal_DealByDealRowChanged(Me, New Crystal_DealByDealRowChangeEvent(CType(e.Row, Crystal_DealByDealRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Base RowChanging handlers run first. A typed handler that throws cancels the change
            ' after they have already seen it.
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_DealByDealRowChanging(Me, New Crystal_DealByDealRowChangeEvent(CType(e.Row, Crystal_DealByDealRow), e.Action))

        End Sub

        ''' <summary>
        ''' The row is deleted by now, so the typed properties throw when read. Capture values
        ''' during Deleting instead.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_DealByDealRowDeleted(Me, New Crystal_DealByDealRowChangeEvent(CType(e.Row, Crystal_DealByDealRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Row values can still be read here. The Deleted event that follows can no longer read
            ' them.
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_DealByDealRowDeleting(Me, New Crystal_DealByDealRowChangeEvent(CType(e.Row, Crystal_DealByDealRow), e.Action))

        End Sub

        ''' <summary>
        ''' Removes the row outright, with no Deleted state left behind for change tracking.
        ''' </summary>
        Public Sub RemoveCrystal_DealByDealRow(ByVal row As Crystal_DealByDealRow)

            ' A row from another table makes Remove throw. Calling Delete on the row instead keeps
            ' it for change tracking.
            Call Me.Rows.Remove(row)

        End Sub

    End Class

    ''' <summary>
    ''' Typed row over Crystal_DealByDeal. Guarded getters turn DBNull into StrongTypingException;
    ''' pair them with the IsXNull methods.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealRow
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so that each property reaches its column fields without a
        ''' lookup.
        ''' </summary>
        Private tableCrystal_DealByDeal As Crystal_DealByDealDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)

            ' Me.Table is the table whose NewRowFromBuilder made this row, so the cast holds.
            Me.tableCrystal_DealByDeal = CType(Me.Table, Crystal_DealByDealDataTable)

        End Sub

        Public Property DealUC() As Integer
            Get

                ' The DBNull guard is omitted because DealUC refuses nulls. Any DBNull here
                ' surfaces as a plain InvalidCastException.
                Return CType(Me(Me.tableCrystal_DealByDeal.DealUCColumn), Integer)

            End Get
            Set(ByVal Value As Integer)

                ' On an attached row this raises RowChanging and RowChanged with action Change.
                Me(Me.tableCrystal_DealByDeal.DealUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Integer: DBNull makes the getter throw StrongTypingException, so test
        ''' IsPropertyUC_FKNull first.
        ''' </summary>
        Public Property PropertyUC_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.PropertyUC_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' Writable and nullable; SetPropertyUC_FKNull clears it.
                Me(Me.tableCrystal_DealByDeal.PropertyUC_FKColumn) = Value

            End Set
        End Property

        Public Property FileNumber() As String
            Get

                Try

                    ' A null FileNumber throws StrongTypingException rather than returning
                    ' Nothing. Guard reads with IsFileNumberNull.
                    Return CType(Me(Me.tableCrystal_DealByDeal.FileNumberColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' FileNumber stays writable after the row is added, unlike the read-only
                ' OnlyNumericFileNum beside it.
                Me(Me.tableCrystal_DealByDeal.FileNumberColumn) = Value

            End Set
        End Property

        Public Property OnlyNumericFileNum() As Integer
            Get

                Try

                    ' CType on an Object goes through Visual Basic's runtime conversion. A String
                    ' column from an inferred schema holding "1042" reads as 1042, and text that
                    ' cannot be converted lands in the Catch.
                    Return CType(Me(Me.tableCrystal_DealByDeal.OnlyNumericFileNumColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' OnlyNumericFileNum is read-only. This throws ReadOnlyException once the row is
                ' in the table.
                Me(Me.tableCrystal_DealByDeal.OnlyNumericFileNumColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' DealType_FK is a nullable Integer, separate from the String DealTypeUC.
        ''' </summary>
        Public Property DealType_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealType_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal.DealType_FKColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' DealName is a writable, nullable String.
        ''' </summary>
        Public Property DealName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.DealNameColumn) = Value

            End Set
        End Property

        Public Property WithCommissions() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.WithCommissionsColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                ' WithCommissions is read-only here. Writable only while the row is detached.
                Me(Me.tableCrystal_DealByDeal.WithCommissionsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' SalespersonsInitials is a read-only String. Set it through the Add overload or on a
        ''' detached row.
        ''' </summary>
        Public Property SalespersonsInitials() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.SalespersonsInitialsColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' SalespersonsInitials is read-only. This throws for rows already added.
                Me(Me.tableCrystal_DealByDeal.SalespersonsInitialsColumn) = Value

            End Set
        End Property

        Public Property DealTypeUC() As String
            Get

                ' DealTypeUC refuses nulls, so no guard is needed. Unlike the other String
                ' properties, it cannot return a StrongTypingException for DBNull.
                Return CType(Me(Me.tableCrystal_DealByDeal.DealTypeUCColumn), String)

            End Get
            Set(ByVal Value As String)

                ' Writable at any time, but the column's AllowDBNull rule refuses a DBNull
                ' assignment.
                Me(Me.tableCrystal_DealByDeal.DealTypeUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' DealUC_FK is nullable, unlike DealUC, so its getter is guarded.
        ''' </summary>
        Public Property DealUC_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealUC_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal.DealUC_FKColumn) = Value

            End Set
        End Property

        Public Property SpecificDealUC() As Integer
            Get

                ' SpecificDealUC refuses nulls, so the value is read without a DBNull guard.
                Return CType(Me(Me.tableCrystal_DealByDeal.SpecificDealUCColumn), Integer)

            End Get
            Set(ByVal Value As Integer)

                ' Writable at any time. There is no SetSpecificDealUCNull because the column
                ' refuses DBNull.
                Me(Me.tableCrystal_DealByDeal.SpecificDealUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal.
        ''' </summary>
        Public Property DealBrokerageAskingPrice() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealBrokerageAskingPriceColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.DealBrokerageAskingPriceColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' StatusCode is a nullable String; test IsStatusCodeNull before reading rows that may lack
        ''' it.
        ''' </summary>
        Public Property StatusCode() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.StatusCodeColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.StatusCodeColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' StatusUC is a nullable Integer, separate from the String StatusCode.
        ''' </summary>
        Public Property StatusUC() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.StatusUCColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal.StatusUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' StatusOrder is a nullable Integer. A DBNull value throws here and is not read as 0.
        ''' </summary>
        Public Property StatusOrder() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.StatusOrderColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal.StatusOrderColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Date read. When the column is DBNull the getter throws, so test
        ''' IsStatusHistoryDateTimeEnteredNull first.
        ''' </summary>
        Public Property StatusHistoryDateTimeEntered() As Date
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.StatusHistoryDateTimeEnteredColumn), Date)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Date)

                Me(Me.tableCrystal_DealByDeal.StatusHistoryDateTimeEnteredColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal with no range check.
        ''' </summary>
        Public Property DealFinancingLoanAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealFinancingLoanAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.DealFinancingLoanAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String that stays writable after the row is added.
        ''' </summary>
        Public Property DealFinancingQuoteBankName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteBankNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteBankNameColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' This property exists only on this row class, because the sheet table has no such column.
        ''' </summary>
        Public Property DealFinancingQuoteAmountRequested() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteAmountRequestedColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteAmountRequestedColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal. A DBNull value throws here and is not read as 0.
        ''' </summary>
        Public Property DealLeasingPriceMonthly() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealLeasingPriceMonthlyColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.DealLeasingPriceMonthlyColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal, stored as given with no scaling.
        ''' </summary>
        Public Property DealLeasingPricePSF() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealLeasingPricePSFColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.DealLeasingPricePSFColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealLeasingOfferOnBehalfOf() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealLeasingOfferOnBehalfOfColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.DealLeasingOfferOnBehalfOfColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealBrokerageBidBidder() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealBrokerageBidBidderColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.DealBrokerageBidBidderColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String, distinct from the key-like DealTypeUC, which refuses DBNull.
        ''' </summary>
        Public Property DealTypeDescription() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.DealTypeDescriptionColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.DealTypeDescriptionColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property PropertyAddress() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.PropertyAddressColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.PropertyAddressColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Boolean read. DBNull throws instead of reading as False.
        ''' </summary>
        Public Property PropertyClassificationIsResidential() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.PropertyClassificationIsResidentialColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                Me(Me.tableCrystal_DealByDeal.PropertyClassificationIsResidentialColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property MainContact() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.MainContactColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.MainContactColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal, separate from BusinessAmount at ordinal 34.
        ''' </summary>
        Public Property CommissionBusinessAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.CommissionBusinessAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.CommissionBusinessAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal percentage, stored as given.
        ''' </summary>
        Public Property CommissionFeePercent() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.CommissionFeePercentColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.CommissionFeePercentColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal, separate from the percentage above.
        ''' </summary>
        Public Property CommissionFeeDollar() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.CommissionFeeDollarColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.CommissionFeeDollarColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Read with a guard like the other Decimals, but written only while the row is detached.
        ''' </summary>
        Public Property TotalThirdPartySplits() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.TotalThirdPartySplitsColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                ' TotalThirdPartySplits is read-only in this table, so this throws for rows
                ' already added.
                Me(Me.tableCrystal_DealByDeal.TotalThirdPartySplitsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Token is read with a guard and written only on a detached row.
        ''' </summary>
        Public Property Token() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.TokenColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' Token is read-only. This works only before the row is added.
                Me(Me.tableCrystal_DealByDeal.TokenColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Date read. Test IsExpectedClosingNull when the date may be absent.
        ''' </summary>
        Public Property ExpectedClosing() As Date
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.ExpectedClosingColumn), Date)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Date)

                Me(Me.tableCrystal_DealByDeal.ExpectedClosingColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A writable Boolean. DBNull throws on read instead of reading as False.
        ''' </summary>
        Public Property Selected() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.SelectedColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                Me(Me.tableCrystal_DealByDeal.SelectedColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal.
        ''' </summary>
        Public Property BusinessAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.BusinessAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal.BusinessAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String, and the last property, matching the last column.
        ''' </summary>
        Public Property PropertyFileASName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal.PropertyFileASNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal.PropertyFileASNameColumn) = Value

            End Set
        End Property

        Public Function IsPropertyUC_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.PropertyUC_FKColumn)

        End Function

        ''' <summary>
        ''' Clears to DBNull. It is accepted on attached rows because PropertyUC_FK is writable.
        ''' </summary>
        Public Sub SetPropertyUC_FKNull()

            Me(Me.tableCrystal_DealByDeal.PropertyUC_FKColumn) = System.Convert.DBNull

        End Sub

        Public Function IsFileNumberNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.FileNumberColumn)

        End Function

        Public Sub SetFileNumberNull()

            Me(Me.tableCrystal_DealByDeal.FileNumberColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' Tests the read-only column. Its clear method works only before the row is added.
        ''' </summary>
        Public Function IsOnlyNumericFileNumNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.OnlyNumericFileNumColumn)

        End Function

        ''' <summary>
        ''' OnlyNumericFileNum is read-only, so clearing it on an attached row throws
        ''' ReadOnlyException.
        ''' </summary>
        Public Sub SetOnlyNumericFileNumNull()

            Me(Me.tableCrystal_DealByDeal.OnlyNumericFileNumColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealType_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealType_FKColumn)

        End Function

        Public Sub SetDealType_FKNull()

            Me(Me.tableCrystal_DealByDeal.DealType_FKColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealNameColumn)

        End Function

        Public Sub SetDealNameNull()

            Me(Me.tableCrystal_DealByDeal.DealNameColumn) = System.Convert.DBNull

        End Sub

        Public Function IsWithCommissionsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.WithCommissionsColumn)

        End Function

        ''' <summary>
        ''' WithCommissions is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetWithCommissionsNull()

            Me(Me.tableCrystal_DealByDeal.WithCommissionsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsSalespersonsInitialsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.SalespersonsInitialsColumn)

        End Function

        ''' <summary>
        ''' SalespersonsInitials is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetSalespersonsInitialsNull()

            Me(Me.tableCrystal_DealByDeal.SalespersonsInitialsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealUC_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealUC_FKColumn)

        End Function

        Public Sub SetDealUC_FKNull()

            Me(Me.tableCrystal_DealByDeal.DealUC_FKColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealBrokerageAskingPriceNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealBrokerageAskingPriceColumn)

        End Function

        Public Sub SetDealBrokerageAskingPriceNull()

            Me(Me.tableCrystal_DealByDeal.DealBrokerageAskingPriceColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusCodeNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.StatusCodeColumn)

        End Function

        Public Sub SetStatusCodeNull()

            Me(Me.tableCrystal_DealByDeal.StatusCodeColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusUCNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.StatusUCColumn)

        End Function

        Public Sub SetStatusUCNull()

            Me(Me.tableCrystal_DealByDeal.StatusUCColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusOrderNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.StatusOrderColumn)

        End Function

        Public Sub SetStatusOrderNull()

            Me(Me.tableCrystal_DealByDeal.StatusOrderColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusHistoryDateTimeEnteredNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.StatusHistoryDateTimeEnteredColumn)

        End Function

        ''' <summary>
        ''' Clears the date to DBNull. This is the only way to leave the column empty on a row built
        ''' by the Add overload.
        ''' </summary>
        Public Sub SetStatusHistoryDateTimeEnteredNull()

            Me(Me.tableCrystal_DealByDeal.StatusHistoryDateTimeEnteredColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealFinancingLoanAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealFinancingLoanAmountColumn)

        End Function

        Public Sub SetDealFinancingLoanAmountNull()

            Me(Me.tableCrystal_DealByDeal.DealFinancingLoanAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealFinancingQuoteBankNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealFinancingQuoteBankNameColumn)

        End Function

        Public Sub SetDealFinancingQuoteBankNameNull()

            Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteBankNameColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealFinancingQuoteAmountRequestedNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealFinancingQuoteAmountRequestedColumn)

        End Function

        Public Sub SetDealFinancingQuoteAmountRequestedNull()

            Me(Me.tableCrystal_DealByDeal.DealFinancingQuoteAmountRequestedColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingPriceMonthlyNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealLeasingPriceMonthlyColumn)

        End Function

        Public Sub SetDealLeasingPriceMonthlyNull()

            Me(Me.tableCrystal_DealByDeal.DealLeasingPriceMonthlyColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingPricePSFNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealLeasingPricePSFColumn)

        End Function

        Public Sub SetDealLeasingPricePSFNull()

            Me(Me.tableCrystal_DealByDeal.DealLeasingPricePSFColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingOfferOnBehalfOfNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealLeasingOfferOnBehalfOfColumn)

        End Function

        Public Sub SetDealLeasingOfferOnBehalfOfNull()

            Me(Me.tableCrystal_DealByDeal.DealLeasingOfferOnBehalfOfColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealBrokerageBidBidderNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealBrokerageBidBidderColumn)

        End Function

        Public Sub SetDealBrokerageBidBidderNull()

            Me(Me.tableCrystal_DealByDeal.DealBrokerageBidBidderColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealTypeDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.DealTypeDescriptionColumn)

        End Function

        Public Sub SetDealTypeDescriptionNull()

            Me(Me.tableCrystal_DealByDeal.DealTypeDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyAddressNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.PropertyAddressColumn)

        End Function

        Public Sub SetPropertyAddressNull()

            Me(Me.tableCrystal_DealByDeal.PropertyAddressColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyClassificationIsResidentialNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.PropertyClassificationIsResidentialColumn)

        End Function

        Public Sub SetPropertyClassificationIsResidentialNull()

            Me(Me.tableCrystal_DealByDeal.PropertyClassificationIsResidentialColumn) = System.Convert.DBNull

        End Sub

        Public Function IsMainContactNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.MainContactColumn)

        End Function

        Public Sub SetMainContactNull()

            Me(Me.tableCrystal_DealByDeal.MainContactColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionBusinessAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.CommissionBusinessAmountColumn)

        End Function

        Public Sub SetCommissionBusinessAmountNull()

            Me(Me.tableCrystal_DealByDeal.CommissionBusinessAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionFeePercentNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.CommissionFeePercentColumn)

        End Function

        Public Sub SetCommissionFeePercentNull()

            Me(Me.tableCrystal_DealByDeal.CommissionFeePercentColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionFeeDollarNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.CommissionFeeDollarColumn)

        End Function

        Public Sub SetCommissionFeeDollarNull()

            Me(Me.tableCrystal_DealByDeal.CommissionFeeDollarColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the TotalThirdPartySplits getter would throw.
        ''' </summary>
        Public Function IsTotalThirdPartySplitsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.TotalThirdPartySplitsColumn)

        End Function

        ''' <summary>
        ''' TotalThirdPartySplits is read-only in this table. This throws on an attached row.
        ''' </summary>
        Public Sub SetTotalThirdPartySplitsNull()

            Me(Me.tableCrystal_DealByDeal.TotalThirdPartySplitsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsTokenNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.TokenColumn)

        End Function

        ''' <summary>
        ''' Token is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetTokenNull()

            Me(Me.tableCrystal_DealByDeal.TokenColumn) = System.Convert.DBNull

        End Sub

        Public Function IsExpectedClosingNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.ExpectedClosingColumn)

        End Function

        ''' <summary>
        ''' Clears ExpectedClosing to DBNull on any row, since the column is writable.
        ''' </summary>
        Public Sub SetExpectedClosingNull()

            Me(Me.tableCrystal_DealByDeal.ExpectedClosingColumn) = System.Convert.DBNull

        End Sub

        Public Function IsSelectedNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.SelectedColumn)

        End Function

        ''' <summary>
        ''' After this, reading Selected throws StrongTypingException instead of returning False.
        ''' </summary>
        Public Sub SetSelectedNull()

            Me(Me.tableCrystal_DealByDeal.SelectedColumn) = System.Convert.DBNull

        End Sub

        Public Function IsBusinessAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.BusinessAmountColumn)

        End Function

        Public Sub SetBusinessAmountNull()

            Me(Me.tableCrystal_DealByDeal.BusinessAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyFileASNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal.PropertyFileASNameColumn)

        End Function

        ''' <summary>
        ''' Clears the last column and is accepted at any time.
        ''' </summary>
        Public Sub SetPropertyFileASNameNull()

            Me(Me.tableCrystal_DealByDeal.PropertyFileASNameColumn) = System.Convert.DBNull

        End Sub

    End Class

    ''' <summary>
    ''' Event arguments for the deal table. They hold the row and the action fixed at construction.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDealRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Held by reference, so a later read shows the row's state at that moment.
        ''' </summary>
        Private eventRow As Crystal_DealByDealRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table builds a new instance for each event it raises.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_DealByDealRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action

        End Sub

        Public ReadOnly Property Row() As Crystal_DealByDealRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction for this event, such as Add, Change, Delete or Commit.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Typed table for per-salesperson sheets. Its columns overlap Crystal_DealByDeal but are not
    ''' identical, so a row cannot be copied across by position.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDeal_SeparateSheetsDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Forty-four column fields, one for each column in InitClass, listed in the same order.
        ''' </summary>
        Private columnDealUC As DataColumn
        Private columnPropertyUC_FK As DataColumn
        Private columnFileNumber As DataColumn
        Private columnOnlyNumericFileNum As DataColumn
        Private columnDealType_FK As DataColumn
        ''' <summary>
        ''' Deleted is an ordinary Boolean column, writable and nullable.
        ''' </summary>
        Private columnDeleted As DataColumn
        Private columnDealName As DataColumn
        Private columnWithCommissions As DataColumn
        ''' <summary>
        ''' SortBy is a String column marked read-only below.
        ''' </summary>
        Private columnSortBy As DataColumn
        Private columnSalespersonsInitials As DataColumn
        Private columnDealTypeUC As DataColumn
        Private columnDealUC_FK As DataColumn
        Private columnSpecificDealUC As DataColumn
        Private columnDealBrokerageAskingPrice As DataColumn
        Private columnStatusCode As DataColumn
        Private columnStatusUC As DataColumn
        ''' <summary>
        ''' StatusDescription exists only in this table.
        ''' </summary>
        Private columnStatusDescription As DataColumn
        Private columnStatusOrder As DataColumn
        Private columnStatusHistoryDateTimeEntered As DataColumn
        Private columnDealFinancingLoanAmount As DataColumn
        Private columnDealFinancingQuoteBankName As DataColumn
        Private columnDealLeasingPriceMonthly As DataColumn
        Private columnDealLeasingPricePSF As DataColumn
        Private columnDealLeasingOfferOnBehalfOf As DataColumn
        Private columnDealBrokerageBidBidder As DataColumn
        Private columnDealTypeDescription As DataColumn
        Private columnPropertyFileASName As DataColumn
        ''' <summary>
        ''' PropertyDescription exists only in this table.
        ''' </summary>
        Private columnPropertyDescription As DataColumn
        Private columnPropertyAddress As DataColumn
        Private columnPropertyClassificationIsResidential As DataColumn
        Private columnMainContact As DataColumn
        Private columnCommissionBusinessAmount As DataColumn
        Private columnCommissionFeePercent As DataColumn
        Private columnCommissionFeeDollar As DataColumn
        ''' <summary>
        ''' The commission-detail columns also appear in the sub-report table, each as a separate
        ''' DataColumn.
        ''' </summary>
        Private columnCommissionDetailsFeeAmount As DataColumn
        Private columnCommissionDetailsFeePercent As DataColumn
        Private columnCommissionContact As DataColumn
        Private columnTotalThirdPartySplits As DataColumn
        Private columnToken As DataColumn
        Private columnExpectedClosing As DataColumn
        Private columnSelected As DataColumn
        Private columnBusinessAmount As DataColumn
        ''' <summary>
        ''' SalespersonUC is a nullable Integer; SalespersonName follows it as the last column.
        ''' </summary>
        Private columnSalespersonUC As DataColumn
        Private columnSalespersonName As DataColumn

        Friend Sub New()
            ' The data set's lookups use this name; any other name leaves the typed property
            ' unbound.
            MyBase.New("Crystal_DealByDeal_SeparateSheets")

            ' Builds all 44 columns and sets their rules.
            Call InitClass()

        End Sub

        ''' <summary>
        ''' Copies only table-level settings, not columns or rows, and expects a table that belongs
        ''' to a DataSet. The columns come from a later Merge with MissingSchemaAction.Add.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            ' Only the name reaches the base constructor. Columns come later through the Merge.
            MyBase.New(table.TableName)

            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then _
                Me.CaseSensitive = table.CaseSensitive

            ' Locales are compared by name. A matching locale is left to be inherited from the
            ' DataSet the table joins.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then _
                Me.Locale = table.Locale

            If (table.Namespace <> table.DataSet.Namespace) Then _
                Me.Namespace = table.Namespace

            ' Prefix, MinimumCapacity and DisplayExpression are copied without comparison.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression

        End Sub

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Same as Rows.Count, with deleted but unaccepted rows included.
                Return Me.Rows.Count
            End Get
        End Property

        Friend ReadOnly Property DealUCColumn() As DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Friend ReadOnly Property PropertyUC_FKColumn() As DataColumn
            Get
                Return Me.columnPropertyUC_FK
            End Get
        End Property

        Friend ReadOnly Property FileNumberColumn() As DataColumn
            Get
                Return Me.columnFileNumber
            End Get
        End Property

        Friend ReadOnly Property OnlyNumericFileNumColumn() As DataColumn
            Get
                Return Me.columnOnlyNumericFileNum
            End Get
        End Property

        Friend ReadOnly Property DealType_FKColumn() As DataColumn
            Get
                Return Me.columnDealType_FK
            End Get
        End Property

        ''' <summary>
        ''' Read by the Deleted property and its null pair.
        ''' </summary>
        Friend ReadOnly Property DeletedColumn() As DataColumn
            Get
                Return Me.columnDeleted
            End Get
        End Property

        Friend ReadOnly Property DealNameColumn() As DataColumn
            Get
                Return Me.columnDealName
            End Get
        End Property

        Friend ReadOnly Property WithCommissionsColumn() As DataColumn
            Get
                Return Me.columnWithCommissions
            End Get
        End Property

        ''' <summary>
        ''' Read by SortBy, whose setter works only on detached rows.
        ''' </summary>
        Friend ReadOnly Property SortByColumn() As DataColumn
            Get
                Return Me.columnSortBy
            End Get
        End Property

        Friend ReadOnly Property SalespersonsInitialsColumn() As DataColumn
            Get
                Return Me.columnSalespersonsInitials
            End Get
        End Property

        Friend ReadOnly Property DealTypeUCColumn() As DataColumn
            Get
                Return Me.columnDealTypeUC
            End Get
        End Property

        Friend ReadOnly Property DealUC_FKColumn() As DataColumn
            Get
                Return Me.columnDealUC_FK
            End Get
        End Property

        Friend ReadOnly Property SpecificDealUCColumn() As DataColumn
            Get
                Return Me.columnSpecificDealUC
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property StatusCodeColumn() As DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property

        Friend ReadOnly Property StatusUCColumn() As DataColumn
            Get
                Return Me.columnStatusUC
            End Get
        End Property

        ''' <summary>
        ''' Accessor for a column only this table has.
        ''' </summary>
        Friend ReadOnly Property StatusDescriptionColumn() As DataColumn
            Get
                Return Me.columnStatusDescription
            End Get
        End Property

        Friend ReadOnly Property StatusOrderColumn() As DataColumn
            Get
                Return Me.columnStatusOrder
            End Get
        End Property

        Friend ReadOnly Property StatusHistoryDateTimeEnteredColumn() As DataColumn
            Get
                Return Me.columnStatusHistoryDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property DealFinancingLoanAmountColumn() As DataColumn
            Get
                Return Me.columnDealFinancingLoanAmount
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteBankNameColumn() As DataColumn
            Get
                Return Me.columnDealFinancingQuoteBankName
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceMonthlyColumn() As DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPricePSFColumn() As DataColumn
            Get
                Return Me.columnDealLeasingPricePSF
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferOnBehalfOfColumn() As DataColumn
            Get
                Return Me.columnDealLeasingOfferOnBehalfOf
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidBidderColumn() As DataColumn
            Get
                Return Me.columnDealBrokerageBidBidder
            End Get
        End Property

        Friend ReadOnly Property DealTypeDescriptionColumn() As DataColumn
            Get
                Return Me.columnDealTypeDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyFileASNameColumn() As DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property

        Friend ReadOnly Property MainContactColumn() As DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property

        Friend ReadOnly Property CommissionBusinessAmountColumn() As DataColumn
            Get
                Return Me.columnCommissionBusinessAmount
            End Get
        End Property

        Friend ReadOnly Property CommissionFeePercentColumn() As DataColumn
            Get
                Return Me.columnCommissionFeePercent
            End Get
        End Property

        Friend ReadOnly Property CommissionFeeDollarColumn() As DataColumn
            Get
                Return Me.columnCommissionFeeDollar
            End Get
        End Property

        Friend ReadOnly Property CommissionDetailsFeeAmountColumn() As DataColumn
            Get
                Return Me.columnCommissionDetailsFeeAmount
            End Get
        End Property

        Friend ReadOnly Property CommissionDetailsFeePercentColumn() As DataColumn
            Get
                Return Me.columnCommissionDetailsFeePercent
            End Get
        End Property

        Friend ReadOnly Property CommissionContactColumn() As DataColumn
            Get
                Return Me.columnCommissionContact
            End Get
        End Property

        ''' <summary>
        ''' TotalThirdPartySplits stays writable in this table, so a write through this column works
        ''' on attached rows.
        ''' </summary>
        Friend ReadOnly Property TotalThirdPartySplitsColumn() As DataColumn
            Get
                Return Me.columnTotalThirdPartySplits
            End Get
        End Property

        Friend ReadOnly Property TokenColumn() As DataColumn
            Get
                Return Me.columnToken
            End Get
        End Property

        Friend ReadOnly Property ExpectedClosingColumn() As DataColumn
            Get
                Return Me.columnExpectedClosing
            End Get
        End Property

        Friend ReadOnly Property SelectedColumn() As DataColumn
            Get
                Return Me.columnSelected
            End Get
        End Property

        Friend ReadOnly Property BusinessAmountColumn() As DataColumn
            Get
                Return Me.columnBusinessAmount
            End Get
        End Property

        ''' <summary>
        ''' Read by SalespersonUC and its null pair.
        ''' </summary>
        Friend ReadOnly Property SalespersonUCColumn() As DataColumn
            Get
                Return Me.columnSalespersonUC
            End Get
        End Property

        Friend ReadOnly Property SalespersonNameColumn() As DataColumn
            Get
                Return Me.columnSalespersonName
            End Get
        End Property

        ''' <summary>
        ''' Default property, with rows in insertion order. The cast holds because this table
        ''' creates only the typed row class.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_DealByDeal_SeparateSheetsRow
            Get
                Return CType(Me.Rows(index), Crystal_DealByDeal_SeparateSheetsRow)
            End Get
        End Property

        ''' <summary>
        ''' Raised before a change applies; a handler that throws cancels the change.
        ''' </summary>
        Public Event Crystal_DealByDeal_SeparateSheetsRowChanging As Crystal_DealByDeal_SeparateSheetsRowChangeEventHandler

        ''' <summary>
        ''' Raised after a change applies.
        ''' </summary>
        Public Event Crystal_DealByDeal_SeparateSheetsRowChanged As Crystal_DealByDeal_SeparateSheetsRowChangeEventHandler

        ''' <summary>
        ''' Raised while the row's values can still be read.
        ''' </summary>
        Public Event Crystal_DealByDeal_SeparateSheetsRowDeleting As Crystal_DealByDeal_SeparateSheetsRowChangeEventHandler

        ''' <summary>
        ''' Raised after the row is marked deleted.
        ''' </summary>
        Public Event Crystal_DealByDeal_SeparateSheetsRowDeleted As Crystal_DealByDeal_SeparateSheetsRowChangeEventHandler

        ''' <summary>
        ''' DealUC, DealTypeUC and SpecificDealUC must hold values before this call, or the row is
        ''' refused while constraints are enforced.
        ''' </summary>
        Public Overloads Sub AddCrystal_DealByDeal_SeparateSheetsRow(ByVal row As Crystal_DealByDeal_SeparateSheetsRow)

            Call Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Builds and adds a sheet row in one call. As with the deal table, DealTypeUC must not be
        ''' Nothing, and a Date argument of Nothing is stored as 1/1/0001 rather than DBNull. This
        ''' table has no DealFinancingQuoteAmountRequested column, and it adds Deleted, SortBy,
        ''' StatusDescription, PropertyDescription, the commission-detail columns and the
        ''' salesperson columns.
        ''' </summary>
        Public Overloads Function AddCrystal_DealByDeal_SeparateSheetsRow( _
            ByVal DealUC As Integer, _
            ByVal PropertyUC_FK As Integer, _
            ByVal FileNumber As String, _
            ByVal OnlyNumericFileNum As Integer, _
            ByVal DealType_FK As Integer, _
            ByVal Deleted As Boolean, _
            ByVal DealName As String, _
            ByVal WithCommissions As Boolean, _
            ByVal SortBy As String, _
            ByVal SalespersonsInitials As String, _
            ByVal DealTypeUC As String, _
            ByVal DealUC_FK As Integer, _
            ByVal SpecificDealUC As Integer, _
            ByVal DealBrokerageAskingPrice As Decimal, _
            ByVal StatusCode As String, _
            ByVal StatusUC As Integer, _
            ByVal StatusDescription As String, _
            ByVal StatusOrder As Integer, _
            ByVal StatusHistoryDateTimeEntered As Date, _
            ByVal DealFinancingLoanAmount As Decimal, _
            ByVal DealFinancingQuoteBankName As String, _
            ByVal DealLeasingPriceMonthly As Decimal, _
            ByVal DealLeasingPricePSF As Decimal, _
            ByVal DealLeasingOfferOnBehalfOf As String, _
            ByVal DealBrokerageBidBidder As String, _
            ByVal DealTypeDescription As String, _
            ByVal PropertyFileASName As String, _
            ByVal PropertyDescription As String, _
            ByVal PropertyAddress As String, _
            ByVal PropertyClassificationIsResidential As Boolean, _
            ByVal MainContact As String, _
            ByVal CommissionBusinessAmount As Decimal, _
            ByVal CommissionFeePercent As Decimal, _
            ByVal CommissionFeeDollar As Decimal, _
            ByVal CommissionDetailsFeeAmount As Decimal, _
            ByVal CommissionDetailsFeePercent As Decimal, _
            ByVal CommissionContact As String, _
            ByVal TotalThirdPartySplits As Decimal, _
            ByVal Token As Integer, _
            ByVal ExpectedClosing As Date, _
            ByVal Selected As Boolean, _
            ByVal BusinessAmount As Decimal, _
            ByVal SalespersonUC As Integer, _
            ByVal SalespersonName As String) As Crystal_DealByDeal_SeparateSheetsRow

            ' The cast cannot fail. On a table built in code, the detached row starts with DBNull
            ' in every column.
            Dim rowCrystal_DealByDeal_SeparateSheetsRow As Crystal_DealByDeal_SeparateSheetsRow = CType(Me.NewRow, Crystal_DealByDeal_SeparateSheetsRow)

            ' Positional: this order must match InitClass exactly. The ReadOnly columns
            ' OnlyNumericFileNum, WithCommissions, SortBy, SalespersonsInitials and Token can take
            ' values only now, before the row is added.
            rowCrystal_DealByDeal_SeparateSheetsRow.ItemArray = New Object() { _
                DealUC, _
                PropertyUC_FK, _
                FileNumber, _
                OnlyNumericFileNum, _
                DealType_FK, _
                Deleted, _
                DealName, _
                WithCommissions, _
                SortBy, _
                SalespersonsInitials, _
                DealTypeUC, _
                DealUC_FK, _
                SpecificDealUC, _
                DealBrokerageAskingPrice, _
                StatusCode, _
                StatusUC, _
                StatusDescription, _
                StatusOrder, _
                StatusHistoryDateTimeEntered, _
                DealFinancingLoanAmount, _
                DealFinancingQuoteBankName, _
                DealLeasingPriceMonthly, _
                DealLeasingPricePSF, _
                DealLeasingOfferOnBehalfOf, _
                DealBrokerageBidBidder, _
                DealTypeDescription, _
                PropertyFileASName, _
                PropertyDescription, _
                PropertyAddress, _
                PropertyClassificationIsResidential, _
                MainContact, _
                CommissionBusinessAmount, _
                CommissionFeePercent, _
                CommissionFeeDollar, _
                CommissionDetailsFeeAmount, _
                CommissionDetailsFeePercent, _
                CommissionContact, _
                TotalThirdPartySplits, _
                Token, _
                ExpectedClosing, _
                Selected, _
                BusinessAmount, _
                SalespersonUC, _
                SalespersonName}

            ' AllowDBNull on DealUC, DealTypeUC and SpecificDealUC is checked here. A row failing
            ' it is refused and never enters the table.
            Call Me.Rows.Add(rowCrystal_DealByDeal_SeparateSheetsRow)

            ' The row is returned attached, so its read-only columns now refuse writes.
            Return rowCrystal_DealByDeal_SeparateSheetsRow
        End Function

        ''' <summary>
        ''' Yields rows as Object, deleted but unaccepted ones included.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

            ' A live enumerator. Changing Rows during a For Each throws InvalidOperationException.
            Return Me.Rows.GetEnumerator

        End Function

        ''' <summary>
        ''' Copies structure only, no rows. InitVars rebinds the clone's column fields.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            ' The base Clone creates the copy through CreateInstance, so this cast holds.
            Dim cln As Crystal_DealByDeal_SeparateSheetsDataTable = CType(MyBase.Clone, Crystal_DealByDeal_SeparateSheetsDataTable)

            cln.InitVars()

            ' Returned as DataTable, so callers cast it back.
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable

            ' Runs the Friend constructor, and with it InitClass, for the new table.
            Return New Crystal_DealByDeal_SeparateSheetsDataTable

        End Function

        ''' <summary>
        ''' Column fields are bound by name. Any column absent from the table leaves its field
        ''' Nothing.
        ''' </summary>
        Friend Sub InitVars()

            ' Columns(name) gives Nothing for a missing name instead of throwing.
            Me.columnDealUC = Me.Columns("DealUC")
            Me.columnPropertyUC_FK = Me.Columns("PropertyUC_FK")
            Me.columnFileNumber = Me.Columns("FileNumber")
            Me.columnOnlyNumericFileNum = Me.Columns("OnlyNumericFileNum")
            Me.columnDealType_FK = Me.Columns("DealType_FK")
            ' A schema without Deleted leaves this field Nothing, and the Deleted property then
            ' throws ArgumentNullException.
            Me.columnDeleted = Me.Columns("Deleted")
            Me.columnDealName = Me.Columns("DealName")
            Me.columnWithCommissions = Me.Columns("WithCommissions")
            ' SortBy is bound by name like the rest.
            Me.columnSortBy = Me.Columns("SortBy")
            Me.columnSalespersonsInitials = Me.Columns("SalespersonsInitials")
            Me.columnDealTypeUC = Me.Columns("DealTypeUC")
            Me.columnDealUC_FK = Me.Columns("DealUC_FK")
            Me.columnSpecificDealUC = Me.Columns("SpecificDealUC")
            Me.columnDealBrokerageAskingPrice = Me.Columns("DealBrokerageAskingPrice")
            Me.columnStatusCode = Me.Columns("StatusCode")
            Me.columnStatusUC = Me.Columns("StatusUC")
            Me.columnStatusDescription = Me.Columns("StatusDescription")
            Me.columnStatusOrder = Me.Columns("StatusOrder")
            Me.columnStatusHistoryDateTimeEntered = Me.Columns("StatusHistoryDateTimeEntered")
            Me.columnDealFinancingLoanAmount = Me.Columns("DealFinancingLoanAmount")
            Me.columnDealFinancingQuoteBankName = Me.Columns("DealFinancingQuoteBankName")
            Me.columnDealLeasingPriceMonthly = Me.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPricePSF = Me.Columns("DealLeasingPricePSF")
            Me.columnDealLeasingOfferOnBehalfOf = Me.Columns("DealLeasingOfferOnBehalfOf")
            Me.columnDealBrokerageBidBidder = Me.Columns("DealBrokerageBidBidder")
            Me.columnDealTypeDescription = Me.Columns("DealTypeDescription")
            Me.columnPropertyFileASName = Me.Columns("PropertyFileASName")
            Me.columnPropertyDescription = Me.Columns("PropertyDescription")
            Me.columnPropertyAddress = Me.Columns("PropertyAddress")
            Me.columnPropertyClassificationIsResidential = Me.Columns("PropertyClassificationIsResidential")
            Me.columnMainContact = Me.Columns("MainContact")
            Me.columnCommissionBusinessAmount = Me.Columns("CommissionBusinessAmount")
            Me.columnCommissionFeePercent = Me.Columns("CommissionFeePercent")
            Me.columnCommissionFeeDollar = Me.Columns("CommissionFeeDollar")
            Me.columnCommissionDetailsFeeAmount = Me.Columns("CommissionDetailsFeeAmount")
            Me.columnCommissionDetailsFeePercent = Me.Columns("CommissionDetailsFeePercent")
            Me.columnCommissionContact = Me.Columns("CommissionContact")
            Me.columnTotalThirdPartySplits = Me.Columns("TotalThirdPartySplits")
            Me.columnToken = Me.Columns("Token")
            Me.columnExpectedClosing = Me.Columns("ExpectedClosing")
            Me.columnSelected = Me.Columns("Selected")
            Me.columnBusinessAmount = Me.Columns("BusinessAmount")
            Me.columnSalespersonUC = Me.Columns("SalespersonUC")
            ' Last binding. A column added to InitClass needs a line here too.
            Me.columnSalespersonName = Me.Columns("SalespersonName")

        End Sub

        ''' <summary>
        ''' Defines the 44 columns in the order the Add overload's ItemArray relies on.
        ''' </summary>
        Private Sub InitClass()

            ' Ordinal 0. Values are stored, not computed, and are written as child elements in
            ' XML.
            Me.columnDealUC = New DataColumn("DealUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealUC)

            Me.columnPropertyUC_FK = New DataColumn("PropertyUC_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyUC_FK)

            Me.columnFileNumber = New DataColumn("FileNumber", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnFileNumber)

            Me.columnOnlyNumericFileNum = New DataColumn("OnlyNumericFileNum", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnOnlyNumericFileNum)

            Me.columnDealType_FK = New DataColumn("DealType_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealType_FK)

            ' Ordinal 5. Deleted shifts every later column one place compared with the deal table.
            Me.columnDeleted = New DataColumn("Deleted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDeleted)

            Me.columnDealName = New DataColumn("DealName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealName)

            Me.columnWithCommissions = New DataColumn("WithCommissions", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnWithCommissions)

            ' Ordinal 8, a String marked read-only below.
            Me.columnSortBy = New DataColumn("SortBy", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSortBy)

            Me.columnSalespersonsInitials = New DataColumn("SalespersonsInitials", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSalespersonsInitials)

            ' Ordinal 10 here, against 8 in the deal table.
            Me.columnDealTypeUC = New DataColumn("DealTypeUC", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealTypeUC)

            Me.columnDealUC_FK = New DataColumn("DealUC_FK", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealUC_FK)

            Me.columnSpecificDealUC = New DataColumn("SpecificDealUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSpecificDealUC)

            Me.columnDealBrokerageAskingPrice = New DataColumn("DealBrokerageAskingPrice", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealBrokerageAskingPrice)

            Me.columnStatusCode = New DataColumn("StatusCode", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusCode)

            Me.columnStatusUC = New DataColumn("StatusUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusUC)

            ' Ordinal 16, a column only this table has.
            Me.columnStatusDescription = New DataColumn("StatusDescription", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusDescription)

            Me.columnStatusOrder = New DataColumn("StatusOrder", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusOrder)

            Me.columnStatusHistoryDateTimeEntered = New DataColumn("StatusHistoryDateTimeEntered", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnStatusHistoryDateTimeEntered)

            Me.columnDealFinancingLoanAmount = New DataColumn("DealFinancingLoanAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealFinancingLoanAmount)

            Me.columnDealFinancingQuoteBankName = New DataColumn("DealFinancingQuoteBankName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealFinancingQuoteBankName)

            Me.columnDealLeasingPriceMonthly = New DataColumn("DealLeasingPriceMonthly", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingPriceMonthly)

            Me.columnDealLeasingPricePSF = New DataColumn("DealLeasingPricePSF", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingPricePSF)

            Me.columnDealLeasingOfferOnBehalfOf = New DataColumn("DealLeasingOfferOnBehalfOf", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealLeasingOfferOnBehalfOf)

            Me.columnDealBrokerageBidBidder = New DataColumn("DealBrokerageBidBidder", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealBrokerageBidBidder)

            Me.columnDealTypeDescription = New DataColumn("DealTypeDescription", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnDealTypeDescription)

            ' Ordinal 26 here, where the deal table has it last at ordinal 35.
            Me.columnPropertyFileASName = New DataColumn("PropertyFileASName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyFileASName)

            ' Ordinal 27, a String column only this table has.
            Me.columnPropertyDescription = New DataColumn("PropertyDescription", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyDescription)

            Me.columnPropertyAddress = New DataColumn("PropertyAddress", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyAddress)

            Me.columnPropertyClassificationIsResidential = New DataColumn("PropertyClassificationIsResidential", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnPropertyClassificationIsResidential)

            Me.columnMainContact = New DataColumn("MainContact", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnMainContact)

            Me.columnCommissionBusinessAmount = New DataColumn("CommissionBusinessAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionBusinessAmount)

            Me.columnCommissionFeePercent = New DataColumn("CommissionFeePercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionFeePercent)

            Me.columnCommissionFeeDollar = New DataColumn("CommissionFeeDollar", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionFeeDollar)

            ' Ordinals 34 and 35 hold the commission-detail amount and percent, and
            ' CommissionContact follows at 36.
            Me.columnCommissionDetailsFeeAmount = New DataColumn("CommissionDetailsFeeAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionDetailsFeeAmount)

            Me.columnCommissionDetailsFeePercent = New DataColumn("CommissionDetailsFeePercent", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionDetailsFeePercent)

            Me.columnCommissionContact = New DataColumn("CommissionContact", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnCommissionContact)

            ' Ordinal 37, with no read-only rule in this table.
            Me.columnTotalThirdPartySplits = New DataColumn("TotalThirdPartySplits", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnTotalThirdPartySplits)

            Me.columnToken = New DataColumn("Token", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnToken)

            Me.columnExpectedClosing = New DataColumn("ExpectedClosing", GetType(System.DateTime), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnExpectedClosing)

            Me.columnSelected = New DataColumn("Selected", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSelected)

            Me.columnBusinessAmount = New DataColumn("BusinessAmount", GetType(System.Decimal), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnBusinessAmount)

            ' Ordinal 42, an Integer column.
            Me.columnSalespersonUC = New DataColumn("SalespersonUC", GetType(System.Int32), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSalespersonUC)

            ' Ordinal 43, the last column and the last ItemArray entry.
            Me.columnSalespersonName = New DataColumn("SalespersonName", GetType(System.String), Nothing, System.Data.MappingType.Element)

            Me.Columns.Add(Me.columnSalespersonName)

            ' DealUC, DealTypeUC and SpecificDealUC refuse DBNull, and their row properties read
            ' without a DBNull guard.
            Me.columnDealUC.AllowDBNull = False

            ' ReadOnly columns take values only on a detached row. Once the row is in the table,
            ' their setters and SetXNull methods throw ReadOnlyException.
            Me.columnOnlyNumericFileNum.ReadOnly = True

            ' WithCommissions is read-only, as in the other two tables.
            Me.columnWithCommissions.ReadOnly = True

            ' SortBy is read-only, so a row's sort value is fixed once the row is added.
            Me.columnSortBy.ReadOnly = True

            ' SalespersonsInitials is read-only once a row is added.
            Me.columnSalespersonsInitials.ReadOnly = True

            ' DealTypeUC refuses DBNull. It is a String, so an Add overload call that passes
            ' Nothing is refused.
            Me.columnDealTypeUC.AllowDBNull = False

            ' The Add overload always supplies SpecificDealUC, because its parameter is an
            ' Integer.
            Me.columnSpecificDealUC.AllowDBNull = False

            ' This completes the read-only set: OnlyNumericFileNum, WithCommissions, SortBy,
            ' SalespersonsInitials and Token.
            Me.columnToken.ReadOnly = True

        End Sub

        Public Function NewCrystal_DealByDeal_SeparateSheetsRow() As Crystal_DealByDeal_SeparateSheetsRow
            ' Returns a detached row. Set DealUC, DealTypeUC and SpecificDealUC before adding it.
            Return CType(Me.NewRow, Crystal_DealByDeal_SeparateSheetsRow)
        End Function

        ''' <summary>
        ''' Every row of this table is created here, so casts to
        ''' Crystal_DealByDeal_SeparateSheetsRow cannot fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder( _
            ByVal builder As DataRowBuilder) As DataRow

            ' The base table supplies the builder, and the row caches this table from it.
            Return New Crystal_DealByDeal_SeparateSheetsRow(builder)

        End Function

        Protected Overrides Function GetRowType() As System.Type

            ' This must name the class that NewRowFromBuilder creates.
            Return GetType(Crystal_DealByDeal_SeparateSheetsRow)

        End Function


        ''' <summary>
        ''' Plain RowChanged handlers run before the typed event. The cast to the typed row holds
        ''' because this table creates only that class.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' RaiseEvent does nothing when no handler is attached.
            RaiseEvent Crystal_DealByDeal_SeparateSheetsRowChanged(Me, New Crystal_DealByDeal_SeparateSheetsRowChangeEvent(CType(e.Row, Crystal_DealByDeal_SeparateSheetsRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Base RowChanging handlers run first. A typed handler that throws cancels the change.
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_DealByDeal_SeparateSheetsRowChanging(Me, New Crystal_DealByDeal_SeparateSheetsRowChangeEvent(CType(e.Row, Crystal_DealByDeal_SeparateSheetsRow), e.Action))

        End Sub

        ''' <summary>
        ''' Reading typed properties of the row throws here because it is already deleted. Use the
        ''' Deleting event to read values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_DealByDeal_SeparateSheetsRowDeleted(Me, New Crystal_DealByDeal_SeparateSheetsRowChangeEvent(CType(e.Row, Crystal_DealByDeal_SeparateSheetsRow), e.Action))

        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Row values can still be read here, so capture them before Deleted fires.
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_DealByDeal_SeparateSheetsRowDeleting(Me, New Crystal_DealByDeal_SeparateSheetsRowChangeEvent(CType(e.Row, Crystal_DealByDeal_SeparateSheetsRow), e.Action))

        End Sub

        ''' <summary>
        ''' Removes the row outright, with no Deleted state left behind. Calling Delete on the row
        ''' keeps it until AcceptChanges.
        ''' </summary>
        Public Sub RemoveCrystal_DealByDeal_SeparateSheetsRow(ByVal row As Crystal_DealByDeal_SeparateSheetsRow)

            ' A row from another table makes Remove throw.
            Call Me.Rows.Remove(row)

        End Sub

    End Class

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDeal_SeparateSheetsRow
        Inherits DataRow

        ''' <summary>
        ''' Cached in the constructor so that each property reaches its column fields without a
        ''' lookup.
        ''' </summary>
        Private tableCrystal_DealByDeal_SeparateSheets As Crystal_DealByDeal_SeparateSheetsDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)

            ' Me.Table is the table whose NewRowFromBuilder made this row, so the cast holds.
            Me.tableCrystal_DealByDeal_SeparateSheets = CType(Me.Table, Crystal_DealByDeal_SeparateSheetsDataTable)

        End Sub

        ''' <summary>
        ''' Typed row over the sheet table. Apart from DealUC, DealTypeUC and SpecificDealUC, every
        ''' getter throws StrongTypingException on DBNull.
        ''' </summary>
        Public Property DealUC() As Integer
            Get

                ' DealUC refuses nulls, so it is read without a DBNull guard.
                Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealUCColumn), Integer)

            End Get
            Set(ByVal Value As Integer)

                ' On an attached row this raises RowChanging and RowChanged with action Change.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Integer; test IsPropertyUC_FKNull before reading.
        ''' </summary>
        Public Property PropertyUC_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyUC_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' Writable and nullable.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyUC_FKColumn) = Value

            End Set
        End Property

        Public Property FileNumber() As String
            Get

                Try

                    ' A null FileNumber throws StrongTypingException. Check IsFileNumberNull first
                    ' when rows may lack it.
                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.FileNumberColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' FileNumber stays writable after the row is added.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.FileNumberColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' OnlyNumericFileNum is guarded on read and read-only on write.
        ''' </summary>
        Public Property OnlyNumericFileNum() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.OnlyNumericFileNumColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' OnlyNumericFileNum is read-only. This throws once the row is in the table.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.OnlyNumericFileNumColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Integer; DBNull throws on read.
        ''' </summary>
        Public Property DealType_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealType_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealType_FKColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Deleted is an ordinary Boolean field. It is unrelated to DataRowState.Deleted: deleting
        ''' or removing a row does not set it, and setting it does not delete the row.
        ''' </summary>
        Public Property Deleted() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DeletedColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                ' Writing True changes only this column's value. On an attached row it raises
                ' RowChanging and RowChanged with action Change, not Delete.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DeletedColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealNameColumn) = Value

            End Set
        End Property

        Public Property WithCommissions() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.WithCommissionsColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                ' WithCommissions is read-only. This works only on a detached row.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.WithCommissionsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' SortBy can be set only before the row joins the table. A DBNull SortBy throws
        ''' StrongTypingException when read.
        ''' </summary>
        Public Property SortBy() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SortByColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' SortBy is read-only. This throws ReadOnlyException on a row already added.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SortByColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A read-only String. Set it through the Add overload or on a detached row.
        ''' </summary>
        Public Property SalespersonsInitials() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonsInitialsColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                ' SalespersonsInitials is read-only. This works only before the row is added.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonsInitialsColumn) = Value

            End Set
        End Property

        Public Property DealTypeUC() As String
            Get

                ' DealTypeUC refuses nulls, so it is read without a guard, as in the deal table.
                Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeUCColumn), String)

            End Get
            Set(ByVal Value As String)

                ' Writable at any time, but the column's AllowDBNull rule refuses DBNull.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Nullable, unlike DealUC, so the getter is guarded.
        ''' </summary>
        Public Property DealUC_FK() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealUC_FKColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealUC_FKColumn) = Value

            End Set
        End Property

        Public Property SpecificDealUC() As Integer
            Get

                ' SpecificDealUC refuses nulls, so it is read without a guard.
                Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SpecificDealUCColumn), Integer)

            End Get
            Set(ByVal Value As Integer)

                ' Writable at any time. It has no clear method because the column refuses DBNull.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SpecificDealUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal.
        ''' </summary>
        Public Property DealBrokerageAskingPrice() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageAskingPriceColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageAskingPriceColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String.
        ''' </summary>
        Public Property StatusCode() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusCodeColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusCodeColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Integer.
        ''' </summary>
        Public Property StatusUC() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusUCColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String that only this row class offers.
        ''' </summary>
        Public Property StatusDescription() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusDescriptionColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusDescriptionColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Integer. DBNull throws and is not read as 0.
        ''' </summary>
        Public Property StatusOrder() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusOrderColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusOrderColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Date read; test IsStatusHistoryDateTimeEnteredNull first.
        ''' </summary>
        Public Property StatusHistoryDateTimeEntered() As Date
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusHistoryDateTimeEnteredColumn), Date)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Date)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusHistoryDateTimeEnteredColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal.
        ''' </summary>
        Public Property DealFinancingLoanAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingLoanAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingLoanAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealFinancingQuoteBankName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingQuoteBankNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingQuoteBankNameColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal.
        ''' </summary>
        Public Property DealLeasingPriceMonthly() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPriceMonthlyColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPriceMonthlyColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal, stored as given.
        ''' </summary>
        Public Property DealLeasingPricePSF() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPricePSFColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPricePSFColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealLeasingOfferOnBehalfOf() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingOfferOnBehalfOfColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingOfferOnBehalfOfColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property DealBrokerageBidBidder() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageBidBidderColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageBidBidderColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String.
        ''' </summary>
        Public Property DealTypeDescription() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeDescriptionColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeDescriptionColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String, at ordinal 26 in this table.
        ''' </summary>
        Public Property PropertyFileASName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyFileASNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyFileASNameColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String that only this row class offers.
        ''' </summary>
        Public Property PropertyDescription() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyDescriptionColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyDescriptionColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property PropertyAddress() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyAddressColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyAddressColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Boolean. DBNull throws instead of reading as False.
        ''' </summary>
        Public Property PropertyClassificationIsResidential() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyClassificationIsResidentialColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyClassificationIsResidentialColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property MainContact() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.MainContactColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.MainContactColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal.
        ''' </summary>
        Public Property CommissionBusinessAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionBusinessAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionBusinessAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal percentage.
        ''' </summary>
        Public Property CommissionFeePercent() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeePercentColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeePercentColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal.
        ''' </summary>
        Public Property CommissionFeeDollar() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeeDollarColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeeDollarColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal, also found by name in the sub-report table.
        ''' </summary>
        Public Property CommissionDetailsFeeAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeeAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeeAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Decimal percentage with no range check.
        ''' </summary>
        Public Property CommissionDetailsFeePercent() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeePercentColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeePercentColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable String.
        ''' </summary>
        Public Property CommissionContact() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionContactColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionContactColumn) = Value

            End Set
        End Property

        Public Property TotalThirdPartySplits() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.TotalThirdPartySplitsColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                ' Unlike in Crystal_DealByDeal, TotalThirdPartySplits is writable here, so this
                ' setter works on rows already in the table.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.TotalThirdPartySplitsColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' Token is read with a guard and written only on a detached row.
        ''' </summary>
        Public Property Token() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.TokenColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                ' Token is read-only. This throws for rows already in the table.
                Me(Me.tableCrystal_DealByDeal_SeparateSheets.TokenColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A guarded Date read; test IsExpectedClosingNull first.
        ''' </summary>
        Public Property ExpectedClosing() As Date
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.ExpectedClosingColumn), Date)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Date)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.ExpectedClosingColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A writable Boolean. DBNull throws on read.
        ''' </summary>
        Public Property Selected() As Boolean
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SelectedColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Boolean)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SelectedColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable, writable Decimal.
        ''' </summary>
        Public Property BusinessAmount() As Decimal
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.BusinessAmountColumn), Decimal)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Decimal)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.BusinessAmountColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable Integer.
        ''' </summary>
        Public Property SalespersonUC() As Integer
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonUCColumn), Integer)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As Integer)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonUCColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A nullable String, the last property.
        ''' </summary>
        Public Property SalespersonName() As String
            Get

                Try

                    Return CType(Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonNameColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)

                End Try

            End Get
            Set(ByVal Value As String)

                Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonNameColumn) = Value

            End Set
        End Property

        ''' <summary>
        ''' A True result means the PropertyUC_FK getter would throw.
        ''' </summary>
        Public Function IsPropertyUC_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyUC_FKColumn)

        End Function

        Public Sub SetPropertyUC_FKNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyUC_FKColumn) = System.Convert.DBNull

        End Sub

        Public Function IsFileNumberNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.FileNumberColumn)

        End Function

        Public Sub SetFileNumberNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.FileNumberColumn) = System.Convert.DBNull

        End Sub

        Public Function IsOnlyNumericFileNumNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.OnlyNumericFileNumColumn)

        End Function

        ''' <summary>
        ''' OnlyNumericFileNum is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetOnlyNumericFileNumNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.OnlyNumericFileNumColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealType_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealType_FKColumn)

        End Function

        Public Sub SetDealType_FKNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealType_FKColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' Tests the ordinary Deleted column, not the row's state.
        ''' </summary>
        Public Function IsDeletedNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DeletedColumn)

        End Function

        ''' <summary>
        ''' Clears the Deleted column only. The row itself stays in the table.
        ''' </summary>
        Public Sub SetDeletedNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DeletedColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealNameColumn)

        End Function

        Public Sub SetDealNameNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealNameColumn) = System.Convert.DBNull

        End Sub

        Public Function IsWithCommissionsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.WithCommissionsColumn)

        End Function

        ''' <summary>
        ''' WithCommissions is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetWithCommissionsNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.WithCommissionsColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the SortBy getter would throw.
        ''' </summary>
        Public Function IsSortByNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.SortByColumn)

        End Function

        ''' <summary>
        ''' SortBy is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetSortByNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.SortByColumn) = System.Convert.DBNull

        End Sub

        Public Function IsSalespersonsInitialsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonsInitialsColumn)

        End Function

        ''' <summary>
        ''' SalespersonsInitials is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetSalespersonsInitialsNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonsInitialsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealUC_FKNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealUC_FKColumn)

        End Function

        Public Sub SetDealUC_FKNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealUC_FKColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealBrokerageAskingPriceNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageAskingPriceColumn)

        End Function

        Public Sub SetDealBrokerageAskingPriceNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageAskingPriceColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusCodeNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.StatusCodeColumn)

        End Function

        Public Sub SetStatusCodeNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusCodeColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusUCNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.StatusUCColumn)

        End Function

        Public Sub SetStatusUCNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusUCColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.StatusDescriptionColumn)

        End Function

        Public Sub SetStatusDescriptionNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusOrderNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.StatusOrderColumn)

        End Function

        Public Sub SetStatusOrderNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusOrderColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusHistoryDateTimeEnteredNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.StatusHistoryDateTimeEnteredColumn)

        End Function

        Public Sub SetStatusHistoryDateTimeEnteredNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.StatusHistoryDateTimeEnteredColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealFinancingLoanAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingLoanAmountColumn)

        End Function

        Public Sub SetDealFinancingLoanAmountNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingLoanAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealFinancingQuoteBankNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingQuoteBankNameColumn)

        End Function

        Public Sub SetDealFinancingQuoteBankNameNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealFinancingQuoteBankNameColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingPriceMonthlyNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPriceMonthlyColumn)

        End Function

        Public Sub SetDealLeasingPriceMonthlyNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPriceMonthlyColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingPricePSFNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPricePSFColumn)

        End Function

        Public Sub SetDealLeasingPricePSFNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingPricePSFColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealLeasingOfferOnBehalfOfNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingOfferOnBehalfOfColumn)

        End Function

        Public Sub SetDealLeasingOfferOnBehalfOfNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealLeasingOfferOnBehalfOfColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealBrokerageBidBidderNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageBidBidderColumn)

        End Function

        Public Sub SetDealBrokerageBidBidderNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealBrokerageBidBidderColumn) = System.Convert.DBNull

        End Sub

        Public Function IsDealTypeDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeDescriptionColumn)

        End Function

        Public Sub SetDealTypeDescriptionNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.DealTypeDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyFileASNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyFileASNameColumn)

        End Function

        Public Sub SetPropertyFileASNameNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyFileASNameColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyDescriptionColumn)

        End Function

        Public Sub SetPropertyDescriptionNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyAddressNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyAddressColumn)

        End Function

        Public Sub SetPropertyAddressNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyAddressColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyClassificationIsResidentialNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyClassificationIsResidentialColumn)

        End Function

        Public Sub SetPropertyClassificationIsResidentialNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.PropertyClassificationIsResidentialColumn) = System.Convert.DBNull

        End Sub

        Public Function IsMainContactNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.MainContactColumn)

        End Function

        Public Sub SetMainContactNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.MainContactColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionBusinessAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionBusinessAmountColumn)

        End Function

        Public Sub SetCommissionBusinessAmountNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionBusinessAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionFeePercentNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeePercentColumn)

        End Function

        Public Sub SetCommissionFeePercentNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeePercentColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionFeeDollarNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeeDollarColumn)

        End Function

        Public Sub SetCommissionFeeDollarNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionFeeDollarColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionDetailsFeeAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeeAmountColumn)

        End Function

        Public Sub SetCommissionDetailsFeeAmountNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeeAmountColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionDetailsFeePercentNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeePercentColumn)

        End Function

        Public Sub SetCommissionDetailsFeePercentNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionDetailsFeePercentColumn) = System.Convert.DBNull

        End Sub

        Public Function IsCommissionContactNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionContactColumn)

        End Function

        Public Sub SetCommissionContactNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.CommissionContactColumn) = System.Convert.DBNull

        End Sub

        Public Function IsTotalThirdPartySplitsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.TotalThirdPartySplitsColumn)

        End Function

        ''' <summary>
        ''' Accepted on attached rows, because TotalThirdPartySplits is writable in this table.
        ''' </summary>
        Public Sub SetTotalThirdPartySplitsNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.TotalThirdPartySplitsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsTokenNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.TokenColumn)

        End Function

        ''' <summary>
        ''' Token is read-only. This throws on an attached row.
        ''' </summary>
        Public Sub SetTokenNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.TokenColumn) = System.Convert.DBNull

        End Sub

        Public Function IsExpectedClosingNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.ExpectedClosingColumn)

        End Function

        Public Sub SetExpectedClosingNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.ExpectedClosingColumn) = System.Convert.DBNull

        End Sub

        Public Function IsSelectedNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.SelectedColumn)

        End Function

        Public Sub SetSelectedNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.SelectedColumn) = System.Convert.DBNull

        End Sub

        Public Function IsBusinessAmountNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.BusinessAmountColumn)

        End Function

        Public Sub SetBusinessAmountNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.BusinessAmountColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the SalespersonUC getter would throw.
        ''' </summary>
        Public Function IsSalespersonUCNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonUCColumn)

        End Function

        ''' <summary>
        ''' Clears SalespersonUC to DBNull on any row.
        ''' </summary>
        Public Sub SetSalespersonUCNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonUCColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' A True result means the SalespersonName getter would throw.
        ''' </summary>
        Public Function IsSalespersonNameNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonNameColumn)

        End Function

        ''' <summary>
        ''' Clears the last column and is accepted at any time.
        ''' </summary>
        Public Sub SetSalespersonNameNull()

            Me(Me.tableCrystal_DealByDeal_SeparateSheets.SalespersonNameColumn) = System.Convert.DBNull

        End Sub

    End Class

    ''' <summary>
    ''' Holds the row and the action fixed at construction. During Deleted events the row itself can
    ''' no longer be read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_DealByDeal_SeparateSheetsRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' Held by reference. A later read shows the row's state at that moment.
        ''' </summary>
        Private eventRow As Crystal_DealByDeal_SeparateSheetsRow

        Private eventAction As DataRowAction

        ''' <summary>
        ''' The table builds a new instance for each event it raises.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_DealByDeal_SeparateSheetsRow, ByVal action As DataRowAction)
            MyBase.New()

            Me.eventRow = row
            Me.eventAction = action

        End Sub

        ''' <summary>
        ''' Typed access to the row, so handlers need no cast.
        ''' </summary>
        Public ReadOnly Property Row() As Crystal_DealByDeal_SeparateSheetsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' The DataRowAction for this event, such as Add, Change, Delete or Commit.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
