' Pairs a user identifier with an IsAdmin flag that starts False and changes only when a caller
' sets it. Nothing is validated.
Option Strict On

Public Class clsTeamMember

	Private m_UserID_FK As String
	Private m_IsAdmin As Boolean

	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property UserID_FK() As String
		Get
			Return Me.m_UserID_FK
		End Get
		Set(ByVal Value As String)
			Me.m_UserID_FK = Value
		End Set
	End Property

	Public Property IsAdmin() As Boolean
		Get
			Return Me.m_IsAdmin
		End Get
		Set(ByVal Value As Boolean)
			Me.m_IsAdmin = Value
		End Set
	End Property

#End Region

End Class
