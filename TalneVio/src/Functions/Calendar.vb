' Builds plain-text reminder emails for appointments and to-do items, and keeps the calendar's
' schedule view in step with their stored records. Every routine reaches the schedule through the
' calendar folder's current content view cast to ScheduleView, so that view must be the active
' content view whenever any of them runs. The two email senders follow the same path: load a
' record, compose the body, send it to the current user's "Email1" address, record the email
' reminder, then disable the calendar pop-up or remove the to-do entry. The two add routines raise
' the shared SavingAppointment flag (and SavingToDo for to-dos) on TalneVioApp.ab, remove any
' older calendar entry with the same code, place a fresh entry, and save the record. Entries of
' both kinds keep their record code in the "AppointmentsUC" value and are told apart only by
' "ItemType".
Imports FenriLio.PublicVariables
Imports TalneVio.Global.CommonSubs
Imports System.Windows.Forms
Imports System.Data.SqlClient

Namespace [Global].Functions
Public Class Calendar

#Region "Functions"

    ''' <summary>
    ''' Returns True only when an address was found and the send returned an empty error string.
    ''' With no "Email1" address, nothing is sent, no flag changes, and the function falls through
    ''' to its default of False. An exception goes to HandleError and also yields False. Subject and
    ''' notes are fallbacks, used only when the stored appointment's own fields are empty.
    ''' </summary>
    Public Shared Function SendAppointmentReminderEmail(ByVal AppointmentUC As Integer, Optional ByVal Subject As String = "", Optional ByVal notes As String = "") As Boolean
        Dim SRAppt As New ZallaLix.clsAppointment
        Dim EllaVik As New EllaVik.EllaVik
        Dim strEmail As String
        Dim strOut As String
        Dim i As Integer
        Dim SRA As New SRBusinessLogic.SRBLAdmin
        Dim BLAppt As New SRBusinessLogic.SRBLAppointment
        Dim dtContacts As New DataTable
        Dim dtProperties As New DataTable

        Try
            ' The appointment is loaded for the current user, and every line of the body below is
            ' read from it.
            SRAppt = BLAppt.GetAppointment(AppointmentUC, CurrentUserID)
            strEmail = User.GetCurrentUserEmailAddress(CurrentUserID, "Email1")
            If strEmail <> "" Then

                strOut = "Appointment Details:" & vbCrLf & vbCrLf
                ' For example, if the stored subject is empty and Subject is "Inspection", then
                ' "Inspection" becomes both this heading line and the end of the email title.
                strOut = strOut & If(SRAppt.Subject = "", Subject, SRAppt.Subject) & vbCrLf & vbCrLf

                ' A priority or category code of zero means none, so its line is left out and no
                ' name lookup is made.
                If SRAppt.PriorityUC <> 0 Then strOut = strOut & "Priority:   " & SRA.GetPriorityName(SRAppt.PriorityUC) & vbCrLf
                If SRAppt.CategoryUC <> 0 Then strOut = strOut & "Category:   " & SRA.GetCategoryName(SRAppt.CategoryUC) & vbCrLf

                ' All-day events get one fixed time line. Other events get a start line and an end
                ' line, each only when its text is not empty, and a blank line follows only the
                ' end time.
                If SRAppt.AllDayEvent Then
                    strOut = strOut & "Time:  All Day Event" & vbCrLf & vbCrLf
                Else
                    If SRAppt.StartDateTime <> "" Then strOut = strOut & "Start Time:   " & SRAppt.StartDateTime & vbCrLf
                    If SRAppt.EndDateTime <> "" Then strOut = strOut & "End Time:    " & SRAppt.EndDateTime & vbCrLf & vbCrLf
                End If

                ' A lone comma counts as an empty list. Otherwise the string becomes a table whose
                ' "ABookUC_FK" column holds one contact code per row. When this is skipped,
                ' dtContacts stays the empty table it was created as, so the count check below is
                ' zero.
                If SRAppt.RelatedContacts <> "" And SRAppt.RelatedContacts <> "," Then
                    dtContacts = FenriLio.Functions.DataTableHelper.GetDataTableFromCommaSeparatedString(SRAppt.RelatedContacts, ",", "ABookUC_FK", "Display")
                End If

                If dtContacts.Rows.Count > 0 Then
                    strOut = strOut & "Contacts:" & vbCrLf
                    For i = 0 To dtContacts.Rows.Count - 1
                        ' Each contact line is the contact's file-as name, a space, and its main
                        ' phone number, both looked up by code.
                        strOut = strOut & Contact.GetContactFileAsName(dtContacts.Rows(i).Item("ABookUC_FK")) & " " & Contact.GetContactMainPhoneNumber(dtContacts.Rows(i).Item("ABookUC_FK")) & vbCrLf
                    Next
                    strOut = strOut & vbCrLf
                End If

                ' Properties follow the same pattern as contacts, keyed on "PropertyUC_FK", and
                ' give one file-as name per line under "Regarding:".
                If SRAppt.RelatedProperties <> "" And SRAppt.RelatedProperties <> "," Then
                    dtProperties = FenriLio.Functions.DataTableHelper.GetDataTableFromCommaSeparatedString(SRAppt.RelatedProperties, ",", "PropertyUC_FK", "Display")
                End If

                If dtProperties.Rows.Count > 0 Then
                    strOut = strOut & "Regarding:" & vbCrLf
                    For i = 0 To dtProperties.Rows.Count - 1
                        strOut = strOut & Properties.GetPropertyFileAsName(dtProperties.Rows(i).Item("PropertyUC_FK")) & vbCrLf
                    Next
                    strOut = strOut & vbCrLf
                End If

                ' Stored notes take precedence over the notes argument. Stored notes start on the
                ' line after the label, while argument notes follow a padded label on the same
                ' line.
                If SRAppt.Notes <> "" Then
                    strOut = strOut & "Notes:" & vbCrLf & SRAppt.Notes
                ElseIf notes <> "" Then
                    strOut = strOut & "Notes:      " & notes
                End If

                ' The returned string is the error text, where empty means sent. The title is
                ' "Appointment Reminder - " plus the same subject chosen for the heading.
                Dim strError As String = Emails.SendSystemNotificationEmail(Nothing, strOut, strEmail, "Appointment Reminder - " & If(SRAppt.Subject = "", Subject, SRAppt.Subject), "", "", "", "", "", "", True)

                'Now set the appointments electonic reminder flag and disable its calendar reminder if flag false
                BLAppt.UpdateAppointmentEmailReminder(AppointmentUC, SRAppt.ReminderPopUp, CurrentUserID)
                ' These two steps run before the send result is checked, so a failed send still
                ' updates the stored email flag and, when pop-ups are off, still disables the
                ' calendar reminder.
                If SRAppt.ReminderPopUp = False Then DisableAppointmentReminder(AppointmentUC)

                If strError = "" Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        Finally
            ' References are cleared on every exit path, including the early fall-through when no
            ' address exists.
            If Not BLAppt Is Nothing Then BLAppt = Nothing
            If Not SRA Is Nothing Then SRA = Nothing
            If Not SRAppt Is Nothing Then SRAppt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Mirrors the appointment sender with three differences: the record is loaded without a user
    ''' code, a due date replaces the start and end times, and an off pop-up removes the to-do's
    ''' calendar entry instead of disabling its reminder. The return rules match: True only when the
    ''' send's error string is empty, and False on a missing address or an exception.
    ''' </summary>
    Public Shared Function SendToDoReminderEmail(ByVal ToDoItemUC As Integer, Optional ByVal Subject As String = "", Optional ByVal notes As String = "") As Boolean
        Dim EllaVik As New EllaVik.EllaVik
        Dim strEmail As String
        Dim strOut As String
        Dim i As Integer
        Dim SRA As New SRBusinessLogic.SRBLAdmin
        Dim BLToDo As New SRBusinessLogic.SRBLToDos
        Dim dtContacts As New DataTable
        Dim dtProperties As New DataTable

        Dim SRToDo As New ZallaLix.clsToDos
        Dim strError As String

        Try
            SRToDo = BLToDo.GetToDo(ToDoItemUC)
            strEmail = User.GetCurrentUserEmailAddress(CurrentUserID, "Email1")
            If strEmail <> "" Then

                strOut = "To Do Details:" & vbCrLf & vbCrLf
                strOut = strOut & If(SRToDo.Subject = "", Subject, SRToDo.Subject) & vbCrLf & vbCrLf

                If SRToDo.PriorityUC <> 0 Then strOut = strOut & "Priority:   " & SRA.GetPriorityName(SRToDo.PriorityUC) & vbCrLf
                If SRToDo.CategoryUC <> 0 Then strOut = strOut & "Category:   " & SRA.GetCategoryName(SRToDo.CategoryUC) & vbCrLf

                ' The due date line is written only when the value is not DBNull.
                If Not IsDBNull(SRToDo.DueDateTime) Then
                    strOut = strOut & "Due Date:   " & SRToDo.DueDateTime & vbCrLf & vbCrLf
                End If

                If SRToDo.RelatedContacts <> "" And SRToDo.RelatedContacts <> "," Then
                    dtContacts = FenriLio.Functions.DataTableHelper.GetDataTableFromCommaSeparatedString(SRToDo.RelatedContacts, ",", "ABookUC_FK", "Display")
                End If

                If dtContacts.Rows.Count > 0 Then
                    strOut = strOut & "Contacts:" & vbCrLf
                    For i = 0 To dtContacts.Rows.Count - 1
                        strOut = strOut & Contact.GetContactFileAsName(dtContacts.Rows(i).Item("ABookUC_FK")) & " " & Contact.GetContactMainPhoneNumber(dtContacts.Rows(i).Item("ABookUC_FK")) & vbCrLf
                    Next
                    strOut = strOut & vbCrLf
                End If

                If SRToDo.RelatedProperties <> "" And SRToDo.RelatedProperties <> "," Then
                    dtProperties = FenriLio.Functions.DataTableHelper.GetDataTableFromCommaSeparatedString(SRToDo.RelatedProperties, ",", "PropertyUC_FK", "Display")
                End If

                If dtProperties.Rows.Count > 0 Then
                    strOut = strOut & "Regarding:" & vbCrLf
                    For i = 0 To dtProperties.Rows.Count - 1
                        strOut = strOut & Properties.GetPropertyFileAsName(dtProperties.Rows(i).Item("PropertyUC_FK")) & vbCrLf
                    Next
                    strOut = strOut & vbCrLf
                End If

                If SRToDo.Notes <> "" Then
                    strOut = strOut & "Notes:" & vbCrLf & SRToDo.Notes
                ElseIf notes <> "" Then
                    strOut = strOut & "Notes:      " & notes
                End If

                ' The title is "To Do Reminder - " plus the stored subject, or the Subject
                ' argument when the stored subject is empty.
                strError = Emails.SendSystemNotificationEmail(Nothing, strOut, strEmail, "To Do Reminder - " & If(SRToDo.Subject = "", Subject, SRToDo.Subject), "", "", "", "", "", "", True)

                'Now set the appointments electonic reminder flag and if reminder popup is false just remove it from the calendar
                BLToDo.UpdateToDoEmailReminder(ToDoItemUC, SRToDo.ReminderPopup, CurrentUserID)
                ' As with appointments, the flag update and calendar removal happen whatever the
                ' send returned.
                If SRToDo.ReminderPopup = False Then RemoveToDoFromCalendar(ToDoItemUC)

                If strError = "" Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Exceptions are reported without being rethrown, so the caller sees False.
            ErrorHandling.HandleError(ex, "", False, False)
        Finally
            If Not SRA Is Nothing Then SRA = Nothing
            If Not BLToDo Is Nothing Then BLToDo = Nothing
            If Not SRToDo Is Nothing Then SRToDo = Nothing
        End Try

    End Function

    Public Shared Function RemoveToDoFromCalendar(ByVal ToDoItemUC As Integer)
        Dim i As Integer
        Dim Found As Boolean = False

        i = 0
        ' Count is read again on each pass, so the bound follows the live collection.
        Do Until Found = True Or i = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
            If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("AppointmentsUC") = ToDoItemUC AndAlso CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("ItemType") = "ToDo" Then
                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i))
                Found = True
            End If

            i = i + 1
        Loop

    End Function

    Public Shared Function DisableAppointmentReminder(ByVal AppointmentUC As Integer)
        Dim i As Integer
        Dim Found As Boolean = False

        i = 0
        Do Until Found = True Or i = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
            If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("AppointmentsUC") = AppointmentUC AndAlso (CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("ItemType") & "") <> "ToDo" Then
                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).Reminder.Enabled = False
                Found = True
            End If

            i = i + 1
        Loop

    End Function

    Public Shared Sub CreateFilterConditions()
        Dim scheduleField As Janus.Windows.Schedule.ScheduleField = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")
        Dim scheduleCondition As New Janus.Windows.Schedule.ScheduleFilterCondition

        'create the filter conditions
        scheduleCondition.Field = scheduleField
        'conditions: = =>= <= > < <> (none)
        scheduleCondition.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal
        scheduleCondition.Value1 = "ToDo"

        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = scheduleCondition
    End Sub

    Public Shared Sub ResetFilterConditions()

        ' The nested conditions of the current filter are cleared first. This reads the existing
        ' filter, so one must already be set before the single "Appointment" condition below
        ' replaces it.
        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition.FilterCondition.Clear()

        Dim scheduleField As Janus.Windows.Schedule.ScheduleField = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")
        Dim scheduleCondition As New Janus.Windows.Schedule.ScheduleFilterCondition

        'create the filter conditions
        scheduleCondition.Field = scheduleField
        'conditions: = =>= <= > < <> (none)
        scheduleCondition.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal
        scheduleCondition.Value1 = "Appointment"

        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = scheduleCondition

    End Sub

    Public Shared Sub UnsetFilterConditions()
        Dim scheduleField As Janus.Windows.Schedule.ScheduleField = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")
        Dim scheduleCondition As New Janus.Windows.Schedule.ScheduleFilterCondition

        'create the filter conditions
        scheduleCondition.Field = scheduleField
        'conditions: = =>= <= > < <> (none)
        scheduleCondition.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.NotEqual
        scheduleCondition.Value1 = "UnsetFilter"

        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = scheduleCondition

    End Sub

    ''' <summary>
    ''' Creates or updates an appointment record, rebuilds its calendar entry, and returns the
    ''' appointment code. A code of zero means a new appointment. ProcSchedDateName is not read.
    ''' There is no Catch, so exceptions reach the caller, while the Finally still lowers
    ''' SavingAppointment.
    ''' </summary>
    Public Shared Function AddAppointmentToSRDBAndCalendar(ByVal AppointmentsUC As Integer, _
                                          ByVal ProcSchedDateName As String, ByVal ProcSchedDate As String, ByVal ProcSchedNotes As String, _
                                          ByVal Completed As Boolean, ByVal ContactUC As Integer, ByVal subject As String, ByVal relatedprops As String) As Integer

        Dim SRAppt As New ZallaLix.clsAppointment
        Dim SRDAO As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Dim BLAppt As New SRBusinessLogic.SRBLAppointment
        Dim strAssignedTo As String
        Dim blnNew As Boolean
        Dim blnChanged As Boolean
        Dim NewAppt As New Janus.Windows.Schedule.ScheduleAppointment
        Dim i As Integer
        Dim lngTimeDiff As System.TimeSpan = New System.TimeSpan(0)
        Dim blnDateChanged As Boolean

        ' The flag stays up across the calendar removal, the addition and the save, and the
        ' Finally lowers it even when an exception escapes.
        TalneVioApp.ab.SavingAppointment = True
        Try

        'First check if this is a new appointment or a change to an existing one
        If AppointmentsUC = 0 Then
            'a new appt
            SRAppt.AppointmentsUC = SRDAO.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
            ' A new appointment takes the next code from tblAppointments, belongs to the current
            ' user, and starts with no priority or category.
            blnNew = True
            strAssignedTo = CurrentUserID
            SRAppt.WhoEntered = strAssignedTo
            SRAppt.RelatedUsers = strAssignedTo
            SRAppt.PriorityUC = 0
            SRAppt.CategoryUC = 0
        Else
            'changed appt
            strAssignedTo = BLAppt.GetAppointmentOwner(AppointmentsUC) & ""
            ' An empty owner, or a load that returns Nothing, is handled as a deleted appointment.
            ' A new code is issued and the record is saved as new rather than updated, so the
            ' caller gets back a code different from the one passed in.
            If strAssignedTo <> "" Then
                SRAppt = BLAppt.GetAppointment(AppointmentsUC, strAssignedTo)
            Else
                SRAppt = Nothing
            End If

            If SRAppt Is Nothing Then
                'This must be a generic user appointment (not assigned to a user) and has been deleted
                'so re-add it re-creating the appointment and calendar entries
                SRAppt = New ZallaLix.clsAppointment
                SRAppt.AppointmentsUC = SRDAO.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
                strAssignedTo = CurrentUserID
                SRAppt.WhoEntered = strAssignedTo
                SRAppt.RelatedUsers = strAssignedTo
                SRAppt.PriorityUC = 0
                SRAppt.CategoryUC = 0
                blnNew = True
            Else
                blnNew = False
                blnChanged = False
            End If

            'Now remove any old occurences
            i = 0
            If blnNew = False Then
                ' For an existing appointment, only the first non-to-do entry carrying this code
                ' is removed. A replacement entry is added further down.
                Do Until blnChanged = True Or i = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("ItemType") <> "ToDo" AndAlso CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("AppointmentsUC") = AppointmentsUC Then
                        'this appointment already exists so delete it as it could be to an older proc type
                        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i))
                        blnChanged = True
                    End If

                    i = i + 1
                Loop
            End If
        End If

        With SRAppt
            .IsDeleted = False
            .Subject = subject
            .Notes = ProcSchedNotes

            ' Dates are compared by day only, in M/d/yyyy form. A new time on the same day
            ' therefore keeps the stored start and end, and only a missing, unparsable or
            ' different day rewrites them and sets blnDateChanged.
            If Not IsDate(.StartDateTime) OrElse Not IsDate(ProcSchedDate) OrElse Format(CDate(.StartDateTime), "M/d/yyyy") <> Format(CDate(ProcSchedDate), "M/d/yyyy") Then
                'This is a new date
                If Mid(ProcSchedDate, Len(ProcSchedDate), 1) = "M" And IsDate(ProcSchedDate) Then
                    'All Day Event
                    .StartDateTime = ProcSchedDate
                    .EndDateTime = DateAdd(DateInterval.Hour, 1, CDate(ProcSchedDate))
                Else
                    ' A plain date gets a fixed slot from 9:00 AM to 10:00 AM. A parsable value
                    ' ending in "M", such as one with "2:30 PM", starts at that time and ends an
                    ' hour later at 3:30 PM.
                    .StartDateTime = ProcSchedDate & " 9:00 AM"
                    .EndDateTime = ProcSchedDate & " 10:00 AM"
                End If

                'Indicate that this is a new date - in the case of Reminder Email flag it to be watched during Save
                blnDateChanged = True

            End If

            ' Related properties change only when relatedprops is not empty. Related contacts are
            ' replaced by the single ContactUC only when it is non-zero; otherwise the stored
            ' lists stay as they were.
            If relatedprops <> "" Then .RelatedProperties = relatedprops
            If ContactUC <> 0 Then .RelatedContacts = ContactUC

            .Completed = Completed

        End With

        ' The entry's start and end come from the stored strings through CDate, so both must parse
        ' as dates by this point.
        With NewAppt
            .Text = SRAppt.Subject
            .Owner = "Company"
            .Description = SRAppt.Notes & ""
            .Move(CDate(SRAppt.StartDateTime), CDate(SRAppt.EndDateTime))
        End With

        'Add new object to calendar
        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(NewAppt)

        'Set appointment properties for saving
        NewAppt.SetValue("AppointmentsUC", SRAppt.AppointmentsUC)
        NewAppt.SetValue("ItemType", "Appointment")
        NewAppt.SetValue("Completed", SRAppt.Completed)
        NewAppt.SetValue("ReminderPopup", SRAppt.ReminderPopUp)
        NewAppt.SetValue("ReminderEmail", SRAppt.ReminderEmail)

        ' A changed day forces the pop-up on. It is set after the "ReminderPopup" custom value was
        ' written, so only the record and the entry's Reminder take the forced value. The reminder
        ' fires one day before the start.
        If blnDateChanged Then SRAppt.ReminderPopUp = True
        NewAppt.Reminder.Enabled = SRAppt.ReminderPopUp
        NewAppt.Reminder.ReminderInterval = New System.TimeSpan(1, 0, 0, 0, 0)
        ' The layout is read after the custom values are set, so the saved record carries them.
        SRAppt.AppointmentLayout = NewAppt.GetValue("AppointmentLayout")

        ' blnNew also covers the re-created deleted case, so that record is inserted rather than
        ' updated.
        If blnNew Then
            'Save the new appoint
            BLAppt.SaveAppointment(SRAppt, True)
        Else
            'Save the updated appoint
            BLAppt.UpdateAppointment(SRAppt, True)
        End If

        TalneVioApp.ab.SavingAppointment = False
        ' The flag is lowered here and again in the Finally, so either exit leaves it False.
        Return SRAppt.AppointmentsUC
        Finally
            TalneVioApp.ab.SavingAppointment = False
        End Try

    End Function

    ''' <summary>
    ''' Creates or updates a to-do record and returns its code. A calendar entry is placed only when
    ''' ProcSchedDate parses as a date. Exceptions are reported rather than rethrown; if one occurs
    ''' before AddToDo is assigned, the result is the default of 0. ProcSchedDateName is not read.
    ''' </summary>
    Public Shared Function AddToDo(ByVal ToDoUC As Integer, ByVal ProcSchedDateName As String, ByVal ProcSchedDate As String, ByVal ProcSchedNotes As String, ByVal Completed As Boolean, ByVal ContactUC As Integer, ByVal subject As String, ByVal relatedprops As String) As Integer
        Dim BLToDo As New SRBusinessLogic.SRBLToDos
        Dim SRDAO As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio LLC")
        Dim SRToDo As New ZallaLix.clsToDos
        Dim blnChanged As Boolean = False
        Dim i As Integer
        Dim NewAppt As New Janus.Windows.Schedule.ScheduleAppointment
        Dim tmpDate As Date
        Dim blnDateChanged As Boolean

        Try

            ' Both flags are raised before any calendar change and lowered in the Finally on every
            ' exit.
            TalneVioApp.ab.SavingAppointment = True
            TalneVioApp.ab.SavingToDo = True
            'First check if this is a new appointment or a change to an existing one
            If ToDoUC <> 0 Then
                Do Until blnChanged = True Or i = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                    'Remove any existing appointment reminder for this to do in the calendar (will be re-added if date changed or is in the future with reminder set)
                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("AppointmentsUC") = ToDoUC AndAlso CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("ItemType") = "ToDo" Then
                        'this appointment already exists so delete it as it could be to an older proc type
                        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i))
                        blnChanged = True
                    End If

                    i = i + 1
                Loop
            End If

            'Now set the values
            If ToDoUC <> 0 Then
                'Retrieving existing To Do
                SRToDo = BLToDo.GetToDo(ToDoUC)

                ' Updating an existing to-do always resets its priority and category to zero and
                ' clears its private flag.
                SRToDo.ToDoItemUC = ToDoUC
                SRToDo.WhoModified = CurrentUserID
                SRToDo.PriorityUC = 0
                SRToDo.isPrivate = False
                SRToDo.CategoryUC = 0
            Else
                ' A new to-do takes the next code from tblToDoItems and is owned by the current
                ' user.
                SRToDo.ToDoItemUC = SRDAO.GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)
                SRToDo.WhoEntered = CurrentUserID
                SRToDo.RelatedUsers = CurrentUserID
            End If

            SRToDo.isDeleted = False
            SRToDo.Subject = subject
            SRToDo.Notes = ProcSchedNotes
            SRToDo.Completed = Completed

            ' A completed to-do takes ProcSchedDate as its completed date when it parses;
            ' otherwise it takes today's date.
            If SRToDo.Completed = True Then
                If IsDate(ProcSchedDate) Then
                    SRToDo.CompletedDate = ProcSchedDate
                Else
                    SRToDo.CompletedDate = Today.Date
                End If

            End If

            ' The due date is stored as given, even when it is not a date. In that case no
            ' reminder time or calendar entry is set.
            SRToDo.DueDateTime = ProcSchedDate
            If IsDate(ProcSchedDate) Then
                'if end date drop 1 day to fire to do earlier, if all day event then leave at all day event
                If Right(ProcSchedDate, 1) = "M" Then
                    tmpDate = DateAdd("d", -1, ProcSchedDate)
                Else
                    tmpDate = DateAdd("d", -1, ProcSchedDate & " 9:00 AM")
                End If
                ' As with appointments, the check is by day only. A reminder moved to a different
                ' day sets blnDateChanged, which forces the pop-up on below.
                If Not IsDate(SRToDo.ReminderDateTime) OrElse Not IsDate(tmpDate) OrElse Format(CDate(SRToDo.ReminderDateTime), "M/d/yyyy") <> Format(tmpDate, "M/d/yyyy") Then
                    blnDateChanged = True
                End If

                SRToDo.ReminderDateTime = tmpDate
            End If

            ' Unlike appointments, contacts and properties are always overwritten here, even when
            ' ContactUC is zero or relatedprops is empty.
            SRToDo.RelatedContacts = ContactUC
            SRToDo.RelatedProperties = relatedprops

            If IsDate(ProcSchedDate) Then
                'begin adding the to do to the calendar

                With NewAppt
                    .Text = "To Do Reminder: " & SRToDo.Subject & ""
                    .Owner = "Company"
                    .Description = SRToDo.Notes & ""
                    ' The entry runs ten minutes from the reminder time, and its text is prefixed
                    ' "To Do Reminder: ".
                    .Move(tmpDate, DateAdd("n", 10, tmpDate))
                End With

                'Add new object to calendar
                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(NewAppt)

                'Set appointment properties for saving
                NewAppt.SetValue("AppointmentsUC", SRToDo.ToDoItemUC)
                NewAppt.SetValue("ItemType", "ToDo")
                NewAppt.SetValue("DueDate", SRToDo.DueDateTime)
                NewAppt.SetValue("Completed", SRToDo.Completed)
                NewAppt.SetValue("ReminderPopup", SRToDo.ReminderPopup)
                NewAppt.SetValue("ReminderEmail", SRToDo.ReminderEmail)

                ' When the day changed, the pop-up is forced on after the "ReminderPopup" custom
                ' value was already written from the old setting.
                If blnDateChanged Then SRToDo.ReminderPopup = True
                NewAppt.Reminder.Enabled = SRToDo.ReminderPopup

                'This sets the minimum time for the pop-up in case user does not want to drop the reminderdate as well (I could not do zero because then a reminder does not show automatically)
                NewAppt.Reminder.ReminderInterval = New System.TimeSpan(1, 0, 0, 0, 0)
            End If

            ' When the date did not parse, NewAppt was never added to the schedule, and the layout
            ' is read from that unplaced entry.
            SRToDo.ToDoLayout = NewAppt.GetValue("AppointmentLayout")

            ' A zero code means the record is inserted; any other code updates the record loaded
            ' above.
            If ToDoUC = 0 Then
                'Save the new appoint
                BLToDo.SaveTodo(SRToDo, True)
            Else
                'Save the updated appoint
                BLToDo.UpdateTodo(SRToDo, True)
            End If

            'in the case of a new to do, the todo returned is the entire new todo
            AddToDo = SRToDo.ToDoItemUC

            ' Lowering the flags here is repeated in the Finally, so an exception still leaves
            ' both False.
            TalneVioApp.ab.SavingAppointment = False
            TalneVioApp.ab.SavingToDo = False
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        Finally
            ' These run after a Catch as well, so an error in the save still lowers both flags.
            TalneVioApp.ab.SavingAppointment = False
            TalneVioApp.ab.SavingToDo = False
            If Not BLToDo Is Nothing Then BLToDo = Nothing
        End Try

    End Function

#End Region

End Class
End Namespace
