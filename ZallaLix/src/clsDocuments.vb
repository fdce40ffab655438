''' <summary>
''' Holds one document record in memory: integer keys for the document and for the table and record
''' it is attached to, plus string and boolean fields for its type, path, description, link flags,
''' deletion marker and audit stamps. Every property is declared without an As clause, so each one
''' reads and writes Object, and the setter converts the incoming value to the backing field's type
''' at the moment of assignment. A value that cannot be converted, such as "abc" set into an Integer
''' field, throws InvalidCastException when it is set rather than later. No member checks that the
''' fields agree with one another; callers fill and read them directly.
''' </summary>
Public Class clsDocuments


#Region "Declarations"

    'PRIMARY KEY
    Private m_DocumentUC As Integer = 0

    'FOREIGN KEYS
    Private m_DocumentTableUC_FK As Integer = 0
    ''' <summary>
    ''' Both foreign keys start at 0, so an instance that was never filled reads back 0 for them
    ''' rather than Nothing.
    ''' </summary>
    Private m_DocumentRecordUC_FK As Integer = 0

    'DATA FIELDS
    Private m_DocumentType As String = ""
    Private m_DocumentPath As String = ""
    Private m_DocumentDescription As String = ""
    Private m_DocumentIsWebsite As Boolean = False
    Private m_DocumentIsLinkToComputer As Boolean = False
    ''' <summary>
    ''' Unlike the table and record keys, this link key is a String, so an Integer set through
    ''' DocumentLinkUC_FK is stored as its text; for example, 7 becomes "7".
    ''' </summary>
    Private m_DocumentLinkUC_FK As String = ""
    ''' <summary>
    ''' The deleted marker is kept as a String, not a Boolean, so setting True through the Object
    ''' property stores the text "True".
    ''' </summary>
    Private m_DocumentDeleted As String = ""

    'DOCUMENT OTHER DATA FIELDS
    Private m_DocumentDateTimeEntered As String = ""
    Private m_DocumentWhoEnteredUserLogin_FK As String = ""
    Private m_DocumentDateTimeModified As String = ""
    Private m_DocumentWhoModifiedUserLogin_FK As String = ""
    Private m_DocumentDocTemplateUC_FK As String = ""
    ''' <summary>
    ''' This field and the next two have no initializer, so they start as Nothing while the other
    ''' string fields start empty; code that reads them should allow for Nothing.
    ''' </summary>
    Private m_DocumentSystemType_FK As String
    Private m_DocumentIsMain As String
    Private m_DocumentUseType_FK As String
    ''' <summary>
    ''' Boolean fields convert what they are given: an Integer 1 or the string "True" becomes True,
    ''' 0 becomes False, and text such as "yes" throws InvalidCastException.
    ''' </summary>
    Private m_DocumentLocationChosenByUser As Boolean = False

#End Region


#Region "Properties"

    ''' <summary>
    ''' The backing field is an Integer: setting "42" stores 42, setting Nothing stores 0, and
    ''' setting 4.5 stores 4, because the conversion rounds halves to the even number.
    ''' </summary>
    Public Property DocumentUC()
        Get
            DocumentUC = m_DocumentUC
        End Get
        Set(ByVal Value)
            m_DocumentUC = Value
        End Set
    End Property

    Public Property DocumentTableUC_FK()
        Get
            DocumentTableUC_FK = m_DocumentTableUC_FK
        End Get
        Set(ByVal Value)
            m_DocumentTableUC_FK = Value
        End Set
    End Property

    Public Property DocumentRecordUC_FK()
        Get
            DocumentRecordUC_FK = m_DocumentRecordUC_FK
        End Get
        Set(ByVal Value)
            m_DocumentRecordUC_FK = Value
        End Set
    End Property

    Public Property DocumentType()
        Get
            DocumentType = m_DocumentType
        End Get
        Set(ByVal Value)
            m_DocumentType = Value
        End Set
    End Property

    Public Property DocumentPath()
        Get
            DocumentPath = m_DocumentPath
        End Get
        Set(ByVal Value)
            m_DocumentPath = Value
        End Set
    End Property

    Public Property DocumentDescription()
        Get
            DocumentDescription = m_DocumentDescription
        End Get
        Set(ByVal Value)
            m_DocumentDescription = Value
        End Set
    End Property

    Public Property DocumentIsWebsite()
        Get
            DocumentIsWebsite = m_DocumentIsWebsite
        End Get
        Set(ByVal Value)
            m_DocumentIsWebsite = Value
        End Set
    End Property

    Public Property DocumentIsLinkToComputer()
        Get
            DocumentIsLinkToComputer = m_DocumentIsLinkToComputer
        End Get
        Set(ByVal Value)
            m_DocumentIsLinkToComputer = Value
        End Set
    End Property

    Public Property DocumentLinkUC_FK()
        Get
            DocumentLinkUC_FK = m_DocumentLinkUC_FK
        End Get
        Set(ByVal Value)
            m_DocumentLinkUC_FK = Value
        End Set
    End Property

    Public Property DocumentDeleted()
        Get
            DocumentDeleted = m_DocumentDeleted
        End Get
        Set(ByVal Value)
            m_DocumentDeleted = Value
        End Set
    End Property

    ' DOCUMENT OTHER PROPERTIES
    Public Property DocumentDateTimeEntered()
        Get
            DocumentDateTimeEntered = m_DocumentDateTimeEntered
        End Get
        Set(ByVal Value)
            m_DocumentDateTimeEntered = Value
        End Set
    End Property

    Public Property DocumentWhoEnteredUserLogin_FK()
        Get
            DocumentWhoEnteredUserLogin_FK = m_DocumentWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value)
            m_DocumentWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property DocumentDateTimeModified()
        Get
            DocumentDateTimeModified = m_DocumentDateTimeModified
        End Get
        Set(ByVal Value)
            m_DocumentDateTimeModified = Value
        End Set
    End Property

    Public Property DocumentWhoModifiedUserLogin_FK()
        Get
            DocumentWhoModifiedUserLogin_FK = m_DocumentWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value)
            m_DocumentWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    Public Property DocumentDocTemplateUC_FK()
        Get
            DocumentDocTemplateUC_FK = m_DocumentDocTemplateUC_FK
        End Get
        Set(ByVal Value)
            m_DocumentDocTemplateUC_FK = Value
        End Set
    End Property

    Public Property DocumentSystemType_FK()
        Get
            DocumentSystemType_FK = m_DocumentSystemType_FK
        End Get
        Set(ByVal Value)
            m_DocumentSystemType_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' This property is String-backed even though its name reads like a flag, so a Boolean False
    ''' assigned here is stored as the non-empty text "False".
    ''' </summary>
    Public Property DocumentIsMain()
        Get
            DocumentIsMain = m_DocumentIsMain
        End Get
        Set(ByVal Value)
            m_DocumentIsMain = Value
        End Set
    End Property

    Public Property DocumentUseType_FK()
        Get
            DocumentUseType_FK = m_DocumentUseType_FK
        End Get
        Set(ByVal Value)
            m_DocumentUseType_FK = Value
        End Set
    End Property

    Public Property DocumentLocationChosenByUser()
        Get
            DocumentLocationChosenByUser = m_DocumentLocationChosenByUser
        End Get
        Set(ByVal Value)
            m_DocumentLocationChosenByUser = Value
        End Set
    End Property

#End Region

End Class
