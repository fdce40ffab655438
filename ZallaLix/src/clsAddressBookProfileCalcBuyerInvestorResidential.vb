Option Explicit On 

''' <summary>
''' Saved residential affordability inputs and results. Every value is text, and nothing here
''' computes one from another.
''' </summary>
Public Class clsAddressBookProfileCalcBuyerInvestorResidential

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    'Description must be provided at the PL/SQL level
    Dim m_DownPayment As String
    'Description must be provided at the PL/SQL level
    Dim m_Income As String
    'Description must be provided at the PL/SQL level
    Dim m_TotalDebt As String
    'Description must be provided at the PL/SQL level
    Dim m_DebtRatio As String
    'Description must be provided at the PL/SQL level
    Dim m_LTV As String
    'Description must be provided at the PL/SQL level
    Dim m_Rate As String
    'Description must be provided at the PL/SQL level
    Dim m_Amort As String
    'Description must be provided at the PL/SQL level
    Dim m_BasedOnMtgDown As String
    'Description must be provided at the PL/SQL level
    Dim m_BasedOnDownLTV As String
    'Description must be provided at the PL/SQL level
    Dim m_BasedOnMtgLTV As String
    'Description must be provided at the PL/SQL level
    Dim m_MonthlyIncome As String
    'Description must be provided at the PL/SQL level
    Dim m_MonthlyCarPayment As String
    'Description must be provided at the PL/SQL level
    Dim m_MonthlyCCPayment As String
    'Description must be provided at the PL/SQL level
    Dim m_MonthlyOtherPayment As String
    'Used to mark this item to be saved
    Dim m_MarkToSave As Boolean
#End Region

#Region " Constructors "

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

    Public Property DownPayment() As String
        Get
            DownPayment = m_DownPayment
        End Get
        Set(ByVal Value As String)
            m_DownPayment = Value
        End Set
    End Property

    Public Property Income() As String
        Get
            Income = m_Income
        End Get
        Set(ByVal Value As String)
            m_Income = Value
        End Set
    End Property

    Public Property TotalDebt() As String
        Get
            TotalDebt = m_TotalDebt
        End Get
        Set(ByVal Value As String)
            m_TotalDebt = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Changing Income or TotalDebt does not update it.
    ''' </summary>
    Public Property DebtRatio() As String
        Get
            DebtRatio = m_DebtRatio
        End Get
        Set(ByVal Value As String)
            m_DebtRatio = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of DownPayment and the BasedOn values, which may disagree unless the
    ''' caller keeps them in step.
    ''' </summary>
    Public Property LTV() As String
        Get
            LTV = m_LTV
        End Get
        Set(ByVal Value As String)
            m_LTV = Value
        End Set
    End Property

    Public Property Rate() As String
        Get
            Rate = m_Rate
        End Get
        Set(ByVal Value As String)
            m_Rate = Value
        End Set
    End Property

    Public Property Amort() As String
        Get
            Amort = m_Amort
        End Get
        Set(ByVal Value As String)
            m_Amort = Value
        End Set
    End Property

    ''' <summary>
    ''' The three BasedOn values are separate results. Setting one does not change the others.
    ''' </summary>
    Public Property BasedOnMtgDown() As String
        Get
            BasedOnMtgDown = m_BasedOnMtgDown
        End Get
        Set(ByVal Value As String)
            m_BasedOnMtgDown = Value
        End Set
    End Property

    Public Property BasedOnDownLTV() As String
        Get
            BasedOnDownLTV = m_BasedOnDownLTV
        End Get
        Set(ByVal Value As String)
            m_BasedOnDownLTV = Value
        End Set
    End Property

    Public Property BasedOnMtgLTV() As String
        Get
            BasedOnMtgLTV = m_BasedOnMtgLTV
        End Get
        Set(ByVal Value As String)
            m_BasedOnMtgLTV = Value
        End Set
    End Property

    ''' <summary>
    ''' Not tied to Income. Both are kept as entered.
    ''' </summary>
    Public Property MonthlyIncome() As String
        Get
            MonthlyIncome = m_MonthlyIncome
        End Get
        Set(ByVal Value As String)
            m_MonthlyIncome = Value
        End Set
    End Property

    ''' <summary>
    ''' The monthly payments are stored apart from TotalDebt. Their sum is not written to it here.
    ''' </summary>
    Public Property MonthlyCarPayment() As String
        Get
            MonthlyCarPayment = m_MonthlyCarPayment
        End Get
        Set(ByVal Value As String)
            m_MonthlyCarPayment = Value
        End Set
    End Property

    Public Property MonthlyCCPayment() As String
        Get
            MonthlyCCPayment = m_MonthlyCCPayment
        End Get
        Set(ByVal Value As String)
            m_MonthlyCCPayment = Value
        End Set
    End Property

    Public Property MonthlyOtherPayment() As String
        Get
            MonthlyOtherPayment = m_MonthlyOtherPayment
        End Get
        Set(ByVal Value As String)
            m_MonthlyOtherPayment = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts False and is only set by the caller.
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
