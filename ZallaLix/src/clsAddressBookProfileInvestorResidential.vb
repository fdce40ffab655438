' Builds a residential investor profile from inherited residential criteria plus its own
' ABookProfileUC_FK, AmountToInvest and MinIRR, all held as Strings. Its converting constructor
' mirrors the commercial investor's. It always copies the shared fields, then applies independent
' type-tested blocks: buyer/investor ranges, residential criteria from a residential investor or
' buyer, and the investor pair from a commercial investor. A profile of any of these kinds can
' therefore be re-created here with its overlapping values kept.
Option Explicit On 

Public Class clsAddressBookProfileInvestorResidential
    Inherits clsAddressBookProfileBuyerInvestorResidentialBase

#Region " enum "

#End Region

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

    'SQL AddressBookProfileInvestorResidentialUC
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
    ''' Example: converting a clsAddressBookProfileBuyerResidential fills the shared fields and its
    ''' eight residential criteria. AmountToInvest, MinIRR and ABookProfileUC_FK stay Nothing,
    ''' because no block reads them from a buyer.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookProfile)
        MyClass.New()
        ' With Nothing, the result equals a freshly constructed empty profile.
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
            Me.ABookUC_FK = base.ABookUC_FK
            ' Applies whenever the source's type derives from
            ' clsAddressBookProfileBuyerInvestorBase, regardless of category.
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
            ' For a same-type source, this is the block that also brings over AmountToInvest and
            ' MinIRR; no block assigns ABookProfileUC_FK.
            If TypeOf base Is clsAddressBookProfileInvestorResidential Then
                Dim sub_base As clsAddressBookProfileInvestorResidential
                sub_base = CType(base, clsAddressBookProfileInvestorResidential)
                Me.Calcs = sub_base.Calcs
                Me.BathroomsFrom = sub_base.BathroomsFrom
                Me.BathroomsTo = sub_base.BathroomsTo
                Me.BedroomsFrom = sub_base.BedroomsFrom
                Me.BedroomsTo = sub_base.BedroomsTo
                Me.NumFamiliesFrom = sub_base.NumFamiliesFrom
                Me.NumFamiliesTo = sub_base.NumFamiliesTo
                Me.StylesOfHome = sub_base.StylesOfHome
                Me.AmountToInvest = sub_base.AmountToInvest
                Me.MinIRR = sub_base.MinIRR
            End If
            ' Makes the same eight residential assignments as above, taken from a buyer source and
            ' without the investor pair.
            If TypeOf base Is clsAddressBookProfileBuyerResidential Then
                Dim sub_base As clsAddressBookProfileBuyerResidential
                sub_base = CType(base, clsAddressBookProfileBuyerResidential)
                Me.Calcs = sub_base.Calcs
                Me.BathroomsFrom = sub_base.BathroomsFrom
                Me.BathroomsTo = sub_base.BathroomsTo
                Me.BedroomsFrom = sub_base.BedroomsFrom
                Me.BedroomsTo = sub_base.BedroomsTo
                Me.NumFamiliesFrom = sub_base.NumFamiliesFrom
                Me.NumFamiliesTo = sub_base.NumFamiliesTo
                Me.StylesOfHome = sub_base.StylesOfHome
            End If
            ' From a commercial investor, this block adds AmountToInvest and MinIRR; no block here
            ' assigns commercial criteria such as UnitsFrom or MinCapRate.
            If TypeOf base Is clsAddressBookProfileInvestorCommercial Then
                Dim sub_base As clsAddressBookProfileInvestorCommercial
                sub_base = CType(base, clsAddressBookProfileInvestorCommercial)
                Me.AmountToInvest = sub_base.AmountToInvest
                Me.MinIRR = sub_base.MinIRR
            End If
        End If
    End Sub

#End Region

#Region " Destructor "

    ''' <summary>
    ''' Has no effect; there is nothing to release.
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
    ''' Stored as text, so any value, numeric or not, is accepted unchanged.
    ''' </summary>
    Public Property AmountToInvest() As String
        Get
            AmountToInvest = m_AmountToInvest
        End Get
        Set(ByVal Value As String)
            m_AmountToInvest = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AmountToInvest, this is kept exactly as entered, with no conversion or range check.
    ''' </summary>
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
