' Holds one salesperson link for a property as four text values, each behind a pass-through
' property with no validation, so a caller fills the object and reads the values back unchanged.
' Unset fields read as Nothing.
Option Explicit On

Public Class clsPropertyRelatedSalespeople
	''' <summary>
	''' The three key fields pair a property, an ABook entry and a salespeople type, and none is
	''' checked for presence.
	''' </summary>
	Private m_PropertyRelatedSalespeoplePropertyUC_FK As String
	Private m_PropertyRelatedSalespeopleABookUC_FK As String
	Private m_PropertyRelatedSalespeopleSalespeopleTypeUC_FK As String
	''' <summary>
	''' UserIsOnlyWatcher is a String, not a Boolean, so callers must agree on the text that means
	''' true; the class never interprets it.
	''' </summary>
	Private m_PropertyRelatedSalespeopleUserIsOnlyWatcher As String
	
	Public Sub Dispose()
	End Sub
	
	Public Property PropertyRelatedSalespeoplePropertyUC_FK() As String
		Get
			PropertyRelatedSalespeoplePropertyUC_FK = m_PropertyRelatedSalespeoplePropertyUC_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyRelatedSalespeoplePropertyUC_FK = Value
		End Set
	End Property
	
	Public Property PropertyRelatedSalespeopleABookUC_FK() As String
		Get
			PropertyRelatedSalespeopleABookUC_FK = m_PropertyRelatedSalespeopleABookUC_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyRelatedSalespeopleABookUC_FK = Value
		End Set
	End Property
	
	Public Property PropertyRelatedSalespeopleSalespeopleTypeUC_FK() As String
		Get
			PropertyRelatedSalespeopleSalespeopleTypeUC_FK = m_PropertyRelatedSalespeopleSalespeopleTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_PropertyRelatedSalespeopleSalespeopleTypeUC_FK = Value
		End Set
	End Property
	
	Public Property PropertyRelatedSalespeopleUserIsOnlyWatcher() As String
		Get
			PropertyRelatedSalespeopleUserIsOnlyWatcher = m_PropertyRelatedSalespeopleUserIsOnlyWatcher
		End Get
		Set(ByVal Value As String)
			m_PropertyRelatedSalespeopleUserIsOnlyWatcher = Value
		End Set
	End Property
End Class
