' Commercial lender search profile built on clsAddressBookSearchProfileLenderBase. It holds two
' parallel groups of seven String criteria, one for short-term loans and one for permanent loans.
' It can be built empty or from a generic clsAddressBookSearchProfile. In the second case only the
' five shared search fields are taken and both loan groups start as Nothing. All values are stored
' as given, without parsing.
Option Explicit On 
Option Strict On

Public Class clsAddressBookSearchProfileLenderCommercial

	Inherits clsAddressBookSearchProfileLenderBase

#Region " Class Member Declarations "
	''' <summary>
	''' Each ShortTerm field pairs with the Permanent field of the same suffix on the next line, so
	''' both groups describe the same seven kinds of value.
	''' </summary>
	Private m_DoesShortTerm, m_ShortTermLoanAmount, m_ShortTermInterestRate, m_ShortTermSpreadRate, m_ShortTermTerm, m_ShortTermAmortization, m_ShortTermIndexes As String
	Private m_DoesPermanent, m_PermanentLoanAmount, m_PermanentInterestRate, m_PermanentSpreadRate, m_PermanentTerm, m_PermanentAmortization, m_PermanentIndexes As String
#End Region
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Returns at once when Base is Nothing, leaving every field unset. Otherwise it takes cities,
	''' neighborhoods, notes, property types and states. No loan field is filled from Base, even
	''' when Base is itself a lender profile.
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
#Region " Class Member Declarations "
	''' <summary>
	''' Releases nothing, because this class holds only strings.
	''' </summary>
	Public Overloads Sub Dispose()
	End Sub
#End Region
#Region " Class Property Declarations "
	''' <summary>
	''' Kept as a String rather than a Boolean, so this class gives its value no meaning; the same
	''' holds for DoesPermanent.
	''' </summary>
	Public Property DoesShortTerm() As String
		Get
			Return m_DoesShortTerm
		End Get
		Set(ByVal Value As String)
			m_DoesShortTerm = Value
		End Set
	End Property
	''' <summary>
	''' Amount, rates, term and amortization are all text here, so any calculation with them needs
	''' the caller to parse them first.
	''' </summary>
	Public Property ShortTermLoanAmount() As String
		Get
			Return m_ShortTermLoanAmount
		End Get
		Set(ByVal Value As String)
			m_ShortTermLoanAmount = Value
		End Set
	End Property
	Public Property ShortTermInterestRate() As String
		Get
			Return m_ShortTermInterestRate
		End Get
		Set(ByVal Value As String)
			m_ShortTermInterestRate = Value
		End Set
	End Property
	Public Property ShortTermSpreadRate() As String
		Get
			Return m_ShortTermSpreadRate
		End Get
		Set(ByVal Value As String)
			m_ShortTermSpreadRate = Value
		End Set
	End Property
	Public Property ShortTermTerm() As String
		Get
			Return m_ShortTermTerm
		End Get
		Set(ByVal Value As String)
			m_ShortTermTerm = Value
		End Set
	End Property
	Public Property ShortTermAmortization() As String
		Get
			Return m_ShortTermAmortization
		End Get
		Set(ByVal Value As String)
			m_ShortTermAmortization = Value
		End Set
	End Property
	Public Property ShortTermIndexes() As String
		Get
			Return m_ShortTermIndexes
		End Get
		Set(ByVal Value As String)
			m_ShortTermIndexes = Value
		End Set
	End Property
	Public Property DoesPermanent() As String
		Get
			Return m_DoesPermanent
		End Get
		Set(ByVal Value As String)
			m_DoesPermanent = Value
		End Set
	End Property
	Public Property PermanentLoanAmount() As String
		Get
			Return m_PermanentLoanAmount
		End Get
		Set(ByVal Value As String)
			m_PermanentLoanAmount = Value
		End Set
	End Property
	Public Property PermanentInterestRate() As String
		Get
			Return m_PermanentInterestRate
		End Get
		Set(ByVal Value As String)
			m_PermanentInterestRate = Value
		End Set
	End Property
	Public Property PermanentSpreadRate() As String
		Get
			Return m_PermanentSpreadRate
		End Get
		Set(ByVal Value As String)
			m_PermanentSpreadRate = Value
		End Set
	End Property
	Public Property PermanentTerm() As String
		Get
			Return m_PermanentTerm
		End Get
		Set(ByVal Value As String)
			m_PermanentTerm = Value
		End Set
	End Property
	Public Property PermanentAmortization() As String
		Get
			Return m_PermanentAmortization
		End Get
		Set(ByVal Value As String)
			m_PermanentAmortization = Value
		End Set
	End Property
	Public Property PermanentIndexes() As String
		Get
			Return m_PermanentIndexes
		End Get
		Set(ByVal Value As String)
			m_PermanentIndexes = Value
		End Set
	End Property
#End Region

End Class
