' Holds app-wide shared state: the current user, session, team and list strings, and behaviour
' flags. Nothing here sets the fields, so each one holds its type's default (False, 0 or Nothing)
' until some code assigns it. Any code can change them.
Option Explicit On

Imports System.Data.SqlClient

Public Class PublicVariables

    Public Shared DebugMode As Boolean
    Public Shared MembersOfTeamsThatIAmAdminOver As String
    Public Shared TeamsThatIAmAdminOver As String
    Public Shared MyTeams As String
    Public Shared IAmISAdmin As Boolean
    Public Shared CurrentUserID As String
    Public Shared theversion As String
    Public Shared demo As Boolean
    Public Shared locations As Classes.typFolderLocations
    Public Shared sessionID As String
    Public Shared SaveEmailInSimple As Boolean

    Public Shared IdsForAllContactsLists As String
    Public Shared IdsForMyContactsLists As String
    Public Shared UcsForAllPropsDealsLists As String
    Public Shared UcsForMyPropsDealsLists As String
    Public Shared FullSAAGidsList As String
    Public Shared FullSAAGucsList As String
    Public Shared DontDoTimerChecks As Boolean
    Public Shared NumberReconnectAttempts As Integer
    Public Shared dontDeleteAppointment As Boolean

End Class
