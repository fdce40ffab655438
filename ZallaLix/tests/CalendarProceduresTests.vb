' Exercises the appointment, to-do, category-map and deal-schedule data classes against the
' installed database. The constructor points the settings at that database through the contact
' tests' helper and sets the software level before any data class is created; xUnit builds a new
' instance for each test, so both happen before every test. Fixture users are inserted directly
' into tblUserSecurity with random ids, and row keys come from GetNextUniqueCode on the same table
' and column the saved row uses. Each test then runs a save, read back, change, flag and delete
' sequence, asserting after every step.
Imports Xunit
Imports ZallaLix

''' <summary>
''' The calendar procedures of the installed database, through the ZallaLix classes that call them:
''' appointments and to-dos with their related contacts, properties and users, their per-user
''' layouts, reminders and Outlook flags, the Outlook category map and deal processing schedules.
''' </summary>
Public Class CalendarProceduresTests
    ''' <summary>
    ''' Company and application pair handed to each data class constructor here;
    ''' ContactProceduresTests uses the same values.
    ''' </summary>
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    Public Sub New()
        ContactProceduresTests.UseInstalledDatabase()
        ' Set to ePro on every test instance; the contact tests' constructor sets only the
        ' database and team settings.
        clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.ePro
    End Sub

    ''' <summary>A program user as the user form leaves it (fixture, written with SQL).</summary>
    Private Shared Function NewUser() As String
        ' A GUID formatted with "N" is 32 hex digits with no hyphens, so this gives an
        ' 11-character id, "u" plus 10 digits, that differs on each call and keeps each test's
        ' users apart.
        Dim id As String = "u" & Guid.NewGuid.ToString("N").Substring(0, 10)
        ' Only UserID and Deleted are written; the id reaches the SQL as parameter @p0.
        ContactProceduresTests.RunSql("INSERT INTO tblUserSecurity (UserID, Deleted) VALUES (@p0, 0)", id)
        Return id
    End Function

    ''' <summary>
    ''' CInt narrows the base class's next code and throws if it exceeds Integer range; callers
    ''' assign the result as the new row's key before saving.
    ''' </summary>
    Private Shared Function NextCode(ByVal table As String, ByVal column As String) As Integer
        Return CInt((New SYSATRABase(Company, App)).GetNextUniqueCode(table, column))
    End Function

    <Fact>
    Public Sub AppointmentIsSavedReadChangedPerUserAndDeleted()
        ' The owner enters the appointment and the other user is only related, so the per-user
        ' checks can show one user's change not reaching the other.
        Dim owner As String = NewUser()
        Dim other As String = NewUser()
        Dim contact As Long = ContactProceduresTests.NewContact("Visitor, Vi")
        Dim da As New SYSATRAAppointment(Company, App)
        Dim appt As New clsAppointment
        appt.AppointmentsUC = NextCode("tblAppointments", "AppointmentsUC")
        appt.StartDateTime = "2026-12-20 10:00"
        appt.EndDateTime = "2026-12-20 11:00"
        appt.Subject = "Showing"
        appt.WhoEntered = owner
        appt.AppointmentLayout = "shared layout"
        appt.ReminderPopUp = True
        ' Related lists travel as comma-separated code strings and must read back as the same
        ' text, e.g. "41,42".
        appt.RelatedContacts = CStr(contact)
        appt.RelatedProperties = "41,42"
        appt.RelatedUsers = owner & "," & other
        da.SaveAppointment(appt, True)

        Dim back As clsAppointment = da.GetAppointment(appt.AppointmentsUC, owner)
        Assert.Equal("Showing", back.Subject)
        Assert.Equal(CStr(contact), back.RelatedContacts)
        Assert.Equal("41,42", back.RelatedProperties)
        Assert.Equal(owner & "," & other, back.RelatedUsers)
        Assert.Equal(owner, da.GetAppointmentOwner(appt.AppointmentsUC))
        ' A code 100000 above the saved one names no appointment, and GetAppointment returns
        ' Nothing for it rather than throwing.
        Assert.Null(da.GetAppointment(appt.AppointmentsUC + 100000, owner))

        ' A user's own layout and dismissed reminder stay the user's; the other user keeps the shared ones.
        da.UpdateAppointmentDismissReminder(appt.AppointmentsUC, other, "my layout")
        ' Each assert makes a fresh GetAppointment call, so the checks see stored values, not an
        ' object changed in memory.
        Assert.Equal("my layout", da.GetAppointment(appt.AppointmentsUC, other).AppointmentLayout)
        Assert.False(da.GetAppointment(appt.AppointmentsUC, other).ReminderPopUp)
        Assert.Equal("shared layout", da.GetAppointment(appt.AppointmentsUC, owner).AppointmentLayout)
        Assert.True(da.GetAppointment(appt.AppointmentsUC, owner).ReminderPopUp)

        ' Changed with fewer relateds: the ones left out go.
        back.Subject = "Second showing"
        back.WhoModified = owner
        ' Property 41 and the other user are dropped here; the reads below expect just "42" and
        ' the owner.
        back.RelatedProperties = "42"
        back.RelatedUsers = owner
        da.UpdateAppointment(back, True)
        back = da.GetAppointment(appt.AppointmentsUC, owner)
        Assert.Equal("Second showing", back.Subject)
        Assert.Equal("42", back.RelatedProperties)
        Assert.Equal(owner, back.RelatedUsers)

        ' Both flags are set for this one code; the argument-less UpdateAppointmentsSynchFlag then
        ' clears the synch flag, checked here for this appointment only.
        da.UpdateAppointmentSynchFlag(appt.AppointmentsUC)
        da.UpdateAppointmentSavedInOutlookFlag(appt.AppointmentsUC)
        Assert.True(da.IsAppointmentSynched(appt.AppointmentsUC))
        Assert.True(da.IsAppointmentSavedInOutlook(appt.AppointmentsUC))
        da.UpdateAppointmentsSynchFlag()
        Assert.False(da.IsAppointmentSynched(appt.AppointmentsUC))

        ' After DeleteAppointment the code still answers IsAppointmentDeleted as True, while its
        ' related contacts read back as an empty string and the list no longer holds it.
        da.DeleteAppointment(appt.AppointmentsUC, owner)
        Assert.True(da.IsAppointmentDeleted(appt.AppointmentsUC))
        Assert.Equal("", da.GetAppointmentRelatedContacts(appt.AppointmentsUC))
        Assert.DoesNotContain(da.GetAppointmentList().Tables(0).Select(), Function(r) CInt(r("AppointmentsUC")) = appt.AppointmentsUC)
    End Sub

    <Fact>
    Public Sub ToDoIsSavedListedCompletedAndDeleted()
        Dim user As String = NewUser()
        Dim da As New SYSATRAToDo(Company, App)
        Dim todo As New clsToDos
        todo.ToDoItemUC = NextCode("tblToDoItems", "ToDoItemUC")
        todo.Subject = "Call the lender"
        ' The priority row is inserted first and its SCOPE_IDENTITY value becomes PriorityUC, so
        ' the overdue list can show the name "High".
        todo.PriorityUC = CInt(ContactProceduresTests.RunSql("INSERT INTO tblPriorities (Priority, PriorityOrder) VALUES ('High', '1'); SELECT SCOPE_IDENTITY()"))
        ' Due three days before today and not completed, so the list call whose fourth flag is
        ' True, the overdue one, finds it.
        todo.DueDateTime = Today.AddDays(-3).ToString("yyyy-MM-dd")
        todo.CompletedDate = ""
        todo.ReminderDateTime = ""
        todo.ReminderEmail = True
        todo.WhoEntered = user
        todo.RelatedProperties = "7"
        todo.RelatedUsers = user
        da.SaveToDo(todo, True)

        Dim back As clsToDos = da.GetToDo(todo.ToDoItemUC)
        Assert.Equal("Call the lender", back.Subject)
        Assert.Equal("7", back.RelatedProperties)
        Assert.Equal(user, back.RelatedUsers)
        Assert.True(da.IsToDoReminderEnabled(todo.ToDoItemUC, user))
        ' Select filters on the code and (0) takes the first match, so this throws if the overdue
        ' list misses the to-do.
        Assert.Equal("High", da.GetToDoList(user, False, False, True, False).Tables(0).Select("ToDoItemUC = " & todo.ToDoItemUC)(0)("Priority"))
        ' With only the third flag set the to-do is not listed, and a fresh user who is not among
        ' its related users does not see it at all.
        Assert.False(Listed(da.GetToDoList(user, False, True, False, False), todo.ToDoItemUC))
        Assert.False(Listed(da.GetToDoList(NewUser(), False, False, False, False), todo.ToDoItemUC))

        ' Completed: no longer overdue, listed as completed; the reminder goes off for this user.
        back.Completed = True
        back.CompletedDate = Today.ToString("yyyy-MM-dd")
        back.WhoModified = user
        da.UpdateToDo(back, True)
        Assert.True(da.GetToDo(todo.ToDoItemUC).Completed)
        Assert.False(Listed(da.GetToDoList(user, False, False, True, False), todo.ToDoItemUC))
        ' Once completed, the first flag lists it and the overdue flag no longer does.
        Assert.True(Listed(da.GetToDoList(user, True, False, False, False), todo.ToDoItemUC))
        ' This UpdateToDo overload takes the code, a layout, a flag and the user; after it is
        ' called with True, the reminder for this user reads as off.
        da.UpdateToDo(todo.ToDoItemUC, "layout", True, user)
        Assert.False(da.IsToDoReminderEnabled(todo.ToDoItemUC, user))

        ' To-do flags are kept per user, unlike the appointment flags: each set and check takes
        ' the user id.
        da.UpdateToDoSyncFlag(todo.ToDoItemUC, user)
        da.UpdateToDoSavedInOutlookFlag(todo.ToDoItemUC, user)
        Assert.True(da.IsToDoSynched(todo.ToDoItemUC, user))
        Assert.True(da.IsToDoSavedInOutlook(todo.ToDoItemUC, user))
        da.UpdateToDosSynchFlag(user)
        Assert.False(da.IsToDoSynched(todo.ToDoItemUC, user))

        ' A deleted to-do leaves the plain list and shows only when the last flag is True.
        da.DeleteToDo(todo.ToDoItemUC, user)
        Assert.True(da.IsToDoDeleted(todo.ToDoItemUC))
        Assert.False(Listed(da.GetToDoList(user, False, False, False, False), todo.ToDoItemUC))
        Assert.True(Listed(da.GetToDoList(user, False, False, False, True), todo.ToDoItemUC))
    End Sub

    ''' <summary>
    ''' Looks only in the table named usp_GetToDoList_ByUser; if the set has no table by that name,
    ''' Tables returns Nothing and Select fails with a null reference.
    ''' </summary>
    Private Shared Function Listed(ByVal list As DataSet, ByVal uc As Integer) As Boolean
        Return list.Tables("usp_GetToDoList_ByUser").Select("ToDoItemUC = " & uc).Length > 0
    End Function

    <Fact>
    Public Sub OutlookCategoryMapGivesAContactsCategory()
        Dim user As String = NewUser()
        Dim contact As Long = ContactProceduresTests.NewContact("Mapped, Mo")
        Dim da As New SYSATRAOutlookCategories(Company, App)
        Dim map As New clsOutlookMap
        map.UserID = user
        Dim field As New clsOutlookFieldMap
        ' SRField matches the TESTBUY entry type that NewContact gives every contact, so this
        ' contact's category maps to "Buyers".
        field.SRField = "TESTBUY"
        field.OutlookField = "Buyers"
        map.AddMappedCategory(field)
        ' A fresh user has no map until the save.
        Assert.False(da.DoesMapExist(user))
        da.SaveOutlookCategoriesMap(map)
        Assert.True(da.DoesMapExist(user))
        Assert.Equal("Buyers", da.GetOutlookCategoryFromSimpleCategory(user, CInt(contact)))
        ' A user with no map gets an empty string, not Nothing.
        Assert.Equal("", da.GetOutlookCategoryFromSimpleCategory(NewUser(), CInt(contact)))
    End Sub

    <Fact>
    Public Sub DealScheduleIsSavedReadCompletedAndDeleted()
        Dim da As New SYSATRADealProcSchedule(Company, App)
        ' The next brokerage deal code serves as the record the schedules are saved under.
        Dim recordUC As Long = NextCode("tblDealBrokerage", "DealBrokerageUC")
        Dim col As New clsDealProcScheduleCollection
        For Each ev As String In New String() {"Inspection", "Closing"}
            Dim p As New clsDealProcSchedule
            p.DealProcScheduleEvent = ev
            ' IIf returns Object, so the value is converted back to the string date on assignment;
            ' Closing gets the later date.
            p.DealProcScheduleDate = IIf(ev = "Closing", "2027-02-01", "2027-01-10")
            p.MarkToSave = True
            col.Add(p)
        Next
        ' The deal type goes in as the number 2 here, and the rows are read back with
        ' eBrokerageDeal, so the two must agree; eLeasingDeal finds none.
        da.SaveDealProcScheduleCollection(recordUC, 2, col)

        Dim back As clsDealProcScheduleCollection = da.GetDealProcScheduleCollection(recordUC, FenriLio.Enums.eDealTypes.eBrokerageDeal)
        Assert.Equal(2, back.Count)
        ' The asserts expect the save order back: Inspection at index 0, Closing at index 1.
        Assert.Equal("Inspection", back(0).DealProcScheduleEvent)
        Assert.Equal(0, da.GetDealProcScheduleCollection(recordUC, FenriLio.Enums.eDealTypes.eLeasingDeal).Count)

        Dim uc As Integer = CInt(back(1).DealProcScheduleUC)
        da.MarkDealProcScheduleComplete(uc)
        ' Links the Closing schedule to appointment code 555, which reads back as the string
        ' "555".
        da.SaveDealProcScheduleAppointmentKeys(uc, 555)
        Dim one As clsDealProcSchedule = da.GetDealProcSchedule(uc)
        Assert.Equal("Closing", one.DealProcScheduleEvent)
        Assert.True(CBool(one.DealProcScheduleCompleted))
        Assert.Equal("555", one.DealProcScheduleApptUC_FK)

        ' Deletion is by record code and deal type, removing both schedules in one call.
        da.DeleteDealProcSchedule(recordUC, FenriLio.Enums.eDealTypes.eBrokerageDeal)
        Assert.Equal(0, da.GetDealProcScheduleCollection(recordUC, FenriLio.Enums.eDealTypes.eBrokerageDeal).Count)
    End Sub
End Class
