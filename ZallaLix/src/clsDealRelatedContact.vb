' Links a deal key to an ABook key, with a Boolean main-contact flag and a description stored both
' as text and as a key.
Option Strict Off
Option Explicit On


Public Class clsDealRelatedContact
	
#Region "Fields"
	''' <summary>
	''' Both keys are Nothing until set and are not checked here.
	''' </summary>
	Private m_DealRelatedContactsDealUC_FK As String
	Private m_DealRelatedContactsABookUC_FK As String
	''' <summary>
	''' IsMain is a real Boolean, unlike the string flags elsewhere, and defaults to False; nothing
	''' here stops several contacts on one deal from all being True.
	''' </summary>
	Private m_DealRelatedContactsIsMain As Boolean
	Private m_DealRelatedContactsDescription As String
       ''' <summary>
       ''' The description text and its key are independent fields, so changing one leaves the other
       ''' as it was.
       ''' </summary>
       Private m_DealRelatedContactsDescription_FK As String
#End Region 
	
#Region "Properties"
	
	Public Property DealRelatedContactsDealUC_FK() As String
		Get
			DealRelatedContactsDealUC_FK = m_DealRelatedContactsDealUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedContactsDealUC_FK = Value
		End Set
	End Property

	
	Public Property DealRelatedContactsABookUC_FK() As String
		Get
			DealRelatedContactsABookUC_FK = m_DealRelatedContactsABookUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedContactsABookUC_FK = Value
		End Set
	End Property

	
	Public Property DealRelatedContactsIsMain() As Boolean
		Get
			DealRelatedContactsIsMain = m_DealRelatedContactsIsMain
		End Get
		Set(ByVal Value As Boolean)
			m_DealRelatedContactsIsMain = Value
		End Set
	End Property

	
	Public Property DealRelatedContactsDescription() As String
		Get
			DealRelatedContactsDescription = m_DealRelatedContactsDescription
		End Get
		Set(ByVal Value As String)
			m_DealRelatedContactsDescription = Value
		End Set
	End Property

	Public Property DealRelatedContactsDescription_FK() As String
		Get
			DealRelatedContactsDescription_FK = m_DealRelatedContactsDescription_FK
		End Get
		Set(ByVal Value As String)
			m_DealRelatedContactsDescription_FK = Value
		End Set
	End Property

#End Region 
	
#Region "Methods"

       ' Implement a Dispose Method
       Public Sub Dispose()
       End Sub

#End Region 
	
End Class
