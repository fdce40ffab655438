''' <summary>
''' Holds one custom attribute value together with its keys, all as strings. The table key and
''' record key locate the owning row, and the field key ties the value to a field definition. An
''' order value, audit fields and a MarkToSave flag complete the record. No member checks, parses or
''' links these values; they are stored and returned as given. clsDeal keeps a list of these records
''' in its CustomAttributeCollection.
''' </summary>
Public Class clsCustomAttribute

    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub

    ''' <summary>
    ''' A string key that stays Nothing until assigned; no default is set, unlike clsClosingCosts.
    ''' </summary>
    Private m_CustomAttributeUC As String
    Public Property CustomAttributeUC() As String
        Get
            Return m_CustomAttributeUC
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeUC = Value
        End Set
    End Property

    ''' <summary>
    ''' The table key and record key are stored side by side and nothing here ties them together;
    ''' both must be set for the value to be traced to one row.
    ''' </summary>
    Private m_CustomAttributeTableUC_FK As String
    Public Property CustomAttributeTableUC_FK() As String
        Get
            Return m_CustomAttributeTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeTableUC_FK = Value
        End Set
    End Property

    Private m_CustomAttributeRecordUC_FK As String
    Public Property CustomAttributeRecordUC_FK() As String
        Get
            Return m_CustomAttributeRecordUC_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeRecordUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' A String, the same type as clsCustomAttributeField.CustomAttributeFieldUC.
    ''' </summary>
    Private m_CustomAttributeFieldUC_FK As String
    Public Property CustomAttributeFieldUC_FK() As String
        Get
            Return m_CustomAttributeFieldUC_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Always text, whatever data type the field definition names; converting it is left to the
    ''' reader.
    ''' </summary>
    Private m_CustomAttributeFieldValue As String
    Public Property CustomAttributeFieldValue() As String
        Get
            Return m_CustomAttributeFieldValue
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldValue = Value
        End Set
    End Property

    ''' <summary>
    ''' A string, so if it is compared as text, "10" sorts before "2".
    ''' </summary>
    Private m_CustomAttributeFieldOrder As String
    Public Property CustomAttributeFieldOrder() As String
        Get
            Return m_CustomAttributeFieldOrder
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Audit values are caller-supplied strings that the class never stamps.
    ''' </summary>
    Private m_CustomAttributeDateTimeEntered As String
    Public Property CustomAttributeDateTimeEntered() As String
        Get
            Return m_CustomAttributeDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeDateTimeEntered = Value
        End Set
    End Property

    Private m_CustomAttributeWhoEnteredUserLogin_FK As String
    Public Property CustomAttributeWhoEnteredUserLogin_FK() As String
        Get
            Return m_CustomAttributeWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Private m_CustomAttributeDateTimeModified As String
    Public Property CustomAttributeDateTimeModified() As String
        Get
            Return m_CustomAttributeDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeDateTimeModified = Value
        End Set
    End Property

    Private m_CustomAttributeWhoModifiedUserLogin_FK As String
    Public Property CustomAttributeWhoModifiedUserLogin_FK() As String
        Get
            Return m_CustomAttributeWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeWhoModifiedUserLogin_FK = Value
        End Set
    End Property


    ''' <summary>
    ''' False on construction and only stored here.
    ''' </summary>
    Private m_MarkToSave As Boolean
    Public Property MarkToSave() As Boolean
        Get
            Return m_MarkToSave
        End Get
        Set(ByVal Value As Boolean)
            m_MarkToSave = Value
        End Set
    End Property

End Class
