' Builds a residential buyer profile that declares no properties of its own. Its converting
' constructor lets a profile of another kind be re-created as a residential buyer. It always
' copies the shared fields, copies the buyer/investor ranges when the source has them, and copies
' the room, family and style criteria when the source is a residential buyer or a residential
' investor.
Option Explicit On 

Public Class clsAddressBookProfileBuyerResidential
    Inherits clsAddressBookProfileBuyerInvestorResidentialBase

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
    ''' Example: given a clsAddressBookProfileInvestorResidential, the shared fields and the
    ''' residential block at the end are copied, while that source's AmountToInvest and MinIRR are
    ''' not.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookProfile)
        MyClass.New()
        ' With Nothing, the new object stays as the parameterless constructor made it.
        If Not base Is Nothing Then
            ' These thirteen assignments cover the base profile's String fields except the class
            ' type and deal view type keys; MarkToSave is not copied either.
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
            ' The TypeOf test just above guarantees that CType succeeds; the same guard protects
            ' each block below.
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
            ' This block and the next assign the same eight inherited properties; one reads them
            ' from a residential buyer source, the other from a residential investor source.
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
