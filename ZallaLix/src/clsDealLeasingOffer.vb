' Represents one offer made against a leasing deal, carrying its terms, parties, negotiation
' prices, audit stamps and a MarkToSave flag, plus a latest note and a set of custom attributes.
' Each scalar property reads or writes its private field directly, so every value, numeric or
' date-like, stays a string and is neither checked nor converted. The note and attribute objects
' are created with the offer, handed out for callers to fill, and dropped by Dispose.
Option Strict Off
Option Explicit On


Public Class clsDealLeasingOffer
	
#Region "Fields"
	''' <summary>
	''' Unset string fields hold Nothing rather than an empty string; code that formats or compares
	''' them should allow for that.
	''' </summary>
	Private m_DealLeasingOfferUC As String
	Private m_DealLeasingOfferStatusUC_FK As String
	''' <summary>
	''' Holds the parent leasing deal's key as text; nothing here checks that it matches the
	''' DealLeasingUC of the deal whose collection holds this offer.
	''' </summary>
	Private m_DealLeasingOfferDealLeasingUC_FK As String
	''' <summary>
	''' Start and end dates are kept as text with no ordering check, so an end before the start is
	''' stored as given.
	''' </summary>
	Private m_DealLeasingOfferStartDate As String
	Private m_DealLeasingOfferEndDate As String
	''' <summary>
	''' Square footage is text as well, so sums or comparisons need an explicit conversion first.
	''' </summary>
	Private m_DealLeasingOfferSqFeet As String
	''' <summary>
	''' Monthly, annual and per-square-foot amounts are independent strings; none is computed from
	''' another or from the square footage, so a monthly of "2000" does not produce an annual of
	''' "24000" here.
	''' </summary>
	Private m_DealLeasingOfferPriceMonthly As String
	Private m_DealLeasingOfferAnnual As String
	Private m_DealLeasingOfferAnnualPSF As String
	''' <summary>
	''' The offer date is separate from the start date and the audit stamps, and no code here fills
	''' it automatically.
	''' </summary>
	Private m_DealLeasingOfferDate As String
	''' <summary>
	''' Escalation is held both as an amount and as a percentage, each a separate string with no
	''' link kept between them.
	''' </summary>
	Private m_DealLeasingOfferAnnualEscalation As String
	Private m_DealLeasingOfferAnnualEscalationPct As String
	''' <summary>
	''' Broker, on-behalf-of, owner and co-broker are stored as separate key strings, and any of
	''' them may be left Nothing.
	''' </summary>
	Private m_DealLeasingOfferBrokerUC_FK As String
	Private m_DealLeasingOfferOnBehalfOfUC_FK As String
	Private m_DealLeasingOfferOwnerUC_FK As String
	Private m_DealLeasingOfferCoBrokerUC_FK As String
	''' <summary>
	''' Comments are free text with no length limit applied here.
	''' </summary>
	Private m_DealLeasingOfferComments As String
	Private m_DealLeasingOfferDepositRequired As String
	''' <summary>
	''' Landlord and tenant last prices each pair with their own date field; updating a price does
	''' not touch its date, so callers set both.
	''' </summary>
	Private m_DealLeasingOfferLandlordLastPrice As String
	Private m_DealLeasingOfferLandlordLastPriceDate As String
	Private m_DealLeasingOfferTenantLastPrice As String
	Private m_DealLeasingOfferTenantLastPriceDate As String
	''' <summary>
	''' Entered and modified stamps, and the logins beside them, are plain settable strings; this
	''' class never stamps them itself, so whatever saves the offer has to set them.
	''' </summary>
	Private m_DealLeasingOfferDateTimeEntered As String
	Private m_DealLeasingOfferWhoEnteredUserLogin_FK As String
	Private m_DealLeasingOfferDateTimeModified As String
	Private m_DealLeasingOfferWhoModifiedUserLogin_FK As String
	''' <summary>
	''' False on construction and changed only through the setter; editing other properties does not
	''' raise it.
	''' </summary>
	Private m_MarkToSave As Boolean
	''' <summary>
	''' Deleted and Selected are flags kept as strings, so their meaning rests on the text callers
	''' store, not on a Boolean.
	''' </summary>
	Private m_DealLeasingOfferDeleted As String
    Private m_DealLeasingOfferSelected As String
    ''' <summary>
    ''' Both objects are created with the offer, so they are not Nothing until replaced through a
    ''' setter or cleared by Dispose.
    ''' </summary>
    Private m_DealLeasingOfferLatestNote As New clsNotes
    Private m_CustomAttributeCollection As New clsCustomAttributeCollection
#End Region
	
#Region "Properties"
	
	Public Property DealLeasingOfferUC() As String
		Get
			DealLeasingOfferUC = m_DealLeasingOfferUC
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferUC = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferStatusUC_FK() As String
		Get
			DealLeasingOfferStatusUC_FK = m_DealLeasingOfferStatusUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferStatusUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferDealLeasingUC_FK() As String
		Get
			DealLeasingOfferDealLeasingUC_FK = m_DealLeasingOfferDealLeasingUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDealLeasingUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferStartDate() As String
		Get
			DealLeasingOfferStartDate = m_DealLeasingOfferStartDate
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferStartDate = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferEndDate() As String
		Get
			DealLeasingOfferEndDate = m_DealLeasingOfferEndDate
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferEndDate = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferSqFeet() As String
		Get
			DealLeasingOfferSqFeet = m_DealLeasingOfferSqFeet
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferSqFeet = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferPriceMonthly() As String
		Get
			DealLeasingOfferPriceMonthly = m_DealLeasingOfferPriceMonthly
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferPriceMonthly = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferAnnual() As String
		Get
			DealLeasingOfferAnnual = m_DealLeasingOfferAnnual
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferAnnual = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferAnnualPSF() As String
		Get
			DealLeasingOfferAnnualPSF = m_DealLeasingOfferAnnualPSF
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferAnnualPSF = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferDate() As String
		Get
			DealLeasingOfferDate = m_DealLeasingOfferDate
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDate = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferAnnualEscalation() As String
		Get
			DealLeasingOfferAnnualEscalation = m_DealLeasingOfferAnnualEscalation
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferAnnualEscalation = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferAnnualEscalationPct() As String
		Get
			DealLeasingOfferAnnualEscalationPct = m_DealLeasingOfferAnnualEscalationPct
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferAnnualEscalationPct = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferBrokerUC_FK() As String
		Get
			DealLeasingOfferBrokerUC_FK = m_DealLeasingOfferBrokerUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferBrokerUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferOnBehalfOfUC_FK() As String
		Get
			DealLeasingOfferOnBehalfOfUC_FK = m_DealLeasingOfferOnBehalfOfUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferOnBehalfOfUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferOwnerUC_FK() As String
		Get
			DealLeasingOfferOwnerUC_FK = m_DealLeasingOfferOwnerUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferOwnerUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferCoBrokerUC_FK() As String
		Get
			DealLeasingOfferCoBrokerUC_FK = m_DealLeasingOfferCoBrokerUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferCoBrokerUC_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferComments() As String
		Get
			DealLeasingOfferComments = m_DealLeasingOfferComments
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferComments = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferDepositRequired() As String
		Get
			DealLeasingOfferDepositRequired = m_DealLeasingOfferDepositRequired
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDepositRequired = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferLandlordLastPrice() As String
		Get
			DealLeasingOfferLandlordLastPrice = m_DealLeasingOfferLandlordLastPrice
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferLandlordLastPrice = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferLandlordLastPriceDate() As String
		Get
			DealLeasingOfferLandlordLastPriceDate = m_DealLeasingOfferLandlordLastPriceDate
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferLandlordLastPriceDate = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferTenantLastPrice() As String
		Get
			DealLeasingOfferTenantLastPrice = m_DealLeasingOfferTenantLastPrice
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferTenantLastPrice = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferTenantLastPriceDate() As String
		Get
			DealLeasingOfferTenantLastPriceDate = m_DealLeasingOfferTenantLastPriceDate
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferTenantLastPriceDate = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferDateTimeEntered() As String
		Get
			DealLeasingOfferDateTimeEntered = m_DealLeasingOfferDateTimeEntered
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDateTimeEntered = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferWhoEnteredUserLogin_FK() As String
		Get
			DealLeasingOfferWhoEnteredUserLogin_FK = m_DealLeasingOfferWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferWhoEnteredUserLogin_FK = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferDateTimeModified() As String
		Get
			DealLeasingOfferDateTimeModified = m_DealLeasingOfferDateTimeModified
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDateTimeModified = Value
		End Set
	End Property
	
	Public Property DealLeasingOfferWhoModifiedUserLogin_FK() As String
		Get
			DealLeasingOfferWhoModifiedUserLogin_FK = m_DealLeasingOfferWhoModifiedUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferWhoModifiedUserLogin_FK = Value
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
	
	Public Property DealLeasingOfferDeleted() As String
		Get
			DealLeasingOfferDeleted = m_DealLeasingOfferDeleted
		End Get
		Set(ByVal Value As String)
			m_DealLeasingOfferDeleted = Value
		End Set
    End Property

    Public Property DealLeasingOfferSelected() As String
        Get
            DealLeasingOfferSelected = m_DealLeasingOfferSelected
        End Get
        Set(ByVal Value As String)
            m_DealLeasingOfferSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any value, including Nothing, with no check.
    ''' </summary>
    Public Property DealLeasingOfferLatestNote() As clsNotes
        Get
            DealLeasingOfferLatestNote = m_DealLeasingOfferLatestNote
        End Get
        Set(ByVal Value As clsNotes)
            m_DealLeasingOfferLatestNote = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces the whole attribute set held by the offer rather than merging into it.
    ''' </summary>
    Public Property CustomAttributeCollection() As clsCustomAttributeCollection
        Get
            CustomAttributeCollection = m_CustomAttributeCollection
        End Get
        Set(ByVal Value As clsCustomAttributeCollection)
            m_CustomAttributeCollection = Value
        End Set
    End Property

#End Region

#Region "Methods"

    ' Implement a Dispose Method
    Public Sub Dispose()
        ' After this, reading DealLeasingOfferLatestNote or CustomAttributeCollection yields
        ' Nothing, so calls through them fail; the string fields keep their values.
        m_DealLeasingOfferLatestNote = Nothing
        m_CustomAttributeCollection = Nothing
    End Sub

#End Region

End Class
