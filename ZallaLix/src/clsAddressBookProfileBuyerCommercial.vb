' Builds a commercial buyer profile that adds no fields of its own and relies only on inherited
' properties. Its converting constructor takes any profile and always copies the shared address
' book fields. It then copies further groups only when the source's runtime type carries them, so
' another kind of profile can be turned into a commercial buyer while keeping the overlapping
' data.
Option Explicit On 

Public Class clsAddressBookProfileBuyerCommercial
    Inherits clsAddressBookProfileBuyerInvestorCommercialBase

#Region " enum "

#End Region

#Region " Data Members "
    '********************************************************
    '   Data Members
    '******************************************************** 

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
    ''' Each group below is an independent If rather than an ElseIf, so a source that matches
    ''' several types has every matching block applied in order.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookProfile)
        MyClass.New()
        ' A Nothing source yields the same empty profile as the parameterless constructor, with no
        ' error.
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
            ' The range and Needs1031 values are copied only when the source derives from
            ' clsAddressBookProfileBuyerInvestorBase; a plain clsAddressBookProfile instance skips
            ' this block.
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
            ' A commercial investor source has the same commercial properties under the same
            ' names, so this block repeats the assignments above. Its AmountToInvest and MinIRR
            ' are not copied.
            If TypeOf base Is clsAddressBookProfileInvestorCommercial Then
                Dim sub_base As clsAddressBookProfileInvestorCommercial
                sub_base = CType(base, clsAddressBookProfileInvestorCommercial)
                Me.Calcs = sub_base.Calcs
                Me.InvestmentTypeUC_FK = sub_base.InvestmentTypeUC_FK
                Me.MinCashOnCash = sub_base.MinCashOnCash
                Me.MinCapRate = sub_base.MinCapRate
                Me.UnitsFrom = sub_base.UnitsFrom
                Me.UnitsTo = sub_base.UnitsTo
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

End Class
