' Pairs a contact's code and description with a saved flag, all read and written directly with no
' checks. The code is a string, so leading zeros or spaces survive unchanged.
Option Strict On

Public Class clsRelatedContact

	Private m_ContactUniqueCode As String
	Private m_ContactDescription As String
	Private m_ContactSaved As Boolean

	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property ContactUniqueCode() As String
		Get
			Return Me.m_ContactUniqueCode
		End Get
		Set(ByVal Value As String)
			Me.m_ContactUniqueCode = Value
		End Set
	End Property
	Public Property ContactDescription() As String
		Get
			Return Me.m_ContactDescription
		End Get
		Set(ByVal Value As String)
			Me.m_ContactDescription = Value
		End Set
	End Property
	''' <summary>
	''' Starts False on a new instance and changes only when a caller sets it.
	''' </summary>
	Public Property ContactSaved() As Boolean
		Get
			Return Me.m_ContactSaved
		End Get
		Set(ByVal Value As Boolean)
			Me.m_ContactSaved = Value
		End Set
	End Property


#End Region

End Class
