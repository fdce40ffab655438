' Hosts the editing panel for one bid on a brokerage deal. OpenForBid fills the contact and status
' combos, loads the bid (or blanks the form when the key is 0) and keeps a reference to the owning
' TransactionForm. FillBidForm copies a clsDealBrokerageBid record into the controls and then
' reloads notes, history and custom attributes; SaveBidData reverses that path, copying the
' controls back into the same record and saving it. The field mUniqueCode is the shared key that
' notes, history, documents, commissions and the select and delete calls all use. The
' initializationDone flag keeps change events quiet until loading finishes, and edits reach the
' host through the TransBidDetailControlData_Changed and TransBidReceived_Changed events.
Imports FenriLio
Imports FenriLio.Enums
Imports TalneVio.[Global]
Imports TalneVio.[Global].Functions
Imports RalneTo.RalneTo
Imports ZallaLix.ZallaLix
Imports SRBusinessLogic.SRBusinessLogic.Transaction
Imports ZallaLix
Imports Janus.Windows.GridEX
Partial Public Class TransBidDetailsControl
    Inherits System.Windows.Forms.UserControl

#Region "Local Variable Definitions"
    ''' <summary>
    ''' Key of the bid being edited; 0 means the bid has not been saved. Notes, history, select,
    ''' unselect and delete all read it, and SaveBidData replaces it with the key returned by the
    ''' save.
    ''' </summary>
    Private mUniqueCode As Integer
    ''' <summary>
    ''' Key of the specific brokerage deal the bid belongs to. It is written into the bid's deal
    ''' foreign key on save and converted to the general deal for the commission rights check and
    ''' the e-mail options.
    ''' </summary>
    Private BrokerageUC As Long
    ''' <summary>
    ''' Key of the note shown in txtNotes; 0 makes the next note save create a new note instead of
    ''' updating an existing one.
    ''' </summary>
    Private NoteUC As Long
    ''' <summary>
    ''' Party type read by HideOrShowBidderBroker; together with mIamaDirectOrBroker it decides
    ''' which contact rows are visible.
    ''' </summary>
    Private mIamAType As Integer
    Private mIamaDirectOrBroker As Integer
    ''' <summary>
    ''' Stays False while FillBidForm or ClearFields populate the controls, so the ValueChanged
    ''' handlers don't report loading as a user edit.
    ''' </summary>
    Private initializationDone As Boolean
    Private dtBrokers As DataTable
    ''' <summary>
    ''' In-memory bid record. It is replaced on each load, filled from the controls in SaveBidData,
    ''' and also owns the custom attribute collection bound in RefreshCustomAttributes.
    ''' </summary>
    Private mDealBrokerageBid As New clsDealBrokerageBid
    Private objDealBrokerageBid As New SRBusinessLogic.SRBLDealBrokerageBid
    Private objABook As SRBusinessLogic.SRBLAddressBook
    ''' <summary>
    ''' Set by OpenForBid. It is the owner of contact forms and is used to refresh the parent's
    ''' contact combos after a quick add, so the Leave handlers depend on OpenForBid having run.
    ''' </summary>
    Private ParentTransactionForm As TalneVio.TransactionForm
#End Region

    ''' <summary>
    ''' Raised whenever the bid price holds text, including while the form is loading.
    ''' </summary>
    Public Event TransBidReceived_Changed(ByVal sender As Object)
    Public Event TransBidNotesSave_Click(ByVal sender As Object)
    ''' <summary>
    ''' Raised only for user edits, once initializationDone is True.
    ''' </summary>
    Public Event TransBidDetailControlData_Changed(ByVal sender As Object)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Entry point for showing a bid. Combos are filled before FillBidForm so the saved status,
    ''' bidder and broker keys can be selected in them. quoteuc is the bid key (0 for a new bid) and
    ''' mspecificuc is the brokerage deal key.
    ''' </summary>
    Public Sub OpenForBid(ByVal quoteuc As Long, ByVal mspecificuc As Long, ByVal transactform As TransactionForm, ByVal iAmAType As Integer, ByVal iAmDirectOrBroker As Integer, ByVal UserIsSalesperson As Boolean)
        PopulateCombos()
        FillBidForm(quoteuc, mspecificuc, iAmAType, iAmDirectOrBroker, UserIsSalesperson)
        ParentTransactionForm = transactform
        Show()
    End Sub

    Public Sub PopulateCombos()
        RefreshAllContactCombos()
    End Sub

    ''' <summary>
    ''' Loads the bid with key pUniqueCode into the controls, or clears them when the key is 0. The
    ''' document and commission sub-controls are pointed at the same key before the branch, so for a
    ''' new bid they start with key 0 until SaveBidData passes them the real one.
    ''' </summary>
    Public Function FillBidForm(ByVal pUniqueCode As Long, ByVal pBrokerageUC As Long, ByVal iAmAType As Integer, ByVal iAmDirectOrBroker As Integer, ByVal UserIsSalesperson As Boolean) As Long
        Dim StrTemp As String
        Dim ContactUC As Long
        Dim mCommissions As New SRBusinessLogic.SRBLCommissions
        Dim bdoesUserUCOwnThisCommission As Boolean

        ' Silences change events until population ends; each branch sets the flag back to True
        ' when it finishes (ClearFields does this for the new-bid branch).
        initializationDone = False

        mUniqueCode = pUniqueCode
        BrokerageUC = pBrokerageUC
        mIamAType = iAmAType
        mIamaDirectOrBroker = iAmDirectOrBroker

        BidDocControl.SetupNewControl(eTables.eBidTable, pUniqueCode, FenriLio.Enums.eDocumentTypes.eDocument, "Bid")
        BidDocControl.RefreshGridEx()

        'does the user have access to see this commission
        bdoesUserUCOwnThisCommission = mCommissions.DoesUserHaveRightToViewThisCommission(FenriLio.PublicVariables.CurrentUserID, Functions.Deals.GetGeneralDealFromSpecificDeal(pBrokerageUC, FenriLio.Enums.eDealTypes.eBrokerageDeal), FenriLio.Enums.eTables.eBidTable, pUniqueCode, CStr(Functions.User.GetUCsForAssortedLists(ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, False, True, True)))
        ' The commission tab (index 5) is shown only when the rights check passes; that check runs
        ' against the general deal behind this brokerage deal. Otherwise the tab is hidden and the
        ' commission control is not filled.
        If bdoesUserUCOwnThisCommission = True Then
            CommishControl.FillCommissionControl(FenriLio.Enums.eTables.eBidTable, pUniqueCode)
            tabBid.TabPages.Item(5).TabVisible = True
        Else
            tabBid.TabPages.Item(5).TabVisible = False
        End If

        If mUniqueCode = 0 Then
            mDealBrokerageBid = New clsDealBrokerageBid
            ClearFields()
        Else
            mDealBrokerageBid = objDealBrokerageBid.GetDealBrokerageBid(pUniqueCode)
            ' Text values are copied as stored. The date fields below go through IsDate, so an
            ' empty or malformed stored value shows as the control's null value instead of raising
            ' a conversion error.
            txtBidPrice.Text = mDealBrokerageBid.DealBrokerageBidPrice
            txtDateBid.Text = mDealBrokerageBid.DealBrokerageBidDate
            txtSellerLastPrice.Text = mDealBrokerageBid.DealBrokerageBidSellerLastPrice
            If IsDate(mDealBrokerageBid.DealBrokerageBidSellerLastPriceDate) = True Then
                txtDateSellerLast.BindableValue = CDate(mDealBrokerageBid.DealBrokerageBidSellerLastPriceDate)
            Else
                txtDateSellerLast.BindableValue = txtDateSellerLast.NullValue
            End If
            txtBidBuyerLastPrice.Text = mDealBrokerageBid.DealBrokerageBidBuyerLastPrice
            If IsDate(mDealBrokerageBid.DealBrokerageBidBuyerLastPriceDate) = True Then
                txtDateBuyerBidLastDate.BindableValue = CDate(mDealBrokerageBid.DealBrokerageBidBuyerLastPriceDate)
            Else
                txtDateBuyerBidLastDate.BindableValue = txtDateBuyerBidLastDate.NullValue
            End If

            txtBidInitialDeposit.Text = mDealBrokerageBid.DealBrokerageBidInitialDeposit
            txtBidSecondDeposit.Text = mDealBrokerageBid.DealBrokerageBidSecondDeposit
            txtBidDueDiligencePeriod.Text = mDealBrokerageBid.DealBrokerageBidDueDiligencePeriod

            If IsDate(mDealBrokerageBid.DealBrokerageBidClosingDate) = True Then
                txtDateClosing.BindableValue = CDate(mDealBrokerageBid.DealBrokerageBidClosingDate)
            Else
                txtDateClosing.BindableValue = txtDateClosing.NullValue
            End If

            txtBidClosingDays.Text = mDealBrokerageBid.DealBrokerageBidClosingDays
            txtBidFees.Text = mDealBrokerageBid.DealBrokerageBidFees

            ' The flag is stored as the string "True" or "False" (see SaveBidData); any other
            ' stored value leaves the box unchecked.
            If mDealBrokerageBid.DealBrokerageBidHasMortgageContingency = "True" Then
                chkMortgageContingency.Checked = True
            Else
                chkMortgageContingency.Checked = False
            End If
            txtBidMortgageContingency.Text = mDealBrokerageBid.DealBrokerageBidMortgageContingency

            ' Selecting by key only works because PopulateCombos already filled these combos.
            Functions.ComboBox.SetComboSelectionValue(cmbBidStatus, mDealBrokerageBid.DealBrokerageBidStatusUC_FK)
            Functions.Contact.SetupUIComboForContact(cmbBidder, mDealBrokerageBid.DealBrokerageBidBidderUC_FK, UserIsSalesperson)
            Functions.Contact.SetupUIComboForContact(cmbBroker, mDealBrokerageBid.DealBrokerageBidBrokerUC_FK, UserIsSalesperson)

            ' Visibility has to be decided after the combos are set, because
            ' HideOrShowBidderBroker reads each combo's text to choose between the link button and
            ' the plain label.
            HideOrShowBidderBroker()

            ' Notes and history are keyed by mUniqueCode, which was set above.
            LoadNotes()
            LoadHistory()
            RefreshCustomAttributes()
            initializationDone = True
        End If

    End Function

    ''' <summary>
    ''' Chooses which contact rows appear, based on mIamAType and mIamaDirectOrBroker. bShowBroker
    ''' controls the bidder combo and its buttons, while bShowBidder controls the broker combo and
    ''' its buttons. Any mIamAType other than 9 to 12 leaves both flags False, so both rows are
    ''' hidden while the group box stays visible.
    ''' </summary>
    Public Sub HideOrShowBidderBroker()
        Dim bShowBroker As Boolean
        Dim bShowBidder As Boolean
        Dim bSpaceBar As Boolean

        'Based on if a sellers are is IAmAtype
        lblBroker.Text = "Broker"
        ' Captions are reset to the plain text first, so a "Bidder's Broker" or "Co-Broker"
        ' caption from an earlier call doesn't carry over when the type changes.
        cmdBroker.Text = "Broker"

        ' 9 = Buyer
        ' 10 = Co-Buyer
        ' 11 = Seller
        ' 12 = Co-Seller

        Select Case mIamAType
            Case 9
                Select Case mIamaDirectOrBroker
                    Case 6
                        bShowBroker = True
                        bShowBidder = True
                        lblBroker.Text = "Bidder's Broker"
                        cmdBroker.Text = "Bidder's Broker"
                    Case 5
                        bShowBroker = False
                        bShowBidder = False
                        bSpaceBar = True
                    Case Else
                        bShowBroker = True
                        bShowBidder = False
                End Select
            ' For type 11, value 1 hides the whole group and value 7 shows only the broker combo
            ' (through bShowBidder); every other value leaves both flags False.
            Case 11
                Select Case mIamaDirectOrBroker
                    Case 1
                        bShowBroker = False
                        bShowBidder = False
                        bSpaceBar = True
                    Case 7
                        bShowBroker = False
                        bShowBidder = True
                    Case 2, 3, 4, 5, 6

                End Select
            Case 10
                Select Case mIamaDirectOrBroker
                    Case 6
                        bShowBroker = True
                        bShowBidder = True
                        lblBroker.Text = "Co-Broker"
                        cmdBroker.Text = "Co-Broker"
                    Case 5
                        bShowBroker = False
                        bShowBidder = False
                        bSpaceBar = True
                    Case Else
                        bShowBroker = True
                        bShowBidder = True
                        lblBroker.Text = "Co-Broker"
                        cmdBroker.Text = "Co-Broker"
                End Select
            ' For type 12, values 2 and 7 show both rows; value 1 and all other values show only
            ' the bidder combo.
            Case 12
                Select Case mIamaDirectOrBroker
                    Case 1
                        bShowBroker = True
                        bShowBidder = False
                    Case 2, 7
                        bShowBroker = True
                        bShowBidder = True
                    Case Else
                        bShowBroker = True
                        bShowBidder = False
                End Select
        End Select

        ' When the group is hidden, the tab strip moves up from 64 to 10 to take its space.
        If bSpaceBar = True Then
            grpBidderInfo.Visible = False
            tabBid.Top = 10
        Else
            grpBidderInfo.Visible = True
            tabBid.Top = 64
        End If

        ' A visible row shows the link button when a contact is chosen and the plain label when
        ' the combo is empty, the same rule the Click and TextChanged handlers apply.
        If bShowBroker = True Then
            cmbBidder.Visible = True
            cmdFaxBidder.Visible = True
            cmdEmailBidder.Visible = True
            If cmbBidder.Text = "" Then
                cmdBidder.Visible = False
                lblBidder.Visible = True
            Else
                cmdBidder.Visible = True
                lblBidder.Visible = False
            End If
        Else
            ' A hidden row also has its combo text cleared.
            cmbBidder.Text = ""
            cmbBidder.Visible = False
            cmdBidder.Visible = False
            lblBidder.Visible = False
            cmdFaxBidder.Visible = False
            cmdEmailBidder.Visible = False
        End If

        If bShowBidder = True Then
            cmbBroker.Visible = True
            cmdFaxBroker.Visible = True
            cmdEmailBroker.Visible = True
            If cmbBroker.Text = "" Then
                cmdBroker.Visible = False
                lblBroker.Visible = True
            Else
                cmdBroker.Visible = True
                lblBroker.Visible = False
            End If
        Else
            cmbBroker.Text = ""
            cmbBroker.Visible = False
            cmdBroker.Visible = False
            lblBroker.Visible = False
            cmdFaxBroker.Visible = False
            cmdEmailBroker.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Fills the history grid with the field-level change log for the current bid. The column
    ''' aliases become the grid captions, and with mUniqueCode 0 the query asks for rows with key 0.
    ''' </summary>
    Public Sub LoadHistory()
        Dim mSql As String

        mSql = "SELECT BidHistoryFieldDisplayName as [Field Name], " & _
        "BidHistoryFromValue as [From Value], " & _
        "BidHistoryToValue as [To Value], " & _
        "BidHistoryWhoModified as [Who Modified], " & _
        "BidHistoryDateTimeModified as [When Modified] FROM tblBidHistory WHERE BidHistoryDealFinancingBidUC_FK = " & mUniqueCode

        Call Functions.GridEx.FillGridExWithSql(gexBidHistory, mSql, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Resets every control to a blank new bid and sets mUniqueCode to 0. It then reloads notes,
    ''' history and custom attributes for that key and re-enables change events. Both contact combos
    ''' are re-enabled, so a new bid isn't left read-only because of a previous one.
    ''' </summary>
    Public Sub ClearFields()
        mUniqueCode = 0
        txtBidPrice.Text = ""
        ' The bid date defaults to today; every other date goes to its null value.
        txtDateBid.Text = Today.Date
        txtSellerLastPrice.Text = ""
        txtDateSellerLast.BindableValue = txtDateSellerLast.NullValue
        txtBidBuyerLastPrice.Text = ""
        txtDateBuyerBidLastDate.BindableValue = txtDateBuyerBidLastDate.NullValue
        cmbBidStatus.Text = ""
        cmbBidStatus.SelectedIndex = -1
        txtBidInitialDeposit.Text = ""
        txtBidSecondDeposit.Text = ""
        txtBidDueDiligencePeriod.Text = ""
        txtDateClosing.BindableValue = txtDateClosing.NullValue
        txtBidClosingDays.Text = ""
        txtBidFees.Text = ""
        chkMortgageContingency.Checked = False
        txtBidMortgageContingency.Text = ""
        cmbBidder.Text = ""
        cmbBidder.SelectedIndex = -1
        cmbBroker.Text = ""
        cmbBroker.SelectedIndex = -1
        'Make combos enabled
        cmbBidder.Enabled = True
        cmbBroker.Enabled = True
        cmbBidStatus.Text = ""

        HideOrShowBidderBroker()
        LoadHistory()
        LoadNotes()
        RefreshCustomAttributes()
        initializationDone = True
    End Sub

    ''' <summary>
    ''' Copies the controls into mDealBrokerageBid and saves it. It returns the saved bid key on
    ''' success; if the save returns False or an exception is caught, the function returns 0. UC
    ''' decides whether the current user is recorded as creator (0) or as modifier. mPropUC is the
    ''' property whose related contacts receive the bidder and broker.
    ''' </summary>
    Public Function SaveBidData(ByVal UC As Long, ByVal mPropUC As Long) As Long
        Dim sdate As String
        Try
            ' The bid price and the buyer's last price fill each other when one is empty, the same
            ' rule the LostFocus handlers apply. For example, a bid of 500000 with an empty last
            ' price saves 500000 in both.
            If txtBidBuyerLastPrice.Text = "" Then txtBidBuyerLastPrice.Value = txtBidPrice.Value
            If txtBidPrice.Text = "" Then txtBidPrice.Value = txtBidBuyerLastPrice.Value
            ' An empty buyer's last bid date takes the bid date, or stays empty if the bid date is
            ' not a valid date.
            If txtDateBuyerBidLastDate.Text = "" Then
                sdate = txtDateBid.Text
                If IsDate(sdate) Then
                    txtDateBuyerBidLastDate.BindableValue = CDate(sdate)
                Else
                    txtDateBuyerBidLastDate.Text = ""
                End If
            End If


            'save the buyer's bid
            mDealBrokerageBid.DealBrokerageBidDealBrokerageUC_FK = BrokerageUC
            mDealBrokerageBid.DealBrokerageBidPrice = txtBidPrice.Text
            mDealBrokerageBid.DealBrokerageBidDate = txtDateBid.Text
            mDealBrokerageBid.DealBrokerageBidSellerLastPrice = txtSellerLastPrice.Text
            ' IIf evaluates both branches. Appending "" turns the control value into a string, and
            ' an empty control stores an empty string.
            mDealBrokerageBid.DealBrokerageBidSellerLastPriceDate = IIf(txtDateSellerLast.Text <> "", txtDateSellerLast.Value & "", "")
            mDealBrokerageBid.DealBrokerageBidBuyerLastPrice = txtBidBuyerLastPrice.Text
            mDealBrokerageBid.DealBrokerageBidBuyerLastPriceDate = txtDateBuyerBidLastDate.Text
            mDealBrokerageBid.DealBrokerageBidInitialDeposit = txtBidInitialDeposit.Text
            mDealBrokerageBid.DealBrokerageBidSecondDeposit = txtBidSecondDeposit.Text
            mDealBrokerageBid.DealBrokerageBidDueDiligencePeriod = txtBidDueDiligencePeriod.Text
            mDealBrokerageBid.DealBrokerageBidClosingDate = txtDateClosing.Text
            mDealBrokerageBid.DealBrokerageBidClosingDays = txtBidClosingDays.Text
            ' Fees come from the control's numeric Value rather than its display text.
            mDealBrokerageBid.DealBrokerageBidFees = CStr(txtBidFees.Value)
            mDealBrokerageBid.DealBrokerageBidMortgageContingency = txtBidMortgageContingency.Text

            If chkMortgageContingency.Checked = True Then
                mDealBrokerageBid.DealBrokerageBidHasMortgageContingency = "True"
            Else
                mDealBrokerageBid.DealBrokerageBidHasMortgageContingency = "False"
            End If

            mDealBrokerageBid.DealBrokerageBidBidderUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbBidder)
            mDealBrokerageBid.DealBrokerageBidBrokerUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbBroker)
            mDealBrokerageBid.DealBrokerageBidStatusUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbBidStatus)

            ' The UC argument, not mUniqueCode, decides between creator and modifier.
            If UC = 0 Then
                mDealBrokerageBid.DealBrokerageBidWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            Else
                mDealBrokerageBid.DealBrokerageBidWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
            End If
            ' Custom attribute edits have to be pushed into the record's collection before the
            ' save, or they are not saved with it.
            FillCustomAttributeCollectionObject()
            ' On success the new key goes to the document control, the commission control and
            ' mUniqueCode, so later attachments, commissions, notes and history refer to the saved
            ' bid. Property contacts are added only after a successful save.
            If objDealBrokerageBid.SaveDealBrokerageBid(mDealBrokerageBid) = True Then
                BidDocControl.UniqueCode = mDealBrokerageBid.DealBrokerageBidUC
                CommishControl.RecordUniqueCode = mDealBrokerageBid.DealBrokerageBidUC
                mUniqueCode = mDealBrokerageBid.DealBrokerageBidUC
                SaveBidData = mDealBrokerageBid.DealBrokerageBidUC
                Call SavePropertyContacts(mPropUC)
            End If

            ' Notes and history are reloaded whether or not SaveDealBrokerageBid returned True; an
            ' exception skips these two calls.
            LoadNotes()
            LoadHistory()

        Catch ex As SRBusinessLogic.SRBLExceptionMissingBidInfo
            ' The business layer raises this exception when the bid lacks its required
            ' information; it is shown as a missing-info prompt instead of going to the generic
            ' error handler.
            Call MsgBoxes.StandardMissingInfo("You must enter a Broker, Bidder or Bid Amount to save the bid.")
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        End Try

    End Function

    ''' <summary>
    ''' Acts on the bid currently loaded in mUniqueCode.
    ''' </summary>
    Public Sub DeleteBidFake(ByVal quoteuc As Long)
        objDealBrokerageBid.DeleteDealBrokerageBidFake(mUniqueCode)
    End Sub

    Public Sub SelectBid(ByVal quoteuc As Long)
        objDealBrokerageBid.SelectDealBrokerageBid(mUniqueCode)
    End Sub

    Public Sub UnSelectBid(ByVal quoteuc As Long)
        objDealBrokerageBid.UnSelectDealBrokerageBid(mUniqueCode)
    End Sub

    ''' <summary>
    ''' Opens the selected bidder's contact record. A disabled combo marks a restricted contact, and
    ''' Val turns a missing selection into 0, which opens nothing.
    ''' </summary>
    Private Sub cmdBidder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBidder.Click
        'Don't show the form if it's read only...
        If cmbBidder.Enabled = False Then Exit Sub
        Dim ContactUC As Long

        ContactUC = Val(Functions.ComboBox.GetComboSelectionValue(cmbBidder))

        If ContactUC <> 0 Then
            ContactForm.ShowContactForm(ContactUC, 0, ParentTransactionForm)
        End If
    End Sub

    Private Sub cmdBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBroker.Click
        'Don't show the form if it's read only...
        If cmbBroker.Enabled = False Then Exit Sub

        Dim ContactUC As Long

        ContactUC = Val(Functions.ComboBox.GetComboSelectionValue(cmbBroker))

        If ContactUC <> 0 Then
            ContactForm.ShowContactForm(ContactUC, 0, ParentTransactionForm)
        End If
    End Sub

    ''' <summary>
    ''' Text typed into the broker combo that matches no list item is quick-added as a new
    ''' individual contact. Both the parent's combos and this control's combos are refreshed before
    ''' the new key is selected, because the key is not in the list until the refresh.
    ''' </summary>
    Private Sub cmbBroker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBroker.Leave
        Dim sContact As String
        Dim lNewUC As Long

        If cmbBroker.SelectedItem Is Nothing Then
            sContact = Trim(cmbBroker.Text)
            If sContact <> "" Then
                lNewUC = Functions.Contact.QuickAddContact(sContact, eABookClassTypes.eNone, eABookEntityTypes.eIndividual)
                ParentTransactionForm.RefreshAllContactCombos()
                RefreshAllContactCombos()
                Functions.ComboBox.SetComboSelectionValue(cmbBroker, lNewUC)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same quick-add path as cmbBroker_Leave, applied to the bidder.
    ''' </summary>
    Private Sub cmbBidder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBidder.Leave
        Dim sContact As String
        Dim lNewUC As Long

        If cmbBidder.SelectedItem Is Nothing Then
            sContact = Trim(cmbBidder.Text)
            If sContact <> "" Then
                lNewUC = Functions.Contact.QuickAddContact(sContact, eABookClassTypes.eNone, eABookEntityTypes.eIndividual)
                ParentTransactionForm.RefreshAllContactCombos()
                RefreshAllContactCombos()
                Functions.ComboBox.SetComboSelectionValue(cmbBidder, lNewUC)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens e-mail options for this bid, addressed to the selected broker and tied to the general
    ''' deal behind BrokerageUC. Nothing happens when no broker is selected.
    ''' </summary>
    Private Sub cmdEmailBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEmailBroker.Click
        Dim brokerUC As Long
        Dim dealuc As Long
        'Don't show the form if it's read only...
        If cmbBroker.Enabled = False Then
            Call MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If

        'Make sure we have a buyer selected, otherwise don't do anything...
        If Not cmbBroker.SelectedItem Is Nothing Then

            brokerUC = Functions.ComboBox.GetComboSelectionValue(cmbBroker)
            dealuc = Functions.Deals.GetGeneralDealFromSpecificDeal(BrokerageUC, FenriLio.Enums.eDealTypes.eBrokerageDeal)
            Dim frmOpen As New frmEmailOptions
            frmOpen.openEmailOptions(frmEmailOptions.comingFromForms.eBid, mUniqueCode, brokerUC, 0, "", dealuc, 0, False, 0, "")

        End If
    End Sub

    ''' <summary>
    ''' Prints a fax cover sheet for the selected bidder. The contact is cast to an individual
    ''' record, so a failed cast raises an exception that goes to the error handler. The Finally
    ''' block restores the cursor on every exit, including the early Exit Sub.
    ''' </summary>
    Private Sub cmdFaxBidder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFaxBidder.Click
        Try
            'Don't show the form if it's read only...
            If cmbBidder.Enabled = False Then
                Call MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If
            TalneVioApp.MainForm.SetMouseCursorHourGlass()
            If cmbBidder.SelectedItem Is Nothing = False Then
                Dim mFax As New FaxCoverSheet
                Dim mContact As New SRBusinessLogic.SRBLAddressBook
                Dim mIndv As New clsAddressBookIndividual
                mIndv = CType(mContact.GetContactInfo(CType(cmbBidder.SelectedItem.Value, Integer)), ZallaLix.clsAddressBookIndividual)
                FaxCoverSheet.OpenToPrint(eTables.eBidTable, mIndv)
            End If
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

    ''' <summary>
    ''' Broker counterpart of cmdFaxBidder_Click.
    ''' </summary>
    Private Sub cmdFaxBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFaxBroker.Click
        Try
            'Don't show the form if it's read only...
            If cmbBroker.Enabled = False Then
                Call MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If
            TalneVioApp.MainForm.SetMouseCursorHourGlass()
            If cmbBroker.SelectedItem Is Nothing = False Then
                Dim mFax As New FaxCoverSheet
                Dim mContact As New SRBusinessLogic.SRBLAddressBook
                Dim mIndv As New clsAddressBookIndividual
                mIndv = CType(mContact.GetContactInfo(CType(cmbBroker.SelectedItem.Value, Integer)), ZallaLix.clsAddressBookIndividual)
                FaxCoverSheet.OpenToPrint(eTables.eBidTable, mIndv)
            End If
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

    ''' <summary>
    ''' One handler for all editable controls except the bid price, which has its own handler, and
    ''' the mortgage checkbox, which calls this directly.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles txtDateBid.ValueChanged, _
     txtDateSellerLast.ValueChanged, txtSellerLastPrice.ValueChanged, _
     txtDateBuyerBidLastDate.ValueChanged, txtBidBuyerLastPrice.ValueChanged, _
     txtBidInitialDeposit.ValueChanged, _
     txtBidSecondDeposit.ValueChanged, _
     txtBidDueDiligencePeriod.ValueChanged, _
     txtBidClosingDays.ValueChanged, txtDateClosing.ValueChanged, _
     cmbBidStatus.SelectedIndexChanged, txtBidFees.ValueChanged, _
     txtBidMortgageContingency.ValueChanged, cmbBidder.SelectedIndexChanged, cmbBroker.SelectedIndexChanged, txtNotes.TextChanged, _
      fvCustomAttributes.ChangedItems

        ' Loading sets values while the flag is False, so only user edits reach the host.
        If initializationDone = True Then
            RaiseEvent TransBidDetailControlData_Changed(Me)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the link button and the label in step with the combo text; HideOrShowBidderBroker
    ''' applies the same rule.
    ''' </summary>
    Private Sub cmbBidder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBidder.Click
        If cmbBidder.Text = "" Then
            cmdBidder.Visible = False
            lblBidder.Visible = True
        Else
            cmdBidder.Visible = True
            lblBidder.Visible = False
        End If

    End Sub

    Private Sub cmbBidder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBidder.TextChanged
        If cmbBidder.Text = "" Then
            cmdBidder.Visible = False
            lblBidder.Visible = True
        Else
            cmdBidder.Visible = True
            lblBidder.Visible = False
        End If

    End Sub

    Private Sub cmbBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBroker.Click
        If cmbBroker.Text = "" Then
            cmdBroker.Visible = False
            lblBroker.Visible = True
        Else
            cmdBroker.Visible = True
            lblBroker.Visible = False
        End If
    End Sub

    Private Sub cmbBroker_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBroker.TextChanged
        If cmbBroker.Text = "" Then
            cmdBroker.Visible = False
            lblBroker.Visible = True
        Else
            cmdBroker.Visible = True
            lblBroker.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the notes grid for the current bid and clears the editor, setting NoteUC to 0 so the
    ''' next save starts a new note. Each note is joined to the entering user's address book entry
    ''' to fill the User column, and the newest note comes first.
    ''' </summary>
    Public Sub LoadNotes()
        Dim mSQL As String

        txtNotes.Text = ""
        NoteUC = 0

        ' Column order matters: "Hidden" (the note key) is at index 2 and "Hidden2" (the bid key)
        ' is at index 4. cmdBidNoteDelete_Click reads the note key by index 2, while the selection
        ' handlers read the "Hidden" and "Note" columns by name.
        mSQL = " SELECT ABookFileAS as [User], " & _
        " NoteDateTimeEntered as [Date/Time Entered], " & _
        " NoteUC as [Hidden], " & _
        " Note as Note, " & _
        " NoteRecordUC_FK as [Hidden2] " & _
        " FROM (tblNotes " & _
        " INNER JOIN tblUserSecurity ON tblNotes.NoteWhoEnteredUserLogin_FK=tblUserSecurity.UserID) " & _
        "INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK=tblAddressBook.ABookUniqueCode " & _
        " WHERE NoteTableUC_FK = " & eTables.eBidTable & _
        " AND NoteRecordUC_FK = " & mUniqueCode & _
        " ORDER BY NoteDateTimeEntered DESC "

        Call Functions.GridEx.FillGridExWithSql(GridEXTransNotes, mSQL, True, True, True, False, True, False, False, False, False)
        GridEXTransNotes.RootTable.Columns.Item("User").Width = 25
        ' "g" is the general short date and time format.
        GridEXTransNotes.RootTable.Columns.Item("Date/Time Entered").FormatString = "g"
        GridEXTransNotes.RootTable.Columns.Item("Date/Time Entered").Width = 100
    End Sub

    ''' <summary>
    ''' Copies the selected note into the editor and stores its key, so a save updates that note. A
    ''' row with an empty key or empty text leaves the editor blank.
    ''' </summary>
    Private Sub GridEXTransNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXTransNotes.Click
        txtNotes.Text = ""
        If GridEXTransNotes.RowCount > 0 Then
            If GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Hidden").Text = "" Then Exit Sub
            If GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Note").Text = "" Then Exit Sub
            txtNotes.Text = GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Note").Text
            NoteUC = CType(Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, "Hidden", True, True), Long)
        End If
    End Sub

    ''' <summary>
    ''' Same logic as the Click handler, run whenever the selection changes; here the editor is
    ''' cleared only when the grid has rows.
    ''' </summary>
    Private Sub GridEXTransNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXTransNotes.SelectionChanged
        If GridEXTransNotes.RowCount > 0 Then
            txtNotes.Text = ""
            If GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Hidden").Text = "" Then Exit Sub
            If GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Note").Text = "" Then Exit Sub
            txtNotes.Text = GridEXTransNotes.SelectedItems(0).GetRow.Cells.Item("Note").Text
            NoteUC = CType(Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, "Hidden", True, True), Long)
        End If
    End Sub

    ''' <summary>
    ''' Saves the editor text as a note on this bid, then reloads the grid. A bid with key 0 is
    ''' refused, because the note's record foreign key would have no bid to point to.
    ''' </summary>
    Public Sub SaveBidsNotes()
        Dim mNote As New ZallaLix.clsNotes
        Dim mNoteObj As New SRBusinessLogic.SRBLNotes

        If mUniqueCode = 0 Then
            Call MsgBoxes.StandardWarning("You must save your bid before saving a note.", "TalneVio")
            Exit Sub
        End If

        mNote = FillNotesObject()
        mNoteObj.SaveNote(mNote, FenriLio.PublicVariables.CurrentUserID)
        NoteUC = CType(mNote.NoteUC, Long)
        LoadNotes()
        Functions.GridEx.SetGridExSelection(GridEXTransNotes, "Hidden", NoteUC)
    End Sub

    ''' <summary>
    ''' Builds the note to save. GetNote fetches the record for NoteUC (0 for a new note), then its
    ''' text, table and record key are overwritten from this control.
    ''' </summary>
    Private Function FillNotesObject() As ZallaLix.clsNotes
        Dim mNote As New clsNotes
        Dim mNoteObj As New SRBusinessLogic.SRBLNotes

        mNote.NoteUC = CType(NoteUC, String)
        mNote = mNoteObj.GetNote(NoteUC)
        mNote.Note = txtNotes.Text
        mNote.NoteRecordUC_FK = mUniqueCode
        mNote.NoteTableUC_FK = FenriLio.Enums.eTables.eBidTable

        Return mNote
    End Function

    ''' <summary>
    ''' Adds the bidder and the broker as related contacts of the property, each only when set and
    ''' not already related, so repeated saves don't add duplicates.
    ''' </summary>
    Private Sub SavePropertyContacts(ByVal mpropUC As Long)
        If mDealBrokerageBid.DealBrokerageBidBidderUC_FK <> "" Then
            If objDealBrokerageBid.IsRelatedContactSaved(mpropUC, CLng(mDealBrokerageBid.DealBrokerageBidBidderUC_FK)) = False Then
                AddContactAsPropertyContact(mpropUC, CLng(mDealBrokerageBid.DealBrokerageBidBidderUC_FK))
            End If
        End If
        If mDealBrokerageBid.DealBrokerageBidBrokerUC_FK <> "" Then
            If objDealBrokerageBid.IsRelatedContactSaved(mpropUC, CLng(mDealBrokerageBid.DealBrokerageBidBrokerUC_FK)) = False Then
                AddContactAsPropertyContact(mpropUC, CLng(mDealBrokerageBid.DealBrokerageBidBrokerUC_FK))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Links contact BankUC to property PropertyUC and marks the link as saved.
    ''' </summary>
    Private Sub AddContactAsPropertyContact(ByVal PropertyUC As Long, ByVal BankUC As Long)
        Dim mContactObj As New ZallaLix.clsRelatedContact
        Dim mContact As New ZallaLix.SYSATRARelatedContact("TalneVio LLC", "TalneVio")

        mContactObj.ContactUniqueCode = CType(BankUC, String)
        mContactObj.ContactSaved = True
        mContact.AddPropertyRelatedContact(PropertyUC, mContactObj)

    End Sub

    Private Sub cmdBidNoteSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBidNoteSave.Click
        SaveBidsNotes()
    End Sub

    ''' <summary>
    ''' Starts a new note; NoteUC 0 makes the next save insert instead of update.
    ''' </summary>
    Private Sub cmdBidNoteNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBidNoteNew.Click
        txtNotes.Text = ""
        NoteUC = 0
        txtNotes.Enabled = True
        txtNotes.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected note after confirmation, reading its key from grid column index 2 (the
    ''' "Hidden" column in LoadNotes), then reloads the grid.
    ''' </summary>
    Private Sub cmdBidNoteDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBidNoteDelete.Click
        Dim result As MsgBoxResult
        Dim muc As Long
        Dim mDeal As New SRBusinessLogic.SRBLDeal
        Dim mNotes As New SRBusinessLogic.SRBLNotes

        result = MsgBoxes.StandardQuestion("Are you sure you want to delete this note?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TalneVio")

        If result = MsgBoxResult.Yes Then
            muc = CType(Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, 4, True, True), Long)
            mNotes.DeleteNote(CType(Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, 2, True, True), Long))
            txtNotes.Text = ""
            LoadNotes()
            NoteUC = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills the bidder and broker combos from GetContactsForUser for the current user, and the
    ''' status combo from tblStatus rows of type Bid. A disabled (restricted) contact combo keeps
    ''' its current contents.
    ''' </summary>
    Public Sub RefreshAllContactCombos()
        Dim mContacts As DataTable
        Dim mABook As New SRBusinessLogic.SRBLAddressBook
        Dim strSQL As String

        mContacts = mABook.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")

        If cmbBroker.Enabled Then
            ' Each combo gets its own copy of the table, so the two combos never share one
            ' DataTable instance.
            mContacts = mContacts.Copy
            Call Functions.ComboBox.FillComboboxWithDataTable(cmbBroker, mContacts, True, False)
        End If
        If cmbBidder.Enabled Then
            mContacts = mContacts.Copy
            Call Functions.ComboBox.FillComboboxWithDataTable(cmbBidder, mContacts, True, False)
        End If

        strSQL = "SELECT StatusUC AS VAlue, StatusDescription AS Display FROM tblStatus WHERE(StatusType = 'Bid') ORDER BY StatusDescription"
        Call Functions.ComboBox.FillComboboxWithSql(cmbBidStatus, strSQL, True, False)
    End Sub

    ''' <summary>
    ''' An empty buyer's last price takes the bid price when this field loses focus;
    ''' txtBidBuyerLastPrice_LostFocus does the reverse, and SaveBidData applies the same rule
    ''' again.
    ''' </summary>
    Private Sub txtBidPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBidPrice.LostFocus
        If txtBidBuyerLastPrice.Text = "" Then
            txtBidBuyerLastPrice.Text = txtBidPrice.Text
        End If
    End Sub

    Private Sub txtBidBuyerLastPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBidBuyerLastPrice.LostFocus
        If txtBidPrice.Text = "" Then
            txtBidPrice.Text = txtBidBuyerLastPrice.Text
        End If
    End Sub

    ''' <summary>
    ''' Bidder counterpart of cmdEmailBroker_Click.
    ''' </summary>
    Private Sub cmdEmailBidder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEmailBidder.Click
        Dim bidderUC As Long
        Dim dealuc As Long
        'Don't show the form if it's read only...
        If cmbBidder.Enabled = False Then
            Call MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If

        'Make sure we have a buyer selected, otherwise don't do anything...
        If Not cmbBidder.SelectedItem Is Nothing Then
            bidderUC = Functions.ComboBox.GetComboSelectionValue(cmbBidder)
            dealuc = Functions.Deals.GetGeneralDealFromSpecificDeal(BrokerageUC, FenriLio.Enums.eDealTypes.eBrokerageDeal)
            Dim frmOpen As New frmEmailOptions
            frmOpen.openEmailOptions(frmEmailOptions.comingFromForms.eBid, mUniqueCode, bidderUC, 0, "", dealuc, 0, False, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' The contingency text is editable only while the box is checked; unchecking also clears it,
    ''' which raises that control's own ValueChanged. Activate_Save is called here because the
    ''' checkbox is not in its Handles list.
    ''' </summary>
    Private Sub chkMortgageContingency_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMortgageContingency.CheckedChanged
        Activate_Save(sender, e)
        If chkMortgageContingency.Checked = True Then
            lblMortgageContingency2.Enabled = True
            txtBidMortgageContingency.Enabled = True
        Else
            lblMortgageContingency2.Enabled = False
            txtBidMortgageContingency.Enabled = False
            txtBidMortgageContingency.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reports user edits like Activate_Save does. It also raises TransBidReceived_Changed whenever
    ''' the price is non-empty, even during loading, because that event is not gated by
    ''' initializationDone.
    ''' </summary>
    Private Sub txtBidPrice_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBidPrice.ValueChanged
        If initializationDone = True Then
            RaiseEvent TransBidDetailControlData_Changed(Me)
        End If
        If txtBidPrice.Text <> "" Then
            RaiseEvent TransBidReceived_Changed(Me)
        End If
    End Sub

    ''' <summary>
    ''' Binds the attribute viewer to this bid's key and to the collection held by
    ''' mDealBrokerageBid, so it must run after mDealBrokerageBid is replaced on load or clear.
    ''' </summary>
    Private Sub RefreshCustomAttributes()

        fvCustomAttributes.SetupNewControl(FenriLio.Enums.eTables.eBidTable, _
                                        mUniqueCode, _
                                        Split("", " ", -1, CompareMethod.Binary), _
                                        mDealBrokerageBid.CustomAttributeCollection)

    End Sub

    ''' <summary>
    ''' Pushes the viewer's edited values into the bound collection; SaveBidData calls this just
    ''' before saving.
    ''' </summary>
    Private Sub FillCustomAttributeCollectionObject()
        fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)
    End Sub

End Class
