' Opens, fills, saves, closes and deletes a contact record in a window that is kept unique per
' contact code through the main form's window list. ShowContactForm either brings an open window
' forward or creates one and calls Edit, which loads the contact (or starts a new one), fills the
' child controls and related-item lists, and then shows the window normally or modally.
' SaveContactInfo gathers data back from the child controls into mContact, inserts or updates it,
' and refreshes the contacts folder and the calling form. CheckCloseForm and CloseTheForm are
' shared by the Exit command and the Closing event, with ContactControl.DidDataChange as the flag
' that decides whether the user is asked to save.
Imports TalneVio.Global
Imports FenriLio.Enums
Imports TalneVio.Global.ApplicationObjects
Imports TalneVio.Global.Functions
Imports ZallaLix
Imports ZallaLix.clsSYSATRAGlobal
Imports TalneVio.Global.Functions.ComboBox
Imports Janus.Windows.GridEX
Imports System.ComponentModel

Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

#Region "Controls Declarations"
#End Region

#Region "Private Members"

    ' Watchers
#End Region

#Region "Form Methods"
    ''' <summary>
    ''' Set to AddNew by Edit for a new contact and by SetEditMode otherwise; StartEdition,
    ''' DataChanged and CheckCloseForm branch on it.
    ''' </summary>
    Public ReadOnly Property EditMode() As DataFormEditMode
        Get
            Return mEditMode
        End Get
    End Property

    ''' <summary>
    ''' Zero while a new contact is unsaved; SaveContactInfo replaces it with the stored code after
    ''' the first successful insert.
    ''' </summary>
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property

    ''' <summary>
    ''' Keeps one window per contact: when CheckIfOpen reports one for this code, the branch relies
    ''' on it handing that window back through ContactForm1, restoring it if minimized.
    ''' </summary>
    Public Shared Sub ShowContactForm(ByVal UniqueCode As Long, Optional ByVal ProfileUC As Long = 0, Optional ByVal Caller As Form = Nothing)
        Dim ContactForm1 As ContactForm

        If TalneVioApp.MainForm.CheckIfOpen(CInt(UniqueCode), ContactForm1, "ContactForm") Then
            If ContactForm1.WindowState = FormWindowState.Minimized Then ContactForm1.WindowState = FormWindowState.Normal
            ContactForm1.BringToFront()
            ContactForm1.Show()
        Else
            ContactForm1 = New ContactForm
            ' The active folder is passed on only when it is a contacts folder or subfolder, so a
            ' save can reload it; from any other folder, Nothing is passed and no folder is
            ' reloaded.
            ContactForm1.Edit(IIf(TypeOf TalneVioApp.ActiveFolder Is ContactsFolder Or TypeOf TalneVioApp.ActiveFolder Is ContactsSubFolder, TalneVioApp.ActiveFolder, Nothing), CInt(UniqueCode))
            TalneVioApp.MainForm.AddToArray(ContactForm1)
        End If

        If ProfileUC <> 0 Then
            ' Index 2 is the third tab, which holds ContactProfileCollectionControl, so the
            ' requested profile is visible after it is selected.
            ContactForm1.tabContact.SelectedIndex = 2
            ContactForm1.ContactProfileCollectionControl.SelectProfile(ProfileUC)
        End If

        If Not Caller Is Nothing Then
            ContactForm1.Caller = Caller
        End If
    End Sub

    ''' <summary>
    ''' Returns UniqueCodeToReturn only on the modal path, after the dialog closes; the non-modal
    ''' path and the ownership-cancel path return 0.
    ''' </summary>
    Public Function [Edit](ByRef ContactFolder As Object, ByVal pUniqueCode As Integer, _
                            Optional ByVal ShowModally As Boolean = False, _
                            Optional ByVal ContactName As String = "", _
                            Optional ByVal EmailAddress As String = "", _
                            Optional ByVal entrytype As String = "") As Integer

        Dim objAddressBook As SRBusinessLogic.SRBLAddressBook
        Dim objProperty As SRBusinessLogic.SRBLProperty
        Dim SourceSQL As String
        Dim ContactOwnershipInfo As ZallaLix.sContactOwnershipInfo

        objAddressBook = New SRBusinessLogic.SRBLAddressBook
        objProperty = New SRBusinessLogic.SRBLProperty
        ' Cleared here because CloseTheForm sets it only when FromChooseForm is set.
        UniqueCodeToReturn = 0
        ' Stays True until every control has been filled near the end of this method.
        DataLoading = True

        ' ContactFolder must be Nothing, a ContactsFolder or a ContactsSubFolder, because every
        ' object whose type name differs goes through the DirectCast to ContactsSubFolder;
        ' FolderSubFlag then picks which field SaveContactInfo and DeleteContact reload.
        If ContactFolder Is Nothing = False Then
            If ContactFolder.GetType.Name = "ContactsFolder" Then
                FolderSubFlag = False
                mcontactFolder = DirectCast(ContactFolder, ContactsFolder)
            Else
                FolderSubFlag = True
                mcontactSubFolder = DirectCast(ContactFolder, ContactsSubFolder)
            End If
        Else
            mcontactFolder = Nothing
        End If

        mCurrentUser = FenriLio.PublicVariables.CurrentUserID
        mUniqueCode = pUniqueCode
        ' For a new contact the document control starts with code 0; SaveContactInfo sets its
        ' UniqueCode once the insert has produced a real code.
        ContactDocumentControl.SetupNewControl(eTables.eContactTable, mUniqueCode, eDocumentTypes.eDocument, "Contact")
        ContactDocumentControl.RefreshGridEx()

        ' The Integer is used as a Boolean, so any nonzero code loads an existing contact and 0
        ' starts a new one.
        If mUniqueCode Then
            mContact = objContact.GetContactInfo(mUniqueCode)
            mWatchers = objContact.GetABookWatchers(mUniqueCode)
            SetEditMode()

            ' RelatedContacts holds the codes as one string (SaveContactInfo writes it as a
            ' comma-separated list), and the built query returns only the related contacts visible
            ' to the current user and teams.
            If mContact.RelatedContacts <> "" Then
                SourceSQL = objAddressBook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, _
                  ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                  "Value", "tblAddressBook.ABookFileAs", "Display", _
                  "", mContact.RelatedContacts, "tblAddressBook.ABookFileAs", False, False)
            Else
                ' Both conditions can never hold at once, so the query returns no rows but still
                ' gives the list an empty table with Value and Display columns for the chooser to
                ' add to.
                SourceSQL = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
            End If
            RelatedContactsTable = Functions.Listbox.FillListBoxWithSql(lvwRelatedContacts, SourceSQL)
            ' Stored codes the query did not return are added with the text "<<Restricted
            ' Contact>>"; the double-click handler matches that text, and the stored result makes
            ' cmdRelatedContacts_Click refuse edits.
            RestrictedContacts = Functions.Data.AddMaskedEntriesToDataTable(mContact.RelatedContacts, RelatedContactsTable, "<<Restricted Contact>>", "Value", "Display")

            If mContact.RelatedProperties <> "" Then
                SourceSQL = objProperty.GetPropertiesForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                    "Value", "Display", mContact.RelatedProperties, "P.PropertyFileAsName", "P.PropertyFileAsName", "", False, "", "")
            Else
                SourceSQL = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE PropertyUC = -1 AND PropertyUC = 0 AND PropertyDeleted = 0"
            End If
            RelatedPropertiesTable = Functions.Listbox.FillListBoxWithSql(lvwRelatedProperties, SourceSQL)
            ' Same masking as for contacts; lvwRelatedProperties_DoubleClick skips rows showing
            ' "<<Restricted Property>>".
            RestrictedProperties = Functions.Data.AddMaskedEntriesToDataTable(mContact.RelatedProperties, RelatedPropertiesTable, "<<Restricted Property>>", "Value", "Display")

            ' Appending "" turns a Nothing value into an empty string; text that parses as a date
            ' is shown in M/d/yyyy form and anything else is shown unchanged.
            If IsDate(mContact.LastVerified & "") Then
                lblLastVerified.Text = "Verified: " & Format(CDate(mContact.LastVerified & ""), "M/d/yyyy")
            Else
                lblLastVerified.Text = "Verified: " & mContact.LastVerified & ""
            End If
        Else
            mEditMode = DataFormEditMode.AddNew
            mContact = New ZallaLix.clsAddressBookIndividual
            mContact.UniqueCode = 0
            If entrytype <> "" Then
                mContact.EntryTypes = entrytype
                ' The type is also stored quoted, so entry type Buyer gives 'Buyer'.
                mContact.RelatedEntryTypes = "'" + entrytype + "'"
            End If

            ' Only above the basic level does a new contact get an owner and a private flag;
            ' cancelling that dialog disposes this form and Edit returns 0.
            If clsSYSATRAGlobal.SoftwareLevel > eSoftwareLevel.eBasic Then
                'get default ownership info for new record
                ContactOwnershipInfo = frmContactOwnership.OpenForNew
                If ContactOwnershipInfo.Cancel Then
                    Me.Dispose()
                    Exit Function
                End If
                mContact.OwnerID = ContactOwnershipInfo.OwnerID
                mContact.IsPrivate = ContactOwnershipInfo.IsPrivate
            End If


            SourceSQL = "SELECT ABookUniqueCode as Value, ABookFileAs as Display FROM tblAddressBook WHERE ABookUniqueCode = -1 AND ABookUniqueCode = 0"
            RelatedContactsTable = Functions.Listbox.FillListBoxWithSql(lvwRelatedContacts, SourceSQL)

            SourceSQL = "SELECT PropertyUC as Value, PropertyFileAsName as Display FROM tblProperty WHERE PropertyUC = -1 AND PropertyUC = 0"
            RelatedPropertiesTable = Functions.Listbox.FillListBoxWithSql(lvwRelatedProperties, SourceSQL)
        End If
        ' Called after mContact and mEditMode are both set, because it fills ContactControl from
        ' mContact and chooses the caption from the edit mode.
        StartEdition()

        If mContact.LastActivityInfo = "" Then
            ContactControl.lblActivity.Text = "No Activities Recorded"
        Else
            ContactControl.lblActivity.Text = mContact.LastActivityInfo
        End If

        FillActionPlanInfo()

        ' Lists only templates with ActionPlanTemplateType 0, as Value and Display pairs; the
        ' combo is filled but kept hidden.
        SourceSQL = CType(New SRBusinessLogic.SRBLAddressBookActionPlan, SRBusinessLogic.SRBLAddressBookActionPlan).GetActionPlanTemplatesForUserSQL( _
                    "APT.ActionPlanTemplateUC AS Value, APT.ActionPlanName AS Display", "APT.ActionPlanName", "", "ActionPlanTemplateType = 0", "")

        Functions.ComboBox.FillComboboxWithSql(cmbActionPlans, SourceSQL, True, False)
        cmbActionPlans.Visible = False

        ' Fill the profile collection
        ContactProfileCollectionControl.FillProfileCollectionForm(Me, mContact.ProfileCollection)

        ' Fill Entity Memberlist
        Functions.GridEx.FillGridExWithSql(gexEntities, "SELECT ABookUniqueCode AS Hidden_UC, " & _
                "ABookFileAs AS Name, tblEntityMembers.PercentOwnership AS [% Ownership] " & _
                "FROM tblAddressBook INNER JOIN tblEntityMembers " & _
                "ON tblAddressBook.ABookUniqueCode=tblEntityMembers.EntityABookUC_FK WHERE NOT ABookDeleted=1 AND tblEntityMembers.MemberABookUC_FK = " & _
                mContact.UniqueCode & " ORDER BY ABookFileAs", False, True, True, False, True, False, True, False, False)
        ' Shows ownership with three decimals, so 12.5 appears as 12.500.
        gexEntities.RootTable.Columns("% Ownership").FormatString = "0.000"

        LoadEntityTypeSpecificInfo()
        CheckIfLenderTypeCompanyShowAddressTo()

        ' Filling the controls above can set the change flag, so it is cleared here; otherwise a
        ' freshly opened contact would ask to be saved on close.
        ContactControl.DidDataChange = False
        DataLoading = False

        ' For a modal call, UniqueCodeToReturn is read only after the dialog has closed, so it
        ' holds whatever CloseTheForm set.
        If ShowModally Then
            TalneVioApp.MainForm.DisplayDialogForm(Me)
            Return UniqueCodeToReturn
        Else
            Me.Show()
        End If
    End Function

    ''' <summary>
    ''' Individuals have no extra panel; companies fill the company contact list and entities the
    ''' member list, the same split SaveContactInfo uses to read them back.
    ''' </summary>
    Private Sub LoadEntityTypeSpecificInfo()
        If Not TypeOf mContact Is ZallaLix.clsAddressBookIndividual Then
            If TypeOf mContact Is ZallaLix.clsAddressBookCompany Then
                ContactCompanyContactListDataControl.FillContactForm(DirectCast(mContact, ZallaLix.clsAddressBookCompany))
            ElseIf TypeOf mContact Is ZallaLix.clsAddressBookEntity Then
                ContactOEMemberListDataControl.FillContactForm(DirectCast(mContact, ZallaLix.clsAddressBookEntity))
            End If
        End If
    End Sub

    ''' <summary>
    ''' In view-only mode the read-only notice appears once per window, because DisableViewOnlyMsg
    ''' then stays True, and the change flag is held False so closing never offers a save.
    ''' </summary>
    Private Sub DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mEditMode = DataFormEditMode.ViewOnly Then
            If Not DisableViewOnlyMsg Then
                MsgBoxes.FormIsReadOnly(eTables.eContactTable)
                DisableViewOnlyMsg = True
            End If
            ContactControl.DidDataChange = False
        Else
            ContactControl.DidDataChange = True
        End If
    End Sub

    ''' <summary>
    ''' The caption has three forms: "New Contact" for AddNew, the FileAs name for Edit, and the
    ''' name with " - READ ONLY" for ViewOnly.
    ''' </summary>
    Private Sub StartEdition()

        ContactControl.UseTabBackground = True
        ContactControl.OwnerForm = Me
        ContactControl.FillContactForm(mContact, False)
        RefreshCustomAttributes(True)

        If Me.EditMode = DataFormEditMode.AddNew Then
            Me.Text = "Contacts - New Contact"
            ContactControl.IsAddNew = True
        ElseIf Me.EditMode = DataFormEditMode.Edit Then
            Me.Text = "Contacts - " & mContact.FileAs.ToString
            ContactControl.IsAddNew = False
        ElseIf Me.EditMode = DataFormEditMode.ViewOnly Then
            Me.Text = " Contacts - " & mContact.FileAs.ToString & " - READ ONLY"
            ContactControl.IsAddNew = False
        End If

        ContactControl.Select()
    End Sub

    Private Sub cmdRelatedContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRelatedContacts.Click
        Try
            Dim ChooseContactForm As frmChooseContact

            ' Editing is blocked when any related contact was masked at load time, but only above
            ' the basic level; at basic level the chooser still opens.
            If RestrictedContacts And clsSYSATRAGlobal.SoftwareLevel > eSoftwareLevel.eBasic Then
                MsgBoxes.RestrictedItemsCantEdit()
            Else
                ChooseContactForm = New frmChooseContact
                With ChooseContactForm
                    ' The chooser is given RelatedContactsTable itself, and SaveContactInfo later
                    ' reads the Value column of that table back into RelatedContacts.
                    .OpenChooseFormWithSearch(RelatedContactsTable, "Value", 0, "Choose Contact", False)
                End With
                ContactControl.DidDataChange = True
            End If
        Catch ex As Exception
            ' The message and inner exception are carried into a new exception raised to the
            ' caller.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when validation fails, the user declines a duplicate, or the store call fails;
    ''' otherwise it returns True.
    ''' </summary>
    Public Function SaveContactInfo() As Boolean
        Dim dupeABookUC As Integer
        Dim result As MsgBoxResult
        Dim message As String

        ' AndAlso stops at the first failing check, so form, custom and profile validation run in
        ' that order and nothing is written unless all three pass.
        If ContactControl.ValidateForm AndAlso ValidateForm() AndAlso ContactProfileCollectionControl.ValidateSave Then

            If Not TypeOf mContact Is ZallaLix.clsAddressBookIndividual Then
                If TypeOf mContact Is ZallaLix.clsAddressBookCompany Then
                    ContactCompanyContactListDataControl.FillContactObject()
                ElseIf TypeOf mContact Is ZallaLix.clsAddressBookEntity Then
                    ContactOEMemberListDataControl.FillContactObject()
                End If
            End If

            ' Turns the lists' Value columns back into the comma-separated strings that Edit
            ' parses when the contact is reopened.
            mContact.RelatedContacts = Functions.Data.GetCommaSeparatedStringFromDataTable(RelatedContactsTable, "Value")
            mContact.RelatedProperties = Functions.Data.GetCommaSeparatedStringFromDataTable(RelatedPropertiesTable, "Value")

            'Verify Memberlist again
            FillMemberEntityCollectionObject()

            FillActionPlanCollectionObject()

            ContactProfileCollectionControl.FillProfileCollectionObject()

            ' mContact is replaced by the object ContactControl returns, so the custom attributes
            ' below are filled after this swap.
            mContact = ContactControl.FillAndGetContactObject

            fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)

            ' A code of 0 marks an unsaved contact, so this branch inserts and the other updates.
            If mContact.UniqueCode = 0 Then
                mContact.WhoEntered = FenriLio.PublicVariables.CurrentUserID

                ' A positive result is the code of a matching contact, whose name may appear in
                ' the question below.
                dupeABookUC = objContact.GetABookDuplicate(mContact)
                If dupeABookUC > 0 Then
                    ' Above the basic level, the duplicate's name and owner are shown only to
                    ' users with the view-duplicate-list right; an empty owner string is shown as
                    ' a public contact.
                    If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
                        message = "There is a duplicate contact in the system: " & Functions.Contact.GetContactFileAsName(dupeABookUC) & ".  Would you like to save anyway?"

                    Else
                        Dim contactOwner As String
                        Dim security As SRBusinessLogic.SRBLUserSecurity = New SRBusinessLogic.SRBLUserSecurity
                        If security.HasSecurityRight(dsSecurityRights, eSecurityRight.eViewDuplicateContactList) Then
                            contactOwner = objContact.GetContactOwner(dupeABookUC)
                            If contactOwner = "" Then
                                contactOwner = "Public"
                                message = "There is a duplicate public contact in the system: " & Functions.Contact.GetContactFileAsName(dupeABookUC) & ".  Would you like to save anyway?"
                            Else
                                contactOwner = Functions.User.GetUserFileAsName(contactOwner)
                                message = "There is a duplicate contact in the system: " & Functions.Contact.GetContactFileAsName(dupeABookUC) & " owned by " & contactOwner & ".  Would you like to save anyway?"
                            End If
                        Else
                            message = "There is a duplicate contact in the system.  Would you like to save anyway?"
                        End If
                    End If

                    result = MsgBoxes.StandardQuestion(message, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                    ' No or Cancel leaves without saving, and the function returns its default
                    ' False.
                    If result = MsgBoxResult.No Or result = MsgBoxResult.Cancel Then
                        Exit Function
                    End If
                End If

                ' Success is a positive result; the new code is read back from mContact.UniqueCode
                ' just after.
                If objContact.SaveContactInfo(mCurrentUser, mContact) > 0 Then

                    ContactControl.DidAddressDataChange = False

                    mUniqueCode = mContact.UniqueCode

                    ContactDocumentControl.UniqueCode = mUniqueCode
                    ContactDocumentControl.RefreshGridEx()

                    ContactControl.FillContactForm(mContact, False)
                    ContactControl.ListEMail()
                    ExportDatesToAppointments()

                    If FolderSubFlag Then
                        If TalneVioApp.MainForm.CurrentFolder Is mcontactSubFolder Then
                            If Not mcontactSubFolder Is Nothing Then
                                ' The folder is reloaded only when it is the one on screen and its
                                ' current view holds at most 2000 items, so larger lists are not
                                ' refetched after each save.
                                If mcontactSubFolder.CurrentContentView.ItemCount <= 2000 Then mcontactSubFolder.Load()
                            End If
                        End If
                    Else
                        If TalneVioApp.MainForm.CurrentFolder Is mcontactFolder Then
                            If Not mcontactFolder Is Nothing Then
                                If mcontactFolder.CurrentContentView.ItemCount <= 2000 Then mcontactFolder.Load()
                            End If
                        End If
                    End If

                    Me.BringToFront()

                    EnableCommands()

                    SaveContactInfo = True

                    ContactControl.DidDataChange = False

                Else
                    MsgBoxes.StandardError("Problem saving Contact")
                End If

            Else
                mContact.WhoModified = FenriLio.PublicVariables.CurrentUserID
                ' If the edited contact is the signed-in user's own record, it is reloaded and
                ' replaces the shared current-user contact info, so other screens see the new
                ' details.
                If objContact.UpdateContactInfo(mCurrentUser, mContact) Then
                    ' If the current user was modified, update public contact info
                    If mContact.UniqueCode = ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode Then
                        mContact = objContact.GetContactInfo(mContact.UniqueCode)
                        ZallaLix.Global.PublicVariables.CurrentUserContactInfo = mContact
                    End If

                    ContactControl.DidDataChange = False
                    ContactControl.DidAddressDataChange = False
                    ContactControl.ListEMail()
                    ExportDatesToAppointments()

                    If FolderSubFlag Then
                        If TalneVioApp.MainForm.CurrentFolder Is mcontactSubFolder Then
                            If Not mcontactSubFolder Is Nothing Then
                                If mcontactSubFolder.CurrentContentView.ItemCount <= 2000 Then mcontactSubFolder.Load()
                            End If
                        End If
                    Else
                        If TalneVioApp.MainForm.CurrentFolder Is mcontactFolder Then
                            If Not mcontactFolder Is Nothing Then
                                If mcontactFolder.CurrentContentView.ItemCount <= 2000 Then mcontactFolder.Load()
                            End If
                        End If
                    End If

                    Me.BringToFront()
                    SaveContactInfo = True
                Else
                    MsgBoxes.StandardError("Problem saving Contact")
                    ' Leaving here skips the profile mark reset and the caller refresh below.
                    Exit Function
                End If
            End If

            ' Reached after a save attempt, so profile save marks are reset and the opening form's
            ' contact combos are refreshed to include this contact.
            ContactProfileCollectionControl.ResetMarkToSave()

            ' Only property, new-property-wizard and transaction forms are refreshed; any other
            ' caller is ignored, as is one already disposed.
            If Not Caller Is Nothing AndAlso Not Caller.IsDisposed Then
                If TypeOf Caller Is PropertyForm Then
                    DirectCast(Caller, PropertyForm).RefreshAllContactCombos()
                ElseIf TypeOf Caller Is NewPropertyWizardForm Then
                    DirectCast(Caller, NewPropertyWizardForm).RefreshAllContactCombos()
                ElseIf TypeOf Caller Is TransactionForm Then
                    DirectCast(Caller, TransactionForm).RefreshAllContactCombos()
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' After the check passes, CloseTheForm clears the change flag and calls Close, so when the
    ''' Closing handler runs CheckCloseForm again it finds nothing unsaved and asks nothing.
    ''' </summary>
    Private Sub CloseForm()
        If CheckCloseForm() Then
            CloseTheForm(True)
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels or a requested save fails; answering No, or having
    ''' a read-only form with changes, returns True.
    ''' </summary>
    Private Function CheckCloseForm() As Boolean

        Dim result As DialogResult

        If mEditMode = DataFormEditMode.ViewOnly And ContactControl.DidDataChange Then
            MsgBoxes.StandardInformation("This contact is read only and any changes will not be saved.", "Read Only")
            ContactControl.DidDataChange = False
        ElseIf ContactControl.DidDataChange Then
            result = MsgBoxes.WouldYouLikeToSave()
            Select Case result
                Case DialogResult.Yes
                    If Not SaveContactInfo() Then
                        Exit Function
                    End If
            End Select
        End If

        ' Without a prompt, result keeps its default None and the form may close.
        Return Not result = DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Called with False from the Closing event, where the form is already closing, and with True
    ''' from CloseForm, which still needs to close it.
    ''' </summary>
    Private Sub CloseTheForm(ByVal doclose As Boolean)
        ContactControl.DidDataChange = False
        TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
        ' A caller opening this form from a chooser gets the contact's code back through Edit's
        ' return value.
        If FromChooseForm Then UniqueCodeToReturn = mUniqueCode
        If doclose Then Me.Close()
    End Sub
#End Region

#Region "Controls"
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CloseForm()
    End Sub

    Private Sub ContactForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If CheckCloseForm() Then
            CloseTheForm(False)
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub lvwRelatedContacts_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwRelatedContacts.DoubleClick
        Dim ContactUniqueCode As Integer
        If RelatedContactsTable.Rows.Count > 0 Then
            ' Relies on the list showing rows in RelatedContactsTable order, so SelectedIndex
            ' finds the row; masked entries have no readable contact and are skipped.
            If RelatedContactsTable.Rows(lvwRelatedContacts.SelectedIndex).Item("Display") = "<<Restricted Contact>>" Then
                Exit Sub
            End If
            ContactUniqueCode = lvwRelatedContacts.SelectedValue
            Dim ContactForm1 As ContactForm
            ' Same one-window-per-contact check as ShowContactForm; the new window gets no folder,
            ' so its saves reload no folder.
            If TalneVioApp.MainForm.CheckIfOpen(ContactUniqueCode, ContactForm1, "ContactForm") Then
                If ContactForm1.WindowState = FormWindowState.Minimized Then ContactForm1.WindowState = FormWindowState.Normal
                ContactForm1.BringToFront()
                ContactForm1.Show()
            Else
                ContactForm1 = New ContactForm
                ContactForm1.Edit(Nothing, ContactUniqueCode)
                TalneVioApp.MainForm.AddToArray(ContactForm1)
            End If
        End If
    End Sub

    Private Sub lvwRelatedProperties_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwRelatedProperties.DoubleClick
        If RelatedPropertiesTable.Rows.Count > 0 Then
            If RelatedPropertiesTable.Rows(lvwRelatedProperties.SelectedIndex).Item("Display") = "<<Restricted Property>>" Then
                Exit Sub
            End If
            Dim propertyuc As String = CInt(lvwRelatedProperties.SelectedValue)
            PropertyForm.OpenForm(propertyuc)
        End If
    End Sub

    Private Sub PrintFaxCoverSheet()


        Dim form As New FaxCoverSheet
        Dim result As DialogResult

        ' Answering No prints from the contact as loaded; Cancel or a failed save stops printing.
        If ContactControl.DidDataChange Then
            result = MsgBoxes.WouldYouLikeToSave()
            Select Case result
                Case DialogResult.Yes
                    If Not SaveContactInfo() Then Exit Sub
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If


        FaxCoverSheet.OpenToPrint(eTables.eContactTable, mContact)

    End Sub

    Private Sub PrintThisContact()
        Dim rc As New ZallaLix.clsReportCriteria

        rc.reportMode = clsReportCriteria.eReportMode.eContact
        rc.reportType = clsReportCriteria.eReportType.eList
        ' Limits a contact list report to this one contact code.
        rc.IndividualReportUC = mUniqueCode

        Call frmReportWizard.OpenForIndividualReport(rc, False)
    End Sub

    Private Sub SearchProfile()
        Dim objAddressBookProfile As ZallaLix.clsAddressBookProfile
        Dim FromCriteriaDataTable As DataTable = New DataTable

        ' Needs a deal status selected on the profile tab; otherwise nothing happens.
        If ContactProfileCollectionControl.cmbDealStatus.SelectedIndex = -1 Then Exit Sub

        ' Unlike printing, answering No also stops here, so the search runs only against saved
        ' data.
        If ContactControl.DidDataChange Then
            Dim result As DialogResult = MsgBoxes.WouldYouLikeToSave()
            Select Case result
                Case DialogResult.Yes
                    If Not SaveContactInfo() Then Exit Sub
                    ContactControl.DidDataChange = False
                Case DialogResult.Cancel
                    Exit Sub
                Case DialogResult.No
                    Exit Sub
            End Select
        End If

        objAddressBookProfile = ContactProfileCollectionControl.GetCurrentProfile()
        ' The search fills FromCriteriaDataTable; a False result means no properties matched.
        If objContact.SearchProfile(FromCriteriaDataTable, objAddressBookProfile, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, FenriLio.PublicVariables.CurrentUserID) Then
            ' The list title joins the FileAs text, profile name and profile type as "FileAs -
            ' Profile - Type", and Val turns a non-numeric type value into 0.
            PropertyList.OpenForm(FromCriteriaDataTable, _
                                   Me.UniqueCode, _
                                   ContactControl.cmbFileAs.Text & " - " & ContactProfileCollectionControl.cmbProfiles.Text & " - " & Functions.Misc.GetProfileTypeDescription(objAddressBookProfile), _
                                  CInt(Val(Functions.ComboBox.GetComboSelectionValue(ContactProfileCollectionControl.cmbProfileType))))
        Else
            MsgBoxes.StandardInformation("No properties found for this Criteria.")
        End If
    End Sub

    Private Sub DeleteContact()
        ' Confirmation runs first; a new business object is then made for the delete call.
        If ConfirmDeleteContact(mContact.UniqueCode, mContact.FileAs) Then
            objContact = New SRBusinessLogic.SRBLAddressBook
            Dim objProperty As SRBusinessLogic.SRBLProperty
            If objContact.DeleteContact(mContact.UniqueCode, FenriLio.PublicVariables.CurrentUserID) Then

                ' Unlike after a save, the folder on screen is reloaded regardless of its item
                ' count, so the deleted contact leaves the list.
                If FolderSubFlag Then
                    If TalneVioApp.MainForm.CurrentFolder Is mcontactSubFolder Then
                        If Not mcontactSubFolder Is Nothing Then
                            mcontactSubFolder.Load()
                        End If
                    End If
                Else
                    If TalneVioApp.MainForm.CurrentFolder Is mcontactFolder Then
                        If Not mcontactFolder Is Nothing Then
                            mcontactFolder.Load()
                        End If
                    End If
                End If

                ' Removed from the window list before disposing, so CheckIfOpen no longer returns
                ' this form for the deleted code.
                TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
                Me.Dispose()
                Me.Close()
            Else
                MsgBoxes.StandardError("Error deleting contact!", "Could not delete")
            End If

            objProperty = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Whether the user confirms deleting a contact that may be deleted (the contact window's Delete
    ''' and the contacts list's).
    ''' </summary>
    Friend Shared Function ConfirmDeleteContact(ByVal UniqueCode As Integer, ByVal FileAs As String) As Boolean
        Dim objContact As New SRBusinessLogic.SRBLAddressBook
        ' The current user's own contact, or any contact linked to a user, is refused before the
        ' user is asked anything.
        If CInt(Functions.User.GetCurrentUserUniqueCode(FenriLio.PublicVariables.CurrentUserID)) = UniqueCode Then
            MsgBoxes.StandardInformation("This contact is the current user and cannot be deleted")
            Return False
        ElseIf objContact.IsContactUser(UniqueCode) Then
            MsgBoxes.StandardInformation("This contact is a user and cannot be deleted")
            Return False
        End If

        Dim result As MsgBoxResult
        ' The main contact of a property gets a stronger warning; either way only Yes confirms the
        ' delete.
        If objContact.IsContactMainContact(UniqueCode) Then
            result = MsgBoxes.StandardQuestion("This contact is the main contact on a property.  Would you like to delete anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If result <> MsgBoxResult.Yes Then Return False
        Else
            result = MsgBoxes.StandardQuestion("Are you sure you want to delete " & FileAs & "? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        End If

        Return result = MsgBoxResult.Yes
    End Function

    Private Sub DeleteContactProfile()
        ' Delegates to the profile control, which deletes the profile currently selected there.
        Me.ContactProfileCollectionControl.DeleteCurrentProfile()
    End Sub
#End Region

End Class
