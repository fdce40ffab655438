' Carries one rent roll row for a property as plain settable values: identifiers, tenant and unit,
' lease dates, money amounts, size and room counts, and audit fields. Every value except
' MarkToSave is a String kept exactly as assigned, so no parsing, rounding or range check happens
' here, and unset values read back as Nothing. The class derives nothing: rents, per-square-foot
' figures and charges are stored side by side and are never recomputed from one another. Instances
' are grouped in clsRentRollCollection.
Option Strict On

Public Class clsRentRoll

	Private m_RentRollUC As String
	Private m_RentRollPropertyUC_FK As String
	Private m_RentRollTenantNameUC_FK As String
	Private m_RentRollTenantName As String
	Private m_RentRollUnitNumber As String
	Private m_RentRollStartDate As String
	Private m_RentRollEndDate As String
	Private m_RentRollMonthlyRent As String
	Private m_RentRollAnnualRent As String
	Private m_RentRollAnnualRentPSF As String
	Private m_RentRollSqFeet As String
	Private m_RentRollSecurityDeposit As String
	Private m_RentRollComments As String
	Private m_RentRollDateTimeEntered As String
	Private m_RentRollWhoEnteredUserLogin_FK As String
	Private m_RentRollDateTimeModified As String
	Private m_RentRollWhoModifiedUserLogin_FK As String
	Private m_RentRollCAM As String
	Private m_RentRollTaxes As String
	Private m_RentRollInsurance As String
    Private m_RentRollBedrooms As String
    Private m_RentRollBathrooms As String
    Private m_RentRollRooms As String
    Private m_RentRollPropSpaceTypeUC_FK As String

    Private m_MarkToSave As Boolean
    Private m_RentRollPropertyClassificationUC_FK As String
    Private m_RentRollPercentOfSqFt As String

    ''' <summary>
    ''' The body is empty and the class declares no IDisposable, so calling this has no effect and
    ''' the row stays usable.
    ''' </summary>
    Public Sub Dispose()

	End Sub

#Region "Properties"
	''' <summary>
	''' This is text rather than a number, so an empty string and Nothing are distinct values that
	''' callers may need to treat alike.
	''' </summary>
	Public Property RentRollUC() As String
		Get
			Return Me.m_RentRollUC
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollUC = Value
		End Set
	End Property

	Public Property RentRollPropertyUC_FK() As String
		Get
			Return Me.m_RentRollPropertyUC_FK
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollPropertyUC_FK = Value
		End Set
	End Property

	Public Property RentRollTenantNameUC_FK() As String
		Get
			Return Me.m_RentRollTenantNameUC_FK
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollTenantNameUC_FK = Value
		End Set
	End Property

	Public Property RentRollUnitNumber() As String
		Get
			Return Me.m_RentRollUnitNumber
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollUnitNumber = Value
		End Set
	End Property

	''' <summary>
	''' Lease dates are plain strings. Nothing checks that StartDate comes before EndDate or that
	''' either one parses as a date.
	''' </summary>
	Public Property RentRollStartDate() As String
		Get
			Return Me.m_RentRollStartDate
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollStartDate = Value
		End Set
	End Property

	Public Property RentRollEndDate() As String
		Get
			Return Me.m_RentRollEndDate
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollEndDate = Value
		End Set
	End Property

	''' <summary>
	''' Setting this does not touch RentRollAnnualRent. Assigning "1000" here leaves the annual
	''' value as it was rather than making it "12000".
	''' </summary>
	Public Property RentRollMonthlyRent() As String
		Get
			Return Me.m_RentRollMonthlyRent
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollMonthlyRent = Value
		End Set
	End Property

	Public Property RentRollAnnualRent() As String
		Get
			Return Me.m_RentRollAnnualRent
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollAnnualRent = Value
		End Set
	End Property

	''' <summary>
	''' Stored independently of RentRollAnnualRent and RentRollSqFeet. With an annual rent of
	''' "24000" on "2000" square feet, the value "12" is not filled in for you.
	''' </summary>
	Public Property RentRollAnnualRentPSF() As String
		Get
			Return Me.m_RentRollAnnualRentPSF
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollAnnualRentPSF = Value
		End Set
	End Property

	Public Property RentRollSqFeet() As String
		Get
			Return Me.m_RentRollSqFeet
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollSqFeet = Value
		End Set
	End Property

	''' <summary>
	''' Amount text is kept as typed, so "$1,500" keeps its symbol and comma. If the value passes
	''' through GlobalFunctions.SqlFormatNumberValue, that function strips both before its numeric
	''' check.
	''' </summary>
	Public Property RentRollSecurityDeposit() As String
		Get
			Return Me.m_RentRollSecurityDeposit
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollSecurityDeposit = Value
		End Set
	End Property

	Public Property RentRollComments() As String
		Get
			Return Me.m_RentRollComments
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollComments = Value
		End Set
	End Property

	''' <summary>
	''' Audit stamps and user logins are not filled in automatically. The caller sets both the
	''' entered pair and the modified pair.
	''' </summary>
	Public Property RentRollDateTimeEntered() As String
		Get
			Return Me.m_RentRollDateTimeEntered
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollDateTimeEntered = Value
		End Set
	End Property

	Public Property RentRollWhoEnteredUserLogin_FK() As String
		Get
			Return Me.m_RentRollWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollWhoEnteredUserLogin_FK = Value
		End Set
	End Property

	Public Property RentRollDateTimeModified() As String
		Get
			Return Me.m_RentRollDateTimeModified
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollDateTimeModified = Value
		End Set
	End Property

	Public Property RentRollWhoModifiedUserLogin_FK() As String
		Get
			Return Me.m_RentRollWhoModifiedUserLogin_FK
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollWhoModifiedUserLogin_FK = Value
		End Set
	End Property

	''' <summary>
	''' Defaults to False on a new row. Nothing in the class sets it, so it becomes True only when a
	''' caller assigns it.
	''' </summary>
	Public Property MarkToSave() As Boolean
		Get
			Return Me.m_MarkToSave
		End Get
		Set(ByVal Value As Boolean)
			Me.m_MarkToSave = Value
		End Set
	End Property

	''' <summary>
	''' CAM, taxes and insurance are separate strings, and no total is derived from them.
	''' </summary>
	Public Property RentRollCAM() As String
		Get
			Return Me.m_RentRollCAM
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollCAM = Value
		End Set
	End Property

	Public Property RentRollTaxes() As String
		Get
			Return Me.m_RentRollTaxes
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollTaxes = Value
		End Set
	End Property


	Public Property RentRollInsurance() As String
		Get
			Return Me.m_RentRollInsurance
		End Get
		Set(ByVal Value As String)
			Me.m_RentRollInsurance = Value
		End Set
    End Property

    ''' <summary>
    ''' Room counts are text, so a value such as "2.5" bathrooms or an empty value is held as given,
    ''' with no rounding.
    ''' </summary>
    Public Property RentRollBedrooms() As String
        Get
            Return Me.m_RentRollBedrooms
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollBedrooms = Value
        End Set
    End Property

    Public Property RentRollBathrooms() As String
        Get
            Return Me.m_RentRollBathrooms
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollBathrooms = Value
        End Set
    End Property

    Public Property RentRollRooms() As String
        Get
            Return Me.m_RentRollRooms
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollRooms = Value
        End Set
    End Property

    Public Property RentRollPropSpaceTypeUC_FK() As String
        Get
            Return Me.m_RentRollPropSpaceTypeUC_FK
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollPropSpaceTypeUC_FK = Value
        End Set
    End Property
#End Region



#Region "UNUSED"

    Public Property RentRollPropertyClassificationUC_FK() As String
        Get
            Return Me.m_RentRollPropertyClassificationUC_FK
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollPropertyClassificationUC_FK = Value
        End Set
    End Property

    Public Property RentRollPercentOfSqFt() As String
        Get
            Return Me.m_RentRollPercentOfSqFt
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollPercentOfSqFt = Value
        End Set
    End Property

    ''' <summary>
    ''' This is separate from RentRollTenantNameUC_FK. Setting one leaves the other unchanged, so
    ''' the two can disagree.
    ''' </summary>
    Public Property RentRollTenantName() As String
        Get
            Return Me.m_RentRollTenantName
        End Get
        Set(ByVal Value As String)
            Me.m_RentRollTenantName = Value
        End Set
    End Property
#End Region

End Class
