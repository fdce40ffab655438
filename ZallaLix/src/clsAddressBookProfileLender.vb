' Holds lender data for the address book: a typed list of closing-cost entries, a record for each
' entry, a "more info" holder that owns one such list, and a residential lender profile built on
' clsAddressBookProfileLenderBase. The more-info object creates its list in its constructor, so
' callers can add entries through ClosingCostCollection.Add without creating the list first. The
' residential profile can be built from a generic clsAddressBookProfile. It takes that profile's
' shared fields and leaves the conforming and non-conforming criteria for the caller to fill.
' Every value apart from MarkToSave and the list is kept as a String, with no parsing or range
' check here.
Option Explicit On
Option Strict On

''' <summary>
''' Narrows CollectionBase to clsAddressBookProfileMoreInfoLenderClosingCost so readers get typed
''' entries without casting, while storage and Count come from CollectionBase.
''' </summary>
Public Class clsAddressBookProfileMoreInfoLenderClosingCostCollection
	Inherits CollectionBase

	''' <summary>
	''' Index runs from 0 to Count - 1. The getter casts the stored object back to the entry type,
	''' and the setter replaces the entry at that position without changing Count.
	''' </summary>
	Default Public Property Item(ByVal Index As Integer) As clsAddressBookProfileMoreInfoLenderClosingCost
		Get
			Return CType(List.Item(Index), clsAddressBookProfileMoreInfoLenderClosingCost)
		End Get
		Set(ByVal Value As clsAddressBookProfileMoreInfoLenderClosingCost)
			List.Item(Index) = Value
		End Set
	End Property
	''' <summary>
	''' Entries are appended, so the first Add on an empty collection returns 0 and the next returns
	''' 1. Adding the same instance twice stores it twice.
	''' </summary>
	Public Overloads Function Add(ByVal Item As clsAddressBookProfileMoreInfoLenderClosingCost) As Integer
		'returns an integer containing the index of the List that the object was added to
		Return List.Add(Item)
	End Function
	''' <summary>
	''' Matching uses the entry's Equals, which the entry class does not override. Only the same
	''' instance is removed, not another entry whose fields hold equal values.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As clsAddressBookProfileMoreInfoLenderClosingCost)
		List.Remove(Item)
	End Sub
	''' <summary>
	''' CInt turns the Boolean into -1 for a match and 0 for no match, so callers should test
	''' against 0 rather than 1. Matching is by instance, as in Remove.
	''' </summary>
	Public Overloads Function Contains(ByVal Item As clsAddressBookProfileMoreInfoLenderClosingCost) As Integer
		Return CInt(List.Contains(Item))
	End Function
End Class

''' <summary>
''' One closing-cost line made of five String fields with no validation. ClosingCostAmount is text,
''' so any arithmetic needs the caller to parse it, and unset fields stay Nothing.
''' </summary>
Public Class clsAddressBookProfileMoreInfoLenderClosingCost
#Region " Class Member Declarations "
	Private m_ABookProfileLenderMoreInfoClosingCostUC, m_ABookProfileUC_FK, m_ClosingCostName, m_ClosingCostAmount, m_ClosingCostComment As String
#End Region
	Public Sub New()
		MyBase.New()
	End Sub
	Public Overloads Sub Dispose()
	End Sub
#Region " Class Property Declarations "
	Public Property ABookProfileLenderMoreInfoClosingCostUC() As String
		Get
			Return m_ABookProfileLenderMoreInfoClosingCostUC
		End Get
		Set(ByVal Value As String)
			m_ABookProfileLenderMoreInfoClosingCostUC = Value
		End Set
	End Property
	Public Property ABookProfileUC_FK() As String
		Get
			Return m_ABookProfileUC_FK
		End Get
		Set(ByVal Value As String)
			m_ABookProfileUC_FK = Value
		End Set
	End Property
	Public Property ClosingCostName() As String
		Get
			Return m_ClosingCostName
		End Get
		Set(ByVal Value As String)
			m_ClosingCostName = Value
		End Set
	End Property
	Public Property ClosingCostAmount() As String
		Get
			Return m_ClosingCostAmount
		End Get
		Set(ByVal Value As String)
			m_ClosingCostAmount = Value
		End Set
	End Property
	Public Property ClosingCostComment() As String
		Get
			Return m_ClosingCostComment
		End Get
		Set(ByVal Value As String)
			m_ClosingCostComment = Value
		End Set
	End Property
#End Region

End Class

''' <summary>
''' Extra lender details kept beside a profile: a lender type key, three free-text fields, the owned
''' closing-cost list and a save flag.
''' </summary>
Public Class clsAddressBookProfileMoreInfoLender
#Region " Class Member Declarations "
	Private m_LenderTypeUC_FK As String
	Private m_ItemsToRequestInModificationLetter As String
	Private m_CautionaryPointers As String
	Private m_SpecialRestrictions As String
	''' <summary>
	''' Owned list of closing-cost entries, created in New and cleared to Nothing by Dispose.
	''' </summary>
	Private m_ClosingCostCollection As clsAddressBookProfileMoreInfoLenderClosingCostCollection
	''' <summary>
	''' Defaults to False; only the property changes it, and nothing in this class reads it.
	''' </summary>
	Private m_MarkToSave As Boolean
#End Region
	Public Sub New()
		MyBase.New()
		' Creating the list here means a new object never returns Nothing from
		' ClosingCostCollection, so code can call Add straight away.
		m_ClosingCostCollection = New clsAddressBookProfileMoreInfoLenderClosingCostCollection
	End Sub
	Public Overloads Sub Dispose()
		' After this, ClosingCostCollection returns Nothing until a new list is assigned, so
		' calling Add on it would throw NullReferenceException.
		m_ClosingCostCollection = Nothing
	End Sub
#Region " Class Property Declarations "
	Public Property LenderTypeUC_FK() As String
		Get
			Return m_LenderTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_LenderTypeUC_FK = Value
		End Set
	End Property
	Public Property ItemsToRequestInModificationLetter() As String
		Get
			Return m_ItemsToRequestInModificationLetter
		End Get
		Set(ByVal Value As String)
			m_ItemsToRequestInModificationLetter = Value
		End Set
	End Property
	Public Property CautionaryPointers() As String
		Get
			Return m_CautionaryPointers
		End Get
		Set(ByVal Value As String)
			m_CautionaryPointers = Value
		End Set
	End Property
	Public Property SpecialRestrictions() As String
		Get
			Return m_SpecialRestrictions
		End Get
		Set(ByVal Value As String)
			m_SpecialRestrictions = Value
		End Set
	End Property
	''' <summary>
	''' Returns the owned list itself, so entries added through the returned reference change this
	''' object. Assigning replaces the list outright, and Nothing is accepted.
	''' </summary>
	Public Property ClosingCostCollection() As clsAddressBookProfileMoreInfoLenderClosingCostCollection
		Get
			Return m_ClosingCostCollection
		End Get
		Set(ByVal Value As clsAddressBookProfileMoreInfoLenderClosingCostCollection)
			m_ClosingCostCollection = Value
		End Set
	End Property
	Public Property MarkToSave() As Boolean
		Get
			Return m_MarkToSave
		End Get
		Set(ByVal Value As Boolean)
			m_MarkToSave = Value
		End Set
	End Property
#End Region

End Class

''' <summary>
''' Residential lender profile that inherits the shared profile fields from
''' clsAddressBookProfileLenderBase and adds two parallel groups of nine String criteria: one group
''' for conforming loans and one for non-conforming loans.
''' </summary>
Public Class clsAddressBookProfileLenderResidential

	Inherits clsAddressBookProfileLenderBase
#Region " Class Member Declarations "
	''' <summary>
	''' Each field here pairs with the field of the same suffix on the next line, so both groups
	''' hold the same nine kinds of value.
	''' </summary>
	Private m_DoesConforming, m_ConformingDocsUC_FK, m_ConformingMaxLTV, m_ConformingMaxLTVCap, m_ConformingCombinedMaxLTV, m_ConformingCombinedMaxLTVCap, m_ConformingMinCreditScore, m_ConformingMaxDebtToIncomeRatio, m_ConformingLoanTerms As String
	Private m_DoesNonConforming, m_NonConformingDocsUC_FK, m_NonConformingMaxLTV, m_NonConformingMaxLTVCap, m_NonConformingCombinedMaxLTV, m_NonConformingCombinedMaxLTVCap, m_NonConformingMinCreditScore, m_NonConformingMaxDebtToIncomeRatio, m_NonConformingLoanTerms As String
#End Region
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Converts a generic profile into this type. Me.New runs first so base setup happens, then
	''' thirteen shared fields are taken one by one. A Nothing source gives an empty residential
	''' profile without error, and the conforming and non-conforming fields always start as Nothing.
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
	End Sub
#End Region
#Region " Class Property Declarations "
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
	Public Property ConformingMaxLTV() As String
		Get
			Return m_ConformingMaxLTV
		End Get
		Set(ByVal Value As String)
			m_ConformingMaxLTV = Value
		End Set
	End Property
	Public Property ConformingMaxLTVCap() As String
		Get
			Return m_ConformingMaxLTVCap
		End Get
		Set(ByVal Value As String)
			m_ConformingMaxLTVCap = Value
		End Set
	End Property
	Public Property ConformingCombinedMaxLTV() As String
		Get
			Return m_ConformingCombinedMaxLTV
		End Get
		Set(ByVal Value As String)
			m_ConformingCombinedMaxLTV = Value
		End Set
	End Property
	Public Property ConformingCombinedMaxLTVCap() As String
		Get
			Return m_ConformingCombinedMaxLTVCap
		End Get
		Set(ByVal Value As String)
			m_ConformingCombinedMaxLTVCap = Value
		End Set
	End Property
	Public Property ConformingMinCreditScore() As String
		Get
			Return m_ConformingMinCreditScore
		End Get
		Set(ByVal Value As String)
			m_ConformingMinCreditScore = Value
		End Set
	End Property
	Public Property ConformingMaxDebtToIncomeRatio() As String
		Get
			Return m_ConformingMaxDebtToIncomeRatio
		End Get
		Set(ByVal Value As String)
			m_ConformingMaxDebtToIncomeRatio = Value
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
	Public Property NonConformingMaxLTV() As String
		Get
			Return m_NonConformingMaxLTV
		End Get
		Set(ByVal Value As String)
			m_NonConformingMaxLTV = Value
		End Set
	End Property
	Public Property NonConformingMaxLTVCap() As String
		Get
			Return m_NonConformingMaxLTVCap
		End Get
		Set(ByVal Value As String)
			m_NonConformingMaxLTVCap = Value
		End Set
	End Property
	Public Property NonConformingCombinedMaxLTV() As String
		Get
			Return m_NonConformingCombinedMaxLTV
		End Get
		Set(ByVal Value As String)
			m_NonConformingCombinedMaxLTV = Value
		End Set
	End Property
	Public Property NonConformingCombinedMaxLTVCap() As String
		Get
			Return m_NonConformingCombinedMaxLTVCap
		End Get
		Set(ByVal Value As String)
			m_NonConformingCombinedMaxLTVCap = Value
		End Set
	End Property
	Public Property NonConformingMinCreditScore() As String
		Get
			Return m_NonConformingMinCreditScore
		End Get
		Set(ByVal Value As String)
			m_NonConformingMinCreditScore = Value
		End Set
	End Property
	Public Property NonConformingMaxDebtToIncomeRatio() As String
		Get
			Return m_NonConformingMaxDebtToIncomeRatio
		End Get
		Set(ByVal Value As String)
			m_NonConformingMaxDebtToIncomeRatio = Value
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
