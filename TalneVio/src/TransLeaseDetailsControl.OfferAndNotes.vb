' Loads, edits and saves one leasing offer on a tabbed user control, along with the offer's notes
' grid, change history and tenant, broker and co-broker contacts. OpenForOffer stores the caller's
' role codes, fills the three contact combos and calls FillOfferForm, which either clears the form
' for a new offer (UC 0) or copies a stored offer into the controls. SaveOfferInfo reverses that
' mapping and passes the saved UC on to the document and commission controls. The offer UC kept in
' offeruc is shared by the notes handlers, and notes can only be saved once it is non-zero.
Imports ZallaLix
Imports FenriLio
Partial Public Class TransLeaseDetailsControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Both role codes must be stored before FillOfferForm runs, because HideOrShowBrokerCoBroker
    ''' reads them to choose which price labels and broker rows to show.
    ''' </summary>
    Sub OpenForOffer(ByVal offerUC As Long, ByVal specificuc As Long, ByVal iAmAType As Integer, ByVal iAmDirectOrBroker As Integer, ByVal UserIsSalesperson As Boolean)


        'Set values passed in

        mIAmAType = iAmAType

        mIAmDirectOrBroker = iAmDirectOrBroker

        ' LeasingUC takes the specific leasing deal UC, which is also the deal passed to
        ' FillOfferForm.
        LeasingUC = specificuc

        'Always need to hide the 'Broker Offers' si that we have everything on one page 
        'NOTE: Well... not everything, but just to get things going quickly

        Me.tabOffers.TabPages(1).Visible = False

        'gotta have combos filled as this is being used by both base and sub offers
        PopulateCombos()

        ' The combos are filled first because the new-offer branch of FillOfferForm does not fill
        ' them itself.
        FillOfferForm(offerUC, specificuc, UserIsSalesperson)

        'show me baby
        Me.Show()
    End Sub

    ''' <summary>
    ''' One SQL string fills all three combos, so tenant, broker and co-broker choose from the same
    ''' contact list.
    ''' </summary>
    Sub PopulateCombos()


        ' Assigns the shared objABook field rather than a local, so the address book object
        ' outlives this call.
        objABook = New SRBusinessLogic.SRBLAddressBook

        Dim strFullSql As String
        ' The display expression joins first, middle and last name with one space between
        ' non-empty parts, for example first "A", middle blank, last "B" gives "A B". When all
        ' three are blank it falls back to ABookFileAs.
        strFullSql = objABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "CASE WHEN COALESCE (ABookFirstName, '')+COALESCE (ABookMiddleName, '') + COALESCE(ABookLastName,'')='' THEN COALESCE(ABookFileAs,'') ELSE Coalesce(ABookFirstName, '') + CASE WHEN COALESCE (ABookFirstName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookMiddleName, '') + CASE WHEN COALESCE (ABookMiddleName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookLastName, '') END", "Display", "", "", "Display", False, False, 0, 0, "", "", False)

        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbTenant, strFullSql, False, False)
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbBroker, strFullSql, False, False)
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbCoBroker, strFullSql, False, False)

    End Sub

    ''' <summary>
    ''' Delegates to DeleteDealLeasingOfferFake instead of deleting the row outright.
    ''' </summary>
    Sub DeleteOfferFake(ByVal OfferUC As Long)
        'Added to prevent foriegn key issues
        objDealLeasingOffer.DeleteDealLeasingOfferFake(OfferUC)
    End Sub


    ''' <summary>
    ''' initializationDone is false for the whole load. It becomes true again at the end of the
    ''' existing-offer branch, or inside Clearfields for a new offer.
    ''' </summary>
    Sub FillOfferForm(ByVal OfferUC As Long, ByVal LeasingDealUC As Long, ByVal UserIsSalesperson As Boolean)

        Dim objCommish As New SRBusinessLogic.SRBLCommissions
        initializationDone = False
        'documents
        Me.OfferDocControl.SetupNewControl(Enums.eTables.eLeaseTable, OfferUC, Enums.eDocumentTypes.eDocument, "Offer")
        ' The document control is tied to the lease table and this offer UC before the offer
        ' itself is read, so it refreshes even for UC 0.
        Me.OfferDocControl.RefreshGridEx()

        'commisions
        Dim strContacts As String = TalneVio.Global.Functions.User.GetUCsForAssortedLists(ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, False, True, True)

        ' The commission tab (page 6) is shown and filled only when the commission-rights check
        ' passes for the general deal derived from the specific leasing deal; otherwise it stays
        ' empty and hidden.
        Dim blnUserdDoesHaveRightToViewThisCommission As Boolean = objCommish.DoesUserHaveRightToViewThisCommission(FenriLio.PublicVariables.CurrentUserID, TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(LeasingDealUC, 3), 11, OfferUC, strContacts)
        If blnUserdDoesHaveRightToViewThisCommission = True Then


            Me.CommishControl.FillCommissionControl(Enums.eTables.eLeaseTable, OfferUC)
            Me.tabOffers.TabPages(6).TabVisible = True
        Else
            Me.tabOffers.TabPages(6).TabVisible = False
        End If

        ' offeruc is the UC that the notes handlers and SaveOfferInfo read later.
        Me.offeruc = OfferUC

        ' A UC of 0 means a new offer. It gets a fresh offer object and a cleared form instead of
        ' a database read.
        If OfferUC = 0 Then 'it's a new deal 
            mDealLeasingOfferInfo = New ZallaLix.clsDealLeasingOffer
            Clearfields()

            'hide broker and cobroker
            HideOrShowBrokerCoBroker()

            ' With no tenant chosen, the tenant button is swapped for its plain label.
            ' MakeBrokerVisible and MakeCoBrokerVisible use the same pattern.
            If Me.cmbTenant.Text = "" Then

                cmdTenant.Visible = False

                lblTenant.Visible = True

            End If

        Else


            mDealLeasingOfferInfo = objDealLeasingOffer.GetDealLeasingOffer(OfferUC)

            ' These boxes are blanked before the stored values are copied in.
            txtStartDate.Text = ""
            txtEndDate.Text = ""
            Me.txtMyLastPrice.Text = ""
            Me.txtTenantLastPrice.Text = ""
            Me.txtMyLastPriceDate.Text = ""
            Me.txtTenantLastPriceDate.Text = ""



            With mDealLeasingOfferInfo
                ' The parameter is replaced with the UC held by the loaded object, and that value
                ' is what the history and notes loads below use.
                OfferUC = .DealLeasingOfferUC

                Me.txtAnnualEscalation.Text = .DealLeasingOfferAnnualEscalation
                Me.txtAnnualEscalationPercent.Text = .DealLeasingOfferAnnualEscalationPct
                Me.txtAnnualRent.Text = .DealLeasingOfferAnnual
                Me.txtDepositRequired.Text = .DealLeasingOfferDepositRequired
                ' An empty stored date means no date, so the box text is cleared. Any other string
                ' is assigned to Value so the control parses it.
                If .DealLeasingOfferEndDate = "" Then
                    txtEndDate.Text = ""
                Else
                    Me.txtEndDate.Value = .DealLeasingOfferEndDate
                End If
                Me.txtMonthlyRent.Text = .DealLeasingOfferPriceMonthly

                Me.txtMyLastPrice.Text = .DealLeasingOfferLandlordLastPrice
                Me.txtMyLastPriceDate.Text = .DealLeasingOfferLandlordLastPriceDate
                Me.txtNumSqFt.Text = .DealLeasingOfferSqFeet
                If .DealLeasingOfferStartDate = "" Then
                    Me.txtStartDate.Text = ""
                Else
                    txtStartDate.Value = .DealLeasingOfferStartDate
                End If
                Me.txtTenantLastPrice.Text = .DealLeasingOfferTenantLastPrice
                Me.txtTenantLastPriceDate.Text = .DealLeasingOfferTenantLastPriceDate
                Me.txtAnnualRentPerSqFt.Text = .DealLeasingOfferAnnualPSF

                'references to external tables 


                PopulateCombos()

                'Setup properties
                TalneVio.Global.Functions.Contact.SetupUIComboForContact(cmbTenant, .DealLeasingOfferOnBehalfOfUC_FK, UserIsSalesperson)

                ' Tenant button and label visibility depend on whether SetupUIComboForContact
                ' produced any text for the stored tenant UC.
                If Me.cmbTenant.Text = "" Then

                    cmdTenant.Visible = False

                    lblTenant.Visible = True
                Else
                    cmdTenant.Visible = True

                    lblTenant.Visible = False
                End If
                'other brokerage folks
                TalneVio.Global.Functions.Contact.SetupUIComboForContact(Me.cmbBroker, .DealLeasingOfferBrokerUC_FK, UserIsSalesperson)
                TalneVio.Global.Functions.Contact.SetupUIComboForContact(Me.cmbCoBroker, .DealLeasingOfferCoBrokerUC_FK, UserIsSalesperson)
            End With

            'hide broker and cobroker
            HideOrShowBrokerCoBroker()
            'Fills the transaction history
            Me.loadHistory(OfferUC)

            ' Notes are filtered by this offer UC and the lease table code, which are the same
            ' keys FillNotesObject writes.
            Me.LoadNotes(OfferUC)

            'custom attributes
            RefreshCustomAttributes()

            initializationDone = True
        End If

    End Sub

    ''' <summary>
    ''' Returns the saved offer's UC. If Validation fails or SaveDealLeasingOffer returns False,
    ''' nothing is assigned, so the Long result stays at its default of 0.
    ''' </summary>
    Function SaveOfferInfo(ByVal OfferUC As Long, ByVal DealLeasingUC As Long, ByVal mpropUC As Long) As Long

        With mDealLeasingOfferInfo

            ' offeruc is set from the argument first because the entered-or-modified choice below
            ' tests it.
            Me.offeruc = OfferUC
            .DealLeasingOfferUC = OfferUC
            .DealLeasingOfferAnnualEscalation = Me.txtAnnualEscalation.Value
            .DealLeasingOfferAnnualEscalationPct = Me.txtAnnualEscalationPercent.Value
            .DealLeasingOfferAnnual = Me.txtAnnualRent.Value
            .DealLeasingOfferDepositRequired = Me.txtDepositRequired.Value
            ' Each date mirrors FillOfferForm: an empty box is stored as "", otherwise Value & ""
            ' turns the date into a string.
            .DealLeasingOfferEndDate = IIf(Me.txtEndDate.Text <> "", Me.txtEndDate.Value & "", "")
            .DealLeasingOfferPriceMonthly = Me.txtMonthlyRent.Value

            .DealLeasingOfferLandlordLastPrice = Me.txtMyLastPrice.Value
            .DealLeasingOfferLandlordLastPriceDate = IIf(Me.txtMyLastPriceDate.Text <> "", Me.txtMyLastPriceDate.Value & "", "")
            ' Square feet comes from Text, while the other numeric boxes use Value.
            .DealLeasingOfferSqFeet = Me.txtNumSqFt.Text

            .DealLeasingOfferStartDate = IIf(Me.txtStartDate.Text <> "", Me.txtStartDate.Value & "", "")
            .DealLeasingOfferTenantLastPrice = Me.txtTenantLastPrice.Value
            .DealLeasingOfferTenantLastPriceDate = IIf(Me.txtTenantLastPriceDate.Text <> "", Me.txtTenantLastPriceDate.Value & "", "")
            .DealLeasingOfferAnnualPSF = Me.txtAnnualRentPerSqFt.Value

            'These fields should not be translated into code since code is what you're storing
            .DealLeasingOfferOnBehalfOfUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbTenant)
            .DealLeasingOfferBrokerUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBroker)
            .DealLeasingOfferCoBrokerUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCoBroker)

            .DealLeasingOfferWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID

            .DealLeasingOfferDealLeasingUC_FK = DealLeasingUC

            ' For a new offer (UC 0) only the entered stamp and user are set. For an existing
            ' offer the modified stamp is set, and the modified user is written again.
            If Me.offeruc = 0 Then
                .DealLeasingOfferDateTimeEntered = Now()
                .DealLeasingOfferWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            Else
                .DealLeasingOfferDateTimeModified = Now()
                .DealLeasingOfferWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            End If
            'custom attributes
            FillCustomAttributeCollectionObject()
        End With
        ' Validation runs only after the object is filled. If it fails, the object keeps the form
        ' values but nothing is saved.
        If Validation() Then
            If objDealLeasingOffer.SaveDealLeasingOffer(mDealLeasingOfferInfo) Then

                'Documents
                Me.OfferDocControl.UniqueCode = mDealLeasingOfferInfo.DealLeasingOfferUC

                'Commisions
                Me.CommishControl.RecordUniqueCode = mDealLeasingOfferInfo.DealLeasingOfferUC

                'If saving is true, return the ID so it can be used at a later time
                SaveOfferInfo = mDealLeasingOfferInfo.DealLeasingOfferUC

                'set viewstate leasing uc
                Me.offeruc = mDealLeasingOfferInfo.DealLeasingOfferUC

                'Save Property Contacts
                SavePropertyContacts(mpropUC)

            End If
        End If


    End Function

    ''' <summary>
    ''' offeruc is reset first, so the history and notes loads below run for UC 0.
    ''' </summary>
    Private Sub Clearfields()

        offeruc = 0

        Me.txtAnnualEscalation.Text = ""
        Me.txtAnnualEscalationPercent.Text = ""
        Me.txtAnnualRent.Text = ""
        Me.txtDepositRequired.Text = ""
        ' The four date boxes default to today's date in M/d/yyyy format, not to blank.
        txtStartDate.Text = FenriLio.Functions.Dates.GetDate("M/d/yyyy")
        txtEndDate.Text = FenriLio.Functions.Dates.GetDate("M/d/yyyy")
        Me.txtTenantLastPriceDate.Text = FenriLio.Functions.Dates.GetDate("M/d/yyyy")
        Me.txtMyLastPriceDate.Text = FenriLio.Functions.Dates.GetDate("M/d/yyyy")
        Me.txtMonthlyRent.Text = ""
        Me.txtNumSqFt.Text = ""

        Me.txtMyLastPrice.Text = ""
        Me.txtNotes.Text = ""
        Me.txtMyLastPrice.Text = ""
        Me.txtTenantLastPrice.Text = ""
        Me.txtDepositRequired.Text = ""
        Me.txtAnnualRentPerSqFt.Text = ""

        ' Clearing the selection and the text together leaves no old tenant or co-broker showing.
        Me.cmbTenant.SelectedIndex = -1
        Me.cmbTenant.Enabled = True

        Me.cmbCoBroker.Enabled = True

        Me.cmbTenant.Text = ""
        Me.cmbCoBroker.Text = ""

        Me.cmbCoBroker.SelectedIndex = -1
        cmdTenant.Visible = False

        lblTenant.Visible = True

        'tab
        Me.loadHistory(Me.offeruc)

        'notes
        Me.LoadNotes(Me.offeruc)

        'custom attributes
        RefreshCustomAttributes()
        ' Sets the flag that FillOfferForm cleared, since the new-offer branch there never sets it
        ' itself.
        Me.initializationDone = True
    End Sub

    ''' <summary>
    ''' Clears the edit box and NoteUC so the next save does not overwrite a previously selected
    ''' note.
    ''' </summary>
    Public Sub LoadNotes(ByVal offerUC As Integer)

        Me.txtNotes.Text = ""
        Me.NoteUC = 0
        Dim strSql As String

        ' The handlers depend on the column order and aliases. The delete handler reads column 2
        ' (NoteUC) and column 5 (NoteRecordUC_FK) by index, and the click handlers read "Hidden"
        ' and "Hidden1" by name. Note is selected twice so its full text is also available as
        ' Hidden1. Rows are newest first.
        strSql = " SELECT ABookFileAS as [User], " & _
                 " NoteDateTimeEntered as [Date/Time Entered], " & _
                 " NoteUC as [Hidden], " & _
                 " Note as Note, " & _
                 " Note as [Hidden1], " & _
                 " NoteRecordUC_FK as [Hidden2] " & _
                 " FROM (tblNotes " & _
                 " INNER JOIN tblUserSecurity ON tblNotes.NoteWhoEnteredUserLogin_FK=tblUserSecurity.UserID)" & _
                 " INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK=tblAddressBook.ABookUniqueCode " & _
                 " WHERE NoteTableUC_FK = " & Enums.eTables.eLeaseTable & _
                 " AND NoteRecordUC_FK = " & offerUC & _
                 " ORDER BY NoteDateTimeEntered DESC "

        TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.GridEXTransNotes, strSql, True, True, True, False, True, False, False, False, False)

        Me.GridEXTransNotes.RootTable.Columns("User").Width = 25
        ' "g" is the general date and short time format.
        Me.GridEXTransNotes.RootTable.Columns("Date/Time Entered").FormatString = "g"
        Me.GridEXTransNotes.RootTable.Columns("Date/Time Entered").Width = 100
    End Sub

    ''' <summary>
    ''' History rows are matched only by offer UC and are returned in no set order.
    ''' </summary>
    Sub loadHistory(ByVal offerUC As Integer)

        Dim query As String = "SELECT OfferHistoryFieldDisplayName as [Field Name]," & _
        " OfferHistoryFromValue as [From Value]," & _
        " OfferHistoryToValue as [To Value]," & _
        " OfferHistoryWhoModified as [Who Modified]," & _
        " OfferHistoryDateTimeModified as [When Modified]" & _
        " FROM tblOfferHistory" & _
        " WHERE OfferHistoryDealLeasingOfferUC_FK = " & offerUC
        ' The table returned by the fill is kept in dtHistory.
        Me.dtHistory = TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexOfferHistory, query, True, True, True, False, True, False, False, False, False)

        Me.gexOfferHistory.RootTable.Columns(0).Width = 150
    End Sub

    ''' <summary>
    ''' Labels are reset first, and at most one of them is renamed "My Last Price": type 2 renames
    ''' the landlord label and type 3 the tenant label.
    ''' </summary>
    Private Sub HideOrShowBrokerCoBroker()

        'Offer/Sub Offer
        Me.lblLandlordLastPrice.Text = "Landlord Last Price"
        Me.lblTenantLastPrice.Text = "Tenant Last Price"
        Select Case Val(mIAmAType)
            Case 2
                Me.lblLandlordLastPrice.Text = "My Last Price"
            Case 3
                Me.lblTenantLastPrice.Text = "My Last Price"
        End Select

        ' The co-broker row is shown only for type 4.
        If Val(mIAmAType) = 4 Then
            MakeCoBrokerVisible(True)
        Else
            MakeCoBrokerVisible(False)
        End If

        ' For type 1, the broker row shows when the direct-or-broker code is 3 or 4. For any other
        ' type it shows only for code 2. Example: type 1 with code 3 shows the broker row and
        ' hides the co-broker row.
        If Val(mIAmAType) = 1 Then
            If Val(mIAmDirectOrBroker) = 4 Or Val(mIAmDirectOrBroker) = 3 Then
                MakeBrokerVisible(True)
            Else
                MakeBrokerVisible(False)
            End If
        Else
            If Val(mIAmDirectOrBroker) = 2 Then
                MakeBrokerVisible(True)
            Else
                MakeBrokerVisible(False)
            End If
        End If

    End Sub

    Private Sub MakeBrokerVisible(ByVal visible As Boolean)
        Me.cmbBroker.Visible = visible
        Me.cmdBroker.Visible = visible
        Me.lblBroker.Visible = visible
        Me.cmdFaxBroker.Visible = visible
        Me.cmdEmailBroker.Visible = visible

        ' Once the row is shown, an empty combo swaps the broker button for its plain label, so
        ' the button appears only when there is a contact to open.
        If visible Then

            If cmbBroker.Text = "" Then

                cmdBroker.Visible = False

                lblBroker.Visible = True

            Else
                cmdBroker.Visible = True

                lblBroker.Visible = False

            End If
        End If

    End Sub

    Private Sub MakeCoBrokerVisible(ByVal visible As Boolean)
        Me.cmbCoBroker.Visible = visible
        Me.cmdCoBroker.Visible = visible
        Me.lblCoBroker.Visible = visible
        Me.cmdFaxCoBroker.Visible = visible
        Me.cmdEmailCoBroker.Visible = visible

        ' Same button-or-label swap as the broker row, applied to the co-broker row.
        If visible Then
            If cmbCoBroker.Text = "" Then

                cmdCoBroker.Visible = False

                lblCoBroker.Visible = True

            Else
                cmdCoBroker.Visible = True

                lblCoBroker.Visible = False

            End If
        End If
    End Sub

    Private Sub cmdOfferNoteSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOfferNoteSave.Click

        Dim objNamesAndNumbers As New SRBusinessLogic.SRBLNotes
        Dim mNotesInfo As New ZallaLix.clsNotes

        ' A note needs a stored offer UC as its record key, so saving is refused while the offer
        ' is still unsaved (UC 0).
        If Me.offeruc = 0 Then

            TalneVio.Global.MsgBoxes.StandardWarning("You must save your offer before saving a note.", "TalneVio")
            Exit Sub

        End If

        mNotesInfo = FillNotesObject(Me.offeruc)

        objNamesAndNumbers.SaveNote(mNotesInfo, FenriLio.PublicVariables.CurrentUserID)

        ' NoteUC is read back from the note object after SaveNote, and after the reload it is used
        ' to reselect the saved note in the grid.
        Me.NoteUC = mNotesInfo.NoteUC


        Me.LoadNotes(Me.offeruc)
        TalneVio.Global.Functions.GridEx.SetGridExSelection(Me.GridEXTransNotes, "Hidden", Me.NoteUC)
    End Sub

    Private Sub cmdOfferNoteNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOfferNoteNew.Click
        Me.txtNotes.Text = ""
        ' Resetting NoteUC makes the next save build its note from UC 0 instead of the note last
        ' selected.
        Me.NoteUC = 0
        Me.txtNotes.Enabled = True
        Me.txtNotes.Focus()

    End Sub

    Private Sub cmdOfferNoteDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOfferNoteDelete.Click
        Dim objNotes As New SRBusinessLogic.SRBLNotes
        Dim objDeal As New SRBusinessLogic.SRBLDeal
        Dim question As MsgBoxResult = TalneVio.Global.MsgBoxes.StandardQuestion("Are you sure you want to delete this note?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TalneVio")
        If question = MsgBoxResult.Yes Then

            ' The offer UC is read from the selected row before the delete, because LoadNotes
            ' needs it afterwards to refill the grid.
            Dim noteOfferUC As Long = CLng(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.GridEXTransNotes, 5, True, True))

            objNotes.DeleteNote(CLng(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.GridEXTransNotes, 2, True, True)))

            Me.txtNotes.Text = ""

            Me.LoadNotes(noteOfferUC)

            Me.NoteUC = 0

        End If
    End Sub

    Private Sub GridEXTransNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXTransNotes.Click
        'ClickLogic
        Me.txtNotes.Text = ""

        ' Selecting a row loads its full text from Hidden1 into the edit box. If Hidden or Hidden1
        ' is empty, the box stays blank and NoteUC keeps its previous value.
        If Me.GridEXTransNotes.RowCount > 0 Then
            If Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden").Text <> "" Then
                If Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text <> "" Then
                    Me.txtNotes.Text = Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text
                    Me.NoteUC = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.GridEXTransNotes, "Hidden", True, True)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same row-to-edit-box logic as the click handler, but the edit box is cleared only when the
    ''' grid has rows.
    ''' </summary>
    Private Sub GridEXTransNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXTransNotes.SelectionChanged
        If Me.GridEXTransNotes.RowCount > 0 Then
            Me.txtNotes.Text = ""
            If Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden").Text <> "" Then
                If Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text <> "" Then
                    Me.txtNotes.Text = Me.GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text
                    Me.NoteUC = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.GridEXTransNotes, "Hidden", True, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the note save button, this does not check for a zero offer UC; the caller supplies
    ''' the UC to attach the note to.
    ''' </summary>
    Public Sub SaveLeaseNotes(ByVal offerUC As Long)

        Dim objNamesAndNumbers As New SRBusinessLogic.SRBLNotes

        Dim mNotesInfo As New ZallaLix.clsNotes

        mNotesInfo = FillNotesObject(offerUC)

        objNamesAndNumbers.SaveNote(mNotesInfo, FenriLio.PublicVariables.CurrentUserID)

        Me.NoteUC = mNotesInfo.NoteUC

        'Refill
        Me.LoadNotes(offerUC)
        TalneVio.Global.Functions.GridEx.SetGridExSelection(Me.GridEXTransNotes, "Hidden", Me.NoteUC)
    End Sub

    ''' <summary>
    ''' The stored note for the current NoteUC is fetched first, so an edit keeps that note's other
    ''' fields. Then the text and the lease-table and offer keys are written over it.
    ''' </summary>
    Private Function FillNotesObject(ByVal offeruc As Long) As ZallaLix.clsNotes
        Dim objNamesAndNumbers As New SRBusinessLogic.SRBLNotes

        Dim mNotesInfo As New ZallaLix.clsNotes

        mNotesInfo.NoteUC = Me.NoteUC

        'Always Retrieve notes first
        mNotesInfo = objNamesAndNumbers.GetNote(Me.NoteUC)

        'Fill data
        mNotesInfo.Note = Me.txtNotes.Text

        mNotesInfo.NoteRecordUC_FK = offeruc

        mNotesInfo.NoteTableUC_FK = Enums.eTables.eLeaseTable

        Return mNotesInfo
    End Function

    ''' <summary>
    ''' A disabled tenant combo blocks opening the contact, and nothing happens when no tenant is
    ''' selected.
    ''' </summary>
    Private Sub cmdTenant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTenant.Click

        If Not Me.cmbTenant.Enabled Then

            Exit Sub

        End If

        Dim contact As ContactForm

        If Me.cmbTenant.SelectedItem IsNot Nothing Then

            Dim conUC As Integer = CInt(Me.cmbTenant.SelectedItem.Value)

            ' If a contact form for this UC is already open, the form held in contact is restored
            ' if minimized and brought forward. Otherwise a new form is opened for editing and
            ' registered with the main form.
            If TalneVioApp.MainForm.CheckIfOpen(conUC, contact, "ContactForm") = True Then

                If contact.WindowState = FormWindowState.Minimized Then
                    contact.WindowState = FormWindowState.Normal
                End If
                contact.BringToFront()
                contact.Show()

            Else

                contact = New ContactForm

                contact.Edit(Nothing, conUC, False, "", "", "")

                TalneVioApp.MainForm.AddToArray(contact)

            End If

        End If

    End Sub
End Class
