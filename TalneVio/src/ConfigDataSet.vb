''' <summary>
''' The user's layout and preference file, saved by TalneVioApp as SRApp.nws: one
''' ApplicationSettings row, the view chosen in each folder (FolderViews) and the saved layout of
''' each content view (ContentViewSettings).
''' </summary>
Public Class ConfigDataSet
    Inherits DataSet

    ''' <summary>
    ''' The three tables are created once in the constructor, and the properties return these same
    ''' instances, so rows added through a property land in this DataSet's Tables collection.
    ''' </summary>
    Private mApplicationSettings As ApplicationSettingsDataTable
    Private mFolderViews As FolderViewsDataTable
    Private mContentViewSettings As ContentViewSettingsDataTable

    Public Sub New()
        MyBase.New()
        DataSetName = "ConfigDataSet"
        mApplicationSettings = New ApplicationSettingsDataTable
        mFolderViews = New FolderViewsDataTable
        mContentViewSettings = New ContentViewSettingsDataTable
        ' Adding each table to Tables makes it part of this DataSet. Each table carries the name
        ' its own constructor passes to DataTable, and that is the name under which it can be
        ' found in Tables.
        Tables.Add(mApplicationSettings)
        Tables.Add(mFolderViews)
        Tables.Add(mContentViewSettings)
    End Sub

    Public ReadOnly Property ApplicationSettings() As ApplicationSettingsDataTable
        Get
            Return mApplicationSettings
        End Get
    End Property

    Public ReadOnly Property FolderViews() As FolderViewsDataTable
        Get
            Return mFolderViews
        End Get
    End Property

    Public ReadOnly Property ContentViewSettings() As ContentViewSettingsDataTable
        Get
            Return mContentViewSettings
        End Get
    End Property

#Region "ApplicationSettings"
    ''' <summary>
    ''' The All/My choice of the contacts, properties and transactions lists (ClsAppSettings.eAllMy;
    ''' All unless the user chose My).
    ''' </summary>
    Public Class ApplicationSettingsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ApplicationSettings")
            ' DefaultValue fills the cell when a row is created with NewRow, so a new
            ' ApplicationSettings row starts with All (0) in all three columns. The columns hold
            ' Integer rather than the enum, and the row properties read them back with CInt.
            Columns.Add("ContactsAllMy", GetType(Integer)).DefaultValue = ClsAppSettings.eAllMy.All
            Columns.Add("PropertiesAllMy", GetType(Integer)).DefaultValue = ClsAppSettings.eAllMy.All
            Columns.Add("TransactionsAllMy", GetType(Integer)).DefaultValue = ClsAppSettings.eAllMy.All
        End Sub

        ''' <summary>
        ''' DataTable.NewRow builds its rows through this override, so every new row is an
        ''' ApplicationSettingsRow and can be cast to it. GetRowType reports the same class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ApplicationSettingsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ApplicationSettingsRow)
        End Function
    End Class

    Public Class ApplicationSettingsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ContactsAllMy() As Integer
            Get
                ' CInt throws on a DBNull cell, so this getter depends on the cell holding a
                ' number; rows created through NewRow get the All default.
                Return CInt(Me("ContactsAllMy"))
            End Get
            Set(ByVal Value As Integer)
                Me("ContactsAllMy") = Value
            End Set
        End Property

        Public Property PropertiesAllMy() As Integer
            Get
                Return CInt(Me("PropertiesAllMy"))
            End Get
            Set(ByVal Value As Integer)
                Me("PropertiesAllMy") = Value
            End Set
        End Property

        Public Property TransactionsAllMy() As Integer
            Get
                Return CInt(Me("TransactionsAllMy"))
            End Get
            Set(ByVal Value As Integer)
                Me("TransactionsAllMy") = Value
            End Set
        End Property
    End Class
#End Region

#Region "FolderViews"
    ''' <summary>
    ''' The view last shown in each folder, keyed by the folder's name.
    ''' </summary>
    Public Class FolderViewsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("FolderViews")
            ' As the primary key, FolderName must be unique and non-null, so adding a second row
            ' with the same folder name throws. Rows.Find in FindByFolderName searches this
            ' column.
            Dim key As DataColumn = Columns.Add("FolderName", GetType(String))
            Columns.Add("ViewName", GetType(String))
            Columns.Add("LayoutName", GetType(String))
            PrimaryKey = New DataColumn() {key}
        End Sub

        Public Function FindByFolderName(ByVal folderName As String) As FolderViewsRow
            ' Rows.Find returns Nothing when no row has this folder name, so the result must be
            ' checked before use.
            Return CType(Rows.Find(folderName), FolderViewsRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New FolderViewsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(FolderViewsRow)
        End Function
    End Class

    Public Class FolderViewsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property FolderName() As String
            Get
                ' The key column rejects null, so for a row already in the table this cell holds a
                ' string and CStr does not fail.
                Return CStr(Me("FolderName"))
            End Get
            Set(ByVal Value As String)
                Me("FolderName") = Value
            End Set
        End Property

        Public Property ViewName() As String
            Get
                ' Concatenating with "" turns a DBNull cell into an empty string instead of
                ' throwing, so a folder with no stored view reads as "".
                Return Me("ViewName") & ""
            End Get
            Set(ByVal Value As String)
                Me("ViewName") = Value
            End Set
        End Property

        Public Property LayoutName() As String
            Get
                Return Me("LayoutName") & ""
            End Get
            Set(ByVal Value As String)
                Me("LayoutName") = Value
            End Set
        End Property
    End Class
#End Region

#Region "ContentViewSettings"
    ''' <summary>
    ''' The saved layout of each content view, keyed by the view's type name.
    ''' </summary>
    Public Class ContentViewSettingsDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("ContentViewSettings")
            ' ViewName is the primary key, so each content view has at most one saved layout row,
            ' and FindByViewName searches this column.
            Dim key As DataColumn = Columns.Add("ViewName", GetType(String))
            Columns.Add("Layout", GetType(String))
            PrimaryKey = New DataColumn() {key}
        End Sub

        Public Function FindByViewName(ByVal viewName As String) As ContentViewSettingsRow
            Return CType(Rows.Find(viewName), ContentViewSettingsRow)
        End Function

        ''' <summary>
        ''' Rows.Add throws when viewName is already present, so this adds only new views; an
        ''' existing layout is changed by finding its row with FindByViewName and setting Layout.
        ''' </summary>
        Public Function AddContentViewSettingsRow(ByVal viewName As String, ByVal layout As String) As ContentViewSettingsRow
            ' NewRow goes through NewRowFromBuilder below, which is why the cast to
            ' ContentViewSettingsRow holds.
            Dim row As ContentViewSettingsRow = CType(NewRow(), ContentViewSettingsRow)
            row("ViewName") = viewName
            row("Layout") = layout
            Rows.Add(row)
            Return row
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ContentViewSettingsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(ContentViewSettingsRow)
        End Function
    End Class

    Public Class ContentViewSettingsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Layout() As String
            Get
                ' CStr throws on a DBNull cell, so IsLayoutNull is there to be checked before
                ' reading.
                Return CStr(Me("Layout"))
            End Get
            Set(ByVal Value As String)
                Me("Layout") = Value
            End Set
        End Property

        Public Function IsLayoutNull() As Boolean
            Return IsNull("Layout")
        End Function
    End Class
#End Region

End Class

''' <summary>
''' Values of the All/My list settings in ConfigDataSet.ApplicationSettings: All lists every
''' record the user may see, My only the user's own.
''' </summary>
Public Class ClsAppSettings
    ''' <summary>
    ''' These are the Integer values stored in the ApplicationSettings columns; All = 0 is their
    ''' default.
    ''' </summary>
    Public Enum eAllMy
        All = 0
        My = 1
    End Enum
End Class
