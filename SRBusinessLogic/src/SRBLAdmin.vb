Imports ZallaLix
Imports FenriLio

''' <summary>
''' Pass-through to SYSATRAAdmin for database maintenance and the admin settings groups, whose
''' classes are nested in clsAdmin.
''' </summary>
Public Class SRBLAdmin

    Dim objAdmin As New SYSATRAAdmin("TalneVio LLC", "TalneVio")
    Dim objCrypto As New RalneTo.SRCCrypto

#Region "admin"

    Public Function CleanUpDB() As Boolean
        'Deletes marked data and reclaims DB space
        CleanUpDB = objAdmin.CleanUpDB()
    End Function

    Public Function GetPriorityName(ByVal PriorityUC As Integer) As String
        'Returns priority name that belongs to PriorityUC
        GetPriorityName = objAdmin.GetPriorityName(PriorityUC)
    End Function

    Public Function GetCategoryName(ByVal CategoryUC As Integer) As String
        'Returns category name that belongs to CategoryUC
        GetCategoryName = objAdmin.GetCategoryName(CategoryUC)
    End Function

    ''' <summary>
    ''' The data layer's result is converted with CStr, so callers always receive it as text.
    ''' </summary>
    Public Function BackupDatabase(ByVal DBName As String, ByVal Path As String, ByVal Password As String) As String
        Return CStr(objAdmin.BackupDatabase(DBName, Path, Password))
    End Function

    Public Function RestoreDatabase(ByVal DBName As String, ByVal Path As String, ByVal password As String) As String
        Return CStr(objAdmin.RestoreDatabase(DBName, Path, password))
    End Function

#End Region

#Region "admin settings get and save"

    Public Function GetAdminSettings() As clsAdmin
        'Gets information about Admin Settings
        GetAdminSettings = objAdmin.GetAdminSettings()
    End Function

    Public Function UpdateAdminSettings(ByVal Admin As clsAdmin) As Boolean
        'Updates Admin Settings
        UpdateAdminSettings = objAdmin.UpdateAdminSettings(Admin)
    End Function

    Public Function GetAdminDealStatusAndApprovalSettings() As clsAdmin.clsDealStatusAndApprovalSettings
        'Gets information about Admin Settings
        GetAdminDealStatusAndApprovalSettings = objAdmin.GetAdminDealStatusAndApprovalSettings()
    End Function

    Public Function UpdateAdminDealStatusAndApprovalSettings(ByVal Admin As clsAdmin.clsDealStatusAndApprovalSettings) As Boolean
        'Updates Admin Settings
        UpdateAdminDealStatusAndApprovalSettings = objAdmin.UpdateAdminDealStatusAndApprovalSettings(Admin)
    End Function

    Public Function GetAdminEmailSettings() As clsAdmin.clsEmailSettings
        'Gets information about Admin Settings
        GetAdminEmailSettings = objAdmin.GetAdminEmailSettings()
    End Function

    ''' <summary>
    ''' The password is encrypted only for the save and then put back, so after a successful
    ''' call the caller's clsEmailSettings still holds the plain text.
    ''' </summary>
    Public Function UpdateAdminEmailSettings(ByVal Email As clsAdmin.clsEmailSettings) As Boolean
        'Updates Admin Settings
        Dim ec As New RalneTo.SRCCrypto
        Dim ecpass As String

        'first backup the password
        ecpass = Email.UserPassword

        'encrypt the password
        Email.UserPassword = ec.Encrypt(Email.UserPassword)

        ' If this call throws, the restore below still runs and Email.UserPassword gets the
        ' plain value back.
        Try
            UpdateAdminEmailSettings = objAdmin.UpdateAdminEmailSettings(Email)
        Finally
            'reset to the backup'ed decrypted password
            Email.UserPassword = ecpass
        End Try
    End Function

    Public Function GetAdminDealSettings() As clsAdmin.clsDealSettings
        'Gets information about Admin Settings
        GetAdminDealSettings = objAdmin.GetAdminDealSettings()
    End Function

    Public Function UpdateAdminDealSettings(ByVal Admin As clsAdmin.clsDealSettings) As Boolean
        'Updates Admin Settings
        UpdateAdminDealSettings = objAdmin.UpdateAdminDealSettings(Admin)
    End Function

    Public Function GetAdminCompanySettings() As clsAdmin.clsCompanySettings
        'Gets information about Admin Settings
        GetAdminCompanySettings = objAdmin.GetAdminCompanySettings()
    End Function

    Public Function UpdateAdminCompanySettings(ByVal Admin As clsAdmin.clsCompanySettings) As Boolean
        'Updates Admin Settings
        UpdateAdminCompanySettings = objAdmin.UpdateAdminCompanySettings(Admin)
    End Function

    Public Function GetAdminPropertySettings() As clsAdmin.clsPropertySettings
        'Gets information about Admin Settings
        GetAdminPropertySettings = objAdmin.GetAdminPropertySettings()
    End Function

    Public Function UpdateAdminPropertySettings(ByVal Admin As clsAdmin.clsPropertySettings) As Boolean
        'Updates Admin Settings
        UpdateAdminPropertySettings = objAdmin.UpdateAdminPropertySettings(Admin)
    End Function

#End Region

End Class
