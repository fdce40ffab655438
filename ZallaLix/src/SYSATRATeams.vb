Imports System.Data.SqlClient
Imports ZallaLix.Global
Imports System.Data
Imports FenriLio

''' <summary>
''' Data access for teams and team members. Every method follows the same order: set SQL, call
''' InitializeCommand, add parameters, then execute or fill.
''' </summary>
Public Class SYSATRATeams
    Inherits SYSATRABase


    ' ********************************************************************************
    '   INSTANCE CONSTRUCTOR
    ' ********************************************************************************
    Public Sub New(ByVal Company As String, ByVal Application As String)
        ' ********************************************************************************
        ' Intent:  New Instance constructor.
        ' Results: Initializes _Company, _Application
        ' ********************************************************************************
        MyBase.New(Company, Application)
    End Sub


    ' ********************************************************************************
    '   INSTANCE DESTRUCTOR
    ' ********************************************************************************
    Public Overloads Sub Dispose()
        ' ********************************************************************************
        ' Intent:  Disposes of current instance.
        ' Results: The CurrentInstance is destroyed.
        ' ********************************************************************************
        MyBase.Dispose()
    End Sub


    ''' <summary>
    ''' A new team is one whose TeamUC is zero, blank or non-numeric, since Val gives 0 for all
    ''' three. A new team gets a code from tblTeams and is inserted. Any other value updates the
    ''' existing row.
    ''' </summary>
    Public Function SaveTeam(ByVal Team As clsTeams) As Boolean

        ' Val reads only leading digits, so "12abc" counts as 12, and "" or "abc" count as 0.
        If Val(Team.TeamUC) = 0 Then
            ' The code is written back into Team before the insert. The insert sends it as
            ' @TeamUC, and the caller's object keeps the new code.
            Team.TeamUC = GetNextUniqueCode("tblTeams", "TeamUC", "", 0, False)
            Return AddTeam(Team)
        Else
            Return UpdateTeam(Team)
        End If
    End Function


#Region " Helper Functions "
    ' ********************************************************************************
    '   PRIVATE MEMBER FUNCTIONS
    ' ********************************************************************************
    Private Function AddTeam(ByVal Team As clsTeams) As Boolean
        ' ********************************************************************************
        ' Intent:  Adds given Item to database.
        ' Results: If successful, the record is inserted into the table tblTeams, otherwise 
        '          and exception is thrown.
        ' ********************************************************************************

        Me.SQL = "usp_AddTeam"
        InitializeCommand()

        ' Define procedure parameters for each table fields.
        AddParameter("@TeamUC", SqlDbType.Int, 4, SqlFormatNumberValue(Team.TeamUC, True, -1))
        AddParameter("@TeamDescription", SqlDbType.VarChar, 100, SqlFormatCharValue(Team.TeamDescription))

        Me.ExecuteStoredProcedure()
        Return True
    End Function

    Private Function UpdateTeam(ByVal Team As clsTeams) As Boolean
        ' ********************************************************************************
        ' Intent:  Edits given Item to database.
        ' Results: If successful, the record is updated into the table tblTeams, otherwise 
        '          and exception is thrown.
        ' ********************************************************************************

        Me.SQL = "usp_UpdateTeam"
        InitializeCommand()

        ' Define procedure parameters for each table fields.
        AddParameter("@TeamUC", SqlDbType.Int, 4, SqlFormatNumberValue(Team.TeamUC, True, -1))
        AddParameter("@TeamDescription", SqlDbType.VarChar, 100, SqlFormatCharValue(Team.TeamDescription))

        Me.ExecuteStoredProcedure()
        Return True
    End Function


    ''' <summary>
    ''' Returns an empty clsTeams, never Nothing, when no row matches. A missing team is therefore
    ''' seen as an object with blank fields.
    ''' </summary>
    Public Function GetTeam(ByVal UniqueCode As Long) As clsTeams
        ' ********************************************************************************
        ' Intent:  Find existing entry.
        ' Results: read data by calling the usp_GetTeam stored procedure.
        ' ********************************************************************************
        Dim ds As New DataSet
        Me.SQL = "usp_GetTeam"
        InitializeCommand()
        AddParameter("@TeamUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetTeam")
        Dim table As DataTable = ds.Tables("usp_GetTeam")
        Dim Team As New clsTeams
        If table.Rows.Count > 0 Then
            ' Appending "" turns a DBNull column into an empty string instead of failing the
            ' assignment.
            Team.TeamUC = table.Rows(0)("TeamUC") & ""
            Team.TeamDescription = table.Rows(0)("TeamDescription") & ""
        End If
        Return Team
    End Function

    Public Function DeleteTeam(ByVal UniqueCode As Long) As Boolean
        ' ********************************************************************************
        ' Intent:  Delete the team
        ' Results: If sucessful, the team is removed from database
        ' ********************************************************************************

        Me.SQL = "usp_DeleteTeam"
        InitializeCommand()
        AddParameter("@teamuc", SqlDbType.Int, 4, UniqueCode)
        Me.ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Replace-all save. Every member of the team is removed first, then each member in the
    ''' collection is inserted again. An empty collection leaves the team with no members.
    ''' </summary>
    Public Function SaveTeamMembersCollection(ByVal teamuc As Long, ByVal teammemberscollection As clsTeamMemberCollection) As Boolean
        ' ********************************************************************************
        ' Intent:  save the the team members that belong to a team
        ' Results: 
        ' ********************************************************************************

        DeleteTeamMembersFromTeam(teamuc)
        Dim member As clsTeamMember
        For Each member In teammemberscollection

            ' Each insert also runs the team 1 check inside AddTeamMemberToTeam, before the
            ' IsAdmin check below.
            AddTeamMemberToTeam(teamuc, member)

            'if teams are enabled and filtered and the member is a team admin then make sure the user has the security we are assigning
            If [Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And [Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
                If member.IsAdmin Then
                    ' Only members flagged IsAdmin reach this point. The user is put in the
                    ' "Admin" group first, and then every user-only right is removed.
                    Dim usd As New SYSATRAUserSecurity("TalneVio LLC", "TalneVio")
                    usd.UpdateGroupofUser(member.UserID_FK, "Admin")
                    usd.RemoveAllUserOnlySecurityRight(member.UserID_FK)

                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Removes every member row of the team. SaveTeamMembersCollection calls this before
    ''' re-inserting, so the stored list matches the collection.
    ''' </summary>
    Public Function DeleteTeamMembersFromTeam(ByVal teamuc As Long) As Boolean
        ' ********************************************************************************
        ' Intent:  remove the team members that belong to a team
        ' Results: 
        ' ********************************************************************************

        Me.SQL = "usp_RemoveTeamMembersFromTeam"
        InitializeCommand()
        AddParameter("@teamuc", SqlDbType.Int, 4, SqlFormatNumberValue(CType(teamuc, String), True, -1))

        Me.ExecuteStoredProcedure()
        Return True
    End Function

    Public Function AddTeamMemberToTeam(ByVal teamuc As Long, ByVal teammember As clsTeamMember) As Boolean
        ' ********************************************************************************
        ' Intent:  save the the team member that belongs to a team
        ' Results: 
        ' ********************************************************************************

        Me.SQL = "usp_AddTeamMemberToTeam"
        InitializeCommand()
        AddParameter("@teamuc", SqlDbType.Int, 4, SqlFormatNumberValue(CType(teamuc, String), True, -1))
        AddParameter("@userid", SqlDbType.VarChar, 100, SqlFormatCharValue(teammember.UserID_FK))
        ' IsAdmin goes through its string form, "True" or "False", to SqlFormatBooleanValue.
        AddParameter("@isadmin", SqlDbType.Bit, 1, SqlFormatBooleanValue(CType(teammember.IsAdmin, String), False))


        Me.ExecuteStoredProcedure()

        'if teams are enabled and filtered and the team is the admin team then make sure the user has the security we are assigning
        If [Global].PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And [Global].PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" Then
            ' Team 1 is handled as the IS admin team here and in IAmLastISAdmin, which counts rows
            ' with teamuc_fk=1. Any member added to it is moved to the "Admin" group, whether or
            ' not IsAdmin is set.
            If teamuc = 1 Then
                Dim usd As New SYSATRAUserSecurity("TalneVio LLC", "TalneVio")
                usd.UpdateGroupofUser(teammember.UserID_FK, "Admin")

            End If
        End If
        Return True
    End Function

    Public Function GetMyTeams(ByVal userID As String) As DataTable
        ' ********************************************************************************
        ' Intent:  Return the Team(s) for this person
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        Me.SQL = "usp_GetMyTeams"
        InitializeCommand()
        AddParameter("@userID", SqlDbType.VarChar, 100, SqlFormatCharValue(userID))
        FillDataTable(dt)
        Return dt
    End Function
    Public Function GetTeamsThatIAmAdminOver(ByVal userID As String) As DataTable
        ' ********************************************************************************
        ' Intent:  Return the Team(s) that I am the Administrator over
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        Me.SQL = "usp_GetTeamsThatIAmAdminOver"
        InitializeCommand()
        AddParameter("@userID", SqlDbType.VarChar, 100, SqlFormatCharValue(userID))
        FillDataTable(dt)
        Return dt
    End Function

    Public Function GetMembersofTeamsThatIAmAdminOver(ByVal userID As String) As DataTable
        ' ********************************************************************************
        ' Intent:  Return the members of all the teams that I am ad admin of
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        Me.SQL = "usp_GetMembersofTeamsThatIAmAdminOver"
        InitializeCommand()
        AddParameter("@userID", SqlDbType.VarChar, 100, SqlFormatCharValue(userID))
        FillDataTable(dt)
        Return dt
    End Function


    ''' <summary>
    ''' True only when the first row has a non-blank UserID_FK. No rows, or a null or blank
    ''' UserID_FK, both give False.
    ''' </summary>
    Public Function IamISAdmin(ByVal userid As String) As Boolean
        ' ********************************************************************************
        ' Intent:  Return yes or no of of the user is a member of the IS team
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        Me.SQL = "usp_IAmISAdmin"
        InitializeCommand()
        AddParameter("@userID", SqlDbType.VarChar, 100, SqlFormatCharValue(userid))
        FillDataTable(dt)

        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("UserID_FK") & "" = "" Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    Public Function GetTeamMembers(ByVal teamuc As Integer) As DataTable
        ' ********************************************************************************
        ' Intent:  Return all the members for this team
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        Me.SQL = "usp_GetTeamMembers"
        InitializeCommand()
        AddParameter("@teamuc", SqlDbType.Int, 4, SqlFormatNumberValue(CType(teamuc, String), True, -1))
        FillDataTable(dt)
        Return dt
    End Function
    ''' <summary>
    ''' Stores the given team code against the user in the user table.
    ''' </summary>
    Public Function SaveTempTeamUC(ByVal userID As String, ByVal teamuc As Integer) As Boolean
        ' ********************************************************************************
        ' Intent:  Save the teamuc in the user table
        ' Results: 
        ' ********************************************************************************
        Me.SQL = "usp_SaveTempTeamUC"
        InitializeCommand()
        AddParameter("@teamuc", SqlDbType.Int, 4, SqlFormatNumberValue(CType(teamuc, String), True, -1))
        AddParameter("@userid", SqlDbType.VarChar, 100, SqlFormatCharValue(userID))

        Me.ExecuteStoredProcedure()
        Return True
    End Function

    Public Function RemoveUserFromAllTeams(ByVal userid As String)
        ' ********************************************************************************
        ' Intent:  Remove this user from all teams that the user belongs to.
        ' Results: 
        ' ********************************************************************************
        Me.SQL = "usp_RemoveUserFromAllTeams"
        InitializeCommand()
        AddParameter("@userid", SqlDbType.VarChar, 100, SqlFormatCharValue(userid))
        Me.ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Counts the members of team 1 other than this user. A count of 0 gives True, and this does
    ''' not depend on whether the user is in team 1. Example: team 1 holds A and B. For A the count
    ''' is 1, so False. Once B is removed the count is 0, so True.
    ''' </summary>
    Public Function IAmLastISAdmin(ByVal userid As String) As Boolean
        ' ********************************************************************************
        ' Intent:  Determine yes or no if this user is the last ISAdmin for this Company
        ' Results: 
        ' ********************************************************************************
        Dim dt As New DataTable
        ' Inline SQL rather than a stored procedure name. The user is still passed as the @userid
        ' parameter.
        Me.SQL = "SELECT COUNT(TeamUC_FK) AS Number FROM tblTeamMembers WHERE teamuc_fk=1 and userid_fk<>@userid"
        InitializeCommand()
        ' If(userid, "") sends an empty string in place of Nothing, so the parameter always has a
        ' value. An empty string excludes no one from the count.
        AddParameter("@userid", SqlDbType.VarChar, 100, If(userid, ""))
        FillDataTable(dt)
        If dt.Rows.Count > 0 Then
            Dim num As String = dt.Rows(0)("Number") & ""
            If CInt(num) > 0 Then
                Return False
            Else
                Return True
            End If

        End If

    End Function

#End Region


End Class
