' Moves contact data between a clsAddressBook object and the form's controls, for the three
' address-book kinds: individual, company and entity. FillContactForm stores the object in
' myContact, loads the controls and entry-type list, then wires the change handlers. ValidateForm
' checks the required name for the current kind. FillAndGetContactObject writes the controls back
' onto the same object in myContact and returns it, so FillContactForm must have run first.
' FillCompanyCombo builds the company dropdown from the database and can exclude the current
' contact.
Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio
Imports VB = Microsoft.VisualBasic
Imports TalneVio.Global
Imports ZallaLix.Global
Imports FenriLio.CommonProcedures
Partial Public Class ContactDataControl
    Inherits DataControl

    ''' <summary>
    ''' The kind comes from GetABookEntityType. On a failed check it shows a message, focuses the
    ''' missing field and returns False. A kind matching none of the three cases leaves the Select
    ''' without a Return, so the function yields Boolean's default, False.
    ''' </summary>
    Public Function ValidateForm() As Boolean
        Select Case GetABookEntityType()
            Case eABookEntityTypes.eIndividual
                ' An individual fails only when both the full name and the company text are empty;
                ' either one alone is enough.
                If txtFullName.Text = "" And cmbCompany.Text = "" Then
                    MsgBoxes.StandardMissingInfo("Please enter a Full Name or Company Name.")
                    txtFullName.Focus()
                    Return False
                Else
                    Return True
                End If

            Case eABookEntityTypes.eCompany
                If txtCompanyEntityName.Text = "" Then
                    MsgBoxes.StandardMissingInfo("Please enter a Company Name.")
                    txtCompanyEntityName.Focus()
                    Return False
                Else
                    Return True
                End If
            ' Company and entity share txtCompanyEntityName; only the message differs between the
            ' two cases.
            Case eABookEntityTypes.eEntity
                If txtCompanyEntityName.Text = "" Then
                    MsgBoxes.StandardMissingInfo("Please enter an Entity Name.")
                    txtCompanyEntityName.Focus()
                    Return False
                Else
                    Return True
                End If
        End Select
    End Function

    Public Function FillAndGetContactObject() As clsAddressBook
        Dim EntityContact As clsAddressBookEntity
        Dim CompanyContact As clsAddressBookCompany
        Dim IndividualContact As clsAddressBookIndividual
        Dim EntityType As eABookEntityTypes

        ' The kind here comes from the runtime type of myContact, not from GetABookEntityType, and
        ' the tests run in order so the first match wins.
        If TypeOf myContact Is clsAddressBookIndividual Then
            EntityType = eABookEntityTypes.eIndividual
        ElseIf TypeOf myContact Is clsAddressBookCompany Then
            EntityType = eABookEntityTypes.eCompany
        ElseIf TypeOf myContact Is clsAddressBookEntity Then
            EntityType = eABookEntityTypes.eEntity
        End If

        Select Case EntityType

            Case eABookEntityTypes.eIndividual
                IndividualContact = DirectCast(myContact, clsAddressBookIndividual)
                With IndividualContact
                    ' Individual values come from the txtHold* controls rather than the visible
                    ' name box. The phone boxes map by their number, not by property order (for
                    ' example txtHoldPhone18 goes to PhoneBusiness1 and txtHoldPhone6 to
                    ' PhoneBusinessFax), so this mapping must stay aligned with wherever those
                    ' boxes are filled.
                    .FirstName = txtHoldFirstName.Text
                    .MiddleName = txtHoldMiddleName.Text
                    .LastName = txtHoldLastName.Text
                    .Suffix = txtHoldSuffix.Text
                    .Salutation = txtHoldSalutation.Text
                    .CompanyName = cmbCompany.Text
                    .ContactCompanyUCList = Functions.ComboBox.GetComboSelectionValue(cmbCompany)
                    .CorpTitle = txtTitle.Text
                    .PhoneAssistant = txtHoldPhone1.Text
                    .PhoneBusiness1 = txtHoldPhone18.Text
                    .PhoneBusinessFax = txtHoldPhone6.Text
                    .PhoneCallback = txtHoldPhone2.Text
                    .PhoneCar = txtHoldPhone3.Text
                    .PhoneCompany = txtHoldPhone4.Text
                    .PhonePrimary = txtHoldPhone5.Text
                    .PhoneHome = txtHoldPhone7.Text
                    .PhoneHome2 = txtHoldPhone8.Text
                    .PhoneHomeFax = txtHoldPhone9.Text
                    .PhoneISDN = txtHoldPhone10.Text
                    .PhoneMobile = txtHoldPhone11.Text
                    .PhoneOther = txtHoldPhone12.Text
                    .PhoneOtherFax = txtHoldPhone13.Text
                    .PhonePager = txtHoldPhone14.Text
                    .PhoneRadio = txtHoldPhone15.Text
                    .PhoneTelex = txtHoldPhone16.Text
                    .PhoneTTYTDD = txtHoldPhone17.Text
                    .PhoneBusiness2 = txtHoldPhone19.Text

                    SaveCurrentPhones()
                    ' MainPhoneField is set only when the main-phone combo has text; otherwise the
                    ' object keeps its previous value.
                    If cmbMainPhone.Text <> "" Then
                        .MainPhoneField = cmbMainPhone.SelectedItem.Value
                    End If

                    myContact = IndividualContact
                End With
            Case eABookEntityTypes.eCompany
                CompanyContact = DirectCast(myContact, clsAddressBookCompany)
                With CompanyContact


                    ' The company and entity branches write the same shared controls to the same
                    ' properties, so a change to one branch normally belongs in the other too.
                    .CompanyName = txtCompanyEntityName.Text
                    .ABookCompanyEntityCode = txtCompanyEntityCode.Text
                    .ABookCompanyEntityDescription = txtCompanyEntityDescription.Text
                    .ABookMainContactUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbMainContact)

                    .PhoneTollFree = txtCompanyEntityTollFree.Text
                    .PhoneBusiness1 = txtCompanyEntityPhone.Text
                    .PhoneBusinessFax = txtCompanyEntityFax.Text

                End With
                myContact = CompanyContact
            Case eABookEntityTypes.eEntity
                EntityContact = DirectCast(myContact, clsAddressBookEntity)
                With EntityContact


                    .CompanyName = txtCompanyEntityName.Text
                    .ABookCompanyEntityCode = txtCompanyEntityCode.Text
                    .ABookCompanyEntityDescription = txtCompanyEntityDescription.Text
                    .ABookMainContactUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbMainContact)

                    .PhoneTollFree = txtCompanyEntityTollFree.Text
                    .PhoneBusiness1 = txtCompanyEntityPhone.Text
                    .PhoneBusinessFax = txtCompanyEntityFax.Text

                End With
                myContact = EntityContact
        End Select

        ' Assigning to the function name sets the return value. The With block below then writes
        ' the fields common to every kind onto that same object.
        FillAndGetContactObject = myContact
        With FillAndGetContactObject
            .FileAs = cmbFileAs.Text
            .URL = txtWeb.Text
            .EMail1 = txtEmail.Text
            .EMail2 = txtEmail2.Text
            .EMail3 = txtEmail3.Text
            .Notes = txtNotes.Text
            ' An empty status combo stores the fixed code 22 instead of reading a selection.
            If cmbStatus.Text <> "" Then
                .StatusUC_FK = CInt(Functions.ComboBox.GetComboSelectionValue(cmbStatus))
            Else
                .StatusUC_FK = 22
            End If

            ' The Value column of EntryTypeTable is joined into a comma-separated string.
            ' FillContactForm later places this string directly inside an SQL IN (...) list, so it
            ' must stay in that plain comma form.
            .RelatedEntryTypes = Functions.Data.GetCommaSeparatedStringFromDataTable(Me.EntryTypeTable, "Value", False, "", False, ",", True)
            ' The location is saved only when DidAddressDataChange reports a change; otherwise
            ' address edits are not written here.
            If Me.DidAddressDataChange Then
                SaveCurrentLocation()
            End If
        End With

    End Function

    ''' <summary>
    ''' DataLoadingFlag stays True while controls are loaded and is cleared only at the end. The
    ''' change handlers are attached after all values are set, so loading itself does not count as
    ''' an edit.
    ''' </summary>
    Public Sub FillContactForm(ByVal pContact As clsAddressBook, Optional ByVal isLead As Boolean = False)
        DataLoadingFlag = True
        ContactIsLead = isLead
        PrepareForm()
        Dim sql As String

        ' myContact must be set before FillEntityTypeSpecificInfo, which works from the stored
        ' contact.
        myContact = pContact
        FillEntityTypeSpecificInfo()

        txtHoldUniqueCode.Text = myContact.UniqueCode.ToString
        txtEmail.Text = myContact.EMail1
        txtEmail2.Text = myContact.EMail2
        txtEmail3.Text = myContact.EMail3
        txtWeb.Text = myContact.URL
        txtNotes.Text = myContact.Notes
        cmbFileAs.Text = myContact.FileAs
        cmbStatus.Text = myContact.StatusDescription
        ' The entry types are shown through lvwEntryTypes, so the plain text box is filled but
        ' hidden.
        txtContactType.Text = myContact.EntryTypes
        txtContactType.Visible = False
        lvwEntryTypes.Visible = True

        lblActivity.Text = myContact.LastActivityInfo

        ' The stored comma list is inserted as the IN list; for example "3,7" gives IN (3,7). With
        ' no related types, the query compares against an empty string, so the list is filled from
        ' a result with the same columns and no expected rows.
        If myContact.RelatedEntryTypes <> "" Then
            sql = "SELECT ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType WHERE ABookEntryTypeUC IN (" & _
                  myContact.RelatedEntryTypes & ")"
            Me.RelatedEntryTypes = Functions.Listbox.FillListBoxWithSql(Me.lvwEntryTypes, sql)
        Else
            sql = "SELECT ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType WHERE ABookEntryTypeUC = ''"
            Me.RelatedEntryTypes = Functions.Listbox.FillListBoxWithSql(Me.lvwEntryTypes, sql)
        End If

        OnRefreshLists()

        ' AddHandler adds a subscription rather than replacing one. Each call of this method
        ' therefore attaches another copy of every handler below to the same controls.
        AddHandler txtFullName.TextChanged, AddressOf Me.DataChanged
        AddHandler cmbCompany.TextChanged, AddressOf Me.DataChanged
        AddHandler cmbCompany.SelectedIndexChanged, AddressOf Me.DataChanged

        AddHandler txtTitle.TextChanged, AddressOf Me.DataChanged

        AddHandler cmbFileAs.TextChanged, AddressOf Me.DataChanged
        ' cmbFileAs has two handlers, and both run on each text change.
        AddHandler cmbFileAs.TextChanged, AddressOf Me.cmbFileAs_TextChanged

        AddHandler txtAddress1.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler txtAddress2.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler txtCity.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler txtState.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler txtZip.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler chkDefaultAddress.CheckedChanged, AddressOf Me.AddressDataChanged

        AddHandler txtEmail.TextChanged, AddressOf Me.DataChanged
        AddHandler txtWeb.TextChanged, AddressOf Me.DataChanged
        AddHandler txtPhone1.TextChanged, AddressOf Me.PhoneChanged
        AddHandler txtPhone2.TextChanged, AddressOf Me.PhoneChanged
        AddHandler txtPhone3.TextChanged, AddressOf Me.PhoneChanged
        AddHandler txtPhone4.TextChanged, AddressOf Me.PhoneChanged
        AddHandler txtPhone5.TextChanged, AddressOf Me.PhoneChanged
        AddHandler lvwEntryTypes.DisplayMemberChanged, AddressOf Me.DataChanged
        AddHandler lvwEntryTypes.ValueMemberChanged, AddressOf Me.DataChanged
        AddHandler txtNotes.TextChanged, AddressOf Me.DataChanged
        AddHandler cmbStatus.SelectedValueChanged, AddressOf Me.DataChanged
        AddHandler cmbMainPhone.SelectedValueChanged, AddressOf Me.DataChanged
        AddHandler txtCompanyEntityName.TextChanged, AddressOf Me.DataChanged
        AddHandler txtCompanyEntityCode.TextChanged, AddressOf Me.DataChanged
        AddHandler txtCompanyEntityDescription.TextChanged, AddressOf Me.DataChanged
        AddHandler cmbMainContact.SelectedValueChanged, AddressOf Me.DataChanged

        AddHandler txtCompanyEntityPhone.TextChanged, AddressOf Me.DataChanged
        AddHandler txtCompanyEntityFax.TextChanged, AddressOf Me.DataChanged
        AddHandler txtCompanyEntityTollFree.TextChanged, AddressOf Me.DataChanged

        ' Company phone and fax also raise AddressDataChanged, while the toll-free box raises only
        ' DataChanged.
        AddHandler txtCompanyEntityPhone.TextChanged, AddressOf Me.AddressDataChanged
        AddHandler txtCompanyEntityFax.TextChanged, AddressOf Me.AddressDataChanged


        ' The dirty flag is cleared after all loading and handler wiring, so any events raised
        ' during loading leave the form unchanged. DataLoadingFlag is cleared last.
        DataChangedFlag = False
        AllowEdit = True
        DataLoadingFlag = False
    End Sub

    ''' <summary>
    ''' Lists non-deleted company records, sorted by display text, followed by two fixed rows: -1
    ''' for a new company contact and -2 for adding the company as text. Because these rows select
    ''' from tblAddressBook, they appear only when that table has rows, and UNION collapses them to
    ''' one row each. The TheType column with ORDER BY 1,3 puts real companies first.
    ''' </summary>
    Private Sub FillCompanyCombo(Optional ByVal uctoselect As Long = 0)
        Dim sql As String, skipstring As String

        ' When myContact is Nothing, skipstring stays Nothing and adds no filter. Otherwise the
        ' current contact is left out of its own company list.
        If Not myContact Is Nothing Then
            skipstring = " AND ABookUniqueCode <> " & Val(myContact.UniqueCode)
        End If

        ' Team filtering applies only when both settings equal the string "True". It limits
        ' companies to those linked to a team in MyTeams. A company linked through several of
        ' those teams still appears once, because UNION removes duplicate rows.
        If AdminSettings.TeamSettings.EnableTeams = "True" AndAlso AdminSettings.TeamSettings.FilterByTeams = "True" Then
            sql = "SELECT 1 AS TheType, ABookUniqueCode AS Value, ABookFileAs AS Display FROM tblAddressBook " & _
                  "INNER JOIN tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode " & _
                  "WHERE NOT ABookDeleted=1 AND ABookEntityTypeUC_FK = " & eABookEntityTypes.eCompany & skipstring & _
                  " AND ABRT.TeamUC_FK IN (" & MyTeams & ")" & _
                  " UNION " & _
                  "SELECT 2 AS TheType, -1 AS Value, '<<New Company Contact>>' AS Display FROM tblAddressBook " & _
                  "UNION " & _
                  "SELECT 3 AS TheType, -2 AS Value, '<<Add Company As Text>>' AS Display FROM tblAddressBook ORDER BY 1,3"
        Else
            sql = "SELECT 1 AS TheType, ABookUniqueCode AS Value, ABookFileAs AS Display FROM tblAddressBook " & _
                  "WHERE NOT ABookDeleted=1 AND ABookEntityTypeUC_FK = " & eABookEntityTypes.eCompany & skipstring & _
                  " UNION " & _
                  "SELECT 2 AS TheType, -1 AS Value, '<<New Company Contact>>' AS Display FROM tblAddressBook " & _
                  "UNION " & _
                  "SELECT 3 AS TheType, -2 AS Value, '<<Add Company As Text>>' AS Display FROM tblAddressBook ORDER BY 1,3"
        End If

        Functions.ComboBox.FillComboboxWithSql(cmbCompany, sql, True, False)

        ' A value of 0 leaves the selection alone. Any other code is selected by its string form,
        ' so 15 selects the item whose value is "15".
        If uctoselect <> 0 Then
            Functions.ComboBox.SetComboSelectionValue(cmbCompany, CStr(uctoselect))
        End If
    End Sub

End Class
