' Shows one main contact in an editable contact control next to a grid of its duplicate contacts,
' and on Process saves the edited main contact and merges every listed duplicate into it. OpenForm
' must run first, since it sets all shared state. It sizes DupUC to one slot per duplicate and
' loads the control and grid. The grid loader, chosen by the entity type string, writes each
' duplicate's unique code into DupUC at the same index as its grid row. cmdProcess_Click saves
' through SaveContactInfo, prunes the calling list's table and closes the form, and the Closing
' handler resets the list's selection state only when that processing happened.
Imports SRBusinessLogic
Imports ZallaLix
Imports FenriLio
Imports Janus.Windows.GridEX

Public Class DuplicateContact
    Inherits SRCustomControls.SRForm

#Region "Constants and Enums"

    ''' <summary>
    ''' Loaded into the contact control at open and replaced by the control's rebuilt object when
    ''' saving; its UniqueCode is the code every duplicate is merged into.
    ''' </summary>
    Private MainContact As clsAddressBook
    ''' <summary>
    ''' Items are cast to the individual, company or entity class by the loader that matches
    ''' EntityType, so every item must be of the type that EntityType names.
    ''' </summary>
    Private DuplicateContacts As clsAddressBookCollection
    ''' <summary>
    ''' Only "Individual", "Company" and "Entity" load the grid; any other value leaves the grid
    ''' without columns and DupUC holding only its zero placeholders.
    ''' </summary>
    Private EntityType As String
    ''' <summary>
    ''' One table is shared by the loaders, which add their columns to it, so only one loader may
    ''' run per form instance; a second run would add columns whose names already exist, which
    ''' DataTable rejects.
    ''' </summary>
    Private ContactDataTable As New DataTable
    ''' <summary>
    ''' Runs parallel to DuplicateContacts: slot i holds the unique code of duplicate i once a
    ''' loader has run, and SaveContactInfo iterates this list, not the collection.
    ''' </summary>
    Private DupUC As ArrayList
    ''' <summary>
    ''' The calling list form, whose contacts table, record count label and selection fields this
    ''' form updates after processing.
    ''' </summary>
    Private DupContactList As DuplicateContactList
    Private DupScanDone As Boolean
    ''' <summary>
    ''' Becomes True only in cmdProcess_Click, and the Closing handler uses it to decide whether to
    ''' reset the list form's selection.
    ''' </summary>
    Private ProcessedDuplicates As Boolean

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Opens the form to process duplicate contacts with the supplied information
    ''' </summary>
    Public Sub OpenForm(ByVal pDupContactList As DuplicateContactList, ByVal pMainContact As clsAddressBook, ByVal pContactColl As clsAddressBookCollection, ByVal pEntityType As String, ByVal pDupScanDone As Boolean)
        Dim i As Integer

        ' One zero placeholder is added per duplicate so the loaders can assign DupUC(i) by index;
        ' for example, three duplicates give (0, 0, 0) before loading.
        Me.DupUC = New ArrayList
        For i = 0 To pContactColl.Count - 1
            Me.DupUC.Add(0)
            Me.DupUC(i) = 0
        Next

        ' These fields are assigned before LoadMainContact and LoadContactCollection because both
        ' loaders read them.
        Me.MainContact = pMainContact
        Me.DuplicateContacts = pContactColl
        Me.EntityType = pEntityType
        Me.DupContactList = pDupContactList
        Me.DupScanDone = pDupScanDone
        Me.ProcessedDuplicates = False

        LoadMainContact()
        LoadContactCollection()

        ' The form passes itself to the main form for display, and it is disposed only after that
        ' call returns.
        TalneVioApp.MainForm.DisplayDialogForm(Me)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Populates the contact control with information
    ''' </summary>
    Private Sub LoadMainContact()
        ' The change flags are cleared after filling so that the values just loaded do not count
        ' as user edits.
        ContactControl1.FillContactForm(MainContact, False)
        ContactControl1.DidAddressDataChange = False
        ContactControl1.DidDataChange = False
        ContactControl1.Enabled = True
    End Sub

    ''' <summary>
    ''' Populates the grid with the available contacts for the main contact
    ''' </summary>
    Private Sub LoadContactCollection()

        ' The exact entity type string picks which column set and which contact class are used for
        ' the grid.
        Select Case EntityType
            Case "Individual"
                LoadIndividualContacts()
            Case "Company"
                LoadCompanyContacts()
            Case "Entity"
                LoadEntityContacts()
        End Select

    End Sub

    ''' <summary>
    ''' Loads the grid with the individual contact information
    ''' </summary>
    ''' <remarks>Populates the column titles and the individual fields associated with the contacts</remarks>
    Private Sub LoadIndividualContacts()
        Dim ContactCount As Integer
        Dim ContactRow As DataRow
        Dim ContactInfo As clsAddressBookIndividual

        ' Old rows and the grid layout are cleared before the new columns are added and bound.
        ContactDataTable.Rows.Clear()

        gxDupContacts.ClearStructure()

        'Add  individual fields
        ContactDataTable.Columns.Add("Title")
        ContactDataTable.Columns.Add("First Name")
        ContactDataTable.Columns.Add("Last Name")
        ContactDataTable.Columns.Add("Suffix")
        ContactDataTable.Columns.Add("File As")
        ContactDataTable.Columns.Add("Company")
        ContactDataTable.Columns.Add("Type")
        ContactDataTable.Columns.Add("Location Type")
        ContactDataTable.Columns.Add("Address 1")
        ContactDataTable.Columns.Add("Address 2")
        ContactDataTable.Columns.Add("City")
        ContactDataTable.Columns.Add("State")
        ContactDataTable.Columns.Add("Zip Code")
        ContactDataTable.Columns.Add("Email")
        ContactDataTable.Columns.Add("Phone Assistant")
        ContactDataTable.Columns.Add("Callback Phone")
        ContactDataTable.Columns.Add("Car Phone")
        ContactDataTable.Columns.Add("Company Phone")
        ContactDataTable.Columns.Add("Direct Phone")
        ContactDataTable.Columns.Add("Fax")
        ContactDataTable.Columns.Add("Home Phone")
        ContactDataTable.Columns.Add("Home Phone 2")
        ContactDataTable.Columns.Add("Home Fax")
        ContactDataTable.Columns.Add("ISDN")
        ContactDataTable.Columns.Add("Mobile Phone")
        ContactDataTable.Columns.Add("Other Phone")
        ContactDataTable.Columns.Add("Other Fax")
        ContactDataTable.Columns.Add("Pager")
        ContactDataTable.Columns.Add("Radio")
        ContactDataTable.Columns.Add("Telex")
        ContactDataTable.Columns.Add("TTY TDD")
        ContactDataTable.Columns.Add("Work Phone")
        ContactDataTable.Columns.Add("Work Phone 2")
        ContactDataTable.Columns.Add("Status")

        'Poputate all the rows with the individual contacts
        For ContactCount = 0 To DuplicateContacts.Count - 1
            ContactRow = ContactDataTable.NewRow
            ' The assignment needs each item to be an individual contact; an item of another class
            ' fails here.
            ContactInfo = DuplicateContacts(ContactCount)
            ' The unique code is stored at the same index as the row, which is what
            ' SaveContactInfo later merges.
            DupUC(ContactCount) = ContactInfo.UniqueCode
            ContactRow("Title") = ContactInfo.Salutation
            ContactRow("First Name") = ContactInfo.FirstName
            ContactRow("Last Name") = ContactInfo.LastName
            ContactRow("Suffix") = ContactInfo.Suffix
            ContactRow("File As") = ContactInfo.FileAs
            ContactRow("Company") = ContactInfo.CompanyName
            ContactRow("Type") = ContactInfo.EntryTypes
            ' MainLocation must be set on every duplicate, because all five address columns read
            ' from it.
            ContactRow("Location Type") = ContactInfo.MainLocation.Description
            ContactRow("Address 1") = ContactInfo.MainLocation.Address1
            ContactRow("Address 2") = ContactInfo.MainLocation.Address2
            ContactRow("City") = ContactInfo.MainLocation.City
            ContactRow("State") = ContactInfo.MainLocation.State
            ContactRow("Zip Code") = ContactInfo.MainLocation.ZipCode
            ContactRow("Email") = ContactInfo.EMail1
            ContactRow("Phone Assistant") = ContactInfo.PhoneAssistant
            ContactRow("Callback Phone") = ContactInfo.PhoneCallback
            ContactRow("Car Phone") = ContactInfo.PhoneCar
            ContactRow("Company Phone") = ContactInfo.PhoneCompany
            ContactRow("Direct Phone") = ContactInfo.PhonePrimary
            ContactRow("Fax") = ContactInfo.PhoneBusinessFax
            ContactRow("Home Phone") = ContactInfo.PhoneHome
            ContactRow("Home Phone 2") = ContactInfo.PhoneHome2
            ContactRow("Home Fax") = ContactInfo.PhoneHomeFax
            ContactRow("ISDN") = ContactInfo.PhoneISDN
            ContactRow("Mobile Phone") = ContactInfo.PhoneMobile
            ContactRow("Other Phone") = ContactInfo.PhoneOther
            ContactRow("Other Fax") = ContactInfo.PhoneOtherFax
            ContactRow("Pager") = ContactInfo.PhonePager
            ContactRow("Radio") = ContactInfo.PhoneRadio
            ContactRow("Telex") = ContactInfo.PhoneTelex
            ContactRow("TTY TDD") = ContactInfo.PhoneTTYTDD
            ContactRow("Work Phone") = ContactInfo.PhoneBusiness1
            ContactRow("Work Phone 2") = ContactInfo.PhoneBusiness2
            ContactRow("Status") = ContactInfo.StatusDescription
            ' The row is added only after every field is set, so each duplicate gives exactly one
            ' grid row, in collection order.
            ContactDataTable.Rows.Add(ContactRow)
        Next

        'load the grid
        TalneVio.[Global].Functions.GridEx.FillGridExWithDataTable(gxDupContacts, ContactDataTable, True, False, True, False, False, False)
    End Sub

    ''' <summary>
    ''' Loads the grid with the company contact information
    ''' </summary>
    ''' <remarks>Populates the column titles and the company fields associated with the contacts</remarks>
    Private Sub LoadCompanyContacts()
        Dim ContactCount As Integer
        Dim ContactRow As DataRow
        Dim ContactInfo As clsAddressBookCompany
        Dim ContactInfoInd As clsAddressBookIndividual
        Dim CInfo As New SRBLAddressBook
        Dim dtGetMainInfo As DataTable

        ContactDataTable.Rows.Clear()

        gxDupContacts.ClearStructure()

        'load the columns array with the company information
        ContactDataTable.Columns.Add("Company")
        ContactDataTable.Columns.Add("Company Code")
        ContactDataTable.Columns.Add("Description")
        ContactDataTable.Columns.Add("File As")
        ContactDataTable.Columns.Add("Type")
        ContactDataTable.Columns.Add("Location Type")
        ContactDataTable.Columns.Add("Address 1")
        ContactDataTable.Columns.Add("Address 2")
        ContactDataTable.Columns.Add("City")
        ContactDataTable.Columns.Add("State")
        ContactDataTable.Columns.Add("Zip Code")
        ContactDataTable.Columns.Add("Main Phone")
        ContactDataTable.Columns.Add("Fax")
        ContactDataTable.Columns.Add("Toll Free #")
        ContactDataTable.Columns.Add("Main Contact")
        ContactDataTable.Columns.Add("Contact Phone")
        ContactDataTable.Columns.Add("Contact Email")
        ContactDataTable.Columns.Add("Status")

        'populate the columns with the data
        For ContactCount = 0 To DuplicateContacts.Count - 1
            ContactRow = ContactDataTable.NewRow
            ' Same pattern as the individual loader, but each item must be a company contact.
            ContactInfo = DuplicateContacts(ContactCount)
            DupUC(ContactCount) = ContactInfo.UniqueCode
            ContactRow("Company") = ContactInfo.CompanyName
            ContactRow("Company Code") = ContactInfo.ABookCompanyEntityCode
            ContactRow("Description") = ContactInfo.ABookCompanyEntityDescription
            ContactRow("File As") = ContactInfo.FileAs
            ContactRow("Type") = ContactInfo.EntryTypes
            ContactRow("Location Type") = ContactInfo.MainLocation.Description
            ContactRow("Address 1") = ContactInfo.MainLocation.Address1
            ContactRow("Address 2") = ContactInfo.MainLocation.Address2
            ContactRow("City") = ContactInfo.MainLocation.City
            ContactRow("State") = ContactInfo.MainLocation.State
            ContactRow("Zip Code") = ContactInfo.MainLocation.ZipCode
            ContactRow("Main Phone") = ContactInfo.PhoneBusiness1
            ContactRow("Fax") = ContactInfo.PhoneBusinessFax
            ContactRow("Toll Free #") = ContactInfo.PhoneTollFree

            'Load main Contact
            If ContactInfo.ABookMainContactUC_FK <> "" Then
                ' The linked main contact is fetched through the business layer to show its File
                ' As name.
                ContactInfoInd = CInfo.GetContactInfo(ContactInfo.ABookMainContactUC_FK)
                ContactRow("Main Contact") = ContactInfoInd.FileAs

                ' CInt needs the key to be numeric; for example, a key of "42" becomes WHERE
                ' ABookUniqueCode=42. Coalesce picks the first non-null email, or '' when all
                ' three are null.
                dtGetMainInfo = TalneVio.[Global].Functions.Data.GetDataTable("SELECT dbo.udf_GetMainPhone(ABookUniqueCode) AS MainPhone, " + _
                                                               "Coalesce(Email1, Email2, Email3, '') AS MainEmail, " + _
                                                               "Coalesce(PhoneBusinessFax, PhoneHomeFax, PhoneOtherFax, '') AS MainFax " + _
                                                               "FROM tblAddressBook " + _
                                                               "WHERE ABookUniqueCode=" & CInt(ContactInfo.ABookMainContactUC_FK), False)

                ' When no address book row matches the key, the phone and email cells stay empty
                ' while Main Contact is still shown.
                If dtGetMainInfo.Rows.Count > 0 Then
                    ' Appending "" turns a DBNull value from the query into an empty string before
                    ' it is stored in the cell.
                    ContactRow("Contact Phone") = dtGetMainInfo.Rows(0).Item("MainPhone") & ""
                    ContactRow("Contact Email") = dtGetMainInfo.Rows(0).Item("MainEmail") & ""
                End If
            End If
            ' Status is set outside the main contact branch, so every row has it whether or not a
            ' main contact is linked.
            ContactRow("Status") = ContactInfo.StatusDescription
            ContactDataTable.Rows.Add(ContactRow)
        Next

        'load the grid
        TalneVio.[Global].Functions.GridEx.FillGridExWithDataTable(gxDupContacts, ContactDataTable, True, False, True, False, False, False)
    End Sub

    ''' <summary>
    ''' Populates the grid with the entity information
    ''' </summary>
    ''' <remarks>Populates the column titles and the entity fields associated with the contacts</remarks>
    Private Sub LoadEntityContacts()
        Dim ContactCount As Integer
        Dim ContactRow As DataRow
        Dim ContactInfo As clsAddressBookEntity
        Dim ContactInfoInd As clsAddressBookIndividual
        Dim CInfo As New SRBLAddressBook
        Dim dtGetMainInfo As DataTable

        ContactDataTable.Rows.Clear()

        gxDupContacts.ClearStructure()

        'Load the columns with the contact information
        ContactDataTable.Columns.Add("Company")
        ContactDataTable.Columns.Add("Company Code")
        ContactDataTable.Columns.Add("Description")
        ContactDataTable.Columns.Add("File As")
        ContactDataTable.Columns.Add("Type")
        ContactDataTable.Columns.Add("Location Type")
        ContactDataTable.Columns.Add("Address 1")
        ContactDataTable.Columns.Add("Address 2")
        ContactDataTable.Columns.Add("City")
        ContactDataTable.Columns.Add("State")
        ContactDataTable.Columns.Add("Zip Code")
        ContactDataTable.Columns.Add("Main Phone")
        ContactDataTable.Columns.Add("Fax")
        ContactDataTable.Columns.Add("Toll Free #")
        ContactDataTable.Columns.Add("Main Contact")
        ContactDataTable.Columns.Add("Contact Phone")
        ContactDataTable.Columns.Add("Contact Email")
        ContactDataTable.Columns.Add("Status")

        'Populate the columns with the data
        For ContactCount = 0 To DuplicateContacts.Count - 1
            ContactRow = ContactDataTable.NewRow
            ' Identical to the company loader apart from the cast, so each item must be an entity
            ' contact.
            ContactInfo = DuplicateContacts(ContactCount)
            DupUC(ContactCount) = ContactInfo.UniqueCode
            ContactRow("Company") = ContactInfo.CompanyName
            ContactRow("Company Code") = ContactInfo.ABookCompanyEntityCode
            ContactRow("Description") = ContactInfo.ABookCompanyEntityDescription
            ContactRow("File As") = ContactInfo.FileAs
            ContactRow("Type") = ContactInfo.EntryTypes
            ContactRow("Location Type") = ContactInfo.MainLocation.Description
            ContactRow("Address 1") = ContactInfo.MainLocation.Address1
            ContactRow("Address 2") = ContactInfo.MainLocation.Address2
            ContactRow("City") = ContactInfo.MainLocation.City
            ContactRow("State") = ContactInfo.MainLocation.State
            ContactRow("Zip Code") = ContactInfo.MainLocation.ZipCode
            ContactRow("Main Phone") = ContactInfo.PhoneBusiness1
            ContactRow("Fax") = ContactInfo.PhoneBusinessFax
            ContactRow("Toll Free #") = ContactInfo.PhoneTollFree

            'Load main Contact
            If ContactInfo.ABookMainContactUC_FK <> "" Then
                ContactInfoInd = CInfo.GetContactInfo(ContactInfo.ABookMainContactUC_FK)
                ContactRow("Main Contact") = ContactInfoInd.FileAs

                dtGetMainInfo = TalneVio.[Global].Functions.Data.GetDataTable("SELECT dbo.udf_GetMainPhone(ABookUniqueCode) AS MainPhone, " + _
                                                               "Coalesce(Email1, Email2, Email3, '') AS MainEmail, " + _
                                                               "Coalesce(PhoneBusinessFax, PhoneHomeFax, PhoneOtherFax, '') AS MainFax " + _
                                                               "FROM tblAddressBook " + _
                                                               "WHERE ABookUniqueCode=" & CInt(ContactInfo.ABookMainContactUC_FK), False)
                If dtGetMainInfo.Rows.Count > 0 Then
                    ContactRow("Contact Phone") = dtGetMainInfo.Rows(0).Item("MainPhone") & ""
                    ContactRow("Contact Email") = dtGetMainInfo.Rows(0).Item("MainEmail") & ""
                End If
            End If

            ContactRow("Status") = ContactInfo.StatusDescription
            ContactDataTable.Rows.Add(ContactRow)
        Next

        'Load the Grid
        TalneVio.[Global].Functions.GridEx.FillGridExWithDataTable(gxDupContacts, ContactDataTable, True, False, True, False, False, False)
    End Sub

    ''' <summary>
    ''' Puts the selected textbox value to the clipboard to paste to another field
    ''' </summary>
    Private Sub gxDupContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gxDupContacts.Click
        Try
            ' Copies the current column's value from the first selected row; any failure, such as
            ' no selected row, is swallowed, so a click never raises an error.
            Clipboard.SetDataObject(gxDupContacts.SelectedItems.Item(0).GetRow().Cells(gxDupContacts.CurrentColumn).Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the information to the appropriate table
    ''' </summary>
    Private Function SaveContactInfo() As Boolean
        Dim ContactCount As Integer
        Dim BlAddressBook As New SRBLAddressBook

        ' The main contact is rebuilt from whatever the user edited in the control and stamped
        ' with the current user before it is saved.
        MainContact = ContactControl1.FillAndGetContactObject
        MainContact.WhoModified = PublicVariables.CurrentUserID
        ContactControl1.ListEMail()
        ' The change flags are cleared once the control's data has been taken, so those edits no
        ' longer count as unsaved.
        ContactControl1.DidDataChange = False
        ContactControl1.DidAddressDataChange = False

        ' The main contact is saved before any duplicate is redirected to its unique code.
        BlAddressBook.UpdateContactInfo(PublicVariables.CurrentUserID, MainContact)

        'loop thourgh the other companies and replace the information with the main contact information
        For ContactCount = 0 To DupUC.Count - 1
            BlAddressBook.ReplaceContactInformation(MainContact.UniqueCode, DupUC(ContactCount))
        Next

        ' Always returns True when it finishes; a failure in either business call surfaces as an
        ' exception, and cmdProcess_Click ignores the return value.
        Return True
    End Function

    ''' <summary>
    ''' Makes all passed contacts the same id as the main one
    ''' </summary>
    Private Sub cmdProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcess.Click
        Dim ContactCount As Integer

        TalneVioApp.MainForm.SetMouseCursorHourGlass()

        ' If saving throws, the steps below do not run, so the list form is left unchanged and the
        ' hourglass is not reset here.
        SaveContactInfo()

        'Remove all of the conacts from the temp table that are forthis company, so that we do not check the same 
        'values a 2nd time
        FenriLio.Functions.DataTableHelper.RemoveFromDataTable(DupContactList.ContactsDataTable, "Hidden_ABookUniqueCode", MainContact.UniqueCode)
        ' Set before the form closes so the Closing handler clears the list form's selection
        ' state.
        Me.ProcessedDuplicates = True

        ' Removes each duplicate's rows from the list's table by its unique code, so the processed
        ' group is not offered again.
        For ContactCount = 0 To DuplicateContacts.Count - 1
            FenriLio.Functions.DataTableHelper.RemoveFromDataTable(DupContactList.ContactsDataTable, "Hidden_ABookUniqueCode", DuplicateContacts(ContactCount).UniqueCode)
        Next
        ' Refreshes the count from the rows that remain; for example, 12 remaining rows shows "12
        ' Records".
        DupContactList.lblRecordCount.Text = DupContactList.ContactsDataTable.Rows.Count & " Records"

        TalneVioApp.MainForm.SetMouseCursorDefault()

        ' Closing raises the Closing handler, which sees ProcessedDuplicates as True; OpenForm
        ' also disposes the form once its display call returns.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Changes the cursor back to default.
    ''' </summary>
    Private Sub DuplicateContact_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The list form's records and selection counters are reset only after processing; closing
        ' without processing leaves them as they were.
        If Me.ProcessedDuplicates = True Then
            DupContactList.ContactRecords.Clear()
            DupContactList.MainRecord = 0
            DupContactList.SelectedRecords = 0
        End If
        ' The cursor is reset on every close, including the hourglass set by cmdProcess_Click.
        TalneVioApp.MainForm.SetMouseCursorDefault()
    End Sub
#End Region

End Class
