Option Strict Off
Option Explicit On

''' <summary>
''' Holds the two program-level values as strings. New and Dispose do nothing, so both values
''' stay Nothing until a caller sets them.
''' </summary>
Public Class clsProgramSettings
    'purpose is to hold all the information
    'that is returned with a dataset
    'from when using Retrieve functions

Private m_VersionNumber As String
Private m_SoftwareLevel As String

    Public Sub New()

    End Sub

    Public Sub Dispose()

    End Sub

    Public Property VersionNumber() As String
        Get
            VersionNumber = m_VersionNumber
        End Get
        Set(ByVal Value As String)
            m_VersionNumber = Value
        End Set
    End Property

    Public Property SoftwareLevel() As String
        Get
            SoftwareLevel = m_SoftwareLevel
        End Get
        Set(ByVal Value As String)
            m_SoftwareLevel = Value
        End Set
    End Property

End Class
