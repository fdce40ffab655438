' Holds a team's code, its description and its members. The member collection is created empty
' with each instance, so callers can call Add immediately.
Option Strict On

Public Class clsTeams

	Private m_TeamUC As String
	Private m_TeamDescription As String
	Private m_TeamMemberCollection As New clsTeamMemberCollection()

	''' <summary>
	''' After this runs, TeamMemberCollection returns Nothing until a new collection is assigned, so
	''' any later read must check for Nothing first.
	''' </summary>
	Public Sub Dispose()
		m_TeamMemberCollection = Nothing
    End Sub

#Region "Properties"
	Public Property TeamUC() As String
		Get
			Return Me.m_TeamUC
		End Get
		Set(ByVal Value As String)
			Me.m_TeamUC = Value
		End Set
	End Property

	Public Property TeamDescription() As String
		Get
			Return Me.m_TeamDescription
		End Get
		Set(ByVal Value As String)
			Me.m_TeamDescription = Value
		End Set
	End Property
	Public Property TeamMemberCollection() As clsTeamMemberCollection
		Get
			Return m_TeamMemberCollection
		End Get
		Set(ByVal Value As clsTeamMemberCollection)
			m_TeamMemberCollection = Value
		End Set
	End Property
#End Region


End Class
