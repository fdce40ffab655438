' Holds a commercial tenant cost breakdown as plain text: taxes, insurance, CAM, miscellaneous,
' TotalExtras and a save flag. Each property simply stores and returns its value, with no parsing
' or validation.
Option Explicit On 

Public Class clsAddressBookProfileCalcTenantCommercial

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    Dim m_Taxes As String
    Dim m_Insurance As String
    Dim m_CAM As String
    Dim m_Miscellaneous As String
    ''' <summary>
    ''' TotalExtras is stored independently, and nothing here sums the four fields above. Setting
    ''' Taxes to "1200" leaves TotalExtras unchanged until TotalExtras itself is set.
    ''' </summary>
    Dim m_TotalExtras As String
    'Used to mark this item to be saved
    Dim m_MarkToSave As Boolean
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every cost field Nothing and MarkToSave False.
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

    Public Property Taxes() As String
        Get
            Taxes = m_Taxes
        End Get
        Set(ByVal Value As String)
            m_Taxes = Value
        End Set
    End Property

    Public Property Insurance() As String
        Get
            Insurance = m_Insurance
        End Get
        Set(ByVal Value As String)
            m_Insurance = Value
        End Set
    End Property

    Public Property CAM() As String
        Get
            CAM = m_CAM
        End Get
        Set(ByVal Value As String)
            m_CAM = Value
        End Set
    End Property

    Public Property Miscellaneous() As String
        Get
            Miscellaneous = m_Miscellaneous
        End Get
        Set(ByVal Value As String)
            m_Miscellaneous = Value
        End Set
    End Property

    Public Property TotalExtras() As String
        Get
            TotalExtras = m_TotalExtras
        End Get
        Set(ByVal Value As String)
            m_TotalExtras = Value
        End Set
    End Property

    ''' <summary>
    ''' Changes only through its own setter; editing a cost field does not set it.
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
