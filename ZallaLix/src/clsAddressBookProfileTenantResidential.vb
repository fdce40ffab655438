' Residential tenant profile built on clsAddressBookProfileTenantBase. It adds four From/To range
' pairs for rent, rooms, bedrooms and bathrooms, all held as Strings. It can be built empty or
' from a generic clsAddressBookProfile, in which case thirteen shared fields are taken and the
' ranges stay Nothing.
Option Explicit On
Option Strict On

Public Class clsAddressBookProfileTenantResidential

	Inherits clsAddressBookProfileTenantBase

#Region " Class Member Declarations "
	''' <summary>
	''' Each criterion is a pair of separate strings. Nothing here parses them or checks that From
	''' is not above To, so a From of "3" with a To of "2" is stored as given.
	''' </summary>
	Private m_MonthlyRentFrom, m_MonthlyRentTo, m_RoomsFrom, m_RoomsTo, m_BedroomsFrom, m_BedroomsTo, m_BathroomsFrom, m_BathroomsTo As String
#End Region
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Me.New runs first so base setup happens. When Base is Nothing, the empty profile is returned
	''' without error.
	''' </summary>
	Public Sub New(ByVal Base As clsAddressBookProfile)
		Me.New()

		If Base Is Nothing Then
			Exit Sub
		End If

		ABookProfileCities = Base.ABookProfileCities

		ABookProfileDateTimeEntered = Base.ABookProfileDateTimeEntered

		ABookProfileDateTimeModified = Base.ABookProfileDateTimeModified

		ABookProfileDealStatusIsActive = Base.ABookProfileDealStatusIsActive

		ABookProfileNeighborhoods = Base.ABookProfileNeighborhoods

		ABookProfileNotes = Base.ABookProfileNotes

		ABookProfileNum = Base.ABookProfileNum

		ABookProfilePropertyTypes = Base.ABookProfilePropertyTypes

		ABookProfileStates = Base.ABookProfileStates

		ABookProfileUC = Base.ABookProfileUC

		ABookProfileWhoEnteredUserLogin_FK = Base.ABookProfileWhoEnteredUserLogin_FK

		ABookProfileWhoModifiedUserLogin_FK = Base.ABookProfileWhoModifiedUserLogin_FK

		ABookUC_FK = Base.ABookUC_FK

	End Sub
#Region " Class Member Declarations "
	''' <summary>
	''' Releases nothing, because this class holds only strings.
	''' </summary>
	Public Overloads Sub Dispose()
	End Sub
#End Region
#Region " Class Property Declarations "
	Public Property MonthlyRentFrom() As String
		Get
			Return m_MonthlyRentFrom
		End Get
		Set(ByVal Value As String)
			m_MonthlyRentFrom = Value
		End Set
	End Property
	Public Property MonthlyRentTo() As String
		Get
			Return m_MonthlyRentTo
		End Get
		Set(ByVal Value As String)
			m_MonthlyRentTo = Value
		End Set
	End Property
	Public Property RoomsFrom() As String
		Get
			Return m_RoomsFrom
		End Get
		Set(ByVal Value As String)
			m_RoomsFrom = Value
		End Set
	End Property
	Public Property RoomsTo() As String
		Get
			Return m_RoomsTo
		End Get
		Set(ByVal Value As String)
			m_RoomsTo = Value
		End Set
	End Property
	Public Property BedroomsFrom() As String
		Get
			Return m_BedroomsFrom
		End Get
		Set(ByVal Value As String)
			m_BedroomsFrom = Value
		End Set
	End Property
	Public Property BedroomsTo() As String
		Get
			Return m_BedroomsTo
		End Get
		Set(ByVal Value As String)
			m_BedroomsTo = Value
		End Set
	End Property
	Public Property BathroomsFrom() As String
		Get
			Return m_BathroomsFrom
		End Get
		Set(ByVal Value As String)
			m_BathroomsFrom = Value
		End Set
	End Property
	Public Property BathroomsTo() As String
		Get
			Return m_BathroomsTo
		End Get
		Set(ByVal Value As String)
			m_BathroomsTo = Value
		End Set
	End Property
#End Region

End Class
