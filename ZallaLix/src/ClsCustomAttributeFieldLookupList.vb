''' <summary>
''' Holds one custom-attribute lookup list as two strings, a key and a name, with no checks on
''' either value. Both stay Nothing until they are assigned.
''' </summary>
Public Class clsCustomAttributeFieldLookupList

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Dispose frees nothing. The class does not implement IDisposable, so a Using block cannot
    ''' call it.
    ''' </summary>
    Public Sub Dispose()

    End Sub

    Private m_CustomAttributeFieldLookupListUC As String
    Public Property CustomAttributeFieldLookupListUC() As String
        Get
            Return m_CustomAttributeFieldLookupListUC
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldLookupListUC = Value
        End Set
    End Property

    Private m_CustomAttributeFieldLookupListName As String
    Public Property CustomAttributeFieldLookupListName() As String
        Get
            Return m_CustomAttributeFieldLookupListName
        End Get
        Set(ByVal Value As String)
            m_CustomAttributeFieldLookupListName = Value
        End Set
    End Property

End Class
