' Holds one leasing deal as plain strings, extending clsDeal, together with a MarkToSave flag and
' two child collections for its offers and scheduled process steps. Every scalar property reads or
' writes its private field directly, with no parsing or validation, so prices, square footage,
' dates and flag values stay text exactly as callers set them. The two collections are created
' with the object, filled by callers through their Add methods, and dropped when Dispose runs.
Option Strict Off
Option Explicit On


Public Class clsDealLeasing 
	Inherits clsDeal

	
#Region "Fields"
	''' <summary>
	''' String fields are Nothing, not an empty string, until a setter runs, so readers of any unset
	''' field must allow for that.
	''' </summary>
	Private m_DealLeasingUC As String
	Private m_DealLeasingDealCreatorUC_FK As String
	Private m_DealLeasingPropertyUC_FK As String
	Private m_DealLeasingAvailability As String
	Private m_DealLeasingUnitNumber As String
	''' <summary>
	''' The three price fields are stored independently: setting the monthly price to "1000" leaves
	''' the annual and per-square-foot values unchanged, so callers must keep them in step.
	''' </summary>
	Private m_DealLeasingPriceMonthly As String
	Private m_DealLeasingPriceAnnual As String
	Private m_DealLeasingPricePSF As String
	Private m_DealLeasingSQFeet As String
	Private m_DealLeasingStatusUC_FK As String
	Private m_DealLeasingDirectOrBrokerage As String
	Private m_DealLeasingArchived As String
	Private m_DealLeasingDateTimeEntered As String
	Private m_DealLeasingWhoEnteredUserLogin_FK As String
	Private m_DealLeasingDateTimeModified As String
	Private m_DealLeasingWhoModifiedUserLogin_FK As String
	''' <summary>
	''' MarkToSave is False on a new object and changes only through its setter; nothing here sets
	''' it when another property changes.
	''' </summary>
	Private m_MarkToSave As Boolean
	Private m_DealLeasingDealUC_FK As String
	''' <summary>
	''' Both collections are allocated with the instance through As New, so on a fresh object they
	''' are empty rather than Nothing and can be added to at once.
	''' </summary>
	Private m_DealLeasingOfferCollection As New clsDealLeasingOfferCollection
	Private m_DealProcScheduleCollection As New clsDealProcScheduleCollection
#End Region
	
#Region "Properties"
	
	Public Property DealLeasingUC() As String
		Get
			DealLeasingUC = m_DealLeasingUC
		End Get
		Set(ByVal Value As String)
			m_DealLeasingUC = Value
		End Set
	End Property
	
	Public Property DealLeasingDealCreatorUC_FK() As String
		Get
			DealLeasingDealCreatorUC_FK = m_DealLeasingDealCreatorUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingDealCreatorUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingPropertyUC_FK() As String
		Get
			DealLeasingPropertyUC_FK = m_DealLeasingPropertyUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingPropertyUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingAvailability() As String
		Get
			DealLeasingAvailability = m_DealLeasingAvailability
		End Get
		Set(ByVal Value As String)
			m_DealLeasingAvailability = Value
		End Set
	End Property
	
	Public Property DealLeasingUnitNumber() As String
		Get
			DealLeasingUnitNumber = m_DealLeasingUnitNumber
		End Get
		Set(ByVal Value As String)
			m_DealLeasingUnitNumber = Value
		End Set
	End Property
	
	Public Property DealLeasingPriceMonthly() As String
		Get
			DealLeasingPriceMonthly = m_DealLeasingPriceMonthly
		End Get
		Set(ByVal Value As String)
			m_DealLeasingPriceMonthly = Value
		End Set
	End Property
	
	Public Property DealLeasingPriceAnnual() As String
		Get
			DealLeasingPriceAnnual = m_DealLeasingPriceAnnual
		End Get
		Set(ByVal Value As String)
			m_DealLeasingPriceAnnual = Value
		End Set
	End Property
	
	Public Property DealLeasingPricePSF() As String
		Get
			DealLeasingPricePSF = m_DealLeasingPricePSF
		End Get
		Set(ByVal Value As String)
			m_DealLeasingPricePSF = Value
		End Set
	End Property
	
	Public Property DealLeasingSQFeet() As String
		Get
			DealLeasingSQFeet = m_DealLeasingSQFeet
		End Get
		Set(ByVal Value As String)
			m_DealLeasingSQFeet = Value
		End Set
	End Property
	
	Public Property DealLeasingStatusUC_FK() As String
		Get
			DealLeasingStatusUC_FK = m_DealLeasingStatusUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingStatusUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingDirectOrBrokerage() As String
		Get
			DealLeasingDirectOrBrokerage = m_DealLeasingDirectOrBrokerage
		End Get
		Set(ByVal Value As String)
			m_DealLeasingDirectOrBrokerage = Value
		End Set
	End Property
	
	Public Property DealLeasingArchived() As String
		Get
			DealLeasingArchived = m_DealLeasingArchived
		End Get
		Set(ByVal Value As String)
			m_DealLeasingArchived = Value
		End Set
	End Property
	
	Public Property DealLeasingDateTimeEntered() As String
		Get
			DealLeasingDateTimeEntered = m_DealLeasingDateTimeEntered
		End Get
		Set(ByVal Value As String)
			m_DealLeasingDateTimeEntered = Value
		End Set
	End Property
	
	Public Property DealLeasingWhoEnteredUserLogin_FK() As String
		Get
			DealLeasingWhoEnteredUserLogin_FK = m_DealLeasingWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingWhoEnteredUserLogin_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingDateTimeModified() As String
		Get
			DealLeasingDateTimeModified = m_DealLeasingDateTimeModified
		End Get
		Set(ByVal Value As String)
			m_DealLeasingDateTimeModified = Value
		End Set
	End Property
	
	Public Property DealLeasingWhoModifiedUserLogin_FK() As String
		Get
			DealLeasingWhoModifiedUserLogin_FK = m_DealLeasingWhoModifiedUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingWhoModifiedUserLogin_FK = Value
		End Set
	End Property
	
	Public Property MarkToSave() As Boolean
		Get
			MarkToSave = m_MarkToSave
		End Get
		Set(ByVal Value As Boolean)
			m_MarkToSave = Value
		End Set
	End Property
	
	Public Property DealLeasingDealUC_FK() As String
		Get
			DealLeasingDealUC_FK = m_DealLeasingDealUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingDealUC_FK = Value
		End Set
	End Property
	
	''' <summary>
	''' The getter hands out the live collection, so adding offers through it changes this deal; the
	''' setter swaps in another instance, which may be Nothing, and the old one is no longer held
	''' here.
	''' </summary>
	Public Property DealLeasingOfferCollection() As clsDealLeasingOfferCollection
		Get
			DealLeasingOfferCollection = m_DealLeasingOfferCollection
		End Get
		Set(ByVal Value As clsDealLeasingOfferCollection)
			m_DealLeasingOfferCollection = Value
		End Set
	End Property
	
	''' <summary>
	''' Same sharing rule as the offer collection: callers change the returned instance directly.
	''' </summary>
	Public Property DealProcScheduleCollection() As clsDealProcScheduleCollection
		Get
			DealProcScheduleCollection = m_DealProcScheduleCollection
		End Get
		Set(ByVal Value As clsDealProcScheduleCollection)
			m_DealProcScheduleCollection = Value
		End Set
	End Property

#End Region

#Region "Methods"

    ' Implement a Dispose Method
    Public Sub Dispose()
        ' Clearing both references means later reads of DealLeasingOfferCollection or
        ' DealProcScheduleCollection return Nothing, so enumerating them after Dispose raises
        ' NullReferenceException; the scalar fields keep their values.
        m_DealLeasingOfferCollection = Nothing
        m_DealProcScheduleCollection = Nothing
    End Sub

#End Region
End Class
