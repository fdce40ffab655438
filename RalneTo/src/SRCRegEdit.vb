' Stores and reads an application's database connection settings and last login name under
' SOFTWARE\<company>\<application> registry keys, and reads a few machine-wide values such as the
' OS product name and service pack. Login, password and last-login values go through
' SRCCrypto.Encrypt before writing and SRCCrypto.Decrypt after reading. Each value must therefore
' be read back with the same encryption choice it was written with. RegistryReadDataSource and
' RegistryReadNetworkServer also fill the DB_* properties as a side effect, so those properties
' hold data only after one of these reads. Each method opens its own key and closes it in its
' Finally block.
Imports Microsoft.Win32

Public Class SRCRegEdit
    ''' <summary>
    ''' Selects which hive RegistryReadUserDefinedKey opens. Values start at 1, so an unset (0)
    ''' value matches no Case, leaves the key Nothing, and makes the later GetValue throw.
    ''' </summary>
    Enum eRegistryFolderKey
        eClassesRoot = 1
        eCurrentConfig = 2
        eCurrentUser = 3
        eDynData = 4
        eLocalMachine = 5
        ePerformanceData = 6
        eUsers = 7
    End Enum

    ' Your application's registry info
    Private CompanyName As String
    ''' <summary>
    ''' Together with CompanyName, forms every application path; "Co" and "App" give
    ''' SOFTWARE\Co\App\Database.
    ''' </summary>
    Private ApplicationName As String

    ' Your application's registry entries
    Private m_Server As String
    ''' <summary>
    ''' These backing fields stay Nothing until RegistryReadDataSource or RegistryReadNetworkServer
    ''' assigns them through the DB_* properties.
    ''' </summary>
    Private m_DB As String
    Private m_User As String
    Private m_Pass As String
    Private m_NetworkServer As String

    'constructor must specify both COMPANY and APP Name
    Public Sub New(ByVal strCompanyName As String, ByVal strApplicationName As String)
        ' The names are not checked, so empty strings or backslashes change the registry path that
        ' every method builds.
        CompanyName = strCompanyName
        ApplicationName = strApplicationName
    End Sub ' end public sub new(byval strCompanyName as string, byval strApplicationname as string)


    ' Save the current DB connection information to the registry.
    ' returns a status message.
    Public Function RegistryWriteDataSource(ByVal strDBServer As String, ByVal strDBName As String, ByVal strUserName As String, ByVal strPassword As String) As String
        Dim rk As RegistryKey
        ' The default constructor uses the built-in key and IV, so values encrypted here can be
        ' decrypted by any other default SRCCrypto.
        Dim crypto As New SRCCrypto
        Const strFolder As String = "Database" ' our HK_LOCAL_MACHINE\SOFTWARE\<companyname>\<applicationname>\database directory 

        ' Only SecurityException becomes a returned message; any other failure, such as one from
        ' Encrypt, propagates after Finally runs.
        Try
            ' True is writable True
            rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder, True)

            ' If the key does not exist then create it
            If rk Is Nothing Then rk = Registry.LocalMachine.CreateSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder)

            'create the values
            ' no need to encrypt the server and dbname
            rk.SetValue("Server", strDBServer)
            rk.SetValue("Database", strDBName)
            'encrypt the values, join them again.
            rk.SetValue("Login", crypto.Encrypt(strUserName))
            rk.SetValue("Password", crypto.Encrypt(strPassword))
            rk.Close()

            ' Callers get a status string rather than a Boolean, so success is told apart from
            ' failure only by comparing this text.
            Return "Registry key successfully created."
        Catch ex As System.Security.SecurityException 'catch security exceptions and display the message
            Return ex.Message
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rk Is Nothing Then rk.Close()
            rk = Nothing
        End Try
    End Function

    Public Function RegistryReadDataSource() As String

        Dim rkSubkey As RegistryKey
        Dim crypto As New SRCCrypto
        Const strFolder As String = "Database" 'our HK_LOCAL_MACHINE\SOFTWARE\<CompanyName>\<Application>\Database directory 

        Try
            ' false is read only
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder, False)

            ' Properites store all DB connection information.
            DB_Server = CStr(rkSubkey.GetValue("Server"))
            DB_DB = CStr(rkSubkey.GetValue("Database"))
            ' A missing value becomes Nothing; Convert.FromBase64String then fails inside Decrypt,
            ' which reports it as a CryptographicException.
            DB_User = crypto.Decrypt(CStr(rkSubkey.GetValue("Login")))
            DB_Pass = crypto.Decrypt(CStr(rkSubkey.GetValue("Password")))

            ' Server S, database D, user U and password P give "Data Source=S;Database=D;User
            ' ID=U;Password=P;", with the decrypted password in plain text.
            Return "Data Source=" & DB_Server & ";Database=" & DB_DB & ";User ID=" & DB_User & ";Password=" & DB_Pass & ";"
        Catch ex As Exception
            ' Rewrapping keeps the message and the original inner exception but drops the original
            ' exception type and stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try
    End Function

    ' Save the last login name to the registry.
    ' returns a status message.
    Public Function RegistryWriteLastLogin(ByVal strLastLoginName As String) As String
        Dim rk As RegistryKey
        Dim crypto As New SRCCrypto
        ' Stored under CurrentUser rather than LocalMachine, so each Windows user has their own
        ' last login.
        Const strFolder As String = "LastLogin" 'our HK_CURRENT_USER\SOFTWARE\<CompanyName>\<Application>\LastLogin directory 

        Try
            'true is writable
            rk = Registry.CurrentUser.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder, True)

            ' If the key does not exist then create it
            If rk Is Nothing Then rk = Registry.CurrentUser.CreateSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder)

            ' Encrypted with the default key, so only a default-constructed SRCCrypto in
            ' RegistryReadLastLogin can read it back.
            rk.SetValue("LoginID", crypto.Encrypt(strLastLoginName))
            rk.Close()

            Return "Registry key successfully created."
        Catch ex As System.Security.SecurityException 'catch security exceptions and display the message
            Return ex.Message
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rk Is Nothing Then rk.Close()
            rk = Nothing
        End Try
    End Function

    Public Function RegistryReadLastLogin() As String

        Dim rkSubkey As RegistryKey
        Dim crypto As New SRCCrypto


        ' Any exception is swallowed here, including a missing key or a failed decryption, so the
        ' function returns Nothing instead of throwing.
        Try
            'False is read only
            rkSubkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\LastLogin", False)

            ' Decrypt the ID
            Return crypto.Decrypt(CStr(rkSubkey.GetValue("LoginID")))

        Catch ex As Exception

        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try
    End Function

    ' Read the MSDE version number from the registry and return that to the calling module.
    Public Function RegistryReadMSDEKey() As String

        Dim rkSubkey As RegistryKey

        Try

            ' Reads the SQLDataRoot value from the Setup key of one fixed SQL Server instance
            ' name; if that instance is absent, the NullReferenceException is swallowed and
            ' Nothing is returned.
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\TALNEVIO\Setup", False)
            Return CStr(rkSubkey.GetValue("SQLDataRoot"))

        Catch ex As Exception
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try

    End Function

    Public Function RegistryReadMDACKey() As String

        Dim rkSubkey As RegistryKey

        Try

            ' Opened read-only by default. A missing DataAccess key leads to a swallowed exception
            ' and a Nothing result.
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\DataAccess")
            Return CStr(rkSubkey.GetValue("FullInstallVer"))

        Catch ex As Exception
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try

    End Function

    ' Read the service pack number from the registry and return that to the calling module.
    Public Function RegistryReadSPKey() As String

        Dim rkSubkey As RegistryKey

        Try
            ' CSDVersion is empty or absent on systems without a service pack, which gives "" or
            ' Nothing respectively.
            rkSubkey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion")
            Return CStr(rkSubkey.GetValue("CSDVersion"))
        Catch ex As Exception
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try

    End Function

    ' Read the O/S number from the registry and return that to the calling module.
    Public Function RegistryReadOSKey() As String

        Dim rkSubkey As RegistryKey

        Try
            ' Reads the same CurrentVersion key as RegistryReadSPKey but returns its ProductName
            ' value.
            rkSubkey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion")
            Return CStr(rkSubkey.GetValue("ProductName"))
        Catch ex As Exception
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Writes any named value under the application's LocalMachine path, creating the folder key
    ''' when needed. The encrypted flag must be passed again to RegistryReadKey when reading.
    ''' </summary>
    Public Function RegistryWriteKey(ByVal folder As String, ByVal key As String, ByVal value As String, Optional ByVal encrypted As Boolean = False) As Boolean
        Dim rk As RegistryKey
        Dim crypto As New SRCCrypto


        Try
            'true is writable
            rk = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & folder, True)

            ' If the key does not exist then create it
            If rk Is Nothing Then rk = Registry.LocalMachine.CreateSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & folder)

            ' SetValue on the same name overwrites, so the value left stored is the one written in
            ' the If below.
            rk.SetValue(key, value)

            If encrypted = True Then
                rk.SetValue(key, crypto.Encrypt(value))
            Else
                rk.SetValue(key, value)
            End If


            rk.Close()

            ' True is the only value returned; every failure leaves the method as an exception
            ' instead of False.
            Return True

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rk Is Nothing Then rk.Close()
            rk = Nothing
        End Try
    End Function

    ''' <summary>
    ''' With encrypted True, the stored text must be Base64 from SRCCrypto.Encrypt, or Decrypt
    ''' throws and the error is rewrapped below.
    ''' </summary>
    Public Function RegistryReadKey(ByVal folder As String, ByVal key As String, Optional ByVal encrypted As Boolean = False) As String

        Dim rkSubkey As RegistryKey
        Dim crypto As New SRCCrypto

        Try
            ' false is read only
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & folder, False)

            If encrypted = True Then
                Return crypto.Decrypt(CStr(rkSubkey.GetValue(key)))
            Else
                Return CStr(rkSubkey.GetValue(key))
            End If

        Catch ex As System.Security.SecurityException
            ' SecurityException is rethrown unchanged so callers can still catch it by type, while
            ' other errors are wrapped as plain Exception.
            Throw
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try
    End Function

    Public Function RegistryReadUserDefinedKey(ByVal registryfolderkey As eRegistryFolderKey, ByVal folder As String, ByVal key As String) As String
        Dim rkSubkey As RegistryKey

        Try
            ' Each Case opens the chosen hive read-only; the result is used only for reading the
            ' single named value.
            Select Case registryfolderkey
                Case eRegistryFolderKey.eClassesRoot
                    rkSubkey = Registry.ClassesRoot.OpenSubKey(folder, False)
                Case eRegistryFolderKey.eCurrentConfig
                    rkSubkey = Registry.CurrentConfig.OpenSubKey(folder, False)
                Case eRegistryFolderKey.eCurrentUser
                    rkSubkey = Registry.CurrentUser.OpenSubKey(folder, False)
                Case eRegistryFolderKey.eDynData
                    rkSubkey = Registry.DynData.OpenSubKey(folder, False)
                Case eRegistryFolderKey.eLocalMachine
                    rkSubkey = Registry.LocalMachine.OpenSubKey(folder, False)
                Case eRegistryFolderKey.ePerformanceData
                    rkSubkey = Registry.PerformanceData.OpenSubKey(folder, False)
                Case eRegistryFolderKey.eUsers
                    rkSubkey = Registry.Users.OpenSubKey(folder, False)
            End Select

            'false means we want to read only....
            Return CStr(rkSubkey.GetValue(key))

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try
    End Function

    ' Read the current network server from the registry
    ' and return that to the calling module.
    Public Function RegistryReadNetworkServer() As String

        Dim rkSubkey As RegistryKey
        Dim crypto As New SRCCrypto
        Const strFolder As String = "Database" ' our HK_LOCAL_MACHINE\SOFTWARE\<CompanyName>\<Application>\database directory 

        ' NetworkServer is not written by any fixed-name method here; RegistryWriteKey with folder
        ' "Database" and key "NetworkServer" can supply it.
        Try
            ' false is read only
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder, False)

            ' Properites store all DB connection information.
            DB_NetworkServer = CStr(rkSubkey.GetValue("NetworkServer"))
            ' Also cached in DB_NetworkServer, so later reads of that property return this value
            ' without another registry access.
            Return DB_NetworkServer
        Catch ex As System.Security.SecurityException
            Throw
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            crypto.Dispose()
            crypto = Nothing
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try
    End Function

    Public Function TestForRegistryFolder() As Boolean
        Dim rkSubkey As RegistryKey
        Const strFolder As String = "Database" ' our HK_LOCAL_MACHINE\SOFTWARE\<CompanyName>\<Application>\database directory 

        ' Only checks whether the Database key exists. Its values are not read, so an existing but
        ' empty key still returns True.
        Try
            ' false is read only
            rkSubkey = Registry.LocalMachine.OpenSubKey("SOFTWARE\" & CompanyName & "\" & ApplicationName & "\" & strFolder, False)

            If rkSubkey Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As System.Security.SecurityException
            ' A lack of read permission surfaces as SecurityException rather than False, so
            ' callers must handle both outcomes.
            Throw
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        Finally
            If Not rkSubkey Is Nothing Then rkSubkey.Close()
            rkSubkey = Nothing
        End Try

    End Function

    ''' <summary>
    ''' After RegistryReadDataSource, this holds the decrypted user name, not the ciphertext stored
    ''' in the registry.
    ''' </summary>
    Public Property DB_User() As String
        Get
            Return m_User
        End Get
        Set(ByVal Value As String)
            m_User = Value
        End Set
    End Property

    Public Property DB_DB() As String
        Get
            Return m_DB
        End Get
        Set(ByVal Value As String)
            m_DB = Value
        End Set
    End Property

    Public Property DB_Server() As String
        Get
            Return m_Server
        End Get
        Set(ByVal Value As String)
            m_Server = Value
        End Set
    End Property

    ''' <summary>
    ''' After RegistryReadDataSource, this holds the decrypted password in memory for the object's
    ''' lifetime.
    ''' </summary>
    Public Property DB_Pass() As String
        Get
            Return m_Pass
        End Get
        Set(ByVal Value As String)
            m_Pass = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by RegistryReadNetworkServer; RegistryReadDataSource leaves it unchanged.
    ''' </summary>
    Public Property DB_NetworkServer() As String
        Get
            Return m_NetworkServer
        End Get
        Set(ByVal Value As String)
            m_NetworkServer = Value
        End Set
    End Property

End Class
