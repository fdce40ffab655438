''' <summary>
''' Pairs an SRField text value with a PDAField number. The number is kept as text in m_PDAField and
''' converted on each get and set, so a new instance reads 0.
''' </summary>
Public Class clsPDAFieldMap
    Private m_SRField As String
    Private m_PDAField As String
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
    Public Property PDAField() As Integer
        Get
            PDAField = m_PDAField
        End Get
        Set(ByVal Value As Integer)
            m_PDAField = Value
        End Set
    End Property
End Class
