' Holds a commercial purchase calculation as three text values (available down payment, MaxLTV and
' maximum purchase price) plus a save flag. Nothing here derives one value from the others, so
' MaxPurchasePrice is not recomputed when the other two change. Each property stores and returns
' exactly what was set.
Option Explicit On 

Public Class clsAddressBookProfileCalcBuyerInvestorCommercial

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    Dim m_AvailableDownPayment As String
    Dim m_MaxLTV As String
    Dim m_MaxPurchasePrice As String
    'Used to mark this item to be saved
    Dim m_MarkToSave As Boolean
#End Region

#Region " Constructors "

    ''' <summary>
    ''' All three values start as Nothing and MarkToSave as False.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Destructor "

    Public Sub Dispose()

    End Sub

#End Region

#Region " Properties "
    '********************************************************
    '   Properties
    '******************************************************** 

    Public Property AvailableDownPayment() As String
        Get
            AvailableDownPayment = m_AvailableDownPayment
        End Get
        Set(ByVal Value As String)
            m_AvailableDownPayment = Value
        End Set
    End Property

    Public Property MaxLTV() As String
        Get
            MaxLTV = m_MaxLTV
        End Get
        Set(ByVal Value As String)
            m_MaxLTV = Value
        End Set
    End Property

    Public Property MaxPurchasePrice() As String
        Get
            MaxPurchasePrice = m_MaxPurchasePrice
        End Get
        Set(ByVal Value As String)
            m_MaxPurchasePrice = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False; setting any other property leaves it unchanged.
    ''' </summary>
    Public Property MarkToSave() As Boolean
        Get
            Return m_MarkToSave
        End Get
        Set(ByVal Value As Boolean)
            m_MarkToSave = Value
        End Set
    End Property
#End Region

End Class
