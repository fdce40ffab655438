Imports Janus.Windows.Schedule
Imports Microsoft.Office.Interop
Imports SRBusinessLogic
Imports SRBusinessLogic.Global.Functions
Imports FenriLio
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.ErrorHandling
Imports TalneVio.Global.Misc

' ReSharper disable once CheckNamespace
Namespace [Global].Functions
    ''' <summary>
    ''' Two-way sync between the app's to-dos and the default Outlook Tasks folder. Outlook tasks
    ''' are linked to app to-dos by the numeric TalneVioID user property.
    ''' </summary>
    Public Class OutlookToDos
        ''' <summary>
        ''' FinishedProcess is raised at the normal end of a run, and by GeneralErrorHandler when
        ''' the "operation aborted" error arrives; a run left through the cancel check does not
        ''' raise it.
        ''' </summary>
        Public Event FinishedProcess()
        Public Event InitializedDataTable(ByVal DataTable As DataTable)
        ''' <summary>
        ''' InitializedProcess opens each pass with that pass's item total, and ProcessedItem then
        ''' reports a running count against it, so the sync raises InitializedProcess twice when
        ''' both passes run.
        ''' </summary>
        Public Event InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String)
        Public Event ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)

        ''' <summary>
        ''' Set by CancelProcessing and GeneralErrorHandler, cleared by ResetProcessing at the start
        ''' of each run, and checked at the start of each item, so a run stops between items rather
        ''' than inside one.
        ''' </summary>
        Dim CancelProcess As Boolean
        ''' <summary>
        ''' Filled by CreateOutlookObjects and set to Nothing by CleanUpOutlookObjects;
        ''' myOLApplication must be set before SaveToDoInOutlook creates a new task.
        ''' </summary>
        Dim myOLApplication As Outlook.Application
        Dim myOLNamespace As Outlook.NameSpace
        Dim myOLTasks As Outlook.MAPIFolder

        ''' <summary>
        ''' Runs an import pass over Outlook tasks, then an export pass over the user's to-dos;
        ''' passing False for either argument skips that pass. Both arguments are Object and are
        ''' compared with True, so any value that converts to True turns the pass on.
        ''' </summary>
        Public Function SynchronizeOutlookTodos(Optional ByVal import As Object = True,
            Optional ByVal export As Object = True)

            Dim olProperty As Outlook.UserProperty


            Try
                Dim CheckExistence As Boolean
                Dim cnt As Integer
                Dim Appointment As ScheduleAppointment
                Dim olItems As Outlook.Items
                Dim olTask As Outlook.TaskItem
                Dim o_SRBLAdmin As SRBusinessLogic.SRBLAdmin
                Dim o_SRBLToDos As SRBusinessLogic.SRBLToDos
                Dim OutlookLastModifiedDate As Date
                Dim SearchID As Integer
                Dim TalneVioLastModifiedDate As Date
                Dim TalneVioToDo As ZallaLix.clsToDos
                Dim ToDos As DataSet
                Dim TotalCount As Integer
                Dim ToDoUC As Integer
                Try
                    TalneVioToDo = New ZallaLix.clsToDos
                    Appointment = New ScheduleAppointment
                    o_SRBLToDos = New SRBusinessLogic.SRBLToDos
                    o_SRBLAdmin = New SRBusinessLogic.SRBLAdmin
                    ResetProcessing()

                    CreateOutlookObjects()

                    olItems = myOLTasks.Items
                    olTask = olItems.GetFirst()

                    ' Called with only the user's ID before either pass, and called again after
                    ' both passes.
                    O_SRBLToDos.UpdateToDosSynchFlag(publicvariables.CurrentUserID)

                    If import = True Then
                        ' Outlook's Items collection is indexed from 1, so cnt starts at 1.
                        ' TotalCount is read once, so removals during the loop change
                        ' olItems.Count but not the total reported in progress events.
                        TotalCount = olItems.Count
                        cnt = 1
                        RaiseEvent InitializedProcess(TotalCount, "Synchronizing Outlook Tasks")
                        ' The loop has no condition of its own: it ends when reading Item(cnt)
                        ' throws, which the catch turns into CheckExistence False, or when the
                        ' cancel check leaves the function.
                        Do
                            Try
                                CheckExistence = True
                                If olItems.Item(cnt) Is Nothing Then

                                End If
                            Catch ex As Exception
                                CheckExistence = False
                            End Try

                            If CheckExistence = False Then
                                Exit Do
                            End If


                            ' When step-backs leave cnt past the count, the item is skipped
                            ' without a progress event and cnt keeps advancing until the probe
                            ' above fails.
                            If cnt <= olItems.Count Then
                                ' Items that are not tasks are skipped but still counted by cnt,
                                ' so progress numbers follow folder positions rather than tasks.
                                If TypeOf (olItems.Item(cnt)) Is Microsoft.Office.Interop.Outlook.TaskItem Then
                                    olTask = olItems.Item(cnt)

                                    If CancelProcess = True Then
                                        Exit Function
                                    End If

                                    Try
                                        Try
                                            ' A failing Find is swallowed. Val turns a property
                                            ' value that isn't numeric into 0, which the branch
                                            ' below treats the same way as a missing ID.
                                            olProperty = olTask.UserProperties.Find("TalneVioID")
                                        Catch
                                        End Try
                                        If Not olProperty Is Nothing Then
                                            SearchID = Val(olProperty.Value)
                                        Else
                                            SearchID = -1
                                        End If

                                    Catch ex As Exception
                                        olProperty = Nothing
                                        SearchID = -1
                                    End Try

                                    ' Outcomes in order: no property, or an ID of 0 or -1, creates
                                    ' a new to-do and writes its code onto the task; an ID whose
                                    ' to-do is marked deleted removes the task from Outlook; an ID
                                    ' with no to-do record also creates a new one; otherwise the
                                    ' two sides are compared by modification time.
                                    If olProperty Is Nothing Then
                                        ToDoUC = AddToDoToSRDBAndCalendar(olTask)
                                        olProperty = olTask.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                                        olProperty.Value = ToDoUC
                                        ' The task must be saved for the new TalneVioID value to
                                        ' persist in Outlook.
                                        olTask.Save()
                                    ElseIf SearchID = 0 Or SearchID = -1 Then
                                        ToDoUC = AddToDoToSRDBAndCalendar(olTask)
                                        olProperty = olTask.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                                        olProperty.Value = ToDoUC
                                        olTask.Save()
                                    ElseIf O_SRBLToDos.IsToDoDeleted(SearchID) = True Then
                                        ' Removing item cnt shifts every later item down by one,
                                        ' so cnt steps back and the increment at the loop end
                                        ' revisits the same index; removing item 3 of 5 sets cnt
                                        ' to 2, then 3, which now holds what was item 4.
                                        olItems.Remove(cnt)
                                        cnt = cnt - 1
                                    Else
                                        ' GetToDo returning Nothing means the ID points to no
                                        ' record, so the task is given a new to-do and a new code.
                                        TalneVioToDo = O_SRBLToDos.GetToDo(SearchID)
                                        If TalneVioToDo Is Nothing Then
                                            ToDoUC = AddToDoToSRDBAndCalendar(olTask)
                                            olProperty = olTask.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                                            olProperty.Value = ToDoUC
                                            olTask.Save()
                                        Else
                                            ' An empty DateTimeModified means the to-do was never
                                            ' edited, so its entry time stands in; in the same way
                                            ' an unset LastModificationTime falls back to the
                                            ' task's CreationTime.
                                            If TalneVioToDo.DateTimeModified = "" Then
                                                TalneVioLastModifiedDate = TalneVioToDo.DateTimeEntered
                                            Else
                                                TalneVioLastModifiedDate = TalneVioToDo.DateTimeModified
                                            End If
                                            If olTask.LastModificationTime = Nothing Then
                                                OutlookLastModifiedDate = olTask.CreationTime
                                            Else
                                                OutlookLastModifiedDate = olTask.LastModificationTime
                                            End If


                                            ' Only a strictly newer app time pushes the to-do to
                                            ' Outlook; on a tie or a newer Outlook time the task
                                            ' overwrites the to-do. An app edit at 10:05 against
                                            ' an Outlook edit at 10:00 updates the task, while
                                            ' 10:00 against 10:00 updates the to-do.
                                            If TalneVioLastModifiedDate > OutlookLastModifiedDate Then
                                                If TalneVioToDo.isDeleted = False Then
                                                    SaveToDoInOutlook(TalneVioToDo.ToDoItemUC, olTask)
                                                Else


                                                    Try
                                                        ' A failed Delete is ignored and leaves cnt as is;
                                                        ' after a successful one cnt steps back for the same
                                                        ' index shift as Remove above.
                                                        olTask.Delete()
                                                        cnt = cnt - 1
                                                    Catch
                                                    End Try
                                                End If

                                            Else
                                                AddToDoToSRDBAndCalendar(olTask, SearchID)
                                            End If
                                            ' Runs for every linked pair whichever side won,
                                            ' including a task just deleted above.
                                            O_SRBLToDos.UpdateToDoSyncFlag(SearchID, PublicVariables.CurrentUserID)

                                        End If

                                    End If
                                End If

                                ' Raised after any step-back, so the position reported can repeat
                                ' when an item was removed.
                                RaiseEvent ProcessedItem(cnt, TotalCount, "Synching Outlook ToDo " & cnt & " of " & TotalCount & "...")
                            End If

                            cnt = cnt + 1

                        Loop

                    End If
                    If export = True Then

                        ToDos = O_SRBLToDos.GetToDoList(publicvariables.CurrentUserID, False, False, False, True)
                        TotalCount =
                            ToDos.Tables("usp_GetToDoList_ByUser").Rows.Count
                        RaiseEvent InitializedProcess(TotalCount, "Synchronizing TalneVio ToDos")
                        ' Rows are indexed from 0, unlike the 1-based Outlook items, so progress
                        ' reports cnt + 1 and the last row reports TotalCount.
                        For cnt = 0 To TotalCount - 1
                            If CancelProcess = True Then
                                Exit Function
                            End If
                            With ToDos.Tables("usp_GetToDoList_ByUser").Rows(cnt)
                                ToDoUC = .Item("ToDoItemUC")
                                ' A to-do that is already saved in Outlook but was not flagged as
                                ' synched during this run is deleted locally, along with its
                                ' calendar appointment. The flag is set by UpdateToDoSyncFlag for
                                ' every task the import pass matched or added, so this deletion
                                ' runs only when the import pass ran first in the same call.
                                If O_SRBLToDos.IsToDoSynched(ToDoUC, PublicVariables.CurrentUserID) = False Then
                                    If O_SRBLToDos.IsToDoSavedInOutlook(ToDoUC, PublicVariables.CurrentUserID) = True Then
                                        If import = True Then
                                            ' The appointment is only searched for when the row's
                                            ' ReminderPopUp is set, since AddToDoToSRDBAndCalendar
                                            ' only builds one for tasks with a reminder.
                                            If .Item("ReminderPopUp") = True Then
                                                FindAndDeleteJanusAppointment(ToDoUC)
                                            End If
                                            O_SRBLToDos.DeleteToDo(ToDoUC, PublicVariables.CurrentUserID)
                                        End If
                                    Else
                                        ' A to-do not yet saved in Outlook gets a new task
                                        ' carrying its TalneVioID, unless its row is marked
                                        ' deleted.
                                        If .Item("Deleted") = False Then
                                            SaveToDoInOutlook(ToDoUC)
                                        End If

                                    End If
                                End If

                            End With

                            RaiseEvent ProcessedItem(cnt + 1, TotalCount, "Synching TalneVio To Do " & cnt + 1 & " of " & TotalCount & "...")

                        Next

                    End If


                    ' Runs whether or not either pass was enabled, but is not reached when the run
                    ' is cancelled or an exception jumps to the catch.
                    O_SRBLToDos.UpdateToDosSynchFlag(PublicVariables.CurrentUserID)

                    RaiseEvent FinishedProcess()
                    ' Reloads the to-do folder only when it is the active view, so the user sees
                    ' the updated list at once.
                    If TypeOf (TalneVioApp.ActiveFolder) Is ToDoFolder Then
                        TalneVioApp.RootFolder.ToDoFolder.Load()
                    End If

                Catch ex As Exception
                    GeneralErrorHandler(ex)

                End Try
            Finally
                ' Runs on every exit, including the cancel Exit Function and after an error has
                ' been handled, so the shared Outlook fields are cleared whenever a run ends.
                CleanUpOutlookObjects()
            End Try


        End Function

        ''' <summary>
        ''' Pulls every task in the default Tasks folder into the app without comparing modification
        ''' times: linked tasks overwrite their to-dos, and unlinked ones create new to-dos whose
        ''' codes are written back to TalneVioID. Items are walked with GetFirst and GetNext, and
        ''' nothing is removed during the walk, so no index bookkeeping is needed.
        ''' </summary>
        Public Function ImportOutlookTodos()
            Try
                Dim CheckExistence As Boolean
                Dim cnt As Integer
                Dim olItems As Outlook.Items
                Dim oTask As Object
                Dim olProperty As Outlook.UserProperty
                Dim o_SRBLToDos As SRBusinessLogic.SRBLToDos
                Dim SearchID As Integer
                Dim ToDoItemUC As Integer
                Dim TotalCount As Integer
                Dim ToDoUC As Integer

                Try
                    o_SRBLToDos = New SRBusinessLogic.SRBLToDos

                    ResetProcessing()

                    CreateOutlookObjects()
                    olItems = myOLTasks.Items

                    oTask = olItems.GetFirst()

                    TotalCount = olItems.Count


                    cnt = 1


                    RaiseEvent InitializedProcess(TotalCount, "Synchronizing Outlook ToDos")

                    Do Until oTask Is Nothing

                        If CancelProcess = True Then
                            Exit Function
                        End If
                        ' A full garbage collection runs before every item, including items that
                        ' are not tasks.
                        GC.Collect()

                        If TypeOf (oTask) Is Microsoft.Office.Interop.Outlook.TaskItem Then


                            Try
                                Try
                                    olProperty = oTask.UserProperties.Find("TalneVioID")
                                Catch
                                End Try

                                If Not olProperty Is Nothing Then
                                    SearchID = Val(olProperty.Value)
                                Else
                                    SearchID = -1
                                End If

                            Catch ex As Exception
                                olProperty = Nothing
                                SearchID = -1
                            End Try
                            ' TalneVioID is looked up again, so olProperty reflects the task
                            ' itself even if the lookup above set it to Nothing.
                            Try
                                olProperty = oTask.UserProperties.Find("TalneVioID")
                            Catch
                            End Try
                            ' Unlike the sync, a present but stale ID keeps its property: when
                            ' DoesToDoItemExist is False the new code is written into the same
                            ' property, with no second Add.
                            If olProperty Is Nothing Then
                                ToDoItemUC = AddToDoToSRDBAndCalendar(oTask)
                                olProperty = oTask.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                                olProperty.Value = ToDoItemUC
                                oTask.Save()
                            ElseIf o_SRBLToDos.DoesToDoItemExist(SearchID) = False Then
                                ToDoItemUC = AddToDoToSRDBAndCalendar(oTask)
                                olProperty.Value = ToDoItemUC
                                oTask.Save()
                            Else
                                ' The existing to-do is updated from the task whatever the
                                ' modification times; its appointment is rebuilt when the task has
                                ' a reminder.
                                AddToDoToSRDBAndCalendar(oTask, SearchID)
                            End If

                            ' cnt counts every folder item, tasks or not, so the position shown
                            ' can exceed the number of tasks processed.
                            RaiseEvent ProcessedItem(cnt, TotalCount, "Importing Outlook To Do " & cnt & " of " & TotalCount & "...")

                        End If

                        cnt = cnt + 1
                        oTask = olItems.GetNext()

                    Loop


                    ' Not reached when the run is cancelled, since the cancel check leaves the
                    ' function first.
                    o_SRBLToDos.UpdateToDosSynchFlag(PublicVariables.CurrentUserID)


                    RaiseEvent FinishedProcess()
                    If TypeOf (TalneVioApp.ActiveFolder) Is ToDoFolder Then
                        TalneVioApp.RootFolder.ToDoFolder.Load()
                    End If

                Catch ex As Exception
                    GeneralErrorHandler(ex)

                End Try
            Finally
                CleanUpOutlookObjects()
            End Try


        End Function

        ''' <summary>
        ''' Pushes each of the user's to-dos to Outlook with no deletion and no time comparison: a
        ''' to-do already saved in Outlook updates its linked task when Find locates it, and every
        ''' other to-do gets a new task. It does not reload the to-do folder afterwards.
        ''' </summary>
        Public Function ExportSRTodos()
            Dim cnt As Integer
            Dim oTask As Outlook.TaskItem
            Dim SearchString As String
            Dim ToDoItemUC As Integer
            Dim TotalCount As Integer

            Dim Appointment As New ScheduleAppointment
            Dim o_SRBLToDos As New SRBusinessLogic.SRBLToDos

            Try
                Dim ToDos As DataSet
                Try

                    ResetProcessing()

                    CreateOutlookObjects()
                    ToDos = o_SRBLToDos.GetToDoList(PublicVariables.CurrentUserID, False, False, False, False)
                    TotalCount = ToDos.Tables("usp_GetToDoList_ByUser").Rows.Count
                    RaiseEvent InitializedProcess(TotalCount, "Synchronizing TalneVio ToDos")

                    For cnt = 0 To TotalCount - 1
                        If CancelProcess = True Then
                            Exit Function
                        End If
                        GC.Collect()
                        ToDoItemUC = ToDos.Tables("usp_GetToDoList_ByUser").Rows(cnt).Item("ToDoItemUC")
                        If o_SRBLToDos.IsToDoSavedInOutlook(ToDoItemUC, PublicVariables.CurrentUserID) = True Then
                            ' Outlook filters on the TalneVioID user property. When Find gives
                            ' Nothing, a new Outlook task is created instead of updating one.
                            SearchString = "[TalneVioID] = '" & ToDoItemUC & "'"
                            ' For a to-do code of 42 the filter reads [TalneVioID] = '42'. An
                            ' error from Find is swallowed and leaves oTask unchanged.
                            Try
                                oTask = CType(myOLTasks.Items.Find(SearchString), Outlook.TaskItem)
                            Catch
                            End Try

                            If Not oTask Is Nothing Then
                                SaveToDoInOutlook(ToDoItemUC, oTask)
                            Else
                                SaveToDoInOutlook(ToDoItemUC)
                            End If
                        Else
                            SaveToDoInOutlook(ToDoItemUC)

                        End If
                        RaiseEvent ProcessedItem(cnt + 1, TotalCount, "Synching TalneVio To Do " & cnt & " of " & TotalCount & "...")

                    Next
                    o_SRBLToDos.UpdateToDosSynchFlag(PublicVariables.CurrentUserID)

                    RaiseEvent FinishedProcess()


                Catch ex As Exception
                    GeneralErrorHandler(ex)
                End Try
            Finally
                CleanUpOutlookObjects()
            End Try

        End Function
        ''' <summary>
        ''' Only sets the flag; the running loop sees it at its next item and leaves through Exit
        ''' Function, which still runs the Finally cleanup.
        ''' </summary>
        Public Sub CancelProcessing()
            CancelProcess = True
        End Sub

        ''' <summary>
        ''' Each run method calls this first, so a cancel from an earlier run does not stop the next
        ''' one.
        ''' </summary>
        Public Sub ResetProcessing()
            CancelProcess = False
        End Sub

        ''' <summary>
        ''' Sorts errors into three outcomes. A COMException whose message reads "operation
        ''' aborted", in any letter case, shows the no-permission message, sets the cancel flag and
        ''' raises FinishedProcess. Any other COMException while Outlook is not open gets the
        ''' "Outlook must be open" message, and everything else goes to HandleError.
        ''' </summary>
        Private Sub GeneralErrorHandler(ByVal exc As Exception)
            If TypeOf exc Is System.Runtime.InteropServices.COMException Then
                If LCase(exc.Message) = "operation aborted" Then
                    StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                    CancelProcess = True
                    RaiseEvent FinishedProcess()

                ElseIf IsOutlookOpen() = False Then
                    StandardError("Could not process - Outlook must be open for sync to work correctly!", "TalneVio")
                Else
                    HandleError(exc, , , True)
                End If
            Else
                HandleError(exc, , , True)
            End If

        End Sub

        ''' <summary>
        ''' Gets the Outlook application through CreateTheObject, then the MAPI namespace and its
        ''' default Tasks folder, and sorts the folder's items by [Start] with recurrences included.
        ''' Any failure is rethrown, so the calling run's catch hands it to GeneralErrorHandler.
        ''' </summary>
        Private Sub CreateOutlookObjects()
            Try
                myOLApplication = CType(Global.SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)

                myOLNamespace = myOLApplication.GetNamespace("MAPI")
                myOLTasks = myOLNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)

                myOLTasks.Items.Sort("[Start]")
                myOLTasks.Items.IncludeRecurrences = True

            Catch ex As Exception
                Throw
            End Try

        End Sub

        Private Function AddToDoToSRDBAndCalendar(ByVal OutlookTask As Outlook.TaskItem, Optional ByVal SRToDoItemUC As Integer = 0) As Integer
            Dim Adding As Boolean
            Dim aptCnt As Integer
            Dim bolFound As Boolean
            Dim o_clsToDos As New ZallaLix.clsToDos
            Dim o_SYSATRABase As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
            Dim o_SRBLToDos As New SRBusinessLogic.SRBLToDos
            Dim Appointment As New ScheduleAppointment
            Dim ts As New TimeSpan

            ' The flag on TalneVioApp.ab is set here and cleared at the end, in both places only
            ' when the task has a reminder, so it brackets the calendar change below.
            If OutlookTask.ReminderSet = True Then
                Global.TalneVio.TalneVioApp.ab.SavingAppointment = True
            End If

            If SRToDoItemUC = 0 Then
                o_clsToDos.ToDoItemUC = o_SYSATRABase.GetNextUniqueCode("tblToDoItems", "ToDoItemUC", "", 0, False)
                Adding = True
                o_clsToDos.RelatedUsers = PublicVariables.CurrentUserID
            Else
                ' Callers pass only codes they have checked: the sync checks GetToDo first, and
                ' ImportOutlookTodos checks DoesToDoItemExist.
                o_clsToDos = o_SRBLToDos.GetToDo(SRToDoItemUC)
                Adding = False
            End If

            o_clsToDos.Subject = OutlookTask.Subject

            ' Outlook's Low, Normal and High importance are 0, 1 and 2, so PriorityUC becomes 1 to
            ' 3; High gives 3. SaveToDoInOutlook subtracts 1 on the way back.
            o_clsToDos.PriorityUC = OutlookTask.Importance + 1

            ' The sentinel due date that SaveToDoInOutlook writes for an empty due date maps back
            ' to an empty string here, as does an unset DueDate, so a missing due date survives a
            ' round trip.
            If OutlookTask.DueDate = Nothing Or OutlookTask.DueDate = "1/1/4501" Then
                o_clsToDos.DueDateTime = ""
            Else
                o_clsToDos.DueDateTime = OutlookTask.DueDate
            End If

            o_clsToDos.Notes = OutlookTask.Body & ""

            o_clsToDos.Completed = OutlookTask.Complete

            ' The category is always reset to 0 on import, while SaveToDoInOutlook writes the
            ' category name into Outlook.
            o_clsToDos.CategoryUC = 0

            If OutlookTask.Sensitivity = Outlook.OlSensitivity.olPrivate Then
                o_clsToDos.isPrivate = True
            Else
                o_clsToDos.isPrivate = False
            End If

            o_clsToDos.WhoEntered = PublicVariables.CurrentUserID

            o_clsToDos.ReminderPopup = OutlookTask.ReminderSet

            If OutlookTask.ReminderSet = True Then
                o_clsToDos.ReminderDateTime = OutlookTask.ReminderTime
                Appointment.Text = "To Do Reminder: " & o_clsToDos.Subject
                Appointment.Owner = "Company"
                Appointment.Description = o_clsToDos.Notes & ""
                ' The appointment spans one minute, starting at the reminder time.
                Appointment.Move(o_clsToDos.ReminderDateTime, DateAdd("n", 1, o_clsToDos.ReminderDateTime))
                Appointment.Reminder.Enabled = True
                Appointment.Reminder.ReminderInterval = New TimeSpan(0, 0, 0, 0)

                If Adding = False Then
                    bolFound = False

                    ' The loop runs to Count inclusive, but the guard exits before index Count is
                    ' read; with 3 appointments aptCnt takes 0, 1 and 2 and stops at 3. After a
                    ' removal bolFound ends the loop on the next pass, so at most one appointment
                    ' is removed. The cast requires the calendar folder's current view to be a
                    ' ScheduleView.
                    For aptCnt = 0 To CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count

                        If bolFound = True Or
                           aptCnt = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count Then
                            Exit For


                        End If

                        If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue("ItemType") =
                           "ToDo" AndAlso CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue(
                               "AppointmentsUC") = SRToDoItemUC Then

                            CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(
                                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt))
                            bolFound = True

                        End If

                    Next
                End If

                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(Appointment)
                o_clsToDos.ToDoLayout = Appointment.GetValue("AppointmentLayout")
                Appointment.SetValue("AppointmentsUC", o_clsToDos.ToDoItemUC)
                Appointment.SetValue("ItemType", "ToDo")
                ' DueDate is stored only when the to-do's due date text parses as a date; an empty
                ' due date stores Nothing.
                Appointment.SetValue("DueDate", IIf(IsDate(o_clsToDos.DueDateTime) = True, o_clsToDos.DueDateTime, Nothing))
                Appointment.SetValue("Completed", o_clsToDos.Completed)
                Appointment.SetValue("ReminderPopup", o_clsToDos.ReminderPopup)
                Appointment.SetValue("ReminderEmail", o_clsToDos.ReminderEmail)

            End If

            If Adding = True Then
                o_SRBLToDos.SaveTodo(o_clsToDos, True)
            Else
                o_SRBLToDos.UpdateTodo(o_clsToDos, True)

            End If

            ' These two flags are what the sync's export pass checks through IsToDoSynched and
            ' IsToDoSavedInOutlook.
            o_SRBLToDos.UpdateToDoSyncFlag(o_clsToDos.ToDoItemUC, PublicVariables.CurrentUserID)
            o_SRBLToDos.UpdateToDoSavedInOutlookFlag(o_clsToDos.ToDoItemUC, PublicVariables.CurrentUserID)

            If OutlookTask.ReminderSet = True Then
                Global.TalneVio.TalneVioApp.ab.SavingAppointment = False
            End If

            ' Callers write this code into the task's TalneVioID property.
            Return o_clsToDos.ToDoItemUC

        End Function

        Private Function FindJanusAppointment(ByVal ToDoItemUC As Integer) As ScheduleAppointment
            Try
                Dim aptCnt As Integer
                Dim bolFound As Boolean
                bolFound = False

                For aptCnt = 0 To CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count

                    If aptCnt = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count Or bolFound = True Then
                        Exit For

                    End If
                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue("ItemType") = "ToDo" AndAlso ToDoItemUC = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue("AppointmentsUC") Then
                        bolFound = True
                        FindJanusAppointment = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt)
                        Exit For

                    End If

                Next

            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try


        End Function

        ''' <summary>
        ''' Writes one to-do into Outlook: with no task given it creates a new task through
        ''' myOLApplication and adds TalneVioID; otherwise it updates the given task in place. A
        ''' code of 0 does nothing. CreateOutlookObjects must have run first whenever a task is to
        ''' be created. Fields are copied and the sync flags set only when GetToDo finds the to-do.
        ''' </summary>
        Public Function SaveToDoInOutlook(ByVal ToDoItemUC As Long, Optional ByVal olTaskItem As Outlook.TaskItem = Nothing)
            Dim Adding As Boolean
            Dim e_Error As Object
            Dim o_clsProgressor As New Collection
            Dim o_clsToDos As New ZallaLix.clsToDos
            Dim o_subItem As Object
            Dim u_prop As Outlook.UserProperty
            Dim o_SRBLAdmin As SRBusinessLogic.SRBLAdmin
            Dim SR_SearchID As Integer
            Dim ReminderSet As Boolean

            Dim o_SRBLToDos As New SRBusinessLogic.SRBLToDos
            Dim SubChildKey As Object
            Dim olTask As Outlook.TaskItem

            o_SRBLAdmin = New SRBusinessLogic.SRBLAdmin
            Try


                If ToDoItemUC <> 0 Then
                    If olTaskItem Is Nothing Then
                        Adding = True
                        olTask = myOLApplication.CreateItem(Outlook.OlItemType.olTaskItem)
                    Else
                        Adding = False
                        olTask = olTaskItem
                    End If

                    o_clsToDos = o_SRBLToDos.GetToDo(CInt(ToDoItemUC))

                    If Not o_clsToDos Is Nothing Then
                        olTask.Subject = o_clsToDos.Subject & ""
                        ' PriorityUC minus 1 is clamped into Outlook's 0 to 2 importance range: 5
                        ' gives 4, which becomes High; 0 gives -1, which becomes Low; 2 gives 1,
                        ' which is Normal.
                        If o_clsToDos.PriorityUC - 1 > 2 Then
                            olTask.Importance = Outlook.OlImportance.olImportanceHigh
                        ElseIf o_clsToDos.PriorityUC - 1 < 0 Then
                            olTask.Importance = Outlook.OlImportance.olImportanceLow
                        Else
                            olTask.Importance = o_clsToDos.PriorityUC - 1
                        End If

                        ' An empty due date is written as a fixed sentinel date, which
                        ' AddToDoToSRDBAndCalendar turns back into an empty string.
                        If o_clsToDos.DueDateTime = "" Then
                            olTask.DueDate = #1/1/4501#
                        Else
                            olTask.DueDate = o_clsToDos.DueDateTime
                        End If
                        olTask.Body = o_clsToDos.Notes & ""
                        If o_clsToDos.Completed = True Then
                            olTask.Complete = True
                        Else
                            olTask.Complete = False
                        End If

                        olTask.Categories = o_SRBLAdmin.GetCategoryName(o_clsToDos.CategoryUC)

                        ' Sensitivity and the reminder are only turned on here; an updated task
                        ' keeps its existing values when the to-do is not private or has no
                        ' reminder.
                        If o_clsToDos.isPrivate = True Then
                            olTask.Sensitivity = Outlook.OlSensitivity.olPrivate
                        End If

                        If o_clsToDos.ReminderPopup = True Then
                            olTask.ReminderSet = True
                            olTask.ReminderTime = o_clsToDos.ReminderDateTime
                        End If

                        o_SRBLToDos.UpdateToDoSavedInOutlookFlag(o_clsToDos.ToDoItemUC, PublicVariables.CurrentUserID)
                        o_SRBLToDos.UpdateToDoSyncFlag(o_clsToDos.ToDoItemUC, PublicVariables.CurrentUserID)
                    End If

                    ' Only a new task needs the property; a task passed in was already found
                    ' through its TalneVioID.
                    If Adding = True Then
                        u_prop = olTask.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                        u_prop.Value = o_clsToDos.ToDoItemUC
                    End If
                    olTask.Save()

                End If

                Exit Function

            Catch ex As Exception
                GeneralErrorHandler(ex)

            Finally

                ' Clears the shared myOLNamespace field along with the local task; the run methods
                ' use only myOLApplication and myOLTasks after this point.
                myOLNamespace = Nothing
                olTask = Nothing
            End Try


        End Function

        Private Function FindAndDeleteJanusAppointment(ByVal ToDoItemUC As Integer) As ScheduleAppointment
            Try
                Dim aptCnt As Integer

                For aptCnt = 0 To CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count - 1

                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue("ItemType") = "ToDo" AndAlso ToDoItemUC = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).GetValue("AppointmentsUC") Then
                        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(aptCnt).Delete()
                        Exit For

                    End If

                Next


            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try


        End Function

        ''' <summary>
        ''' Drops the three shared Outlook references, so the next run must call
        ''' CreateOutlookObjects again; each run method calls this from its Finally block.
        ''' </summary>
        Private Sub CleanUpOutlookObjects()
            Try
                myOLApplication = Nothing
                myOLNamespace = Nothing
                myOLTasks = Nothing

            Catch ex As Exception
                GeneralErrorHandler(ex)

            End Try

        End Sub
    End Class

End Namespace
