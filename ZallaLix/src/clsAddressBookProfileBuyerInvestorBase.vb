' Adds to the base profile the criteria shared by buyer and investor profiles: the Needs1031 group
' with its date and amount, and From/To pairs for price, GRM, price per square foot and square
' footage. The class is MustInherit, so it exists only as part of a concrete subclass. The
' converting constructors in those subclasses test for this type to decide whether to copy these
' eleven values. All of them are Strings, stored and returned without parsing or bound checks.
Option Explicit On 

Public MustInherit Class clsAddressBookProfileBuyerInvestorBase
    Inherits clsAddressBookProfile

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    Dim m_Needs1031 As String
    ''' <summary>
    ''' Held as text like the other fields, so its date format is whatever the caller stores.
    ''' </summary>
    Dim m_Needs1031ByDate As String
    Dim m_Needs1031Amount As String
    ''' <summary>
    ''' Each From/To pair is independent: nothing here requires From to be at most To, and either
    ''' side may be Nothing. For example, PriceFrom can be "500000" with PriceTo left unset.
    ''' </summary>
    Dim m_PriceFrom As String
    Dim m_PriceTo As String
    Dim m_GRMFrom As String
    Dim m_GRMTo As String
    Dim m_PricePerSqFtFrom As String
    Dim m_PricePerSqFtTo As String
    Dim m_SqFtFrom As String
    Dim m_SqFtTo As String
#End Region

#Region " Custom "
    '********************************************************
    '   Methods
    '******************************************************** 


#End Region

#Region " Constructors "

    ''' <summary>
    ''' Runs before each subclass constructor body and leaves all eleven fields Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Destructor "

    ''' <summary>
    ''' Has no effect. Each level of the hierarchy declares Dispose again, so a subclass's Dispose
    ''' hides this one rather than overriding it.
    ''' </summary>
    Public Sub Dispose()
    End Sub

#End Region

#Region " Properties "
    '********************************************************
    '   Properties
    '******************************************************** 

    Public Property Needs1031() As String
        Get
            Needs1031 = m_Needs1031
        End Get
        Set(ByVal Value As String)
            m_Needs1031 = Value
        End Set
    End Property

    Public Property Needs1031ByDate() As String
        Get
            Needs1031ByDate = m_Needs1031ByDate
        End Get
        Set(ByVal Value As String)
            m_Needs1031ByDate = Value
        End Set
    End Property

    Public Property Needs1031Amount() As String
        Get
            Needs1031Amount = m_Needs1031Amount
        End Get
        Set(ByVal Value As String)
            m_Needs1031Amount = Value
        End Set
    End Property

    Public Property PriceFrom() As String
        Get
            PriceFrom = m_PriceFrom
        End Get
        Set(ByVal Value As String)
            m_PriceFrom = Value
        End Set
    End Property

    Public Property PriceTo() As String
        Get
            PriceTo = m_PriceTo
        End Get
        Set(ByVal Value As String)
            m_PriceTo = Value
        End Set
    End Property

    Public Property GRMFrom() As String
        Get
            GRMFrom = m_GRMFrom
        End Get
        Set(ByVal Value As String)
            m_GRMFrom = Value
        End Set
    End Property

    Public Property GRMTo() As String
        Get
            GRMTo = m_GRMTo
        End Get
        Set(ByVal Value As String)
            m_GRMTo = Value
        End Set
    End Property

    Public Property PricePerSqFtFrom() As String
        Get
            PricePerSqFtFrom = m_PricePerSqFtFrom
        End Get
        Set(ByVal Value As String)
            m_PricePerSqFtFrom = Value
        End Set
    End Property

    Public Property PricePerSqFtTo() As String
        Get
            PricePerSqFtTo = m_PricePerSqFtTo
        End Get
        Set(ByVal Value As String)
            m_PricePerSqFtTo = Value
        End Set
    End Property

    Public Property SqFtFrom() As String
        Get
            SqFtFrom = m_SqFtFrom
        End Get
        Set(ByVal Value As String)
            m_SqFtFrom = Value
        End Set
    End Property

    Public Property SqFtTo() As String
        Get
            SqFtTo = m_SqFtTo
        End Get
        Set(ByVal Value As String)
            m_SqFtTo = Value
        End Set
    End Property
#End Region

End Class
