' Residential tenant search profile built on clsAddressBookSearchProfileTenantBase. It keeps rent,
' rooms, bedrooms and bathrooms as single Strings rather than the From/To pairs of
' clsAddressBookProfileTenantResidential. New(Base) takes only the five shared search fields, and
' a Nothing source gives an empty profile.
Option Explicit On 
Option Strict On

Public Class clsAddressBookSearchProfileTenantResidential

	Inherits clsAddressBookSearchProfileTenantBase

#Region " Class Member Declarations "
	Private m_MonthlyRent, m_Rooms, m_Bedrooms, m_Bathrooms As String
#End Region
#Region " Class Property Declarations "
	Public Sub New()
		MyBase.New()
	End Sub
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
#Region " Class Member Declarations "
	''' <summary>
	''' Releases nothing, because this class holds only strings.
	''' </summary>
	Public Overloads Sub Dispose()
	End Sub
#End Region
	Public Property MonthlyRent() As String
		Get
			Return m_MonthlyRent
		End Get
		Set(ByVal Value As String)
			m_MonthlyRent = Value
		End Set
	End Property
	Public Property Rooms() As String
		Get
			Return m_Rooms
		End Get
		Set(ByVal Value As String)
			m_Rooms = Value
		End Set
	End Property
	Public Property Bedrooms() As String
		Get
			Return m_Bedrooms
		End Get
		Set(ByVal Value As String)
			m_Bedrooms = Value
		End Set
	End Property
	Public Property Bathrooms() As String
		Get
			Return m_Bathrooms
		End Get
		Set(ByVal Value As String)
			m_Bathrooms = Value
		End Set
	End Property
#End Region

End Class
