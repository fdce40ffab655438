' Records one ABook entry's place on a deal as a salesperson of a given type, with a watcher flag,
' all kept as strings.
Option Strict Off
Option Explicit On


Public Class clsDealRelatedSalespeople
	
#Region "Fields"
	Private m_DealRelatedSalespeopleDealUC_FK As String
	''' <summary>
	''' This key uses the UniqueCode spelling rather than UC, but it is stored and returned the same
	''' way as the other keys.
	''' </summary>
	Private m_DealRelatedSalespeopleABookUniqueCode_FK As String
	Private m_DealRelatedSalespeopleSalespeopleTypeUC_FK As String
	''' <summary>
	''' The watcher flag is a string, not a Boolean, so its value is whatever text callers store;
	''' nothing here reads or enforces it.
	''' </summary>
	Private m_DealRelatedSalespeopleUserIsOnlyWatcher As String
#End Region 
	
#Region "Properties"
	
	''' <summary>
	''' No key here is checked against another or against any deal.
	''' </summary>
	Public Property DealRelatedSalespeopleDealUC_FK() As String
		Get
			DealRelatedSalespeopleDealUC_FK = m_DealRelatedSalespeopleDealUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedSalespeopleDealUC_FK = Value
		End Set
	End Property

	
	Public Property DealRelatedSalespeopleABookUniqueCode_FK() As String
		Get
			DealRelatedSalespeopleABookUniqueCode_FK = m_DealRelatedSalespeopleABookUniqueCode_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedSalespeopleABookUniqueCode_FK = Value
		End Set
	End Property

	
	Public Property DealRelatedSalespeopleSalespeopleTypeUC_FK() As String
		Get
			DealRelatedSalespeopleSalespeopleTypeUC_FK = m_DealRelatedSalespeopleSalespeopleTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedSalespeopleSalespeopleTypeUC_FK = Value
		End Set
	End Property

	
	Public Property DealRelatedSalespeopleUserIsOnlyWatcher() As String
		Get
			DealRelatedSalespeopleUserIsOnlyWatcher = m_DealRelatedSalespeopleUserIsOnlyWatcher
		End Get
		Set(ByVal Value As String)
			m_DealRelatedSalespeopleUserIsOnlyWatcher = Value
		End Set
	End Property

#End Region 
	
#Region "Methods"

       ' Implement a Dispose Method
       Public Sub Dispose()
       End Sub

#End Region 
	
End Class
