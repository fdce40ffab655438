' Holds one notification record as nine text values, each with a property whose getter returns its
' private field and whose setter overwrites it. There is no validation or conversion. With Option
' Strict Off, callers may assign a number or a date to these String properties, and the text form
' of that value is what gets stored.
Option Strict Off
Option Explicit On

Public Class clsNotification
    'purpose is to hold all the information
    'that is returned with a dataset
    'from when using Retrieve functions

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The body is empty, so the call releases nothing and all nine values stay readable
    ''' afterwards.
    ''' </summary>
    Public Sub Dispose()

    End Sub

    Private m_NotificationUC As String
    ''' <summary>
    ''' Sender and receiver are separate fields with no check that they differ, so the same value in
    ''' both is accepted.
    ''' </summary>
    Private m_NotificationSenderABookUC_FK As String
    Private m_NotificationReceiverABookUC_FK As String
    Private m_NotificationTypeUC_FK As String
    ''' <summary>
    ''' The due date is plain text. Nothing compares it with m_NotificationDateTimeEntered or checks
    ''' that it is a valid date, so any ordering of the two dates is left to the caller.
    ''' </summary>
    Private m_NotificationDueDate As String
    ''' <summary>
    ''' Set independently of m_NotificationRecordUC_FK; the class does not require the two to be
    ''' filled in together.
    ''' </summary>
    Private m_NotificationTableUC_FK As String
    Private m_NotificationRecordUC_FK As String
    Private m_NotificationDateTimeEntered As String
    ''' <summary>
    ''' Free text with no length limit enforced here; Nothing is returned until a value is assigned.
    ''' </summary>
    Private m_NotificationNotes As String

    Public Property NotificationUC() As String
        Get
            NotificationUC = m_NotificationUC
        End Get
        Set(ByVal Value As String)
            m_NotificationUC = Value
        End Set
    End Property

    Public Property NotificationSenderABookUC_FK() As String
        Get
            NotificationSenderABookUC_FK = m_NotificationSenderABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_NotificationSenderABookUC_FK = Value
        End Set
    End Property

    Public Property NotificationReceiverABookUC_FK() As String
        Get
            NotificationReceiverABookUC_FK = m_NotificationReceiverABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_NotificationReceiverABookUC_FK = Value
        End Set
    End Property

    Public Property NotificationTypeUC_FK() As String
        Get
            NotificationTypeUC_FK = m_NotificationTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_NotificationTypeUC_FK = Value
        End Set
    End Property

    Public Property NotificationDueDate() As String
        Get
            NotificationDueDate = m_NotificationDueDate
        End Get
        Set(ByVal Value As String)
            m_NotificationDueDate = Value
        End Set
    End Property

    Public Property NotificationTableUC_FK() As String
        Get
            NotificationTableUC_FK = m_NotificationTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_NotificationTableUC_FK = Value
        End Set
    End Property

    Public Property NotificationRecordUC_FK() As String
        Get
            NotificationRecordUC_FK = m_NotificationRecordUC_FK
        End Get
        Set(ByVal Value As String)
            m_NotificationRecordUC_FK = Value
        End Set
    End Property

    Public Property NotificationDateTimeEntered() As String
        Get
            NotificationDateTimeEntered = m_NotificationDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_NotificationDateTimeEntered = Value
        End Set
    End Property

    Public Property NotificationNotes() As String
        Get
            NotificationNotes = m_NotificationNotes
        End Get
        Set(ByVal Value As String)
            m_NotificationNotes = Value
        End Set
    End Property

End Class
