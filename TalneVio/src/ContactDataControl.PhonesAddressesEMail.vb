' Keeps a contact editor's name, phone, e-mail and address controls in step with the hidden hold
' boxes and the contact object behind them. Typing a full name deals its words into five hidden
' name-part boxes, or reparses the name when the word counts differ, and then rebuilds the File As
' choices. Five visible phone boxes each show one slot of PhoneHoldCollection and record that slot
' in their Tag. The per-box menus switch the slot, and SaveCurrentPhones writes the texts and the
' layout back. The e-mail and address menus choose which e-mail box or location is shown, with a
' check picture on each entry that holds data. OnRefreshLists runs the list routines in order
' after a load and then clears the change flags.
#Region "Imports"
Imports ZallaLix.clsAddressBookContact
Imports FenriLio.Functions
Imports FenriLio.Enums
Imports FenriLio.PublicVariables
Imports FenriLio.ValueLists
Imports FenriLio.Declarations
Imports FenriLio.MsgBoxes
Imports FenriLio
Imports SRCustomControls
Imports TalneVio.Global.Strings
Imports TalneVio.Global.Functions.ComboBox
Imports TalneVio.Global.Functions.Dropdown
Imports TalneVio.Global.Functions.Data
Imports TalneVio.Global.Functions.Misc
Imports TalneVio.Global.Functions.Files

#End Region

Partial Public Class ContactDataControl
    Inherits DataControl

#Region "Code for Name Parts Controls"
    ''' <summary>
    ''' Runs on every change of the full name once a contact code is loaded. The five hold boxes are
    ''' joined and compared with the normalised full name. If the two differ but have the same
    ''' number of words, the full name's words are dealt to the hold boxes in order, and each box
    ''' keeps its own word count. Example: holds "Dr","John","","Smith","" give "Dr John Smith";
    ''' typing "Dr Jon Smith" leaves salutation "Dr", first "Jon" and last "Smith", and skips the
    ''' empty middle box. Any other word count reparses the whole name.
    ''' </summary>
    Public Sub SetUpNameParts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFullName.TextChanged
        Dim intFullCt As Integer
        Dim intPartsCt As Integer
        Dim strFull() As String
        Dim singlePart() As String
        Dim strPart() As String
        Dim intParts, intPartPartsStep, intPartPartsCt As Integer
        Dim namecollection As Collection
        Dim strNamePart, strName, strNewName As String
        Dim intFullPointer As Integer

        ' Without a unique code no contact is loaded, so the parts are left alone and only the
        ' File As step at the end runs.
        If Me.txtHoldUniqueCode.Text <> "" Then
            strNewName = AdjustWhiteSpace(Me.txtHoldSalutation.Text & " " & Me.txtHoldFirstName.Text & " " & Me.txtHoldMiddleName.Text & " " & Me.txtHoldLastName.Text & " " & Me.txtHoldSuffix.Text)
            strName = AdjustWhiteSpace(AdjustCommas(Me.txtFullName.Text))

            If strNewName <> strName Then
                strPart = Split(strNewName, " ")
                strFull = Split(strName, " ")

                ' Split of an empty string still returns one empty element (UBound 0), so an empty
                ' name is forced to -1 to count as zero words.
                intPartsCt = IIf(strName = "", -1, UBound(strFull))
                intFullCt = IIf(strNewName = "", -1, UBound(strPart))

                ' intFullPointer starts at zero, its default, and advances once for each word
                ' placed.
                If intFullCt = intPartsCt Then
                    namecollection = New Collection
                    namecollection.Add(Me.txtHoldSalutation)
                    namecollection.Add(Me.txtHoldFirstName)
                    namecollection.Add(Me.txtHoldMiddleName)
                    namecollection.Add(Me.txtHoldLastName)
                    namecollection.Add(Me.txtHoldSuffix)

                    For intParts = 1 To namecollection.Count
                        strNamePart = AdjustWhiteSpace(CType(namecollection(intParts), TextBox).Text)

                        If strNamePart <> "" Then
                            singlePart = Split(strNamePart, " ")
                            intPartPartsCt = singlePart.Length
                            ' The box is emptied and refilled word by word; the IIf puts a space
                            ' only between words, never before the first.
                            CType(namecollection(intParts), TextBox).Text = ""

                            For intPartPartsStep = 1 To intPartPartsCt
                                CType(namecollection(intParts), TextBox).Text = CType(CType(namecollection(intParts), TextBox).Text & _
                                    IIf(CType(namecollection(intParts), TextBox).Text = "", _
                                    "", " ") & _
                                    strFull(intFullPointer), String)
                                intFullPointer += 1
                            Next intPartPartsStep
                        End If
                    Next intParts
                Else
                    ' these parts do not match the full name.  Parse the full name again.
                    ParseFullNameIntoParts()
                End If
            End If
        End If
        ' Runs whether or not the parts changed, so the File As choices follow every full-name
        ' edit except while data is loading.
        If Not DataLoadingFlag Then LoadFileAs()
    End Sub

    ''' <summary>
    ''' Replaces all five hold boxes with ParseName's split of the full-name text, discarding any
    ''' earlier division of the words.
    ''' </summary>
    Private Sub ParseFullNameIntoParts()
        Dim nameclass As New FenriLio.Functions.Contact.clsFullName
        nameclass = FenriLio.Functions.Contact.ParseName(Me.txtFullName.Text)
        Me.txtHoldFirstName.Text = nameclass.FirstName
        Me.txtHoldMiddleName.Text = nameclass.MiddleName
        Me.txtHoldLastName.Text = nameclass.LastName
        Me.txtHoldSalutation.Text = nameclass.Salutation
        Me.txtHoldSuffix.Text = nameclass.Suffix
    End Sub

    ''' <summary>
    ''' Packs the five hold boxes into a clsFullName so LoadFileAs can build an individual's File As
    ''' choices from the current name parts.
    ''' </summary>
    Private Function GetFullNameClassFromHolds() As FenriLio.Functions.Contact.clsFullName
        Dim nameclass As New FenriLio.Functions.Contact.clsFullName
        nameclass.FirstName = Me.txtHoldFirstName.Text
        nameclass.MiddleName = Me.txtHoldMiddleName.Text
        nameclass.LastName = Me.txtHoldLastName.Text
        nameclass.Salutation = Me.txtHoldSalutation.Text
        nameclass.Suffix = Me.txtHoldSuffix.Text
        Return nameclass
    End Function
#End Region

#Region "Phone Code"
    ''' <summary>
    ''' Shows five of the contact's phone numbers: the slots its phone layout names (an individual
    ''' keeps one, for example "4,17,10,5,6"), else the first five. Each box gets its slot's number
    ''' and its label the slot's name, and the phone menus mark every slot that holds a number.
    ''' </summary>
    Public Sub ListPhoneNumbers()
        ' The phone boxes are set up (PrepareForm) when a contact is loaded; before that there is nothing to list.
        If TextPhoneCollection Is Nothing Then Exit Sub
        ' Stays Nothing when no layout is found; each box then shows the slot with its own index.
        Dim layout() As String = Nothing
        If TypeOf Me.myContact Is ZallaLix.clsAddressBookIndividual Then
            ' Each entry of the comma list is the PhoneHoldCollection index for the box at the
            ' same position.
            layout = Split(CType(Me.myContact, ZallaLix.clsAddressBookIndividual).PhoneLayout, ",")
        ElseIf Me.myContact Is Nothing AndAlso Me.DataSource IsNot Nothing AndAlso TypeOf Me.BindingContext(Me.DataSource, "usp_GetABookAllInfo_ByEntryType").Current Is DataRowView Then
            ' The reading pane: the layout of the bound row's contact.
            layout = Split(CType(Me.BindingContext(Me.DataSource, "usp_GetABookAllInfo_ByEntryType").Current, DataRowView)("ABookPhoneLayout") & "", ",")
        End If

        ' Held True only while the boxes are written, as the menu handlers do around the same kind
        ' of writes.
        phoneLoadingFlag = True
        For i As Integer = 0 To Me.TextPhoneCollection.Count - 1
            Dim slot As Integer = i
            ' Example: with layout "4,17,10,5,6", box 0 shows slot 4 and box 1 shows slot 17. An
            ' entry that is missing or not numeric leaves the box on its own index.
            If layout IsNot Nothing AndAlso i < layout.Length AndAlso IsNumeric(layout(i)) Then slot = CInt(layout(i))
            ' An index outside PhoneHoldCollection, or a slot with no box, also falls back to the
            ' box's own index, so a stale layout cannot point a box at a missing slot.
            If slot < 0 OrElse slot >= Me.PhoneHoldCollection.Count OrElse Me.PhoneHoldCollection(slot) Is Nothing Then slot = i

            CType(Me.TextPhoneCollection(i), SRCustomControls.SRTextBoxPhoneNumber).Text = CType(Me.PhoneHoldCollection(slot), SRCustomControls.SRTextBoxPhoneNumber).Text
            ' The Tag records which hold slot the box shows; SaveCurrentPhones and
            ' SavePhoneToArray read it to write edits back to that slot.
            CType(Me.TextPhoneCollection(i), SRCustomControls.SRTextBoxPhoneNumber).Tag = slot
            ' PhoneLabelNames is indexed by the same slot number, so each label names the slot
            ' whose number sits beside it.
            CType(Me.LabelPhoneCollection(i), SRCustomControls.SRLabel).Text = CStr(Me.PhoneLabelNames(slot))
        Next
        phoneLoadingFlag = False

        ' Checks are refreshed for every slot, not just the five on display, so the menus mark
        ' each slot that holds a number even when it is not shown.
        For slot As Integer = 0 To Me.PhoneHoldCollection.Count - 1
            If Me.PhoneHoldCollection(slot) Is Nothing Then Continue For
            If CType(Me.PhoneHoldCollection(slot), SRCustomControls.SRTextBoxPhoneNumber).Text <> "" Then
                SetPhoneButtonChecks(slot)
            Else
                ClearPhoneButtonChecks(slot)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks the slot's entry in each phone menu with the check picture, as the e-mail menu marks
    ''' the addresses it holds.
    ''' </summary>
    Private Sub SetPhoneButtonChecks(ByVal slot As Integer)
        ' The same slot index marks the same entry in each phone menu, so the menus agree on which
        ' slots hold numbers.
        For Each menu As Janus.Windows.UI.CommandBars.UIContextMenu In Me.contextMenuArray
            TalneVio.Global.Functions.Dropdown.AddPictureToContextMenu(menu, slot, Me.ImageList1.Images(0))
        Next
    End Sub

    Private Sub ClearPhoneButtonChecks(ByVal slot As Integer)
        For Each menu As Janus.Windows.UI.CommandBars.UIContextMenu In Me.contextMenuArray
            TalneVio.Global.Functions.Dropdown.ClearPictureFromContextMenu(menu, slot)
        Next
    End Sub
#End Region

#Region "Address Code"
    ''' <summary>
    ''' Runs only when editing is allowed and the address menu exists. All check pictures are
    ''' cleared first. Then each non-empty location whose Description equals an address label name
    ''' gets the check on the menu entry at that label's index.
    ''' </summary>
    Public Sub ListAddresses()
        Dim i As Integer
        Dim k As Integer
        Dim loc As ZallaLix.clsAddressBookLocation

        If Me.AllowEdit And Not Me.contextMenuAddress Is Nothing Then
            TalneVio.Global.Functions.Dropdown.ClearPictureFromAllContextMenu(Me.contextMenuAddress)

            ' Each pass reads into a local, so myContactLocation keeps the location on display.
            For k = 0 To Me.myContact.GetLocationCount - 1

                loc = Me.myContact.GetLocationData(k)

                ' Empty locations leave their menu entry unmarked.
                If loc.IsNotEmpty Then

                    For i = 0 To Me.AddressLabelNames.Count - 1
                        ' Matching is on the exact description text, so a location whose
                        ' description matches no label name marks nothing.
                        If loc.Description = Me.AddressLabelNames(i) Then
                            TalneVio.Global.Functions.Dropdown.AddPictureToContextMenu(Me.contextMenuAddress, i, Me.ImageList1.Images(0))
                        End If
                    Next i
                End If
            Next k
        End If
    End Sub
#End Region

#Region "Email Code"
    ''' <summary>
    ''' Refreshes the e-mail menu checks and returns the display to the first of the three stacked
    ''' e-mail boxes.
    ''' </summary>
    Public Sub ListEMail()
        If Me.txtHoldUniqueCode.Text = "" Then
            Exit Sub
        End If

        ' Cleared first so an address removed since the last call loses its check.
        TalneVio.Global.Functions.Dropdown.ClearPictureFromAllContextMenu(Me.contextMenuEmail)

        If Me.txtEmail.Text <> "" Then
            ' Picture indices here run from 0 to 2, while the keys in
            ' ContextMenuEmail_CommandClick and CurrentEmailNum run from 1 to 3.
            TalneVio.Global.Functions.Dropdown.AddPictureToContextMenu(Me.contextMenuEmail, 0, Me.ImageList1.Images(0))
        End If
        If Me.txtEmail2.Text <> "" Then
            TalneVio.Global.Functions.Dropdown.AddPictureToContextMenu(Me.contextMenuEmail, 1, Me.ImageList1.Images(0))
        End If
        If Me.txtEmail3.Text <> "" Then
            TalneVio.Global.Functions.Dropdown.AddPictureToContextMenu(Me.contextMenuEmail, 2, Me.ImageList1.Images(0))
        End If

        ' CurrentEmail and CurrentEmailNum follow the visible box; btnLabelEMail_Click passes
        ' CurrentEmailNum to the e-mail options form.
        Me.CurrentEmail = Me.txtEmail.Text
        Me.CurrentEmailNum = 1

        ' Only one of the three boxes is visible and in the tab order at a time; the other two
        ' stay behind it.
        Me.txtEmail.Visible = True
        Me.txtEmail2.Visible = False
        Me.txtEmail3.Visible = False

        Me.txtEmail.BringToFront()
        Me.txtEmail.TabIndex = 11
        Me.txtEmail.TabStop = True
        Me.txtEmail2.TabStop = False
        Me.txtEmail3.TabStop = False

    End Sub
#End Region

#Region "Phone Number context menu code"
    ''' <summary>
    ''' Switches the first phone box to the slot chosen from its menu. Keys are one-based, so key
    ''' "3" shows hold slot 2. The label takes the menu entry's text, and the Tag keeps the slot so
    ''' later saves go to the right place.
    ''' </summary>
    Private Sub ContextMenu1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim lngIndex As Integer

        ' The Key is converted through Double and narrowed to Integer on assignment, so it must be
        ' numeric.
        lngIndex = CDbl(e.Command.Key) - 1

        phoneLoadingFlag = True
        Me.txtPhone1.Text = CType(Me.PhoneHoldCollection(lngIndex), SRCustomControls.SRTextBoxPhoneNumber).Text
        Me.lblPhone1.Text = e.Command.Text
        Me.txtPhone1.Tag = lngIndex
        phoneLoadingFlag = False

    End Sub

    ''' <summary>
    ''' Same as the first box's handler, for the second phone box and its label.
    ''' </summary>
    Private Sub ContextMenu2_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim lngIndex As Integer

        lngIndex = CDbl(e.Command.Key) - 1

        phoneLoadingFlag = True
        Me.txtPhone2.Text = CType(Me.PhoneHoldCollection(lngIndex), SRCustomControls.SRTextBoxPhoneNumber).Text
        Me.lblPhone2.Text = e.Command.Text
        Me.txtPhone2.Tag = lngIndex
        phoneLoadingFlag = False

    End Sub

    ''' <summary>
    ''' Same as the first box's handler, for the third box; raising the flag before the index is
    ''' computed has the same effect.
    ''' </summary>
    Private Sub ContextMenu3_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim lngIndex As Integer

        phoneLoadingFlag = True
        lngIndex = CDbl(e.Command.Key) - 1
        Me.txtPhone3.Text = CType(Me.PhoneHoldCollection(lngIndex), SRCustomControls.SRTextBoxPhoneNumber).Text
        Me.lblPhone3.Text = e.Command.Text
        Me.txtPhone3.Tag = lngIndex
        phoneLoadingFlag = False

    End Sub

    ''' <summary>
    ''' Same as the first box's handler, for the fourth phone box and its label.
    ''' </summary>
    Private Sub ContextMenu4_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim lngIndex As Integer

        lngIndex = CDbl(e.Command.Key) - 1
        phoneLoadingFlag = True
        Me.txtPhone4.Text = CType(Me.PhoneHoldCollection(lngIndex), SRCustomControls.SRTextBoxPhoneNumber).Text
        Me.lblPhone4.Text = e.Command.Text
        Me.txtPhone4.Tag = lngIndex
        phoneLoadingFlag = False

    End Sub

    ''' <summary>
    ''' Same as the first box's handler, for the fifth phone box and its label.
    ''' </summary>
    Private Sub ContextMenu5_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim lngIndex As Integer

        lngIndex = CDbl(e.Command.Key) - 1
        phoneLoadingFlag = True
        Me.txtPhone5.Text = CType(Me.PhoneHoldCollection(lngIndex), SRCustomControls.SRTextBoxPhoneNumber).Text
        Me.lblPhone5.Text = e.Command.Text
        Me.txtPhone5.Tag = lngIndex
        phoneLoadingFlag = False

    End Sub

    ''' <summary>
    ''' For an individual, the five Tags become the comma list that ListPhoneNumbers reads; for
    ''' example, Tags 4,17,10,5,6 give "4,17,10,5,6". Then each box's text goes into the hold slot
    ''' its Tag names. Every Tag must already hold a slot, set by ListPhoneNumbers or a menu
    ''' handler.
    ''' </summary>
    Public Sub SaveCurrentPhones()
        'Saves the current locations of each phone number currently on display.
        'This usually occurs before switching from main phone to extra phone
        If TypeOf (Me.myContact) Is ZallaLix.clsAddressBookIndividual Then
            CType(Me.myContact, ZallaLix.clsAddressBookIndividual).PhoneLayout = Me.txtPhone1.Tag & "," & Me.txtPhone2.Tag & "," & Me.txtPhone3.Tag & _
                                    "," & Me.txtPhone4.Tag & "," & Me.txtPhone5.Tag
        End If

        ' If two boxes show the same slot, the later box's text is the one left in that hold slot.
        DirectCast(Me.PhoneHoldCollection.Item(Me.txtPhone1.Tag), SRCustomControls.SRTextBoxPhoneNumber).Text = Me.txtPhone1.Text
        DirectCast(Me.PhoneHoldCollection.Item(Me.txtPhone2.Tag), SRCustomControls.SRTextBoxPhoneNumber).Text = Me.txtPhone2.Text
        DirectCast(Me.PhoneHoldCollection.Item(Me.txtPhone3.Tag), SRCustomControls.SRTextBoxPhoneNumber).Text = Me.txtPhone3.Text
        DirectCast(Me.PhoneHoldCollection.Item(Me.txtPhone4.Tag), SRCustomControls.SRTextBoxPhoneNumber).Text = Me.txtPhone4.Text
        DirectCast(Me.PhoneHoldCollection.Item(Me.txtPhone5.Tag), SRCustomControls.SRTextBoxPhoneNumber).Text = Me.txtPhone5.Text

    End Sub
#End Region

#Region "Email Link Code"
    ''' <summary>
    ''' Chooses which of the three e-mail boxes is shown. Keys 1 to 3 each make one box visible,
    ''' bring it to the front and make it the only tab stop, and record its text and number. Any
    ''' other key changes nothing.
    ''' </summary>
    Private Sub ContextMenuEmail_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Select Case e.Command.Key
            Case 1
                Me.CurrentEmail = Me.txtEmail.Text
                Me.CurrentEmailNum = 1

                Me.txtEmail.Visible = True
                Me.txtEmail2.Visible = False
                Me.txtEmail3.Visible = False

                Me.txtEmail.BringToFront()
                Me.txtEmail.TabStop = True
                Me.txtEmail2.TabStop = False
                Me.txtEmail3.TabStop = False

            Case 2
                Me.CurrentEmail = Me.txtEmail2.Text
                Me.CurrentEmailNum = 2

                Me.txtEmail.Visible = False
                Me.txtEmail2.Visible = True
                Me.txtEmail3.Visible = False

                Me.txtEmail2.BringToFront()
                Me.txtEmail.TabStop = False
                Me.txtEmail2.TabStop = True
                Me.txtEmail3.TabStop = False

            Case 3
                Me.CurrentEmail = Me.txtEmail3.Text
                Me.CurrentEmailNum = 3

                Me.txtEmail.Visible = False
                Me.txtEmail2.Visible = False
                Me.txtEmail3.Visible = True

                Me.txtEmail3.BringToFront()
                Me.txtEmail.TabStop = False
                Me.txtEmail2.TabStop = False
                Me.txtEmail3.TabStop = True

        End Select

    End Sub
#End Region

#Region "Address Context Menu Code"
    ''' <summary>
    ''' Switches the address fields to the location for the chosen menu entry. Unsaved edits to the
    ''' location on display are saved first so the switch does not discard them.
    ''' </summary>
    Private Sub ContextMenuAddress_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim enumABookEntityType As eABookEntityTypes = Me.GetABookEntityType

        ' SaveCurrentLocation must run before myContactLocation and the boxes are replaced below;
        ' otherwise the pending edits would be lost.
        If Me.AddressDataChangedFlag = True Then
            Me.SaveCurrentLocation()
        End If

        Me.myContactLocation = New ZallaLix.clsAddressBookLocation
        ' The instance made on the line before is replaced by the menu lookup's result.
        Me.myContactLocation = Me.myContact.GetLocationMenuData(e.Command.Key)
        ' The key is kept as the location type that SaveCurrentLocation stores in
        ' LocationTypeUC_FK.
        Me.mCurrentLocType = e.Command.Key

        Me.myContactLocation.Description = e.Command.Text
        Me.lblAddress.Text = e.Command.Text
        Me.txtAddress1.Text = Me.myContactLocation.Address1
        Me.txtAddress2.Text = Me.myContactLocation.Address2
        Me.txtCity.Text = Me.myContactLocation.City
        Me.txtState.Text = Me.myContactLocation.State
        Me.txtZip.Text = Me.myContactLocation.ZipCode
        Me.chkDefaultAddress.Checked = Me.myContactLocation.DefaultAddress
        ' Cleared after the fields are filled so the freshly loaded values do not count as unsaved
        ' edits.
        Me.AddressDataChangedFlag = False

    End Sub

    ''' <summary>
    ''' Copies the address fields into myContactLocation, creating one if none is held. It stamps
    ''' the contact key, description, location type and changed flag, then stores the location with
    ''' ReplaceLocationData. A location with UniqueCode 0 is new: it records WhoEntered and the
    ''' address menu checks are rebuilt. An existing location records WhoModified.
    ''' </summary>
    Public Sub SaveCurrentLocation()
        Dim lTempBL As SRBusinessLogic.SRBLAddressBook
        Dim i As Integer

        If Me.myContactLocation Is Nothing Then
            Me.myContactLocation = New ZallaLix.clsAddressBookLocation
        End If

        Me.myContactLocation.Address1 = Me.txtAddress1.Text
        Me.myContactLocation.Address2 = Me.txtAddress2.Text
        Me.myContactLocation.City = Me.txtCity.Text
        Me.myContactLocation.State = Me.txtState.Text
        Me.myContactLocation.ZipCode = Me.txtZip.Text
        Me.myContactLocation.DefaultAddress = Me.chkDefaultAddress.Checked
        ' myContact must be set; its UniqueCode becomes the location's foreign key.
        Me.myContactLocation.ABUniqueCode_FK = Me.myContact.UniqueCode

        Me.myContactLocation.Description = Me.lblAddress.Text
        Me.myContactLocation.LocationTypeUC_FK = Me.mCurrentLocType
        Me.myContactLocation.ChangedFlag = True
        lTempBL = New SRBusinessLogic.SRBLAddressBook

        If Me.myContactLocation.UniqueCode = 0 Then
            Me.myContactLocation.WhoEntered = CurrentUserID
            Me.myContact.ReplaceLocationData(Me.myContactLocation)
            ' Refreshes the address menu checks so the new location's entry is marked.
            Me.ListAddresses()

        Else
            Me.myContactLocation.WhoModified = CurrentUserID
            Me.myContact.ReplaceLocationData(Me.myContactLocation)
        End If
        ' When this location is the default, each other location flagged as default is cleared and
        ' marked changed. The comparison is by reference, so the location just stored is skipped
        ' only if GetLocationData returns that same object.
        If Me.myContactLocation.DefaultAddress = True Then
            For i = 0 To Me.myContact.GetLocationCount - 1
                If Not Me.myContact.GetLocationData(i) Is Me.myContactLocation Then
                    If Me.myContact.GetLocationData(i).DefaultAddress = True Then
                        Me.myContact.GetLocationData(i).DefaultAddress = False
                        Me.myContact.GetLocationData(i).ChangedFlag = True
                    End If
                End If
            Next i
        End If
    End Sub
#End Region

#Region "Control Loading"

    ''' <summary>
    ''' Runs after a load, in this order: phones, e-mail and addresses fill their boxes and menu
    ''' checks, the full name is rebuilt, and the edit state is applied. Only then are both change
    ''' flags cleared, so writes made while refreshing leave the control unmodified.
    ''' </summary>
    Protected Overrides Sub OnRefreshLists()
        Me.ListPhoneNumbers()
        Me.ListEMail()
        Me.ListAddresses()
        Me.SetUpFullName()
        Me.OnAllowEditChanged()
        Me.DataChangedFlag = False
        Me.AddressDataChangedFlag = False
        Me.Show()

    End Sub

    ''' <summary>
    ''' Sets each field's lost-focus formatting: proper case for name, company, title, city and
    ''' entity name, and upper case for state and entity code.
    ''' </summary>
    Private Sub ContactDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtFullName.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.ePropercase
        Me.cmbCompany.fmt = SRUIComboBox.eLostFocusFormat.ePropercase
        Me.txtTitle.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.ePropercase
        Me.txtCity.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.ePropercase
        Me.txtState.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eUcase
        Me.txtCompanyEntityName.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.ePropercase
        Me.txtCompanyEntityCode.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eUcase
    End Sub

#End Region

#Region "Control Event Handles"
    ''' <summary>
    ''' Rebuilds the File As choices while keeping the current choice where possible. The text is
    ''' saved, then the list is rebuilt from the name parts and company for an individual, or from
    ''' the entity name and code otherwise. The saved text is reselected if the list still has it,
    ''' else the first choice is taken; an empty list clears the text.
    ''' </summary>
    Private Sub LoadFileAs()
        Dim strSaveFileAs As String
        Dim enumABookEntityType As eABookEntityTypes

        ' The reading pane (bound to the list's rows) shows the File As saved with the contact; the
        ' choices are built only where a contact is edited.
        If Not DataLoadingFlag AndAlso DataSource Is Nothing Then

            strSaveFileAs = Me.cmbFileAs.Text

            enumABookEntityType = Me.GetABookEntityType

            Select Case enumABookEntityType
                Case eABookEntityTypes.eIndividual
                    Me.cmbFileAs.DataSource = GetContactIndividualFileAsChoices(GetFullNameClassFromHolds, Me.cmbCompany.Text.ToString)
                Case Else
                    Me.cmbFileAs.DataSource = GetContactCompanyEntityFileAsChoices(Me.txtCompanyEntityName.Text, Me.txtCompanyEntityCode.Text)
            End Select

            Me.cmbFileAs.SelectedValue = Nothing
            Me.cmbFileAs.ValueMember = "Name"
            Me.cmbFileAs.DisplayMember = "Name"

            ' If the saved text is no longer a choice, for instance after the name it came from
            ' was edited, the first choice is selected instead.
            If Me.cmbFileAs.Items.Count > 0 Then
                If Me.cmbFileAs.Items(strSaveFileAs) Is Nothing Then
                    Me.cmbFileAs.SelectedIndex = 0
                Else
                    TalneVio.Global.Functions.ComboBox.SetComboSelection(Me.cmbFileAs, "Name", strSaveFileAs)
                End If
            Else
                Me.cmbFileAs.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the choices each time the box is clicked, so they reflect name or company edits
    ''' made since the last rebuild.
    ''' </summary>
    Private Sub cmbFileAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFileAs.Click
        If Not DataLoadingFlag Then
            LoadFileAs()
        End If
    End Sub


    ''' <summary>
    ''' Opens the name dialog filled from the hold boxes. Only OK copies the edited parts back and
    ''' calls SetUpFullName; cancelling leaves the parts unchanged.
    ''' </summary>
    Private Sub btnLabelName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelName.Click
        Dim NameForm As New frmContactName

        NameForm.cmbTitle.Text = Me.txtHoldSalutation.Text
        NameForm.txtFirstName.Text = Me.txtHoldFirstName.Text
        NameForm.txtMiddleName.Text = Me.txtHoldMiddleName.Text
        NameForm.txtLastName.Text = Me.txtHoldLastName.Text
        NameForm.txtSuffix.Text = Me.txtHoldSuffix.Text

        TalneVioApp.MainForm.DisplayDialogForm(NameForm)
        If NameForm.DialogResult = DialogResult.OK Then
            Me.txtHoldFirstName.Text = NameForm.txtFirstName.Text
            Me.txtHoldMiddleName.Text = NameForm.txtMiddleName.Text
            Me.txtHoldLastName.Text = NameForm.txtLastName.Text
            Me.txtHoldSalutation.Text = NameForm.cmbTitle.Text
            Me.txtHoldSuffix.Text = NameForm.txtSuffix.Text
            SetUpFullName()
        End If

    End Sub

    Private Sub btnLabelEntryTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelEntryTypes.Click
        'Purpose:   Show the select entry type Form and let the user change the types.
        '           This is an event whenever any of the entry types are changed.
        Dim sqlcommand As String
        Dim entrytypetable As DataTable

        ' Every entry type is offered as Value/Display pairs; the chooser works on
        ' RelatedEntryTypes through its Value column.
        sqlcommand = "SELECT ABookEntryTypeUC as Value, ABookEntryTypeDescription as Display FROM tblABookEntryType"
        entrytypetable = TalneVio.Global.Functions.Data.GetDataTable(sqlcommand, False)

        ' RelatedEntryTypes is captured as a comma list before and after the chooser. Only a
        ' difference raises ChangedEntryTypes and marks the data changed, so closing the chooser
        ' without changes raises nothing.
        Dim strOld As String = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable( _
        Me.RelatedEntryTypes, "Value", False, "", False, ",", False)

        frmChoose.OpenChooseFormWithSearch(entrytypetable, Me.RelatedEntryTypes, "Value", 0, "Choose Entry Type", False, False, "", "", False, False, False, "", False, "")

        Dim strNew As String = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable( _
                            Me.RelatedEntryTypes, "Value", False, "", False, ",", False)

        If strOld <> strNew Then
            RaiseEvent ChangedEntryTypes(Me)
            Me.DataChangedFlag = True
        End If
    End Sub

    Private Sub btnLabelWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelWeb.Click
        ' Any exception while opening the address becomes a warning instead of escaping the click
        ' handler.
        Try
            VisitLink()
        Catch Ex As Exception
            TalneVio.Global.MsgBoxes.StandardWarning("Unable to open link that was clicked.", "TalneVio")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the web box's address and does nothing when the box is empty.
    ''' </summary>
    Public Sub VisitLink()
        If Me.txtWeb.Text <> "" Then
            OpenWebAddress(Me.txtWeb.Text, False)
        End If

    End Sub

    Private Sub btnLabelEMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelEMail.Click
        Dim emailOptionsForm As New frmEmailOptions
        ' A CurrentEmailNum of 0 means no e-mail box has been chosen yet, so the first is used.
        If Me.CurrentEmailNum = 0 Then Me.CurrentEmailNum = 1
        ' A contact without a unique code has no email options to open.
        If Me.txtHoldUniqueCode.Text = "" Then Exit Sub
        ' The unique code is passed both as a number and as text; CInt needs it to be numeric.
        emailOptionsForm.openEmailOptions(frmEmailOptions.comingFromForms.eContact, CInt(Me.txtHoldUniqueCode.Text), Me.txtHoldUniqueCode.Text, 0, "", 0, 0, False, Me.CurrentEmailNum, "")
    End Sub

    Private Sub txtPhone1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone1.LostFocus
        CopyPhoneNumber(Me.txtPhone1, Me.lblPhone1)

    End Sub

    Private Sub txtPhone2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone2.LostFocus

        CopyPhoneNumber(Me.txtPhone2, Me.lblPhone2)
    End Sub

    ''' <summary>
    ''' Copies the edited box's number and Tag to each of the five boxes whose label has the same
    ''' text, the edited box included. Example: if boxes 1 and 3 are both labelled Mobile, leaving
    ''' box 1 puts its number and slot into box 3 as well. The loop is fixed at indices 0 to 4, so
    ''' both phone collections need at least five entries.
    ''' </summary>
    Private Sub CopyPhoneNumber(ByVal textbox As SRCustomControls.SRTextBoxPhoneNumber, ByVal label As SRCustomControls.SRLabel)
        Dim i, j As Integer

        Do
            j += 1
            If (CType(Me.LabelPhoneCollection.Item(i), SRCustomControls.SRLabel).Text = label.Text) Then
                CType(Me.TextPhoneCollection.Item(i), SRCustomControls.SRTextBoxPhoneNumber).Text = textbox.Text
                CType(Me.TextPhoneCollection.Item(i), SRCustomControls.SRTextBoxPhoneNumber).Tag = textbox.Tag
            End If
            i += 1
        Loop While i <= 4

    End Sub

    Private Sub txtPhone3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone3.LostFocus
        CopyPhoneNumber(Me.txtPhone3, Me.lblPhone3)

    End Sub

    Private Sub txtPhone4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone4.LostFocus
        CopyPhoneNumber(Me.txtPhone4, Me.lblPhone4)

    End Sub

    Private Sub txtPhone5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone5.LostFocus
        CopyPhoneNumber(Me.txtPhone5, Me.lblPhone5)

    End Sub

    ''' <summary>
    ''' Writes a phone box's text into the hold slot named by its Tag. It then sets that slot's
    ''' check on each phone menu when the number is present, or clears the check when the box is
    ''' empty.
    ''' </summary>
    Private Sub SavePhoneToArray(ByVal textPhone As SRCustomControls.SRTextBoxPhoneNumber)
        Dim intControl As Integer

        intControl = CInt(textPhone.Tag)

        CType(Me.PhoneHoldCollection(intControl), SRCustomControls.SRTextBoxPhoneNumber).Text = textPhone.Text

        If textPhone.Text <> "" Then
            SetPhoneButtonChecks(CInt(textPhone.Tag))
        Else
            ClearPhoneButtonChecks(CInt(textPhone.Tag))
        End If

    End Sub

#End Region

End Class
