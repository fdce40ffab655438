''' <summary>
''' Holds three strings for the custom features named by its properties, each stored and returned
''' unchanged and Nothing until set.
''' </summary>
Public Class clsCustomFeatures

    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub

    ''' <summary>
    ''' Kept as a string, not a Boolean, so callers decide which text means on or off.
    ''' </summary>
    Private m_Leads As String
    Public Property Leads() As String
        Get
            Return m_Leads
        End Get
        Set(ByVal Value As String)
            m_Leads = Value
        End Set
    End Property

    Private m_Divisions As String
    Public Property Divisions() As String
        Get
            Return m_Divisions
        End Get
        Set(ByVal Value As String)
            m_Divisions = Value
        End Set
    End Property

    Private m_DealTeams As String
    Public Property DealTeams() As String
        Get
            Return m_DealTeams
        End Get
        Set(ByVal Value As String)
            m_DealTeams = Value
        End Set
    End Property
End Class
