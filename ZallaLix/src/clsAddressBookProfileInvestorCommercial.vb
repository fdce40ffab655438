' Builds a commercial investor profile from inherited commercial criteria plus its own
' ABookProfileUC_FK, AmountToInvest and MinIRR, all held as Strings. The converting constructor
' copies whatever overlaps with the source's runtime type, so a commercial buyer, a residential
' investor or a plain profile can each become a commercial investor. The blocks run in order and
' are not exclusive, so a later matching block overwrites values that an earlier one set.
Option Explicit On 

Public Class clsAddressBookProfileInvestorCommercial
    Inherits clsAddressBookProfileBuyerInvestorCommercialBase

#Region " enum "

#End Region

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    'SQL AddressBookProfileInvestorCommercialUC
    Dim m_ABookProfileUC_FK As String
    'SQL Amount To Invest
    Dim m_AmountToInvest As String
    'SQL Min IRR
    Dim m_MinIRR As String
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
    ''' Worked cases: from a clsAddressBookProfileInvestorResidential, the shared fields,
    ''' AmountToInvest and MinIRR are copied, but none of its bathroom, bedroom, family or style
    ''' criteria. From a commercial buyer, AmountToInvest and MinIRR stay Nothing.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookProfile)
        MyClass.New()
        ' A Nothing source leaves every field at its default.
        If Not base Is Nothing Then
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
            ' No block assigns the ABookProfileUC_FK declared in this class, so it stays Nothing
            ' after conversion, even when the source is another commercial investor.
            Me.ABookUC_FK = base.ABookUC_FK
            If TypeOf base Is clsAddressBookProfileBuyerInvestorBase Then
                Dim sub_base As clsAddressBookProfileBuyerInvestorBase
                sub_base = CType(base, clsAddressBookProfileBuyerInvestorBase)
                Me.Needs1031 = sub_base.Needs1031
                Me.Needs1031ByDate = sub_base.Needs1031ByDate
                Me.Needs1031Amount = sub_base.Needs1031Amount
                Me.PriceFrom = sub_base.PriceFrom
                Me.PriceTo = sub_base.PriceTo
                Me.GRMFrom = sub_base.GRMFrom
                Me.GRMTo = sub_base.GRMTo
                Me.PricePerSqFtFrom = sub_base.PricePerSqFtFrom
                Me.PricePerSqFtTo = sub_base.PricePerSqFtTo
                Me.SqFtFrom = sub_base.SqFtFrom
                Me.SqFtTo = sub_base.SqFtTo
            End If
            If TypeOf base Is clsAddressBookProfileBuyerCommercial Then
                Dim sub_base As clsAddressBookProfileBuyerCommercial
                sub_base = CType(base, clsAddressBookProfileBuyerCommercial)
                Me.Calcs = sub_base.Calcs
                Me.InvestmentTypeUC_FK = sub_base.InvestmentTypeUC_FK
                Me.MinCashOnCash = sub_base.MinCashOnCash
                Me.MinCapRate = sub_base.MinCapRate
                Me.UnitsFrom = sub_base.UnitsFrom
                Me.UnitsTo = sub_base.UnitsTo
            End If
            ' Repeats the commercial buyer assignments for a same-type source and adds
            ' AmountToInvest and MinIRR.
            If TypeOf base Is clsAddressBookProfileInvestorCommercial Then
                Dim sub_base As clsAddressBookProfileInvestorCommercial
                sub_base = CType(base, clsAddressBookProfileInvestorCommercial)
                Me.Calcs = sub_base.Calcs
                Me.InvestmentTypeUC_FK = sub_base.InvestmentTypeUC_FK
                Me.MinCashOnCash = sub_base.MinCashOnCash
                Me.MinCapRate = sub_base.MinCapRate
                Me.UnitsFrom = sub_base.UnitsFrom
                Me.UnitsTo = sub_base.UnitsTo
                Me.AmountToInvest = sub_base.AmountToInvest
                Me.MinIRR = sub_base.MinIRR
            End If
            ' Cross-category case: this block carries over only the two investor values, since no
            ' residential criteria are assigned in this constructor.
            If TypeOf base Is clsAddressBookProfileInvestorResidential Then
                Dim sub_base As clsAddressBookProfileInvestorResidential
                sub_base = CType(base, clsAddressBookProfileInvestorResidential)
                Me.AmountToInvest = sub_base.AmountToInvest
                Me.MinIRR = sub_base.MinIRR
            End If
        End If
    End Sub

#End Region

#Region " Destructor "

    ''' <summary>
    ''' Has no effect; declaring it again here hides the inherited Dispose of the same name.
    ''' </summary>
    Public Sub Dispose()
    End Sub

#End Region

#Region " Properties "
    '********************************************************
    '   Properties
    '******************************************************** 

    Public Property ABookProfileUC_FK() As String
        Get
            ABookProfileUC_FK = m_ABookProfileUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookProfileUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' AmountToInvest and MinIRR are text, so a value such as "12.5" is stored as typed, with no
    ''' numeric check.
    ''' </summary>
    Public Property AmountToInvest() As String
        Get
            AmountToInvest = m_AmountToInvest
        End Get
        Set(ByVal Value As String)
            m_AmountToInvest = Value
        End Set
    End Property

    Public Property MinIRR() As String
        Get
            MinIRR = m_MinIRR
        End Get
        Set(ByVal Value As String)
            m_MinIRR = Value
        End Set
    End Property
#End Region

End Class
