' Holds one import record as four strings that callers set and read directly, with no parsing or
' checking.
Option Strict On

Public Class clsSRImport
	Private m_SRImportUC As String
	Private m_SRImportDateTime As String
	Private m_SRImportFromComputerName As String
	Private m_SRImportUserName As String

	''' <summary>
	''' The body is empty, so disposing frees nothing and the object remains usable afterwards.
	''' </summary>
	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property SRImportUC() As String
		Get
			Return Me.m_SRImportUC
		End Get
		Set(ByVal Value As String)
			Me.m_SRImportUC = Value
		End Set
	End Property

	''' <summary>
	''' Stored as text, so its format depends entirely on the caller that sets it.
	''' </summary>
	Public Property SRImportDateTime() As String
		Get
			Return Me.m_SRImportDateTime
		End Get
		Set(ByVal Value As String)
			Me.m_SRImportDateTime = Value
		End Set
	End Property

	Public Property SRImportFromComputerName() As String
		Get
			Return Me.m_SRImportFromComputerName
		End Get
		Set(ByVal Value As String)
			Me.m_SRImportFromComputerName = Value
		End Set
	End Property

	Public Property SRImportUserName() As String
		Get
			Return Me.m_SRImportUserName
		End Get
		Set(ByVal Value As String)
			Me.m_SRImportUserName = Value
		End Set
	End Property

#End Region

End Class
