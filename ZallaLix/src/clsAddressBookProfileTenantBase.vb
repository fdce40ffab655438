' Adds tenant criteria to clsAddressBookProfile: a square-footage range and an availability date
' range, with no calcs object. The class is MustInherit, so only derived profiles are created.
Option Strict On
Public MustInherit Class clsAddressBookProfileTenantBase
    Inherits clsAddressBookProfile

    Private m_SqFtFrom As String
    Private m_SqFtTo As String
    ''' <summary>
    ''' Dates are kept as strings exactly as given; nothing here parses them or checks that From
    ''' comes before To.
    ''' </summary>
    Private m_AvailabilityDateFrom As String
    Private m_AvailabilityDateTo As String

    Public Overloads Sub Dispose()
        ' no calcs
    End Sub

    Public Property SqFtFrom() As String
        Get
            Return m_SqFtFrom
        End Get
        Set(ByVal Value As String)
            m_SqFtFrom = Value
        End Set
    End Property
    Public Property SqFtTo() As String
        Get
            Return m_SqFtTo
        End Get
        Set(ByVal Value As String)
            m_SqFtTo = Value
        End Set
    End Property
    Public Property AvailabilityDateFrom() As String
        Get
            Return m_AvailabilityDateFrom
        End Get
        Set(ByVal Value As String)
            m_AvailabilityDateFrom = Value
        End Set
    End Property
    Public Property AvailabilityDateTo() As String
        Get
            Return m_AvailabilityDateTo
        End Get
        Set(ByVal Value As String)
            m_AvailabilityDateTo = Value
        End Set
    End Property
End Class
