' Holds one property's financial record as text, with one private String field behind each public
' property plus a Boolean flag, so a caller can load the record, let it be edited and read it back
' for storage. Getters and setters copy values straight through with no parsing, rounding or
' cross-checks, so percent and dollar pairs, totals and per-unit figures agree only if whoever
' sets them keeps them in step. The two expense-year getters are the exception: on an empty or
' unset value they fill in a year from the system clock and keep it. The class itself never reads
' MarkToSave.
Option Strict On
Option Explicit On 

Public Class clsPropertyFinancial
	
	''' <summary>
	''' The record's own key and the owning property's key are both kept as text, and no format or
	''' non-empty check is made, so an unset key reads back as Nothing.
	''' </summary>
	Private m_PropertyFinancialsUC As String
	Private m_PropertyFinancialsPropertyUC_FK As String
	''' <summary>
	''' The calculator and loan type selectors are free text; the class never compares them, so
	''' changing one hides, clears or recalculates no other field.
	''' </summary>
	Private m_PropertyFinancialsCalculatorType As String
	''' <summary>
	''' Income and vacancy figures are stored side by side and none is derived from another: setting
	''' VacancyPercent leaves VacancyDollars and EffectiveGrossIncome untouched, so any
	''' recalculation must write every affected field itself.
	''' </summary>
	Private m_PropertyFinancialsEffectiveGrossIncome As String
	Private m_PropertyFinancialsVacancyPercent As String
	Private m_PropertyFinancialsVacancyDollars As String
	Private m_PropertyFinancialsReserveExpenses As String
	Private m_PropertyFinancialsLoanType As String
	''' <summary>
	''' Rates and ratios are held as entered text, so both "7.5" and "7.5%" are accepted, and a
	''' reader must parse with the same convention the writer used.
	''' </summary>
	Private m_PropertyFinancialsCapRate As String
	Private m_PropertyFinancialsInterestRate As String
	Private m_PropertyFinancialsLTV As String
	''' <summary>
	''' PurchasePrice and LoanAmount are separate from the ROI_PurchasePrice and ROI_LoanAmount
	''' fields below; writing one never updates the other.
	''' </summary>
	Private m_PropertyFinancialsPurchasePrice As String
	Private m_PropertyFinancialsLoanAmount As String
	''' <summary>
	''' Term and Amort carry no unit, and nothing here relates them to InterestRate or computes a
	''' payment from them.
	''' </summary>
	Private m_PropertyFinancialsTerm As String
	Private m_PropertyFinancialsAmort As String
	Private m_PropertyFinancialsOtherIncome As String
	Private m_PropertyFinancialsRentalIncome As String
	Private m_PropertyFinancialsAdditionalRentalIncome As String
	Private m_PropertyFinancialsManagementExpensePercent As String
	Private m_PropertyFinancialsManagementExpenseDollars As String
	Private m_PropertyFinancialsOtherExpenses As String
	''' <summary>
	''' TotalExpenses is not summed from the reserve, management and other expense fields; it holds
	''' whatever was last assigned.
	''' </summary>
	Private m_PropertyFinancialsTotalExpenses As String
	''' <summary>
	''' The expense year range fields start as Nothing and are filled lazily by their getters, not
	''' when the object is created.
	''' </summary>
	Private m_PropertyFinancialsExpensesYrMin As String
	Private m_PropertyFinancialsExpensesYrMax As String
	''' <summary>
	''' Both NOI fields are stored as given; neither is computed from income, expenses or reserves.
	''' </summary>
	Private m_PropertyFinancialsNOIBeforeRR As String
	Private m_PropertyFinancialsNOIAfterRR As String
	''' <summary>
	''' The ROI_ group is a second, independent set of figures; ROI_MonthlyPI is stored, not
	''' calculated from ROI_LoanAmount, InterestRate or Amort.
	''' </summary>
	Private m_PropertyFinancialsROI_PurchasePrice As String
	Private m_PropertyFinancialsROI_ClosingCostPercent As String
	Private m_PropertyFinancialsROI_ClosingCostDollars As String
	Private m_PropertyFinancialsROI_LoanAmount As String
	Private m_PropertyFinancialsROI_NOI As String
	Private m_PropertyFinancialsROI_MonthlyPI As String
	''' <summary>
	''' Each of the TI and LC groups keeps a total, a per-square-foot rate with its area, and a
	''' per-unit rate with its unit count, and rate is never multiplied by quantity: a total of 5000
	''' with a rate of 10 and an area of 400 is kept as is, even though 10 × 400 gives 4000.
	''' </summary>
	Private m_PropertyFinancialsTIDollars As String
	Private m_PropertyFinancialsTIDollarsPerSqFt As String
	Private m_PropertyFinancialsTISqFt As String
	Private m_PropertyFinancialsTIDollarsPerUnit As String
	Private m_PropertyFinancialsTIUnits As String
	Private m_PropertyFinancialsLCDollars As String
	Private m_PropertyFinancialsLCDollarsPerSqFt As String
	Private m_PropertyFinancialsLCSqFt As String
	Private m_PropertyFinancialsLCDollarsPerUnit As String
	Private m_PropertyFinancialsLCUnits As String
	Private m_PropertyFinancialsComments As String
	''' <summary>
	''' These record a selection as text; the class does not use them to pick between the
	''' per-square-foot and per-unit fields.
	''' </summary>
	Private m_PropertyFinancialsTITypeSelected As String
	Private m_PropertyFinancialsLCTypeSelected As String
	''' <summary>
	''' Audit timestamps are strings, so no date parsing or time zone handling happens here, and the
	''' WhoEntered and WhoModified fields hold text only.
	''' </summary>
	Private m_PropertyFinancialsDateTimeEntered As String
	Private m_PropertyFinancialsWhoEnteredUserLogin_FK As String
	Private m_PropertyFinancialsDateTimeModified As String
	Private m_PropertyFinancialsWhoModifiedUserLogin_FK As String
	''' <summary>
	''' Being a Boolean, this starts as False, unlike the String fields, which start as Nothing.
	''' </summary>
	Private m_MarkToSave As Boolean
	
	''' <summary>
	''' DownPayment, ResTaxes and ResInsurance sit apart from the other fields but behave the same
	''' way: plain text, Nothing until set.
	''' </summary>
	Private m_PropertyFinancialsDownPayment As String
	Private m_PropertyFinancialsResTaxes As String
	Private m_PropertyFinancialsResInsurance As String
	
	Public Sub Dispose()
	End Sub
	''' <summary>
	''' DownPayment is not checked against PurchasePrice or LoanAmount, so a price of 100000, a loan
	''' of 80000 and a down payment of 30000 are all stored without complaint.
	''' </summary>
	Public Property PropertyFinancialsDownPayment() As String
		Get
			PropertyFinancialsDownPayment = m_PropertyFinancialsDownPayment
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsDownPayment = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsUC() As String
		Get
			PropertyFinancialsUC = m_PropertyFinancialsUC
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsUC = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsPropertyUC_FK() As String
		Get
			PropertyFinancialsPropertyUC_FK = m_PropertyFinancialsPropertyUC_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsPropertyUC_FK = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsCalculatorType() As String
		Get
			PropertyFinancialsCalculatorType = m_PropertyFinancialsCalculatorType
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsCalculatorType = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsEffectiveGrossIncome() As String
		Get
			PropertyFinancialsEffectiveGrossIncome = m_PropertyFinancialsEffectiveGrossIncome
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsEffectiveGrossIncome = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsVacancyPercent() As String
		Get
			PropertyFinancialsVacancyPercent = m_PropertyFinancialsVacancyPercent
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsVacancyPercent = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsVacancyDollars() As String
		Get
			PropertyFinancialsVacancyDollars = m_PropertyFinancialsVacancyDollars
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsVacancyDollars = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsReserveExpenses() As String
		Get
			PropertyFinancialsReserveExpenses = m_PropertyFinancialsReserveExpenses
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsReserveExpenses = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLoanType() As String
		Get
			PropertyFinancialsLoanType = m_PropertyFinancialsLoanType
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLoanType = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsCapRate() As String
		Get
			PropertyFinancialsCapRate = m_PropertyFinancialsCapRate
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsCapRate = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsInterestRate() As String
		Get
			PropertyFinancialsInterestRate = m_PropertyFinancialsInterestRate
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsInterestRate = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLTV() As String
		Get
			PropertyFinancialsLTV = m_PropertyFinancialsLTV
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLTV = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsPurchasePrice() As String
		Get
			PropertyFinancialsPurchasePrice = m_PropertyFinancialsPurchasePrice
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsPurchasePrice = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLoanAmount() As String
		Get
			PropertyFinancialsLoanAmount = m_PropertyFinancialsLoanAmount
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLoanAmount = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTerm() As String
		Get
			PropertyFinancialsTerm = m_PropertyFinancialsTerm
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTerm = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsAmort() As String
		Get
			PropertyFinancialsAmort = m_PropertyFinancialsAmort
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsAmort = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsOtherIncome() As String
		Get
			PropertyFinancialsOtherIncome = m_PropertyFinancialsOtherIncome
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsOtherIncome = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsRentalIncome() As String
		Get
			PropertyFinancialsRentalIncome = m_PropertyFinancialsRentalIncome
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsRentalIncome = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsAdditionalRentalIncome() As String
		Get
			PropertyFinancialsAdditionalRentalIncome = m_PropertyFinancialsAdditionalRentalIncome
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsAdditionalRentalIncome = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsManagementExpensePercent() As String
		Get
			PropertyFinancialsManagementExpensePercent = m_PropertyFinancialsManagementExpensePercent
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsManagementExpensePercent = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsManagementExpenseDollars() As String
		Get
			PropertyFinancialsManagementExpenseDollars = m_PropertyFinancialsManagementExpenseDollars
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsManagementExpenseDollars = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsOtherExpenses() As String
		Get
			PropertyFinancialsOtherExpenses = m_PropertyFinancialsOtherExpenses
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsOtherExpenses = Value
		End Set
	End Property
	
	''' <summary>
	''' Reads back only the stored value; no sum of the expense fields is made at read time.
	''' </summary>
	Public Property PropertyFinancialsTotalExpenses() As String
		Get
			PropertyFinancialsTotalExpenses = m_PropertyFinancialsTotalExpenses
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTotalExpenses = Value
		End Set
	End Property
	
	''' <summary>
	''' Lower end of the expense year range, defaulting on first read to two years before the
	''' current year.
	''' </summary>
	Public Property PropertyFinancialsExpensesYrMin() As String
		Get
			' If empty, return the value 'Today\Year - 2'
			If m_PropertyFinancialsExpensesYrMin = "" Then
				' Writing the default back into the field fixes it at first read, so later reads
				' return the same year even after the clock passes into a new year. CStr is needed
				' because Option Strict forbids implicit Integer to String conversion.
				m_PropertyFinancialsExpensesYrMin = CStr(Today.Year - 2)
			End If
			PropertyFinancialsExpensesYrMin = m_PropertyFinancialsExpensesYrMin
		End Get
		Set(ByVal Value As String)
			' Assigning "" or Nothing clears the stored year, so the next read recomputes it from
			' the clock.
			m_PropertyFinancialsExpensesYrMin = Value
		End Set
	End Property
	
	''' <summary>
	''' Upper end of the range; with both defaults in place the range covers three calendar years,
	''' so a current year of Y gives Y - 2 through Y.
	''' </summary>
	Public Property PropertyFinancialsExpensesYrMax() As String
		Get
			' If empty, return the value 'Today\Year'
			If m_PropertyFinancialsExpensesYrMax = "" Then
				' Computed and stored separately from the minimum, and no ordering check is made
				' between the two, so a Min set above Max is kept as given.
				m_PropertyFinancialsExpensesYrMax = CStr(Today.Year)
			End If
			PropertyFinancialsExpensesYrMax = m_PropertyFinancialsExpensesYrMax
		End Get
		Set(ByVal Value As String)
			' As with the minimum, assigning "" here makes the next read fall back to the current
			' year.
			m_PropertyFinancialsExpensesYrMax = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsNOIBeforeRR() As String
		Get
			PropertyFinancialsNOIBeforeRR = m_PropertyFinancialsNOIBeforeRR
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsNOIBeforeRR = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsNOIAfterRR() As String
		Get
			PropertyFinancialsNOIAfterRR = m_PropertyFinancialsNOIAfterRR
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsNOIAfterRR = Value
		End Set
	End Property
	
	''' <summary>
	''' ROI_PurchasePrice is independent of PurchasePrice; a caller that wants both to match must
	''' copy the value across.
	''' </summary>
	Public Property PropertyFinancialsROI_PurchasePrice() As String
		Get
			PropertyFinancialsROI_PurchasePrice = m_PropertyFinancialsROI_PurchasePrice
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_PurchasePrice = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsROI_ClosingCostPercent() As String
		Get
			PropertyFinancialsROI_ClosingCostPercent = m_PropertyFinancialsROI_ClosingCostPercent
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_ClosingCostPercent = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsROI_ClosingCostDollars() As String
		Get
			PropertyFinancialsROI_ClosingCostDollars = m_PropertyFinancialsROI_ClosingCostDollars
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_ClosingCostDollars = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsROI_LoanAmount() As String
		Get
			PropertyFinancialsROI_LoanAmount = m_PropertyFinancialsROI_LoanAmount
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_LoanAmount = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsROI_NOI() As String
		Get
			PropertyFinancialsROI_NOI = m_PropertyFinancialsROI_NOI
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_NOI = Value
		End Set
	End Property
	
	''' <summary>
	''' Holds whatever payment figure the caller computed; the class applies no formula of its own.
	''' </summary>
	Public Property PropertyFinancialsROI_MonthlyPI() As String
		Get
			PropertyFinancialsROI_MonthlyPI = m_PropertyFinancialsROI_MonthlyPI
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsROI_MonthlyPI = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTIDollars() As String
		Get
			PropertyFinancialsTIDollars = m_PropertyFinancialsTIDollars
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTIDollars = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTIDollarsPerSqFt() As String
		Get
			PropertyFinancialsTIDollarsPerSqFt = m_PropertyFinancialsTIDollarsPerSqFt
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTIDollarsPerSqFt = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTISqFt() As String
		Get
			PropertyFinancialsTISqFt = m_PropertyFinancialsTISqFt
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTISqFt = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTIDollarsPerUnit() As String
		Get
			PropertyFinancialsTIDollarsPerUnit = m_PropertyFinancialsTIDollarsPerUnit
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTIDollarsPerUnit = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsTIUnits() As String
		Get
			PropertyFinancialsTIUnits = m_PropertyFinancialsTIUnits
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTIUnits = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCDollars() As String
		Get
			PropertyFinancialsLCDollars = m_PropertyFinancialsLCDollars
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCDollars = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCDollarsPerSqFt() As String
		Get
			PropertyFinancialsLCDollarsPerSqFt = m_PropertyFinancialsLCDollarsPerSqFt
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCDollarsPerSqFt = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCSqFt() As String
		Get
			PropertyFinancialsLCSqFt = m_PropertyFinancialsLCSqFt
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCSqFt = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCDollarsPerUnit() As String
		Get
			PropertyFinancialsLCDollarsPerUnit = m_PropertyFinancialsLCDollarsPerUnit
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCDollarsPerUnit = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCUnits() As String
		Get
			PropertyFinancialsLCUnits = m_PropertyFinancialsLCUnits
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCUnits = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsComments() As String
		Get
			PropertyFinancialsComments = m_PropertyFinancialsComments
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsComments = Value
		End Set
	End Property
	
	''' <summary>
	''' Stored as text and never consulted by the TI getters or setters.
	''' </summary>
	Public Property PropertyFinancialsTITypeSelected() As String
		Get
			PropertyFinancialsTITypeSelected = m_PropertyFinancialsTITypeSelected
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsTITypeSelected = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsLCTypeSelected() As String
		Get
			PropertyFinancialsLCTypeSelected = m_PropertyFinancialsLCTypeSelected
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsLCTypeSelected = Value
		End Set
	End Property
	
	''' <summary>
	''' The class does not stamp this or DateTimeModified itself; both stay Nothing unless a caller
	''' assigns them.
	''' </summary>
	Public Property PropertyFinancialsDateTimeEntered() As String
		Get
			PropertyFinancialsDateTimeEntered = m_PropertyFinancialsDateTimeEntered
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsDateTimeEntered = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsWhoEnteredUserLogin_FK() As String
		Get
			PropertyFinancialsWhoEnteredUserLogin_FK = m_PropertyFinancialsWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsWhoEnteredUserLogin_FK = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsDateTimeModified() As String
		Get
			PropertyFinancialsDateTimeModified = m_PropertyFinancialsDateTimeModified
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsDateTimeModified = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsWhoModifiedUserLogin_FK() As String
		Get
			PropertyFinancialsWhoModifiedUserLogin_FK = m_PropertyFinancialsWhoModifiedUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsWhoModifiedUserLogin_FK = Value
		End Set
	End Property
	
	''' <summary>
	''' Plain flag with no side effects: setting it saves nothing and changes no other field.
	''' </summary>
	Public Property MarkToSave() As Boolean
		Get
			MarkToSave = m_MarkToSave
		End Get
		Set(ByVal Value As Boolean)
			m_MarkToSave = Value
		End Set
	End Property
	
	
	''' <summary>
	''' ResTaxes and ResInsurance are not added into TotalExpenses or any other field.
	''' </summary>
	Public Property PropertyFinancialsResTaxes() As String
		Get
			PropertyFinancialsResTaxes = m_PropertyFinancialsResTaxes
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsResTaxes = Value
		End Set
	End Property
	
	Public Property PropertyFinancialsResInsurance() As String
		Get
			PropertyFinancialsResInsurance = m_PropertyFinancialsResInsurance
		End Get
		Set(ByVal Value As String)
			m_PropertyFinancialsResInsurance = Value
		End Set
	End Property
End Class
