' Residential lender search profile built on clsAddressBookSearchProfileLenderBase, with
' conforming and non-conforming criteria in two parallel groups of nine Strings. It is built empty
' or from a generic clsAddressBookSearchProfile, taking only the five shared search fields, so
' both groups start as Nothing. Its field names differ from those of
' clsAddressBookProfileLenderResidential. Here ConformingLTV, ConformingCreditScore and
' ConformingDebtToIncomeRatio stand where that class has ConformingMaxLTV,
' ConformingMinCreditScore and ConformingMaxDebtToIncomeRatio, and the NonConforming fields differ
' the same way. Code that moves values between the two classes must pair these fields by hand.
Option Explicit On 
Option Strict On

Public Class clsAddressBookSearchProfileLenderResidential

	Inherits clsAddressBookSearchProfileLenderBase

#Region " Class Member Declarations "
	''' <summary>
	''' The nine fields on this line match, suffix for suffix, the nine NonConforming fields on the
	''' next line, so both loan kinds are described the same way.
	''' </summary>
	Private m_DoesConforming, m_ConformingDocsUC_FK, m_ConformingLTV, m_ConformingLTVCap, m_ConformingCombinedLTV, m_ConformingCombinedLTVCap, m_ConformingCreditScore, m_ConformingDebtToIncomeRatio, m_ConformingLoanTerms As String
	Private m_DoesNonConforming, m_NonConformingDocsUC_FK, m_NonConformingLTV, m_NonConformingLTVCap, m_NonConformingCombinedLTV, m_NonConformingCombinedLTVCap, m_NonConformingCreditScore, m_NonConformingDebtToIncomeRatio, m_NonConformingLoanTerms As String
#End Region
#Region " Class Property Declarations "
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Me.New runs first so base setup happens, and a Nothing source gives an empty profile without
	''' error. No lender value is taken from Base, even when Base is itself a lender profile.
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
	''' <summary>
	''' Kept as a String rather than a Boolean, so this class gives its value no meaning; the same
	''' holds for DoesNonConforming.
	''' </summary>
	Public Property DoesConforming() As String
		Get
			Return m_DoesConforming
		End Get
		Set(ByVal Value As String)
			m_DoesConforming = Value
		End Set
	End Property
	Public Property ConformingDocsUC_FK() As String
		Get
			Return m_ConformingDocsUC_FK
		End Get
		Set(ByVal Value As String)
			m_ConformingDocsUC_FK = Value
		End Set
	End Property
	Public Property ConformingLTV() As String
		Get
			Return m_ConformingLTV
		End Get
		Set(ByVal Value As String)
			m_ConformingLTV = Value
		End Set
	End Property
	Public Property ConformingLTVCap() As String
		Get
			Return m_ConformingLTVCap
		End Get
		Set(ByVal Value As String)
			m_ConformingLTVCap = Value
		End Set
	End Property
	''' <summary>
	''' Plain and combined LTV are separate fields, each with its own Cap companion, which gives
	''' four LTV values for each loan kind.
	''' </summary>
	Public Property ConformingCombinedLTV() As String
		Get
			Return m_ConformingCombinedLTV
		End Get
		Set(ByVal Value As String)
			m_ConformingCombinedLTV = Value
		End Set
	End Property
	Public Property ConformingCombinedLTVCap() As String
		Get
			Return m_ConformingCombinedLTVCap
		End Get
		Set(ByVal Value As String)
			m_ConformingCombinedLTVCap = Value
		End Set
	End Property
	Public Property ConformingCreditScore() As String
		Get
			Return m_ConformingCreditScore
		End Get
		Set(ByVal Value As String)
			m_ConformingCreditScore = Value
		End Set
	End Property
	Public Property ConformingDebtToIncomeRatio() As String
		Get
			Return m_ConformingDebtToIncomeRatio
		End Get
		Set(ByVal Value As String)
			m_ConformingDebtToIncomeRatio = Value
		End Set
	End Property
	Public Property ConformingLoanTerms() As String
		Get
			Return m_ConformingLoanTerms
		End Get
		Set(ByVal Value As String)
			m_ConformingLoanTerms = Value
		End Set
	End Property
	Public Property DoesNonConforming() As String
		Get
			Return m_DoesNonConforming
		End Get
		Set(ByVal Value As String)
			m_DoesNonConforming = Value
		End Set
	End Property
	Public Property NonConformingDocsUC_FK() As String
		Get
			Return m_NonConformingDocsUC_FK
		End Get
		Set(ByVal Value As String)
			m_NonConformingDocsUC_FK = Value
		End Set
	End Property
	Public Property NonConformingLTV() As String
		Get
			Return m_NonConformingLTV
		End Get
		Set(ByVal Value As String)
			m_NonConformingLTV = Value
		End Set
	End Property
	Public Property NonConformingLTVCap() As String
		Get
			Return m_NonConformingLTVCap
		End Get
		Set(ByVal Value As String)
			m_NonConformingLTVCap = Value
		End Set
	End Property
	Public Property NonConformingCombinedLTV() As String
		Get
			Return m_NonConformingCombinedLTV
		End Get
		Set(ByVal Value As String)
			m_NonConformingCombinedLTV = Value
		End Set
	End Property
	Public Property NonConformingCombinedLTVCap() As String
		Get
			Return m_NonConformingCombinedLTVCap
		End Get
		Set(ByVal Value As String)
			m_NonConformingCombinedLTVCap = Value
		End Set
	End Property
	Public Property NonConformingCreditScore() As String
		Get
			Return m_NonConformingCreditScore
		End Get
		Set(ByVal Value As String)
			m_NonConformingCreditScore = Value
		End Set
	End Property
	Public Property NonConformingDebtToIncomeRatio() As String
		Get
			Return m_NonConformingDebtToIncomeRatio
		End Get
		Set(ByVal Value As String)
			m_NonConformingDebtToIncomeRatio = Value
		End Set
	End Property
	Public Property NonConformingLoanTerms() As String
		Get
			Return m_NonConformingLoanTerms
		End Get
		Set(ByVal Value As String)
			m_NonConformingLoanTerms = Value
		End Set
	End Property
#End Region

End Class
