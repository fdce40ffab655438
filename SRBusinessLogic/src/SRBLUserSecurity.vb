' Provides the business layer for users, groups, security rights, sessions, licences and team
' membership. Nearly every method delegates to one SYSATRAUserSecurity instance for storage and to
' one SRCCrypto instance for passwords; both are created in the constructor and shared by all
' calls. Create and update methods check lengths and formats first and throw specific exception
' types. They then encrypt passwords before passing them down, and AuthenticateUser decrypts the
' stored value to compare it. Validation exceptions are rethrown unchanged, while other failures
' are usually wrapped in a new System.Exception with the original message and inner exception.
' Team membership is written through SaveTeamInfo only after the user row exists, and
' GetUsersForUserSQL builds the query text that GetUsersForUser runs.
Imports ZallaLix
Public Class SRBLUserSecurity
    ''' <summary>
    ''' Data-access object behind almost every method here; it is only assigned in New, so each
    ''' instance depends on the constructor having run.
    ''' </summary>
    Private objUserSecurity As SYSATRAUserSecurity
    ''' <summary>
    ''' Shared encryptor, used by Encrypt on every write and by Decrypt in AuthenticateUser;
    ''' checkDBForPassword looks rows up by encrypted value, so it can only match if Encrypt gives
    ''' the same output for the same input.
    ''' </summary>
    Private objCrypto As RalneTo.SRCCrypto

    ''' <summary>
    ''' Error categories; the methods in this class signal failures by throwing exception classes
    ''' rather than by returning these values.
    ''' </summary>
    Public Enum ErrorCodes
        eDatabaseAccessError
        eInvalidUserIDLength
        eInvalidPasswordLength
        eInvalidLoginAuthentication
    End Enum

    ''' <summary>
    ''' Short create path: ID and password must each be 1 to 20 characters and the ID must not
    ''' already exist. It returns True on success, and every failure path throws instead of
    ''' returning False.
    ''' </summary>
    Public Function CreateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String) As Boolean
        Try
            ' Or evaluates both sides, and Len of Nothing is 0, so a null ID fails the length test
            ' too; "abc" (3) passes, a 21-character ID throws.
            If Len(UserID) > 20 Or Len(UserID) < 1 Then
                Throw New SRBLExceptionInvalidUserIDLength
            End If
            If Len(Password) > 20 Or Len(Password) < 1 Then
                Throw New SRBLExceptionInvalidPasswordLength
            End If
            ' Any row in the "Users" table of the lookup means the ID is taken, so the check
            ' depends on the data layer naming that table "Users".
            Dim dsUser As DataSet = GetUser(UserID)
            If dsUser.Tables("Users").Rows.Count > 0 Then
                Throw New SRBLExceptionUserNameAlreadyExists
            Else
                objUserSecurity.CreateUser(UserID, objCrypto.Encrypt(Password), UserGroup)
                Return True
            End If
        Catch excep As SRBLExceptionInvalidPasswordLength
            Throw excep
        Catch excep2 As SRBLExceptionInvalidUserIDLength
            Throw excep2
        Catch excep4 As SRBLExceptionUserNameAlreadyExists
            Throw excep4
        Catch excep3 As System.Exception
            CreateUser = False
            Throw New System.Exception(excep3.Message, excep3.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Full create path: beyond the short overload it rejects spaces and the reserved ID. It saves
    ''' the contact first so its ID can be stored on the user, encrypts the email password too, and
    ''' applies the optional team table only after the user row exists.
    ''' </summary>
    Public Function CreateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String, ByVal contact As ZallaLix.clsAddressBook, ByVal Active As Boolean, ByVal EmailUserName As String, ByVal EmailPassword As String, Optional ByVal dtTeams As DataTable = Nothing) As Boolean
        Try
            If Len(UserID) > 20 Or Len(UserID) < 1 Then
                Throw New SRBLExceptionInvalidUserIDLength
            End If
            ' InStr returns a 1-based position, so any space gives a value above 0; "john smith"
            ' gives 5 and is rejected.
            If InStr(UserID, " ") > 0 Then
                Throw New SRBLExceptionUserIDContainsSpaces
            End If
            If Len(Password) > 20 Or Len(Password) < 1 Then
                Throw New SRBLExceptionInvalidPasswordLength
            End If
            ' LCase makes the reserved-ID test case-insensitive, so "Default123" is rejected as
            ' well.
            If LCase(UserID) = "default123" Then
                Throw New SRBLExceptionDefaultUserID()
            End If
            Dim dsUser As DataSet = GetUser(UserID)
            If dsUser.Tables("Users").Rows.Count > 0 Then
                Throw New SRBLExceptionUserNameAlreadyExists
            Else
                Dim objABook As New SRBLAddressBook
                ' The contact is forced to non-private before saving, whatever the caller set.
                contact.IsPrivate = False 'bug#1052 05/26/08
                ' The returned contact ID is the link between the new user row and its
                ' address-book row, and it is passed into objUserSecurity.CreateUser below.
                Dim ID As Integer = objABook.SaveContactInfo(UserID, contact)
                'whoever adds a user has the name set to them as their AB
                If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.ePro Or _
                    ZallaLix.clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.ePremier Then
                    ' This runs only at the Pro and Premier software levels; at other levels the
                    ' related-user row for the entering user is left in place.
                    objABook.DeleteFromtblABookRelatedUsers(ID, contact.WhoEntered)
                End If

                ' Both passwords pass through Encrypt, including an empty email password.
                objUserSecurity.CreateUser(UserID, objCrypto.Encrypt(Password), UserGroup, ID, Active, EmailUserName, objCrypto.Encrypt(EmailPassword))
                If Not dtTeams Is Nothing Then
                    'this is done here because user must exist before loginname is inserted
                    'when user is first created email password is "" so it would throw error
                    SaveTeamInfo(dtTeams, UserID)

                    ' Both settings are compared as the exact string "True", so "true" or "1" does
                    ' not switch this branch on; both must be set.
                    If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And _
                 ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                        If dtTeams.Rows.Count > 0 Then
                            ' Only the first team row's Admin flag is read. If it is set and the
                            ' group is not exactly "Admin" (case-sensitive), the user is moved to
                            ' Admin and their user-only rights are removed, so the group rights
                            ' apply.
                            If (dtTeams.Rows(0).Item("Admin") = True And UserGroup <> "Admin") Then
                                'is not user so change to admin
                                objUserSecurity.UpdateGroupofUser(UserID, "Admin")
                                objUserSecurity.RemoveAllUserOnlySecurityRight(UserID)
                            End If
                        End If
                    End If
                End If
                Return True
            End If
        Catch excepd As SRBLExceptionDefaultUserID
            CreateUser = False
            Throw excepd
        Catch UserContainsSpaces As SRBLExceptionUserIDContainsSpaces
            CreateUser = False
            Throw UserContainsSpaces
        Catch excep As SRBLExceptionInvalidPasswordLength
            CreateUser = False
            Throw excep
        Catch excep2 As SRBLExceptionInvalidUserIDLength
            CreateUser = False
            Throw excep2
        Catch excep4 As SRBLExceptionUserNameAlreadyExists
            CreateUser = False
            Throw excep4
        Catch excep3 As System.Exception
            CreateUser = False
            Throw New System.Exception(excep3.Message, excep3.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the stored ID matches case-insensitively and the decrypted stored
    ''' password equals the input exactly. An unknown user and a wrong password both throw the same
    ''' mismatch exception, so False is never returned normally.
    ''' </summary>
    Public Function AuthenticateUser(ByVal UserID As String, ByVal Password As String) As Boolean
        Try
            Dim dsUser As DataSet = GetUser(UserID)
            ' An unknown user gets the same exception as a wrong password, so callers cannot tell
            ' the two cases apart from the exception type.
            If dsUser.Tables("Users").Rows.Count < 1 Then
                Throw New SRBLExceptionUserNameAndPasswordMismatch
            End If
            Dim ValidUserID As String
            Dim ValidPassword As String
            ValidUserID = CStr(dsUser.Tables("Users").Rows(0).Item("UserID"))
            ValidPassword = CStr(dsUser.Tables("Users").Rows(0).Item("Password"))

            ' And evaluates both operands, so Decrypt runs even when the IDs differ; the password
            ' test is case-sensitive while the ID test is not.
            If LCase(ValidUserID) = LCase(UserID) And objCrypto.Decrypt(ValidPassword) = Password Then
                Return True
            Else
                AuthenticateUser = False
                Throw New SRBLExceptionUserNameAndPasswordMismatch
            End If
        Catch excep As SRBLExceptionUserNameAndPasswordMismatch
            Throw excep
        Catch excep2 As System.Exception
            AuthenticateUser = False
            Throw New System.Exception(excep2.Message, excep2.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Pass-through; the callers in this class expect the result to contain a table named "Users".
    ''' </summary>
    Public Function GetUser(ByVal UserID As String) As DataSet
        Try
            Return objUserSecurity.GetUser(UserID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function GetUser() As DataSet
        Try
            Return objUserSecurity.GetUser()
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' True if any returned row for this user and right has UserSecurityRightsHasPermission set,
    ''' and False when there are no rows. For example, rows [False, True] give True, stopping at the
    ''' second row.
    ''' </summary>
    Public Function UserHasSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long) As Boolean
        Try
            Dim dsSecurityRight As DataSet = objUserSecurity.GetUserSecurityRights(UserID, SecurityRight)
            If dsSecurityRight.Tables("UserSecurityRights").Rows.Count < 1 Then
                Return False
            Else
                UserHasSecurityRight = False
                Dim rowNumber As Long
                For rowNumber = 0 To dsSecurityRight.Tables("UserSecurityRights").Rows.Count - 1
                    If dsSecurityRight.Tables("UserSecurityRights").Rows(CInt(rowNumber)).Item("UserSecurityRightsHasPermission") = True Then
                        UserHasSecurityRight = True
                        Exit For
                    End If
                Next
            End If
        Catch excep As System.Exception
            UserHasSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Starts from True and drops to False if any row's flag is False, so every row must grant; no
    ''' rows gives False. For example, [True, True] gives True and [True, False] gives False. The
    ''' loop does not exit early, but the result is the same.
    ''' </summary>
    Public Function GroupHasSecurityRight(ByVal GroupID As String, ByVal SecurityRight As Long) As Boolean
        Try
            Dim dsSecurityRight As DataSet = objUserSecurity.GetGroupSecurityRights(GroupID, SecurityRight)
            If dsSecurityRight.Tables("GroupSecurityRights").Rows.Count < 1 Then
                Return False
            Else
                GroupHasSecurityRight = True
                Dim rowNumber As Long
                For rowNumber = 0 To dsSecurityRight.Tables("GroupSecurityRights").Rows.Count - 1
                    'Changed this to be false because getgroupsecuirty right returns inverse
                    If dsSecurityRight.Tables("GroupSecurityRights").Rows(CInt(rowNumber)).Item("UserSecurityRightsHasPermission") = False Then
                        GroupHasSecurityRight = False
                    End If
                Next
            End If
        Catch excep As System.Exception
            GroupHasSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function GetUserSecurityRights(ByVal UserID As String) As DataSet
        Try
            Return objUserSecurity.GetUserSecurityRights(UserID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function GetGroupSecurityRights(ByVal GroupID As String) As DataSet
        Try
            Return objUserSecurity.GetGroupSecurityRights(GroupID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' The group ID must be 3 to 10 characters; "ab" throws, "sales" passes. The description is not
    ''' checked.
    ''' </summary>
    Public Function CreateGroup(ByVal GroupID As String, ByVal GroupDescription As String) As Boolean
        Try
            If Len(GroupID) > 10 Or Len(GroupID) < 3 Then
                Throw New SRBLExceptionInvalidGroupIDLength
            End If
            objUserSecurity.CreateGroup(GroupID, GroupDescription)
            Return True
        Catch excep As SRBLExceptionInvalidGroupIDLength
            Throw excep
        Catch excep2 As System.Exception
            CreateGroup = False
            Throw New System.Exception(excep2.Message, excep2.InnerException)
        End Try
    End Function
    Public Function GetGroup(ByVal GroupID As String) As DataSet
        Try
            Return objUserSecurity.GetGroup(GroupID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function GetGroup() As DataSet
        Try
            Return objUserSecurity.GetGroup()
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Deny is passed straight through; its effect is decided by the data layer.
    ''' </summary>
    Public Function AddUserSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long, ByVal Deny As Boolean) As Boolean
        Try
            objUserSecurity.AddUserSecurityRight(UserID, SecurityRight, Deny)
            Return True
        Catch excep As System.Exception
            AddUserSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function RemoveUserSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long) As Boolean
        Try
            objUserSecurity.RemoveUserSecurityRight(UserID, SecurityRight)
            Return True
        Catch excep As System.Exception
            RemoveUserSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function AddGroupSecurityRight(ByVal GroupID As String, ByVal SecurityRight As Long, ByVal Deny As Boolean) As Boolean
        Try
            objUserSecurity.AddGroupSecurityRight(GroupID, SecurityRight, Deny)
            Return True
        Catch excep As System.Exception
            AddGroupSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function RemoveGroupSecurityRight(ByVal GroupID As String, ByVal SecurityRight As Long) As Boolean
        Try
            objUserSecurity.RemoveGroupSecurityRight(GroupID, SecurityRight)
            Return True
        Catch excep As System.Exception
            RemoveGroupSecurityRight = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Only the password length (1 to 20) is checked here; the user ID is passed through as given,
    ''' and the password is encrypted before storing.
    ''' </summary>
    Public Function UpdatePassword(ByVal userID As String, ByVal Password As String) As Boolean
        Try
            If Len(Password) > 20 Or Len(Password) < 1 Then
                Throw New SRBLExceptionInvalidPasswordLength
            End If
            objUserSecurity.UpdateUserPassword(userID, objCrypto.Encrypt(Password))
            Return True
        Catch excep As SRBLExceptionInvalidPasswordLength
            UpdatePassword = False
            Throw excep
        Catch excep As SRBLExceptionInvalidUserIDLength
            UpdatePassword = False
            Throw excep
        Catch excep As SRBLExceptionUserNameAlreadyExists
            UpdatePassword = False
            Throw excep
        Catch excep As System.Exception
            UpdatePassword = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Creates the data-access and crypto objects every other method depends on; the data-access
    ''' object is built with two fixed name strings.
    ''' </summary>
    Public Sub New()
        objUserSecurity = New SYSATRAUserSecurity("TalneVio LLC", "TalneVio")
        objCrypto = New RalneTo.SRCCrypto()
    End Sub

    ''' <summary>
    ''' Encrypts the candidate and reports whether the data layer returns any matching row. There is
    ''' no Try block, so errors reach the caller unwrapped.
    ''' </summary>
    Public Function checkDBForPassword(ByVal password As String) As Boolean
        Dim ds As DataSet
        ds = objUserSecurity.checkDBForPassword(objCrypto.Encrypt(password))
        If ds.Tables("usp_CheckPassword").Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads Active from the first user row. For an unknown ID, Rows(0) throws, and that exception
    ''' is wrapped and rethrown rather than returning False.
    ''' </summary>
    Public Function CheckIfActive(ByVal userID As String) As Boolean
        Try
            Dim ds As DataSet = GetUser(userID)

            If (ds.Tables("Users").Rows(0).Item("Active") = True) Then Return True
            Return False
        Catch excep As System.Exception
            CheckIfActive = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function GetLicenseSchema() As FenriLio.Enums.eLicenseSchema
        Try
            Return objUserSecurity.GetLicenseSchema
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function GetNumberLoggedOn() As Integer
        Try
            Return objUserSecurity.GetNumberLoggedOn
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function GetNumberLicenses() As Integer
        Try
            Return objUserSecurity.GetNumberLicenses
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function GetUserClass(ByVal UserID As String) As ZallaLix.clsUser
        Try
            Return objUserSecurity.GetUserClass(UserID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' bRetVal starts False and becomes True only when the data layer reports success.
    ''' </summary>
    Public Function AddSession(ByVal sessionID As String, ByVal computerName As String, ByVal userID As String) As Boolean
        Dim bRetVal As Boolean
        Try
            If objUserSecurity.AddSession(sessionID, computerName, userID) Then bRetVal = True
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
        Return bRetVal
    End Function

    ''' <summary>
    ''' Each optional argument defaults to an empty string and is passed on as is, so the data layer
    ''' decides how empty values narrow the check.
    ''' </summary>
    Public Function CheckSession(Optional ByVal sessionID As String = "", Optional ByVal computerName As String = "", Optional ByVal userID As String = "") As String
        Try
            Return objUserSecurity.CheckSession(sessionID, computerName, userID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function DeleteSession(ByVal sessionID As String) As Boolean
        Dim bRetVal As Boolean
        Try
            If objUserSecurity.DeleteSession(sessionID) Then bRetVal = True
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
        Return bRetVal
    End Function
    Public Function GetSessionComputerName(ByVal sessionID As String) As String
        Try
            Return objUserSecurity.GetSessionComputerName(sessionID)
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function GetNumberActiveUsers() As Integer
        Try
            Return objUserSecurity.GetNumberActiveUsers()
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' On logon the caller's date string is forwarded; on logoff it is ignored and an empty string
    ''' is sent instead.
    ''' </summary>
    Public Sub UpdateLoginInfo(ByVal userid As String, Optional ByVal logon As Boolean = True, Optional ByVal loginDate As String = "")
        Try
            If logon Then
                objUserSecurity.UpdateLoginInfo(userid, True, loginDate)
            Else
                objUserSecurity.UpdateLoginInfo(userid, False, "")
            End If
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Sub

    ''' <summary>
    ''' Declared without an As clause, so it returns Object holding True. It validates, updates the
    ''' contact, then updates the user. The last argument is True only when the supplied password
    ''' differs from the Password property of the current user class. Both passwords are
    ''' re-encrypted on every call.
    ''' </summary>
    Public Function UpdateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String, ByVal contact As ZallaLix.clsAddressBook, ByVal Active As Boolean, ByVal EmailUserName As String, ByVal EmailPassword As String, Optional ByVal dtteams As DataTable = Nothing)
        Dim tempUser As ZallaLix.clsUser = New ZallaLix.clsUser
        Try
            If Len(UserID) > 20 Or Len(UserID) < 1 Then
                Throw New SRBLExceptionInvalidUserIDLength
            End If
            If Len(Password) > 20 Or Len(Password) < 1 Then
                Throw New SRBLExceptionInvalidPasswordLength
            End If
            Dim objAb As New SRBLAddressBook
            Dim ID As Integer = objAb.UpdateContactInfo(UserID, contact)
            tempUser = Me.GetUserClass(UserID)
            If Password <> tempUser.Password Then
                objUserSecurity.UpdateUser(UserID, objCrypto.Encrypt(Password), UserGroup, Active, EmailUserName, objCrypto.Encrypt(EmailPassword), True)
            Else
                objUserSecurity.UpdateUser(UserID, objCrypto.Encrypt(Password), UserGroup, Active, EmailUserName, objCrypto.Encrypt(EmailPassword), False)
            End If
            If Not dtteams Is Nothing Then

                'not one of the ISAdmin - letter requires that there
                'is at least one ISAdmin
                If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And _
                   ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                    ' AndAlso stops Rows(0) from being read when the team table is empty.
                    If dtteams.Rows.Count > 0 AndAlso _
                        (dtteams.Rows(0).Item("Admin") = True And UserGroup <> "Admin") Then
                        'is not user so change to admin
                        objUserSecurity.UpdateGroupofUser(UserID, "Admin")
                    End If

                    ' An empty team table means the user is being removed from every team, which
                    ' is refused when they are an ISAdmin and the last one.
                    If dtteams.Rows.Count = 0 Then

                        Dim teams As New ZallaLix.SYSATRATeams("TalneVio LLC", "TalneVio")
                        If teams.IamISAdmin(UserID) And teams.IAmLastISAdmin(UserID) Then
                            Throw New SRBLExceptionLastISAdmin

                        End If
                    ElseIf dtteams.Rows(0).Item("HiddenUC") <> "1" Then
                        'not new - they were not removed from all teams

                        Dim teams As New ZallaLix.SYSATRATeams("TalneVio LLC", "TalneVio")
                        ' Same last-ISAdmin guard, applied when the first row's HiddenUC is not
                        ' "1". By this point the user and contact rows are already updated; only
                        ' the team change is stopped.
                        If teams.IamISAdmin(UserID) And teams.IAmLastISAdmin(UserID) Then
                            Throw New SRBLExceptionLastISAdmin

                        End If
                    End If
                End If
                ' Runs whenever a team table is supplied, whether or not team filtering is
                ' enabled, and only after the ISAdmin checks have passed.
                SaveTeamInfo(dtteams, UserID)
            End If
            Return True

        Catch excep As SRBLExceptionInvalidPasswordLength
            UpdateUser = False
            Throw excep
        Catch excep As SRBLExceptionInvalidUserIDLength
            UpdateUser = False
            Throw excep
        Catch excep As SRBLExceptionUserNameAlreadyExists
            UpdateUser = False
            Throw excep
        Catch excep As SRBLExceptionLastISAdmin
            UpdateUser = False
            Throw excep
        Catch excep As System.Exception
            UpdateUser = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Three-way result: 0 when there is no user-specific row, -1 when the row denies, and 1 when
    ''' it grants, letting callers fall back to group rights on 0.
    ''' </summary>
    Public Function UserOnlyHasSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long) As Integer
        Try
            Dim dsSecurityRight As DataSet = objUserSecurity.GetUserOnlySecurityRights(UserID, SecurityRight)
            If dsSecurityRight.Tables("UserSecurityRights").Rows.Count < 1 Then
                Return 0
            Else
                Dim rowNumber As Long
                'Changed this to return -1 if the person has no rights inserted into tblusersecurityrights
                'this has to be done because of problem with user settings being different than groupings
                'If the user doesnt have any user settings if sticks with group rights
                If dsSecurityRight.Tables("UserSecurityRights").Rows(CInt(rowNumber)).Item("UserSecurityRightsHasPermission") = False Then
                    Return -1
                Else
                    Return 1
                End If
            End If
        Catch excep As System.Exception
            UserOnlyHasSecurityRight = 0
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Returns whatever boolean the data layer reports, defaulting to False.
    ''' </summary>
    Public Function DeleteGroup(ByVal groupID As String) As Boolean
        Try
            Dim retval As Boolean
            If objUserSecurity.DeleteGroup(groupID) Then retval = True
            Return retval
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    Public Function DeleteGroupRights(ByVal groupID As String) As Boolean
        Try
            Dim retval As Boolean
            If objUserSecurity.DeleteGroupRights(groupID) Then retval = True
            Return retval
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function
    Public Function UpdateGroup(ByVal GroupID As String, ByVal GroupDescription As String) As Boolean
        Try
            objUserSecurity.UpdateGroup(GroupID, GroupDescription)
            Return True
        Catch excep As System.Exception
            UpdateGroup = False
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Scans the first column of the first table for a value equal to the requested right and
    ''' returns True at the first match. An empty table gives False, and a missing table throws,
    ''' which is wrapped.
    ''' </summary>
    Public Function HasSecurityRight(ByVal dsSecurityRights As DataSet, ByVal securityright As FenriLio.Enums.eSecurityRight) As Boolean

        Try
            HasSecurityRight = False 'Set default to false
            Dim rowctr As Integer
            For rowctr = 0 To dsSecurityRights.Tables(0).Rows.Count - 1
                If securityright = dsSecurityRights.Tables(0).Rows(rowctr).Item(0) Then
                    'We've found a security right in our DataSet
                    ' ...this means that the security right has already been applied.
                    HasSecurityRight = True
                    Exit For
                End If
            Next
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Replace semantics: all assistants for the boss are deleted first, then each row flagged
    ''' IsAssistant is added using its HiddenUC as the assistant ID. An empty table therefore leaves
    ''' the boss with no assistants.
    ''' </summary>
    Public Function AddBossAndAllAssistants(ByVal BossID As String, ByVal dtAssistants As DataTable) As Boolean
        Try
            Dim ctr As Integer
            objUserSecurity.DeleteAllAssistantsForBoss(BossID)
            For ctr = 0 To dtAssistants.Rows.Count - 1
                If dtAssistants.Rows(ctr).Item("IsAssistant") = True Then
                    objUserSecurity.AddBossAndAssistant(BossID, CStr(dtAssistants.Rows(ctr).Item("HiddenUC")))
                End If
            Next
            Return True
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Same replace pattern as AddBossAndAllAssistants, using the IsUnderling flag and HiddenUC as
    ''' the underling ID.
    ''' </summary>
    Public Function AddSupervisorAndAllUnderlings(ByVal SupervisorID As String, ByVal dtUnderlings As DataTable) As Boolean
        Try
            Dim ctr As Integer
            objUserSecurity.DeleteAllUnderlingsForSupervisor(SupervisorID)
            For ctr = 0 To dtUnderlings.Rows.Count - 1
                If dtUnderlings.Rows(ctr).Item("IsUnderling") = True Then
                    objUserSecurity.AddSupervisorAndUnderling(SupervisorID, CStr(dtUnderlings.Rows(ctr).Item("HiddenUC")))
                End If
            Next
            Return True
        Catch excep As System.Exception
            Throw New System.Exception(excep.Message, excep.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' No Try block here, so data-layer exceptions reach the caller unwrapped.
    ''' </summary>
    Public Function DeleteUser(ByVal UserID As String) As Boolean
        Return objUserSecurity.DeleteUser(UserID)
    End Function

    ''' <summary>
    ''' Builds the SELECT text with GetUsersForUserSQL and hands it to the data layer to run.
    ''' </summary>
    Public Function GetUsersForUser(ByVal ts As ZallaLix.clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "AB.ABookFileAs", Optional ByVal DisplayColumnFields As String = "AB.ABookFileAs", Optional ByVal AdditionalFields As String = "", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal fields As String = "") As DataTable
        Dim sql As String = Me.GetUsersForUserSQL(ts, teamucs, ValueColumnName, DisplayColumnName, WhereIn, OrderBy, DisplayColumnFields, AdditionalFields, extrajoin, wherefilter, fields)
        GetUsersForUser = Me.objUserSecurity.GetUsersForUser(sql)
    End Function
    ''' <summary>
    ''' Assembles the user-list query as text. With fields, WhereIn, AdditionalFields, extrajoin and
    ''' wherefilter all left at their defaults and team filtering off, it yields "SELECT DISTINCT
    ''' U.UserID AS [Value], AB.ABookFileAs AS [Display] FROM tblUserSecurity U INNER JOIN
    ''' tblAddressBook AB ON U.ABookUniqueCode_FK = AB.ABookUniqueCode WHERE U.Deleted = 0 ORDER BY
    ''' AB.ABookFileAs".
    ''' </summary>
    Public Function GetUsersForUserSQL(ByVal ts As ZallaLix.clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "AB.ABookFileAs", Optional ByVal DisplayColumnFields As String = "AB.ABookFileAs", Optional ByVal AdditionalFields As String = "", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "", Optional ByVal fields As String = "") As String

        Dim select1 As String
        If fields = "" Then
            ' An empty ValueColumnName drops the ID column. The display column needs both
            ' DisplayColumnFields and DisplayColumnName, and the comma is added only when an ID
            ' column comes before it.
            Dim strFieldsTemp As String = IIf(ValueColumnName = "", "", "U.UserID AS [" & ValueColumnName & "]")
            select1 = strFieldsTemp & IIf(DisplayColumnFields = "" Or DisplayColumnName = "", "", IIf(strFieldsTemp = "", "", ", ") & DisplayColumnFields & " AS [" & DisplayColumnName & "]")
        Else
            select1 = fields
        End If

        ' The team LEFT JOIN gives one row per membership, and DISTINCT collapses the repeated
        ' rows when the selected columns are equal.
        Dim strCommand As String = "SELECT DISTINCT " & select1
        If AdditionalFields <> "" Then
            strCommand = strCommand & IIf(select1 = "", "", ", ") & AdditionalFields
        End If
        strCommand = strCommand & " FROM tblUserSecurity U " & _
           "INNER JOIN tblAddressBook AB ON U.ABookUniqueCode_FK = AB.ABookUniqueCode"
        ' strwhere never starts empty, so the IIf below always picks " AND".
        Dim strwhere As String = "WHERE U.Deleted = 0"
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ts.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ts.FilterByTeams) Then
            strCommand = strCommand & " LEFT JOIN tblTeamMembers TM on U.UserID=TM.UserID_FK"
            ' A teamucs of "1" or empty means no team filter; otherwise the list goes into IN, so
            ' "3,7" adds " AND TM.TeamUC_FK IN(3,7)".
            If teamucs <> "1" AndAlso teamucs <> "" Then
                strwhere = strwhere & IIf(strwhere = "", "WHERE", " AND") & " TM.TeamUC_FK IN(" & teamucs & ")"
            End If
        End If

        If WhereIn <> "" Then
            strwhere = strwhere & " AND U.UserID IN (" & WhereIn & ")"
        End If
        ' extrajoin comes after the optional team join and before WHERE, so it can refer to the U,
        ' AB and TM aliases.
        If extrajoin <> "" Then
            strCommand = strCommand & " " & extrajoin
        End If
        If wherefilter <> "" Then
            strwhere = strwhere & " AND (" & wherefilter & ")"
        End If

        ' ORDER BY is added last, and an empty OrderBy leaves it out.
        Dim strSelect As String = strCommand & " " & strwhere
        If OrderBy <> "" Then strSelect = strSelect & " ORDER BY " & OrderBy
        Return strSelect
    End Function

    ''' <summary>
    ''' Replace semantics: the user is always removed from all teams first, then added back to each
    ''' row's team (HiddenUC as the team ID) with that row's admin flag. An empty table leaves the
    ''' user in no team.
    ''' </summary>
    Private Sub SaveTeamInfo(ByVal dtteams As DataTable, ByVal userid As String)

        Dim tmbll As New SRBusinessLogic.SRBLTeams
        If dtteams.Rows.Count > 0 Then
            Dim tm As New ZallaLix.clsTeamMember
            tmbll.RemoveUserFromAllTeams(userid)
            Dim i As Integer
            For i = 0 To (dtteams.Rows.Count - 1) Step 1
                tm = ConvertTeamMemberDataRowToClass(userid, dtteams.Rows(i))
                tmbll.AddTeamMemberToTeam(CLng(dtteams.Rows(i).Item("HiddenUC")), tm)
            Next
        Else
            tmbll.RemoveUserFromAllTeams(userid)
        End If
    End Sub

    ''' <summary>
    ''' Sets only UserID_FK and IsAdmin. CBool on the Admin column throws if that value cannot be
    ''' converted to a Boolean.
    ''' </summary>
    Private Function ConvertTeamMemberDataRowToClass(ByVal userid As String, ByVal row As DataRow) As ZallaLix.clsTeamMember
        Dim TeamMember As New ZallaLix.clsTeamMember()
        With TeamMember
            .UserID_FK = userid
            .IsAdmin = CBool(row.Item("Admin"))
        End With
        Return TeamMember
    End Function

End Class
