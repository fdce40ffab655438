' Shows and edits one address book contact, which can be an individual, a company or an entity.
' There are two ways to fill it: FillEntityTypeSpecificInfo copies values from the myContact
' object into the controls, and OnDataSourceChanged binds the controls to columns of the
' usp_GetABookAllInfo_ByEntryType member of the data source. Both paths rely on PrepareForm, which
' runs its work once, to build the phone box collections and fill the combos and dropdown menus
' through PopulateCombos. The change handlers raise DataChangedFlag and AddressDataChangedFlag,
' which callers read and reset through DidDataChange and DidAddressDataChange. OnAllowEditChanged
' switches every field between read-only and editable.
Imports System.Data.SqlClient

Imports TalneVio.Global
Imports TalneVio.Global.ConstantsEnums
Imports ZallaLix

Partial Public Class ContactDataControl
    Inherits DataControl

    ''' <summary>
    ''' Copies the chosen location and the fields for the contact's type into the controls. The
    ''' TypeOf checks run in order (individual, company, entity), so only the first type that
    ''' matches is used. The combo has to be filled before the company and main contact selections
    ''' are set, because those selections look up values in it.
    ''' </summary>
    Private Sub FillEntityTypeSpecificInfo()
        'Fill the addresses and the default checkbox
        ListAddresses()
        ' The checkbox shows the main location's own flag, even when a different location is
        ' displayed below.
        chkDefaultAddress.Checked = myContact.MainLocation.DefaultAddress

        ' Uses the first stored location only when the main location is not the default and at
        ' least one location exists. For example, a non-default main location with 2 locations
        ' shows location 0, and a default main location shows itself. VB's And evaluates both
        ' sides.
        If (Not myContact.MainLocation.DefaultAddress) And myContact.GetLocationCount > 0 Then
            myContactLocation = myContact.GetLocationData(0) 'reference first location
        Else
            myContactLocation = myContact.MainLocation()
        End If

        txtAddress1.Text = myContactLocation.Address1
        txtAddress2.Text = myContactLocation.Address2
        txtCity.Text = myContactLocation.City
        txtState.Text = myContactLocation.State
        txtZip.Text = myContactLocation.ZipCode
        ' An empty description leaves lblAddress and mCurrentLocType as they were, for example the
        ' default location type that PopulateCombos set.
        If myContactLocation.Description <> "" Then
            lblAddress.Text = myContactLocation.Description
            mCurrentLocType = myContactLocation.LocationTypeUC_FK
        End If

        If TypeOf myContact Is clsAddressBookIndividual Then
            Dim abe As clsAddressBookIndividual = CType(myContact, clsAddressBookIndividual)

            With abe
                'Make sure the entity type combo is updated
                If Val(Functions.ComboBox.GetComboSelectionValue(cmbABookEntityType)) <> 1 Then
                    Functions.ComboBox.SetComboSelectionValue(cmbABookEntityType, 1)
                End If

                txtHoldSalutation.Text = .Salutation
                txtHoldFirstName.Text = .FirstName
                txtHoldMiddleName.Text = .MiddleName
                txtHoldLastName.Text = .LastName
                txtHoldSuffix.Text = .Suffix

                ' Must run after the hold boxes are filled, because the full name is built from
                ' them. It does nothing while txtHoldUniqueCode is empty.
                SetUpFullName()

                txtTitle.Text = .CorpTitle
                ' The combo is filled first so that the selection by value can find an item. The
                ' typed company name stays when the code list is empty or zero. Val reads only the
                ' leading number, so "12,15" selects code 12.
                FillCompanyCombo(0)
                cmbCompany.Text = .CompanyName
                If Val(.ContactCompanyUCList) <> 0 Then Functions.ComboBox.SetComboSelectionValue(cmbCompany, Val(.ContactCompanyUCList))

                'Phone Assignments
                txtHoldPhone1.Text = .PhoneAssistant
                txtHoldPhone2.Text = .PhoneCallback
                txtHoldPhone3.Text = .PhoneCar
                txtHoldPhone4.Text = .PhoneCompany
                txtHoldPhone5.Text = .PhonePrimary
                txtHoldPhone6.Text = .PhoneBusinessFax
                txtHoldPhone7.Text = .PhoneHome
                txtHoldPhone8.Text = .PhoneHome2
                txtHoldPhone9.Text = .PhoneHomeFax
                txtHoldPhone10.Text = .PhoneISDN
                txtHoldPhone11.Text = .PhoneMobile
                txtHoldPhone12.Text = .PhoneOther
                txtHoldPhone13.Text = .PhoneOtherFax
                txtHoldPhone14.Text = .PhonePager
                txtHoldPhone15.Text = .PhoneRadio
                txtHoldPhone16.Text = .PhoneTelex
                txtHoldPhone17.Text = .PhoneTTYTDD
                txtHoldPhone18.Text = .PhoneBusiness1
                txtHoldPhone19.Text = .PhoneBusiness2
                ' An empty MainPhoneField keeps the earlier selection, which is "PhonePrimary" as
                ' set in PopulateCombos.
                If .MainPhoneField <> "" Then cmbMainPhone.SelectedValue = .MainPhoneField
            End With
        ElseIf TypeOf myContact Is clsAddressBookCompany Then
            Dim aboc As clsAddressBookCompany = CType(myContact, clsAddressBookCompany)

            With aboc
                'Make sure the entity type combo is updated
                If Val(Functions.ComboBox.GetComboSelectionValue(cmbABookEntityType)) <> 2 Then
                    Functions.ComboBox.SetComboSelectionValue(cmbABookEntityType, 2)
                End If

                txtCompanyEntityName.Text = .CompanyName
                txtCompanyEntityCode.Text = .ABookCompanyEntityCode
                txtCompanyEntityDescription.Text = .ABookCompanyEntityDescription
                txtCompanyEntityTollFree.Text = .PhoneTollFree
                txtCompanyEntityPhone.Text = .PhoneBusiness1
                txtCompanyEntityFax.Text = .PhoneBusinessFax

                ' With no contact list, the data source, items and text are all cleared so that no
                ' members from a previously shown contact remain.
                If .CompanyContactUCList = "" Then
                    'set the combo to blank
                    cmbMainContact.DataSource = Nothing
                    cmbMainContact.Items.Clear()
                    cmbMainContact.Text = ""
                Else
                    ' The list is reduced to numeric codes by SafeUCList before it is placed in
                    ' the IN clause. Rows marked deleted are left out, and the rest are sorted by
                    ' their file-as name.
                    Functions.ComboBox.FillComboboxWithSql(cmbMainContact, _
                        "SELECT ABookUniqueCode AS Value, ABookFileAs AS Display FROM tblAddressBook " & _
                        "WHERE NOT ABookDeleted=1 AND ABookUniqueCode IN(" & SafeUCList(.CompanyContactUCList) & ") " & _
                        "ORDER BY ABookFileAs", True, False)

                    'set the drop-down selection
                    Functions.ComboBox.SetComboSelectionValue(cmbMainContact, .ABookMainContactUC_FK)
                End If

            End With

        ElseIf TypeOf myContact Is clsAddressBookEntity Then
            ' Entities take their member list from EntityMemberCollection instead of a stored code
            ' list. The combo is then filled in the same way as for companies.
            Dim abe As clsAddressBookEntity = CType(myContact, clsAddressBookEntity)
            Dim EntityMemberUCList As String

            'Make sure the entity type combo is updated
            If Val(Functions.ComboBox.GetComboSelectionValue(cmbABookEntityType)) <> 3 Then
                Functions.ComboBox.SetComboSelectionValue(cmbABookEntityType, 3)
            End If

            With abe
                txtCompanyEntityName.Text = .CompanyName
                txtCompanyEntityCode.Text = .ABookCompanyEntityCode
                txtCompanyEntityDescription.Text = .ABookCompanyEntityDescription
                txtCompanyEntityTollFree.Text = .PhoneTollFree
                txtCompanyEntityPhone.Text = .PhoneBusiness1
                txtCompanyEntityFax.Text = .PhoneBusinessFax

                'Fill Member Combo
                EntityMemberUCList = Functions.Contact.GetEntityMemberUCList(.EntityMemberCollection)

                If EntityMemberUCList = "" Then
                    'set the combo to blank
                    cmbMainContact.DataSource = Nothing
                    cmbMainContact.Items.Clear()
                    cmbMainContact.Text = ""
                Else

                    Functions.ComboBox.FillComboboxWithSql(cmbMainContact, _
                        "SELECT ABookUniqueCode AS Value, ABookFileAs AS Display FROM tblAddressBook " & _
                        "WHERE NOT ABookDeleted=1 AND ABookUniqueCode IN(" & SafeUCList(EntityMemberUCList) & ") " & _
                        "ORDER BY ABookFileAs", True, False)

                    'set the drop-down selection
                    Functions.ComboBox.SetComboSelectionValue(cmbMainContact, .ABookMainContactUC_FK)

                End If
            End With

        End If

    End Sub

    'Keeps only the numeric codes of a comma separated list
    Private Function SafeUCList(ByVal ucList As String) As String
        ' Splits the list on commas, trims each item and keeps only the items that parse as Long,
        ' rewritten in plain form. For example, " 12, abc,007" becomes "12,7". Nothing, an empty
        ' string or a list with no numbers gives "". Duplicates and their order are kept.
        Dim codes As New ArrayList
        If ucList Is Nothing Then Return ""
        For Each item As String In ucList.Split(","c)
            Dim code As Long
            If Long.TryParse(item.Trim(), code) Then codes.Add(code.ToString())
        Next
        ' The ArrayList holds Objects, so it is turned into a String array to match String.Join.
        Return String.Join(",", CType(codes.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' Exposes the RelatedEntryTypes table as it is; callers get the same instance, not a copy made
    ''' here.
    ''' </summary>
    Public ReadOnly Property EntryTypeTable() As DataTable
        Get
            Return RelatedEntryTypes
        End Get
    End Property

    ''' <summary>
    ''' Set to True by every change handler in this class. Callers reset it by assigning False, for
    ''' example after saving.
    ''' </summary>
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    'Address Data changed function
    Private Sub AddressDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The brackets let the keyword Default be used as a variable name. It starts as False and
        ' becomes True only if some location is marked default.
        Dim [Default] As Boolean

        AddressDataChangedFlag = True
        DataChangedFlag = True

        ' Only the five address text boxes run the default-address check. Any other sender just
        ' raises the two flags.
        If sender Is txtAddress1 Or sender Is txtAddress2 Or sender Is txtCity Or sender Is txtState Or sender Is txtZip Then
            ' An address edit with the box unchecked turns the box on only when none of the
            ' contact's locations is the default. For example, 3 locations with none marked
            ' default gives checked. One default leaves it unchecked. With 0 locations the loop
            ' does not run, so the box is checked.
            If chkDefaultAddress.Checked = False Then

                'cycle through all their addresses
                For Counter As Integer = 0 To myContact.GetLocationCount - 1
                    If myContact.GetLocationData(Counter).DefaultAddress = True Then
                        [Default] = True
                    End If
                Next Counter

                If Not [Default] Then chkDefaultAddress.Checked = True

            End If
        End If
    End Sub

    'Data Changed Flag
    Public Property DidAddressDataChange() As Boolean
        Get
            ' Only AddressDataChanged sets this flag to True. Other edits set DidDataChange alone.
            Return AddressDataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            AddressDataChangedFlag = Value
        End Set
    End Property

    'Data changed function
    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        DataChangedFlag = True
    End Sub

    Private Sub PhoneChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While phoneLoadingFlag is set, the boxes are being loaded, so the value is not copied
        ' back into the phone array. The data-changed flag is still raised in that case.
        If Not phoneLoadingFlag Then
            SavePhoneToArray(sender)
        End If
        DataChangedFlag = True
    End Sub

    ''' <summary>
    ''' PrepareForm must run first so that the phone collections, combos and menus exist before any
    ''' value arrives through the bindings. The control ends read-only, and OnRefreshLists then
    ''' rebuilds the shown lists from the bound row.
    ''' </summary>
    Protected Overrides Sub OnDataSourceChanged()
        'Until the Contact Form is only using the SR_ADO_Objects, I will need to use the PrepareForm() to account for the blend.
        PrepareForm()

        'This assumes that the data source has all needed information at form load and once when a change occurs.
        ' All combos filled and values selected.

        With Me
            ' The bound unique code decides whether SetUpFullName builds a name. An empty code
            ' leaves the name and the hold boxes as they are.
            .AddBinding(txtHoldUniqueCode, "Text", "usp_GetABookAllInfo_ByEntryType.ABookUniqueCode")
            .AddBinding(txtHoldSalutation, "Text", "usp_GetABookAllInfo_ByEntryType.ABookSalutation")
            .AddBinding(txtHoldFirstName, "Text", "usp_GetABookAllInfo_ByEntryType.ABookFirstName")
            .AddBinding(txtHoldMiddleName, "Text", "usp_GetABookAllInfo_ByEntryType.ABookMiddleName")
            .AddBinding(txtHoldLastName, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLastName")
            .AddBinding(txtHoldSuffix, "Text", "usp_GetABookAllInfo_ByEntryType.ABookSuffix")

            ' Company and entity views share columns. ABookCompanyName feeds both cmbCompany and
            ' txtCompanyEntityName, and the business fax and phone columns feed both a hold phone
            ' box and a company or entity box.
            .AddBinding(cmbCompany, "Text", "usp_GetABookAllInfo_ByEntryType.ABookCompanyName")

            .AddBinding(txtAddress1, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLocationAddress1")
            .AddBinding(txtAddress2, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLocationAddress2")
            .AddBinding(txtCity, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLocationCity")
            .AddBinding(txtState, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLocationState")
            .AddBinding(txtZip, "Text", "usp_GetABookAllInfo_ByEntryType.ABookLocationZipCode")

            .AddBinding(txtEmail, "Text", "usp_GetABookAllInfo_ByEntryType.EMail1")
            .AddBinding(txtEmail2, "Text", "usp_GetABookAllInfo_ByEntryType.EMail2")
            .AddBinding(txtEmail3, "Text", "usp_GetABookAllInfo_ByEntryType.EMail3")

            .AddBinding(txtWeb, "Text", "usp_GetABookAllInfo_ByEntryType.URL")

            .AddBinding(txtTitle, "Text", "usp_GetABookAllInfo_ByEntryType.ABookCorpTitle")

            .AddBinding(cmbFileAs, "Text", "usp_GetABookAllInfo_ByEntryType.ABookFileAs")
            .AddBinding(cmbStatus, "Text", "usp_GetABookAllInfo_ByEntryType.StatusDescription")

            ' PHONES
            .AddBinding(Me.txtHoldPhone1, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneAssistant")
            .AddBinding(Me.txtHoldPhone2, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneCallback")
            .AddBinding(Me.txtHoldPhone3, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneCar")
            .AddBinding(Me.txtHoldPhone4, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneCompany")
            .AddBinding(Me.txtHoldPhone5, "Text", "usp_GetABookAllInfo_ByEntryType.PhonePrimary")
            .AddBinding(Me.txtHoldPhone6, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneBusinessFax")
            .AddBinding(Me.txtHoldPhone7, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneHome")
            .AddBinding(Me.txtHoldPhone8, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneHome2")
            .AddBinding(Me.txtHoldPhone9, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneHomeFax")
            .AddBinding(Me.txtHoldPhone10, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneISDN")
            .AddBinding(Me.txtHoldPhone11, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneMobile")
            .AddBinding(Me.txtHoldPhone12, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneOther")
            .AddBinding(Me.txtHoldPhone13, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneOtherFax")
            .AddBinding(Me.txtHoldPhone14, "Text", "usp_GetABookAllInfo_ByEntryType.PhonePager")
            .AddBinding(Me.txtHoldPhone15, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneRadio")
            .AddBinding(Me.txtHoldPhone16, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneTelex")
            .AddBinding(Me.txtHoldPhone17, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneTTYTDD")
            .AddBinding(Me.txtHoldPhone18, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneBusiness1")
            .AddBinding(Me.txtHoldPhone19, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneBusiness2")
            .AddBinding(Me.txtContactType, "Text", "usp_GetABookAllInfo_ByEntryType.ABookEntryTypeDescription")

            .AddBinding(Me.txtCompanyEntityName, "Text", "usp_GetABookAllInfo_ByEntryType.ABookCompanyName")

            .AddBinding(Me.txtCompanyEntityFax, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneBusinessFax") ' the fax number will be the same.

            .AddBinding(Me.txtCompanyEntityPhone, "Text", "usp_GetABookAllInfo_ByEntryType.PhoneBusiness1") ' the phone number will be the same.

            ' Every data source change leaves the control not editable until a caller turns
            ' AllowEdit on again.
            .AllowEdit = False
        End With
        ' The full name, phones and e-mail shown are made from the bound row.
        OnRefreshLists()
    End Sub

    ''' <summary>
    ''' Sets each field's read-only state to the opposite of AllowEdit. btnAddress and
    ''' chkDefaultAddress are only hidden here when editing is off. Turning editing on does not show
    ''' them in this method.
    ''' </summary>
    Protected Overrides Sub OnAllowEditChanged()
        cmbCompany.ReadOnly = Not AllowEdit
        txtAddress1.ReadOnly = Not AllowEdit
        txtAddress2.ReadOnly = Not AllowEdit
        txtCity.ReadOnly = Not AllowEdit

        txtContactType.ReadOnly = Not AllowEdit
        txtContactType.ReadOnly = Not AllowEdit
        txtEmail.ReadOnly = Not AllowEdit
        txtFullName.ReadOnly = Not AllowEdit
        txtNotes.ReadOnly = Not AllowEdit
        txtPhone1.ReadOnly = Not AllowEdit
        txtPhone2.ReadOnly = Not AllowEdit
        txtPhone3.ReadOnly = Not AllowEdit
        txtPhone4.ReadOnly = Not AllowEdit
        txtPhone5.ReadOnly = Not AllowEdit

        txtState.ReadOnly = Not AllowEdit
        txtTitle.ReadOnly = Not AllowEdit
        txtWeb.ReadOnly = Not AllowEdit
        txtZip.ReadOnly = Not AllowEdit


        cmbFileAs.ReadOnly = Not AllowEdit
        cmbStatus.ReadOnly = Not AllowEdit
        txtContactType.ReadOnly = Not AllowEdit

        btnLabelName.Enabled = Me.AllowEdit
        If Not AllowEdit Then btnAddress.Visible = AllowEdit
        btnLabelEntryTypes.Enabled = Me.AllowEdit
        If Not AllowEdit Then chkDefaultAddress.Visible = AllowEdit
        cmbMainPhone.Visible = AllowEdit
        lblMainPhone.Visible = AllowEdit

        lblAddress.Visible = AllowEdit

        ' The user check has to follow this assignment. Otherwise a contact that is a user could
        ' get an editable entity type combo whenever editing is allowed.
        cmbABookEntityType.ReadOnly = Not Me.AllowEdit
        ' unless the Contact Is a user Then it needs to be read only
        Dim abu As New SRBusinessLogic.SRBLAddressBook

        If myContact IsNot Nothing Then
            ' A contact that is also a user keeps its entity type locked even in edit mode. With
            ' no contact loaded, the combo just follows AllowEdit.
            If abu.IsContactUser(myContact.UniqueCode) Then
                cmbABookEntityType.ReadOnly = True
            End If
        End If


        txtCompanyEntityName.ReadOnly = Not Me.AllowEdit
        txtCompanyEntityCode.ReadOnly = Not Me.AllowEdit
        txtCompanyEntityDescription.ReadOnly = Not Me.AllowEdit
        cmbMainContact.ReadOnly = Not AllowEdit
        txtCompanyEntityFax.ReadOnly = Not Me.AllowEdit
        txtCompanyEntityPhone.ReadOnly = Not Me.AllowEdit
        txtCompanyEntityTollFree.ReadOnly = Not Me.AllowEdit
    End Sub

    Protected Overrides Sub OnIsAddNewChanged()
    End Sub

    Public Overrides ReadOnly Property PreferredSize() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(624, 400)
        End Get
    End Property

    Protected Overrides Sub OnUseTabBackgroundChanged()
    End Sub

    ' Populates the combo boxes and the dropdown buttons
    ''' <summary>
    ''' Sets the control up once, for both ways it is filled (FillContactForm and a data source):
    ''' the five phone boxes, labels and buttons in slot order; the hold box of each phone name at
    ''' the slot its menu key gives (AddressBookPhoneId - 1); then the combos and menus.
    ''' </summary>
    Private Sub PrepareForm()
        ' PhoneHoldCollection is assigned further down, so later calls return here. That stops the
        ' combos being refilled and the CommandClick handlers being attached a second time.
        If PhoneHoldCollection IsNot Nothing Then Exit Sub

        ' Slot index 0 holds the first phone box, button and label, index 1 the second, and so on
        ' up to index 4. All three lists share the same order.
        TextPhoneCollection = New ArrayList(New Object() {txtPhone1, txtPhone2, txtPhone3, txtPhone4, txtPhone5})
        ButtonPhoneCollection = New ArrayList(New Object() {btnPhone1, btnPhone2, btnPhone3, btnPhone4, btnPhone5})
        LabelPhoneCollection = New ArrayList(New Object() {lblPhone1, lblPhone2, lblPhone3, lblPhone4, lblPhone5})

        ' The hold boxes by the column each is bound to in OnDataSourceChanged.
        Dim holdByName As New Hashtable
        holdByName("PhoneAssistant") = txtHoldPhone1
        holdByName("PhoneCallback") = txtHoldPhone2
        holdByName("PhoneCar") = txtHoldPhone3
        holdByName("PhoneCompany") = txtHoldPhone4
        holdByName("PhonePrimary") = txtHoldPhone5
        holdByName("PhoneBusinessFax") = txtHoldPhone6
        holdByName("PhoneHome") = txtHoldPhone7
        holdByName("PhoneHome2") = txtHoldPhone8
        holdByName("PhoneHomeFax") = txtHoldPhone9
        holdByName("PhoneISDN") = txtHoldPhone10
        holdByName("PhoneMobile") = txtHoldPhone11
        holdByName("PhoneOther") = txtHoldPhone12
        holdByName("PhoneOtherFax") = txtHoldPhone13
        holdByName("PhonePager") = txtHoldPhone14
        holdByName("PhoneRadio") = txtHoldPhone15
        holdByName("PhoneTelex") = txtHoldPhone16
        holdByName("PhoneTTYTDD") = txtHoldPhone17
        holdByName("PhoneBusiness1") = txtHoldPhone18
        holdByName("PhoneBusiness2") = txtHoldPhone19

        ' Every phone name row puts its hold box at the slot AddressBookPhoneId - 1. For example,
        ' id 5 goes to slot 4. Missing ids are filled with Nothing, so ids 1 and 4 give [box,
        ' Nothing, Nothing, box]. A name not found in holdByName also stores Nothing.
        Dim dt As DataTable = Functions.Data.GetDataTable("SELECT [AddressBookPhoneId], [AddressBookDBPhoneName] FROM tblAddressBookPhoneNames ORDER BY AddressBookPhoneId", False)
        PhoneHoldCollection = New ArrayList
        For Each row As DataRow In dt.Rows
            Dim slot As Integer = CInt(row(0)) - 1
            While PhoneHoldCollection.Count <= slot
                PhoneHoldCollection.Add(Nothing)
            End While
            PhoneHoldCollection(slot) = holdByName(CStr(row(1)))
        Next

        ' The combos are filled only after the phone lists exist, and only on this first pass.
        PopulateCombos()
    End Sub

    Private Sub PopulateCombos()
        Dim sqlCmd_Combos As String
        ' A lead can pick any lead status, plus the first status in the contact order.
        If ContactIsLead Then
            sqlCmd_Combos = "SELECT StatusUC as Value, StatusDescription as Display FROM tblStatus WHERE StatusType = 'Lead' OR (StatusType = 'Contact' AND StatusOrder = 1) ORDER BY StatusOrder"
        Else
            sqlCmd_Combos = "SELECT StatusUC as Value, StatusDescription as Display FROM tblStatus WHERE StatusType = 'Contact' ORDER BY StatusOrder"
        End If

        Functions.ComboBox.FillComboboxWithSql(cmbStatus, sqlCmd_Combos, True, False)

        ' The combo's values are database phone column names, the same ones MainPhoneField holds
        ' and the bindings use. That is why "PhonePrimary" can be selected as the default.
        sqlCmd_Combos = "SELECT AddressBookDBPhoneName as Value, AddressBookPhoneName as Display from tblAddressBookPhoneNames"
        Functions.ComboBox.FillComboboxWithSql(cmbMainPhone, sqlCmd_Combos, True, False)
        Functions.ComboBox.SetComboSelectionValue(cmbMainPhone, "PhonePrimary")

        ' Each phone is getting a dropdown.
        ' Each phone will be given a label name based on the selection
        ' First, get a "Generic" DataTable
        sqlCmd_Combos = "SELECT [AddressBookPhoneId], [AddressBookPhoneName], [AddressBookDBPhoneName] from tblAddressBookPhoneNames"

        Dim dt_tmp As DataTable
        Dim i As Integer
        ' One table feeds both PhoneLabelNames, which holds the display names in the row order of
        ' this query, and all five phone menus.
        dt_tmp = Functions.Data.GetDataTable(sqlCmd_Combos, False)

        '' hook up the drop downs
        PhoneLabelNames = New ArrayList

        If dt_tmp.Rows.Count > 0 Then
            For i = 0 To dt_tmp.Rows.Count - 1
                PhoneLabelNames.Add(CType(dt_tmp.Rows(i).Item(1), String))
            Next
        End If

        contextMenuArray = New ArrayList
        ' Each of the five buttons gets its own menu, keyed by AddressBookPhoneId, and its own
        ' handler so that a click knows its slot. contextMenuArray index 0 to 4 matches btnPhone1
        ' to btnPhone5.
        contextMenu1 = Functions.Dropdown.MakeIntoDropdownButton(btnPhone1, dt_tmp, "AddressBookPhoneId", "AddressBookPhoneName")
        AddHandler contextMenu1.CommandClick, AddressOf ContextMenu1_CommandClick
        contextMenuArray.Add(contextMenu1)


        contextMenu2 = Functions.Dropdown.MakeIntoDropdownButton(btnPhone2, dt_tmp, "AddressBookPhoneId", "AddressBookPhoneName")
        AddHandler contextMenu2.CommandClick, AddressOf ContextMenu2_CommandClick
        contextMenuArray.Add(contextMenu2)

        contextMenu3 = Functions.Dropdown.MakeIntoDropdownButton(btnPhone3, dt_tmp, "AddressBookPhoneId", "AddressBookPhoneName")
        AddHandler contextMenu3.CommandClick, AddressOf ContextMenu3_CommandClick
        contextMenuArray.Add(contextMenu3)

        contextMenu4 = Functions.Dropdown.MakeIntoDropdownButton(btnPhone4, dt_tmp, "AddressBookPhoneId", "AddressBookPhoneName")
        AddHandler contextMenu4.CommandClick, AddressOf ContextMenu4_CommandClick
        contextMenuArray.Add(contextMenu4)

        contextMenu5 = Functions.Dropdown.MakeIntoDropdownButton(btnPhone5, dt_tmp, "AddressBookPhoneId", "AddressBookPhoneName")
        AddHandler contextMenu5.CommandClick, AddressOf ContextMenu5_CommandClick
        contextMenuArray.Add(contextMenu5)

        ' The e-mail menu comes from a local table with values "1" to "3" for the three e-mail
        ' fields. No query is needed.
        dt_tmp = New DataTable
        dt_tmp.Columns.Add("Value")
        dt_tmp.Columns.Add("Display")
        Dim myRow As DataRow

        myRow = dt_tmp.NewRow
        myRow.Item(0) = "1"
        myRow.Item(1) = "Email1"
        dt_tmp.Rows.Add(myRow)

        myRow = dt_tmp.NewRow
        myRow.Item(0) = "2"
        myRow.Item(1) = "Email2"
        dt_tmp.Rows.Add(myRow)

        myRow = dt_tmp.NewRow
        myRow.Item(0) = "3"
        myRow.Item(1) = "Email3"
        dt_tmp.Rows.Add(myRow)

        contextMenuEmail = Functions.Dropdown.MakeIntoDropdownButton(btnEmail, dt_tmp, "Value", "Display")
        AddHandler contextMenuEmail.CommandClick, AddressOf ContextMenuEmail_CommandClick

        ' MAKE a DropDown on the address button and populate it with the location types, and in a default address
        ' Addresses
        ' Get the data and load it into two options.
        sqlCmd_Combos = "SELECT ABookLocationTypeUC AS Value, ABookLocationTypeDescription AS Display, ABookLocationDefault " & _
                "FROM tblABookLocationType ORDER BY ABookLocationTypeDescription"

        ' Location types are read in description order, and AddressLabelNames follows that order.
        ' A row whose default flag is True sets the label, checks the box and records its code as
        ' mCurrentLocType. Null flags are skipped. If several rows are default, the last one in
        ' description order wins.
        dt_tmp = Functions.Data.GetDataTable(sqlCmd_Combos, False)
        AddressLabelNames = New ArrayList
        If dt_tmp.Rows.Count > 0 Then
            For i = 0 To dt_tmp.Rows.Count - 1
                AddressLabelNames.Add(CType(dt_tmp.Rows(i).Item(1), String))
                If Not IsDBNull(dt_tmp.Rows(i).Item(2)) Then
                    If dt_tmp.Rows(i).Item(2) = True Then
                        lblAddress.Text = CType(dt_tmp.Rows(i).Item(1), String)
                        chkDefaultAddress.Checked = True
                        mCurrentLocType = CType(dt_tmp.Rows(i).Item(0), String)
                    End If
                End If
            Next

        End If

        ' The address menu reuses the same table, so its command values are location type codes.
        contextMenuAddress = Functions.Dropdown.MakeIntoDropdownButton(btnAddress, dt_tmp, "Value", "Display")

        AddHandler contextMenuAddress.CommandClick, AddressOf ContextMenuAddress_CommandClick

        'Add Entry Types
        sqlCmd_Combos = "SELECT ABookEntityTypeUC AS Value, ABookEntityTypeName AS Display FROM tblABookEntityType ORDER BY ABookEntityTypeUC"

        ' Its values are ABookEntityTypeUC codes, which FillEntityTypeSpecificInfo compares with
        ' 1, 2 and 3 to select the contact's type.
        Functions.ComboBox.FillComboboxWithSql(cmbABookEntityType, sqlCmd_Combos, True, False)

    End Sub

    'Full Name setup
    Public Sub SetUpFullName()
        ' Builds the name only when a unique code is loaded. The five parts are joined with single
        ' spaces and passed to AdjustWhiteSpace. For example, an empty middle name gives "Mr John
        ' Smith Jr" before adjustment. The hold boxes are then hidden, and LoadFileAs runs last so
        ' that it sees the finished fields.
        If txtHoldUniqueCode.Text <> "" Then
            Dim sFullName As String

            sFullName = txtHoldSalutation.Text & " " & txtHoldFirstName.Text & " " & txtHoldMiddleName.Text & " " & txtHoldLastName.Text & " " & txtHoldSuffix.Text
            txtFullName.Text = FenriLio.Functions.Contact.AdjustWhiteSpace(sFullName)

            txtHoldSalutation.Visible = False
            txtHoldFirstName.Visible = False
            txtHoldMiddleName.Visible = False
            txtHoldLastName.Visible = False
            txtHoldSuffix.Visible = False
            txtHoldUniqueCode.Visible = False

            LoadFileAs()
        End If
    End Sub

End Class
