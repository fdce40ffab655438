''' <summary>
''' The documents of one record (a contact, bid, quote, offer, ...): SetupNewControl names the
''' table, the record and the document type, RefreshGridEx lists that record's documents in the
''' grid. The record forms' designers size it through the four size properties.
''' </summary>
Public Class DocumentControl
    Inherits DataControl

    Friend WithEvents gexDocuments As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblCaption As System.Windows.Forms.Label

    ''' <summary>
    ''' Table the documents belong to; with mUniqueCode it picks the record whose documents
    ''' RefreshGridEx lists.
    ''' </summary>
    Private mTableUC As FenriLio.Enums.eTables
    Private mUniqueCode As Long
    ''' <summary>
    ''' Defaults to plain documents, so a refresh before SetupNewControl filters on eDocument.
    ''' </summary>
    Private mDocumentType As FenriLio.Enums.eDocumentTypes = FenriLio.Enums.eDocumentTypes.eDocument
    Private mDocumentRefreshAfterEmail As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblCaption = New System.Windows.Forms.Label
        Me.gexDocuments = New Janus.Windows.GridEX.GridEX
        Me.SuspendLayout()
        Me.lblCaption.Location = New System.Drawing.Point(4, 4)
        Me.lblCaption.AutoSize = True
        Me.gexDocuments.Location = New System.Drawing.Point(4, 24)
        Me.gexDocuments.Size = New System.Drawing.Size(392, 248)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.gexDocuments)
        Me.Size = New System.Drawing.Size(414, 322)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Only stores the table, record and document type and sets the caption; the grid is not loaded
    ''' until RefreshGridEx is called. Example: caption "Contact" shows "Contact Documents".
    ''' </summary>
    Public Sub SetupNewControl(ByVal tableuc As FenriLio.Enums.eTables, ByVal uniquecode As Long, ByVal documenttype As FenriLio.Enums.eDocumentTypes, ByVal caption As String)
        mTableUC = tableuc
        mUniqueCode = uniquecode
        mDocumentType = documenttype
        lblCaption.Text = caption & " Documents"
    End Sub

    ''' <summary>
    ''' A record not yet saved (UniqueCode 0) holds no documents, except the logos, which belong
    ''' to no record.
    ''' </summary>
    Public Overridable Sub RefreshGridEx()
        Dim objDocuments As New SRBusinessLogic.SRBLDocuments
        Dim dt As DataTable
        ' An unsaved record of any table other than logos clears the grid and skips the database
        ' entirely.
        If mUniqueCode = 0 And mTableUC <> FenriLio.Enums.eTables.eLogosTable Then
            gexDocuments.DataSource = Nothing
            Exit Sub
        End If
        If mTableUC = FenriLio.Enums.eTables.eLogosTable Then
            ' The logos are the documents of the logos table, no one's record: the user's document list
            ' (GetDocumentsForUser) restricts by the contact, property and deal tables only.
            Dim db As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
            ' Lists the logos table's documents of the chosen type that are not deleted, in
            ' ascending DocumentUC order, with the table and type passed as parameters.
            db.SQL = "SELECT DocumentUC AS HiddenUC, DocumentPath AS HiddenDocumentPath, DocumentDescription AS [Description] FROM tblDocuments WHERE DocumentTableUC_FK = @TableUC AND DocumentType = @DocumentType AND DocumentDeleted = 0 ORDER BY DocumentUC"
            db.InitializeCommand()
            db.AddParameter("@TableUC", SqlDbType.Int, 4, CInt(mTableUC))
            db.AddParameter("@DocumentType", SqlDbType.Int, 4, CInt(mDocumentType))
            TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexDocuments, db.GetDataTable(), True, False, True, False, False, False)
            Exit Sub
        End If
        ' The result also depends on the current user's contact lists, property and deal lists and
        ' TalneVioApp.CanApprove, so two users can see different documents for the same record.
        dt = objDocuments.GetDocumentsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, FenriLio.PublicVariables.UcsForAllPropsDealsLists, mTableUC, mDocumentType, True, True, TalneVioApp.CanApprove, mUniqueCode)
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexDocuments, dt, True, False, True, False, False, False)
    End Sub

    ''' <summary>
    ''' Setting this does not reload the grid; call RefreshGridEx afterwards, and a value of 0
    ''' clears it except for logos.
    ''' </summary>
    Public Property UniqueCode() As Long
        Get
            Return mUniqueCode
        End Get
        Set(ByVal Value As Long)
            mUniqueCode = Value
        End Set
    End Property

    Public Property DocumentRefreshAfterEmail() As Boolean
        Get
            Return mDocumentRefreshAfterEmail
        End Get
        Set(ByVal Value As Boolean)
            mDocumentRefreshAfterEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' Resizes only the outer control; the grid keeps its own size, set separately through
    ''' GridExHeight and GridExWidth (designer default 392 by 248 inside 414 by 322).
    ''' </summary>
    Public Property DocumentsControlHeight() As Integer
        Get
            Return Me.Height
        End Get
        Set(ByVal Value As Integer)
            Me.Height = Value
        End Set
    End Property

    Public Property DocumentsControlWidth() As Integer
        Get
            Return Me.Width
        End Get
        Set(ByVal Value As Integer)
            Me.Width = Value
        End Set
    End Property

    Public Property GridExHeight() As Integer
        Get
            Return gexDocuments.Height
        End Get
        Set(ByVal Value As Integer)
            gexDocuments.Height = Value
        End Set
    End Property

    Public Property GridExWidth() As Integer
        Get
            Return gexDocuments.Width
        End Get
        Set(ByVal Value As Integer)
            gexDocuments.Width = Value
        End Set
    End Property
End Class
