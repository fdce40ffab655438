Imports System.Management
Imports ZallaLix
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports FenriLio.Enums
Imports SRBusinessLogic
Imports ZallaLix.[Global].PublicVariables
Imports FenriLio.PublicVariables

Namespace [Global].Functions
''' <summary>
''' Shared lookups keyed by UserID or address book unique code. Empty input or a missing row gives
''' Nothing or "" rather than an error.
''' </summary>
Public Class User
    ''' <summary>
    ''' Returns the address book FileAs name for the given NT Logon Name
    ''' </summary>
    ''' <returns>FileAs name</returns>
    Public Shared Function GetUserFileAsName(ByVal UserID As String) As String
        Dim sSQL As String
        Dim dtFromTable As DataTable
        If UserID <> "" Then
            sSQL = "SELECT dbo.tblAddressBook.ABookFileAs AS FileAs" & _
             " FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON" & _
             " dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode" & _
             " WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
            dtFromTable = GetDataTable(sSQL, False)
            If dtFromTable.Rows.Count > 0 Then
                ' & "" turns a DBNull column into "". An empty UserID or unknown user returns
                ' Nothing.
                Return dtFromTable.Rows(0).Item("FileAs") & ""
            End If
        End If
    End Function

    Public Shared Function AreUsers() As Boolean
        Dim sSQL As String
        Dim dt As DataTable
        sSQL = "SELECT Count(*) AS NumUsers FROM tblUserSecurity WHERE Deleted = 0"
        dt = GetDataTable(sSQL, False)

        ' COUNT(*) always yields exactly one row, so Rows(0) exists even with no users. Only rows
        ' with Deleted = 0 are counted.
        Return IIf(Val(dt.Rows(0)("NumUsers") & "") = 0, False, True)
    End Function

    ''' <summary>
    ''' Returns the address book first name of the first entry
    ''' in the address book based on the NT Logon Name
    ''' </summary>
    ''' <param name="UserID">NT Logon Name (UserID) of the user</param>
    Public Shared Function GetUserFirstName(Optional ByVal UserID As String = "") As String
        Dim sSQL As String
        Dim dt As DataTable
        If UserID <> "" Then
            sSQL = "SELECT dbo.tblAddressBook.ABookFirstName AS FirstName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
        Else
            ' With no UserID this takes TOP 1 with no ORDER BY and no Deleted filter, so the user
            ' it reads from is not fixed.
            sSQL = "SELECT TOP 1 dbo.tblAddressBook.ABookFirstName AS FirstName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode "
        End If
        dt = GetDataTable(sSQL, False)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("FirstName") & ""
        End If

    End Function


    ''' <summary>
    ''' Returns the address book last name for the first entry
    ''' in the address book based on the NT Logon Name
    ''' </summary>
    ''' <param name="UserID">NT Logon Name (UserID) of the user</param>
    Public Shared Function GetUserLastName(Optional ByVal UserID As String = "") As String
        Dim sSQL As String
        Dim dt As DataTable
        If UserID <> "" Then
            sSQL = "SELECT dbo.tblAddressBook.ABookLastName AS LastName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
        Else
            ' Same TOP 1 rule as GetUserFirstName when no UserID is given.
            sSQL = "SELECT TOP 1 dbo.tblAddressBook.ABookLastName AS LastName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode"
        End If

        dt = GetDataTable(sSQL, False)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("LastName") & ""
        End If
    End Function

    ''' <summary>
    ''' Returns the address book company name for the first entry
    ''' in the address book based on the NT Logon Name
    ''' </summary>
    ''' <param name="UserID">NT Logon Name (UserID) of the user</param>
    Public Shared Function GetUserCompanyName(Optional ByVal UserID As String = "") As String
        Dim sSQL As String
        Dim dt As DataTable
        If UserID <> "" Then
            sSQL = "SELECT dbo.tblAddressBook.ABookCompanyName AS CompanyName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
        Else
            ' Same TOP 1 rule as GetUserFirstName when no UserID is given.
            sSQL = "SELECT TOP 1 dbo.tblAddressBook.ABookCompanyName AS CompanyName FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode "
        End If

        dt = GetDataTable(sSQL, False)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("CompanyName") & ""
        End If
    End Function

    Public Shared Function GetCurrentUserUniqueCode(ByVal UserId As String) As String
        Dim sQuery As String
        Dim dt As DataTable

        If UserId <> "" Then
            ' ABookUniqueCode_FK is returned as text. An empty UserID or unknown user gives
            ' Nothing.
            sQuery = "SELECT dbo.tblUserSecurity.ABookUniqueCode_FK AS UniqueCode FROM dbo.tblUserSecurity WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserId)
            dt = GetDataTable(sQuery, False)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("UniqueCode") & ""
            End If
        End If
    End Function
    Public Shared Function GetCurrentUserCorrectCaps(ByVal UserID As String) As String
        Dim sQuery As String
        Dim dt As DataTable

        If UserID <> "" Then
            ' Returns UserID as stored, so a caller gets the stored capitalization when the
            ' column's collation matches case-insensitively.
            sQuery = "SELECT dbo.tblUserSecurity.UserID AS UserCaps FROM dbo.tblUserSecurity WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
            dt = GetDataTable(sQuery, False)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("UserCaps") & ""
            End If
        End If
    End Function

    Public Shared Function GetCurrentUserPassword(ByVal UserID As String) As String
        Dim sQuery As String
        Dim dt As DataTable

        If UserID <> "" Then
            ' Returns the Password column unchanged. An empty UserID or unknown user gives
            ' Nothing.
            sQuery = "SELECT dbo.tblUserSecurity.Password AS UserPassword FROM dbo.tblUserSecurity WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
            dt = GetDataTable(sQuery, False)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("UserPassword") & ""
            End If
        End If
    End Function

    Public Shared Function GetCurrentUserEmailAddress(ByVal UserID As String, Optional ByVal WhichEmail As String = "Email1") As String
        Dim sQuery As String
        Dim dt As DataTable

        If UserID <> "" Then
            sQuery = "SELECT dbo.tblAddressBook.Email1 as Email1," & _
            " dbo.tblAddressBook.Email2 as Email2," & _
            " dbo.tblAddressBook.Email3 as Email3" & _
            " FROM dbo.tblUserSecurity INNER JOIN dbo.tblAddressBook ON" & _
             " dbo.tblUserSecurity.ABookUniqueCode_FK = dbo.tblAddressBook.ABookUniqueCode" & _
             " WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
            dt = GetDataTable(sQuery, False)
            If dt.Rows.Count > 0 Then
                ' Returns the requested address when it is filled in, else falls back from Email1
                ' to Email2 to Email3. If all three are empty the result is
                ' Nothing, while an unknown user gives "".
                If dt.Columns.Contains(WhichEmail) AndAlso (dt.Rows(0).Item(WhichEmail) & "") <> "" Then
                    Return dt.Rows(0).Item(WhichEmail)
                ElseIf ((dt.Rows(0).Item("Email1") & "") <> "") Then
                    Return dt.Rows(0).Item("Email1")
                ElseIf (dt.Rows(0).Item("Email2") & "") <> "" Then
                    Return dt.Rows(0).Item("Email2")
                ElseIf (dt.Rows(0).Item("Email3") & "") <> "" Then
                    Return dt.Rows(0).Item("Email3")
                End If
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the UserSecurityGroupId
    ''' </summary>
    ''' <param name="UserID">NT Logon Name (UserID) of the user</param>
    Public Shared Function GetGroupIDFromUserID(ByVal UserID As String) As String
        Dim sSQL As String
        Dim dt As DataTable
        If UserID <> "" Then
            sSQL = "SELECT UserSecurityGroupID AS GroupID" & _
            " FROM dbo.tblUserSecurity WHERE dbo.tblUserSecurity.UserID = " & SRBusinessLogic.GlobalFunctions.SqlFormatCharValue(UserID)
            dt = GetDataTable(sSQL, False)
            If dt.Rows.Count > 0 Then
                ' An empty GroupID gives Nothing and an unknown user gives "". The column value
                ' becomes a String through implicit conversion.
                If (dt.Rows(0).Item("GroupID") & "") <> "" Then
                    Return dt.Rows(0).Item("GroupID")
                End If
            Else
                Return ""
            End If
        End If
    End Function

    Public Shared Function FillSecurityRightsDataSet(Optional ByVal userid As String = "", Optional ByVal groupid As String = "") As DataSet

        Dim accsec As New SYSATRAUserSecurity("TalneVio LLC", "TalneVio")
        FillSecurityRightsDataSet = accsec.GetSecurityRights(userid, groupid)

    End Function

    Public Shared Function GetUsersThatHaveRight(ByVal right As eSecurityRight) As String
        Dim ABookUC As String
        Dim dsSupervisorsAndAssistants As DataSet
        Dim dtUsers As New DataTable
        Dim User As SRBLUserSecurity
        Dim sSQL As String
        User = New SRBLUserSecurity
        dsSupervisorsAndAssistants = New DataSet
        ' The query exposes the columns "Value" and "AbookUC". DataTable column lookup ignores
        ' case, so "ABookUC" below finds "AbookUC".
        sSQL = New SRBLUserSecurity().GetUsersForUserSQL(AdminSettings.TeamSettings, MyTeams, "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "AbookUniqueCode_FK As AbookUC", "", "", "")
        dtUsers = GetDataTable(sSQL, False)
        If dtUsers.Rows.Count > 0 Then
            Dim UserAbookUC As String
            ' Runs one security rights query per listed user, so the cost grows with the number of
            ' users.
            For i As Integer = 0 To dtUsers.Rows.Count - 1
                UserAbookUC = dtUsers.Rows(i)("Value") & ""
                dsSupervisorsAndAssistants = FillSecurityRightsDataSet(UserAbookUC)
                If User.HasSecurityRight(dsSupervisorsAndAssistants, right) Then
                    ABookUC = dtUsers.Rows(i)("ABookUC") & ""
                    GetUsersThatHaveRight = GetUsersThatHaveRight & ABookUC & ","
                End If
            Next
            If GetUsersThatHaveRight <> "" Then
                ' Drops the trailing comma: "12,15," becomes "12,15". If no user holds the right,
                ' the result stays Nothing.
                GetUsersThatHaveRight = Mid(GetUsersThatHaveRight, 1, Len(GetUsersThatHaveRight) - 1)
            End If
        End If
    End Function

    Public Shared Function GetActiveUsers() As String
        Dim dtUsers As New DataTable
        Dim User As SRBLUserSecurity
        User = New SRBLUserSecurity
        ' Only users with Active=1 are listed. The result is comma separated with the trailing
        ' comma removed, or Nothing when no rows come back.
        dtUsers = User.GetUsersForUser(AdminSettings.TeamSettings, MyTeams, "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "ABookUniqueCode_FK AS ABookUC", "", "Active=1", "")
        If dtUsers.Rows.Count > 0 Then
            For i As Integer = 0 To dtUsers.Rows.Count - 1
                GetActiveUsers = GetActiveUsers & dtUsers.Rows(i)("ABookUC") & ","
            Next
            GetActiveUsers = Mid(GetActiveUsers, 1, Len(GetActiveUsers) - 1)
        End If
    End Function

    Public Shared Function FillSupervisorsAndAssistantsDataSet(ByVal userid As String) As DataSet

        Dim accsec As New SYSATRAUserSecurity("TalneVio LLC", "TalneVio")
        FillSupervisorsAndAssistantsDataSet = accsec.GetSupervisorsAndAssistants(userid)

    End Function

    ''' <summary>
    ''' Given a User ID and the relevant dataset, set up and return a string containing that User ID and
    ''' all of the user's direct bosses.
    ''' </summary>
    Public Shared Function GetIdsForMyContactsLists(ByRef dsSAA As DataSet, ByVal UserID As String) As String
        GetIdsForMyContactsLists = UserID
        For i As Integer = 0 To dsSAA.Tables("BossesAndAssistants").Rows.Count - 1
            ' The UserID match ignores case. For example, UserID "UserA" with a row AssistantID
            ' "usera", BossID "BossB" gives "usera,bossb".
            If UCase(dsSAA.Tables("BossesAndAssistants").Rows(i)("AssistantID")) = UCase(UserID) Then GetIdsForMyContactsLists = GetIdsForMyContactsLists & "," & dsSAA.Tables("BossesAndAssistants").Rows(i)("BossID")
        Next
        'The following line avoids problems with "nt authority” users being returned as "NT AUTHORITY\SYSTEM":
        GetIdsForMyContactsLists = LCase(GetIdsForMyContactsLists)
    End Function

    ''' <summary>
    ''' Given a Userid and the relevant dataset, set up and return a string containing that Userid and
    ''' all of the user's direct bosses.
    ''' </summary>
    Public Shared Function GetUCsForMyPropsDealsLists(ByRef dsSAA As DataSet, ByVal UserUC As Integer) As String
        ' UserUC 12 with a row AssistantUC 12, BossUC 3 gives "12,3". UCase on the Integer turns
        ' it into text, so the comparison is made as strings.
        GetUCsForMyPropsDealsLists = CStr(UserUC)
        For i As Integer = 0 To dsSAA.Tables("BossesAndAssistants").Rows.Count - 1
            ' BossUC is read from Tables(0) with the same row index used on "BossesAndAssistants",
            ' so dsSAA must hold BossesAndAssistants as its first table.
            If UCase(dsSAA.Tables("BossesAndAssistants").Rows(i)("AssistantUC")) = UCase(UserUC) Then GetUCsForMyPropsDealsLists = GetUCsForMyPropsDealsLists & "," & dsSAA.Tables(0).Rows(i)("BossUC")
        Next
    End Function

    ''' <summary>
    ''' Given a User ID and the relevant dataset, set up and return a string containing that User ID,
    ''' the user's direct bosses, the other listed assistants and all of the user's underlings.
    ''' </summary>
    Public Shared Function GetIdsForAllContactsLists(ByRef dsSAA As DataSet, ByVal UserID As String) As String
        ''Id list consists of all of the user's direct bosses (i.e., users who are direct bosses of
        ''the user themself) plus all of the user's underlings.
        GetIdsForAllContactsLists = UserID
        For i As Integer = 0 To dsSAA.Tables("BossesAndAssistants").Rows.Count - 1
            If UCase(dsSAA.Tables("BossesAndAssistants").Rows(i)("AssistantID")) = UCase(UserID) Then
                GetIdsForAllContactsLists = GetIdsForAllContactsLists & "," & dsSAA.Tables("BossesAndAssistants").Rows(i)("BossID")
            Else
                ' Rows where the user is not the assistant add their AssistantID whoever the boss
                ' is, so every other assistant in the table is listed. Duplicates are kept.
                GetIdsForAllContactsLists = GetIdsForAllContactsLists & "," & dsSAA.Tables("BossesAndAssistants").Rows(i)("AssistantID")
            End If
        Next
        For i As Integer = 0 To dsSAA.Tables("Underlings").Rows.Count - 1
            ' Underlings are appended after bosses and assistants, and the list is lowercased at
            ' the end.
            GetIdsForAllContactsLists = GetIdsForAllContactsLists & "," & dsSAA.Tables("Underlings").Rows(i)("UnderlingID")
        Next
        'The following line avoids problems with "nt authority” users being returned as "NT AUTHORITY\SYSTEM":
        GetIdsForAllContactsLists = LCase(GetIdsForAllContactsLists)
    End Function

    ''' <summary>
    ''' Given a Userid and the relevant dataset, set up and return a string containing that Userid,
    ''' the user's direct bosses, the other listed assistants and all of the user's underlings.
    ''' </summary>
    Public Shared Function GetUCsForAllPropsDealsLists(ByRef dsSAA As DataSet, ByVal UserUC As Integer) As String
        ''Id list consists of all of the user's direct bosses (i.e., users who are direct bosses of
        ''the user themself) plus all of the user's underlings.
        GetUCsForAllPropsDealsLists = CStr(UserUC)
        ' Every lookup here goes through Tables(0), so BossesAndAssistants must be the first table
        ' of dsSAA, while underlings still come from the "Underlings" table by name.
        For i As Integer = 0 To dsSAA.Tables(0).Rows.Count - 1
            If UCase(dsSAA.Tables(0).Rows(i)("AssistantUC")) = UCase(UserUC) Then
                GetUCsForAllPropsDealsLists = GetUCsForAllPropsDealsLists & "," & dsSAA.Tables(0).Rows(i)("BossUC")
            Else
                GetUCsForAllPropsDealsLists = GetUCsForAllPropsDealsLists & "," & dsSAA.Tables(0).Rows(i)("AssistantUC")
            End If
        Next
        For i As Integer = 0 To dsSAA.Tables("Underlings").Rows.Count - 1
            ' Unlike the ID version, this list is not lowercased because it holds numbers.
            GetUCsForAllPropsDealsLists = GetUCsForAllPropsDealsLists & "," & dsSAA.Tables("Underlings").Rows(i)("UnderlingUC")
        Next
    End Function

    ''' <summary>
    ''' Given a User ID list consisting of, in some combination, the user themself and all of the people
    ''' who are directly supervised by the user, set up and return a string containing that User ID list.
    ''' </summary>
    Public Shared Function GetUCsForAssortedLists(ByVal useruc As Integer, _
    Optional ByVal IncludeAssistants As Boolean = True, _
    Optional ByVal IncludeBosses As Boolean = True, _
    Optional ByVal IncludeUnderlings As Boolean = True)
        ' No return type is declared, so this returns Object. With no rows added it is the boxed
        ' Integer useruc, otherwise a string such as "12,3,20,25".
        GetUCsForAssortedLists = useruc
        If IncludeBosses Then
            ' Reads the shared clsSYSATRAGlobal.dsSupervisorsAndAssistants, which has to be filled
            ' before any call. Order is bosses, then assistants, then underlings, and an ID in
            ' several groups appears more than once.
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows.Count - 1
                If clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("AssistantUC") = useruc Then _
                    GetUCsForAssortedLists = GetUCsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("BossUC")
            Next
        End If
        If IncludeAssistants Then
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows.Count - 1
                If clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("BossUC") = useruc Then _
                    GetUCsForAssortedLists = GetUCsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("AssistantUC")
            Next
        End If
        If IncludeUnderlings Then
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("Underlings").Rows.Count - 1
                GetUCsForAssortedLists = GetUCsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("Underlings").Rows(i)("UnderlingUC")
            Next
        End If
    End Function

    ''' <summary>
    ''' Given a User ID and the relevant dataset, set up and return a string containing that User ID and
    ''' all of the people who are directly supervised by the user or who are directly bossed by this user.
    ''' </summary>
    Public Shared Function GetUserIDsForAssortedLists(ByVal UserID As String, _
    Optional ByVal IncludeAssistants As Boolean = True, _
    Optional ByVal IncludeBosses As Boolean = True, _
    Optional ByVal IncludeUnderlings As Boolean = True)
        GetUserIDsForAssortedLists = UserID
        If IncludeBosses Then
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows.Count - 1
                ' Matches with plain = instead of UCase as the other ID builders do, so case
                ' matching follows the file's Option Compare setting. The whole list is lowercased
                ' afterwards.
                If clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("AssistantID") = UserID Then _
                    GetUserIDsForAssortedLists = GetUserIDsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("BossID")
            Next
        End If
        If IncludeAssistants Then
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows.Count - 1
                If clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("BossID") = UserID Then _
                    GetUserIDsForAssortedLists = GetUserIDsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("BossesAndAssistants").Rows(i)("AssistantID")
            Next
        End If
        If IncludeUnderlings Then
            For i As Integer = 0 To clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("Underlings").Rows.Count - 1
                GetUserIDsForAssortedLists = GetUserIDsForAssortedLists & "," & clsSYSATRAGlobal.dsSupervisorsAndAssistants.Tables("Underlings").Rows(i)("UnderlingID")
            Next
        End If
        GetUserIDsForAssortedLists = LCase(GetUserIDsForAssortedLists)
    End Function

    ''' <summary>
    ''' Given the UniqueCode of the primary DB address book record of a team, return the
    ''' team's name.
    ''' </summary>
    Public Shared Function GetTeamNameFromUC(ByVal teamuc As String) As String
        Dim sSQL As String
        Dim dt As DataTable
        If teamuc <> "" Then
            sSQL = "SELECT dbo.tblTeams.TeamDescription AS Description" & _
            " FROM dbo.tblTeams" & _
            " WHERE dbo.tblTeams.TeamUC = " & ZallaLix.GlobalFunctions.SqlFormatNumberValue(teamuc, False)
            dt = GetDataTable(sSQL, False)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("Description") & ""
            End If
        End If
    End Function

End Class
End Namespace
