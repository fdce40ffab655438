' Reads and writes appointment records and the contacts, properties and users linked to them,
' using the command helpers inherited from SYSATRABase. Every operation follows one sequence:
' assign the shared SQL text, call InitializeCommand, add parameters, then run FillDataSet,
' GetDataTable or ExecuteStoredProcedure. Because SQL and the current command are shared by all
' members, each call rebuilds them before it runs. Related items travel as comma-separated ID
' strings: the Get methods join rows into such a string, and the Save methods split one back into
' one row per ID. SaveAppointment and UpdateAppointment can cascade into the related-item writers,
' and GetAppointment loads the main row and then the three related strings.
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.Data.SqlTypes 'Required for SQL Date Types
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Each member reassigns the inherited SQL property and reinitializes the command before every
''' database call, so one instance runs one statement at a time and a later call replaces the
''' command of an earlier one.
''' </summary>
Public Class SYSATRAAppointment
    Inherits SYSATRABase


#Region "Constructors"

    Public Sub New(ByVal Company As String, ByVal Application As String)

        'Pass through constructor to base class
        MyBase.New(Company, Application)

    End Sub
    
    ''' <summary>
    ''' Declared Overloads so it sits beside the base signature; it does no cleanup of its own and
    ''' only forwards to the base class.
    ''' </summary>
    Public Overloads Sub Dispose()

        MyBase.Dispose()

    End Sub

#End Region

#Region "Appointment List"

    ''' <summary>
    ''' Runs usp_GetAppointments with no parameters; the rows come back in a table named after the
    ''' procedure inside the returned DataSet.
    ''' </summary>
    Public Function GetAppointmentList() As DataSet

        Dim ds As New DataSet
        SQL = "usp_GetAppointments"
        InitializeCommand()

        FillDataSet(ds, "usp_GetAppointments")

        Return ds

    End Function

    ''' <summary>
    ''' Writes a new appointment through usp_SaveAppointment and, when SaveRelateds is True, writes
    ''' its contacts, properties and users afterwards. It has no False path: it returns True
    ''' whenever it reaches the end.
    ''' </summary>
    Public Function SaveAppointment(ByVal Appointment As clsAppointment, Optional ByVal SaveRelateds As Boolean = False) As Boolean

        SQL = "usp_SaveAppointment"

        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, Appointment.AppointmentsUC)
        AddParameter("@PriorityUC_FK", SqlDbType.Int, 4, Appointment.PriorityUC)
        AddParameter("@StartDateTime", SqlDbType.DateTime, 4, Appointment.StartDateTime)
        AddParameter("@EndDateTime", SqlDbType.DateTime, 4, Appointment.EndDateTime)
        AddParameter("@AllDayEvent", SqlDbType.Bit, 1, Appointment.AllDayEvent)
        AddParameter("@Subject", SqlDbType.NVarChar, 255, Appointment.Subject)
        ' The NText size is the text length, so Notes of "Call back" gives a size of 9; VB's Len
        ' returns 0 for Nothing.
        AddParameter("@Notes", SqlDbType.NText, Len(Appointment.Notes), Appointment.Notes)
        AddParameter("@Completed", SqlDbType.Bit, 1, Appointment.Completed)
        AddParameter("@ReminderPopup", SqlDbType.Bit, 1, Appointment.ReminderPopUp)
        AddParameter("@ReminderEmail", SqlDbType.Bit, 1, Appointment.ReminderEmail)
        AddParameter("@WhoEntered", SqlDbType.VarChar, 100, Appointment.WhoEntered)
        AddParameter("@Private", SqlDbType.Bit, 1, Appointment.isPrivate)
        AddParameter("@RecurrencePattern", SqlDbType.NText, Len(Appointment.RecurrencePattern), Appointment.RecurrencePattern)
        AddParameter("@AppointmentLayout", SqlDbType.NText, Len(Appointment.AppointmentLayout), Appointment.AppointmentLayout)
        AddParameter("@AppointmentCategoryUC_FK", SqlDbType.Int, 4, Appointment.CategoryUC)
        ' A save always sends False here, so this path never marks an appointment deleted.
        AddParameter("@IsDeleted", SqlDbType.Bit, 1, False)

        ExecuteStoredProcedure()

        ' The related writers run only after the main procedure, and they key every row on the
        ' AppointmentsUC already on the object; nothing from the procedure's result is read back
        ' into it.
        If SaveRelateds Then

            ' Passing True as NewAppointment skips the delete-first step for contacts here, and
            ' skips pruning in the users writer, since a new appointment has no existing links.
            ' Properties are cleared first either way.
            SaveAppointmentRelatedContacts(Appointment.AppointmentsUC, Appointment.RelatedContacts, True)
            SaveAppointmentRelatedProperties(Appointment.AppointmentsUC, Appointment.RelatedProperties)
            SaveAppointmentRelatedUsers(Appointment.AppointmentsUC, Appointment.RelatedUsers, Appointment.AppointmentLayout, Appointment.ReminderPopUp, Appointment.ReminderEmail, True)

        End If

        Return True

    End Function

    Public Function UpdateAppointment(ByVal Appointment As clsAppointment, Optional ByVal SaveRelateds As Boolean = False) As Boolean

        SQL = "usp_UpdateAppointment"

        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, Appointment.AppointmentsUC)
        AddParameter("@PriorityUC_FK", SqlDbType.Int, 4, Appointment.PriorityUC)
        AddParameter("@StartDateTime", SqlDbType.DateTime, 4, Appointment.StartDateTime)
        AddParameter("@EndDateTime", SqlDbType.DateTime, 4, Appointment.EndDateTime)
        AddParameter("@AllDayEvent", SqlDbType.Bit, 1, Appointment.AllDayEvent)
        AddParameter("@Subject", SqlDbType.NVarChar, 255, Appointment.Subject)
        AddParameter("@Notes", SqlDbType.NText, Len(Appointment.Notes), Appointment.Notes)
        AddParameter("@Completed", SqlDbType.Bit, 1, Appointment.Completed)
        AddParameter("@ReminderPopup", SqlDbType.Bit, 1, Appointment.ReminderPopUp)
        AddParameter("@ReminderEmail", SqlDbType.Bit, 1, Appointment.ReminderEmail)
        AddParameter("@WhoModified", SqlDbType.VarChar, 100, Appointment.WhoModified)
        AddParameter("@Private", SqlDbType.Bit, 1, Appointment.isPrivate)
        AddParameter("@RecurrencePattern", SqlDbType.NText, Len(Appointment.RecurrencePattern), Appointment.RecurrencePattern)
        AddParameter("@AppointmentLayout", SqlDbType.NText, Len(Appointment.AppointmentLayout), Appointment.AppointmentLayout)
        AddParameter("@AppointmentCategoryUC_FK", SqlDbType.Int, 4, Appointment.CategoryUC)
        AddParameter("@AppointmentDeleted", SqlDbType.Bit, 1, False)

        ExecuteStoredProcedure()

        If SaveRelateds Then

            SaveAppointmentRelatedContacts(Appointment.AppointmentsUC, Appointment.RelatedContacts)
            SaveAppointmentRelatedProperties(Appointment.AppointmentsUC, Appointment.RelatedProperties)
            SaveAppointmentRelatedUsers(Appointment.AppointmentsUC, Appointment.RelatedUsers, Appointment.AppointmentLayout, Appointment.ReminderPopUp, Appointment.ReminderEmail)

        End If

        Return True

    End Function

    ''' <summary>
    ''' This overload changes only the layout text for one user. It differs from the full update by
    ''' its parameter list: an ID, a layout and a user ID.
    ''' </summary>
    Public Function UpdateAppointment(ByVal AppointmentsUC As Integer, ByVal AppointmentLayout As String, ByVal CurrentUserID As String) As Boolean
        'Updates just the layout field

        SQL = "usp_UpdateAppointmentLayout"
        InitializeCommand()
        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)
        AddParameter("@AppointmentLayout", SqlDbType.NText, Len(AppointmentLayout), AppointmentLayout)

        ' A SoftwareLevel of 1 sends IsPro as false; any other level sends true. The same branch
        ' repeats in each per-user call below, so a change to the level rule must be made in every
        ' copy.
        If clsSYSATRAGlobal.SoftwareLevel = 1 Then 'Check for Pro version
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("False") )
        Else
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("True"))
        End If

        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, CurrentUserID)
        ExecuteStoredProcedure()

        Return True

    End Function

    Public Function UpdateAppointmentDismissReminder(ByVal AppointmentsUC As Integer, ByVal UserID As String, ByVal AppointmentLayout As String) As Boolean
        'Used by web client only
        SQL = "usp_UpdateAppointmentLayoutDismissReminder"
        InitializeCommand()
        AddParameter("@AppointmentUC", SqlDbType.Int, 4, AppointmentsUC)
        AddParameter("@AppointmentLayout", SqlDbType.NText, Len(AppointmentLayout), AppointmentLayout)
        If clsSYSATRAGlobal.SoftwareLevel = 1 Then 'Check for Pro version
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("False"))
        Else
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("True"))
        End If
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID)
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Removes the linked contacts and properties before the appointment itself, with the caller's
    ''' ID sent as WhoModified. Linked users are not touched by this method.
    ''' </summary>
    Public Function DeleteAppointment(ByVal AppointmentsUC As Integer, ByVal UserID As String) As Boolean

        'Delete relateds
        DeleteAppointmentRelatedContacts(AppointmentsUC)
        DeleteAppointmentRelatedProperties(AppointmentsUC)

        SQL = "usp_DeleteAppointment"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)
        AddParameter("@WhoModified", SqlDbType.VarChar, 100, UserID)

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Loads one appointment into a clsAppointment, or returns Nothing when the procedure yields no
    ''' row for this ID, user and IsPro flag. Only the first row is read.
    ''' </summary>
    Public Function GetAppointment(ByVal AppointmentsUC As Integer, ByVal UserID_FK As String) As clsAppointment

        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetAppointment"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)

        If clsSYSATRAGlobal.SoftwareLevel = 1 Then 'Check for Pro version
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("False"))
        Else
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("True"))
        End If
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)

        FillDataSet(ds, "usp_GetAppointment")

        Dim Appointment As New clsAppointment

        ' Get appointment table. 
        dt = ds.Tables("usp_GetAppointment")

        ' The Rows.Count test decides between a filled object and Nothing, so callers must check
        ' for Nothing before use.
        If dt.Rows.Count > 0 Then

            With dt

                Appointment.AppointmentsUC = CInt(.Rows(0)("AppointmentsUC"))
                Appointment.PriorityUC = .Rows(0)("PriorityUC_FK")
                ' Appending "" turns a DBNull column into an empty string instead of failing the
                ' assignment; the date columns therefore travel as text.
                Appointment.StartDateTime = .Rows(0)("StartDateTime") & ""
                Appointment.EndDateTime = .Rows(0)("EndDateTime") & ""
                Appointment.AllDayEvent = .Rows(0)("AllDayEvent")
                Appointment.Subject = .Rows(0)("Subject") & ""
                Appointment.Notes = .Rows(0)("Notes") & ""

                ' The three reminder and completion flags, like Private below, map a NULL column
                ' to False. PriorityUC, AllDayEvent and CategoryUC are assigned without such a
                ' check.
                If IsDBNull(.Rows(0)("Completed")) Then
                    Appointment.Completed = False
                Else
                    Appointment.Completed = .Rows(0)("Completed")
                End If

                If IsDBNull(.Rows(0)("ReminderPopup")) Then
                    Appointment.ReminderPopUp = False
                Else
                    Appointment.ReminderPopUp = .Rows(0)("ReminderPopup")
                End If

                If IsDBNull(.Rows(0)("ReminderEmail")) Then
                    Appointment.ReminderEmail = False
                Else
                    Appointment.ReminderEmail = .Rows(0)("ReminderEmail")
                End If

                Appointment.WhoEntered = .Rows(0)("WhoEntered") & ""
                Appointment.WhoModified = .Rows(0)("WhoModified") & ""
                Appointment.DateTimeEntered = .Rows(0)("DateTimeEntered") & ""
                Appointment.DateTimeModified = .Rows(0)("DateTimeModified") & ""

                If IsDBNull(.Rows(0)("Private")) Then
                    Appointment.isPrivate = False
                Else
                    Appointment.isPrivate = CBool(.Rows(0)("Private"))
                End If

                Appointment.RecurrencePattern = .Rows(0)("RecurrencePattern") & ""
                Appointment.AppointmentLayout = .Rows(0)("AppointmentLayout") & ""
                Appointment.CategoryUC = .Rows(0)("AppointmentCategoryUC_FK")

                'Get relateds
                Appointment.RelatedContacts = GetAppointmentRelatedContacts(AppointmentsUC)
                ' Each related getter replaces the shared SQL and command. That is harmless here
                ' because the main table has already been filled into ds.
                Appointment.RelatedProperties = GetAppointmentRelatedProperties(AppointmentsUC)
                Appointment.RelatedUsers = GetAppointmentRelatedUsers(AppointmentsUC)

            End With

        Else

            ' Nothing is the only signal that no row came back; DoesAppointmentExist runs the same
            ' query when only that answer is needed.
            Appointment = Nothing

        End If

        Return Appointment
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of user IDs linked to the appointment. The join keeps only
    ''' users whose tblUserSecurity row has Deleted = 0. For example, rows "ann" and "bob" give
    ''' "ann,bob", and no rows give "".
    ''' </summary>
    Public Function GetAppointmentRelatedUsers(ByVal AppointmentsUC As Integer) As String

        Dim i As Integer
        Dim tmpUsers As String
        Dim dt As DataTable

        SQL = "SELECT tblAppointmentRelatedUsers.UserID_FK AS UserID " & _
            "FROM tblAppointmentRelatedUsers INNER JOIN tblUserSecurity " & _
            "ON tblAppointmentRelatedUsers.UserID_FK = tblUserSecurity.UserID " & _
            "WHERE tblAppointmentRelatedUsers.AppointmentUC_FK = " & AppointmentsUC & " " & _
            "AND tblUserSecurity.Deleted = 0"

        InitializeCommand()
        dt = GetDataTable()

        tmpUsers = ""

        With dt
            For i = 0 To .Rows.Count - 1
                ' The separator is added only once the list is non-empty, so the first ID has no
                ' leading comma.
                tmpUsers = tmpUsers & IIf(tmpUsers = "", "", ",") & .Rows(i).Item("UserID")
            Next
        End With

        If tmpUsers = "," Then tmpUsers = ""

        Return tmpUsers
    End Function

    ''' <summary>
    ''' Returns the linked address-book IDs as a comma-separated string, such as "12,40", from the
    ''' ABookUC_FK column of the procedure's result.
    ''' </summary>
    Public Function GetAppointmentRelatedContacts(ByVal AppointmentsUC As Integer) As String

        Dim tmpAddressBook As New SYSATRAAddressBook("TalneVio LLC", "TalneVio")
        Dim abds As New DataSet
        Dim appts As DataRow
        Dim i As Integer
        Dim tmpContacts As String

        SQL = "usp_GetAppointmentRelatedContacts"
        InitializeCommand()

        AddParameter("@AppointmentUC_FK", SqlDbType.Int, 4, AppointmentsUC)

        ' The table is filled under a name with a lowercase g but read below with a capital G.
        ' DataTableCollection falls back to a case-insensitive match, so the lookup finds it while
        ' the set holds no other table differing only by case.
        FillDataSet(abds, "usp_getAppointmentRelatedContacts")

        tmpContacts = ""
        With abds.Tables("usp_GetAppointmentRelatedContacts")
            For i = 0 To .Rows.Count - 1
                appts = abds.Tables("usp_GetAppointmentRelatedContacts").Rows(i)
                tmpContacts = tmpContacts & IIf(tmpContacts = "", "", ",") & appts("ABookUC_FK")
            Next
        End With

        If tmpContacts = "," Then tmpContacts = ""

        Return tmpContacts
    End Function


    ''' <summary>
    ''' Mirrors GetAppointmentRelatedContacts, but for the PropertyUC_FK column. The same
    ''' case-insensitive table lookup applies to the name used below.
    ''' </summary>
    Public Function GetAppointmentRelatedProperties(ByVal AppointmentsUC As Integer) As String

        Dim tmpAddressBook As New SYSATRAAddressBook("TalneVio LLC", "TalneVio")
        Dim abds As New DataSet
        Dim appts As DataRow
        Dim i As Integer
        Dim tmpProperties As String

        SQL = "usp_GetAppointmentRelatedProperties"
        InitializeCommand()

        AddParameter("@AppointmentUC_FK", SQLDbType.Int, 4, AppointmentsUC)

        FillDataSet(abds, "usp_getAppointmentRelatedProperties")

        tmpProperties = ""
        With abds.Tables("usp_GetAppointmentRelatedProperties")
            For i = 0 To .Rows.Count - 1
                appts = abds.Tables("usp_GetAppointmentRelatedProperties").Rows(i)
                tmpProperties = tmpProperties & IIf(tmpProperties = "", "", ",") & appts("PropertyUC_FK")
            Next
        End With

        If tmpProperties = "," Then tmpProperties = ""

        Return tmpProperties
    End Function

    ''' <summary>
    ''' Unless NewAppointment is True, this first deletes every existing contact link and then
    ''' inserts one link per listed ID. For example, "12,40" gives two procedure calls, with 12 and
    ''' with 40. An empty string or a lone "," inserts nothing, so an update with no contacts leaves
    ''' the appointment with none.
    ''' </summary>
    Private Function SaveAppointmentRelatedContacts(ByVal AppointmentUC As Integer, ByVal RelatedContactString As String, Optional ByVal NewAppointment As Boolean = False)

        Dim i As Integer

        If Not NewAppointment Then DeleteAppointmentRelatedContacts(AppointmentUC)

        If RelatedContactString <> "" And RelatedContactString <> "," Then
            Dim strContacts As String()
            strContacts = Split(RelatedContactString, ",")
            For i = 0 To UBound(strContacts)

                SQL = "usp_SaveAppointmentRelatedContacts"
                InitializeCommand()

                AddParameter("@AppointmentUC_FK", SqlDbType.Int, 4, AppointmentUC)
                ' CInt accepts surrounding spaces, so " 40" becomes 40, but an entry that is not
                ' numeric, including an empty one from "12,,40", throws before that row is
                ' written. Links already inserted for earlier entries stay in place.
                AddParameter("@ABookUC_FK", SqlDbType.Int, 4, CInt(strContacts(i)))

                ExecuteStoredProcedure()
            Next
        End If

    End Function

    ''' <summary>
    ''' Unlike the contacts writer, this always deletes the existing property links first, then
    ''' inserts one per ID, with the same splitting and CInt rules.
    ''' </summary>
    Private Function SaveAppointmentRelatedProperties(ByVal AppointmentUC As Integer, ByVal RelatedPropertyString As String)

        Dim i As Integer

        DeleteAppointmentRelatedProperties(AppointmentUC)

        If RelatedPropertyString <> "" And RelatedPropertyString <> "," Then
            Dim strProperties As String()
            strProperties = Split(RelatedPropertyString, ",")
            For i = 0 To UBound(strProperties)

                SQL = "usp_SaveAppointmentRelatedProperties"
                InitializeCommand()
                AddParameter("@AppointmentUC_FK", SqlDbType.Int, 4, AppointmentUC)
                AddParameter("@PropertyUC_FK", SqlDbType.Int, 4, CInt(strProperties(i)))
                ExecuteStoredProcedure()
            Next
        End If

    End Function

    ''' <summary>
    ''' Clears all contact links for the appointment through a single procedure call.
    ''' </summary>
    Private Function DeleteAppointmentRelatedContacts(ByVal AppointmentUC As Integer)

        'Delete all related contacts for appointment
        SQL = "usp_DeleteAppointmentRelatedContacts"
        InitializeCommand()
        AddParameter("@AppointmentUC_FK", SqlDbType.Int, 4, AppointmentUC)
        ExecuteStoredProcedure()

    End Function

    ''' <summary>
    ''' Deletes the contact links whose address-book ID is not in the list, and keeps the rest. An
    ''' empty list deletes every link for the appointment. The SQL is ad hoc text, yet it is still
    ''' run through ExecuteStoredProcedure.
    ''' </summary>
    Private Function DeleteAppointmentRelatedContactsNotInCollection(ByVal AppointmentUC As Integer, ByVal RelatedContactString As String)

        If RelatedContactString = "" Then
            SQL = "DELETE FROM tblAppointmentRelatedContacts " & _
            "WHERE [AppointmentUC_FK] = " & AppointmentUC
        Else
            'Only whole numbers may go into the list
            Dim strIds As String() = Split(RelatedContactString, ",")
            Dim i As Integer
            For i = 0 To UBound(strIds)
                ' Converting each entry to an integer and back means only numbers reach the IN
                ' clause; " 9" becomes "9", and a non-numeric entry throws before any SQL is
                ' built.
                strIds(i) = CStr(CInt(strIds(i)))
            Next
            'Delete related contacts no longer there
            SQL = "DELETE FROM tblAppointmentRelatedContacts " & _
        "WHERE [AppointmentUC_FK] = " & AppointmentUC & " " & _
        "AND [ABookUC_FK] NOT IN (" & Join(strIds, ",") & ")"
        End If

        InitializeCommand()
        ExecuteStoredProcedure()

    End Function

    ''' <summary>
    ''' Clears all property links for the appointment; both SaveAppointmentRelatedProperties and
    ''' DeleteAppointment depend on it.
    ''' </summary>
    Private Function DeleteAppointmentRelatedProperties(ByVal AppointmentUC As Integer)

        'Delete all related properties for appointment
        SQL = "usp_DeleteAppointmentRelatedProperties"
        InitializeCommand()
        AddParameter("@AppointmentUC_FK", SqlDbType.Int, 4, AppointmentUC)
        ExecuteStoredProcedure()

    End Function

    ''' <summary>
    ''' Sends only the appointment ID to usp_UpdateAppointmentAlreadySynched. The function is
    ''' declared without a return type, so True comes back as an Object.
    ''' </summary>
    Public Function UpdateAppointmentSynchFlag(ByVal AppointmentsUC As Integer)

        '*** NOTE: This should not be used from now on (4/12/2011) - Apts can no longer be synched in general

        SQL = "usp_UpdateAppointmentAlreadySynched"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)
        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Takes no parameters and runs usp_UpdateAppointmentsResetSynchedFlag as is; like the
    ''' single-ID version it returns True as an Object.
    ''' </summary>
    Public Function UpdateAppointmentsSynchFlag()

        '*** NOTE: This should not be used from now on (4/12/2011) - Apts can no longer be synched in general

        SQL = "usp_UpdateAppointmentsResetSynchedFlag"
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Sets the per-appointment flag that IsAppointmentSavedInOutlook reads back, and returns True
    ''' whenever it reaches the end.
    ''' </summary>
    Public Function UpdateAppointmentSavedInOutlookFlag(ByVal AppointmentsUC As Integer) As Boolean

        SQL = "usp_UpdateAppointmentSavedInOutlook"
        InitializeCommand()
        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)
        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' Sends the pop-up reminder setting for one user, with the same IsPro rule as the other
    ''' per-user calls.
    ''' </summary>
    Public Function UpdateAppointmentEmailReminder(ByVal AppointmentsUC As Integer, ByVal PopUpEnabled As Boolean, ByVal UserID_FK As String) As Boolean
        'No longer sent email, just updates ReminderPopuup
        'gets called when a user opens an appointment

        SQL = "usp_UpdateAppointmentEmailReminder"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)
        AddParameter("@ReminderPopup", SQLDbType.Bit, 1, PopUpEnabled)

        If clsSYSATRAGlobal.SoftwareLevel = 1 Then 'Check for Pro version
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("False"))
        Else
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("True"))
        End If

        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Returns False both when no row comes back and when the AlreadySynched column is NULL;
    ''' otherwise it returns the CBool of the column.
    ''' </summary>
    Public Function IsAppointmentSynched(ByVal AppointmentsUC As Integer) As Boolean

        Dim blnIsSynched As Boolean
        Dim ds As New DataSet

        SQL = "usp_IsAppointmentSynched"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)

        FillDataSet(ds, "usp_IsAppointmentSynched")

        If ds.Tables("usp_IsAppointmentSynched").Rows.Count > 0 Then

            If IsDBNull(ds.Tables("usp_IsAppointmentSynched").Rows(0)("AlreadySynched")) Then
                blnIsSynched = False
            Else
                blnIsSynched = CBool(ds.Tables("usp_IsAppointmentSynched").Rows(0)("AlreadySynched"))
            End If

        Else
            blnIsSynched = False
        End If

        Return blnIsSynched

    End Function
    ''' <summary>
    ''' Runs the same query, parameters and IsPro rule as GetAppointment, but only counts rows. It
    ''' skips building the object and the three related-item queries, and it answers False in
    ''' exactly the cases where GetAppointment returns Nothing.
    ''' </summary>
    Public Function DoesAppointmentExist(ByVal AppointmentsUC As Integer, ByVal UserID_FK As String) As Boolean

        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetAppointment"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)

        If clsSYSATRAGlobal.SoftwareLevel = 1 Then 'Check for Pro version
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("False"))
        Else
            AddParameter("@IsPro", SqlDbType.Bit, 1, GlobalFunctions.SqlFormatBooleanValue("True"))
        End If
        AddParameter("@UserID_FK", SqlDbType.VarChar, 20, UserID_FK)

        FillDataSet(ds, "usp_GetAppointment")

        dt = ds.Tables("usp_GetAppointment")

        If dt.Rows.Count > 0 Then

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Uses the same pattern as IsAppointmentSynched: a missing row or a NULL SavedInOutlook column
    ''' gives False.
    ''' </summary>
    Public Function IsAppointmentSavedInOutlook(ByVal AppointmentsUC As Integer) As Boolean

        Dim blnIsSavedInOutlook As Boolean
        Dim ds As New DataSet

        SQL = "usp_IsAppointmentSavedInOutlook"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 4, AppointmentsUC)

        FillDataSet(ds, "usp_IsAppointmentSavedInOutlook")

        If ds.Tables("usp_IsAppointmentSavedInOutlook").Rows.Count > 0 Then

            If IsDBNull(ds.Tables("usp_IsAppointmentSavedInOutlook").Rows(0)("SavedInOutlook")) Then
                blnIsSavedInOutlook = False
            Else
                blnIsSavedInOutlook = CBool(ds.Tables("usp_IsAppointmentSavedInOutlook").Rows(0)("SavedInOutlook"))
            End If

        Else
            blnIsSavedInOutlook = False
        End If

        Return blnIsSavedInOutlook

    End Function

    ''' <summary>
    ''' For an existing appointment, this first prunes users not in the list, so the listed users
    ''' keep their rows. Then, for each listed user, it looks up that user's link row: if none
    ''' exists, it inserts one with the layout and reminder flags; otherwise, it updates it. Empty
    ''' or "," skips the loop, though the pruning has already run.
    ''' </summary>
    Private Function SaveAppointmentRelatedUsers(ByVal AppointmentUC As Integer, ByVal RelatedUsersString As String, ByVal AppointmentLayout As String, ByVal ReminderPopup As Boolean, ByVal ReminderEmail As Boolean, Optional ByVal NewAppointment As Boolean = False)

        Dim i As Integer
        Dim dt As DataTable

        If Not NewAppointment Then DeleteAppointmentRelatedUsersNotInCollection(AppointmentUC, RelatedUsersString)

        If RelatedUsersString <> "" And RelatedUsersString <> "," Then
            Dim strUsers As String()
            strUsers = Split(RelatedUsersString, ",")
            For i = 0 To UBound(strUsers)

                ' Each user ID goes through SQLFormat.Apostrophe before it is placed between
                ' quotes in the query text; the insert and update below do the same with the
                ' layout.
                SQL = "SELECT * FROM [tblAppointmentRelatedUsers] WHERE AppointmentUC_FK = " & AppointmentUC & " AND UserID_FK = '" & FenriLio.Functions.SQLFormat.Apostrophe(strUsers(i)) & "'"
                InitializeCommand()
                dt = GetDataTable()

                If dt.Rows.Count = 0 Then
                    SQL = "INSERT INTO [dbo].[tblAppointmentRelatedUsers] ( [AppointmentUC_FK], UserID_FK, AppointmentLayout, ReminderPopUp, ReminderEmail ) " & _
                        "VALUES ( " & AppointmentUC & ", '" & FenriLio.Functions.SQLFormat.Apostrophe(strUsers(i)) & "', '" & FenriLio.Functions.SQLFormat.Apostrophe(AppointmentLayout) & "'," & IIf(ReminderPopup = True, "1", "0") & "," & IIf(ReminderEmail = True, "1", "0") & ")"
                    InitializeCommand()
                    ExecuteStoredProcedure()
                Else
                    ' The WHERE clause also matches any row of this appointment with
                    ' AppointmentLayoutModified = 0. Updating one user therefore also rewrites
                    ' every user who has not changed their own layout. For example, with ann at 0
                    ' and bob at 1, processing "ann,bob" updates ann, then bob, and also ann again
                    ' on bob's pass.
                    SQL = "UPDATE tblAppointmentRelatedUsers SET " & _
                    "AppointmentLayout = '" & FenriLio.Functions.SQLFormat.Apostrophe(AppointmentLayout) & "', " & _
                    "ReminderPopUp = " & IIf(ReminderPopup = True, "1", "0") & ", " & _
                    "ReminderEmail = " & IIf(ReminderEmail = True, "1", "0") & " " & _
                    "WHERE AppointmentUC_FK = " & AppointmentUC & " " & _
                    "AND (UserID_FK = '" & FenriLio.Functions.SQLFormat.Apostrophe(strUsers(i)) & "' " & _
                    "OR AppointmentLayoutModified = 0)"

                    InitializeCommand()
                    ExecuteStoredProcedure()
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' With an empty list this deletes every user link for the appointment. Otherwise the list goes
    ''' to dbo.uft_GLB_Str2Tbl with ',' as the delimiter, and rows whose UserID_FK is not among its
    ''' Token values are deleted.
    ''' </summary>
    Private Function DeleteAppointmentRelatedUsersNotInCollection(ByVal AppointmentUC As Integer, ByVal RelatedUsersString As String)

        If RelatedUsersString = "" Then
            SQL = "DELETE FROM tblAppointmentRelatedUsers " & _
            "WHERE [AppointmentUC_FK] = " & AppointmentUC
        Else
            'Delete related users no longer there
            SQL = "DELETE FROM tblAppointmentRelatedUsers " & _
        "WHERE [AppointmentUC_FK] = " & AppointmentUC & " " & _
        "AND [UserID_FK] NOT IN  (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & FenriLio.Functions.SQLFormat.Apostrophe(RelatedUsersString) & "', ','))"
        End If

        InitializeCommand()
        ExecuteStoredProcedure()

    End Function


    ''' <summary>
    ''' Returns the WhoEntered value of the first row from usp_GetAppointmentOwner, or "" when no
    ''' row comes back. The ID parameter is declared with size 8 here, unlike the size 4 used
    ''' elsewhere.
    ''' </summary>
    Public Function GetAppointmentOwner(ByVal AppointmentsUC As Integer) As String

        Dim ds As New DataSet

        SQL = "usp_GetAppointmentOwner"
        InitializeCommand()

        AddParameter("@AppointmentsUC", SqlDbType.Int, 8, AppointmentsUC)

        FillDataSet(ds, "AppointmentOwner")


        If ds.Tables("AppointmentOwner").Rows.Count > 0 Then

            Return ds.Tables("AppointmentOwner").Rows(0)("WhoEntered")

        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Reads the Deleted column directly from tblAppointments. A NULL becomes "" before
    ''' DataFormat.GetBooleanFromString interprets it, and a missing row returns False.
    ''' </summary>
    Public Function IsAppointmentDeleted(ByVal AppointmentUC As Integer) As Boolean

        Dim dt As DataTable

        SQL = "SELECT Deleted FROM tblAppointments WHERE AppointmentsUC=" & AppointmentUC

        InitializeCommand()
        dt = GetDataTable()

        If dt.Rows.Count > 0 Then
            Return FenriLio.Functions.DataFormat.GetBooleanFromString(dt.Rows(0)("Deleted") & "")
        End If

        Return False

    End Function

#End Region

End Class
