' Moves contact data between the local Outlook default Contacts folder and the TalneVio address
' book, and opens new Outlook mail windows. Each sync run starts Outlook through CreateTheObject,
' clears the shared CancelProcess flag, and walks the default Contacts folder and its direct
' subfolders. Progress is reported through the InitializedProcess, ProcessedItem and
' FinishedProcess events. Outlook items and address-book rows are linked by a numeric TalneVioID
' user property on each contact item, which export and import add when it is missing and compare
' against to decide whether to skip, update or create. Because events are raised synchronously, a
' listener can call CancelProcessing from a progress handler, and the loop stops at its next
' check.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports ZallaLix
Imports FenriLio.Functions
Imports SRBusinessLogic.Global.Functions

Public Class SRBLOutlook

    ''' <summary>
    ''' Raised when category text cannot be carried across: on import when the Outlook categories
    ''' map to no entry type, and on export when the row's OutlookCategories value is empty. The
    ''' item is still processed in both cases.
    ''' </summary>
    Public Event MapOutOfSync()
    Public Event FinishedProcess()
    ''' <summary>
    ''' Hands out the table before it is filled, so the listener holds the same DataTable whose rows
    ''' are then added or marked.
    ''' </summary>
    Public Event InitializedDataTable(ByVal DataTable As DataTable)
    ''' <summary>
    ''' Count starts at 1 and is measured against the TotalCount of the current table or folder, not
    ''' the whole run.
    ''' </summary>
    Public Event ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
    ''' <summary>
    ''' Raised once for a table or once per folder walk, so during folder walks TotalCount starts
    ''' over for each subfolder.
    ''' </summary>
    Public Event InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String)

    ''' <summary>
    ''' Declared WithEvents so olMail_Send runs when the user sends the window that ShowOutlookEmail
    ''' opens on its normal path.
    ''' </summary>
    Private WithEvents olMail As Outlook.MailItem
    ''' <summary>
    ''' Used only on the error path of ShowOutlookEmail. It is not WithEvents, so sending this item
    ''' does not reach olMail_Send.
    ''' </summary>
    Private olMail2 As Outlook.MailItem
    ''' <summary>
    ''' Stop flag read by the long loops in this class. The four sync entry points clear it first
    ''' through ResetProcessing. After a cancel it stays set until the next of those runs starts.
    ''' </summary>
    Private CancelProcess As Boolean
    Private CategoryMapOption As String

    ''' <summary>
    ''' Only sets the flag. A running loop sees it after its next ProcessedItem event or at a folder
    ''' boundary, and returns with the work done so far kept.
    ''' </summary>
    Public Sub CancelProcessing()
        CancelProcess = True
    End Sub
    ''' <summary>
    ''' Called at the start of each sync run, so a cancel left over from an earlier run does not
    ''' stop the new one.
    ''' </summary>
    Public Sub ResetProcessing()
        CancelProcess = False
    End Sub

    ''' <summary>
    ''' Opens a new, unsent Outlook mail window addressed to emailaddress. When modal is True the
    ''' call blocks until the window closes. Any error after On Error GoTo L0 sends control to L0,
    ''' which repeats the same steps with a second item held in olMail2. Both paths return True.
    ''' </summary>
    Public Function ShowOutlookEmail(ByVal contactuc As Long, ByVal emailaddress As String, Optional ByVal modal As Boolean = 0) As Boolean
        Dim olApp As Outlook.Application
        olApp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        On Error GoTo L0
        ' CreateItem(0) asks Outlook for a mail item. The result is stored in the WithEvents field
        ' so that its Send event is hooked.
        olMail = CType(olApp.CreateItem(0), Outlook.MailItem)
        olMail.To = emailaddress
        If modal = True Then
            olMail.Display(True) 'Modal 
        Else
            olMail.Display()
        End If
        Return True
' Reached only through the error handler; the Return True above keeps the normal path from falling
' into it.
L0:     olMail2 = CType(olApp.CreateItem(0), Outlook.MailItem) 'ol.NewItem
        olMail2.To = emailaddress
        If modal = True Then
            olMail2.Display(True) 'Modal 
        Else
            olMail2.Display()
        End If
        Return True
    End Function

    'Exports Contacts from TalneVio to Outlook.
    Public Function GetTalneVioContactsDataTable(ByVal userid As String, ByVal useruc As Long, _
            ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String) As DataTable
        ' Builds the export picker. It loads the user's visible address-book rows with a Boolean
        ' Export? column, then marks a row True when a contact with the same TalneVioID already
        ' exists in the Outlook default Contacts folder or one of its direct subfolders. Events
        ' come in this order: InitializedDataTable, InitializedProcess, one ProcessedItem per row,
        ' then FinishedProcess. On cancel the partly marked table is returned without
        ' FinishedProcess.
        Dim dataaccess As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim contactcnt As Integer, cntr As Integer
        Dim srcontacts As DataTable

        ResetProcessing()

        ' Create New Outlook Object
        Dim olapp As Outlook.Application
        olapp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim oLNameSpace As Outlook.NameSpace
        oLNameSpace = olapp.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = oLNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        Dim contactsbl As New SRBLAddressBook
        ' The select list starts Export? as a bit column set to 0 and aliases the columns to
        ' display names. ABookUniqueCode is carried as Hidden_TalneVioID for the Outlook lookup
        ' below.
        dataaccess.SQL = contactsbl.GetContactsForUserSQL(userid, useruc, ts, teamucs, "", "", "", "CAST (0 AS bit) AS [Export?], AbookFileAs AS [File As], AbookFirstName AS [First Name], ABookLastName AS [Last Name], ABookCorpTitle AS Title, ABookCompanyName AS Company, ABookUniqueCode AS Hidden_TalneVioID", "", "tblAddressBook.ABookFileAs", False, True, 0, 0, "", "", False)
        dataaccess.InitializeCommand()
        srcontacts = dataaccess.GetDataTable

        RaiseEvent InitializedDataTable(srcontacts)

        contactcnt = srcontacts.Rows.Count()
        RaiseEvent InitializedProcess(contactcnt, "Loading TalneVio Contacts...")

        'Contacts...
        For cntr = 0 To contactcnt - 1
            Dim myContactItem As Outlook.ContactItem = Nothing
            ' The Items.Find filter compares the TalneVioID user property with the row's id as
            ' quoted text; for example, id 42 gives [TalneVioID] = '42'.
            myContactItem = FindInFolderOrSub(olFolder, "[TalneVioID] = '" & CStr(srcontacts.Rows(cntr).Item("Hidden_TalneVioID")) & "'")
            If myContactItem Is Nothing Then
                srcontacts.Rows(cntr).Item("Export?") = False
            Else
                srcontacts.Rows(cntr).Item("Export?") = True
            End If

            RaiseEvent ProcessedItem(cntr + 1, contactcnt, "Loading TalneVio Contact " & (cntr + 1) & " of " & contactcnt & "...")
            ' The check follows the progress event, so a cancel requested inside that event
            ' handler takes effect before the next row.
            If CancelProcess = True Then
                Return srcontacts
            End If
        Next
        olapp = Nothing
        oLNameSpace = Nothing
        olFolder = Nothing

        RaiseEvent FinishedProcess()

        Return srcontacts
    End Function

    'Imports Contacts from Outlook to TalneVio.
    Public Function GetOutlookContactsDataTable() As DataTable
        ' Builds the import picker from Outlook. There is one row per contact item, first in the
        ' default Contacts folder and then in each direct subfolder, in folder order. Deeper
        ' subfolders are not visited. On cancel the remaining folders are skipped and the partial
        ' table is returned.
        Dim contactcnt As Integer, cntr As Integer
        Dim oLastContact As Outlook.ContactItem
        Dim contact As Outlook.ContactItem

        ResetProcessing()

        Dim oApp As Outlook.Application
        oApp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim oLNameSpace As Outlook.NameSpace
        oLNameSpace = oApp.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = oLNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        Dim dt As New DataTable
        dt.Columns.Add("Import?")
        dt.Columns.Add("File As")
        dt.Columns.Add("First Name")
        dt.Columns.Add("Last Name")
        dt.Columns.Add("Title")
        dt.Columns.Add("Company")
        dt.Columns.Add("Hidden_TalneVioID")
        dt.Columns.Add("Hidden_OutlookID")
        dt.Columns.Add("Folder")
        ' Set after Add so this column holds Boolean values; every other column keeps the default
        ' String type.
        dt.Columns("Import?").DataType = System.Type.GetType("System.Boolean")

        ' Raised before any rows exist, so rows added afterwards appear in the table the listener
        ' already received.
        RaiseEvent InitializedDataTable(dt)

        AddContactsInOutlookFolder(dt, olFolder)

        Dim counter As Integer = 1
        ' Only the immediate subfolders are walked. Each call raises its own InitializedProcess
        ' and FinishedProcess pair.
        For counter = 1 To olFolder.Folders.Count
            If CancelProcess = True Then Exit For
            AddContactsInOutlookFolder(dt, olFolder.Folders(counter))
        Next

        oApp = Nothing
        oLNameSpace = Nothing
        olFolder = Nothing

        Return dt
    End Function
    ''' <summary>
    ''' Appends one row per ContactItem in Folder and skips any other kind of item. Progress reports
    ''' the raw item index, so when a folder mixes in non-contact items, Count can jump and may stop
    ''' short of TotalCount. A cancel exits before FinishedProcess is raised.
    ''' </summary>
    Private Sub AddContactsInOutlookFolder(ByVal dt As DataTable, ByVal Folder As Outlook.MAPIFolder)
        Dim counter As Integer
        ' Held as Object, so the contact properties below are resolved late-bound at run time.
        Dim objOutlookContact As Object 'Outlook.ContactItem
        Dim contactcnt As Integer = Folder.Items.Count
        RaiseEvent InitializedProcess(contactcnt, "Loading Outlook Contacts...")

        For counter = 1 To contactcnt
            If TypeOf Folder.Items(counter) Is Outlook.ContactItem Then
                objOutlookContact = Folder.Items(counter)
                Dim row As DataRow
                row = dt.NewRow()

                ' Appending an empty string turns a missing property value into an empty string
                ' before it is stored in the row.
                row.Item("File As") = objOutlookContact.FileAs & ""
                row.Item("First Name") = objOutlookContact.FirstName & ""
                row.Item("Last Name") = objOutlookContact.LastName & ""
                row.Item("Title") = objOutlookContact.JobTitle & ""
                row.Item("Company") = objOutlookContact.CompanyName & ""
                row.Item("Hidden_OutlookID") = objOutlookContact.entryid & ""

                Dim prop As Outlook.UserProperty
                Try
                    prop = objOutlookContact.UserProperties.Find("TalneVioID")
                Catch
                End Try
                ' When no TalneVioID property comes back, the row gets an empty id and therefore
                ' starts unchecked.
                If prop Is Nothing Then
                    row.Item("Hidden_TalneVioID") = ""
                Else
                    row.Item("Hidden_TalneVioID") = prop.Value & ""
                End If

                ' Val reads the leading number, so an empty or non-numeric id gives 0 and the row
                ' starts unchecked; for example, "57" gives 57 and the row starts checked.
                If Val(row.Item("Hidden_TalneVioID")) = 0 Then
                    row.Item("Import?") = False
                Else
                    row.Item("Import?") = True
                End If
                ' Records which folder, top-level or subfolder, the contact came from.
                row.Item("Folder") = Folder.Name & ""

                dt.Rows.Add(row)

                RaiseEvent ProcessedItem(counter, contactcnt, "Loading Outlook Contact " & counter & " of " & contactcnt & "...")
                If CancelProcess = True Then Exit Sub
            End If
        Next

        RaiseEvent FinishedProcess()
    End Sub

    ''' <summary>
    ''' Copies Outlook contacts into the address book. Without dt it processes every ContactItem in
    ''' the default Contacts folder and its direct subfolders. With dt it processes only the given
    ''' rows, looking each one up by Hidden_OutlookID. It returns True when the run finishes, and
    ''' the Boolean default False when the run is cancelled.
    ''' </summary>
    Public Function ImportFromOutlook(ByVal userloginname As String, Optional ByVal dt As DataTable = Nothing) As Boolean
        Dim contactcnt As Integer, counter As Integer
        Dim oLastItem As Outlook.ContactItem

        ResetProcessing()

        Dim oApp As Outlook.Application
        oApp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim oLNameSpace As Outlook.NameSpace
        oLNameSpace = oApp.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = oLNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        If dt Is Nothing Then
            ' On this path each folder reports its own InitializedProcess and FinishedProcess
            ' pair, and no overall FinishedProcess is raised.
            ProcessFolderImport(userloginname, olFolder)
            For counter = 1 To olFolder.Folders.Count
                If CancelProcess = True Then Exit For
                Dim objOutlookContact As Outlook.MAPIFolder = olFolder.Folders.Item(counter)
                ProcessFolderImport(userloginname, objOutlookContact)
            Next
        Else
            ' Every row in dt is processed, whatever its Import? value.
            contactcnt = dt.Rows.Count
            RaiseEvent InitializedProcess(contactcnt, "Importing from Outlook...")
            If contactcnt > 0 Then
                For counter = 0 To contactcnt - 1
                    ' GetItemFromID turns the EntryID that AddContactsInOutlookFolder stored back
                    ' into the Outlook item.
                    Dim myContactItem As Outlook.ContactItem = oLNameSpace.GetItemFromID(dt.Rows(counter).Item("Hidden_OutlookID"))
                    If Not myContactItem Is Nothing Then
                        ProcessItemImport(userloginname, myContactItem)
                    End If
                    RaiseEvent ProcessedItem(counter + 1, contactcnt, "Importing Outlook Contact " & (counter + 1) & " of " & contactcnt & "...")
                    If CancelProcess = True Then Exit Function
                Next
            End If
            RaiseEvent FinishedProcess()
        End If

        ' A cancelled run reaches End Function without a Return and so yields False, the same as
        ' the Exit Function above.
        If CancelProcess = False Then Return True
    End Function
    ''' <summary>
    ''' Returns the first direct child of parentfolder whose Name equals subfoldername, or Nothing
    ''' when no child matches.
    ''' </summary>
    Private Function FindSubFolder(ByVal parentfolder As Outlook.MAPIFolder, ByVal subfoldername As String) As Outlook.MAPIFolder
        Dim cntr As Integer

        For cntr = 1 To parentfolder.Folders.Count
            Dim curfolder As Outlook.MAPIFolder = parentfolder.Folders.Item(cntr)
            If curfolder.Name = subfoldername Then
                Return curfolder
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Imports every ContactItem that sits directly inside Folder; its subfolders are not visited
    ''' here. ProcessedItem is raised for each item of any kind, so Count reaches itemcnt unless the
    ''' run is cancelled.
    ''' </summary>
    Private Sub ProcessFolderImport(ByVal userloginname As String, ByVal Folder As Outlook.MAPIFolder)
        'Contacts...
        Dim counter As Integer
        Dim objOutlookItem As Object
        Dim itemcnt As Integer = Folder.Items.Count
        RaiseEvent InitializedProcess(itemcnt, "Importing from Outlook...")
        For counter = 1 To itemcnt
            ' Held as Object and type-tested first, because the folder can also hold items that
            ' are not contacts.
            objOutlookItem = Folder.Items.Item(counter)
            If TypeOf objOutlookItem Is Outlook.ContactItem Then
                ProcessItemImport(userloginname, objOutlookItem)
            End If
            RaiseEvent ProcessedItem(counter, itemcnt, "Importing Outlook Contact " & counter & " of " & itemcnt & " in folder '" & Folder.Name & "'...")
            If CancelProcess = True Then Exit Sub
        Next
        RaiseEvent FinishedProcess()
    End Sub
    ''' <summary>
    ''' Decides whether one Outlook contact creates, updates or leaves alone an address-book entry,
    ''' then copies the fields and writes back the link. It creates when the item has no TalneVioID,
    ''' when the id reads as 0, or when GetContactInfo finds nothing. Otherwise it updates only when
    ''' the Outlook item is newer than the entry's DateTimeModified, or, if that is not a date,
    ''' newer than its DateTimeEntered. For example, an Outlook edit at 10:05 against an entry
    ''' modified at 09:30 updates the entry, while an older Outlook edit is skipped.
    ''' </summary>
    Private Sub ProcessItemImport(ByVal userloginname As String, ByVal myContactItem As Outlook.ContactItem)
        Dim bl As New SRBLAddressBook
        Dim dataaccess As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim contact As clsAddressBook
        Dim contactcompany As clsAddressBookCompany
        Dim contactentity As clsAddressBookEntity
        Dim contactindividual As clsAddressBookIndividual
        Dim locationnum As Integer
        Dim contactlocation As clsAddressBookLocation
        Dim prop As Outlook.UserProperty
        Dim categories As String
        Dim update_contact As Boolean = False
        Dim create_contact As Boolean = False

        create_contact = False
        ' prop is fresh for each call, so if Find throws it stays Nothing and the contact takes
        ' the create path.
        Try
            prop = myContactItem.UserProperties.Find("TalneVioID")
        Catch
        End Try
        If prop Is Nothing Then
            create_contact = True
        ElseIf Val(prop.Value) = 0 Then
            create_contact = True
        Else
            ' Val turns the stored property value into the numeric key passed to GetContactInfo.
            contact = bl.GetContactInfo(Val(prop.Value))
            If IsNothing(contact) Then
                create_contact = True
            Else
                ' When the Outlook side is newer, the entry is stamped with Outlook's modification
                ' time rather than the current time, along with the importing user.
                If IsDate(contact.DateTimeModified) Then
                    If myContactItem.LastModificationTime > contact.DateTimeModified Then
                        update_contact = True
                        contact.DateTimeModified = myContactItem.LastModificationTime
                        contact.WhoModified = userloginname
                    End If
                ElseIf IsDate(contact.DateTimeEntered) Then
                    If myContactItem.LastModificationTime > contact.DateTimeEntered Then
                        update_contact = True
                        contact.DateTimeModified = myContactItem.LastModificationTime
                        contact.WhoModified = userloginname
                    End If
                ElseIf Val(contact.UniqueCode) = 0 Then
                    create_contact = True
                End If
            End If
        End If

        If create_contact = True Then
            ' New entries are always built as individuals, marked private, and owned by the
            ' importing user.
            contact = New clsAddressBookIndividual
            contact.StatusUC_FK = "22"    '22 = Outlook Sync
            ' The entered time is stored as text in month/day/year form with a 12-hour clock and
            ' AM/PM.
            contact.DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
            contact.WhoEntered = userloginname
            contact.IsPrivate = True
            contact.OwnerID = userloginname
        End If

        If create_contact = True Or update_contact = True Then
            ' The mapped entry types go through AddItemsToList with the existing
            ' RelatedEntryTypes. An Outlook category string that maps to nothing raises
            ' MapOutOfSync, but the import continues.
            categories = GetSREntryTypeStringFromOutlookString(myContactItem.Categories)
            If categories = "" AndAlso myContactItem.Categories <> "" Then
                RaiseEvent MapOutOfSync()
            End If
            contact.RelatedEntryTypes = AddItemsToList(contact.RelatedEntryTypes, categories, ",")
            contact.URL = myContactItem.WebPage
            contact.EMail1 = myContactItem.Email1Address
            contact.EMail2 = myContactItem.Email2Address
            contact.EMail3 = myContactItem.Email3Address
            contact.FileAs = myContactItem.FileAs
            contact.CompanyName = myContactItem.CompanyName
            ' Notes keep only the first 4000 characters of the Outlook body.
            contact.Notes = Left(myContactItem.Body, 4000)
            contact.PhoneBusiness1 = myContactItem.BusinessTelephoneNumber
            contact.PhoneBusinessFax = myContactItem.BusinessFaxNumber

            ' Only individuals receive the name, title and extra phone fields. Company and entity
            ' entries are only cast, so for them just the shared fields above are copied.
            If TypeOf contact Is clsAddressBookIndividual Then
                contactindividual = contact
                contactindividual.FirstName = myContactItem.FirstName
                contactindividual.LastName = myContactItem.LastName
                contactindividual.Salutation = myContactItem.Title
                contactindividual.Suffix = myContactItem.Suffix
                contactindividual.CorpTitle = myContactItem.JobTitle
                contactindividual.PhoneAssistant = myContactItem.AssistantTelephoneNumber
                contactindividual.PhoneBusiness2 = myContactItem.Business2TelephoneNumber
                contactindividual.PhoneCallback = myContactItem.CallbackTelephoneNumber
                contactindividual.PhoneCar = myContactItem.CarTelephoneNumber
                contactindividual.PhoneCompany = myContactItem.CompanyMainTelephoneNumber
                contactindividual.PhoneHome = myContactItem.HomeTelephoneNumber
                contactindividual.PhoneHome2 = myContactItem.Home2TelephoneNumber
                contactindividual.PhoneHomeFax = myContactItem.HomeFaxNumber
                contactindividual.PhoneISDN = myContactItem.ISDNNumber
                contactindividual.PhoneMobile = myContactItem.MobileTelephoneNumber
                contactindividual.PhoneOther = myContactItem.OtherTelephoneNumber
                contactindividual.PhoneOtherFax = myContactItem.OtherFaxNumber
                contactindividual.PhonePager = myContactItem.PagerNumber
                contactindividual.PhonePrimary = myContactItem.PrimaryTelephoneNumber
                contactindividual.PhoneRadio = myContactItem.RadioTelephoneNumber
                contactindividual.PhoneTelex = myContactItem.TelexNumber
                contactindividual.PhoneTTYTDD = myContactItem.TTYTDDTelephoneNumber
            ElseIf TypeOf contact Is clsAddressBookCompany Then
                contactcompany = contact
            ElseIf TypeOf contact Is clsAddressBookEntity Then
                contactentity = contact
            End If

            ' Each of the four Outlook address kinds is handled the same way when its full address
            ' text is non-empty. The contact's existing location of that type is reused, or a new
            ' one is added, and then street, city, state and zip are overwritten. A location
            ' becomes the default only when GetLocationCount then returns 1; for example, if the
            ' business location is the contact's only one, it is marked default.
            If myContactItem.BusinessAddress <> "" Then
                locationnum = FindLocationInArrayList(contact, "Business")
                If locationnum = -1 Then
                    contactlocation = New clsAddressBookLocation
                    contact.AddLocation(contactlocation)
                Else
                    contactlocation = contact.GetLocationData(locationnum)
                End If

                contactlocation.Address1 = myContactItem.BusinessAddressStreet
                contactlocation.City = myContactItem.BusinessAddressCity
                contactlocation.State = myContactItem.BusinessAddressState
                contactlocation.ZipCode = myContactItem.BusinessAddressPostalCode
                contactlocation.LocationTypeUC_FK = "Business"
                If contact.GetLocationCount() = 1 Then
                    contactlocation.DefaultAddress = True
                End If
                ' Set on every location touched here, whether reused or newly added.
                contactlocation.ChangedFlag = True
            End If
            If myContactItem.MailingAddress <> "" Then
                locationnum = FindLocationInArrayList(contact, "Mailing")
                If locationnum = -1 Then
                    contactlocation = New clsAddressBookLocation
                    contact.AddLocation(contactlocation)
                Else
                    contactlocation = contact.GetLocationData(locationnum)
                End If
                contactlocation.Address1 = myContactItem.MailingAddressStreet
                contactlocation.City = myContactItem.MailingAddressCity
                contactlocation.State = myContactItem.MailingAddressState
                contactlocation.ZipCode = myContactItem.MailingAddressPostalCode
                contactlocation.LocationTypeUC_FK = "Mailing"
                If contact.GetLocationCount() = 1 Then
                    contactlocation.DefaultAddress = True
                End If
                contactlocation.ChangedFlag = True
            End If
            ' Same steps as the business and mailing blocks, keyed by the Other type.
            If myContactItem.OtherAddress <> "" Then
                locationnum = FindLocationInArrayList(contact, "Other")
                If locationnum = -1 Then
                    contactlocation = New clsAddressBookLocation
                    contact.AddLocation(contactlocation)
                Else
                    contactlocation = contact.GetLocationData(locationnum)
                End If
                contactlocation.Address1 = myContactItem.OtherAddressStreet
                contactlocation.City = myContactItem.OtherAddressCity
                contactlocation.State = myContactItem.OtherAddressState
                contactlocation.ZipCode = myContactItem.OtherAddressPostalCode
                contactlocation.LocationTypeUC_FK = "Other"
                If contact.GetLocationCount() = 1 Then
                    contactlocation.DefaultAddress = True
                End If
                contactlocation.ChangedFlag = True
            End If
            ' Same steps again for the Home type. Home is handled last, so it becomes the default
            ' only when no other location exists.
            If myContactItem.HomeAddress <> "" Then
                locationnum = FindLocationInArrayList(contact, "Home")
                If locationnum = -1 Then
                    contactlocation = New clsAddressBookLocation
                    contact.AddLocation(contactlocation)
                Else
                    contactlocation = contact.GetLocationData(locationnum)
                End If
                contactlocation.Address1 = myContactItem.HomeAddressStreet
                contactlocation.City = myContactItem.HomeAddressCity
                contactlocation.State = myContactItem.HomeAddressState
                contactlocation.ZipCode = myContactItem.HomeAddressPostalCode
                contactlocation.LocationTypeUC_FK = "Home"
                If contact.GetLocationCount() = 1 Then
                    contactlocation.DefaultAddress = True
                End If
                contactlocation.ChangedFlag = True
            End If

            ' A zero UniqueCode means the entry is not stored yet, so it is saved as new;
            ' otherwise the existing record is updated.
            If Val(contact.UniqueCode) = 0 Then
                bl.SaveContactInfo(userloginname, contact)
            Else
                bl.UpdateContactInfo(userloginname, contact)
            End If
        End If

        ' Only newly created entries get the link written back. A TalneVioID number property is
        ' added holding contact.UniqueCode as it stands after the save, and the item is saved and
        ' closed. Updated items keep the id they already carry.
        If create_contact = True Then
            prop = myContactItem.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
            prop.Value = contact.UniqueCode
            myContactItem.Close(Outlook.OlInspectorClose.olSave)
        End If
    End Sub
    ''' <summary>
    ''' Runs the Items.Find filter on Folder and, when nothing matches, on each direct subfolder in
    ''' order, returning the first hit or Nothing. A Find that throws counts as no match.
    ''' </summary>
    Private Function FindInFolderOrSub(ByVal Folder As Outlook.MAPIFolder, ByVal where As String) As Outlook.ContactItem
        'Search in Main Folder
        Dim foldercntr As Integer
        Dim curfolder As Outlook.MAPIFolder
        Dim myContactItem As Outlook.ContactItem

        Try
            ' Find returns the first matching item, so a second item with the same TalneVioID, in
            ' this folder or a later subfolder, is not seen.
            myContactItem = Folder.Items.Find(where)
        Catch
        End Try

        If myContactItem Is Nothing Then
            'Search in Subfolders
            For foldercntr = 1 To Folder.Folders.Count
                curfolder = Folder.Folders.Item(foldercntr)
                Try
                    myContactItem = curfolder.Items.Find(where)
                Catch
                End Try
                If Not myContactItem Is Nothing Then Exit For
            Next
        End If

        Return myContactItem
    End Function
    ''' <summary>
    ''' Writes address-book entries into Outlook contacts. Rows come from ContactsSql when it is
    ''' given, otherwise from the user's contact query extended with an OutlookCategories column. A
    ''' supplied query must return every column name read below. For each row the item is found by
    ''' TalneVioID in the default Contacts folder or a direct subfolder, or created through
    ''' CreateItem when it is missing. Returns True when finished and False when cancelled.
    ''' </summary>
    Public Function ExportToOutlook(ByVal userloginname As String, ByVal useruc As Long, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal ContactsSql As String = "") As Boolean
        Dim dataaccess As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim contactcnt As Integer, cntr As Integer, locctr As Integer
        Dim srentrydata As DataTable
        Dim srlocdata As DataTable
        Dim locdv As DataView
        Dim create_item As Boolean
        Dim prop As Outlook.UserProperty

        ResetProcessing()

        Dim olapp As Outlook.Application
        olapp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim oLNameSpace As Outlook.NameSpace
        oLNameSpace = olapp.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = oLNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        'Obtain Data
        If ContactsSql = "" Then
            Dim bl As New SRBLAddressBook
            ' udf_GetABookEntryTypeForSync supplies each entry's categories for this login as
            ' OutlookCategories. The login name is passed through SQLFormat.Apostrophe before it
            ' goes inside the quoted literal.
            dataaccess.SQL = bl.GetContactsForUserSQL(userloginname, useruc, ts, teamucs, "", "", "", "*, dbo.udf_GetABookEntryTypeForSync (tblAddressBook.ABookUniqueCode, '" & FenriLio.Functions.SQLFormat.Apostrophe(userloginname) & "') AS OutlookCategories", "", "tblAddressBook.ABookFileAs", False, True, 0, 0, "", "", False)
        Else
            dataaccess.SQL = ContactsSql
        End If


        dataaccess.InitializeCommand()
        srentrydata = dataaccess.GetDataTable

        ' All location rows are loaded once and narrowed per contact with a RowFilter, rather than
        ' running one query per contact.
        dataaccess.SQL = "SELECT * FROM tblABookLocation"
        dataaccess.InitializeCommand()
        srlocdata = dataaccess.GetDataTable
        'dataview for selecting based on TalneVioID
        locdv = srlocdata.DefaultView

        ' Progress totals count every fetched row, including rows whose Outlook item turns out to
        ' be current and is skipped.
        contactcnt = srentrydata.Rows.Count
        RaiseEvent InitializedProcess(contactcnt, "Exporting To Outlook...")

        'Contacts ...
        For cntr = 0 To contactcnt - 1
            create_item = False

            ' Rows are matched to Outlook by ABookUniqueCode, the same value written as TalneVioID
            ' further down.
            Dim myContactItem As Outlook.ContactItem = FindInFolderOrSub(olFolder, "[TalneVioID] = '" & CStr(srentrydata.Rows(cntr).Item("ABookUniqueCode")) & "'")
            If myContactItem Is Nothing Then
                myContactItem = olapp.CreateItem(Outlook.OlItemType.olContactItem)
                create_item = True
            ElseIf IsDate(srentrydata.Rows(cntr).Item("ABookEditDTStamp")) Then
                If srentrydata.Rows(cntr).Item("ABookEditDTStamp") > myContactItem.LastModificationTime Or Val(myContactItem.UserProperties.Item("TalneVioID").Value & "") = 0 Then
                    create_item = True
                End If
            End If

            If create_item = True Then
                myContactItem.MessageClass = "IPM.Contact"

                'Assign values
                myContactItem.CompanyName = srentrydata.Rows(cntr).Item("ABookCompanyName") & ""
                myContactItem.LastName = srentrydata.Rows(cntr).Item("ABookLastname") & ""
                myContactItem.FirstName = srentrydata.Rows(cntr).Item("ABookFirstname") & ""
                myContactItem.FileAs = srentrydata.Rows(cntr).Item("ABookFileAs") & ""
                myContactItem.Email1Address = srentrydata.Rows(cntr).Item("Email1") & ""
                myContactItem.Email2Address = srentrydata.Rows(cntr).Item("Email2") & ""
                myContactItem.Email3Address = srentrydata.Rows(cntr).Item("Email3") & ""
                myContactItem.WebPage = srentrydata.Rows(cntr).Item("URL") & ""
                myContactItem.Title = srentrydata.Rows(cntr).Item("ABookSalutation") & ""
                myContactItem.Suffix = srentrydata.Rows(cntr).Item("ABookSuffix") & ""
                myContactItem.JobTitle = srentrydata.Rows(cntr).Item("ABookCorpTitle") & ""
                myContactItem.Body = srentrydata.Rows(cntr).Item("ABookNotes") & ""
                myContactItem.AssistantTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneAssistant") & ""
                myContactItem.BusinessTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneBusiness1") & ""
                myContactItem.Business2TelephoneNumber = srentrydata.Rows(cntr).Item("PhoneBusiness2") & ""
                myContactItem.BusinessFaxNumber = srentrydata.Rows(cntr).Item("PhoneBusinessFax") & ""
                myContactItem.CallbackTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneCallback") & ""
                myContactItem.CarTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneCar") & ""
                myContactItem.CompanyMainTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneCompany") & ""
                myContactItem.HomeTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneHome") & ""
                myContactItem.Home2TelephoneNumber = srentrydata.Rows(cntr).Item("PhoneHome2") & ""
                myContactItem.HomeFaxNumber = srentrydata.Rows(cntr).Item("PhoneHomeFax") & ""
                myContactItem.ISDNNumber = srentrydata.Rows(cntr).Item("PhoneISDN") & ""
                myContactItem.MobileTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneMobile") & ""
                myContactItem.OtherTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneOther") & ""
                myContactItem.OtherFaxNumber = srentrydata.Rows(cntr).Item("PhoneOtherFax") & ""
                myContactItem.PagerNumber = srentrydata.Rows(cntr).Item("PhonePager") & ""
                myContactItem.PrimaryTelephoneNumber = srentrydata.Rows(cntr).Item("PhonePrimary") & ""
                myContactItem.RadioTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneRadio") & ""
                myContactItem.TelexNumber = srentrydata.Rows(cntr).Item("PhoneTelex") & ""
                myContactItem.TTYTDDTelephoneNumber = srentrydata.Rows(cntr).Item("PhoneTTYTDD") & ""
                ' An empty category value raises MapOutOfSync, but the entry is still exported.
                If (srentrydata.Rows(cntr).Item("OutlookCategories") & "") = "" Then
                    RaiseEvent MapOutOfSync()
                End If
                myContactItem.Categories = AddItemsToList(myContactItem.Categories, srentrydata.Rows(cntr).Item("OutlookCategories") & "", ",")

                'Address Locations
                locdv.RowFilter = "ABookUniqueCode_FK = " & srentrydata.Rows(cntr).Item("ABookUniqueCode")
                If locdv.Count > 0 Then
                    For locctr = 0 To locdv.Count - 1
                        If locdv.Item(locctr).Item("ABookLocationTypeUC_FK") = "Business" Then
                            ' Address2, when present, is appended after a comma; for example, "12
                            ' Main St" and "Suite 4" give "12 Main St, Suite 4".
                            myContactItem.BusinessAddressStreet = locdv.Item(locctr).Item("ABookLocationAddress1") & IIf((locdv.Item(locctr).Item("ABookLocationAddress2") & "") = "", "", ", " & locdv.Item(locctr).Item("ABookLocationAddress2") & "") & ""
                            myContactItem.BusinessAddressCity = locdv.Item(locctr).Item("ABookLocationCity") & ""
                            myContactItem.BusinessAddressState = locdv.Item(locctr).Item("ABookLocationState") & ""
                            myContactItem.BusinessAddressPostalCode = locdv.Item(locctr).Item("ABookLocationZipCode") & ""
                        ElseIf locdv.Item(locctr).Item("ABookLocationTypeUC_FK") = "Mailing" Then
                            myContactItem.MailingAddressStreet = locdv.Item(locctr).Item("ABookLocationAddress1") & IIf((locdv.Item(locctr).Item("ABookLocationAddress2") & "") = "", "", ", " & locdv.Item(locctr).Item("ABookLocationAddress2") & "") & ""
                            myContactItem.MailingAddressCity = locdv.Item(locctr).Item("ABookLocationCity") & ""
                            myContactItem.MailingAddressState = locdv.Item(locctr).Item("ABookLocationState") & ""
                            myContactItem.MailingAddressPostalCode = locdv.Item(locctr).Item("ABookLocationZipCode") & ""
                        ElseIf locdv.Item(locctr).Item("ABookLocationTypeUC_FK") = "Other" Then
                            myContactItem.OtherAddressStreet = locdv.Item(locctr).Item("ABookLocationAddress1") & IIf((locdv.Item(locctr).Item("ABookLocationAddress2") & "") = "", "", ", " & locdv.Item(locctr).Item("ABookLocationAddress2") & "") & ""
                            myContactItem.OtherAddressCity = locdv.Item(locctr).Item("ABookLocationCity") & ""
                            myContactItem.OtherAddressState = locdv.Item(locctr).Item("ABookLocationState") & ""
                            myContactItem.OtherAddressPostalCode = locdv.Item(locctr).Item("ABookLocationZipCode") & ""
                        ElseIf locdv.Item(locctr).Item("ABookLocationTypeUC_FK") = "Home" Then
                            myContactItem.HomeAddressStreet = locdv.Item(locctr).Item("ABookLocationAddress1") & IIf((locdv.Item(locctr).Item("ABookLocationAddress2") & "") = "", "", ", " & locdv.Item(locctr).Item("ABookLocationAddress2") & "") & ""
                            myContactItem.HomeAddressCity = locdv.Item(locctr).Item("ABookLocationCity") & ""
                            myContactItem.HomeAddressState = locdv.Item(locctr).Item("ABookLocationState") & ""
                            myContactItem.HomeAddressPostalCode = locdv.Item(locctr).Item("ABookLocationZipCode") & ""
                        End If
                    Next
                End If

                ' An existing TalneVioID is left as it is; the property is added and set only when
                ' it is missing.
                Try
                    prop = myContactItem.UserProperties.Find("TalneVioID")
                Catch
                End Try
                If prop Is Nothing Then
                    prop = myContactItem.UserProperties.Add("TalneVioID", Outlook.OlUserPropertyType.olNumber)
                    prop.Value = srentrydata.Rows(cntr).Item("ABookUniqueCode")
                End If
                ' Saves both new and rewritten items; matches that were judged current are not
                ' saved.
                myContactItem.Save()
            End If

            ' Progress and the cancel check run for every row, whether it was written or skipped.
            RaiseEvent ProcessedItem(cntr + 1, contactcnt, "Exporting TalneVio Contact " & (cntr + 1) & " of " & contactcnt & "...")
            If CancelProcess = True Then
                Exit Function
            End If
        Next

        RaiseEvent FinishedProcess()

        If CancelProcess = False Then Return True
    End Function
    ''' <summary>
    ''' Runs when the user sends the mail opened into olMail. It asks a system-modal yes/no
    ''' question, and because Cancel is left unchanged, the send goes ahead whichever answer is
    ''' chosen.
    ''' </summary>
    Private Sub olMail_Send(ByRef Cancel As Boolean) Handles olMail.Send
        Dim result As MsgBoxResult = MsgBox("Would you like to save a copy of your sent email in TalneVio?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.SystemModal, MsgBoxStyle), "Save copy")
        If result = MsgBoxResult.No Then Exit Sub

    End Sub
    ''' <summary>
    ''' Returns the index of the contact's location whose type matches locationtypeuc, ignoring
    ''' case, or -1 when none matches. The loop always runs to the end, so with two matches the
    ''' later index wins; for example, types Home, business, Business searched for "Business" give
    ''' 2.
    ''' </summary>
    Private Function FindLocationInArrayList(ByVal contact As clsAddressBook, ByVal locationtypeuc As String) As Integer
        Dim locationnum As Integer = -1
        Dim counter As Integer

        For counter = 0 To contact.GetLocationCount - 1
            If LCase(contact.GetLocationData(counter).LocationTypeUC_FK) = LCase(locationtypeuc) Then
                locationnum = counter
            End If
        Next
        Return locationnum
    End Function

    ''' <summary>
    ''' Lists the distinct category names used by ContactItems that sit directly in the default
    ''' Contacts folder; subfolders are excluded. Names are trimmed, de-duplicated as they are
    ''' found, and placed one per row; for example, items tagged "Red, Blue" and "Blue,Green" give
    ''' Red, Blue and Green. Sorting is applied only to DefaultView, so the row order itself stays
    ''' in discovery order.
    ''' </summary>
    Public Function GetOutlookCategories(Optional ByVal AddMappedField As Boolean = False) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("CategoryName")
        If AddMappedField = True Then dt.Columns.Add("Hidden_Mapped", GetType(Boolean))


        Dim sCategoryString As String
        Dim oApp As Outlook.Application = Nothing

        oApp = CType(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim onamespace As Outlook.NameSpace = oApp.GetNamespace("MAPI")
        Dim ofolder As Outlook.MAPIFolder = onamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim oItems As Object = ofolder.Items

        ' Retrieve the number of items in the collection.
        Dim numItems As Integer = ofolder.Items.Count
        Dim counter As Integer, cntr As Integer
        Dim srCategories() As String
        Dim srabookentrytypeuc As String
        Dim oItem As Outlook.ContactItem
        Dim sItemCategories As String
        Dim numcats As Integer = 0

        For counter = 1 To numItems
            On Error Resume Next    'this is needed to avoid errors when it encounters meetings
            If TypeOf ofolder.Items(counter) Is Outlook.ContactItem Then
                oItem = ofolder.Items(counter)
                sItemCategories = oItem.Categories
                If sItemCategories <> "" Then
                    Dim appendflag As Boolean = False
                    srCategories = Split(sItemCategories, ",")
                    For cntr = 0 To srCategories.Length - 1
                        srabookentrytypeuc = Trim(srCategories(cntr))
                        ' Wrapping both sides in commas matches whole names only, so Blue is not
                        ' taken as already present just because Blueberry is listed. While
                        ' sCategoryString is still Nothing, it concatenates as an empty string.
                        If InStr("," + sCategoryString + ",", "," + srabookentrytypeuc + ",") > 0 Then
                            appendflag = True
                        Else
                            appendflag = False
                        End If

                        If appendflag = False Then
                            ' The first name goes in bare, and later names go in after a comma.
                            sCategoryString = sCategoryString & IIf(sCategoryString = "", srabookentrytypeuc, "," & srabookentrytypeuc)
                        End If
                    Next
                End If
            End If
        Next

        ' Nothing here means no contact had categories, which leaves the table with no rows.
        If Not sCategoryString Is Nothing Then
            srCategories = Split(sCategoryString, ",")
            numcats = srCategories.Length
            If numcats > 0 Then
                For counter = 0 To numcats - 1
                    Dim row As DataRow
                    row = dt.NewRow
                    row.Item("CategoryName") = Trim(srCategories(counter))
                    dt.Rows.Add(row)
                Next
            End If
        End If
        dt.DefaultView.Sort = "CategoryName"
        Return dt
    End Function
    ''' <summary>
    ''' Shows each category defined in the Outlook namespace in its own message box. It then returns
    ''' a table of every ContactItem in the default Contacts folder and its direct subfolders,
    ''' filled by the same routine as GetOutlookContactsDataTable.
    ''' </summary>
    Public Function GetOutlookCategoriesDataTable() As DataTable
        Dim oApp As Outlook.Application
        oApp = DirectCast(CreateTheObject("Outlook.Application", "localhost"), Outlook.Application)
        Dim namespacemapi As Outlook.NameSpace = oApp.GetNamespace("MAPI")

        Dim folder As Outlook.MAPIFolder
        Dim contactsfolder As Outlook.MAPIFolder = namespacemapi.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        folder = contactsfolder
        ' Categories is read through an Object reference, so the property is resolved late-bound
        ' at run time.
        Dim cat As Object = CObj(namespacemapi).Categories
        For Each val As Object In cat
            MsgBox(val.Name)
        Next
        Dim dt As New DataTable
        dt.Columns.Add("CategoryName")
        dt.Columns.Add("Import?", GetType(Boolean))
        dt.Columns.Add("File As")
        dt.Columns.Add("First Name")
        dt.Columns.Add("Last Name")
        dt.Columns.Add("Title")
        dt.Columns.Add("Company")
        dt.Columns.Add("Hidden_TalneVioID")
        dt.Columns.Add("Hidden_OutlookID")
        dt.Columns.Add("Folder")
        Dim contactcnt As Integer

        AddContactsInOutlookFolder(dt, folder)

        Dim counter As Integer = 1
        ' Only direct subfolders are visited, the same depth as the other folder walks in this
        ' class.
        contactcnt = folder.Folders.Count
        For counter = 1 To contactcnt
            AddContactsInOutlookFolder(dt, folder.Folders(counter))
        Next

        folder = Nothing

        Return dt
    End Function


    ''' <summary>
    ''' Turns a comma-separated Outlook category string into the current user's mapped entry types.
    ''' The database splits the string into tokens and left-joins each token to
    ''' tblOutlookCategoriesMap by category name. It keeps only tokens with a non-empty mapping for
    ''' FenriLio.PublicVariables.CurrentUserID, and the mapped values are then joined with commas.
    ''' Unmapped categories are dropped, so input that maps to nothing returns an empty string. The
    ''' user filter uses CurrentUserID, not the login name given to ProcessItemImport.
    ''' </summary>
    Private Function GetSREntryTypeStringFromOutlookString(ByVal OutlookCategories As String) As String
        Dim dataaccess As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim srabookentrytypeucs As DataTable
        OutlookCategories = TrimSpacesInString(OutlookCategories)
        dataaccess.SQL = "SELECT Token, isnull(OCM.OutlookCategoriesMapABookEntryTypeUC_FK, '') as OutlookCategories " & _
            " FROM dbo.uft_GLB_Str2Tbl ('" & FenriLio.Functions.SQLFormat.Apostrophe(OutlookCategories) & "', ',') " & _
            " Left Join tblOutlookCategoriesMap OCM on OCM.OutlookCategoriesMapOutlookCategory = dbo.uft_GLB_Str2Tbl.Token" & _
            " WHERE isnull(ocm.outlookcategoriesmapabookentrytypeuc_fk, '') <> '' and OutlookCategoriesMapUserID_FK='" & FenriLio.Functions.SQLFormat.Apostrophe(FenriLio.PublicVariables.CurrentUserID) & "'"
        dataaccess.InitializeCommand()

        srabookentrytypeucs = dataaccess.GetDataTable
        ' The OutlookCategories column of the result holds the mapped entry type for each matched
        ' token.
        Return GetCommaSeparatedStringFromDataTable(srabookentrytypeucs, "OutlookCategories", False, "", True, ",")
    End Function

End Class
