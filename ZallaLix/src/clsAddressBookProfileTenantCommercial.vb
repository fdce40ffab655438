' Commercial tenant profile built on clsAddressBookProfileTenantBase, with nine String criteria
' (mostly From/To range pairs) and a clsAddressBookProfileCalcTenantCommercial object. The
' constructor creates Calcs and Dispose drops it, so Calcs is set from construction until Dispose
' runs or another value is assigned. New(Base) turns a generic clsAddressBookProfile into this
' type by taking its shared fields, leaving the commercial criteria unset.
Option Explicit On
Option Strict On

Public Class clsAddressBookProfileTenantCommercial

	Inherits clsAddressBookProfileTenantBase

#Region " Class Member Declarations "
	''' <summary>
	''' Each range bound is a separate string, with no check that From is not above To. An empty or
	''' unset bound is stored as given.
	''' </summary>
	Private m_NetRentPerSqFtFrom, m_NetRentPerSqFtTo, m_GrossRentPerSqFtFrom, m_GrossRentPerSqFtTo, m_FrontageFrom, m_FrontageTo, m_SpaceClassTypeUC_FK, m_MinCeilingHeight, m_Industries As String
	Private m_Calcs As clsAddressBookProfileCalcTenantCommercial
#End Region
	Public Sub New()
		MyBase.New()
		' Created here so that Calcs is ready on every new object, including one built through
		' New(Base), which calls this constructor first.
		m_Calcs = New clsAddressBookProfileCalcTenantCommercial
	End Sub
	''' <summary>
	''' Returns early on Nothing, leaving an object with only Calcs set. Otherwise it takes thirteen
	''' shared profile fields, and the commercial criteria stay Nothing.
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
	Public Overloads Sub Dispose()
		' Releases the Calcs reference, so Calcs returns Nothing afterwards unless it is
		' reassigned.
		m_Calcs = Nothing
	End Sub
#End Region
#Region " Class Property Declarations "
	Public Property NetRentPerSqFtFrom() As String
		Get
			Return m_NetRentPerSqFtFrom
		End Get
		Set(ByVal Value As String)
			m_NetRentPerSqFtFrom = Value
		End Set
	End Property
	Public Property NetRentPerSqFtTo() As String
		Get
			Return m_NetRentPerSqFtTo
		End Get
		Set(ByVal Value As String)
			m_NetRentPerSqFtTo = Value
		End Set
	End Property
	Public Property GrossRentPerSqFtFrom() As String
		Get
			Return m_GrossRentPerSqFtFrom
		End Get
		Set(ByVal Value As String)
			m_GrossRentPerSqFtFrom = Value
		End Set
	End Property
	Public Property GrossRentPerSqFtTo() As String
		Get
			Return m_GrossRentPerSqFtTo
		End Get
		Set(ByVal Value As String)
			m_GrossRentPerSqFtTo = Value
		End Set
	End Property
	Public Property FrontageFrom() As String
		Get
			Return m_FrontageFrom
		End Get
		Set(ByVal Value As String)
			m_FrontageFrom = Value
		End Set
	End Property
	Public Property FrontageTo() As String
		Get
			Return m_FrontageTo
		End Get
		Set(ByVal Value As String)
			m_FrontageTo = Value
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
	Public Property MinCeilingHeight() As String
		Get
			Return m_MinCeilingHeight
		End Get
		Set(ByVal Value As String)
			m_MinCeilingHeight = Value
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
	''' <summary>
	''' Returns the held object itself, so changes made through it show on this profile. The setter
	''' accepts Nothing.
	''' </summary>
	Public Property Calcs() As clsAddressBookProfileCalcTenantCommercial
		Get
			Return m_Calcs
		End Get
		Set(ByVal Value As clsAddressBookProfileCalcTenantCommercial)
			m_Calcs = Value
		End Set
	End Property
#End Region

End Class
