' Represents one scheduled step in a deal's process, tying a date and event to a deal type, a
' record and a contact, and to appointment, to-do and e-mail document keys. Every property is a
' direct read and write of its private field, with all values kept as strings except the Boolean
' MarkToSave. The class owns no child objects, so its Dispose has nothing to release and does
' nothing.
Option Strict Off
Option Explicit On


Public Class clsDealProcSchedule
	
#Region "Fields"
	''' <summary>
	''' The object's own key is a string too, Nothing until set, and no uniqueness is enforced among
	''' schedules.
	''' </summary>
	Private m_DealProcScheduleUC As String
	Private m_DealProcScheduleDealTypeUC_FK As String
	''' <summary>
	''' The record key is stored next to the deal type key, and neither is checked against the other
	''' here.
	''' </summary>
	Private m_DealProcScheduleRecordUC_FK As String
	''' <summary>
	''' The scheduled date is a string, so sorting a schedule by this property orders text, not
	''' dates: "10/1" sorts before "9/1".
	''' </summary>
	Private m_DealProcScheduleDate As String
	Private m_DealProcScheduleEvent As String
       Private m_DealProcScheduleContactUC_FK As String
	''' <summary>
	''' Completed and the two export flags are strings, so the caller's own convention decides what
	''' counts as set; nothing here parses them.
	''' </summary>
	Private m_DealProcScheduleCompleted As String
	Private m_DealProcScheduleExportAppt As String
	Private m_DealProcScheduleExportToDo As String
	''' <summary>
	''' Comments are free text stored as given.
	''' </summary>
	Private m_DealProcScheduleComments As String
	''' <summary>
	''' Audit stamps and login keys are plain settable strings, and nothing in this class fills
	''' them.
	''' </summary>
	Private m_DealProcScheduleDateTimeEntered As String
	Private m_DealProcScheduleWhoEnteredUserLogin_FK As String
	Private m_DealProcScheduleDateTimeModified As String
	Private m_DealProcScheduleWhoModifiedUserLogin_FK As String
	''' <summary>
	''' Appointment and to-do keys are stored apart from the export flags; setting a flag does not
	''' create or clear the matching key.
	''' </summary>
	Private m_DealProcScheduleApptUC_FK As String
       Private m_DealProcScheduleToDoUC_FK As String
       ''' <summary>
       ''' Template is a free string held alongside the e-mail document key and name, and the key
       ''' and name are separate fields that are not kept in step.
       ''' </summary>
       Private m_DealProcScheduleTemplate As String
       Private m_DealProcScheduleEMailDocUC_FK As String
       Private m_DealProcScheduleEMailDocName As String
	''' <summary>
	''' Starts False and is changed only by its setter; no other property updates it.
	''' </summary>
	Private m_MarkToSave As Boolean
#End Region 
	
#Region "Properties"
	
	Public Property DealProcScheduleUC() As String
		Get
			DealProcScheduleUC = m_DealProcScheduleUC
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleUC = Value
		End Set
	End Property
	
	Public Property DealProcScheduleDealTypeUC_FK() As String
		Get
			DealProcScheduleDealTypeUC_FK = m_DealProcScheduleDealTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleDealTypeUC_FK = Value
		End Set
	End Property
	
	Public Property DealProcScheduleRecordUC_FK() As String
		Get
			DealProcScheduleRecordUC_FK = m_DealProcScheduleRecordUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleRecordUC_FK = Value
		End Set
	End Property
	
	Public Property DealProcScheduleDate() As String
		Get
			DealProcScheduleDate = m_DealProcScheduleDate
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleDate = Value
		End Set
	End Property
	
	Public Property DealProcScheduleEvent() As String
		Get
			DealProcScheduleEvent = m_DealProcScheduleEvent
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleEvent = Value
		End Set
	End Property
	
	Public Property DealProcScheduleCompleted() As String
		Get
			DealProcScheduleCompleted = m_DealProcScheduleCompleted
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleCompleted = Value
		End Set
	End Property
	
	''' <summary>
	''' Reads return exactly what was last set, so an unset export flag comes back as Nothing, not
	''' an empty string or "False".
	''' </summary>
	Public Property DealProcScheduleExportAppt() As String
		Get
			DealProcScheduleExportAppt = m_DealProcScheduleExportAppt
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleExportAppt = Value
		End Set
	End Property
	
	Public Property DealProcScheduleExportToDo() As String
		Get
			DealProcScheduleExportToDo = m_DealProcScheduleExportToDo
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleExportToDo = Value
		End Set
	End Property
	
	Public Property DealProcScheduleComments() As String
		Get
			DealProcScheduleComments = m_DealProcScheduleComments
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleComments = Value
		End Set
	End Property
	
	Public Property DealProcScheduleDateTimeEntered() As String
		Get
			DealProcScheduleDateTimeEntered = m_DealProcScheduleDateTimeEntered
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleDateTimeEntered = Value
		End Set
	End Property
	
	Public Property DealProcScheduleWhoEnteredUserLogin_FK() As String
		Get
			DealProcScheduleWhoEnteredUserLogin_FK = m_DealProcScheduleWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleWhoEnteredUserLogin_FK = Value
		End Set
	End Property
	
	Public Property DealProcScheduleDateTimeModified() As String
		Get
			DealProcScheduleDateTimeModified = m_DealProcScheduleDateTimeModified
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleDateTimeModified = Value
		End Set
	End Property
	
	Public Property DealProcScheduleWhoModifiedUserLogin_FK() As String
		Get
			DealProcScheduleWhoModifiedUserLogin_FK = m_DealProcScheduleWhoModifiedUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleWhoModifiedUserLogin_FK = Value
		End Set
	End Property
	
	Public Property DealProcScheduleApptUC_FK() As String
		Get
			DealProcScheduleApptUC_FK = m_DealProcScheduleApptUC_FK
		End Get
		Set(ByVal Value As String)
			m_DealProcScheduleApptUC_FK = Value
		End Set
       End Property

       Public Property DealProcScheduleContactUC_FK() As String
           Get
               DealProcScheduleContactUC_FK = m_DealProcScheduleContactUC_FK
           End Get
           Set(ByVal Value As String)
               m_DealProcScheduleContactUC_FK = Value
           End Set
       End Property

       Public Property DealProcScheduleToDoUC_FK() As String
           Get
               DealProcScheduleToDoUC_FK = m_DealProcScheduleToDoUC_FK
           End Get
           Set(ByVal Value As String)
               m_DealProcScheduleToDoUC_FK = Value
           End Set
       End Property

       Public Property DealProcScheduleTemplate() As String
           Get
               DealProcScheduleTemplate = m_DealProcScheduleTemplate
           End Get
           Set(ByVal Value As String)
               m_DealProcScheduleTemplate = Value
           End Set
       End Property

       Public Property DealProcScheduleEMailDocName() As String
           Get
               DealProcScheduleEMailDocName = m_DealProcScheduleEMailDocName
           End Get
           Set(ByVal Value As String)
               m_DealProcScheduleEMailDocName = Value
           End Set
       End Property

       ''' <summary>
       ''' Setting the document key leaves the document name untouched, so a new key with a stale
       ''' name is possible unless both are set.
       ''' </summary>
       Public Property DealProcScheduleEMailDocUC_FK() As String
           Get
               DealProcScheduleEMailDocUC_FK = m_DealProcScheduleEMailDocUC_FK
           End Get
           Set(ByVal Value As String)
               m_DealProcScheduleEMailDocUC_FK = Value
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

#End Region

#Region "Methods"

	' Implement a Dispose Method
	Public Sub Dispose()
	End Sub

#End Region
End Class
