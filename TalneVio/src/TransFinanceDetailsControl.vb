' Loads, shows and saves one financing quote inside a user control. OpenForQuote first decides
' from the caller's type codes which party combos are visible and filled. It then fills the lookup
' combos and calls FillQuoteForm, which either resets the fields for a new quote (code 0) or
' copies the stored record into the boxes, option buttons and combos. SaveQuoteInfo runs the same
' path backwards, copying the controls into the same mDealFinancingQuoteInfo object and saving it.
' The Show flags set by HideOrShowBankBankerBroker decide which combos a save reads, so that call
' must come before any save. initializationDone is false while fields are being filled and true
' once filling ends.
Imports FenriLio.PublicVariables
Imports FenriLio.Enums
Imports janus.Windows.GridEX
Imports SRBusinessLogic
Imports ZallaLix
Imports ZallaLix.Global.PublicVariables
Imports TalneVio.Global
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.Functions.ComboBox
Imports TalneVio.Global.Functions.Deals
Imports TalneVio.Global.Functions.User
Imports TalneVio.Global.Functions.Misc
Imports TalneVio.Global.Functions.GridEx

Partial Public Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl

#Region " Parameters "
    ' normally passed in when form is opened


#End Region

#Region " Form Handling etc "

    ''' <summary>
    ''' Order matters here: the party combos must be made visible and filled before FillQuoteForm
    ''' selects the stored bank, banker and broker in them.
    ''' </summary>
    Public Sub OpenForQuote(ByVal quoteuc As Long, ByVal mspecificuc As Long, ByVal transactform As TransactionForm, ByVal iAmAType As Integer, ByVal iAmDirectOrBroker As Integer, ByVal UserIsSalesperson As Boolean)
        HideOrShowBankBankerBroker(iAmAType, iAmDirectOrBroker)
        DealFinancingUC = mspecificuc
        PopulateCombos()

        FillQuoteForm(quoteuc, mspecificuc, transactform, iAmAType, iAmDirectOrBroker, UserIsSalesperson)

        Me.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Each lookup combo gets value/display pairs ordered by code, except quote status, which is
    ''' ordered by description and limited to rows whose status type is Quote. Amortization, term,
    ''' options and penalty are later set and read by their Text rather than by value.
    ''' </summary>
    Private Sub PopulateCombos()
        FillComboboxWithSql(cmbTerm, "SELECT TermUC AS Value, Term AS Display From tblTerm " & "ORDER BY TermUC", True, False)
        FillComboboxWithSql(cmbAmortization, "SELECT AmortUC AS Value,  Amort AS Display From tblAmort " & " ORDER BY AmortUC", True, False)
        FillComboboxWithSql(cmbOptions, "SELECT OptionUC AS Value, OptionName AS Display From tblOptions " & " ORDER BY OptionUC", True, False)
        FillComboboxWithSql(cmbPrePaymentPenalty, "SELECT PrePaymentPenaltyUC AS Value, PrePaymentPenalty AS Display From tblPrePaymentPenalty" & " ORDER BY PrePaymentPenaltyUC", True, False)
        FillComboboxWithSql(cmbQuoteStatus, "SELECT StatusUC AS VAlue, StatusDescription AS Display FROM tblStatus WHERE(StatusType = 'Quote') ORDER BY StatusDescription", True, False)
    End Sub

    ''' <summary>
    ''' Fills the bank and banker lists from the current user's address book lists; the two queries
    ''' differ only in one numeric argument. It replaces objABook, and HideOrShowBankBankerBroker
    ''' calls it only when bank and banker are shown.
    ''' </summary>
    Private Sub PopulateContactCombos()
        objABook = New SRBLAddressBook
        Dim foo As DataTable = objABook.GetContactsForUser(IdsForAllContactsLists, CType(CurrentUserContactInfo, clsAddressBook).UniqueCode, AdminSettings.TeamSettings, MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 2, 3, "", "")
        FillComboboxWithDataTable(cmbBank, foo, True, False)

        foo = objABook.GetContactsForUser(IdsForAllContactsLists, CType(CurrentUserContactInfo, clsAddressBook).UniqueCode, AdminSettings.TeamSettings, MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 1, 3, "", "")
        FillComboboxWithDataTable(cmbBanker, foo, True, False)
    End Sub

    ''' <summary>
    ''' Passes the quote code straight to the business layer; no control on the form is changed.
    ''' </summary>
    Public Sub DeleteQuoteFake(ByVal quoteuc As Long)
        objDealFinancingQuote.DeleteDealFinancingQuoteFake(quoteuc)
    End Sub

    Public Sub FillQuoteForm(ByVal quoteuc As Long, ByVal mspecificuc As Long, ByVal transactform As TransactionForm, ByVal iAmAType As Integer, ByVal iAmDirectOrBroker As Integer, ByVal UserIsSalesperson As Boolean)
        Dim objComm As New SRBusinessLogic.SRBLCommissions
        objABook = New SRBLAddressBook
        ' Kept false for the whole load and set back to true at the end, on both the new and the
        ' existing quote paths.
        initializationDone = False
        ' Points the documents grid at this quote before the record loads; for a new quote the
        ' code stays 0 until SaveQuoteInfo sets UniqueCode.
        DocQuotesControl.SetupNewControl(eTables.eQuoteTable, quoteuc, eDocumentTypes.eDocument, "Quote")
        DocQuotesControl.RefreshGridEx()

        ' The commission tab is filled and shown only if the user may view the commission tied to
        ' this quote and to the general deal behind the specific deal. Otherwise the tab is hidden
        ' and left unfilled.
        If objComm.DoesUserHaveRightToViewThisCommission(CurrentUserID, GetGeneralDealFromSpecificDeal(mspecificuc, 1), CInt(eTables.eQuoteTable), CInt(quoteuc), GetUCsForAssortedLists(CType(CurrentUserContactInfo, clsAddressBook).UniqueCode, False, True, True)) Then
            CommishControl.FillCommissionControl(eTables.eQuoteTable, CInt(quoteuc))
            tabQuotes.TabPages(7).TabVisible = True
        Else
            tabQuotes.TabPages(7).TabVisible = False
        End If

        ' Stored before the branch; for a new quote Clearfields sets it to 0 again.
        QuoteUC = quoteuc

        ' A code of 0 means a new quote: a blank record object is created and the fields are
        ' reset, with no database read.
        If quoteuc = 0 Then
            mDealFinancingQuoteInfo = New clsDealFinancingQuote
            Clearfields(iAmAType, iAmDirectOrBroker)
        Else
            mDealFinancingQuoteInfo = objDealFinancingQuote.GetDealFinancingQuote(quoteuc)

            'load the data into the boxes

            With mDealFinancingQuoteInfo
                ' The parameter is replaced by the code from the loaded record, and that value
                ' drives the history, notes and contacts loads below.
                quoteuc = CLng(.DealFinancingQuoteUC)
                txtRate.Text = .DealFinancingQuoteInterestRate
                txtLoanRequested.Text = .DealFinancingQuoteAmountRequested
                txtDateRequested.Text = .DealFinancingQuoteDateRequested
                txtDateReceived.Text = .DealFinancingQuoteDateReceived
                txtBankFee.Text = .DealFinancingQuoteFees
                txtBankFeePercent.Text = .DealFinancingQuoteFeePct
                txtQuoteReceived.Text = .DealFinancingQuoteReceivedQuote
                txtIndexRate.Text = .DealFinancingQuoteIndexRate
                txtSpreadRate.Text = .DealFinancingQuoteSpreadRate
                txtLoanToValue.Text = .DealFinancingQuoteLoanToValue
                txtFloorRate.Text = .DealFinancingQuoteFloorRate
                txtCapRate.Text = .DealFinancingQuoteCapRate
                txtIndexUC_FK.Text = .DealFinancingQuoteIndexUC_FK
                txtPrePaymentLockout.Text = .DealFinancingQuotePrepaymentLockout
                ' An empty Indexed value defaults to fixed, with Indexed unchecked and Fixed
                ' checked. Otherwise the two buttons are set as opposites from the parsed string;
                ' for example "True" gives Indexed checked and Fixed unchecked.
                optIndexed.Checked = CBool(IIf(.DealFinancingQuoteIndexed = "", False, GetBooleanFromString(.DealFinancingQuoteIndexed)))
                optFixed.Checked = CBool(IIf(.DealFinancingQuoteIndexed = "", True, Not GetBooleanFromString(.DealFinancingQuoteIndexed)))
                ' A fixed quote enables the direct rate box and disables index, spread and
                ' details; an indexed quote does the reverse, matching what Clearfields sets up
                ' for a new quote.
                If optFixed.Checked = True Then
                    optFixed.Enabled = True
                    txtIndexRate.Enabled = False
                    txtSpreadRate.Enabled = False
                    txtRate.Enabled = True
                    BtnDetails.Enabled = False
                Else
                    optIndexed.Enabled = True
                    txtIndexRate.Enabled = True
                    txtSpreadRate.Enabled = True
                    txtRate.Enabled = False
                    BtnDetails.Enabled = True
                End If

                ' Status is selected by its stored value, while the next four combos are matched
                ' by display text, because SaveQuoteInfo writes them back as text.
                SetComboSelectionValue(cmbQuoteStatus, .DealFinancingQuoteStatusUC_FK)
                cmbAmortization.Text = .DealFinancingQuoteAmort
                cmbTerm.Text = .DealFinancingQuoteTerm
                cmbPrePaymentPenalty.Text = .DealFinancingQuotePPP
                cmbOptions.Text = .DealFinancingQuoteOptions
                ' This relies on the party combo lists having been filled by
                ' HideOrShowBankBankerBroker earlier in OpenForQuote.
                SelectComboBoxes(.DealFinancingQuoteBankUC_FK, .DealFinancingQuoteBankerUC_FK, .DealFinancingQuoteBrokerUC_FK, UserIsSalesperson)

                LoadQuoteHistory(quoteuc)
                LoadNotes(quoteuc)
                ' Bank contacts load only when a bank key is stored, so an empty string never
                ' reaches CLng.
                If .DealFinancingQuoteBankUC_FK <> "" Then LoadBankContacts(CLng(.DealFinancingQuoteBankUC_FK), UserIsSalesperson)
                RefreshCustomAttributes()
            End With
        End If

        initializationDone = True

    End Sub

#Region " Saving "

    ''' <summary> Call to set up the info in the quote and then save it 
    ''' </summary>
    ''' <param name="quoteuc">Sometimes we pass this in if we know already or are looking it up somewhere. It is superfluous.</param>
    ''' <returns>Returns 0 if there is an error or the quoteuc</returns>
    Public Function SaveQuoteInfo(ByVal quoteuc As Long, ByVal mSpecificUC As Long, ByVal mpropUC As Long) As Long
        ' Stays 0 unless the save succeeds, so failed validation, a failed save or a caught
        ' exception all return 0.
        Dim iReturnValue As Long
        Try
            ' Leaving here returns the default 0 before anything is copied into the record.
            If Not ValidateSaves() Then Exit Function

            With mDealFinancingQuoteInfo
                ' The record's code comes from the parameter and not from QuoteUC, so a caller
                ' must pass 0 to get the entered-by stamps below instead of the modified stamps.
                .DealFinancingQuoteUC = CStr(quoteuc)
                .DealFinancingQuoteDealFinancingUC_FK = CStr(mSpecificUC)
                ' Numeric boxes are read through Value, while the dates, loan to value, index key
                ' and lockout are read as Text.
                .DealFinancingQuoteInterestRate = txtRate.Value
                .DealFinancingQuoteAmountRequested = txtLoanRequested.Value
                .DealFinancingQuoteDateRequested = txtDateRequested.Text
                .DealFinancingQuoteDateReceived = txtDateReceived.Text
                .DealFinancingQuoteStatusUC_FK = GetComboSelectionValue(cmbQuoteStatus)
                .DealFinancingQuoteAmort = cmbAmortization.Text
                .DealFinancingQuotePPP = cmbPrePaymentPenalty.Text
                .DealFinancingQuoteOptions = cmbOptions.Text
                .DealFinancingQuoteFees = txtBankFee.Value
                .DealFinancingQuoteFeePct = txtBankFeePercent.Value
                .DealFinancingQuoteDateReceived = txtDateReceived.Text
                .DealFinancingQuoteTerm = cmbTerm.Text

                .DealFinancingQuoteReceivedQuote = txtQuoteReceived.Value
                .DealFinancingQuoteIndexRate = txtIndexRate.Value
                .DealFinancingQuoteSpreadRate = txtSpreadRate.Value
                .DealFinancingQuoteLoanToValue = txtLoanToValue.Text
                'When Bank is Visible they all are as well (except Borrower)
                If ShowBankandBanker Then
                    .DealFinancingQuoteBankUC_FK = GetComboSelectionValue(cmbBank)
                    .DealFinancingQuoteBankerUC_FK = GetComboSelectionValue(cmbBanker)
                    'sometimes broker is the combo put in for coBroker
                    If ShowBroker = True Then
                        .DealFinancingQuoteBrokerUC_FK = GetComboSelectionValue(cmbBroker)
                    End If
                End If
                If Me.ShowCoBroker = True Then
                    .DealFinancingQuoteBrokerUC_FK = GetComboSelectionValue(cmbCoBroker)
                End If
                'for Lender tab borrower, broker, cobroker all use broker get the value from the broker combo
                If Me.ShowBorrower = True Then
                    .DealFinancingQuoteBrokerUC_FK = GetComboSelectionValue(cmbBroker)
                    .DealFinancingQuoteBankerUC_FK = GetComboSelectionValue(cmbBorrower)
                End If

                ' Saved as the strings True or False, which FillQuoteForm parses back with
                ' GetBooleanFromString.
                If optIndexed.Checked Then
                    .DealFinancingQuoteIndexed = "True"
                Else
                    .DealFinancingQuoteIndexed = "False"
                End If
                .DealFinancingQuoteFloorRate = txtFloorRate.Value
                .DealFinancingQuoteCapRate = txtCapRate.Value
                .DealFinancingQuoteIndexUC_FK = txtIndexUC_FK.Text
                .DealFinancingQuotePrepaymentLockout = txtPrePaymentLockout.Text

                If quoteuc = 0 Then
                    .DealFinancingQuoteDateTimeEntered = Now()
                    .DealFinancingQuoteWhoEnteredUserLogin_FK = CurrentUserID
                Else
                    .DealFinancingQuoteDateTimeModified = Now()
                    .DealFinancingQuoteWhoModifiedUserLogin_FK = CurrentUserID
                End If
                ' Custom attributes are gathered into the record before the save call so they
                ' travel with it.
                FillCustomAttributeCollectionObject()
                ' Only after a successful save is the code read back from the record and pushed to
                ' the documents control, the commission control and QuoteUC. Property contacts are
                ' then saved under the property code passed in.
                If objDealFinancingQuote.SaveDealFinancingQuote(mDealFinancingQuoteInfo) Then
                    iReturnValue = CLng(mDealFinancingQuoteInfo.DealFinancingQuoteUC)
                    DocQuotesControl.UniqueCode = mDealFinancingQuoteInfo.DealFinancingQuoteUC
                    CommishControl.RecordUniqueCode = CInt(mDealFinancingQuoteInfo.DealFinancingQuoteUC)
                    QuoteUC = CLng(mDealFinancingQuoteInfo.DealFinancingQuoteUC)
                    SavePropertyContacts(mpropUC)
                End If
            End With

        Catch ex As Global.SRBusinessLogic.SRBLExceptionMissingBank
            MissingInfo("either a bank name, banker name, broker name, borrower name, or loan amount")
        Catch ex As Exception
            ErrorHandling.HandleError(ex, "", False, False)
        End Try
        Return iReturnValue
    End Function

#End Region

    ''' <summary>
    ''' Resets the form to a blank fixed-rate quote. Both dates default to today, the party combos
    ''' are deselected and re-enabled, and the history and notes grids are reloaded for code 0.
    ''' </summary>
    Private Sub Clearfields(ByVal iAmAType As Integer, ByVal iAmASubType As Integer)
        'Setup blank quote ID
        QuoteUC = 0
        txtRate.Text = ""
        txtLoanRequested.Text = ""
        ' Today is turned into text by implicit conversion, so it follows the current culture's
        ' date format.
        txtDateReceived.Text = Today
        txtDateRequested.Text = Today
        txtBankFee.Text = ""
        txtBankFeePercent.Text = ""
        txtQuoteReceived.Text = ""
        txtIndexRate.Text = ""
        txtSpreadRate.Text = ""
        txtLoanToValue.Text = ""
        txtFloorRate.Text = ""
        txtCapRate.Text = ""
        txtIndexUC_FK.Text = ""
        cmbQuoteStatus.Text = ""
        cmbQuoteStatus.SelectedIndex = -1
        cmbAmortization.Text = ""
        cmbTerm.Text = ""
        cmbOptions.Text = ""
        cmbPrePaymentPenalty.Text = ""
        txtIndexRate.Enabled = False
        txtSpreadRate.Enabled = False
        txtRate.Enabled = True
        optFixed.Checked = True
        BtnDetails.Enabled = False
        cmbBank.SelectedIndex = -1
        cmbBanker.SelectedIndex = -1
        cmbCoBroker.SelectedIndex = -1
        cmbBroker.SelectedIndex = -1
        cmbBorrower.SelectedIndex = -1
        cmbBank.Enabled = True
        cmbBanker.Enabled = True
        cmbCoBroker.Enabled = True
        cmbBroker.Enabled = True
        cmbBorrower.Enabled = True
        txtPrePaymentLockout.Text = ""

        ' Passing 0 reloads the grids for code 0, which replaces any rows left from a previously
        ' loaded quote.
        LoadQuoteHistory(0)
        LoadNotes(0)
        RefreshCustomAttributes()

        ' Sets the flag on the new-quote path; FillQuoteForm sets it true again when it returns
        ' here.
        initializationDone = True

    End Sub

    Public Sub LoadQuoteHistory(ByVal quoteuc As Long)
        Dim strSQL As String
        ' The numeric code is concatenated into the WHERE clause; for example, 42 gives
        ' "QuoteHistoryDealFinancingQuoteUC_FK = 42".
        strSQL = "SELECT QuoteHistoryFieldDisplayName as [Field Name], QuoteHistoryFromValue as [From Value], QuoteHistoryToValue as [To Value], QuoteHistoryWhoModified as [Who Modified], QuoteHistoryDateTimeModified as [When Modified] FROM tblQuoteHistory WHERE QuoteHistoryDealFinancingQuoteUC_FK = " & quoteuc
        FillGridExWithSql(gexQuoteHistory, strSQL, True, True, True, False, True, False, False, False, False)
    End Sub

    ''' <summary>
    ''' Clears all five Show flags and hides every party control, then turns on the set for the
    ''' given type and subtype. SaveQuoteInfo later reads these flags, so this must run before a
    ''' save.
    ''' </summary>
    Public Sub HideOrShowBankBankerBroker(ByVal iAmAType As Integer, ByVal iAmaSubType As Integer)
        HideAllBidder = False
        ShowBankandBanker = False
        ShowBroker = False
        ShowBorrower = False
        ShowCoBroker = False
        'make all invisible including buttons
        cmbBank.Visible = False
        cmdBank.Visible = False
        lblBank.Visible = False
        cmdEmailBank.Visible = False
        cmdFaxBank.Visible = False
        cmbBanker.Visible = False
        cmdBanker.Visible = False
        lblBanker.Visible = False
        cmdEmailBanker.Visible = False
        cmdFaxBanker.Visible = False
        cmbBorrower.Visible = False
        cmdBorrower.Visible = False
        lblBorrower.Visible = False
        cmdEmailBorrower.Visible = False
        cmdFaxBorrower.Visible = False
        cmbBroker.Visible = False
        cmdBroker.Visible = False
        lblBroker.Visible = False
        cmdEmailBroker.Visible = False
        cmdFaxBroker.Visible = False
        cmbCoBroker.Visible = False
        cmdCoBroker.Visible = False
        lblCoBroker.Visible = False
        cmdEmailCoBroker.Visible = False
        cmdFaxCoBroker.Visible = False

        'shows forms for "Direct" user, "Bank" user, "Banker" user
        If iAmAType = 5 Or iAmAType = 6 Or iAmAType = 7 Then
            cmbBank.Visible = True
            cmdEmailBank.Visible = True
            cmdFaxBank.Visible = True
            lblBank.Visible = True
            cmbBanker.Visible = True
            cmdEmailBanker.Visible = True
            cmdFaxBanker.Visible = True
            lblBanker.Visible = True
            ShowBankandBanker = True
            PopulateContactCombos()
            If iAmAType = 5 And iAmaSubType <> 1 Then
                cmbBroker.Visible = True
                cmdEmailBroker.Visible = True
                cmdFaxBroker.Visible = True
                lblBroker.Visible = True
                ShowBroker = True
                PopulateBroker()
            ElseIf iAmAType = 7 Then
                cmbCoBroker.Visible = True
                ' The co-broker row is moved to y = 60, and its label and its button share x = 64.
                cmbCoBroker.Location = New System.Drawing.Point(144, 60)
                cmdEmailCoBroker.Visible = True
                cmdEmailCoBroker.Location = New System.Drawing.Point(488, 60)
                cmdFaxCoBroker.Visible = True
                cmdFaxCoBroker.Location = New System.Drawing.Point(440, 60)
                lblCoBroker.Visible = True
                lblCoBroker.Location = New System.Drawing.Point(64, 60)
                cmdCoBroker.Location = New System.Drawing.Point(64, 60)
                ShowCoBroker = True


                PopulateCoBroker()
            End If

        ElseIf iAmAType = 8 And iAmaSubType <> 1 Then
            'both borrower and broker show both for borrower then broker is co-borrower
            ShowBorrower = True
            ' In this layout the borrower row sits at y = 15 and the broker row at y = 38, each
            ' with its email and fax buttons at x = 488 and x = 440.
            cmbBorrower.Visible = True
            cmdEmailBorrower.Visible = True
            cmdEmailBorrower.Location = New System.Drawing.Point(488, 15)
            cmdFaxBorrower.Visible = True
            cmdFaxBorrower.Location = New System.Drawing.Point(440, 15)

            cmbBorrower.Location = New System.Drawing.Point(144, 15)


            lblBorrower.Visible = True
            lblBorrower.Location = New System.Drawing.Point(64, 15)
            cmdBorrower.Location = New System.Drawing.Point(64, 15)
            ShowBorrower = True
            PopulateBorrower()
            ShowBroker = True

            cmbBroker.Visible = True
            cmdEmailBroker.Visible = True
            cmdFaxBroker.Visible = True
            cmbBroker.Location = New System.Drawing.Point(144, 38)
            cmdEmailBroker.Location = New System.Drawing.Point(488, 38)
            cmdFaxBroker.Location = New System.Drawing.Point(440, 38)
            lblBroker.Visible = True
            lblBroker.Location = New System.Drawing.Point(64, 38)
            cmdBroker.Location = New System.Drawing.Point(64, 38)

            ShowBroker = True
            PopulateBroker()

        Else
            'User is a borrower say hide Borrower/broker combos
            If iAmAType = 8 And iAmaSubType <> 2 Then
                'The quote tab info is grpLenderInfo
                grpLenderInfo.Visible = False
                ' In this branch a type 8 can only have subtype 1, so the inner test is true only
                ' for type 8 with subtype 1. In that case the whole party group is hidden and the
                ' tab control moves up to y = 10. Every other type reaching here shows the group
                ' with no party combos, and the tabs stay at 64.
                tabQuotes.Top = 10
            Else
                grpLenderInfo.Visible = True
                tabQuotes.Top = 64

            End If
        End If

        ' Whatever branch ran above, type 8 relabels the group as borrower info and hides
        ' UiTabPage7; all other types label it lender info and show that page.
        If iAmAType = 8 Then
            grpLenderInfo.Text = "Borrower Info"
            UiTabPage7.TabVisible = False
        Else
            grpLenderInfo.Text = "Lender Info"
            UiTabPage7.TabVisible = True
        End If
    End Sub


End Class
