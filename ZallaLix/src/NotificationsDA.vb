' Two data-access classes wrap named stored procedures for notification and note records. They
' share a base class that holds the current SQL text and command. Every method follows the same
' sequence of setting SQL, calling InitializeCommand, adding parameters, then executing or filling
' a DataSet, because each parameter attaches to the command that InitializeCommand most recently
' built. Save methods assign a new unique code when the object's code reads as zero and write it
' back onto the caller's object. Read methods copy the first returned row into a fresh object.
Option Strict Off
Option Explicit On

Imports RalneTo.EncryptStrings
Imports FenriLio

''' <summary>
''' Notification reads and writes for SYSATRABase. Each method sets SQL, initializes the command, adds
''' its parameters and then runs the procedure, in that order.
''' </summary>
Public Class SYSATRANotifications
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function SaveNotification(ByVal notification As clsNotification) As Boolean


        ' Val returns 0 for an empty or non-numeric string as well as for "0", so any of these is
        ' treated as a new notification and given a code.
        If Val(notification.NotificationUC) = 0 Then


            ' The generated code is written onto the caller's object, so after the call the caller
            ' holds the code that was sent to the procedure.
            notification.NotificationUC = GetNextUniqueCode("tblNotifications", "NotificationUC", "", 0L, False)

        End If

        ' Nothing here checks whether the procedure changed any rows, so the True returned below
        ' does not report how many rows were written.
        SQL = "usp_AddNotification"
        InitializeCommand()
        AddParameter("@NotificationUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationUC, True, -1))
        AddParameter("@NotificationSenderABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationSenderABookUC_FK, True, -1))
        AddParameter("@NotificationReceiverABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationReceiverABookUC_FK, True, -1))
        AddParameter("@NotificationTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationTypeUC_FK, True, -1))
        AddParameter("@NotificationDueDate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(notification.NotificationDueDate))
        AddParameter("@NotificationTableUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationTableUC_FK, True, -1))
        AddParameter("@NotificationRecordUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(notification.NotificationRecordUC_FK, True, -1))
        AddParameter("@NotificationDateTimeEntered", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(notification.NotificationDateTimeEntered))
        AddParameter("@NotificationNotes", SqlDbType.NVarChar, 4000, GlobalFunctions.SqlFormatCharValue(notification.NotificationNotes))
        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Both IDs go straight to the command without passing through the formatting helper that the
    ''' save methods use.
    ''' </summary>
    Public Function GetDueNotificationsByUserAndType(ByVal notificationReceiverABookUC As Integer, ByVal notificationTypeUC As Integer) As DataSet

        Dim ds As New DataSet

        SQL = "usp_GetDueNotificationsByReceiverAndType"

        InitializeCommand()
        AddParameter("@NotificationReceiverABookUC_FK", SqlDbType.Int, 4, notificationReceiverABookUC)
        AddParameter("@notificationTypeuc_FK", SqlDbType.Int, 4, notificationTypeUC)
        ' The DataSet table is named with the singular "Notification", not the plural used in the
        ' procedure name, so callers must read ds.Tables by this exact name.
        FillDataSet(ds, "usp_GetDueNotificationByReceiverAndType")

        Return ds

    End Function

    ''' <summary>
    ''' The Long code is turned into text with CStr so it can pass through the same formatter as the
    ''' string-typed codes, and it is then sent as a 4-byte Int parameter.
    ''' </summary>
    Public Function DismissNotification(ByVal notificationuc As Long) As Boolean


        SQL = "usp_DismissNotification"
        InitializeCommand()
        AddParameter("@NotificationUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CStr(notificationuc), True, -1))
        ExecuteStoredProcedure()

        Return True
    End Function

    Public Function DeleteNotificationsForDealsAlreadyApproved(ByVal dealuc As Long) As Boolean


        SQL = "usp_DeleteNotificationsForDealsAlreadyApproved"
        InitializeCommand()
        AddParameter("@RecordUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CStr(dealuc), True, -1))
        ExecuteStoredProcedure()

        Return True
    End Function

    Public Function SnoozeNofitication(ByVal notificationuc As Long, ByVal newduedate As Date) As Boolean

        SQL = "usp_SnoozeNotification"
        InitializeCommand()
        AddParameter("@NotificationUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CStr(notificationuc), True, -1))
        ' The Date is converted to text with CStr before formatting, so it takes the same path as
        ' the string dates that SaveNotification sends.
        AddParameter("@newduedate", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(CStr(newduedate)))
        ExecuteStoredProcedure()
        Return True
    End Function

End Class


''' <summary>
''' Note reads and writes for SYSATRABase. SaveNote picks the add or update procedure from the note
''' code.
''' </summary>
Public Class SYSATRANotes
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' userID is applied only on the add path, and the update path leaves the object's existing
    ''' entered-by login as it is.
    ''' </summary>
    Public Function SaveNote(ByVal note As clsNotes, ByVal userID As String) As Boolean

        Dim result As Boolean

        ' The same Val test as SaveNotification decides the path, so "", "0" and non-numeric codes
        ' all lead to an insert with a newly generated code.
        If Val(note.NoteUC) = 0 Then
            'if the note uc is zero then this is a new note and we need to generate a new unique code
            'for this note
            note.NoteUC = GetNextUniqueCode("tblNotes", "NoteUC", "", 0L, False)
            'before adding set the date
            note.NoteDateTimeEntered = GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt")

            'this is where currentuser will be set for note
            note.NoteWhoEnteredUserLogin_FK = userID
            result = AddNote(note)
        Else
            ' On update, NoteDateTimeEntered and NoteWhoEnteredUserLogin_FK are sent exactly as
            ' the object holds them, so a note loaded with GetNote keeps its original values.
            result = UpdateNote(note)
        End If

        Return result

    End Function

    ''' <summary>
    ''' AddNote and UpdateNote send the same six parameters and differ only in procedure name, so a
    ''' column added to one needs adding to the other.
    ''' </summary>
    Private Function AddNote(ByVal note As clsNotes) As Boolean

        SQL = "usp_AddNote"
        InitializeCommand()
        AddParameter("@NoteUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteUC, True, -1))
        AddParameter("@NoteTableUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteTableUC_FK, True, -1))
        AddParameter("@NoteRecordUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteRecordUC_FK, True, -1))
        AddParameter("@Note", SqlDbType.NVarChar, 8000, GlobalFunctions.SqlFormatCharValue(note.Note))
        AddParameter("@NoteDateTimeEntered", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(note.NoteDateTimeEntered))
        AddParameter("@NoteWhoEnteredUserLogin_FK", SqlDbType.NVarChar, 100, GlobalFunctions.SqlFormatCharValue(note.NoteWhoEnteredUserLogin_FK))
        ExecuteStoredProcedure()

        Return True
    End Function

    Private Function UpdateNote(ByVal note As clsNotes) As Boolean

        SQL = "usp_UpdateNote"
        InitializeCommand()
        AddParameter("@NoteUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteUC, True, -1))
        AddParameter("@NoteTableUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteTableUC_FK, True, -1))
        AddParameter("@NoteRecordUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(note.NoteRecordUC_FK, True, -1))
        AddParameter("@Note", SqlDbType.NVarChar, 8000, GlobalFunctions.SqlFormatCharValue(note.Note))
        AddParameter("@NoteDateTimeEntered", SqlDbType.DateTime, 8, GlobalFunctions.SqlFormatDateValue(note.NoteDateTimeEntered))
        AddParameter("@NoteWhoEnteredUserLogin_FK", SqlDbType.NVarChar, 100, GlobalFunctions.SqlFormatCharValue(note.NoteWhoEnteredUserLogin_FK))
        ExecuteStoredProcedure()

        Return True
    End Function


    ''' <summary>
    ''' The code comes in as a string and is formatted to an Int parameter, unlike GetNote, which
    ''' takes a Long and passes it unformatted.
    ''' </summary>
    Public Function DeleteNote(ByVal NoteUC As String) As Boolean

        SQL = "usp_DeleteNote"
        InitializeCommand()
        AddParameter("@NoteUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(NoteUC, True, -1))
        ExecuteStoredProcedure()

        Return True

    End Function

    Public Function GetNote(ByVal UniqueCode As Long) As clsNotes

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim note As New clsNotes


        SQL = "usp_GetNote"
        InitializeCommand()
        AddParameter("@NoteUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetNote")

        dt = ds.Tables("usp_GetNote")

        ' When no row comes back, the new clsNotes is returned with none of these fields set, and
        ' callers cannot tell it apart from a found note except by its field values.
        If dt.Rows.Count > 0 Then

            ' Appending "" turns a DBNull column into an empty string in VB, so a null column
            ' gives "" on the object.
            note.NoteUC = dt.Rows(0)("NoteUC") & ""
            note.NoteTableUC_FK = dt.Rows(0)("NoteTableUC_FK") & ""
            note.NoteRecordUC_FK = dt.Rows(0)("NoteRecordUC_FK") & ""
            note.Note = dt.Rows(0)("Note") & ""
            note.NoteWhoEnteredUserLogin_FK = dt.Rows(0)("NoteWhoEnteredUserLogin_FK") & ""
            note.NoteDateTimeEntered = dt.Rows(0)("NoteDateTimeEntered") & ""

        End If

        Return note

    End Function



    Public Function GetLatestNote(ByVal uc As String, ByVal tabletype As Enums.eTables) As clsNotes

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim note As New clsNotes


        SQL = "usp_GetLatestNote"
        InitializeCommand()
        AddParameter("@UC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(uc, True, -1))
        ' CStr on an enum gives its numeric value as text, for example "3" rather than the member
        ' name, which the formatter then sends as an Int.
        AddParameter("@tabletype", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CStr(tabletype), True, -1))
        FillDataSet(ds, "usp_GetLatestNote")

        dt = ds.Tables("usp_GetLatestNote")

        ' Only row 0 is read, so which note counts as latest depends on the order in which the
        ' procedure returns its rows.
        If dt.Rows.Count > 0 Then

            note.NoteUC = dt.Rows(0)("NoteUC") & ""
            note.NoteTableUC_FK = dt.Rows(0)("NoteTableUC_FK") & ""
            note.NoteRecordUC_FK = dt.Rows(0)("NoteRecordUC_FK") & ""
            note.Note = dt.Rows(0)("Note") & ""
            note.NoteWhoEnteredUserLogin_FK = dt.Rows(0)("NoteWhoEnteredUserLogin_FK") & ""
            note.NoteDateTimeEntered = dt.Rows(0)("NoteDateTimeEntered") & ""

        End If

        Return note

    End Function


End Class
