''' <summary>
''' Base control for showing and editing one address book profile of a contact. It keeps the contact
''' form, the profile collection, an index into it and a commercial or residential deal view type as
''' protected state for derived controls. Its three overridable hooks are empty here, so filling the
''' form, filling the profile and setting up the view come only from overrides. ConvertProfile
''' rebuilds a profile as a different role while keeping its commercial or residential family.
''' </summary>
Public Class ContactProfileDataControl
    Inherits TalneVio.DataControl

#Region "CTOR"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Vars"
    Protected Profile As ZallaLix.clsAddressBookProfile
    Protected ProfileCollection As ZallaLix.clsAddressBookProfileCollection
    Protected ProfileIndex As Integer
    Protected DealTypeViewUC As Global.FenriLio.Enums.eABookProfileDealViewTypes
    Protected ContactForm As ContactForm
#End Region

#Region "Methods"

    ''' <summary>
    ''' Empty here, so calling it on this class does nothing; its arguments match the protected
    ''' ContactForm, ProfileCollection and ProfileIndex fields.
    ''' </summary>
    Public Overridable Sub FillProfileForm(ByVal contactform As ContactForm, ByVal profilecollection As ZallaLix.clsAddressBookProfileCollection, ByVal profileindex As Integer)

    End Sub

    Public Overridable Sub FillProfileObject()

    End Sub

    Public Overridable Sub SetupDealTypeView(ByVal dealtypeuc As Global.FenriLio.Enums.eABookProfileDealViewTypes)

    End Sub

#End Region

#Region "Helper Methods"
    ''' <summary>
    ''' Classifies the incoming profile, then builds a new profile of the requested role in that
    ''' same family, passing the old profile to its constructor. Example: an investor commercial
    ''' profile with typ eTenant yields a new tenant commercial profile. If typ is none of the four
    ''' handled roles, no branch returns and the result is Nothing.
    ''' </summary>
    Public Function ConvertProfile(ByVal profile As ZallaLix.clsAddressBookProfile, ByVal typ As FenriLio.Enums.eABookProfileTypes) As ZallaLix.clsAddressBookProfile
        Dim existingdealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes
        'Set the desired combo view type
        If TypeOf profile Is ZallaLix.clsAddressBookProfileBuyerCommercial Or _
            TypeOf profile Is ZallaLix.clsAddressBookProfileInvestorCommercial Or _
            TypeOf profile Is ZallaLix.clsAddressBookProfileLenderCommercial Or _
            TypeOf profile Is ZallaLix.clsAddressBookProfileTenantCommercial Then
            existingdealtypeuc = Global.FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
        Else
            ' Every profile that is not one of the four commercial classes, including Nothing,
            ' lands here and is treated as residential.
            existingdealtypeuc = Global.FenriLio.Enums.eABookProfileDealViewTypes.eResidential
        End If

        'Convert the profile
        Select Case typ
            Case FenriLio.Enums.eABookProfileTypes.eBuyer
                ' existingdealtypeuc only ever holds one of these two values, so one inner case
                ' always returns.
                Select Case existingdealtypeuc
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
                        Return New ZallaLix.clsAddressBookProfileBuyerCommercial(profile)
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eResidential
                        Return New ZallaLix.clsAddressBookProfileBuyerResidential(profile)
                End Select
            Case FenriLio.Enums.eABookProfileTypes.eInvestor
                Select Case existingdealtypeuc
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
                        Return New ZallaLix.clsAddressBookProfileInvestorCommercial(profile)
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eResidential
                        Return New ZallaLix.clsAddressBookProfileInvestorResidential(profile)
                End Select
            Case FenriLio.Enums.eABookProfileTypes.eLender
                Select Case existingdealtypeuc
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
                        Return New ZallaLix.clsAddressBookProfileLenderCommercial(profile)
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eResidential
                        Return New ZallaLix.clsAddressBookProfileLenderResidential(profile)
                End Select
            Case FenriLio.Enums.eABookProfileTypes.eTenant
                Select Case existingdealtypeuc
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
                        Return New ZallaLix.clsAddressBookProfileTenantCommercial(profile)
                    Case Global.FenriLio.Enums.eABookProfileDealViewTypes.eResidential
                        Return New ZallaLix.clsAddressBookProfileTenantResidential(profile)
                End Select
        End Select
    End Function
#End Region

End Class
