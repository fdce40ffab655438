''' <summary>
''' Pairs an SRField text value with an Integer Priority that defaults to 0. clsPDAMap stores these
''' in insertion order and never sorts by Priority, so callers decide the order.
''' </summary>
Public Class clsPDAPriorities
    Private m_SRField As String
    Private m_Priority As Integer

    Public Sub New()

    End Sub
    Public Sub Dispose()

    End Sub
    Public Property SRField() As String
        Get
            SRField = m_SRField
        End Get
        Set(ByVal Value As String)
            m_SRField = Value
        End Set
    End Property
    Public Property Priority() As Integer
        Get
            Priority = m_Priority
        End Get
        Set(ByVal Value As Integer)
            m_Priority = Value
        End Set
    End Property
End Class
