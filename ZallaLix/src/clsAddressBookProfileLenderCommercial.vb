' Describes a commercial lender's terms in two parallel groups, short-term and permanent. Each
' group has a Does flag, From/To bounds for loan amount, interest rate, spread rate and term, a
' maximum amortization and an indexes value. All twenty-two fields are Strings with plain property
' pairs, so values are stored exactly as given and nothing checks bounds, flags or formats. Unlike
' the buyer and investor classes, the converting constructor copies only the shared base profile
' fields and has no type-tested blocks, so no lender terms come over through it.
Option Explicit On 

Public Class clsAddressBookProfileLenderCommercial
    Inherits clsAddressBookProfileLenderBase

#Region " enum "

#End Region

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    '	SQL Does Short Term
    Dim m_DoesShortTerm As String
    '	SQL Short Term Loan Amount
    Dim m_ShortTermLoanAmountFrom As String
    '	SQL Short Term Loan Amount
    Dim m_ShortTermLoanAmountTo As String
    '	SQL Short Term Interest Rate
    Dim m_ShortTermInterestRateFrom As String
    '	SQL Short Term Interest Rate
    Dim m_ShortTermInterestRateTo As String
    '	SQL Short Term Spread Rate
    Dim m_ShortTermSpreadRateFrom As String
    '	SQL Short Term Spread Rate
    Dim m_ShortTermSpreadRateTo As String
    '	SQL Short Term Term
    Dim m_ShortTermTermFrom As String
    '	SQL Short Term Term
    Dim m_ShortTermTermTo As String
    '	SQL Short Term Max Amortization
    Dim m_ShortTermMaxAmortization As String
    '	SQL Short Term Indexes
    Dim m_ShortTermIndexes As String

    '	SQL Does Permanent
    Dim m_DoesPermanent As String
    '	SQL Permanent Loan Amount
    Dim m_PermanentLoanAmountFrom As String
    '	SQL Permanent Loan Amount
    Dim m_PermanentLoanAmountTo As String
    '	SQL Permanent Interest Rate
    Dim m_PermanentInterestRateFrom As String
    '	SQL Permanent Interest Rate
    Dim m_PermanentInterestRateTo As String
    '	SQL Permanent Spread Rate
    Dim m_PermanentSpreadRateFrom As String
    '	SQL Permanent Spread Rate
    Dim m_PermanentSpreadRateTo As String
    '	SQL Permanent Term
    Dim m_PermanentTermFrom As String
    '	SQL Permanent Term
    Dim m_PermanentTermTo As String
    '	SQL Permanent Max Amortization
    Dim m_PermanentMaxAmortization As String
    '	SQL Permanent Indexes
    Dim m_PermanentIndexes As String
#End Region

#Region " Custom "
    '********************************************************
    '   Methods
    '******************************************************** 


#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Example: passing a clsAddressBookProfileBuyerCommercial keeps its cities, notes, keys and
    ''' entered/modified values but drops all its price and commercial criteria, and the twenty-two
    ''' lender fields start as Nothing.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookProfile)
        MyClass.New()
        ' A Nothing source is accepted and yields an empty lender profile.
        If Not base Is Nothing Then
            ' Only these thirteen base assignments run; class type, deal view type and MarkToSave
            ' keep their defaults.
            Me.ABookProfileCities = base.ABookProfileCities
            Me.ABookProfileDateTimeEntered = base.ABookProfileDateTimeEntered
            Me.ABookProfileDateTimeModified = base.ABookProfileDateTimeModified
            Me.ABookProfileDealStatusIsActive = base.ABookProfileDealStatusIsActive
            Me.ABookProfileNeighborhoods = base.ABookProfileNeighborhoods
            Me.ABookProfileNotes = base.ABookProfileNotes
            Me.ABookProfileNum = base.ABookProfileNum
            Me.ABookProfilePropertyTypes = base.ABookProfilePropertyTypes
            Me.ABookProfileStates = base.ABookProfileStates
            Me.ABookProfileUC = base.ABookProfileUC
            Me.ABookProfileWhoEnteredUserLogin_FK = base.ABookProfileWhoEnteredUserLogin_FK
            Me.ABookProfileWhoModifiedUserLogin_FK = base.ABookProfileWhoModifiedUserLogin_FK
            Me.ABookUC_FK = base.ABookUC_FK
        End If
    End Sub

#End Region

#Region " Destructor "

    ''' <summary>
    ''' Has no effect; the fields are strings, so there is nothing to release.
    ''' </summary>
    Public Sub Dispose()
    End Sub

#End Region

#Region " Properties "
    '********************************************************
    '   Properties
    '******************************************************** 

    Public Property DoesShortTerm() As String
        Get
            ' No property here reads DoesShortTerm, so the short-term values below can be set and
            ' read whatever it holds.
            DoesShortTerm = m_DoesShortTerm
        End Get
        Set(ByVal Value As String)
            m_DoesShortTerm = Value
        End Set
    End Property

    ''' <summary>
    ''' Loan amount bounds are two separate strings. A pair such as "1000000" and "250000" is stored
    ''' even though From exceeds To, because no comparison is made.
    ''' </summary>
    Public Property ShortTermLoanAmountFrom() As String
        Get
            ShortTermLoanAmountFrom = m_ShortTermLoanAmountFrom
        End Get
        Set(ByVal Value As String)
            m_ShortTermLoanAmountFrom = Value
        End Set
    End Property

    Public Property ShortTermLoanAmountTo() As String
        Get
            ShortTermLoanAmountTo = m_ShortTermLoanAmountTo
        End Get
        Set(ByVal Value As String)
            m_ShortTermLoanAmountTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Interest rates are kept as entered text, so no percent or decimal form is imposed.
    ''' </summary>
    Public Property ShortTermInterestRateFrom() As String
        Get
            ShortTermInterestRateFrom = m_ShortTermInterestRateFrom
        End Get
        Set(ByVal Value As String)
            m_ShortTermInterestRateFrom = Value
        End Set
    End Property

    Public Property ShortTermInterestRateTo() As String
        Get
            ShortTermInterestRateTo = m_ShortTermInterestRateTo
        End Get
        Set(ByVal Value As String)
            m_ShortTermInterestRateTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Spread bounds follow the same From/To pattern, with no check that both sides are set.
    ''' </summary>
    Public Property ShortTermSpreadRateFrom() As String
        Get
            ShortTermSpreadRateFrom = m_ShortTermSpreadRateFrom
        End Get
        Set(ByVal Value As String)
            m_ShortTermSpreadRateFrom = Value
        End Set
    End Property

    Public Property ShortTermSpreadRateTo() As String
        Get
            ShortTermSpreadRateTo = m_ShortTermSpreadRateTo
        End Get
        Set(ByVal Value As String)
            m_ShortTermSpreadRateTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Term bounds carry no unit here; the stored text is the only record of whatever unit the
    ''' caller used.
    ''' </summary>
    Public Property ShortTermTermFrom() As String
        Get
            ShortTermTermFrom = m_ShortTermTermFrom
        End Get
        Set(ByVal Value As String)
            m_ShortTermTermFrom = Value
        End Set
    End Property

    Public Property ShortTermTermTo() As String
        Get
            ShortTermTermTo = m_ShortTermTermTo
        End Get
        Set(ByVal Value As String)
            m_ShortTermTermTo = Value
        End Set
    End Property

    ''' <summary>
    ''' A single maximum rather than a From/To pair, stored as given and not compared with the term
    ''' bounds.
    ''' </summary>
    Public Property ShortTermMaxAmortization() As String
        Get
            ShortTermMaxAmortization = m_ShortTermMaxAmortization
        End Get
        Set(ByVal Value As String)
            m_ShortTermMaxAmortization = Value
        End Set
    End Property

    ''' <summary>
    ''' Any number of index values are held in this one text value; nothing here splits or joins
    ''' them.
    ''' </summary>
    Public Property ShortTermIndexes() As String
        Get
            ShortTermIndexes = m_ShortTermIndexes
        End Get
        Set(ByVal Value As String)
            m_ShortTermIndexes = Value
        End Set
    End Property


    ''' <summary>
    ''' The permanent group mirrors the short-term group property for property, with separate
    ''' backing fields, so editing one group never changes the other.
    ''' </summary>
    Public Property DoesPermanent() As String
        Get
            DoesPermanent = m_DoesPermanent
        End Get
        Set(ByVal Value As String)
            m_DoesPermanent = Value
        End Set
    End Property

    ''' <summary>
    ''' As with the short-term amounts, From and To are independent and unchecked.
    ''' </summary>
    Public Property PermanentLoanAmountFrom() As String
        Get
            PermanentLoanAmountFrom = m_PermanentLoanAmountFrom
        End Get
        Set(ByVal Value As String)
            m_PermanentLoanAmountFrom = Value
        End Set
    End Property

    Public Property PermanentLoanAmountTo() As String
        Get
            PermanentLoanAmountTo = m_PermanentLoanAmountTo
        End Get
        Set(ByVal Value As String)
            m_PermanentLoanAmountTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Rates are text, and nothing ties them to the spread rates that follow.
    ''' </summary>
    Public Property PermanentInterestRateFrom() As String
        Get
            PermanentInterestRateFrom = m_PermanentInterestRateFrom
        End Get
        Set(ByVal Value As String)
            m_PermanentInterestRateFrom = Value
        End Set
    End Property

    Public Property PermanentInterestRateTo() As String
        Get
            PermanentInterestRateTo = m_PermanentInterestRateTo
        End Get
        Set(ByVal Value As String)
            m_PermanentInterestRateTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Spread bounds, kept separately from the interest rate bounds above with no relation enforced
    ''' between them.
    ''' </summary>
    Public Property PermanentSpreadRateFrom() As String
        Get
            PermanentSpreadRateFrom = m_PermanentSpreadRateFrom
        End Get
        Set(ByVal Value As String)
            m_PermanentSpreadRateFrom = Value
        End Set
    End Property

    Public Property PermanentSpreadRateTo() As String
        Get
            PermanentSpreadRateTo = m_PermanentSpreadRateTo
        End Get
        Set(ByVal Value As String)
            m_PermanentSpreadRateTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Permanent term bounds, stored like the short-term ones without units or ordering checks.
    ''' </summary>
    Public Property PermanentTermFrom() As String
        Get
            PermanentTermFrom = m_PermanentTermFrom
        End Get
        Set(ByVal Value As String)
            m_PermanentTermFrom = Value
        End Set
    End Property

    Public Property PermanentTermTo() As String
        Get
            PermanentTermTo = m_PermanentTermTo
        End Get
        Set(ByVal Value As String)
            m_PermanentTermTo = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of PermanentTermFrom and PermanentTermTo; nothing compares the maximum
    ''' with either.
    ''' </summary>
    Public Property PermanentMaxAmortization() As String
        Get
            PermanentMaxAmortization = m_PermanentMaxAmortization
        End Get
        Set(ByVal Value As String)
            m_PermanentMaxAmortization = Value
        End Set
    End Property

    ''' <summary>
    ''' Last of the permanent group; like ShortTermIndexes, it holds all index values in one string.
    ''' </summary>
    Public Property PermanentIndexes() As String
        Get
            PermanentIndexes = m_PermanentIndexes
        End Get
        Set(ByVal Value As String)
            m_PermanentIndexes = Value
        End Set
    End Property
#End Region

End Class
