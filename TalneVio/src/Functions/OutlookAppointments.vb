Imports Microsoft.Office.Interop
Imports SR = FenriLio
Imports Janus.Windows.Schedule


Namespace [Global].Functions

    ''' <summary>
    ''' This class will sync up the Outlook Appointments with the TalneVio Appointments
    ''' </summary>
    Public Class OutlookAppointments

        Public Event ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
        ''' <summary>
        ''' This is raised once for each pass with the number of items that pass will report.
        ''' </summary>
        Public Event InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String)
        Public Event FinishedProcess()
        Public Event InitializedDataTable(ByVal DataTable As DataTable)

        ''' <summary>
        ''' This is set by CancelProcessing or by a refused Outlook permission, and cleared by
        ''' ResetProcessing at the start of each sync.
        ''' </summary>
        Private CancelProcess As Boolean

        ''' <summary>
        ''' These three are set by CreateOutlookObjects and cleared by CleanUpOutlookObjects in each
        ''' public method's Finally block.
        ''' </summary>
        Private myOLApplication As Outlook.Application
        Private myOLNamespace As Outlook.NameSpace
        Private myOLCalendar As Outlook.MAPIFolder

        ''' <summary>
        ''' Runs a two-way sync: Outlook appointments are imported first, then local appointments
        ''' not handled by the import are exported or deleted. Either pass can be switched off.
        ''' Progress is reported through InitializedProcess and ProcessedItem for each pass.
        ''' </summary>
        Public Function SynchAppointmentsWithOutlook(Optional ByVal import As Boolean = True, Optional ByVal export As Boolean = True)

            Try
                Dim strEntryID As String
                Dim GUID As Outlook.UserProperty
                Dim strArrayOfOutlookAppointmentIDs() As String
                Dim intRow As Integer

                Dim olAppointment As Outlook.AppointmentItem
                Dim olAppointments As Outlook.Items

                Dim BLAdmin As SRBusinessLogic.SRBLAdmin

                Dim BLAppointment As SRBusinessLogic.SRBLAppointment
                Dim objAppointment As ZallaLix.clsAppointment
                Dim DateTimeModified As DateTime
                Dim intTalneVioID As Integer
                Dim JanusAppointment As ScheduleAppointment
                Dim newAppointmentUC As Integer
                Dim TalneVioDateTimeModified As DateTime
                Dim strFilter As String
                Dim UC As Object
                Dim intTotalAppointments As Integer
                Dim intProcessedItems As Integer
                Try
                    objAppointment = New ZallaLix.clsAppointment
                    JanusAppointment = New ScheduleAppointment
                    BLAppointment = New SRBusinessLogic.SRBLAppointment
                    BLAdmin = New SRBusinessLogic.SRBLAdmin

                    'reset the processing variables
                    ResetProcessing()

                    CreateOutlookObjects()

                    '3/31/2009 changed to the following because sync with categories was not working because the applications folder in Outlook was in the calendar.
                    strFilter = "[MessageClass] = ""IPM.Appointment"""

                    'restrict the search to Calendar items only -- Completed Tasks are not being copied to the Outlook Calendar
                    olAppointments = myOLCalendar.Items.Restrict(strFilter)

                    'check each appointment to see if it already exists

                    'Needed to get the all the entryids separately and add them to the strArrayOutlookAppointmentIDs because there was a pointer error in file sync
                    For intRow = 1 To olAppointments.Count
                        ' The first ID gets no leading comma, so three items give "A,B,C". IDs are
                        ' collected up front and fetched again one by one, so the deletes and
                        ' saves made in the loop cannot shift positions in the restricted
                        ' collection.
                        strEntryID = strEntryID _
                                    &
                                    IIf(strEntryID = "", "",
                                        ",") & olAppointments.Item(intRow).EntryID
                    Next

                    ' Split relies on no EntryID containing a comma. With an empty calendar,
                    ' strEntryID stays empty and Split returns a single-element array holding an
                    ' empty string, so the import loop below still runs once.
                    strArrayOfOutlookAppointmentIDs = Split(strEntryID, ",")


                    'Reset all synch flags to false - indicating the appointment has not been processed with the current sync
                    BLAppointment.UpdateAppointmentsSynchFlag()


                    'Import the Outlook Appointments
                    '3/31/2009
                    If import = True Then
                        ' The sync flags were just cleared. Every appointment handled in this pass
                        ' is marked again (via UpdateAppointmentSynchFlag), and the export pass
                        ' below relies on those marks to skip it.
                        intTotalAppointments = olAppointments.Count
                        intRow = 1

                        'set the total count for the progress bar
                        RaiseEvent InitializedProcess(intTotalAppointments, "Synchronizing Outlook Appointments")

                        'doop through each appointment and save it
                        For intRow = LBound(strArrayOfOutlookAppointmentIDs) To UBound(strArrayOfOutlookAppointmentIDs)

                            ' Cancelling leaves the function straight away. FinishedProcess is not
                            ' raised and the sync flags are not reset here, but the Finally block
                            ' still releases the Outlook objects.
                            If CancelProcess = True Then
                                Exit Function
                            End If

                            'Set the object to the current outlook appointment row
                            UC = myOLNamespace.GetItemFromID(strArrayOfOutlookAppointmentIDs(intRow))


                            'It is possible to have a task that is not a contact item - log these
                            If TypeOf UC Is Outlook.AppointmentItem Then
                                ' UC is late-bound because GetItemFromID can return any item type.
                                ' Items that are not appointments are skipped but still advance
                                ' the progress count.
                                olAppointment = UC
                                ' This could potentailly instertup memory if these manual releases aren't made
                                GC.Collect()

                                'Check to see if there is already a reference to the TalneVioID
                                'There are certain occassions when a user property will not show up on the find
                                Try
                                    GUID = Nothing
                                    Try
                                        GUID = olAppointment.UserProperties.Find("TalneVioID")
                                    Catch

                                    End Try


                                    If GUID IsNot Nothing Then
                                        ' The property is stored as text (olText), so its value is
                                        ' read back with Val.
                                        intTalneVioID = Val(GUID.Value)
                                    Else
                                        intTalneVioID = -1
                                    End If
                                Catch ex As Exception
                                    GUID = Nothing
                                    intTalneVioID = -1
                                End Try


                                ' With no tag, the item is imported as new. Its new local ID is
                                ' written into the item, and the item is saved so the next sync
                                ' finds the link.
                                If GUID Is Nothing Then

                                    newAppointmentUC = AddAppointmentToSRDBAndCalendar(olAppointment)

                                    GUID = olAppointment.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olText)
                                    GUID.Value = newAppointmentUC
                                    ' Without Save, the new TalneVioID property is lost and the
                                    ' next sync imports the item again.
                                    olAppointment.Save()

                                Else
                                    ' Zero and -1 both mean there is no usable link. Val turns
                                    ' non-numeric text into 0 ("abc" gives 0, "12x" gives 12), so
                                    ' a garbled tag is re-imported as new.
                                    If intTalneVioID = 0 Or intTalneVioID = -1 Then

                                        newAppointmentUC = AddAppointmentToSRDBAndCalendar(olAppointment)

                                        'Add the UserProperty
                                        GUID = olAppointment.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olText)
                                        GUID.Value = newAppointmentUC

                                        olAppointment.Save()


                                    Else
                                        'If the appointment has been deleted since the last sync then delete the corresponding outlook appointmetn
                                        If BLAppointment.IsAppointmentDeleted(intTalneVioID) Then

                                            ' A local delete since the last sync wins, and the
                                            ' Outlook copy is removed. Nothing is marked here, so
                                            ' the export pass will not see this ID as synched.
                                            olAppointment.Delete()

                                        Else

                                            'Get the TalneVio Appointment
                                            objAppointment = BLAppointment.GetAppointment(intTalneVioID, FenriLio.PublicVariables.CurrentUserID)


                                            ' The tag points to a record that cannot be loaded, so
                                            ' the item is imported as new and tagged again. Adding
                                            ' the property again replaces the old tag's value on
                                            ' the item.
                                            If objAppointment Is Nothing Then

                                                newAppointmentUC = AddAppointmentToSRDBAndCalendar(olAppointment)

                                                'Add the UserProperty
                                                GUID = olAppointment.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olText)
                                                GUID.Value = newAppointmentUC

                                                olAppointment.Save()


                                            Else

                                                'get TalneVio last modified date
                                                If objAppointment.DateTimeModified = "" Then
                                                    ' An empty modified date means the record was never
                                                    ' edited, so the entered date stands in.
                                                    TalneVioDateTimeModified = objAppointment.DateTimeEntered
                                                Else
                                                    TalneVioDateTimeModified = objAppointment.DateTimeModified
                                                End If


                                                If olAppointment.LastModificationTime = Nothing Then
                                                    ' If Outlook reports no modification time, the
                                                    ' creation time is used instead.
                                                    DateTimeModified = olAppointment.CreationTime
                                                Else
                                                    DateTimeModified = olAppointment.LastModificationTime
                                                End If


                                                ' The newer side wins. Times are compared strictly,
                                                ' so on a tie Outlook's copy is re-imported. For
                                                ' example, local 10:05 and Outlook 10:00 means the
                                                ' local copy is written to Outlook.
                                                If TalneVioDateTimeModified > DateTimeModified Then

                                                    'Appointment is not and Outlook appointment

                                                    'create the Janus appointment to carry the appointment information
                                                    JanusAppointment = FindJanusAppointment(objAppointment.AppointmentsUC)
                                                    ' The Outlook item is removed and rebuilt from the
                                                    ' local record and the schedule item, rather than
                                                    ' updated in place. A failed delete is ignored and
                                                    ' the rebuild still happens.
                                                    Try
                                                        'Delete the exiting appointment becasue it doesn't have recurring information
                                                        olAppointment.Delete()
                                                    Catch

                                                    End Try


                                                    ' No Outlook item is passed, so
                                                    ' SaveAppointmentInOutlook creates a new one and
                                                    ' tags it with a fresh TalneVioID property.
                                                    SaveAppointmentInOutlook(objAppointment.AppointmentsUC, JanusAppointment)

                                                Else

                                                    ' Passing the existing ID makes this an update of
                                                    ' the local record and schedule item, not a new row.
                                                    AddAppointmentToSRDBAndCalendar(olAppointment, intTalneVioID)

                                                End If

                                                ' This marks the appointment as handled in this run
                                                ' so the export pass leaves it alone.
                                                BLAppointment.UpdateAppointmentSynchFlag(intTalneVioID)
                                            End If

                                        End If


                                    End If


                                End If


                            End If


                            'update the prgress bar
                            RaiseEvent ProcessedItem(intRow, intTotalAppointments, "Synching Outlook Appointment " & intRow & " of " & intTotalAppointments & "...")
                        Next

                    End If

                    '3/31/2009
                    If export = True Then
                        'Export the TalneVio Appointments
                        intTotalAppointments = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                        ' The count is read again on every pass of the loop below, because deletes
                        ' in the loop change the schedule's collection while it is being walked.
                        intProcessedItems = 0

                        'set the total count for the progress bar
                        RaiseEvent InitializedProcess(intTotalAppointments, "Synchronizing TalneVio Appointments")

                        'loop through all the calendar apointments and do not export the todo items
                        Do While intProcessedItems < CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count

                            If CancelProcess = True Then
                                Exit Function
                            End If

                            Dim CompleteCatName As String
                            Try
                                ' Reading Text is used as a probe. An item that cannot supply its
                                ' text ends the whole export loop, not just this item.
                                CompleteCatName = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intProcessedItems).Text
                            Catch ex As Exception
                                'the problem is trying to get the text property of a newly created but not initialized object
                                Exit Do
                            End Try

                            'Check to make sure it is an appointment
                            If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intProcessedItems).GetValue("ItemType") = "Appointment" Then
                                ' Only schedule items typed "Appointment" are exported; to-do
                                ' items are passed over.
                                intTalneVioID = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intProcessedItems).GetValue("AppointmentsUC")

                                'If the appointment hasn't already been synched then syc it - if it has already been synched then do nothing
                                If BLAppointment.IsAlreadySynched(intTalneVioID) = False Then

                                    'don't export the appointment if it was already imported from Outlook

                                    'Here is where we will lose the formatting information of the appointment - according to Janus this is a feature!

                                    If BLAppointment.IsAppointmentSavedInOutlook(intTalneVioID) Then
                                        'Delete the appointment from the calendar
                                        CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intProcessedItems).Delete()

                                        ' The schedule item is deleted before the database row,
                                        ' with the same ID in both calls.
                                        BLAppointment.DeleteAppointment(intTalneVioID, SR.PublicVariables.CurrentUserID)
                                        ' The next item has moved into this place, so it is read at the same index.
                                        intProcessedItems -= 1
                                    Else

                                        JanusAppointment = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intProcessedItems)

                                        ' This appointment has never been saved in Outlook, so a
                                        ' new Outlook item is created and tagged with this ID.
                                        SaveAppointmentInOutlook(intTalneVioID, JanusAppointment)

                                    End If

                                End If

                            End If

                            ' The first argument counts from 1 while the caption counts from 0, so
                            ' the caption for the first item reads "0 of N".
                            RaiseEvent ProcessedItem(intProcessedItems + 1, intTotalAppointments, "Synching TalneVio Appointment " & intProcessedItems & " of " & intTotalAppointments & "...")

                            intProcessedItems += 1
                        Loop
                    End If

                    ' The flags are cleared again after both passes so the next sync starts with
                    ' nothing marked.
                    BLAppointment.UpdateAppointmentsSynchFlag()
                    RaiseEvent FinishedProcess()

                    'Reload the current calendar view is sync is in progress
                    If TypeOf TalneVioApp.ActiveFolder Is CalendarFolder Then
                        ' The calendar is reloaded only when it is the active folder, so the view
                        ' shows the imported and deleted items.
                        TalneVioApp.RootFolder.CalendarFolder.Load()
                    End If

                Catch ex As Exception
                    GeneralErrorHandler(ex)
                End Try

            Finally

                ' This runs on every exit, including a cancel and a handled error.
                CleanUpOutlookObjects()

            End Try
        End Function

        ''' <summary>
        ''' Create the Outlook Application Objects - this will open Outlook
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CreateOutlookObjects()

            ' Any failure is handed to GeneralErrorHandler and not rethrown. The fields may then
            ' be unset, and the caller's next use of myOLCalendar fails into its own handler.
            Try

                myOLApplication = SRBusinessLogic.[Global].Functions.Misc.CreateTheObject("Outlook.Application", "localhost")
                myOLNamespace = myOLApplication.GetNamespace("MAPI")
                '9 is the enum for the calendar folder

                myOLCalendar = myOLNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)


                'sort the items in the calendar folder
                myOLCalendar.Items.Sort("[Start]")
                myOLCalendar.Items.IncludeRecurrences = True

            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try
        End Sub

        ''' <summary>
        ''' This method will import Outlook appointments to TalneVio - Existing appointments and SR created appointments will not be imported
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Function ImportOutlookAppointments()
            ' Import only: walks the whole calendar with GetFirst and GetNext and imports,
            ' re-links or updates each appointment by its TalneVioID tag. No local appointments
            ' are exported or deleted.
            Try

                Dim olAppointment As Outlook.AppointmentItem
                Dim GUID As Outlook.UserProperty
                Dim olCalendarItems As Outlook.Items
                Dim BLAppointment As SRBusinessLogic.SRBLAppointment
                Dim intCurrentAppointment As Integer
                Dim intTalneVioAppointmentUniqueCode As Integer
                Dim newAppointmentUC As Integer
                Dim intTotalAppointments As Integer

                Try
                    BLAppointment = New SRBusinessLogic.SRBLAppointment

                    'reset the processing variables
                    ResetProcessing()

                    CreateOutlookObjects()

                    'sort the items in the calendar folder
                    myOLCalendar.Items.Sort("[Start]")
                    myOLCalendar.Items.IncludeRecurrences = True

                    'check each appointment to see if it already exists
                    olCalendarItems = myOLCalendar.Items

                    'set an appointment to the first appointment from the recordset
                    olAppointment = olCalendarItems.GetFirst

                    intTotalAppointments = olCalendarItems.Count
                    intCurrentAppointment = 1



                    'set the total count for the progress bar
                    RaiseEvent InitializedProcess(intTotalAppointments, "Synchronizing Outlook Appointments")

                    'doop through each appointment and save it

                    Do While olAppointment IsNot Nothing

                        If CancelProcess = True Then
                            Exit Function
                        End If


                        GC.Collect()

                        'This it to get the TalneVio UniqueCode that may have been assigned in the UI explicitly.  
                        If TypeOf olAppointment Is Outlook.AppointmentItem Then
                            'Check to see if there is already a reference to the TalneVioID
                            'There are certain occassions when a user property will not show up on the find
                            Try
                                Try
                                    GUID = olAppointment.UserProperties.Find("TalneVioID")
                                Catch

                                End Try


                                If GUID IsNot Nothing Then
                                    intTalneVioAppointmentUniqueCode = Val(GUID.Value)
                                Else
                                    intTalneVioAppointmentUniqueCode = -1
                                End If
                            Catch ex As Exception
                                GUID = Nothing
                                intTalneVioAppointmentUniqueCode = -1
                            End Try


                            'can't check for access denied because the type of the user property is "Object"
                            'access denied is for when a user property is searched and it doesn't exist
                            'check to see if the user property has been found
                            'This still hasn't beem tested
                            Try
                                GUID = olAppointment.UserProperties.Find("TalneVioID")
                            Catch

                            End Try


                            If GUID Is Nothing Then
                                newAppointmentUC = AddAppointmentToSRDBAndCalendar(olAppointment)

                                'Add the UserProperty
                                GUID = olAppointment.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olText)
                                GUID.Value = newAppointmentUC

                                olAppointment.Save()

                            Else
                                'Add the appointment in if it hasn't been deleted since the last synch
                                If BLAppointment.DoesAppointmentExist(intTalneVioAppointmentUniqueCode, SR.PublicVariables.CurrentUserID) = False Then

                                    newAppointmentUC = AddAppointmentToSRDBAndCalendar(olAppointment)

                                    'Add the UserProperty
                                    GUID.Value = newAppointmentUC
                                    olAppointment.Save()

                                Else
                                    ' The tagged record exists, so it is overwritten from Outlook
                                    ' whatever its modification dates.
                                    AddAppointmentToSRDBAndCalendar(olAppointment, intTalneVioAppointmentUniqueCode)
                                End If

                            End If

                            'update the prgress bar
                            RaiseEvent ProcessedItem(intCurrentAppointment, intTotalAppointments, "Importing Outlook Appointment " & intCurrentAppointment & " of " & intTotalAppointments & "...")

                        End If

                        ' The counter advances for every item, so the ProcessedItem numbers skip
                        ' any item that is not an appointment.
                        intCurrentAppointment += 1

                        ' GetNext returns Nothing after the last item, which ends the loop.
                        olAppointment = olCalendarItems.GetNext

                    Loop


                    'Reset all synch flags to false - indicating the appointment has not been processed with the current sync
                    BLAppointment.UpdateAppointmentsSynchFlag()

                    RaiseEvent FinishedProcess()

                    'Reload the current calendar view is sync is in progress
                    If TypeOf TalneVioApp.ActiveFolder Is CalendarFolder Then
                        TalneVioApp.RootFolder.CalendarFolder.Load()
                    End If

                Catch ex As Exception
                    GeneralErrorHandler(ex)
                End Try

            Finally
                CleanUpOutlookObjects()
            End Try
        End Function

        ''' <summary>
        ''' This function exports TalneVio Appointments to Outlook
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>This function will not export any appointments that originated from Outlook - call ImportOutlookAppointments to load the 
        ''' Oulook appointments into TalneVio
        ''' </remarks>
        Public Function ExportSRAppointments()
            ' Export only: every local appointment is written to Outlook. An Outlook copy already
            ' tagged with its ID is deleted first, so each one is recreated rather than updated.
            Dim olAppointment As Outlook.AppointmentItem
            Dim JanusAppointment As New ScheduleAppointment
            Dim BLAppointment As New SRBusinessLogic.SRBLAppointment
            Dim intCurrentItemCount As Integer
            Dim intTalneVioID As Integer

            Try
                Try

                    'reset the processing variables
                    ResetProcessing()

                    CreateOutlookObjects()

                    'counts the total number of tasks for the progress bar
                    Dim totalapts As Integer = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                    intCurrentItemCount = 0

                    'set the total count for the progress bar
                    RaiseEvent InitializedProcess(totalapts, "Synchronizing TalneVio Appointments")

                    'loop through  the calendar objects
                    Do While intCurrentItemCount < CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count

                        If CancelProcess = True Then
                            Exit Function
                        End If

                        GC.Collect()

                        'Export the TalneVio Appointment
                        If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intCurrentItemCount).GetValue("ItemType") = "Appointment" Then
                            intTalneVioID = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intCurrentItemCount).GetValue("AppointmentsUC")


                            If BLAppointment.IsAppointmentSavedInOutlook(intTalneVioID) = True Then
                                Dim strFilter As String

                                ' The tag is stored as text, so the ID is compared as a quoted
                                ' string. For example, ID 42 gives [TalneVioID] = '42'.
                                strFilter = "[TalneVioID] = '" & intTalneVioID & "'"
                                Try
                                    olAppointment = myOLCalendar.Items.Find(strFilter)
                                Catch
                                End Try

                                If olAppointment IsNot Nothing Then
                                    Try
                                        ' A failed delete is ignored and a new copy is still
                                        ' created below.
                                        olAppointment.Delete()
                                    Catch

                                    End Try
                                End If

                            End If
                            JanusAppointment = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(intCurrentItemCount)
                            SaveAppointmentInOutlook(intTalneVioID, JanusAppointment)

                        End If


                        'update the progress bar
                        RaiseEvent ProcessedItem(intCurrentItemCount + 1, totalapts, "Synching TalneVio Appointment " & intCurrentItemCount & " of " & totalapts & "...")

                        intCurrentItemCount += 1
                    Loop


                    BLAppointment.UpdateAppointmentsSynchFlag()
                    RaiseEvent FinishedProcess()

                Catch ex As Exception
                    GeneralErrorHandler(ex)
                End Try

            Finally
                CleanUpOutlookObjects()
            End Try
        End Function

        ''' <summary>
        ''' This function exports the TalneVio Appointment to outlook - conflict checking and existing items are handled by
        ''' the calling function - this function just adds the TalneVio AppointmentsUC as a UserProperty to the Outlook
        ''' Appointment
        ''' </summary>
        ''' <param name="AppointmentUC"></param>
        ''' <param name="JanusAppt"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SaveAppointmentInOutlook(ByVal AppointmentUC As Long, ByVal JanusAppt As ScheduleAppointment, Optional ByVal olAppointment As Outlook.AppointmentItem = Nothing)
            ' Uses myOLCalendar and myOLApplication, so it may only be called while
            ' CreateOutlookObjects has set them, inside one of the sync methods. An AppointmentUC
            ' of 0 does nothing. When no Outlook item is passed, a new one is created and tagged
            ' with the ID.
            Dim objAppointment As New ZallaLix.clsAppointment
            Dim strBody As String
            Dim GUID As Outlook.UserProperty
            Dim blnNew As Boolean
            Dim colAppointments As New Collection
            Dim myOLCalendarItems As Outlook.Items

            'bring this stuff into a function because it will be used by both
            Dim BLAppointment As New SRBusinessLogic.SRBLAppointment
            Dim BLAdmin As New SRBusinessLogic.SRBLAdmin

            Try

                'sort the items in the calendar folder
                myOLCalendar.Items.Sort("[Start]")
                myOLCalendar.Items.IncludeRecurrences = True
                myOLCalendarItems = myOLCalendar.Items

                'check that there is at least one record
                If AppointmentUC <> 0 Then

                    ' A caller-supplied item keeps its existing TalneVioID tag; only newly created
                    ' items are tagged below.
                    If olAppointment Is Nothing Then
                        blnNew = True
                        olAppointment = myOLApplication.CreateItem(Outlook.OlItemType.olAppointmentItem)
                    Else
                        blnNew = False
                    End If

                    objAppointment = BLAppointment.GetAppointment(AppointmentUC, FenriLio.PublicVariables.CurrentUserID)

                    'check for the existence of an Appointment
                    If objAppointment IsNot Nothing Then

                        ' Start is set before Duration so the end is worked out from the new
                        ' start. For example, 9:00 to 10:30 gives a Duration of 90 minutes.
                        olAppointment.Start = objAppointment.StartDateTime

                        ' When the notes are empty, strBody stays unset and the Outlook body is
                        ' cleared.
                        If objAppointment.Notes <> "" Then
                            strBody = objAppointment.Notes
                        End If

                        With olAppointment

                            .Duration = DateDiff("n", objAppointment.StartDateTime, objAppointment.EndDateTime)
                            .Subject = objAppointment.Subject
                            .Body = strBody
                            .ReminderSet = objAppointment.ReminderPopUp

                            If objAppointment.ReminderPopUp = True Then
                                ' Seconds in the interval are dropped. For example, 1 day, 2 hours
                                ' and 15 minutes gives 15 + 120 + 1440 = 1575 minutes.
                                .ReminderMinutesBeforeStart = JanusAppt.Reminder.ReminderInterval.Minutes + (60 * JanusAppt.Reminder.ReminderInterval.Hours) + (60 * 24 * JanusAppt.Reminder.ReminderInterval.Days)
                            End If
                            .Categories = BLAdmin.GetCategoryName(objAppointment.CategoryUC)

                            ' Local priorities 1, 2 and 3 map to Outlook importance 0 (low), 1
                            ' (normal) and 2 (high). Values outside that range are clamped, so 5
                            ' becomes 2 and 0 becomes 0. The import adds 1 back.
                            If objAppointment.PriorityUC - 1 > 2 Then
                                olAppointment.Importance = 2
                            ElseIf objAppointment.PriorityUC - 1 < 0 Then
                                olAppointment.Importance = 0
                            Else
                                olAppointment.Importance = objAppointment.PriorityUC - 1
                            End If

                            ' Recurrence is written only when the local record holds a pattern and
                            ' the schedule item is also recurring.
                            If objAppointment.RecurrencePattern <> "" And JanusAppt.IsRecurring Then
                                Dim var As Outlook.RecurrencePattern
                                Dim oday As Outlook.OlDaysOfWeek
                                Dim lDayOfMonth As Integer
                                var = .GetRecurrencePattern()
                                Select Case JanusAppt.RecurrencePattern.RecurrenceType

                                    Case Janus.Windows.Schedule.RecurrenceType.Daily
                                        If JanusAppt.RecurrencePattern.DailyRecurrenceMode = DailyRecurrenceMode.EveryWeekDay Then
                                            ' Outlook has no weekday-only daily pattern, so this
                                            ' is stored as weekly with a Monday-to-Friday mask.
                                            var.RecurrenceType = Outlook.OlRecurrenceType.olRecursWeekly

                                            ' The day values are distinct bit flags, so adding
                                            ' them gives the same result as combining them with
                                            ' Or.
                                            oday = Outlook.OlDaysOfWeek.olMonday + Outlook.OlDaysOfWeek.olTuesday + Outlook.OlDaysOfWeek.olWednesday + Outlook.OlDaysOfWeek.olThursday + Outlook.OlDaysOfWeek.olFriday
                                            var.DayOfWeekMask = oday

                                        ElseIf JanusAppt.RecurrencePattern.DailyRecurrenceMode = DailyRecurrenceMode.EveryWeekendDay Then
                                            var.RecurrenceType = Outlook.OlRecurrenceType.olRecursWeekly
                                            oday = JanusAppt.RecurrencePattern.DayOfWeek
                                            var.DayOfWeekMask = Outlook.OlDaysOfWeek.olSunday + Outlook.OlDaysOfWeek.olSaturday

                                        ElseIf JanusAppt.RecurrencePattern.DailyRecurrenceMode = DailyRecurrenceMode.Interval Then
                                            var.RecurrenceType = Outlook.OlRecurrenceType.olRecursDaily

                                            var.Interval = JanusAppt.RecurrencePattern.Interval
                                        End If
                                    Case Janus.Windows.Schedule.RecurrenceType.Monthly

                                        var.RecurrenceType = Outlook.OlRecurrenceType.olRecursMonthly

                                        lDayOfMonth = JanusAppt.RecurrencePattern.DayOfMonth
                                        var.DayOfMonth = lDayOfMonth
                                        var.Interval = JanusAppt.RecurrencePattern.Interval
                                    Case Janus.Windows.Schedule.RecurrenceType.MonthNth

                                        var.RecurrenceType = Outlook.OlRecurrenceType.olRecursMonthNth

                                        oday = JanusAppt.RecurrencePattern.DayOfWeek
                                        ' The schedule's DayOfWeek value is used directly as an
                                        ' Outlook day mask, so both must use the same bit layout.
                                        ' The import copies the mask straight back.
                                        var.DayOfWeekMask = oday
                                        Dim lNth As Integer
                                        lNth = JanusAppt.RecurrencePattern.OccurrenceInMonth
                                        var.Instance = JanusAppt.RecurrencePattern.OccurrenceInMonth
                                    Case Janus.Windows.Schedule.RecurrenceType.Weekly
                                        var.RecurrenceType = Outlook.OlRecurrenceType.olRecursWeekly

                                        oday = JanusAppt.RecurrencePattern.DayOfWeek
                                        var.DayOfWeekMask = oday

                                        var.Interval = JanusAppt.RecurrencePattern.Interval

                                    Case Janus.Windows.Schedule.RecurrenceType.Yearly

                                        var.RecurrenceType = Outlook.OlRecurrenceType.olRecursYearly
                                    Case Janus.Windows.Schedule.RecurrenceType.YearNth
                                        var.RecurrenceType = Outlook.OlRecurrenceType.olRecursYearNth

                                End Select


                                ' Exactly one end mode is applied. Any other end mode leaves
                                ' Outlook's default end.
                                var.PatternStartDate = JanusAppt.RecurrencePattern.PatternStartDate
                                If JanusAppt.RecurrencePattern.RecurrenceEndMode = RecurrenceEndMode.PatternEndDate Then
                                    var.PatternEndDate = JanusAppt.RecurrencePattern.PatternEndDate
                                ElseIf JanusAppt.RecurrencePattern.RecurrenceEndMode = RecurrenceEndMode.NoEndDate Then
                                    var.NoEndDate = True
                                ElseIf JanusAppt.RecurrencePattern.RecurrenceEndMode = RecurrenceEndMode.Ocurrences Then
                                    var.Occurrences = JanusAppt.RecurrencePattern.Occurrences
                                End If

                                var = Nothing
                            End If


                        End With

                        ' The saved-in-Outlook flag is what later syncs use to tell an exported
                        ' appointment from one that has never reached Outlook.
                        BLAppointment.UpdateAppointmentSavedInOutlookFlag(objAppointment.AppointmentsUC)

                    End If


                    If blnNew = True Then
                        GUID = olAppointment.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olText)

                        GUID.Value = objAppointment.AppointmentsUC

                    End If

                    ' The item is saved even when it is not new, so changes to a caller-supplied
                    ' item are kept.
                    olAppointment.Save()


                End If

            Catch ex As Exception
                GeneralErrorHandler(ex)
            Finally
            End Try
        End Function

        ''' <summary>
        ''' Updates the TalneVio Appointment from the information passed from Outlook
        ''' </summary>
        ''' <remarks>
        ''' this function IS NOT NEEDED SINCE A SECOND SIMPLE APPOINTMENT SHOULD BE ADDED WHEN IMPORTING
        ''' FROM OUTLOOK
        ''' </remarks>
        Private Function UpdateAppointmentInSRDBAndCalendar(ByVal OutlookAppointment As Outlook.AppointmentItem, Optional ByVal AppointmentUC As Integer = 0)

            Dim JanusAppointment As ScheduleAppointment
            Dim blnNew As Boolean
            Dim BLAppointment As SRBusinessLogic.SRBLAppointment
            Dim DA As ZallaLix.SYSATRAAppointment
            Dim SRBase As ZallaLix.SYSATRABase
            Dim objAppointment As ZallaLix.clsAppointment
            Dim appointmentlength As System.TimeSpan = Nothing


            Try
                objAppointment = New ZallaLix.clsAppointment
                SRBase = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
                DA = New ZallaLix.SYSATRAAppointment("TalneVio LLC", "TalneVio")
                BLAppointment = New SRBusinessLogic.SRBLAppointment

                JanusAppointment = New ScheduleAppointment

                If AppointmentUC = 0 Then
                    objAppointment.AppointmentsUC = SRBase.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
                    blnNew = True
                Else
                    objAppointment = BLAppointment.GetAppointment(AppointmentUC, FenriLio.PublicVariables.CurrentUserID)
                    blnNew = False
                End If


                objAppointment.AppointmentsUC = SRBase.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
                objAppointment.Subject = OutlookAppointment.Subject
                objAppointment.Notes = OutlookAppointment.Body
                objAppointment.StartDateTime = OutlookAppointment.Start
                objAppointment.EndDateTime = OutlookAppointment.End
                objAppointment.PriorityUC = OutlookAppointment.Importance + 1
                objAppointment.CategoryUC = 0
                objAppointment.ReminderPopUp = OutlookAppointment.ReminderSet
                objAppointment.WhoEntered = SR.PublicVariables.CurrentUserID


                JanusAppointment.Text = objAppointment.Subject
                JanusAppointment.Owner = "Company"
                JanusAppointment.Description = objAppointment.Notes & ""
                JanusAppointment.Move(objAppointment.StartDateTime, objAppointment.EndDateTime)

                If OutlookAppointment.IsRecurring Then
                    JanusAppointment.RecurrencePattern = New RecurrencePattern
                    With JanusAppointment.RecurrencePattern
                        Select Case OutlookAppointment.GetRecurrencePattern.RecurrenceType
                            Case Outlook.OlRecurrenceType.olRecursDaily
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Daily
                                .DailyRecurrenceMode = DailyRecurrenceMode.Interval
                                .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                            Case Outlook.OlRecurrenceType.olRecursMonthly
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Monthly
                                .DayOfMonth = OutlookAppointment.GetRecurrencePattern.DayOfMonth
                                .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                            Case Outlook.OlRecurrenceType.olRecursMonthNth
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.MonthNth
                                .DayOfWeek = OutlookAppointment.GetRecurrencePattern.DayOfWeekMask
                                .OccurrenceInMonth = OutlookAppointment.GetRecurrencePattern.Instance
                            Case Outlook.OlRecurrenceType.olRecursWeekly
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Weekly
                                .DayOfWeek = OutlookAppointment.GetRecurrencePattern.DayOfWeekMask
                                .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                            Case Outlook.OlRecurrenceType.olRecursYearly
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Yearly
                                .DayOfMonth = OutlookAppointment.GetRecurrencePattern.DayOfMonth
                                .MonthOfYear = OutlookAppointment.GetRecurrencePattern.MonthOfYear
                                .OccurrenceInMonth = OutlookAppointment.GetRecurrencePattern.Instance
                            Case Outlook.OlRecurrenceType.olRecursYearNth
                                .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.YearNth
                        End Select
                        .PatternStartDate = OutlookAppointment.GetRecurrencePattern.PatternStartDate
                        If OutlookAppointment.GetRecurrencePattern.NoEndDate = True Then
                            .RecurrenceEndMode = RecurrenceEndMode.NoEndDate
                        ElseIf Not IsDBNull(OutlookAppointment.GetRecurrencePattern.PatternEndDate) Then
                            .RecurrenceEndMode = RecurrenceEndMode.PatternEndDate
                            .PatternEndDate = OutlookAppointment.GetRecurrencePattern.PatternEndDate
                        Else
                            .Occurrences = OutlookAppointment.GetRecurrencePattern.Occurrences
                        End If
                    End With
                    objAppointment.RecurrencePattern = JanusAppointment.RecurrencePatternInfo
                End If


                If objAppointment.ReminderPopUp = True Then
                    JanusAppointment.Reminder.Enabled = True
                    appointmentlength = New System.TimeSpan(0, OutlookAppointment.ReminderMinutesBeforeStart, 0)
                    JanusAppointment.Reminder.ReminderInterval = appointmentlength
                End If


                'Put myOutlook.Appointment Value in DB
                'Put myOutlook.Appointment Value in UI - yes if this works it is ridiculous that you just have to call an event 
                'that is already being executed on form close.  In the calendar screen I can just call the load event and it loops through
                'the recordset

                appointmentlength = Nothing
                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(JanusAppointment)
                JanusAppointment.SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
                JanusAppointment.SetValue("ItemType", "Appointment")

                objAppointment.AppointmentLayout = JanusAppointment.GetValue("AppointmentLayout")
                DA.SaveAppointment(objAppointment, False)

            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try

        End Function

        ''' <summary>
        ''' This does the same thing as UpdateTaskInSRDBAndCalendar
        ''' </summary>
        ''' <param name="OutlookAppointment"></param>
        ''' <param name="AppointmentsUC"></param>
        ''' <remarks></remarks>
        Private Function AddAppointmentToSRDBAndCalendar(ByVal OutlookAppointment As Outlook.AppointmentItem, Optional ByVal AppointmentsUC As Integer = 0) As Integer
            ' Writes an Outlook appointment into the local database and the schedule view, and
            ' returns the local ID to be stored in the item's TalneVioID property. An ID of 0
            ' creates a new record; any other ID replaces that record and its schedule item.
            Dim JanusAppointment As ScheduleAppointment
            Dim blnNew As Boolean
            Dim BLAppointment As SRBusinessLogic.SRBLAppointment
            Dim SRBase As ZallaLix.SYSATRABase
            Dim objAppointment As ZallaLix.clsAppointment
            Dim appointmentlength As System.TimeSpan = Nothing
            Dim strAssignedBy As String
            Dim blnReplaced As Boolean
            Dim j As Integer

            objAppointment = New ZallaLix.clsAppointment
            SRBase = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
            BLAppointment = New SRBusinessLogic.SRBLAppointment
            JanusAppointment = New ScheduleAppointment

            ' This stays True for the whole add and is cleared at the end. There is no Try here,
            ' so an exception leaves it True and passes to the caller's handler.
            TalneVioApp.ab.SavingAppointment = True

            'originally tried to put this stuff into a function so it could easily be called both for adding from the
            'toolbar but I wasn't able to get the repeating from the schedule appointment
            If AppointmentsUC = 0 Then
                objAppointment.AppointmentsUC = SRBase.GetNextUniqueCode("tblAppointments", "AppointmentsUC", "", 0, False)
                blnNew = True
                ' Only a new record gets the current user as its related user. An existing record
                ' keeps its own.
                strAssignedBy = SR.PublicVariables.CurrentUserID
                objAppointment.RelatedUsers = strAssignedBy
            Else
                objAppointment = BLAppointment.GetAppointment(AppointmentsUC, FenriLio.PublicVariables.CurrentUserID)
                blnNew = False
            End If

            objAppointment.Subject = OutlookAppointment.Subject
            objAppointment.Notes = OutlookAppointment.Body
            objAppointment.StartDateTime = OutlookAppointment.Start
            objAppointment.EndDateTime = OutlookAppointment.End
            ' This is the inverse of the export mapping: Outlook importance 0, 1 and 2 becomes
            ' priority 1, 2 and 3.
            objAppointment.PriorityUC = OutlookAppointment.Importance + 1
            ' The category is not carried over from Outlook; every import resets it to 0.
            objAppointment.CategoryUC = 0
            objAppointment.ReminderPopUp = OutlookAppointment.ReminderSet
            objAppointment.WhoEntered = SR.PublicVariables.CurrentUserID

            JanusAppointment.Text = objAppointment.Subject
            JanusAppointment.Owner = "Company"
            JanusAppointment.Description = objAppointment.Notes & ""
            JanusAppointment.Move(objAppointment.StartDateTime, objAppointment.EndDateTime)

            If OutlookAppointment.IsRecurring Then
                JanusAppointment.RecurrencePattern = New RecurrencePattern
                With JanusAppointment.RecurrencePattern
                    Select Case OutlookAppointment.GetRecurrencePattern.RecurrenceType
                        Case Outlook.OlRecurrenceType.olRecursDaily
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Daily
                            .DailyRecurrenceMode = DailyRecurrenceMode.Interval
                            .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                        Case Outlook.OlRecurrenceType.olRecursMonthly
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Monthly
                            .DayOfMonth = OutlookAppointment.GetRecurrencePattern.DayOfMonth
                            .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                        Case Outlook.OlRecurrenceType.olRecursMonthNth
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.MonthNth
                            .DayOfWeek = OutlookAppointment.GetRecurrencePattern.DayOfWeekMask
                            .OccurrenceInMonth = OutlookAppointment.GetRecurrencePattern.Instance
                        Case Outlook.OlRecurrenceType.olRecursWeekly
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Weekly
                            .DayOfWeek = OutlookAppointment.GetRecurrencePattern.DayOfWeekMask
                            .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                        Case Outlook.OlRecurrenceType.olRecursYearly
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.Yearly
                            .DayOfMonth = OutlookAppointment.GetRecurrencePattern.DayOfMonth
                            .MonthOfYear = OutlookAppointment.GetRecurrencePattern.MonthOfYear
                        Case Outlook.OlRecurrenceType.olRecursYearNth
                            .RecurrenceType = Janus.Windows.Schedule.RecurrenceType.YearNth
                            .DayOfWeek = OutlookAppointment.GetRecurrencePattern.DayOfWeekMask
                            .Interval = OutlookAppointment.GetRecurrencePattern.Interval
                            .MonthOfYear = OutlookAppointment.GetRecurrencePattern.MonthOfYear
                            ' Outlook's instance 5 means the last such weekday in the month. Any
                            ' other value leaves the schedule default.
                            Select Case OutlookAppointment.GetRecurrencePattern.Instance
                                Case 1
                                    .OccurrenceInMonth = OccurrenceInMonth.First
                                Case 2
                                    .OccurrenceInMonth = OccurrenceInMonth.Second
                                Case 3
                                    .OccurrenceInMonth = OccurrenceInMonth.Third
                                Case 4
                                    .OccurrenceInMonth = OccurrenceInMonth.Fourth
                                Case 5
                                    .OccurrenceInMonth = OccurrenceInMonth.Last
                            End Select
                    End Select
                    .PatternStartDate = OutlookAppointment.GetRecurrencePattern.PatternStartDate
                    If OutlookAppointment.GetRecurrencePattern.NoEndDate = True Then
                        .RecurrenceEndMode = RecurrenceEndMode.NoEndDate
                    ElseIf Not IsDBNull(OutlookAppointment.GetRecurrencePattern.PatternEndDate) Then
                        .RecurrenceEndMode = RecurrenceEndMode.PatternEndDate
                        .PatternEndDate = OutlookAppointment.GetRecurrencePattern.PatternEndDate
                    Else
                        ' Occurrences is used only when there is no end flag and the end date is
                        ' DBNull.
                        .Occurrences = OutlookAppointment.GetRecurrencePattern.Occurrences
                    End If
                End With
                objAppointment.RecurrencePattern = JanusAppointment.RecurrencePatternInfo
            End If

            If objAppointment.ReminderPopUp = True Then
                JanusAppointment.Reminder.Enabled = True
                ' The minutes become a TimeSpan. For example, 1575 gives 1 day, 2 hours and 15
                ' minutes, which the export turns back into 1575.
                appointmentlength = New System.TimeSpan(0, OutlookAppointment.ReminderMinutesBeforeStart, 0)
                JanusAppointment.Reminder.ReminderInterval = appointmentlength

            End If

            ' For an update, the first non-to-do schedule item with this ID is removed before the
            ' new one is added, so the view never holds two copies of it.
            If blnNew = False Then
                blnReplaced = False
                j = 0
                Do Until blnReplaced = True Or j = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                    'roll thru array til we find an Appointment with the same uniquecode
                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(j).GetValue("ItemType") <> "ToDo" Then
                        If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(j).GetValue("AppointmentsUC") = AppointmentsUC Then
                            ' This is raised just before the Remove call and is not cleared in
                            ' this method.
                            FenriLio.PublicVariables.dontDeleteAppointment = True
                            CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Remove(CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(j))
                            blnReplaced = True
                        End If
                    End If
                    j = j + 1
                Loop
            End If

            ' The item is added to the schedule first. Its layout and custom values are then read
            ' and set on the item that is now in the schedule.
            CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Add(JanusAppointment)
            objAppointment.AppointmentLayout = JanusAppointment.GetValue("AppointmentLayout")
            JanusAppointment.SetValue("AppointmentsUC", objAppointment.AppointmentsUC)
            JanusAppointment.SetValue("ItemType", "Appointment")
            JanusAppointment.SetValue("Completed", objAppointment.Completed)
            JanusAppointment.SetValue("ReminderPopup", objAppointment.ReminderPopUp)
            JanusAppointment.SetValue("ReminderEmail", objAppointment.ReminderEmail)

            If blnNew = True Then
                BLAppointment.SaveAppointment(objAppointment, True)
            Else
                BLAppointment.UpdateAppointment(objAppointment, True)
            End If
            ' These flags mark the appointment as handled in this run and as present in Outlook,
            ' so the export pass skips it.
            BLAppointment.UpdateAppointmentSynchFlag(objAppointment.AppointmentsUC)
            BLAppointment.UpdateAppointmentSavedInOutlookFlag(objAppointment.AppointmentsUC)
            TalneVioApp.ab.SavingAppointment = False

            ' The caller writes this value into the Outlook item's TalneVioID property.
            AddAppointmentToSRDBAndCalendar = objAppointment.AppointmentsUC
        End Function

        Private Sub SetFilterConditions()
            'Are the Top 24 sorts the same as in ContactResults ??
            Try
                Dim fld As ScheduleField
                Dim filterCondition As New ScheduleFilterCondition

                fld = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Fields("ItemType")

                filterCondition.Field = fld
                filterCondition.ConditionOperator = Janus.Windows.Schedule.ConditionOperator.Equal
                filterCondition.Value1 = "ToDo"
                CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.FilterCondition = filterCondition
            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the first schedule item typed "Appointment" whose AppointmentsUC matches the
        ''' given ID, or Nothing when none matches or an error is logged.
        ''' </summary>
        Public Shared Function FindJanusAppointment(ByVal AppointmentUC As Integer) As ScheduleAppointment
            'goes through the list of current appointments and returns the appropriate one to update
            Dim i As Integer
            Dim found As Boolean

            Try

                i = 0
                found = False
                For i = 0 To CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count
                    ' The loop runs up to Count, but it leaves at i = Count, so
                    ' Appointments(Count) is never read.
                    If i = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments.Count Or found = True Then
                        Exit For
                    End If
                    If CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("ItemType") = "Appointment" Then
                        If AppointmentUC = CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i).GetValue("AppointmentsUC") Then
                            found = True
                            Return CType(TalneVioApp.RootFolder.CalendarFolder.CurrentContentView, ScheduleView).Schedule.Appointments(i)
                        End If
                    End If

                Next
            Catch ex As Exception
                ErrorHandling.HandleError(ex, "", False, False)
            End Try
        End Function


#Region " General - must be in all Synch classes "
        ''' <summary>
        ''' Cancels the current synching process
        ''' </summary>
        ''' <remarks>
        ''' If tasks are being added to a datatable instead of directly to Outlook, the 
        ''' datatable must be reset at the same time the cancel method is called before the
        ''' synching process begins again.
        ''' </remarks>
        Public Sub CancelProcessing()
            ' This is checked only between items, so the item in progress always finishes before
            ' the loop stops.
            CancelProcess = True
        End Sub

        ''' <summary>
        ''' Resets the global cancel variable
        ''' </summary>
        ''' <remarks>Must be called before any synching process begins</remarks>
        Public Sub ResetProcessing()
            ' Every public sync method calls this first, so a cancel from an earlier run does not
            ' stop the next one.
            CancelProcess = False
        End Sub


        ''' <summary>
        ''' COM errors get user-facing messages. All other errors go to the general handler.
        ''' </summary>
        Private Sub GeneralErrorHandler(ByVal exc As Exception)
            If TypeOf (exc) Is System.Runtime.InteropServices.COMException Then
                ' The message is compared case-insensitively. A refusal of access to Outlook
                ' cancels the run and raises FinishedProcess, so a listening progress display can
                ' close.
                If LCase(exc.Message) = "operation aborted" Then
                    MsgBoxes.StandardError("Could not process - no permission was given to TalneVio to access Outlook!", "No Permission")
                    CancelProcess = True
                    RaiseEvent FinishedProcess()
                    'Additional error checking for when Outlook can't even be opened and the non-English version message is returned from Windows
                ElseIf Misc.IsOutlookOpen() = FenriLio.Enums.eOutlookIsOpen.eNo Then
                    MsgBoxes.StandardError("Could not process - Outlook must be open for sync to work correctly!", "TalneVio")
                Else
                    ErrorHandling.HandleError(exc, "", False, False)
                End If
            Else
                ErrorHandling.HandleError(exc, "", False, False)
            End If
        End Sub

        ''' <summary>
        ''' Clean up all of the Outlook Application Objects
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CleanUpOutlookObjects()

            Try
                ' this is necessary or two versions of Outlook will run sometimes, and sync won't work
                myOLApplication = Nothing
                myOLNamespace = Nothing
                myOLCalendar = Nothing

            Catch ex As Exception
                GeneralErrorHandler(ex)
            End Try

        End Sub

#End Region

    End Class
End Namespace
