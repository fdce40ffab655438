' Carries one to-do item as settable values: numeric codes for the item, priority and category;
' text for the subject, notes, dates and related records; and flags for completion, privacy,
' deletion and reminders. Nothing is derived or checked, so each value reads back exactly as set.
' Unset Integers read 0, Booleans read False and Strings read Nothing.
Option Strict On

Public Class clsToDos

	''' <summary>
	''' A new item reads 0 here, as do PriorityUC and CategoryUC, so callers cannot tell an unset
	''' code from an explicit 0.
	''' </summary>
	Private m_ToDoItemUC As Integer
	Private m_PriorityUC As Integer

	Private m_DueDate As String
	Private m_Subject As String
	Private m_Notes As String
	Private m_Completed As Boolean

	Private m_CompletedDate As String
	Private m_WhoEntered As String
	Private m_DateTimeEntered As String
	Private m_WhoModified As String
	Private m_DateTimeModified As String
	Private m_IsPrivate As Boolean
	Private m_IsDeleted As Boolean
	Private m_CategoryUC As Integer
	Private m_ToDoLayout As String

	Private m_ReminderPopup As Boolean
	Private m_ReminderEmail As Boolean
	Private m_ReminderDateTime As String

	Private m_RelatedContacts As String
	Private m_RelatedProperties As String

	Private m_RelatedUsers As String

	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property ToDoItemUC() As Integer
		Get
			Return Me.m_ToDoItemUC
		End Get
		Set(ByVal Value As Integer)
			Me.m_ToDoItemUC = Value
		End Set
	End Property

	Public Property PriorityUC() As Integer
		Get
			Return Me.m_PriorityUC
		End Get
		Set(ByVal Value As Integer)
			Me.m_PriorityUC = Value
		End Set
	End Property

	''' <summary>
	''' Exposed as DueDateTime while the backing field is m_DueDate. The string may carry a time as
	''' well as a date, since nothing here trims or checks it.
	''' </summary>
	Public Property DueDateTime() As String
		Get
			Return Me.m_DueDate
		End Get
		Set(ByVal Value As String)
			Me.m_DueDate = Value
		End Set
	End Property

	Public Property Subject() As String
		Get
			Return Me.m_Subject
		End Get
		Set(ByVal Value As String)
			Me.m_Subject = Value
		End Set
	End Property

	Public Property Notes() As String
		Get
			Return Me.m_Notes
		End Get
		Set(ByVal Value As String)
			Me.m_Notes = Value
		End Set
	End Property

	''' <summary>
	''' Setting Completed does not fill CompletedDate, and clearing it does not empty that date. The
	''' caller must keep the two in step.
	''' </summary>
	Public Property Completed() As Boolean
		Get
			Return Me.m_Completed
		End Get
		Set(ByVal Value As Boolean)
			Me.m_Completed = Value
		End Set
	End Property
	Public Property CompletedDate() As String
		Get
			Return Me.m_CompletedDate
		End Get
		Set(ByVal Value As String)
			Me.m_CompletedDate = Value
		End Set
	End Property

	Public Property WhoEntered() As String
		Get
			Return Me.m_WhoEntered
		End Get
		Set(ByVal Value As String)
			Me.m_WhoEntered = Value
		End Set
	End Property
	Public Property DateTimeEntered() As String
		Get
			Return Me.m_DateTimeEntered
		End Get
		Set(ByVal Value As String)
			Me.m_DateTimeEntered = Value
		End Set
	End Property

	Public Property WhoModified() As String
		Get
			Return Me.m_WhoModified
		End Get
		Set(ByVal Value As String)
			Me.m_WhoModified = Value
		End Set
	End Property

	Public Property DateTimeModified() As String
		Get
			Return Me.m_DateTimeModified
		End Get
		Set(ByVal Value As String)
			Me.m_DateTimeModified = Value
		End Set
	End Property

	Public Property isPrivate() As Boolean
		Get
			Return Me.m_IsPrivate
		End Get
		Set(ByVal Value As Boolean)
			Me.m_IsPrivate = Value
		End Set
	End Property

	''' <summary>
	''' Only flips a flag. No data is removed, and the object stays fully usable.
	''' </summary>
	Public Property isDeleted() As Boolean
		Get
			Return Me.m_IsDeleted
		End Get
		Set(ByVal Value As Boolean)
			Me.m_IsDeleted = Value
		End Set
	End Property

	Public Property CategoryUC() As Integer
		Get
			Return Me.m_CategoryUC
		End Get
		Set(ByVal Value As Integer)
			Me.m_CategoryUC = Value
		End Set
	End Property

	''' <summary>
	''' RelatedContacts, RelatedProperties and RelatedUsers are single strings rather than
	''' collections, so any list format is up to the code that builds and reads them.
	''' </summary>
	Public Property RelatedContacts() As String
		Get
			Return Me.m_RelatedContacts
		End Get
		Set(ByVal Value As String)
			Me.m_RelatedContacts = Value
		End Set
	End Property

	Public Property RelatedProperties() As String
		Get
			Return Me.m_RelatedProperties
		End Get
		Set(ByVal Value As String)
			Me.m_RelatedProperties = Value
		End Set
	End Property

	Public Property ToDoLayout() As String
		Get
			Return Me.m_ToDoLayout
		End Get
		Set(ByVal Value As String)
			Me.m_ToDoLayout = Value
		End Set
	End Property


	''' <summary>
	''' ReminderEmail, ReminderPopup and ReminderDateTime are independent. Turning a reminder on
	''' neither requires a time nor sets one.
	''' </summary>
	Public Property ReminderEmail() As Boolean
		Get
			Return Me.m_ReminderEmail
		End Get
		Set(ByVal Value As Boolean)
			Me.m_ReminderEmail = Value
		End Set
	End Property

	Public Property ReminderPopup() As Boolean
		Get
			Return Me.m_ReminderPopup
		End Get
		Set(ByVal Value As Boolean)
			Me.m_ReminderPopup = Value
		End Set
	End Property

	Public Property ReminderDateTime() As String
		Get
			Return Me.m_ReminderDateTime
		End Get
		Set(ByVal Value As String)
			Me.m_ReminderDateTime = Value
		End Set
	End Property

	Public Property RelatedUsers() As String
		Get
			Return Me.m_RelatedUsers
		End Get
		Set(ByVal Value As String)
			Me.m_RelatedUsers = Value
		End Set
	End Property

#End Region

End Class
