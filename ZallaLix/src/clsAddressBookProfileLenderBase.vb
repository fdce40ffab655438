' Holds a more-info object created with each profile instance, which MoreInfo reads or replaces
' and Dispose releases.
Option Strict On
Public MustInherit Class clsAddressBookProfileLenderBase
    Inherits clsAddressBookProfile

    ''' <summary>
    ''' Created with the object. After Dispose, MoreInfo returns Nothing.
    ''' </summary>
    Private m_MoreInfo As New clsAddressBookProfileMoreInfoLender

    Public Overloads Sub Dispose()
        m_MoreInfo = Nothing
    End Sub

    Public Property MoreInfo() As clsAddressBookProfileMoreInfoLender
        Get
            Return m_MoreInfo
        End Get
        Set(ByVal Value As clsAddressBookProfileMoreInfoLender)
            ' Assigning Nothing here is accepted and has the same result as Dispose.
            m_MoreInfo = Value
        End Set
    End Property
End Class
