''' <summary>
''' Describes one custom attribute field definition: a key, a display name, a data type key, a
''' lookup list key and the user who entered it. All of these are strings that stay Nothing until
''' assigned, and none is checked.
''' </summary>
Public Class clsCustomAttributeField

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()


    End Sub

    Private m_CustomAttributeFieldUC As String
    Public Property CustomAttributeFieldUC() As String
        Get
            Return m_CustomAttributeFieldUC
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldUC = Value
        End Set
    End Property

    Private m_CustomAttributeFieldName As String
    Public Property CustomAttributeFieldName() As String
        Get
            Return m_CustomAttributeFieldName
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldName = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a string key only; nothing here makes the attribute values follow this type.
    ''' </summary>
    Private m_CustomAttributeFieldDataTypeUC_FK As String
    Public Property CustomAttributeFieldDataTypeUC_FK() As String
        Get
            Return m_CustomAttributeFieldDataTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldDataTypeUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' A String, the same type as
    ''' clsCustomAttributeFieldLookupList.CustomAttributeFieldLookupListUC, with no check that the
    ''' list exists.
    ''' </summary>
    Private m_CustomAttributeFieldLookupListUC_FK As String
    Public Property CustomAttributeFieldLookupListUC_FK() As String
        Get
            Return m_CustomAttributeFieldLookupListUC_FK
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldLookupListUC_FK = Value
        End Set
    End Property

    Private m_CustomAttributeFieldWhoEntered As String
    Public Property CustomAttributeFieldWhoEntered() As String
        Get
            Return m_CustomAttributeFieldWhoEntered
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldWhoEntered = Value
        End Set
    End Property

End Class
