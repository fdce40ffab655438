' Handles the contact form's commands and control events: toolbar clicks are routed to saving,
' printing, deleting, ownership editing and adding the contact to users' lists. It keeps the
' main-contact combo on the contact control in step with the ones on the company and entity-member
' controls, and it turns software level, ownership, watchers and security rights into an edit mode
' and a set of enabled or visible commands. The handlers share mContact, mEditMode, the
' loadingmaincontact guard, the DisableViewOnlyMsg flag and ContactControl.DidDataChange, which
' marks the form as changed. Load calls EnableCommands, which above the Basic level reads mContact
' and mEditMode, so both must be set before the form loads.
Imports ZallaLix.clsSYSATRAGlobal
Imports SRBusinessLogic
Imports ZallaLix

Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

        Select Case e.Command.Key
            Case cmdSave2.Key
                ' VB's And does not short-circuit, so the contact is saved even when
                ' FromChooseForm is False; the form only closes when it was opened from a choose
                ' form and the save succeeded.
                If SaveContactInfo() And FromChooseForm Then
                    CloseTheForm(True)
                End If

            Case cmdSaveClose.Key
                If SaveContactInfo() Then
                    CloseTheForm(True)
                End If

            Case cmdPrintThisContact1.Key
                PrintThisContact()

            Case cmdPrintFaxCoverSheet1.Key
                PrintFaxCoverSheet()

            Case cmdProfileSearch.Key
                SearchProfile()

            Case cmdDelete2.Key
                ' On the Contact Profile tab, Delete removes a profile if any profile exists or
                ' the mark-to-save box is ticked; otherwise, and on every other tab, the whole
                ' contact is deleted.
                If CType(tabContact.SelectedTab, Janus.Windows.UI.Tab.UITabPage).Text = "Contact Profile" Then
                    If mContact.ProfileCollection.Count > 0 Or ContactProfileCollectionControl.chkMarkToSave.Checked Then
                        DeleteContactProfile()
                    Else
                        DeleteContact()
                    End If
                Else
                    DeleteContact()
                End If

            Case cmdClose.Key
                CloseForm()

            Case cmdEditContactOwnership.Key
                ' The ownership dialog is given a copy of the current privacy and owner values;
                ' mContact is only changed when an edit dialog returns without Cancel.
                Dim io As New SRBLUserSecurity
                Dim z As sContactOwnershipInfo
                z.IsPrivate = mContact.IsPrivate
                z.OwnerID = mContact.OwnerID
                ' Contacts that are users always get the view-only ownership dialog, whatever the
                ' edit mode or rights.
                If objContact.IsContactUser(mContact.UniqueCode) Then
                    MsgBoxes.StandardInformation("This contact is a user and ownership can not be edited.", "TalneVio")
                    frmContactOwnership.OpenForViewOwnership(z, mContact.FileAs)
                Else
                    If mEditMode = DataFormEditMode.ViewOnly Then
                        frmContactOwnership.OpenForViewOwnership(z, mContact.FileAs)
                    ElseIf InStr("," & LCase(IdsForAllContactsLists) & ",", "," & LCase(mContact.OwnerID) & ",") _
                    Or io.HasSecurityRight(dsSecurityRights, eSecurityRight.eEditContactOwnership) Or mContact.UniqueCode = 0 Then
                        Dim ccoi As sContactOwnershipInfo = frmContactOwnership.OpenForEditOwnership(z, mContact.FileAs)
                        If Not ccoi.Cancel Then
                            mContact.IsPrivate = ccoi.IsPrivate
                            mContact.OwnerID = ccoi.OwnerID
                            ' Marking the contact control as changed means the new owner and
                            ' privacy are treated as unsaved edits rather than being written here.
                            ContactControl.DidDataChange = True
                        End If
                    Else
                        frmContactOwnership.OpenForViewOwnership(z, mContact.FileAs)
                    End If
                End If

            Case cmdAddToOtherUsersLists.Key
                ' A contact has to have a UniqueCode before users can be linked to it; Yes saves
                ' first, while No, Cancel or a failed save leave without doing anything.
                If mContact.UniqueCode = 0 Then
                    Dim MsgBoxReply As MsgBoxResult
                    MsgBoxReply = MsgBoxes.StandardQuestion("Contact must be saved before you can assign this contact to other users.  Save changes now?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes?")
                    If MsgBoxReply = MsgBoxResult.Yes Then
                        If Not SaveContactInfo() Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                Dim mANYc As New SRBLAddressBook
                Dim bLu As New SRBLUserSecurity
                ' Offers every user other than the current owner. Single quotes in the owner ID
                ' are doubled so the ID stays inside the quoted filter literal.
                Dim dtUsers As DataTable = bLu.GetUsersForUser(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, MyTeams, "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "UserID <> '" & Replace(mContact.OwnerID, "'", "''") & "'", "")
                Dim aids As String = mANYc.GetABookWatchersForSql(mContact.UniqueCode)
                ' When the contact has no watchers, the filter becomes IN (''), which is still
                ' valid and matches no user, so the chooser starts with an empty current list.
                Dim dtCurrent As DataTable = bLu.GetUsersForUser(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, MyTeams, "Value", "Display", "", "AB.ABookFileAs", "AB.ABookFileAs", "", "", "UserID IN (" & CStr(IIf(aids = "", "''", aids)) & ")", "")
                frmChoose.OpenChooseFormWithSearch(dtUsers, dtCurrent, "Value", 0, "Assign " & mContact.FileAs & " to users' lists", False, False, "", "", False, False, False, mContact.FileAs & " is owned by " & Functions.Contact.GetContactFileAsName(CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, clsAddressBook).UniqueCode) & ".", False, "")
                ' AddToMyContacts is called for each row left in dtCurrent after the chooser
                ' closes, using that row's Value as the user ID.
                For i As Integer = 0 To dtCurrent.Rows.Count - 1
                    mANYc.AddToMyContacts(mContact.UniqueCode, CStr(dtCurrent.Rows(i).Item("Value")), False)
                Next i

            Case cmdAddRemoveToMyContacts.Key
                Dim mANYc As New SRBLAddressBook
                If mContact.UniqueCode = 0 Then
                    Dim Prompt As String
                    ' The button's caption decides whether the prompt says add or remove; the same
                    ' caption is checked again below to pick the action.
                    Prompt = "Contact must be saved before you can " & IIf(cmdAddRemoveToMyContacts.Text = "Add To My Contacts", "add this contact to your contacts.", "remove this contact from your contacts.") & "  Save changes now?"
                    Dim MsgBoxReply As MsgBoxResult
                    MsgBoxReply = MsgBoxes.StandardQuestion(Prompt, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes?")
                    If MsgBoxReply = MsgBoxResult.Yes Then
                        If Not SaveContactInfo() Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                ' The caption works as the toggle's state: adding flips it to Remove, and each
                ' remove path flips it back to Add. The current folder is reloaded, and the form
                ' brought to the front again, so the list behind it shows the change.
                If cmdAddRemoveToMyContacts.Text = "Add To My Contacts" Then
                    mANYc = New SRBLAddressBook
                    mANYc.AddToMyContacts(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID, False)
                    cmdAddRemoveToMyContacts.Text = "Remove From My Contacts"
                    TalneVioApp.MainForm.CurrentFolder.Load()
                    Me.BringToFront()
                Else
                    ' Removing the contact from the owner's own list needs confirmation because it
                    ' also clears the owner, makes the contact public and marks the form changed;
                    ' other relationships are removed at once.
                    Select Case mANYc.GetUserContactRelationship(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID)
                        Case SRBLAddressBook.eUserContactRelationships.eOwner
                            Dim MsgBoxReply As MsgBoxResult
                            MsgBoxReply = MsgBoxes.StandardQuestion("You are the owner of the contact.  Removing this contact from your list makes it a public contact.  Are you sure you want to remove it?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remove From My Contacts?")
                            If MsgBoxReply = MsgBoxResult.Yes Then
                                mANYc.RemoveFromMyContacts(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID)
                                mContact.OwnerID = ""
                                mANYc.MakeContactPublic(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID)
                                mContact.IsPrivate = False
                                cmdAddRemoveToMyContacts.Text = "Add To My Contacts"
                                ContactControl.DidDataChange = True
                            End If
                        Case Else
                            mANYc.RemoveFromMyContacts(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID)
                            cmdAddRemoveToMyContacts.Text = "Add To My Contacts"
                            TalneVioApp.MainForm.CurrentFolder.Load()
                            Me.BringToFront()
                    End Select
                End If

            Case cmdAddAppointment.Key
                Dim FrmAp As New AppointmentsForm
                ' Opens a new appointment related to this contact, passing 0 for the first
                ' argument and this contact's UniqueCode for the second.
                FrmAp.AddNewAppointmentForRelateds(0, Me.UniqueCode)

            Case cmdAddToDo.Key
                Dim FrmTD As New ToDoForm
                FrmTD.OpenForNew(TalneVioApp.RootFolder.ToDoFolder, 0, UniqueCode, True)

        End Select


    End Sub

    Private Sub tabContact_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabContact.SelectedTabChanged

        ' The documents grid is refreshed each time its tab is selected, not only when the form
        ' first loads.
        If CType(tabContact.SelectedTab, Janus.Windows.UI.Tab.UITabPage).Text = "Documents" Then
            ContactDocumentControl.RefreshGridEx()
        End If

        ' Clearing this flag lets the next change on a view-only form show the read-only message
        ' again.
        DisableViewOnlyMsg = False

    End Sub

    Private Sub ContactControl_ChangedEntityType(ByVal sender As Object, ByVal NewEntityType As FenriLio.Enums.eABookEntityTypes, ByVal NewContactObject As ZallaLix.clsAddressBook) Handles ContactControl.ChangedEntityType
        ' Tab page 1 is reused: it is hidden for individuals and shows either the company contact
        ' list or the entity member list, with its caption changed to match.
        Select Case NewEntityType
            Case Enums.eABookEntityTypes.eIndividual
                tabContact.TabPages(1).TabVisible = False
            Case Enums.eABookEntityTypes.eCompany
                tabContact.TabPages(1).TabVisible = True
                tabContact.TabPages(1).Text = "Company Contacts"
                ContactCompanyContactListDataControl.Visible = True
                ContactOEMemberListDataControl.Visible = False
            Case Enums.eABookEntityTypes.eEntity
                tabContact.TabPages(1).TabVisible = True
                tabContact.TabPages(1).Text = "Entity Members"
                ContactCompanyContactListDataControl.Visible = False
                ContactOEMemberListDataControl.Visible = True
        End Select
        ' The new contact object is stored before LoadEntityTypeSpecificInfo runs, so that method
        ' works on the object of the new type.
        mContact = NewContactObject

        LoadEntityTypeSpecificInfo()

    End Sub

    Private Sub ContactCompanyContactListDataControl_ChangedCompanyMainContact(ByVal sender As Object, ByVal NewMainContactUC As String) Handles ContactCompanyContactListDataControl.ChangedCompanyMainContact

        ' Concatenating with "" turns a Nothing selection into an empty string before comparing.
        ' The loadingmaincontact guard stops the handlers from calling each other in a loop:
        ' setting one combo raises the other control's change event, which finds the guard set and
        ' does nothing.
        If Functions.ComboBox.GetComboSelectionValue(ContactControl.cmbMainContact) & "" <> NewMainContactUC And Not loadingmaincontact Then
            loadingmaincontact = True
            Functions.ComboBox.SetComboSelectionValue(ContactControl.cmbMainContact, NewMainContactUC)
            loadingmaincontact = False
        End If

    End Sub

    Private Sub ContactOEMemberListDataControl_ChangedEntityMainContact(ByVal sender As Object, ByVal NewMainContactUC As String) Handles ContactOEMemberListDataControl.ChangedEntityMainContact

        ' Same sync as for company contacts, here from the entity member list into the contact
        ' control's combo, under the same shared guard.
        If Functions.ComboBox.GetComboSelectionValue(ContactControl.cmbMainContact) & "" <> NewMainContactUC And Not loadingmaincontact Then
            loadingmaincontact = True
            Functions.ComboBox.SetComboSelectionValue(ContactControl.cmbMainContact, NewMainContactUC)
            loadingmaincontact = False
        End If

    End Sub

    Private Sub ContactControl_ChangedCompanyEntityMainContact(ByVal sender As Object, ByVal NewMainContactUC As String) Handles ContactControl.ChangedCompanyEntityMainContact

        ' The change is sent back only to the list control that matches the contact's runtime
        ' type; other types are ignored.
        If TypeOf mContact Is clsAddressBookCompany Then
            If Functions.ComboBox.GetComboSelectionValue(ContactCompanyContactListDataControl.cmbMainContact) & "" <> NewMainContactUC And Not loadingmaincontact Then
                loadingmaincontact = True
                Functions.ComboBox.SetComboSelectionValue(ContactCompanyContactListDataControl.cmbMainContact, NewMainContactUC)
                loadingmaincontact = False
            End If
        ElseIf TypeOf mContact Is clsAddressBookEntity Then
            If Functions.ComboBox.GetComboSelectionValue(ContactOEMemberListDataControl.cmbMainContact) & "" <> NewMainContactUC And Not loadingmaincontact Then
                loadingmaincontact = True
                Functions.ComboBox.SetComboSelectionValue(ContactOEMemberListDataControl.cmbMainContact, NewMainContactUC)
                loadingmaincontact = False
            End If
        End If

    End Sub

    Private Sub ContactCompanyContactListDataControl_NewContactListDataTable(ByVal sender As Object, ByVal NewContactListDT As Object) Handles ContactCompanyContactListDataControl.NewContactListDataTable
        ' The contact control's combo is bound to the same list as the company control, using the
        ' same Value and Display columns; the shown text is copied after binding so it is matched
        ' against the new list.
        ContactControl.cmbMainContact.DataSource = NewContactListDT
        ContactControl.cmbMainContact.ValueMember = "Value"
        ContactControl.cmbMainContact.DisplayMember = "Display"
        ContactControl.cmbMainContact.Text = ContactCompanyContactListDataControl.cmbMainContact.Text
    End Sub

    Private Sub ContactOEMemberListDataControl_NewContactListDataTable(ByVal sender As Object, ByVal NewContactListDT As Object) Handles ContactOEMemberListDataControl.NewContactListDataTable
        ' Same binding as for the company list, taken from the entity member control.
        ContactControl.cmbMainContact.DataSource = NewContactListDT
        ContactControl.cmbMainContact.ValueMember = "Value"
        ContactControl.cmbMainContact.DisplayMember = "Display"
        ContactControl.cmbMainContact.Text = ContactOEMemberListDataControl.cmbMainContact.Text
    End Sub


    Private Sub cmdEntities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntities.Click
        Dim strExtraReturnColumns As String
        Dim dtEntities As DataTable
        Dim frmChooseContact2 As frmChooseContact
        Dim strWhere As String

        ' The chooser only lists entity-type contacts. Once the contact has been saved (UniqueCode
        ' above 0), the contact itself is excluded so it cannot become a member of itself.
        strWhere = "ABookEntityTypeUC_FK=" & FenriLio.Enums.eABookEntityTypes.eEntity
        If Not mContact Is Nothing Then
            If mContact.UniqueCode > 0 Then
                strWhere = strWhere & " AND ABookUniqueCode<>" & mContact.UniqueCode
            End If
        End If
        ' The extra column returns a 0 percent ownership under the same name as the renamed grid
        ' column, so rows picked in the chooser fit the table.
        strExtraReturnColumns = ", 0 AS HiddenPercentOwnership"
        ' The chooser works on a copy of the grid's table. Name and % Ownership are renamed with a
        ' Hidden prefix while the chooser runs and renamed back afterwards, before the copy
        ' replaces the grid's data source.
        dtEntities = CType(gexEntities.DataSource, DataTable).Copy
        dtEntities.Columns("Name").ColumnName = "HiddenName"
        dtEntities.Columns("% Ownership").ColumnName = "HiddenPercentOwnership"
        frmChooseContact2 = New frmChooseContact
        frmChooseContact2.OpenChooseFormWithSearch(dtEntities, "Hidden_UC", 0, "Member Entities", False, False, "", "", False, False, False, "", "", strExtraReturnColumns, strWhere, FenriLio.Enums.eABookClassTypes.eNone, True, False, False, -1, "", False)
        dtEntities.Columns("HiddenName").ColumnName = "Name"
        dtEntities.Columns("HiddenPercentOwnership").ColumnName = "% Ownership"
        gexEntities.DataSource = dtEntities
        gexEntities.Refetch()
        ' The form is marked changed after every visit to the chooser, whether or not the
        ' selection changed.
        ContactControl.DidDataChange = True
    End Sub

    Private Sub FillMemberEntityCollectionObject()
        Dim mem As clsAddressBookEntityMember
        Dim x As Integer
        Dim dtEntities As DataTable
        ' UpdateData commits any cell still being edited, so its value is read below. The
        ' collection is then cleared and rebuilt, which means rows removed from the grid are
        ' dropped from the contact.
        gexEntities.UpdateData()
        mContact.MemberEntityCollection.Clear()
        dtEntities = CType(gexEntities.DataSource, DataTable)
        If Not dtEntities Is Nothing Then
            For x = 0 To dtEntities.Rows.Count - 1
                ' Val gives 0 for blank or non-numeric values, so those rows are skipped. For
                ' example, Hidden_UC "37" with "% Ownership" "25.5" adds member 37 at 25.5, and a
                ' blank ownership becomes 0.
                If Val(dtEntities.Rows(x).Item("Hidden_UC") & "") > 0 Then
                    mem = New clsAddressBookEntityMember
                    mem.EntityABookUC_FK = Val(dtEntities.Rows(x).Item("Hidden_UC") & "")
                    mem.PercentOwnership = Val(dtEntities.Rows(x).Item("% Ownership") & "")
                    mContact.MemberEntityCollection.Add(mem)
                End If
            Next
        End If
    End Sub

    Private Sub gexEntities_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexEntities.DoubleClick
        ' Val turns an empty or non-numeric selection into 0, and then no form is opened.
        Dim lUC As Long = Val(Functions.GridEx.GetSelectedCellValue(gexEntities, "Hidden_UC", True, True))
        If lUC <> 0 Then
            ShowContactForm(lUC, 0, Nothing)
        End If
    End Sub

    Private Sub ContactControl_ChangedFileAsName(ByVal sender As Object, ByVal NewFileAsName As String) Handles ContactControl.ChangedFileAsName
        ' Titles by mode: AddNew with "Smith" gives "Contacts - New Contact - Smith", Edit gives
        ' "Contacts - Smith", and ViewOnly gives "Contacts - Smith - READ ONLY". With an empty
        ' name, every mode drops the suffix, including READ ONLY.
        If EditMode = DataFormEditMode.AddNew Then
            Me.Text = "Contacts - New Contact" & CStr(IIf(NewFileAsName = "", "", " - " & NewFileAsName))
        ElseIf EditMode = DataFormEditMode.Edit Then
            Me.Text = "Contacts" & CStr(IIf(NewFileAsName = "", "", " - " & NewFileAsName))
        Else
            Me.Text = "Contacts" & CStr(IIf(NewFileAsName = "", "", " - " & NewFileAsName & " - READ ONLY"))
        End If
    End Sub

    Function ValidateForm() As Boolean
        Dim MsgReply As MsgBoxResult
        Dim row As Integer
        Dim dt As DataTable

        ' Returns True unless the contact is an entity whose member grid warning is declined.
        ValidateForm = True
        If TypeOf mContact Is clsAddressBookEntity Then
            ' Pending grid edits are committed first so the search below sees them.
            Me.ContactOEMemberListDataControl.gexEntityMembers.UpdateData()
            dt = CType(Me.ContactOEMemberListDataControl.gexEntityMembers.DataSource, DataTable)
            If Not dt Is Nothing Then
                ' The ownership warning depends only on whether the member table has a row whose
                ' Hidden_UC is -1; a negative index means no such row and the form passes. Both No
                ' and Cancel block the save, and tab 1 is selected first so the members are in
                ' view.
                row = Functions.Data.FindInDataTableGetIndex(dt, "Hidden_UC", -1, -1)
                If row >= 0 Then
                    tabContact.SelectedIndex = 1
                    MsgReply = MsgBoxes.StandardQuestion("The total percent ownership of the members in the entity does not equal 100%.  Are you sure you want to save now?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "TalneVio")
                    If MsgReply <> MsgBoxResult.Yes Then
                        ValidateForm = False
                    End If
                End If
            End If
        End If

    End Function

    Private Sub ContactProfileCollectionControl_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContactProfileCollectionControl.ChangedItems
        ' On a view-only form the read-only message appears only once until DisableViewOnlyMsg is
        ' reset (on load or tab change), and the changed flag is forced back to False so nothing
        ' counts as unsaved.
        If mEditMode = DataFormEditMode.ViewOnly Then
            If Not DisableViewOnlyMsg Then
                MsgBoxes.FormIsReadOnly(FenriLio.Enums.eTables.eContactTable)
                DisableViewOnlyMsg = True
            End If
            ContactControl.DidDataChange = False
        Else
            ContactControl.DidDataChange = True
        End If
    End Sub

    Public Shared Function AddNewContactFromChooseForm() As Integer
        Dim newID As Integer
        Dim newcontact As New ContactForm
        newID = 0
        ' FromChooseForm makes the Save command close the form after a successful save. The active
        ' folder is passed on only when it is a contacts folder or subfolder; otherwise Nothing is
        ' passed, and the value Edit returns becomes the result.
        newcontact.FromChooseForm = True
        newID = newcontact.Edit(IIf(TypeOf TalneVioApp.ActiveFolder Is ContactsFolder Or TypeOf TalneVioApp.ActiveFolder Is ContactsSubFolder, _
                                    TalneVioApp.ActiveFolder, Nothing), 0, True, "", "", "")
        Return newID
    End Function

    Private Function CheckIfLenderTypeCompanyShowAddressTo()
        Dim TypeCode As String
        Dim IsEntityMember As Boolean

        ' Always returns Nothing; what this function does is the show/hide call on the company
        ' contact list.
        CheckIfLenderTypeCompanyShowAddressTo = Nothing
        ' The contact's entry type values are joined into a comma-separated string and checked for
        ' the entity type; the result decides whether the address-to part of the company contact
        ' list is shown.
        TypeCode = Functions.Data.GetCommaSeparatedStringFromDataTable(ContactControl.EntryTypeTable, "Value", False, "", False, ",", False)
        IsEntityMember = Functions.Contact.IsClassTypeAmongEntryTypes(TypeCode, FenriLio.Enums.eABookEntityTypes.eEntity)
        ContactCompanyContactListDataControl.ShowHideAddressTo(IsEntityMember)
    End Function

    Private Sub EnableCommands()
        Dim sc As New SRBLUserSecurity
        Dim c As New SRBLAddressBook

        ' Security checks apply only above Basic. At Basic, delete is enabled and the ownership
        ' command hidden, and nothing else is changed here.
        If SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            If sc.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eDeleteContacts) = False Then
                UiCommandManager1.CommandBars.Item("CommandBar1").Commands.Item("cmdDelete2").Visible = Janus.Windows.UI.InheritableBoolean.False
            Else
                UiCommandManager1.CommandBars.Item("CommandBar1").Commands.Item("cmdDelete2").Visible = Janus.Windows.UI.InheritableBoolean.True
            End If

            ' List and last-verified commands are hidden until the contact has been saved, because
            ' they act on its UniqueCode.
            If mContact.UniqueCode = 0 Then
                cmdAddRemoveToMyContacts.Visible = Janus.Windows.UI.InheritableBoolean.False
                cmdAddToOtherUsersLists.Visible = Janus.Windows.UI.InheritableBoolean.False
                cmdUpdateLastVerified.Visible = False
            Else
                cmdAddRemoveToMyContacts.Visible = Janus.Windows.UI.InheritableBoolean.True
                cmdAddToOtherUsersLists.Visible = Janus.Windows.UI.InheritableBoolean.True
                cmdUpdateLastVerified.Visible = True
                ' Assigning the contact to other users' lists is enabled only for its owner or for
                ' someone with the edit-ownership right.
                If mContact.OwnerID = FenriLio.PublicVariables.CurrentUserID _
                Or sc.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactOwnership) _
                Then
                    cmdAddToOtherUsersLists.IsEnabled = True
                Else
                    cmdAddToOtherUsersLists.IsEnabled = False
                End If

                ' An owned contact opened view-only keeps the toggle disabled. Otherwise the
                ' caption is set from the current relationship, and any relationship other than
                ' not-related reads as Remove.
                If mContact.OwnerID <> "" And mEditMode = DataFormEditMode.ViewOnly Then
                    cmdAddRemoveToMyContacts.Enabled = Janus.Windows.UI.InheritableBoolean.False
                ElseIf c.GetUserContactRelationship(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID) <> SRBLAddressBook.eUserContactRelationships.eNotRelated Then
                    cmdAddRemoveToMyContacts.Text = "Remove From My Contacts"
                Else
                    cmdAddRemoveToMyContacts.Text = "Add To My Contacts"
                End If

            End If

            ' View-only mode disables delete and both save commands, whatever was set above.
            If mEditMode = DataFormEditMode.ViewOnly Then
                UiCommandManager1.CommandBars("CommandBar1").Commands("cmdDelete2").Enabled = Janus.Windows.UI.InheritableBoolean.False
                UiCommandManager1.CommandBars("CommandBar1").Commands("cmdSave").Enabled = Janus.Windows.UI.InheritableBoolean.False
                UiCommandManager1.CommandBars("CommandBar1").Commands("cmdSaveClose").Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

        Else
            UiCommandManager1.CommandBars.Item("CommandBar1").Commands.Item("cmdDelete2").Enabled = Janus.Windows.UI.InheritableBoolean.True
            UiCommandManager1.CommandBars.Item("CommandBar1").Commands.Item("cmdContactOwnership").Visible = Janus.Windows.UI.InheritableBoolean.False

        End If


    End Sub

    Private Sub SetEditMode()
        Dim secure As SRBusinessLogic.SRBLUserSecurity
        ' Edit mode is decided in this order: an unsaved contact is AddNew, Basic level is always
        ' Edit, and otherwise ownership and rights decide. This branch reads mContact.OwnerID, so
        ' the contact must already be loaded.
        If mUniqueCode = 0 Then
            mEditMode = DataFormEditMode.AddNew
        ElseIf SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            mEditMode = DataFormEditMode.Edit
        Else
            ' An unowned contact is editable only by users with the right to edit others'
            ' contacts.
            If mContact.OwnerID = "" Then 'if it has no owner then everyone can edit it if they have the rights to edit contacts
                secure = New SRBusinessLogic.SRBLUserSecurity
                If secure.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
                    mEditMode = DataFormEditMode.Edit
                Else
                    mEditMode = DataFormEditMode.ViewOnly
                End If
            Else
                mEditMode = DataFormEditMode.ViewOnly
                'if the current user is in the owners List of allcontacts then they can edit
                Dim ownerIDs() As String
                Dim watcherIDs() As String
                Dim x As Integer
                Dim y As Integer
                ' Edit is granted if any ID in the user's all-contacts lists is the owner or is
                ' one of the watchers. For example, with lists "u1,u2", owner "u3" and watchers
                ' "u3,u2", the owner test fails but u2 matches a watcher, so the mode becomes
                ' Edit. Split on an empty string still returns one empty element, so both loops
                ' run at least once.
                ownerIDs = Split(Functions.User.GetIdsForAllContactsLists(dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID), ",")
                watcherIDs = Split(mWatchers, ",")
                For x = 0 To UBound(ownerIDs)
                    If ownerIDs(x) = mContact.OwnerID Then
                        mEditMode = DataFormEditMode.Edit
                        Exit For
                    End If
                Next
                If mEditMode = DataFormEditMode.ViewOnly Then
                    For x = 0 To UBound(ownerIDs)
                        For y = 0 To UBound(watcherIDs)
                            If ownerIDs(x) = watcherIDs(y) Then
                                mEditMode = DataFormEditMode.Edit
                                Exit For
                            End If
                        Next
                        If mEditMode = DataFormEditMode.Edit Then Exit For
                    Next
                End If
                ' As a last step, the right to edit others' contacts overrides the view-only
                ' result.
                If Me.EditMode = DataFormEditMode.ViewOnly Then
                    secure = New SRBusinessLogic.SRBLUserSecurity
                    If secure.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
                        mEditMode = DataFormEditMode.Edit
                    Else
                        mEditMode = DataFormEditMode.ViewOnly
                    End If
                End If

            End If

        End If

    End Sub

    Private Sub ContactForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The read-only message flag is reset before the command states are set up for the loaded
        ' contact.
        DisableViewOnlyMsg = False
        EnableCommands()
    End Sub

End Class
