' Holds one zip-list row as nine strings that callers set and read directly. There is no lookup,
' and nothing checks that city, state, zip and county agree with one another.
Option Strict On

Public Class clsZipCode
	Private m_ZipListUC As String
	Private m_ZipListCity As String
	Private m_ZipListState As String
	Private m_ZipListZip As String
	Private m_ZipListAreaCode As String
	Private m_ZipListCountyFIPS As String
	Private m_ZipListCounty As String
	Private m_ZipListPref As String
	Private m_ZipListType As String

	Public Sub Dispose()
	End Sub

#Region "Properties"
	Public Property ZipListUC() As String
		Get
			Return Me.m_ZipListUC
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListUC = Value
		End Set
	End Property

	Public Property ZipListCity() As String
		Get
			Return Me.m_ZipListCity
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListCity = Value
		End Set
	End Property

	Public Property ZipListState() As String
		Get
			Return Me.m_ZipListState
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListState = Value
		End Set
	End Property

	''' <summary>
	''' Text keeps leading zeros, so "01234" reads back as "01234", whereas an Integer would give
	''' 1234.
	''' </summary>
	Public Property ZipListZip() As String
		Get
			Return Me.m_ZipListZip
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListZip = Value
		End Set
	End Property

	''' <summary>
	''' Kept apart from the zip, and nothing links the two or checks one against the other.
	''' </summary>
	Public Property ZipListAreaCode() As String
		Get
			Return Me.m_ZipListAreaCode
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListAreaCode = Value
		End Set
	End Property

	''' <summary>
	''' Also text, so a code such as "001" keeps all three digits.
	''' </summary>
	Public Property ZipListCountyFIPS() As String
		Get
			Return Me.m_ZipListCountyFIPS
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListCountyFIPS = Value
		End Set
	End Property

	Public Property ZipListCounty() As String
		Get
			Return Me.m_ZipListCounty
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListCounty = Value
		End Set
	End Property
	''' <summary>
	''' Pref and Type are plain strings, and the class attaches no meaning or allowed set of values
	''' to them.
	''' </summary>
	Public Property ZipListPref() As String
		Get
			Return Me.m_ZipListPref
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListPref = Value
		End Set
	End Property

	Public Property ZipListType() As String
		Get
			Return Me.m_ZipListType
		End Get
		Set(ByVal Value As String)
			Me.m_ZipListType = Value
		End Set
	End Property
#End Region

End Class
