Partial Public Class ContactDataControl
    Inherits DataControl

#Region " Declarations "

    Public Delegate Sub ChangedFileAsNameEventHandler(ByVal sender As Object, ByVal NewFileAsName As String)
    Public Delegate Sub ChangedEntryTypesEventHandler(ByVal sender As Object)
    Public Delegate Sub ChangedEntityTypeEventHandler(ByVal sender As Object, ByVal NewEntityType As FenriLio.Enums.eABookEntityTypes, ByVal NewContactObject As ZallaLix.clsAddressBook)
    Public Delegate Sub ChangedCompanyEntityMainContactEventHandler(ByVal sender As Object, ByVal NewMainContactUC As String)
    Public Delegate Sub ChangedItemsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region 'Declarations

#Region " Form and Janus Events "

    'the address file as combination box
    Private Sub cmbCompany_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.TextChanged
        ' Skipped while data is loading, so filling the fields does not rebuild the File As list.
        If DataLoadingFlag = False Then
            Call LoadFileAs()
        End If
    End Sub

    Private Sub txtZip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZip.KeyUp
        'when the zip code entry is complete add the city and state
        If Len(Trim(txtZip.Text)) = 5 Then
            'check table for zip code values
            Dim BLZipCode As New SRBusinessLogic.SRBLZipCode
            Dim ZipCode As ZallaLix.clsZipCode = BLZipCode.GetZipCode(Trim(txtZip.Text))
            ' A zero code means no matching zip, and the city and state are left as typed.
            If Val(ZipCode.ZipListUC) <> 0 Then
                txtCity.Text = ZipCode.ZipListCity
                txtState.Text = ZipCode.ZipListState
            End If
            BLZipCode = Nothing
            ZipCode = Nothing
        End If
    End Sub

    Private Sub txtEmail_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.LostFocus
        ' CurrentEmail holds whichever e-mail box last lost focus.
        CurrentEmail = txtEmail.Text
    End Sub

    Private Sub txtEmail2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail2.LostFocus
        CurrentEmail = txtEmail2.Text
    End Sub

    Private Sub txtEmail3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail3.LostFocus
        CurrentEmail = txtEmail3.Text
    End Sub

    Private Sub txtFullName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFullName.LostFocus
        ' An empty File As takes the first suggestion. Clearing the full name also clears File As.
        If cmbFileAs.Text = "" Then
            If cmbFileAs.Items.Count > 0 Then
                cmbFileAs.SelectedIndex = 0
            End If
        Else
            If txtFullName.Text = "" Then
                cmbFileAs.Text = ""
            End If
        End If
        SetUpNameParts(Nothing, Nothing)
    End Sub

    'sets the selected individual type
    Public Function GetABookEntityType() As FenriLio.Enums.eABookEntityTypes
        ' Val turns an empty or non-numeric selection into 0.
        Return Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbABookEntityType))
    End Function

    Private Sub cmbABookEntityType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbABookEntityType.SelectedIndexChanged
        Dim newContactEntityType As FenriLio.Enums.eABookEntityTypes = Me.GetABookEntityType
        ' Static, so it outlives a single call. It keeps the last individual seen, so switching to
        ' company or organization and back can restore the name parts and personal locations.
        Static oldIndividual As ZallaLix.clsAddressBookIndividual
        If Not (myContact Is Nothing) Then
            ' Screen values are copied into the object only when the chosen type differs from the
            ' object's current class. Without this, typed edits would be lost when the object is
            ' replaced below.
            If (newContactEntityType = FenriLio.Enums.eABookEntityTypes.eIndividual And Not TypeOf (myContact) Is ZallaLix.clsAddressBookIndividual) _
                    Or (newContactEntityType = FenriLio.Enums.eABookEntityTypes.eEntity And Not TypeOf (myContact) Is ZallaLix.clsAddressBookEntity) _
                    Or (newContactEntityType = FenriLio.Enums.eABookEntityTypes.eCompany And Not TypeOf (myContact) Is ZallaLix.clsAddressBookCompany) Then
                'going to another type of contact, so take the values from the contact into the contact object
                Call FillAndGetContactObject()
            End If
            If TypeOf (myContact) Is ZallaLix.clsAddressBookIndividual Then
                oldIndividual = myContact
            End If
        End If
        Select Case newContactEntityType
            Case FenriLio.Enums.eABookEntityTypes.eIndividual
                If Not (myContact Is Nothing) AndAlso Not TypeOf (myContact) Is ZallaLix.clsAddressBookIndividual Then
                    ' The new individual is built from the current contact. Name parts come from
                    ' oldIndividual, because the company or organization object does not carry
                    ' them.
                    myContact = New ZallaLix.clsAddressBookIndividual(myContact)
                    'copy the individual name parts from oldIndividual -> myContact
                    If Not (oldIndividual Is Nothing) Then
                        CType(myContact, ZallaLix.clsAddressBookIndividual).Salutation = oldIndividual.Salutation
                        CType(myContact, ZallaLix.clsAddressBookIndividual).FirstName = oldIndividual.FirstName
                        CType(myContact, ZallaLix.clsAddressBookIndividual).MiddleName = oldIndividual.MiddleName
                        CType(myContact, ZallaLix.clsAddressBookIndividual).LastName = oldIndividual.LastName
                        CType(myContact, ZallaLix.clsAddressBookIndividual).Suffix = oldIndividual.Suffix
                        CType(myContact, ZallaLix.clsAddressBookIndividual).CorpTitle = oldIndividual.CorpTitle
                        For Ctr As Integer = 0 To oldIndividual.GetLocationCount - 1
                            Dim LocInfo As ZallaLix.clsAddressBookLocation = oldIndividual.GetLocationData(Ctr)
                            ' Business locations are dropped on the way back. The literal must
                            ' match the "Business" location type set for company and organization
                            ' layouts.
                            If LocInfo.LocationTypeUC_FK <> "Business" Then
                                myContact.AddLocation(LocInfo)
                            End If
                        Next
                        ' Cleared so the saved individual is restored only once.
                        oldIndividual = Nothing
                    End If
                    Call FillEntityTypeSpecificInfo()
                End If
                ' Icon index 0 is individual, 1 is company and 2 is organization.
                imgIcon.Image = imgContactIconList.Images.Item(0)
                frameIndividualName.Visible = True
                frameIndividualPhone.Visible = True
                frameCompanyEntityName.Visible = False
                frameCompanyEntityPhone.Visible = False
                chkDefaultAddress.Visible = True
                btnAddress.Visible = True
            ' Any type other than Individual gets the company/organization layout. Only
            ' Organization and Company replace the contact object; other values change the layout
            ' alone.
            Case Else
                'company and org have the same names for stuff
                frameIndividualName.Visible = False
                frameIndividualPhone.Visible = False
                frameCompanyEntityName.Visible = True
                frameCompanyEntityPhone.Visible = True
                chkDefaultAddress.Visible = False
                btnAddress.Visible = False
                lblAddress.Text = "Business Address"
                mCurrentLocType = "Business"
                If newContactEntityType = FenriLio.Enums.eABookEntityTypes.eEntity Then
                    If Not (myContact Is Nothing) AndAlso Not TypeOf (myContact) Is ZallaLix.clsAddressBookEntity Then
                        If TypeOf (myContact) Is ZallaLix.clsAddressBookIndividual Then
                            ' Remembered here too, so a later switch back to Individual can
                            ' restore its name parts.
                            oldIndividual = myContact
                        End If
                        myContact = New ZallaLix.clsAddressBookEntity(myContact)
                        Call FillEntityTypeSpecificInfo()
                    End If
                    imgIcon.Image = imgContactIconList.Images.Item(2)
                    lblCompanyEntityName.Text = "Entity Name"
                    lblCompanyEntityCode.Text = "Entity Code"
                    lblCompanyEntityDescription.Text = "Entity Description"
                    frameCompanyEntityPhone.Text = "Entity Phone Numbers"
                ElseIf newContactEntityType = FenriLio.Enums.eABookEntityTypes.eCompany Then
                    If Not (myContact Is Nothing) AndAlso Not TypeOf (myContact) Is ZallaLix.clsAddressBookCompany Then
                        If TypeOf (myContact) Is ZallaLix.clsAddressBookIndividual Then
                            oldIndividual = myContact
                        End If
                        myContact = New ZallaLix.clsAddressBookCompany(myContact)
                        Call FillEntityTypeSpecificInfo()
                    End If
                    imgIcon.Image = imgContactIconList.Images.Item(1)
                    lblCompanyEntityName.Text = "Company Name"
                    lblCompanyEntityCode.Text = "Company Code"
                    lblCompanyEntityDescription.Text = "Company Description"
                    frameCompanyEntityPhone.Text = "Company Phone Numbers"
                End If
        End Select
        ' File As choices are rebuilt after the layout and object change, so they reflect the new
        ' type. The event goes last so the parent receives the converted object.
        Call LoadFileAs()
        'call this to let the parent know that the entity type has changed
        RaiseEvent ChangedEntityType(Me, newContactEntityType, myContact)
    End Sub
#End Region 'Form and Janus Events

#Region " Button Handler Events "

    Private Sub cmbMainContact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMainContact.SelectedIndexChanged
        ' & "" keeps Val from receiving Nothing. The result is a Long, so only a number is joined
        ' into the SQL text.
        Dim mainContactUC As Long = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbMainContact) & "")
        ' Coalesce returns the first non-null e-mail and fax, or '' when all are null.
        Dim mainDataTable As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT dbo.udf_GetMainPhone(ABookUniqueCode) AS MainPhone, Coalesce(Email1, Email2, Email3, '') AS MainEmail, Coalesce(PhoneBusinessFax, PhoneHomeFax, PhoneOtherFax, '') AS MainFax FROM tblAddressBook WHERE ABookUniqueCode=" & mainContactUC, False)
        'get the Main Contact's Main number
        If mainDataTable.Rows.Count > 0 Then
            txtMainContactPhone.Text = mainDataTable.Rows(0).Item("MainPhone") & ""
            txtMainContactEmail.Text = mainDataTable.Rows(0).Item("MainEmail") & ""
        Else 'if nothing has been selected...
            txtMainContactPhone.Text = ""
            txtMainContactEmail.Text = ""
        End If
        'make the button or the label not visible depending on what is selected
        If mainContactUC = 0 Then
            lblMainContact.Visible = True
            cmdMainContact.Visible = False
        Else
            lblMainContact.Visible = False
            cmdMainContact.Visible = True
        End If
        ' The raw selection value is passed, not the numeric mainContactUC.
        RaiseEvent ChangedCompanyEntityMainContact(Me, TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbMainContact))
    End Sub

#Region " Company Name / File As Changing "

    'sub to tell the form to load file as combo
    Private Sub txtCompanyEntityNameCodeInfoChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompanyEntityName.TextChanged, txtCompanyEntityCode.TextChanged
        If DataLoadingFlag = False Then
            Call LoadFileAs()
        End If
    End Sub

    'when the main contact command button is clicked
    Private Sub cmdMainContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainContact.Click
        Dim MainContactID As Long = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbMainContact))
        If MainContactID <> 0 Then 'get the main contact selection to edit
            ContactForm.ShowContactForm(MainContactID, 0, Nothing)
        End If
    End Sub

    'change visibility of main contact email labels
    Private Sub txtMainContactEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMainContactEmail.TextChanged
        If Trim(txtMainContactEmail.Text) = "" Then
            lblMainContactEmail.Visible = True
            cmdMainContactEmail.Visible = False
        Else
            lblMainContactEmail.Visible = False
            cmdMainContactEmail.Visible = True
        End If
    End Sub

    'send an email
    Private Sub cmdMainContactEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainContactEmail.Click
        'dim the email options
        Dim email As New frmEmailOptions
        With email
            .openEmailOptions(frmEmailOptions.comingFromForms.eContact, CInt(txtHoldUniqueCode.Text), CStr(cmbMainContact.SelectedItem.Value), 0, "", 0, 0, False, 0, "")
        End With
    End Sub

    'sub that runs when the file as name is changed
    Private Sub cmbFileAs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' There is no Handles clause, so this runs only if attached with AddHandler.
        RaiseEvent ChangedFileAsName(Me, cmbFileAs.Text)
    End Sub

    ''' <summary>
    ''' Guards against re-entry. This handler sets SelectedIndex itself and refills the combo, and
    ''' both raise SelectedIndexChanged again.
    ''' </summary>
    Private mProcessingCompanyChange As Boolean
    'when the company selection has been changed...
    Private Sub cmbCompany_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        'on the combo validated event if the kill combo has been changed, it is validated and storing of selections can begin
        If Not mProcessingCompanyChange Then
            mProcessingCompanyChange = True
            ' A value above 0 is an existing company, -1 means add a new one, and -2 resets the
            ' combo. Blank or non-numeric selections give 0, and the label stays shown.
            Dim selValue As Long = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCompany) & "")
            'first you make sure that a valid record is selected
            If selValue > 0 Then
                lblCompany.Visible = False
                cmdCompany.Visible = True
            Else 'if the value is not greater than 0 then the current selected value in the combo is an ADD value or the label is selected
                lblCompany.Visible = True
                cmdCompany.Visible = False
                If selValue = -1 Then
                    'disabling restrictions in the combobox so that the value entered in the combobox can be added
                    cmbCompany.HasText = False
                    cmbCompany.SelectedIndex = -1
                    Dim tempStr As String
                    ' Input is trimmed and proper-cased, so "acme tools" becomes "Acme Tools".
                    ' Cancel returns an empty string and is handled like an empty entry.
                    tempStr = StrConv(Trim(InputBox("Please enter the name of the new Company Contact:", "Company Name")), VbStrConv.ProperCase)

                    'if the ok button is pressed and no words have been entered the combo box focus is reset
                    'the ok button is pressed and words say already exist then the combo box focus is reset
                    'else the new contact is added and shown

                    'only add a new company if the ok button is pressed in the input box
                    Dim newCompanyObject As ZallaLix.clsAddressBookCompany
                    If tempStr = "" Then
                        cmbCompany.Focus()
                    Else
                        ' Duplicate check covers only non-deleted companies, matching either the
                        ' company name or File As. Apostrophes are escaped before the name goes
                        ' into the SQL text.
                        Dim TempData As DataTable = TalneVio.Global.Functions.Data.GetDataTable("SELECT ABookUniqueCode FROM tblAddressBook WHERE NOT ABookDeleted=1 AND ABookEntityTypeUC_FK=" & FenriLio.Enums.eABookEntityTypes.eCompany & " AND (ABookCompanyName='" & TalneVio.Global.Functions.SQLFormat.Apostrophe(tempStr) & "' OR ABookFileAs='" & TalneVio.Global.Functions.SQLFormat.Apostrophe(tempStr) & "')", False)
                        ' No match means a new company record is saved. A match reuses the first
                        ' existing one, so the same name is not added twice.
                        If TempData.Rows.Count = 0 Then
                            'if this company name has not been used in this company type yet, add it and set the combo box
                            Dim BL As New SRBusinessLogic.SRBLAddressBook
                            newCompanyObject = New ZallaLix.clsAddressBookCompany
                            newCompanyObject.CompanyName = tempStr
                            newCompanyObject.FileAs = tempStr
                            newCompanyObject.StatusUC_FK = 22
                            ' Stored as a string in M/d/yyyy h:mm:ss tt form, a 12-hour clock with
                            ' AM/PM.
                            newCompanyObject.DateTimeEntered = Format(Date.Now, "M/d/yyyy h:mm:ss tt")
                            BL.SaveContactInfo(FenriLio.PublicVariables.CurrentUserID, newCompanyObject)
                            selValue = newCompanyObject.UniqueCode
                        Else
                            'if the company name has already been used, just set the combo box to the first instance of it
                            selValue = Val(TempData.Rows(0).Item("ABookUniqueCode") & "")
                        End If
                        'always refill the combo box after a change in the list is made
                        Call FillCompanyCombo(selValue)
                        'set the labels visible accordingly
                        lblCompany.Visible = False
                        cmdCompany.Visible = True
                    End If
                    ' Restored on both the empty and non-empty paths, so the combo's text
                    ' restrictions always come back on.
                    cmbCompany.HasText = True
                ElseIf selValue = -2 Then
                    'default value of combo box when changing directory causes undesired results
                    cmbCompany.HasText = False
                    cmbCompany.SelectedIndex = -1
                    'because the searching capabilities no longer work after programmatic selections
                    cmbCompany.HasText = True
                    'instead of bringing up a new form, set the focus so the user reviews the directory with the combobox this is much quicker
                    cmbCompany.Focus()
                End If
            End If
            mProcessingCompanyChange = False
        End If
    End Sub

    Private Sub CompanyButtonEnable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCompany.Validated
        ' Same rule as the selection handler: only a positive value counts as a real company and
        ' shows the edit button.
        Dim selValue As Long = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCompany) & "")
        'first you make sure that a valid record is selected
        If selValue > 0 Then
            lblCompany.Visible = False
            cmdCompany.Visible = True
        Else
            lblCompany.Visible = True
            cmdCompany.Visible = False
        End If
    End Sub

    'the user wants to see the company selected information
    Private Sub cmdCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCompany.Click
        Dim CompAutoId As Long = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCompany))
        ' Positive only, so the -1 and -2 entries never open a contact form.
        If CompAutoId > 0 Then 'get a company selection to edit
            ContactForm.ShowContactForm(CompAutoId, 0, Nothing)
        End If
    End Sub

#End Region 'Company Name / File As Changing

    'change a form item
    Private Sub Changed_Items(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' There is no Handles clause, so this runs only if attached with AddHandler. The event is
        ' always raised with Nothing as its arguments.
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

#Region " Related Entry Types (to be moved) "

    'reload the list box of available entry types associated with this person/company
    Public Sub AddEntryTypeToList(ByVal newentrytypeuc As String)
        If newentrytypeuc <> "" Then
            Dim strSQL As String
            'get the current list of entry types
            Dim strCSV As String = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(EntryTypeTable, "Value", False, "", False, ",", False)
            ' Commas are wrapped around both sides so only whole items match. With list "12,30"
            ' and new "1", ",12,30," does not contain ",1,", so "1" is added.
            If InStr("," & strCSV & ",", "," & newentrytypeuc & ",") = 0 Then
                strCSV = strCSV & IIf(strCSV = "", "", ",") & newentrytypeuc
                ' Each item is quoted for the IN list, so "12,30,1" becomes "'12','30','1'".
                strCSV = "'" & Replace(strCSV, ",", "','") & "'"
                'reload the list box with list box items from SQL
                strSQL = "SELECT ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType WHERE ABookEntryTypeUC IN (" & strCSV & ")"
                Me.RelatedEntryTypes = TalneVio.Global.Functions.Listbox.FillListBoxWithSql(lvwEntryTypes, strSQL)
                RaiseEvent ChangedEntryTypes(Me)
                ' Set only when a type was actually added. Empty or duplicate codes leave the
                ' list, flag and event untouched.
                DataChangedFlag = True
            End If
        End If
    End Sub

#End Region 'Related Entry Types

#Region " Add Activity "

    Private Sub cmdAddAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAct.Click
        ' "0" means the contact has not been saved yet. It is saved first so the activity has a
        ' code to attach to, and nothing opens if the save fails.
        If txtHoldUniqueCode.Text = "0" Then
            If (OwnerForm.SaveContactInfo = False) Then Exit Sub
        End If
        ActivityForm.OpenForm(Me, CInt(txtHoldUniqueCode.Text), cmbFileAs.Text)
    End Sub
    'view all activities
    Private Sub cmdViewAllAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewAllAct.Click
        ' No save check here, so an unsaved contact passes 0.
        ActivityList.OpenForm(Me, CInt(txtHoldUniqueCode.Text), cmbFileAs.Text)
    End Sub

#End Region 'Add Activity

#End Region 'Button Handler Events

End Class 'Controls_ContactDataControl
