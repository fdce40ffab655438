' Base user control for editing an address-book reverse-search profile, where derived controls are
' expected to fill in the overridable setup, fill and clear hooks, whose bodies here are empty.
' The one concrete method, ConvertSearchProfile, switches a profile to another party type (buyer,
' investor, lender or tenant) while keeping its commercial or residential kind. It does this by
' returning a new instance and copying no data from the input.
Partial Public Class CPReverseSearchDataControl

#Region " Class Data "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " Class Interface "
    ''' <summary>
    ''' Protected state for derived controls; nothing in this class assigns Profile or
    ''' DealTypeViewUC.
    ''' </summary>
    Protected Profile As ZallaLix.clsAddressBookSearchProfile
    Protected DealTypeViewUC As FenriLio.Enums.eABookProfileDealViewTypes
    ''' <summary>
    ''' These empty hooks do nothing here and do not touch Profile or DealTypeViewUC.
    ''' </summary>
    Overridable Sub SetupForm(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)

    End Sub

    Overridable Sub SetupDealTypeView(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
    End Sub
    ''' <summary>
    ''' With no assignment in the body, this base version returns Nothing.
    ''' </summary>
    Overridable Function FillAndGetProfileSearchObject() As ZallaLix.clsAddressBookSearchProfile

    End Function
    Overridable Sub FillProfileSearch()

    End Sub
    Overridable Sub ClearInfo()

    End Sub
    ''' <summary>
    ''' Returns Nothing when typ is not one of the four listed cases.
    ''' </summary>
    Function ConvertSearchProfile(ByVal profile As ZallaLix.clsAddressBookSearchProfile, ByVal typ As FenriLio.Enums.eABookProfileTypes) As ZallaLix.clsAddressBookSearchProfile
        Dim dealtype As FenriLio.Enums.eABookProfileDealViewTypes

        ' Any profile that is not one of these four commercial classes counts as residential, and
        ' that includes Nothing. Because Or does not short-circuit, all four checks are evaluated.
        If TypeOf profile Is ZallaLix.clsAddressBookSearchProfileBuyerCommercial Or TypeOf profile Is ZallaLix.clsAddressBookSearchProfileInvestorCommercial Or TypeOf profile Is ZallaLix.clsAddressBookSearchProfileLenderCommercial Or TypeOf profile Is ZallaLix.clsAddressBookSearchProfileTenantCommercial Then
            dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
        Else
            dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential
        End If

        ' Each branch returns a fresh, empty object. For example, a BuyerCommercial input with typ
        ' eTenant yields a new TenantCommercial.
        Select Case typ
            Case FenriLio.Enums.eABookProfileTypes.eBuyer
                ' dealtype is always one of the two values set above, so one branch always assigns
                ' a result.
                If dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileBuyerCommercial
                ElseIf dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileBuyerResidential
                End If
            Case FenriLio.Enums.eABookProfileTypes.eInvestor
                If dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileInvestorCommercial
                ElseIf dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileInvestorResidential
                End If
            Case FenriLio.Enums.eABookProfileTypes.eLender
                If dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileLenderCommercial
                ElseIf dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileLenderResidential
                End If
            Case FenriLio.Enums.eABookProfileTypes.eTenant
                If dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileTenantCommercial
                ElseIf dealtype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    ConvertSearchProfile = New ZallaLix.clsAddressBookSearchProfileTenantResidential
                End If
        End Select
    End Function
#End Region


End Class
