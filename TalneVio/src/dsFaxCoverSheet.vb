''' <summary>
''' The fax cover sheet's one row for rptFaxCoverSheet: the text of the cover sheet's boxes, and
''' LogoUC, the logo the report shows (its image columns come with the logo merged in).
''' </summary>
Public Class dsFaxCoverSheet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Set once by the constructor and never replaced, so the FaxCoverSheet property and
    ''' Tables("FaxCoverSheet") return the same table object, and a row added through either is the
    ''' same row.
    ''' </summary>
    Private mFaxCoverSheet As FaxCoverSheetDataTable

    Public Sub New()
        MyBase.New()
        ' DataSetName becomes the root element name when the DataSet is written as XML.
        Me.DataSetName = "dsFaxCoverSheet"
        mFaxCoverSheet = New FaxCoverSheetDataTable
        ' Add links the table to this DataSet. A DataTable can belong to only one DataSet at a
        ' time, so this instance can't also be added to another.
        Me.Tables.Add(mFaxCoverSheet)
    End Sub

    ''' <summary>
    ''' Returns the table built in the constructor; any rows a caller adds stay in it for the life
    ''' of the DataSet.
    ''' </summary>
    Public ReadOnly Property FaxCoverSheet() As FaxCoverSheetDataTable
        Get
            Return mFaxCoverSheet
        End Get
    End Property

    Public Class FaxCoverSheetDataTable
        Inherits System.Data.DataTable

        Public Sub New()
            ' The base constructor sets TableName to "FaxCoverSheet", the key
            ' Tables("FaxCoverSheet") finds it by.
            MyBase.New("FaxCoverSheet")
            ' Every column is String except LogoUC. No column gets a DefaultValue, so each field
            ' of a new row holds DBNull until it is set.
            Me.Columns.Add("FCSTo", GetType(String))
            Me.Columns.Add("FCSFax", GetType(String))
            Me.Columns.Add("FCSPhone", GetType(String))
            Me.Columns.Add("FCSRe", GetType(String))
            Me.Columns.Add("FCSFrom", GetType(String))
            Me.Columns.Add("FCSNumPages", GetType(String))
            Me.Columns.Add("FCSDate", GetType(String))
            Me.Columns.Add("FCSCC", GetType(String))
            Me.Columns.Add("FCSNotes", GetType(String))
            Me.Columns.Add("FCSUserAddress", GetType(String))
            Me.Columns.Add("FCSUserEmail", GetType(String))
            Me.Columns.Add("FCSUserPhone", GetType(String))
            Me.Columns.Add("FCSUserFax", GetType(String))
            Me.Columns.Add("FCSUrgent", GetType(String))
            Me.Columns.Add("FCSForReview", GetType(String))
            Me.Columns.Add("FCSPleaseComment", GetType(String))
            Me.Columns.Add("FCSPleaseReply", GetType(String))
            ' LogoUC is the only Integer column, and it has no typed property on the row, so it is
            ' read and set through the row's indexer by name. Assigning text that can't be
            ' converted to an Integer is refused with an ArgumentException.
            Me.Columns.Add("LogoUC", GetType(Integer))
        End Sub

        ''' <summary>
        ''' NewRow calls the NewRowFromBuilder override below, so the CType cast always succeeds.
        ''' The row comes back detached and is not in Rows until AddFaxCoverSheetRow is called.
        ''' </summary>
        Public Function NewFaxCoverSheetRow() As FaxCoverSheetRow
            Return CType(Me.NewRow, FaxCoverSheetRow)
        End Function

        Public Sub AddFaxCoverSheetRow(ByVal row As FaxCoverSheetRow)
            ' Rows.Add attaches the detached row. Adding a row that already belongs to a table
            ' throws ArgumentException.
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' DataTable.NewRow calls this, which is why every row this table creates is a
        ''' FaxCoverSheetRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New FaxCoverSheetRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            ' Names the row class the DataTable uses when it creates arrays of rows, such as the
            ' result of Select.
            Return GetType(FaxCoverSheetRow)
        End Function
    End Class

    Public Class FaxCoverSheetRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Friend, and it needs the DataRowBuilder the DataTable passes in, so rows come only from
        ''' NewRow and not from New.
        ''' </summary>
        Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property FCSTo() As String
            Get
                ' Appending "" turns DBNull into an empty string. A box never set, or set from a
                ' database null, therefore reads "" instead of throwing.
                Return Me("FCSTo") & ""
            End Get
            Set(ByVal Value As String)
                ' The value is stored as given. Each setter below follows this pattern, and each
                ' getter below maps DBNull to "" in the same way.
                Me("FCSTo") = Value
            End Set
        End Property

        Public Property FCSFax() As String
            Get
                Return Me("FCSFax") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSFax") = Value
            End Set
        End Property

        Public Property FCSPhone() As String
            Get
                Return Me("FCSPhone") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSPhone") = Value
            End Set
        End Property

        Public Property FCSRe() As String
            Get
                Return Me("FCSRe") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSRe") = Value
            End Set
        End Property

        Public Property FCSFrom() As String
            Get
                Return Me("FCSFrom") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSFrom") = Value
            End Set
        End Property

        Public Property FCSNumPages() As String
            Get
                Return Me("FCSNumPages") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSNumPages") = Value
            End Set
        End Property

        Public Property FCSDate() As String
            Get
                Return Me("FCSDate") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSDate") = Value
            End Set
        End Property

        Public Property FCSCC() As String
            Get
                Return Me("FCSCC") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSCC") = Value
            End Set
        End Property

        Public Property FCSNotes() As String
            Get
                Return Me("FCSNotes") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSNotes") = Value
            End Set
        End Property

        Public Property FCSUserAddress() As String
            Get
                Return Me("FCSUserAddress") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSUserAddress") = Value
            End Set
        End Property

        Public Property FCSUserEmail() As String
            Get
                Return Me("FCSUserEmail") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSUserEmail") = Value
            End Set
        End Property

        Public Property FCSUserPhone() As String
            Get
                Return Me("FCSUserPhone") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSUserPhone") = Value
            End Set
        End Property

        Public Property FCSUserFax() As String
            Get
                Return Me("FCSUserFax") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSUserFax") = Value
            End Set
        End Property

        Public Property FCSUrgent() As String
            Get
                Return Me("FCSUrgent") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSUrgent") = Value
            End Set
        End Property

        Public Property FCSForReview() As String
            Get
                Return Me("FCSForReview") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSForReview") = Value
            End Set
        End Property

        Public Property FCSPleaseComment() As String
            Get
                Return Me("FCSPleaseComment") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSPleaseComment") = Value
            End Set
        End Property

        Public Property FCSPleaseReply() As String
            Get
                Return Me("FCSPleaseReply") & ""
            End Get
            Set(ByVal Value As String)
                Me("FCSPleaseReply") = Value
            End Set
        End Property
    End Class
End Class
