' Adds residential buyer-investor criteria to clsAddressBookProfileBuyerInvestorBase: bathroom,
' bedroom and family-count ranges and styles of home. A calcs object is created with each
' instance. The class is MustInherit, so only derived profiles are created.
Option Strict On
Public MustInherit Class clsAddressBookProfileBuyerInvestorResidentialBase
    Inherits clsAddressBookProfileBuyerInvestorBase

    ''' <summary>
    ''' Each range is a From/To pair of strings stored as passed, with no numeric parsing and no
    ''' check that From does not exceed To.
    ''' </summary>
    Private m_BathroomsFrom As String
    Private m_BathroomsTo As String
    Private m_BedroomsFrom As String
    Private m_BedroomsTo As String
    Private m_NumFamiliesFrom As String
    Private m_NumFamiliesTo As String
    ''' <summary>
    ''' One string for all chosen styles; nothing here splits or validates it.
    ''' </summary>
    Private m_StylesOfHome As String
    ' calculated
    Private m_Calcs As New clsAddressBookProfileCalcBuyerInvestorResidential

    ''' <summary>
    ''' Drops the calcs object, so Calcs returns Nothing afterwards.
    ''' </summary>
    Public Overloads Sub Dispose()
        m_Calcs = Nothing
    End Sub

    Public Property BathroomsFrom() As String
        Get
            Return m_BathroomsFrom
        End Get
        Set(ByVal Value As String)
            m_BathroomsFrom = Value
        End Set
    End Property
    Public Property BathroomsTo() As String
        Get
            Return m_BathroomsTo
        End Get
        Set(ByVal Value As String)
            m_BathroomsTo = Value
        End Set
    End Property
    Public Property BedroomsFrom() As String
        Get
            Return m_BedroomsFrom
        End Get
        Set(ByVal Value As String)
            m_BedroomsFrom = Value
        End Set
    End Property
    Public Property BedroomsTo() As String
        Get
            Return m_BedroomsTo
        End Get
        Set(ByVal Value As String)
            m_BedroomsTo = Value
        End Set
    End Property
    Public Property NumFamiliesFrom() As String
        Get
            Return m_NumFamiliesFrom
        End Get
        Set(ByVal Value As String)
            m_NumFamiliesFrom = Value
        End Set
    End Property
    Public Property NumFamiliesTo() As String
        Get
            Return m_NumFamiliesTo
        End Get
        Set(ByVal Value As String)
            m_NumFamiliesTo = Value
        End Set
    End Property
    Public Property StylesOfHome() As String
        Get
            Return m_StylesOfHome
        End Get
        Set(ByVal Value As String)
            m_StylesOfHome = Value
        End Set
    End Property
    ' calculated
    Public Property Calcs() As clsAddressBookProfileCalcBuyerInvestorResidential
        Get
            ' Holds a value from construction until Dispose runs or Nothing is assigned.
            Return m_Calcs
        End Get
        Set(ByVal Value As clsAddressBookProfileCalcBuyerInvestorResidential)
            m_Calcs = Value
        End Set
    End Property
End Class
