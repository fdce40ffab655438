' Commercial tenant search profile built on clsAddressBookSearchProfileTenantBase. Its six
' criteria are single Strings, unlike the From/To pairs of clsAddressBookProfileTenantCommercial.
' When built from a clsAddressBookSearchProfile it takes only the five shared search fields, and
' it declares no Dispose of its own.
Option Explicit On 
Option Strict On

Public Class clsAddressBookSearchProfileTenantCommercial

	Inherits clsAddressBookSearchProfileTenantBase

#Region " Class Member Declarations "
	''' <summary>
	''' Values are stored as given, with no parsing or range check.
	''' </summary>
	Private m_NetRentPerSqFt, m_GrossRentPerSqFt, m_Frontage, m_SpaceClassTypeUC_FK, m_CeilingHeight, m_Industries As String
#End Region
#Region " Class Property Declarations "
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' A Nothing source returns an empty profile, and the six criteria always start as Nothing
	''' here.
	''' </summary>
	Public Sub New(ByVal Base As clsAddressBookSearchProfile)
		Me.New()

		If Base Is Nothing Then
			Return
		End If

		ABookProfileCities = Base.ABookProfileCities

		ABookProfileNeighborhoods = Base.ABookProfileNeighborhoods

		ABookProfileNotes = Base.ABookProfileNotes

		ABookProfilePropertyTypes = Base.ABookProfilePropertyTypes

		ABookProfileStates = Base.ABookProfileStates

	End Sub
	Public Property NetRentPerSqFt() As String
		Get
			Return m_NetRentPerSqFt
		End Get
		Set(ByVal Value As String)
			m_NetRentPerSqFt = Value
		End Set
	End Property
	Public Property GrossRentPerSqFt() As String
		Get
			Return m_GrossRentPerSqFt
		End Get
		Set(ByVal Value As String)
			m_GrossRentPerSqFt = Value
		End Set
	End Property
	Public Property Frontage() As String
		Get
			Return m_Frontage
		End Get
		Set(ByVal Value As String)
			m_Frontage = Value
		End Set
	End Property
	Public Property SpaceClassTypeUC_FK() As String
		Get
			Return m_SpaceClassTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_SpaceClassTypeUC_FK = Value
		End Set
	End Property
	Public Property CeilingHeight() As String
		Get
			Return m_CeilingHeight
		End Get
		Set(ByVal Value As String)
			m_CeilingHeight = Value
		End Set
	End Property
	Public Property Industries() As String
		Get
			Return m_Industries
		End Get
		Set(ByVal Value As String)
			m_Industries = Value
		End Set
	End Property
#End Region

End Class
