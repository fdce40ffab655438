''' <summary>
''' Pairs one SRField text value with one OutlookField text value; clsOutlookMap collects these
''' pairs through AddMappedCategory, and both properties only store and return their fields.
''' </summary>
Public Class clsOutlookFieldMap

    Private m_SRField As String
    Private m_OutlookField As String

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

    Public Property OutlookField() As String
        Get
            OutlookField = m_OutlookField
        End Get
        Set(ByVal Value As String)
            m_OutlookField = Value
        End Set
    End Property
End Class
