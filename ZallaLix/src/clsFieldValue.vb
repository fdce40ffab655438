''' <summary>
''' A single field name paired with its value, both held as text. Both start as Nothing until set,
''' and Dispose does nothing.
''' </summary>
Public Class clsFieldValue

#Region "Constructors"


#End Region

#Region "Destructors"
    'most class variables will take care of themselves, but if you
    'have arrays or collections you may need to redim or set to
    'nothing (think of this sub as the class terminate sub)
    Public Sub Dispose()

    End Sub

#End Region

    ' ************************
    ' ***  Module Variables
    Private m_TheField As String
    Private m_TheValue As String


    ' *********************
    ' ***  Properties
    Public Property TheField() As String
        Get
            TheField = m_TheField
        End Get
        Set(ByVal Value As String)
            m_TheField = Value
        End Set
    End Property

    Public Property TheValue() As String
        Get
            TheValue = m_TheValue
        End Get
        Set(ByVal Value As String)
            m_TheValue = Value
        End Set
    End Property


End Class
