''' <summary>
''' Holds one appointment as plain fields with no logic of its own: each setter stores its value
''' unchanged and each getter returns it as stored. Dates and times are kept as strings, so their
''' format is whatever the code filling the object uses. Nothing here compares StartDateTime with
''' EndDateTime or checks one field against another. Integer keys read 0, flags read False and
''' strings read Nothing until assigned.
''' </summary>
Public Class clsAppointment

    Public Sub New()

    End Sub

    ''' <summary>
    ''' An empty method that releases nothing. The class does not implement IDisposable, so Using
    ''' will not call it.
    ''' </summary>
    Public Sub Dispose()

    End Sub

    ''' <summary>
    ''' Reads 0 until assigned, and the class does nothing to make the value unique or nonzero.
    ''' </summary>
    Private m_AppointmentsUC As Integer
    Public Property AppointmentsUC() As Integer
        Get
            Return m_AppointmentsUC
        End Get
        Set(ByVal Value As Integer)
            m_AppointmentsUC = Value
        End Set
    End Property

    Private m_PriorityUC As Integer
    Public Property PriorityUC() As Integer
        Get
            Return m_PriorityUC
        End Get
        Set(ByVal Value As Integer)
            m_PriorityUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text with no parsing, so an unreadable date only surfaces in whatever code later
    ''' converts it.
    ''' </summary>
    Private m_StartDateTime As String
    Public Property StartDateTime() As String
        Get
            Return m_StartDateTime
        End Get
        Set(ByVal Value As String)
            m_StartDateTime = Value
        End Set
    End Property

    Private m_EndDateTime As String
    Public Property EndDateTime() As String
        Get
            Return m_EndDateTime
        End Get
        Set(ByVal Value As String)
            m_EndDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the two date strings: setting it neither clears nor adjusts StartDateTime or
    ''' EndDateTime.
    ''' </summary>
    Private m_AllDayEvent As Boolean
    Public Property AllDayEvent() As Boolean
        Get
            Return m_AllDayEvent
        End Get
        Set(ByVal Value As Boolean)
            m_AllDayEvent = Value
        End Set
    End Property

    Private m_Subject As String
    Public Property Subject() As String
        Get
            Return m_Subject
        End Get
        Set(ByVal Value As String)
            m_Subject = Value
        End Set
    End Property

    Private m_Notes As String
    Public Property Notes() As String
        Get
            Return m_Notes
        End Get
        Set(ByVal Value As String)
            m_Notes = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain flag; marking an appointment completed changes no other field.
    ''' </summary>
    Private m_Completed As Boolean
    Public Property Completed() As Boolean
        Get
            Return m_Completed
        End Get
        Set(ByVal Value As Boolean)
            m_Completed = Value
        End Set
    End Property

    ''' <summary>
    ''' The popup and email reminder flags are separate, so both, either or neither may be True.
    ''' </summary>
    Private m_ReminderPopup As Boolean
    Public Property ReminderPopUp() As Boolean
        Get
            Return m_ReminderPopup
        End Get
        Set(ByVal Value As Boolean)
            m_ReminderPopup = Value
        End Set
    End Property

    Private m_ReminderEmail As Boolean
    Public Property ReminderEmail() As Boolean
        Get
            Return m_ReminderEmail
        End Get
        Set(ByVal Value As Boolean)
            m_ReminderEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' The entered and modified audit fields are never filled in by the class itself; callers set
    ''' both the name and the time string.
    ''' </summary>
    Private m_WhoEntered As String
    Public Property WhoEntered() As String
        Get
            Return m_WhoEntered
        End Get
        Set(ByVal Value As String)
            m_WhoEntered = Value
        End Set
    End Property

    Private m_DateTimeEntered As String
    Public Property DateTimeEntered() As String
        Get
            Return m_DateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DateTimeEntered = Value
        End Set
    End Property

    Private m_WhoModified As String
    Public Property WhoModified() As String
        Get
            Return m_WhoModified
        End Get
        Set(ByVal Value As String)
            m_WhoModified = Value
        End Set
    End Property

    Private m_DateTimeModified As String
    Public Property DateTimeModified() As String
        Get
            Return m_DateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DateTimeModified = Value
        End Set
    End Property

    Private m_IsPrivate As Boolean
    Public Property isPrivate() As Boolean
        Get
            Return m_IsPrivate
        End Get
        Set(ByVal Value As Boolean)
            m_IsPrivate = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as an opaque string that the class neither parses nor checks.
    ''' </summary>
    Private m_RecurrencePattern As String
    Public Property RecurrencePattern() As String
        Get
            Return m_RecurrencePattern
        End Get
        Set(ByVal Value As String)
            m_RecurrencePattern = Value
        End Set
    End Property

    Private m_AppointmentLayout As String
    Public Property AppointmentLayout() As String
        Get
            Return m_AppointmentLayout
        End Get
        Set(ByVal Value As String)
            m_AppointmentLayout = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads 0 until assigned, like the other Integer keys here.
    ''' </summary>
    Private m_CategoryUC As Integer
    Public Property CategoryUC() As Integer
        Get
            Return m_CategoryUC
        End Get
        Set(ByVal Value As Integer)
            m_CategoryUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored; no member here sets or reads it.
    ''' </summary>
    Private m_AlreadySynched As Boolean
    Public Property AlreadySynched() As Boolean
        Get
            Return m_AlreadySynched
        End Get
        Set(ByVal Value As Boolean)
            m_AlreadySynched = Value
        End Set
    End Property

    ''' <summary>
    ''' A flag only: setting it removes nothing and leaves every other field as it was.
    ''' </summary>
    Private m_IsDeleted As Boolean
    Public Property IsDeleted() As Boolean
        Get
            Return m_IsDeleted
        End Get
        Set(ByVal Value As Boolean)
            m_IsDeleted = Value
        End Set
    End Property

    ''' <summary>
    ''' A single string rather than a collection. How several related records are packed into it is
    ''' decided by the code that writes it, and the same holds for RelatedProperties and
    ''' RelatedUsers.
    ''' </summary>
    Private m_RelatedContacts As String
    Public Property RelatedContacts() As String
        Get
            Return m_RelatedContacts
        End Get
        Set(ByVal Value As String)
            m_RelatedContacts = Value
        End Set
    End Property

    Private m_RelatedProperties As String
    Public Property RelatedProperties() As String
        Get
            Return m_RelatedProperties
        End Get
        Set(ByVal Value As String)
            m_RelatedProperties = Value
        End Set
    End Property

    Private m_RelatedUsers As String
    Public Property RelatedUsers() As String
        Get
            Return m_RelatedUsers
        End Get
        Set(ByVal Value As String)
            m_RelatedUsers = Value
        End Set
    End Property

End Class
