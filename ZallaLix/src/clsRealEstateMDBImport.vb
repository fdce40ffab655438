' Holds one record of an import as four strings that callers set and read directly. The class
' parses, checks and converts nothing, and each field stays Nothing until it is assigned.
Option Strict On

Public Class clsRealEstateMDBImport

	Private m_RealEstateMDBImportUC As String
	Private m_RealEstateMDBImportSourceFileName As String
	Private m_RealEstateMDBImportDateTime As String
	Private m_RealEstateMDBImportUserLogin_FK As String

	''' <summary>
	''' The body is empty and the class declares no IDisposable, so calling this frees nothing and
	''' the object stays usable afterwards.
	''' </summary>
	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property RealEstateMDBImportUC() As String
		Get
			Return Me.m_RealEstateMDBImportUC
		End Get
		Set(ByVal Value As String)
			Me.m_RealEstateMDBImportUC = Value
		End Set
	End Property

	Public Property RealEstateMDBImportSourceFileName() As String
		Get
			Return Me.m_RealEstateMDBImportSourceFileName
		End Get
		Set(ByVal Value As String)
			Me.m_RealEstateMDBImportSourceFileName = Value
		End Set
	End Property

	''' <summary>
	''' The date and time are kept as text, so no format or range is enforced here, and the value
	''' reads back exactly as written.
	''' </summary>
	Public Property RealEstateMDBImportDateTime() As String
		Get
			Return Me.m_RealEstateMDBImportDateTime
		End Get
		Set(ByVal Value As String)
			Me.m_RealEstateMDBImportDateTime = Value
		End Set
	End Property

	Public Property RealEstateMDBImportUserLogin_FK() As String
		Get
			Return Me.m_RealEstateMDBImportUserLogin_FK
		End Get
		Set(ByVal Value As String)
			Me.m_RealEstateMDBImportUserLogin_FK = Value
		End Set
	End Property

#End Region

End Class
