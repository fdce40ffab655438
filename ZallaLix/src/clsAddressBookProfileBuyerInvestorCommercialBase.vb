' Adds commercial buyer-investor criteria to clsAddressBookProfileBuyerInvestorBase: a unit range,
' minimum cap rate, investment type and minimum cash-on-cash. A calcs object is created with each
' instance. The class is MustInherit, so only derived profiles are created.
Option Strict On
Public MustInherit Class clsAddressBookProfileBuyerInvestorCommercialBase
    Inherits clsAddressBookProfileBuyerInvestorBase

    ' for properties passed from user
    Private m_UnitsFrom As String
    ''' <summary>
    ''' Ranges and minimums are kept as the strings passed in; nothing here parses them or checks
    ''' that UnitsFrom is not above UnitsTo.
    ''' </summary>
    Private m_UnitsTo As String
    Private m_MinCapRate As String
    Private m_InvestmentTypeUC_FK As String
    Private m_MinCashOnCash As String
    ' calculated
    Private m_Calcs As New clsAddressBookProfileCalcBuyerInvestorCommercial

    ''' <summary>
    ''' Drops the calcs object, so Calcs returns Nothing afterwards.
    ''' </summary>
    Public Overloads Sub Dispose()
        m_Calcs = Nothing
    End Sub

    ' for properties passed from user
    Public Property UnitsFrom() As String
        Get
            Return m_UnitsFrom
        End Get
        Set(ByVal Value As String)
            m_UnitsFrom = Value
        End Set
    End Property
    Public Property UnitsTo() As String
        Get
            Return m_UnitsTo
        End Get
        Set(ByVal Value As String)
            m_UnitsTo = Value
        End Set
    End Property
    Public Property MinCapRate() As String
        Get
            Return m_MinCapRate
        End Get
        Set(ByVal Value As String)
            m_MinCapRate = Value
        End Set
    End Property
    Public Property InvestmentTypeUC_FK() As String
        Get
            Return m_InvestmentTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_InvestmentTypeUC_FK = Value
        End Set
    End Property
    Public Property MinCashOnCash() As String
        Get
            Return m_MinCashOnCash
        End Get
        Set(ByVal Value As String)
            m_MinCashOnCash = Value
        End Set
    End Property


    ' calculated
    Public Property Calcs() As clsAddressBookProfileCalcBuyerInvestorCommercial
        Get
            ' Holds a value from construction until Dispose runs or Nothing is assigned.
            Return m_Calcs
        End Get
        Set(ByVal Value As clsAddressBookProfileCalcBuyerInvestorCommercial)
            m_Calcs = Value
        End Set
    End Property
End Class
