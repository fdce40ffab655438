' Shared, process-wide session state: admin settings and current user stay Nothing until assigned
' elsewhere, while the other three objects exist from first use.
Imports System.Data.SqlClient


Namespace [Global]

  Public Class PublicVariables
        Public Shared AdminSettings As clsAdmin
        Public Shared CurrentUser As clsUser
        Public Shared CurrentUserContactInfo As New clsAddressBookIndividual
        Public Shared CurrentUserCompanyInfo As New clsCompanyInfo
        Public Shared CustomFeatures As New clsCustomFeatures
    End Class


End Namespace
