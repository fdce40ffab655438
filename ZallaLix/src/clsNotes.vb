' Holds one note record as six text values and nothing else. Each property getter returns its
' private field, and each setter overwrites it with no checks, so empty, Nothing or repeated
' values are kept exactly as given.
Option Strict Off
Option Explicit On

Public Class clsNotes
    'purpose is to hold all the information
    'that is returned with a dataset
    'from when using Retrieve functions

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The body is empty, so calling Dispose leaves all six values readable. The class does not
    ''' implement IDisposable.
    ''' </summary>
    Public Sub Dispose()

    End Sub

Private m_NoteUC As String
''' <summary>
''' Set separately from m_NoteRecordUC_FK; the class never checks that either one, or both, are
''' filled in.
''' </summary>
Private m_NoteTableUC_FK As String
Private m_NoteRecordUC_FK As String
Private m_Note As String
Private m_NoteWhoEnteredUserLogin_FK As String
''' <summary>
''' Kept as text, so any date format, or a string that is not a date, is accepted; nothing here
''' parses or validates it.
''' </summary>
Private m_NoteDateTimeEntered As String

    Public Property NoteUC() As String
        Get
            NoteUC = m_NoteUC
        End Get
        Set(ByVal Value As String)
            m_NoteUC = Value
        End Set
    End Property

    Public Property NoteTableUC_FK() As String
        Get
            NoteTableUC_FK = m_NoteTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_NoteTableUC_FK = Value
        End Set
    End Property

    Public Property NoteRecordUC_FK() As String
        Get
            NoteRecordUC_FK = m_NoteRecordUC_FK
        End Get
        Set(ByVal Value As String)
            m_NoteRecordUC_FK = Value
        End Set
    End Property

    Public Property Note() As String
        Get
            Note = m_Note
        End Get
        Set(ByVal Value As String)
            m_Note = Value
        End Set
    End Property

    Public Property NoteWhoEnteredUserLogin_FK() As String
        Get
            NoteWhoEnteredUserLogin_FK = m_NoteWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_NoteWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property NoteDateTimeEntered() As String
        Get
            NoteDateTimeEntered = m_NoteDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_NoteDateTimeEntered = Value
        End Set
    End Property

End Class
