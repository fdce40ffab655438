' Stores and reads users, security groups, their allow or deny rights, login sessions, license
' figures, and boss/assistant and supervisor/underling links. Every method follows the same
' sequence on state inherited from SYSATRABase: set SQL to a stored procedure name or to SQL text,
' call InitializeCommand, add named parameters, then call FillDataSet or FillDataTable to read, or
' ExecuteStoredProcedure to write. SQL and its command belong to the instance, so one call must
' finish before the next starts. A method that runs two commands sets SQL and calls
' InitializeCommand again in between. Reads return DataSets whose table names callers use to find
' the rows, and writes return True once the command has run.
Imports System.Data.SqlClient

''' <summary>
''' Declares no fields of its own; the SQL text and command it builds live in SYSATRABase, so each
''' method overwrites whatever the previous call left there.
''' </summary>
Public Class SYSATRAUserSecurity
    Inherits SYSATRABase

    'Init
    Public Sub New(ByVal Company As String, ByVal Application As String)
        ' Company and Application are passed unchanged to SYSATRABase.
        MyBase.New(Company, Application)
    End Sub

    ''' <summary>
    ''' Only forwards to SYSATRABase.Dispose; this class holds nothing else to release.
    ''' </summary>
    Public Sub Dispose()
        MyBase.Dispose()
    End Sub

    '=======================================
    'Reading
    '============================================================
    Public Function GetUser() As DataSet
        '============================================================
        'Get all users
        '============================================================

        Dim ds As New DataSet

        ' Lists every user from usp_GetUsers; callers find the rows under the table name Users.
        SQL = "usp_GetUsers"
        InitializeCommand()
        FillDataSet(ds, "Users")

        Return ds

    End Function

    '============================================================
    Public Function GetUser(ByVal UserID As String) As DataSet
        '============================================================
        'Get one register
        '============================================================

        Dim ds As New DataSet

        SQL = "usp_GetUser"
        InitializeCommand()
        ' Calls the same procedure as GetUserClass, but returns the raw row in table Users instead
        ' of a clsUser with decrypted fields.
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "Users")

        Return ds

    End Function

    '============================================================
    Public Function CreateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String, _
                 ByVal ABookUniqueCode_FK As Integer, ByVal Active As Boolean, ByVal EmailUserName As String, _
                 ByVal EmailPassword As String) As DataSet


        Dim ds As New DataSet

        ' The full form of account creation: besides the credentials it sends the address book
        ' link, the Active flag and the e-mail login, and it always starts the user with
        ' IsLoggedOn False.
        SQL = "usp_AddUser"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        AddParameter("@Password", SqlDbType.VarChar, 200, Password)
        AddParameter("@UserSecurityGroupID", SqlDbType.VarChar, 100, UserGroup)
        AddParameter("@IsLoggedOn", SqlDbType.Bit, 1, False)
        AddParameter("@LastLoginDate", SqlDbType.DateTime, 8, "NULL")
        AddParameter("@LastPasswordChange", SqlDbType.DateTime, 8, "NULL")
        AddParameter("@ABookUniqueCode_FK", SqlDbType.Int, 100, ABookUniqueCode_FK)
        AddParameter("@Active", SqlDbType.Bit, 1, Active)
        AddParameter("@EmailUserName", SqlDbType.VarChar, 100, EmailUserName)
        AddParameter("@EmailPassword", SqlDbType.VarChar, 100, EmailPassword)
        ExecuteStoredProcedure()

        Return ds

    End Function

    Public Function CreateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String) As DataSet


        Dim ds As New DataSet


        ' The short form sends only the credentials and the group, plus IsLoggedOn False; unlike
        ' the full overload it stamps both LastLoginDate and LastPasswordChange with the local
        ' time Now and sends no Active, e-mail or address book values.
        SQL = "usp_AddUser"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        AddParameter("@Password", SqlDbType.VarChar, 200, Password)
        AddParameter("@UserSecurityGroupID", SqlDbType.VarChar, 100, UserGroup)
        AddParameter("@IsLoggedOn", SqlDbType.Bit, 1, False)
        AddParameter("@LastLoginDate", SqlDbType.DateTime, 8, Now)
        AddParameter("@LastPasswordChange", SqlDbType.DateTime, 8, Now)
        ExecuteStoredProcedure()

        Return ds

    End Function

    '============================================================
    Public Function GetUserSecurityRights(ByVal UserID As String) As DataSet
        '============================================================
        'Get user's rights (both from group and from each user)
        '============================================================

        Dim ds As New DataSet

        ' Returns rights held by the user directly together with rights of any group that
        ' tblUserSecurity lists for that user, all in one table; callers tell them apart by
        ' whether a row carries UserID or UserSecurityGroupID. @UserID is used twice in the text
        ' but is added only once as a parameter.
        SQL = "SELECT * FROM tblUserSecurityRights WHERE (UserID=@UserID OR UserSecurityGroupID " & _
              "IN (SELECT UserSecurityGroupID FROM tblUserSecurity WHERE UserID=@UserID))"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "UserSecurityRights")

        Return ds

    End Function

    '============================================================
    Public Function GetUserSecurityRights(ByVal UserID As String, ByVal SecurityRight As Long) As DataSet
        '============================================================
        'Get one register
        '============================================================

        Dim ds As New DataSet


        ' SecurityRight is written into the text as digits, while the user stays a parameter; for
        ' example, 42 gives SecurityRightsUniqueCode=42 AND (UserID=@UserID OR ...), which matches
        ' the user's own row and any group row for right 42.
        SQL = "SELECT * FROM tblUserSecurityRights WHERE SecurityRightsUniqueCode=" & CStr(SecurityRight) & _
              " AND (UserID=@UserID OR UserSecurityGroupID " & _
              "IN (SELECT UserSecurityGroupID FROM tblUserSecurity WHERE UserID=@UserID))"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "UserSecurityRights")

        Return ds

    End Function

    '============================================================
    Public Function GetGroupSecurityRights(ByVal GroupID As String) As DataSet
        '============================================================
        'Get group's rights
        '============================================================

        Dim ds As New DataSet


        ' Only rows keyed by the group; rows keyed by users in that group are not included. The
        ' result table is GroupSecurityRights, not UserSecurityRights.
        SQL = "SELECT * FROM tblUserSecurityRights WHERE UserSecurityGroupID=@GroupID"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        FillDataSet(ds, "GroupSecurityRights")

        Return ds

    End Function

    '============================================================
    Public Function GetGroupSecurityRights(ByVal GroupID As String, ByVal SecurityRight As Long) As DataSet
        '============================================================
        'Get one register
        '============================================================

        Dim ds As New DataSet


        ' Same filter as the group-only query, narrowed to one right number written into the text,
        ' so at most the rows for that single right come back.
        SQL = "SELECT * FROM tblUserSecurityRights WHERE SecurityRightsUniqueCode=" & CStr(SecurityRight) & _
              " AND UserSecurityGroupID=@GroupID"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        FillDataSet(ds, "GroupSecurityRights")

        Return ds

    End Function

    '=======================================
    'Adding New
    '============================================================
    Public Function CreateGroup(ByVal GroupID As String, ByVal GroupDescription As String) As Boolean
        '============================================================
        'Create new group
        '============================================================

        SQL = "INSERT INTO tblUserSecurityGroups(UserSecurityGroupID, UserSecurityGroupDescription)" & _
              " VALUES(@GroupID, @Description)"
        ' Plain INSERT text goes through ExecuteStoredProcedure, the same call used for procedure
        ' names; the description parameter is sized 50 while the ID is sized 100.
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        AddParameter("@Description", SqlDbType.VarChar, 50, GroupDescription)
        ExecuteStoredProcedure()

        ' The result does not depend on rows affected: True is returned once
        ' ExecuteStoredProcedure returns.
        CreateGroup = True

    End Function

    '============================================================
    Public Function GetGroup() As DataSet
        '============================================================
        'Get all groups
        '============================================================

        Dim ds As New DataSet

        ' Every group row, under the table name Groups, which is the same name the single-group
        ' overload uses.
        SQL = "SELECT * FROM tblUserSecurityGroups"
        InitializeCommand()
        FillDataSet(ds, "Groups")

        Return ds

    End Function

    '============================================================
    Public Function GetGroup(ByVal GroupID As String) As DataSet
        '============================================================
        'Get one register
        '============================================================

        Dim ds As New DataSet

        ' Same Groups table name as the list overload, filtered to one UserSecurityGroupID.
        SQL = "SELECT * FROM tblUserSecurityGroups WHERE UserSecurityGroupID=@GroupID"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        FillDataSet(ds, "Groups")

        Return ds

    End Function

    '============================================================
    Public Function AddUserSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long, ByVal Deny As Boolean) As Boolean
        '============================================================
        'Add new right to a user
        '============================================================

        Dim ds As New DataSet
        ' Gets a value only in the insert branch below; the update branch leaves it unused.
        Dim SecurityID As Long

        'Check if the register is already there
        '------------------------------------------
        SQL = "SELECT * FROM tblUserSecurityRights WHERE UserID=@UserID" & _
              " AND SecurityRightsUniqueCode=" & CStr(SecurityRight)
        ' The existence check looks only at rows owned directly by this user, so a group row for
        ' the same right does not count, and a user-level row is still added on top of it.
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "UserSecurityRights")

        ' No matching row means insert, otherwise update in place. Deny maps inversely: Deny True
        ' writes 0 to UserSecurityRightsHasPermission and False writes 1. For example, right 42
        ' with Deny False on an existing row gives SET UserSecurityRightsHasPermission=1 WHERE
        ' UserID=@UserID AND SecurityRightsUniqueCode=42. A new row takes
        ' UserSecurityRightsUniqueCode from GetNextUniqueCode over that same column, which the
        ' group method also draws from.
        If ds.Tables("UserSecurityRights").Rows.Count < 1 Then 'Not exist
            '------------------------------------------
            'Get the next unique security code
            '------------------------------------------
            SecurityID = GetNextUniqueCode("tblUserSecurityRights", "UserSecurityRightsUniqueCode", "", 0, False)

            'add the new one
            '-------------------------------------------------------------------------------------------------------------
            SQL = "INSERT INTO tblUserSecurityRights(UserID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission, UserSecurityRightsUniqueCode)" & _
                  " VALUES(@UserID, " & CStr(SecurityRight) & "," & IIf(Deny, "0", "1") & _
                  "," & SecurityID & ")"

        Else
            'Update the actual right
            SQL = "UPDATE tblUserSecurityRights SET UserSecurityRightsHasPermission=" & IIf(Deny, "0", "1") & _
                  " WHERE UserID=@UserID AND SecurityRightsUniqueCode=" & SecurityRight

        End If

        ' The command must be initialized again because SQL now holds the insert or update text,
        ' and @UserID must be added again; both branches use only that parameter name.
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()

        AddUserSecurityRight = True

    End Function

    '============================================================
    Public Function RemoveUserSecurityRight(ByVal UserID As String, ByVal SecurityRight As Long) As Boolean
        '============================================================
        'Delete one register
        '============================================================

        SQL = "DELETE FROM tblUserSecurityRights WHERE UserID=@UserID" & _
              " AND SecurityRightsUniqueCode=" & CStr(SecurityRight)
        ' Removes only the user's own row for this right; group rows for the same right stay in
        ' place, so the user may still inherit it.
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()

        RemoveUserSecurityRight = True

    End Function

    '============================================================
    Public Function AddGroupSecurityRight(ByVal GroupID As String, ByVal SecurityRight As Long, ByVal Deny As Boolean) As Boolean
        '============================================================
        'Add new right to a group
        '============================================================

        Dim ds As New DataSet
        Dim SecurityID As Long

        ' Checks for a row owned by the group itself, reading into GroupSecurityRights, the table
        ' name tested just below.
        SQL = "SELECT * FROM tblUserSecurityRights WHERE UserSecurityGroupID=@GroupID" & _
              " AND SecurityRightsUniqueCode=" & CStr(SecurityRight)
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        FillDataSet(ds, "GroupSecurityRights")

        ' Same insert-or-update choice as AddUserSecurityRight, keyed by UserSecurityGroupID; Deny
        ' True stores 0 and False stores 1. New rows draw their UserSecurityRightsUniqueCode from
        ' the same GetNextUniqueCode column as user rows.
        If ds.Tables("GroupSecurityRights").Rows.Count < 1 Then 'Not exist
            '------------------------------------------
            'Get the next unique security code
            '------------------------------------------
            SecurityID = GetNextUniqueCode("tblUserSecurityRights", "UserSecurityRightsUniqueCode", "", 0, False)

            'add the new one
            '-------------------------------------------------------------------------------------------------------------
            SQL = "INSERT INTO tblUserSecurityRights(UserSecurityGroupID, SecurityRightsUniqueCode, UserSecurityRightsHasPermission, UserSecurityRightsUniqueCode)" & _
                  " VALUES(@GroupID, " & CStr(SecurityRight) & "," & IIf(Deny, "0", "1") & "," & SecurityID & ")"
        Else
            'Update the actual right
            SQL = "UPDATE tblUserSecurityRights SET UserSecurityRightsHasPermission=" & IIf(Deny, "0", "1") & _
                  " WHERE UserSecurityGroupID=@GroupID AND SecurityRightsUniqueCode=" & SecurityRight

        End If

        ' The command is rebuilt for the insert or update text, and @GroupID is added again
        ' because the earlier lookup's parameters belonged to the previous command.
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        ExecuteStoredProcedure()

        AddGroupSecurityRight = True

    End Function

    '============================================================
    Public Function RemoveGroupSecurityRight(ByVal GroupID As String, ByVal SecurityRight As Long) As Boolean
        '============================================================
        'Delete one register
        '============================================================

        SQL = "DELETE FROM tblUserSecurityRights WHERE UserSecurityGroupID=@GroupID" & _
              " AND SecurityRightsUniqueCode=" & CStr(SecurityRight)

        ' Deletes the group's row for this right only; user-level rows for the same right number
        ' are not matched.
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        ExecuteStoredProcedure()


        RemoveGroupSecurityRight = True

    End Function


    '===================================================================================================
    Public Function checkDBForPassword(ByVal password As String) As DataSet
        '===================================================================================================
        Dim ds As New DataSet

        ' Sends the given password as the only parameter to usp_CheckPassword; the result table
        ' takes the procedure's name, as in the other procedure-named reads below.
        SQL = "usp_CheckPassword"

        InitializeCommand()

        AddParameter("@Password", SqlDbType.VarChar, 200100, password)

        FillDataSet(ds, "usp_CheckPassword")


        Return ds
    End Function

    ''' <summary>
    ''' Turns the LicenseSchema column of the first row from usp_GetLicenseComplete into an
    ''' eLicenseSchema value, passing it through a clsLicense on the way.
    ''' </summary>
    Public Function GetLicenseSchema() As FenriLio.Enums.eLicenseSchema

        Dim CryptoClass As New RalneTo.SRCCrypto
        Dim ds As DataSet
        Dim dt As DataTable
        Dim oLicense As clsLicense

        oLicense = New clsLicense
        ds = New DataSet
        dt = New DataTable
        SQL = "usp_GetLicenseComplete"
        InitializeCommand()
        oLicense = New ZallaLix.clsLicense
        FillDataSet(ds, "usp_GetLicenseComplete")
        dt = ds.Tables("usp_GetLicenseComplete")
        Dim licenseSchema As FenriLio.Enums.eLicenseSchema
        With oLicense
            If dt.Rows.Count > 0 Then
                ' Concatenating an empty string turns a DBNull column into an empty string before
                ' it is stored on the license object.
                .LicenseSchema = dt.Rows(0).Item("LicenseSchema") & ""
            End If
            ' Only text that IsNumeric accepts is converted; for example, "2" becomes the enum
            ' member with value 2. Empty or non-numeric text leaves licenseSchema at the enum's
            ' zero value, which is also what is returned when no row came back and the property
            ' fails the test.
            If IsNumeric(oLicense.LicenseSchema) Then
                licenseSchema = oLicense.LicenseSchema
            End If
        End With
        Return licenseSchema
    End Function

    ''' <summary>
    ''' Counts the rows returned by usp_GetNumberLoggedOn rather than reading a count column; Return
    ''' Nothing in an Integer function yields 0, so an empty result gives 0.
    ''' </summary>
    Public Function GetNumberLoggedOn() As Integer
        Dim ds As New DataSet

        SQL = "usp_GetNumberLoggedOn"
        InitializeCommand()
        FillDataSet(ds, "usp_GetNumberLoggedOn")

        If ds.Tables("usp_GetNumberLoggedOn").Rows.Count > 0 Then
            Return ds.Tables("usp_GetNumberLoggedOn").Rows.Count
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Unlike GetNumberLoggedOn, this reads the NumberofLicenses column of the first row; with no
    ''' rows, Nothing converts to 0.
    ''' </summary>
    Public Function GetNumberLicenses() As Integer
        Dim ds As New DataSet

        SQL = "usp_GetNumberLicenses"
        InitializeCommand()
        FillDataSet(ds, "usp_GetNumberLicenses")

        If ds.Tables("usp_GetNumberLicenses").Rows.Count > 0 Then
            Return ds.Tables("usp_GetNumberLicenses").Rows(0).Item("NumberofLicenses")
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Maps the first usp_GetUser row onto a clsUser, decrypting both stored passwords with
    ''' RalneTo.SRCCrypto; if no row comes back, the object is returned as newly constructed rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetUserClass(ByVal UserID As String) As ZallaLix.clsUser
        Dim CryptoClass As New RalneTo.SRCCrypto
        Dim ds As DataSet
        Dim dt As DataTable
        Dim oUser As clsUser

        ds = New DataSet
        dt = New DataTable
        SQL = "usp_GetUser"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "usp_GetUser")
        oUser = New clsUser
        dt = ds.Tables("usp_GetUser")
        With oUser
            If dt.Rows.Count > 0 Then
                ' UserID is lowercased, so a stored "Admin" comes back as "admin"; callers
                ' comparing IDs against this object should compare in lowercase.
                .UserID = LCase(dt.Rows(0).Item("UserID") & "")
                ' The stored password is decrypted before it is placed on the object, so the
                ' clsUser carries the plain value, not the stored text.
                .Password = CryptoClass.Decrypt(dt.Rows(0).Item("Password")) & ""
                .UserSecurityGroupID = dt.Rows(0).Item("UserSecurityGroupID") & ""
                .IsLoggedOn = dt.Rows(0).Item("IsLoggedOn") & ""
                ' A DBNull date becomes an empty string instead of being converted, so callers see
                ' "" for a user who has never logged in.
                If IsDBNull(dt.Rows(0).Item("LastLoginDate")) Then
                    .LastLoginDate = ""
                Else
                    .LastLoginDate = dt.Rows(0).Item("LastLoginDate") & ""
                End If
                ' The same DBNull-to-empty rule applies to the password change date.
                If IsDBNull(dt.Rows(0).Item("LastPasswordChange")) Then
                    .LastPasswordChange = ""
                Else
                    .LastPasswordChange = dt.Rows(0).Item("LastPasswordChange") & ""
                End If
                .Active = dt.Rows(0).Item("Active") & ""
                .EmailUserName = dt.Rows(0).Item("EmailUserName") & ""
                ' The e-mail password is first turned from DBNull into "" and then decrypted, like
                ' the main password.
                .EmailPassword = CryptoClass.Decrypt(dt.Rows(0).Item("EmailPassword") & "") & ""
                .ABookUniqueCode_FK = dt.Rows(0).Item("ABookUniqueCode_FK") & ""
            End If

        End With
        Return oUser
    End Function

    ''' <summary>
    ''' The string session ID is passed through GlobalFunctions.SqlFormatDateValue and sent as
    ''' DateTime, so session keys are date-time values. AddSession, DeleteSession,
    ''' GetSessionComputerName and CheckSession must all use this same conversion for the keys to
    ''' match.
    ''' </summary>
    Public Function AddSession(ByVal sessionID As String, ByVal computerName As String, ByVal userID As String) As Boolean
        '===================================================================================================
        SQL = "usp_AddSession"
        InitializeCommand()
        AddParameter("@sessionID", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(sessionID))
        AddParameter("@computerName", SqlDbType.VarChar, 100, computerName)
        AddParameter("@UserID", SqlDbType.VarChar, 100, userID)

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Removes the session whose date-time key matches, after the same SqlFormatDateValue
    ''' conversion used when it was added.
    ''' </summary>
    Public Function DeleteSession(ByVal sessionID As String) As Boolean
        '===================================================================================================
        SQL = "usp_DeleteSession"
        InitializeCommand()
        AddParameter("@sessionID", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(sessionID))

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Returns the ComputerName of the first matching session, or "" when none matches, so an empty
    ''' string means no such session.
    ''' </summary>
    Public Function GetSessionComputerName(ByVal sessionID As String) As String
        '===================================================================================================
        Dim ds As New DataSet
        'Gets the computer name on the basis of the sessionID instead of the userid
        SQL = "usp_GetSessionComputerName"
        InitializeCommand()
        AddParameter("@sessionID", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(sessionID))
        FillDataSet(ds, "usp_GetSessionComputerName")

        If ds.Tables("usp_GetSessionComputerName").Rows.Count > 0 Then
            Return ds.Tables("usp_GetSessionComputerName").Rows(0).Item("ComputerName") & ""
        Else
            Return ""

        End If

    End Function

    ''' <summary>
    ''' Reuses usp_UpdateUser with a smaller parameter set than UpdateUser. On logon it sends the
    ''' formatted loginDate and IsLoggedOn True; on logoff it sends only IsLoggedOn False, so
    ''' LastLoginDate is not passed then.
    ''' </summary>
    Public Sub UpdateLoginInfo(ByVal userID As String, Optional ByVal logon As Boolean = True, Optional ByVal loginDate As String = "")
        '===================================================================================================
        SQL = "usp_UpdateUser"
        InitializeCommand()
        AddParameter("@userID", SqlDbType.VarChar, 100, userID)
        If logon Then
            AddParameter("@LastLoginDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(loginDate))
            AddParameter("@IsLoggedOn", SqlDbType.Bit, 1, True)
        Else
            AddParameter("@IsLoggedOn", SqlDbType.Bit, 1, False)
        End If

        ExecuteStoredProcedure()

    End Sub

    ''' <summary>
    ''' Each filter is added only when non-empty, so the procedure receives any mix of session,
    ''' computer and user. It returns the SessionID of the first row, or "" when nothing matches.
    ''' With all three arguments empty, the procedure is called with no parameters.
    ''' </summary>
    Public Function CheckSession(Optional ByVal sessionID As String = "", _
                                   Optional ByVal computerName As String = "", _
                                   Optional ByVal userID As String = "") As String
        '===================================================================================================
        Dim ds As New DataSet

        SQL = "usp_CheckSession"

        InitializeCommand()

        If sessionID <> "" Then AddParameter("@sessionID", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(sessionID))
        If computerName <> "" Then AddParameter("@computerName", SqlDbType.VarChar, 100, computerName)
        If userID <> "" Then AddParameter("@UserID", SqlDbType.VarChar, 100, userID)

        FillDataSet(ds, "usp_CheckSession")

        If ds.Tables("usp_CheckSession").Rows.Count > 0 Then
            Return ds.Tables("usp_CheckSession").Rows(0).Item("SessionID") & ""
        Else
            Return ""

        End If

    End Function
    ''' <summary>
    ''' Like GetNumberLoggedOn, this counts the rows returned by usp_GetActiveUsers, and an empty
    ''' result gives 0.
    ''' </summary>
    Public Function GetNumberActiveUsers() As Integer
        '===================================================================================================
        Dim ds As New DataSet
        SQL = "usp_GetActiveUsers"
        InitializeCommand()
        FillDataSet(ds, "usp_GetActiveUsers")

        If ds.Tables("usp_GetActiveUsers").Rows.Count > 0 Then
            Return ds.Tables("usp_GetActiveUsers").Rows.Count
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Sets a new password and stamps LastPasswordChange with the local time Now on every call.
    ''' </summary>
    Public Function UpdateUserPassword(ByVal userID As String, _
                                        ByVal password As String) As Boolean
        Dim ds As Object
        ds = New DataSet
        SQL = "usp_UpdateUserPassword"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, userID)
        AddParameter("@Password", SqlDbType.VarChar, 200, password)
        AddParameter("@LastPasswordChange", SqlDbType.DateTime, 8, Now)
        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Shares usp_UpdateUser with UpdateLoginInfo. The password, group, Active flag and e-mail
    ''' login are always sent.
    ''' </summary>
    Public Function UpdateUser(ByVal UserID As String, ByVal Password As String, ByVal UserGroup As String, _
                                ByVal active As Boolean, _
                                ByVal EmailUserName As String, ByVal EmailPassword As String, _
                                Optional ByVal PasswordChange As Boolean = False) As DataSet
        '===================================================================================================
        Dim ds As New DataSet

        SQL = "usp_UpdateUser"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        AddParameter("@Password", SqlDbType.VarChar, 200, Password)
        AddParameter("@UserSecurityGroupID", SqlDbType.VarChar, 100, UserGroup)
        ' LastPasswordChange is sent only when PasswordChange is True, so a plain profile edit
        ' does not move the password date.
        If PasswordChange Then
            AddParameter("@LastPasswordChange", SqlDbType.DateTime, 8, Now)
        End If
        AddParameter("@Active", SqlDbType.Bit, 1, active)
        AddParameter("@EmailUserName", SqlDbType.VarChar, 100, EmailUserName)
        AddParameter("@EmailPassword", SqlDbType.VarChar, 100, EmailPassword)
        ExecuteStoredProcedure()

        Return ds
    End Function

    ''' <summary>
    ''' Removes a group through usp_DeleteSecurityGroup; DeleteGroupRights is the separate call for
    ''' the group's rights.
    ''' </summary>
    Public Function DeleteGroup(ByVal groupID As String) As Boolean
        '===================================================================================================
        SQL = "usp_DeleteSecurityGroup"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, groupID)
        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Clears the rights attached to a group by way of usp_DeleteSecurityGroupRights, leaving the
    ''' group row itself to DeleteGroup.
    ''' </summary>
    Public Function DeleteGroupRights(ByVal groupID As String) As Boolean
        '===================================================================================================
        SQL = "usp_DeleteSecurityGroupRights"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, groupID)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Unlike GetUserSecurityRights, this has no group subquery, so only the user's own row for
    ''' this right is returned.
    ''' </summary>
    Public Function GetUserOnlySecurityRights(ByVal UserID As String, ByVal SecurityRight As Long) As DataSet
        '============================================================
        'Get one register (only for individual user)
        '============================================================

        Dim ds As New DataSet


        SQL = "SELECT * FROM tblUserSecurityRights WHERE SecurityRightsUniqueCode=" & CStr(SecurityRight) & _
              " AND UserID=@UserID"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "UserSecurityRights")

        Return ds
    End Function


    ''' <summary>
    ''' Changes only the description; the group ID is the key and stays as it is.
    ''' </summary>
    Public Function UpdateGroup(ByVal GroupID As String, ByVal GroupDescription As String) As Boolean
        '============================================================
        'Update group description
        '============================================================

        SQL = "usp_UpdateGroupDescription"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        AddParameter("@Description", SqlDbType.VarChar, 50, GroupDescription)
        ExecuteStoredProcedure()

        Return (True)
    End Function

    ''' <summary>
    ''' Sends both the user and the group ID to one procedure and returns the rows in table
    ''' SecurityRights.
    ''' </summary>
    Public Function GetSecurityRights(ByVal UserID As String, ByVal groupID As String) As DataSet
        '============================================================
        'Get security rights of a user or its group
        '============================================================

        Dim ds As New DataSet

        SQL = "usp_GetUserSecurityRights"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        AddParameter("@GroupID", SqlDbType.VarChar, 100, groupID)
        FillDataSet(ds, "SecurityRights")

        Return ds
    End Function

    ''' <summary>
    ''' Two procedures fill one DataSet: the first adds the BossesAndAssistants table, and the
    ''' second adds Underlings.
    ''' </summary>
    Public Function GetSupervisorsAndAssistants(ByVal UserID As String) As DataSet
        '============================================================
        'Get assistants and underlings for given user
        '============================================================

        Dim ds As New DataSet

        SQL = "usp_GetBossesAndAssistants"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "BossesAndAssistants")

        ' SQL is replaced and the command rebuilt before the second read, and @UserID is added
        ' again for that new command.
        SQL = "usp_GetUnderlings"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        FillDataSet(ds, "Underlings")

        Return ds
    End Function

    ''' <summary>
    ''' Removes every tblAssistants row whose BossID_FK matches; rows where this user is the
    ''' assistant are not touched.
    ''' </summary>
    Public Function DeleteAllAssistantsForBoss(ByVal BossID As String) As Boolean
        '============================================================
        'Delete all assistants for given boss
        '============================================================

        SQL = "DELETE FROM tblAssistants WHERE BossID_FK = @BossID"
        InitializeCommand()
        AddParameter("@BossID", SqlDbType.VarChar, 100, BossID)
        ExecuteStoredProcedure()

        Return (True)
    End Function
    ''' <summary>
    ''' Inserts one boss/assistant pair; running it after DeleteAllAssistantsForBoss rebuilds a
    ''' boss's list from scratch.
    ''' </summary>
    Public Function AddBossAndAssistant(ByVal BossID As String, ByVal AssistantID As String) As Boolean
        '============================================================
        'Add assistant to given boss
        '============================================================

        SQL = "INSERT INTO tblAssistants (BossID_FK, AssistantID_FK)" & _
        " VALUES (@BossID, @AssistantID)"
        InitializeCommand()
        AddParameter("@BossID", SqlDbType.VarChar, 100, BossID)
        AddParameter("@AssistantID", SqlDbType.VarChar, 100, AssistantID)
        ExecuteStoredProcedure()

        Return (True)
    End Function

    ''' <summary>
    ''' Removes every tblSupervisors row where this user is the supervisor; rows naming the user as
    ''' an underling stay.
    ''' </summary>
    Public Function DeleteAllUnderlingsForSupervisor(ByVal SupervisorID As String) As Boolean
        '============================================================
        'Delete all underlings for given supervisor
        '============================================================

        SQL = "DELETE FROM tblSupervisors WHERE SupervisorID_FK = @SupervisorID"
        InitializeCommand()
        AddParameter("@SupervisorID", SqlDbType.VarChar, 100, SupervisorID)
        ExecuteStoredProcedure()

        Return (True)
    End Function
    ''' <summary>
    ''' Inserts one supervisor/underling pair, the counterpart of DeleteAllUnderlingsForSupervisor.
    ''' </summary>
    Public Function AddSupervisorAndUnderling(ByVal SupervisorID As String, ByVal UnderlingID As String) As Boolean
        '============================================================
        'Add underling to given supervisor
        '============================================================

        SQL = "INSERT INTO tblSupervisors (SupervisorID_FK, UnderlingID_FK)" & _
        " VALUES (@SupervisorID, @UnderlingID)"
        InitializeCommand()
        AddParameter("@SupervisorID", SqlDbType.VarChar, 100, SupervisorID)
        AddParameter("@UnderlingID", SqlDbType.VarChar, 100, UnderlingID)
        ExecuteStoredProcedure()

        Return (True)
    End Function

    ''' <summary>
    ''' Deletes the user through usp_DeleteUser; the user's rights and relationship rows are removed
    ''' only by the other methods that target them.
    ''' </summary>
    Public Function DeleteUser(ByVal UserID As String) As Boolean
        '===================================================================================================
        SQL = "usp_DeleteUser"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()

        Return True
    End Function


    ''' <summary>
    ''' The caller supplies the complete SQL text. The result comes back as a single DataTable
    ''' through FillDataTable, rather than as a named table in a DataSet.
    ''' </summary>
    Function GetUsersForUser(ByVal query As String) As DataTable
        '---------------------------------------------------------------------------------------
        'This function returns a list of Users for a User.
        '---------------------------------------------------------------------------------------
        Dim dt As New DataTable

        SQL = query
        InitializeCommand()

        FillDataTable(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Moves a user to another group in one call, without touching the user's other fields.
    ''' </summary>
    Public Function UpdateGroupofUser(ByVal UserID As String, ByVal GroupID As String) As Boolean

        SQL = "usp_UpdateGroupofUser"
        InitializeCommand()
        AddParameter("@GroupID", SqlDbType.VarChar, 100, GroupID)
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()

        UpdateGroupofUser = True

    End Function

    '====================================
    Public Function RemoveAllUserOnlySecurityRight(ByVal UserID As String) As Boolean

        ' Deletes every right row that carries this UserID, whatever the right number; rows keyed
        ' only by a group are not matched.
        SQL = "DELETE FROM tblUserSecurityRights WHERE UserID=@UserID"
        InitializeCommand()
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()

        RemoveAllUserOnlySecurityRight = True

    End Function

End Class
