' Fills and drives the contact pickers (bank, banker, broker, co-broker, borrower) and the fixed
' or indexed rate inputs of a finance quote detail control. The Populate methods bind each picker
' to an address-book table with Value and Display columns. SelectComboBoxes then selects the
' record's contacts, adding a row for any code the list lacks. A contact the user may not view
' gets a "<<Restricted Contact>>" row and a disabled combo, and the launch and email handlers read
' that disabled state to refuse work. Leave handlers quick-add a typed name as a new contact.
' Edits to the watched fields raise TransFinanceDetailControlData_Changed only after
' initializationDone is set.
Partial Public Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl


#Region "ContactsJuly2012"


#Region "Cachements"

#End Region

#Region "Public Call Outs"

    Public Sub PopulateBroker()
        Dim BBOC As New SRBusinessLogic.SRBLAddressBook
        Dim dtBrokers As DataTable
        ' Asks the address book for the contacts this user may see, returned with "Value" and
        ' "Display" columns sorted by file-as name. SelectComboBoxes later writes rows using those
        ' same column names.
        dtBrokers = BBOC.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        ' Copy gives the combo a table of its own, so rows later added through the combo's
        ' DataSource do not alter the table GetContactsForUser returned.
        dtBrokers = dtBrokers.Copy
        TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbBroker, dtBrokers, True, False)
    End Sub

    Public Sub PopulateCoBroker()
        Dim BBOC As New SRBusinessLogic.SRBLAddressBook
        Dim dtBrokers As DataTable
        ' Same query as PopulateBroker; the co-broker combo gets its own copy so rows added to one
        ' list never appear in the other.
        dtBrokers = BBOC.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        dtBrokers = dtBrokers.Copy
        TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbCoBroker, dtBrokers, True, False)
    End Sub

    Public Sub PopulateBorrower()
        Dim BBOC As New SRBusinessLogic.SRBLAddressBook
        Dim dtBorrower As DataTable
        ' Same query and copy pattern as the broker lists. Refilling replaces the borrower list
        ' wholesale, so any row appended earlier by SelectComboBoxes is dropped.
        dtBorrower = BBOC.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", "")
        dtBorrower = dtBorrower.Copy
        TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbBorrower, dtBorrower, True, False)
    End Sub

    ''' <summary>
    ''' Codes arrive as strings and are tested with Val, so "" or a non-numeric code counts as 0 and
    ''' is only passed to the selection call, never looked up. UserIsSalesperson is forwarded to
    ''' every visibility check.
    ''' </summary>
    Public Sub SelectComboBoxes(ByVal bankuc As String, ByVal BankerUC As String, ByVal BrokerUC As String, Optional ByVal UserIsSalesperson As Boolean = False)
        If ShowBankandBanker Then
            'Bank
            TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBank, bankuc)
            ' Unlocks first, because a previous record may have left the combo disabled as
            ' restricted. Without this reset, a viewable bank would stay locked.
            cmbBank.Enabled = True
            cmbBank.ReadOnly = False
            ' A nonzero code with nothing selected means the code is not in the bound list. For
            ' example, "57" missing from the list leads to a visibility check on contact 57 and a
            ' new row for it.
            If (cmbBank.SelectedItem Is Nothing) And (Val(bankuc) <> 0) Then
                'Try and see if we can find this bank
                Dim BB As New SRBusinessLogic.SRBLAddressBook
                Dim bankrow As DataRow
                If BB.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, Val(bankuc), UserIsSalesperson) Then
                    ' Appends to the combo's own DataTable and reselects. The new row becomes the
                    ' only way the saved code can show as selected.
                    bankrow = CType(cmbBank.DataSource, DataTable).NewRow
                    bankrow.Item("Value") = bankuc
                    bankrow.Item("Display") = TalneVio.Global.Functions.Contact.GetContactFileAsName(bankuc)
                    CType(cmbBank.DataSource, DataTable).Rows.Add(bankrow)
                    TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBank, bankuc)
                Else
                    bankrow = CType(cmbBank.DataSource, DataTable).NewRow
                    bankrow.Item("Value") = bankuc
                    ' Keeps the stored code as Value but hides the name. Disabling the combo is
                    ' the flag that cmdBank_Click and cmdEmailBank_Click check before acting.
                    bankrow.Item("Display") = "<<Restricted Contact>>"
                    CType(cmbBank.DataSource, DataTable).Rows.Add(bankrow)
                    TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBank, bankuc)
                    cmbBank.ReadOnly = True
                    cmbBank.Enabled = False
                End If
            End If

            'Banker
            TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBanker, BankerUC)
            ' The banker follows the same steps as the bank: unlock, then add a named row or a
            ' restricted row when the code is absent from the list.
            cmbBanker.ReadOnly = False
            cmbBanker.Enabled = True
            If (cmbBanker.SelectedItem Is Nothing) And (Val(BankerUC) <> 0) Then
                'Try and see if we can find this banker
                Dim BB As New SRBusinessLogic.SRBLAddressBook
                Dim bankerrow As DataRow
                If BB.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, Val(BankerUC), UserIsSalesperson) Then
                    bankerrow = CType(cmbBanker.DataSource, DataTable).NewRow
                    bankerrow.Item("Value") = BankerUC
                    bankerrow.Item("Display") = TalneVio.Global.Functions.Contact.GetContactFileAsName(BankerUC)
                    CType(cmbBanker.DataSource, DataTable).Rows.Add(bankerrow)
                    TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBanker, BankerUC)
                Else
                    bankerrow = CType(cmbBanker.DataSource, DataTable).NewRow
                    bankerrow.Item("Value") = BankerUC
                    bankerrow.Item("Display") = "<<Restricted Contact>>"
                    CType(cmbBanker.DataSource, DataTable).Rows.Add(bankerrow)
                    TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbBanker, BankerUC)
                    cmbBanker.ReadOnly = True
                    cmbBanker.Enabled = False
                End If
            End If
        End If

        'Broker
        If ShowBroker Then
            ' For broker, co-broker and borrower, the select, add and restrict steps are handed to
            ' the shared SetupUIComboForContact helper instead of being inlined as they are for
            ' the bank.
            TalneVio.Global.Functions.Contact.SetupUIComboForContact(cmbBroker, BrokerUC, UserIsSalesperson)
        End If

        If ShowCoBroker = True Then
            TalneVio.Global.Functions.Contact.SetupUIComboForContact(cmbCoBroker, BrokerUC, UserIsSalesperson)
        End If

        If ShowBorrower = True Then
            TalneVio.Global.Functions.Contact.SetupUIComboForContact(cmbBorrower, BankerUC, UserIsSalesperson)
        End If
    End Sub

    ''' <summary>
    ''' Lists the people linked to one company in the bank contacts grid. The returned table is kept
    ''' in dtBankContacts and then relabelled for contacts the user may not view.
    ''' </summary>
    Public Sub LoadBankContacts(ByVal Bankuc As Long, Optional ByVal UserIsSalesperson As Boolean = False)
        Dim sSql As String
        ' Bankuc is a Long, so it is concatenated as plain digits; 57 gives "CompanyAbookUC_FK =
        ' 57". Deleted address-book entries are excluded, and the Hidden-prefixed aliases carry
        ' email, fax and unique code alongside the display name.
        sSql = " SELECT ABookFileAs As [Bank Contact], " & _
            " Email1 AS [HiddenEmail], " & _
            " PhoneBusinessFax As [HiddenFax], " & _
            " AbookUniqueCode As [HiddenUC] " & _
            " From TblAddressBook Inner Join tblCompanyContacts on AbookUniqueCode = tblCompanyContacts.ContactAbookUC_FK " & _
            " WHERE ABookDeleted = 0 " & _
            " AND tblCompanyContacts.CompanyAbookUC_FK = " & Bankuc & _
            " ORDER BY ABookFileAs"

        dtBankContacts = TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.GexBankContacts, sSql, True, True, True, False, True, False, False, False, False)

        If dtBankContacts.Rows.Count > 0 Then
            Dim BB As New SRBusinessLogic.SRBLAddressBook
            For i As Integer = 0 To dtBankContacts.Rows.Count - 1
                ' Appending "" turns the cell into a string for Val, so a code that reads as 0 is
                ' checked as contact 0. Only the display column is overwritten, and HiddenUC keeps
                ' the real code.
                If BB.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, Val(dtBankContacts.Rows(i).Item("HiddenUC") & ""), UserIsSalesperson) = False Then
                    dtBankContacts.Rows(i).Item("Bank Contact") = "<<Restricted Contact>>"
                End If
            Next
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Edits the index and rate terms in a modal dialog. The dialog's fields start from this
    ''' control's text boxes and are copied back only when it returns OK.
    ''' </summary>
    Private Sub BtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDetails.Click
        Dim frmNdea As New frmDealFinancingQuoteDetails
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(frmNdea.cmbIndex, "SELECT IndexUC AS Value, IndexName AS Display From tblIndexes ORDER BY IndexName", True, False)
        ' The index combo is filled before the saved index code in txtIndexUC_FK is selected;
        ' selecting first would find no items to match.
        TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(frmNdea.cmbIndex, Me.txtIndexUC_FK.Text)
        frmNdea.txtDateReceived.Text = Me.txtDateReceived.Text
        frmNdea.txtCapRate.Text = Me.txtCapRate.Text
        frmNdea.txtFloorRate.Text = Me.txtFloorRate.Text
        frmNdea.txtIndexRate.Text = Me.txtIndexRate.Text
        frmNdea.txtSpreadRate.Text = Me.txtSpreadRate.Text
        frmNdea.ShowDialog()
        If frmNdea.DialogResult = System.Windows.Forms.DialogResult.OK Then
            'Read Values from Window
            Me.txtIndexUC_FK.Text = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(frmNdea.cmbIndex)
            Me.txtDateReceived.Text = frmNdea.txtDateReceived.Text
            Me.txtCapRate.Text = frmNdea.txtCapRate.Text
            Me.txtFloorRate.Text = frmNdea.txtFloorRate.Text
            Me.txtIndexRate.Text = frmNdea.txtIndexRate.Text
            Me.txtSpreadRate.Text = frmNdea.txtSpreadRate.Text
            frmNdea.Close()
        End If
        ' Dispose runs on every path, including Cancel, where only the modal window was closed and
        ' nothing was copied back.
        frmNdea.Dispose()
    End Sub

    ''' <summary>
    ''' Fixed and indexed rates exclude each other: choosing fixed blanks index and spread and turns
    ''' off the details dialog, leaving only the flat rate editable.
    ''' </summary>
    Private Sub optFixed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFixed.Click
        'Fixed was selected
        If optFixed.Enabled Then
            txtIndexRate.Enabled = False
            txtIndexRate.Text = ""
            txtSpreadRate.Enabled = False
            txtSpreadRate.Text = ""
            txtRate.Enabled = True
            BtnDetails.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The reverse of optFixed_Click: index, spread and the details button open up, and the flat
    ''' rate is blanked. Clearing the text also fires Activate_Save.
    ''' </summary>
    Private Sub optIndexed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIndexed.Click
        'Indexed was selected
        If optIndexed.Enabled Then
            txtIndexRate.Enabled = True
            txtSpreadRate.Enabled = True
            txtRate.Enabled = False
            txtRate.Text = ""
            BtnDetails.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler watches every editable field and contact combo. It raises a single change
    ''' notification whatever the source, so listeners learn that something changed but not what.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmbBanker.SelectedIndexChanged, txtDateReceived.ValueChanged, txtLoanRequested.ValueChanged, _
    txtCapRate.TextChanged, txtFloorRate.TextChanged, txtIndexRate.TextChanged, txtIndexUC_FK.TextChanged, _
    txtRate.TextChanged, txtSpreadRate.TextChanged, cmbTerm.TextChanged, cmbAmortization.TextChanged, _
    cmbQuoteStatus.SelectedIndexChanged, txtLoanToValue.TextChanged, txtDateRequested.ValueChanged, _
    cmbOptions.TextChanged, cmbPrePaymentPenalty.TextChanged, cmbBank.SelectedIndexChanged, fvCustomAttributes.ChangedItems, _
    cmbBorrower.SelectedIndexChanged, cmbBroker.SelectedIndexChanged, cmbCoBroker.SelectedIndexChanged

        ' The initializationDone guard keeps the Populate and Select calls made while a record
        ' loads from reporting the control as changed.
        If initializationDone Then RaiseEvent TransFinanceDetailControlData_Changed(Me)

    End Sub

    ''' <summary>
    ''' Leaving the bank combo with typed text that matches no item creates that text as a new
    ''' lender company and selects it.
    ''' </summary>
    Private Sub cmbBank_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBank.Leave

        If cmbBank.SelectedItem Is Nothing Then
            'Add new contact
            Dim s As String
            ' Trim means text made only of spaces creates nothing; "  Acme  " is added as "Acme".
            s = Trim(CType(Me.cmbBank, SRCustomControls.SRUIComboBox).Text)
            If s <> "" Then
                Dim i As Long
                ' QuickAddContact returns the new contact's code, which is selected after the
                ' lists are rebuilt.
                i = TalneVio.Global.Functions.Contact.QuickAddContact(s, FenriLio.Enums.eABookClassTypes.eLender, FenriLio.Enums.eABookEntityTypes.eCompany)
                ' PopulateContactCombos runs before the selection, so the new code is matched
                ' against whatever list that call leaves bound.
                PopulateContactCombos()
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbBank, i)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same quick-add flow as the bank, but a typed broker is created as an individual with no
    ''' class type.
    ''' </summary>
    Private Sub cmbBroker_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBroker.Leave

        If cmbBroker.SelectedItem Is Nothing Then
            'Add new contact
            Dim s As String
            s = Trim(CType(Me.cmbBroker, SRCustomControls.SRUIComboBox).Text)
            If s <> "" Then
                Dim i As Long
                i = TalneVio.Global.Functions.Contact.QuickAddContact(s, FenriLio.Enums.eABookClassTypes.eNone, FenriLio.Enums.eABookEntityTypes.eIndividual)
                ' Only the broker list is refilled, so the other combos keep their current items
                ' and selections.
                PopulateBroker()
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbBroker, i)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Co-broker quick-add mirrors the broker, refilling only the co-broker list before selecting
    ''' the new code.
    ''' </summary>
    Private Sub cmbCoBroker_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoBroker.Leave

        If cmbCoBroker.SelectedItem Is Nothing Then
            'Add new contact
            Dim s As String
            s = Trim(CType(Me.cmbCoBroker, SRCustomControls.SRUIComboBox).Text)
            If s <> "" Then
                Dim i As Long
                i = TalneVio.Global.Functions.Contact.QuickAddContact(s, FenriLio.Enums.eABookClassTypes.eNone, FenriLio.Enums.eABookEntityTypes.eIndividual)
                PopulateCoBroker()
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbCoBroker, i)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Borrower quick-add mirrors the broker: an individual with no class type, refilling only the
    ''' borrower list.
    ''' </summary>
    Private Sub cmbBorrower_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorrower.Leave

        If cmbBorrower.SelectedItem Is Nothing Then
            'Add new contact
            Dim s As String
            s = Trim(CType(Me.cmbBorrower, SRCustomControls.SRUIComboBox).Text)
            If s <> "" Then
                Dim i As Long
                i = TalneVio.Global.Functions.Contact.QuickAddContact(s, FenriLio.Enums.eABookClassTypes.eNone, FenriLio.Enums.eABookEntityTypes.eIndividual)
                PopulateBorrower()
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbBorrower, i)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The launch button appears only when the combo shows text, and the plain label takes its
    ''' place otherwise. For the bank this runs on typing and on leaving the field.
    ''' </summary>
    Private Sub ResetBankCommand(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBank.TextChanged, cmbBank.Leave
        If Me.cmbBank.Text <> "" Then
            Me.cmdBank.Visible = True
            Me.lblBank.Visible = False
        Else
            Me.cmdBank.Visible = False
            Me.lblBank.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The banker, broker, co-broker and borrower versions also run on SelectedIndexChanged, so a
    ''' programmatic selection updates the button and label as well.
    ''' </summary>
    Private Sub ResetBankerCommand(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBanker.SelectedIndexChanged, cmbBanker.Leave, cmbBanker.TextChanged
        If Me.cmbBanker.Text <> "" Then
            Me.cmdBanker.Visible = True
            Me.lblBanker.Visible = False
        Else
            Me.cmdBanker.Visible = False
            Me.lblBanker.Visible = True
        End If
    End Sub

    Private Sub ResetBrokerCommand(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBroker.SelectedIndexChanged, cmbBroker.Leave, cmbBroker.TextChanged
        If Me.cmbBroker.Text <> "" Then
            Me.cmdBroker.Visible = True
            Me.lblBroker.Visible = False
        Else
            Me.cmdBroker.Visible = False
            Me.lblBroker.Visible = True
        End If
    End Sub

    Private Sub ResetCoBrokerCommand(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCoBroker.SelectedIndexChanged, cmbCoBroker.Leave, cmbCoBroker.TextChanged
        If Me.cmbCoBroker.Text <> "" Then
            Me.cmdCoBroker.Visible = True
            Me.lblCoBroker.Visible = False
        Else
            Me.cmdCoBroker.Visible = False
            Me.lblCoBroker.Visible = True
        End If
    End Sub

    Private Sub ResetBorrowerCommand(ByVal sender As Object, ByVal e As EventArgs) Handles cmbBorrower.SelectedIndexChanged, cmbBorrower.Leave, cmbBorrower.TextChanged
        If Me.cmbBorrower.Text <> "" Then
            Me.cmdBorrower.Visible = True
            Me.lblBorrower.Visible = False
        Else
            Me.cmdBorrower.Visible = False
            Me.lblBorrower.Visible = True
        End If
    End Sub


#Region "Launch Contact Forms"

    ''' <summary>
    ''' A typed banker is created as a lender individual. When a bank is selected, the new person is
    ''' linked to it before the lists are rebuilt.
    ''' </summary>
    Private Sub cmbBanker_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBanker.Leave

        If cmbBanker.SelectedItem Is Nothing Then
            'Add new contact
            Dim s As String
            s = Trim(CType(Me.cmbBanker, SRCustomControls.SRUIComboBox).Text)
            If s <> "" Then
                Dim i As Long
                i = TalneVio.Global.Functions.Contact.QuickAddContact(s, FenriLio.Enums.eABookClassTypes.eLender, FenriLio.Enums.eABookEntityTypes.eIndividual)
                Dim bankuc As String
                ' The bank code is read before PopulateContactCombos runs. An empty or non-numeric
                ' selection gives Val 0 and skips the link.
                bankuc = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBank)
                If Val(bankuc) <> 0 Then
                    Dim BB As New SRBusinessLogic.SRBLAddressBook
                    Dim c As ZallaLix.clsAddressBookIndividual
                    ' Loads the new contact, sets the company name from the bank combo's text and
                    ' its company list to the single bank code, then saves as the current user.
                    c = BB.GetContactInfo(i)
                    c.CompanyName = Me.cmbBank.Text
                    c.ContactCompanyUCList = bankuc
                    BB.UpdateContactInfo(FenriLio.PublicVariables.CurrentUserID, c)
                End If
                PopulateContactCombos()
                ' Selection happens last, after the refill, so it matches against the rebuilt
                ' list.
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbBanker, i)
            End If
        End If

    End Sub

    Private Sub cmdBanker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBanker.Click

        ' A disabled combo marks a restricted contact (see SelectComboBoxes), so no form opens. A
        ' selection that reads as 0 also opens nothing.
        If Me.cmbBanker.Enabled = False Then Exit Sub
        Dim i As Long
        i = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBanker))
        If i <> 0 Then
            ContactForm.ShowContactForm(i, 0, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Same guard and lookup as cmdBanker_Click, applied to the bank combo.
    ''' </summary>
    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        'Launch Contact Form
        If Me.cmbBank.Enabled = False Then Exit Sub
        Dim i As Long
        i = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBank))
        If i <> 0 Then
            ContactForm.ShowContactForm(i, 0, Nothing)
        End If
    End Sub

    Private Sub cmdBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBroker.Click
        'Launch Contact Form
        If Me.cmbBroker.Enabled = False Then Exit Sub
        Dim i As Long
        i = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBroker))
        If i <> 0 Then
            ContactForm.ShowContactForm(i, 0, Nothing)
        End If
    End Sub

    Private Sub cmdBBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorrower.Click
        'Launch Contact Form
        If Me.cmbBorrower.Enabled = False Then Exit Sub
        Dim i As Long
        i = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBorrower))
        If i <> 0 Then
            ContactForm.ShowContactForm(i, 0, Nothing)
        End If
    End Sub

    Private Sub cmdCoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoBroker.Click
        'Launch Contact Form
        If Me.cmbCoBroker.Enabled = False Then Exit Sub
        Dim i As Long
        i = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCoBroker))
        If i <> 0 Then
            ContactForm.ShowContactForm(i, 0, Nothing)
        End If
    End Sub

#End Region

#Region "Emails"

    ''' <summary>
    ''' Unlike the launch buttons, a restricted contact here produces a visible warning instead of a
    ''' silent exit.
    ''' </summary>
    Private Sub cmdEmailBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailBank.Click
        If Me.cmbBank.Enabled = False Then
            TalneVio.Global.MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        If Not Me.cmbBank.SelectedItem Is Nothing Then
            Dim BankUC As Long
            Dim GeneralDealUC As Long
            ' SelectedItem.Value is converted to Long at runtime, so a non-numeric value would
            ' raise a conversion error here.
            BankUC = cmbBank.SelectedItem.Value
            ' The deal passed to the email options is derived from DealFinancingUC, while the
            ' quote itself is identified by QuoteUC.
            GeneralDealUC = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(DealFinancingUC, 1)
            Dim inner As New frmEmailOptions
            inner.openEmailOptions(frmEmailOptions.comingFromForms.eQuote, QuoteUC, BankUC, 0, "", GeneralDealUC, 0, False, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' Same restricted check and email launch as the bank, using the banker's code.
    ''' </summary>
    Private Sub cmdEmailBanker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailBanker.Click
        If Me.cmbBanker.Enabled = False Then
            TalneVio.Global.MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        If Not Me.cmbBanker.SelectedItem Is Nothing Then
            Dim BankerUc As Long
            Dim GeneralDealUC As Long
            BankerUc = cmbBanker.SelectedItem.Value
            GeneralDealUC = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(DealFinancingUC, 1)
            Dim inner As New frmEmailOptions
            inner.openEmailOptions(frmEmailOptions.comingFromForms.eQuote, QuoteUC, BankerUc, 0, "", GeneralDealUC, 0, False, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' Broker, co-broker and borrower repeat the bank's email flow, differing only in which combo
    ''' supplies the recipient code.
    ''' </summary>
    Private Sub cmdEmailBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailBroker.Click
        If Me.cmbBroker.Enabled = False Then
            TalneVio.Global.MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        If Not Me.cmbBroker.SelectedItem Is Nothing Then
            Dim brokerUc As Long
            Dim GeneralDealUC As Long
            brokerUc = cmbBroker.SelectedItem.Value
            GeneralDealUC = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(DealFinancingUC, 1)
            Dim inner As New frmEmailOptions
            inner.openEmailOptions(frmEmailOptions.comingFromForms.eQuote, QuoteUC, brokerUc, 0, "", GeneralDealUC, 0, False, 0, "")
        End If
    End Sub

    Private Sub cmdEmailCoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailCoBroker.Click
        If Me.cmbCoBroker.Enabled = False Then
            TalneVio.Global.MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        If Not Me.cmbCoBroker.SelectedItem Is Nothing Then
            Dim brokerUc As Long
            Dim GeneralDealUC As Long
            brokerUc = cmbCoBroker.SelectedItem.Value
            GeneralDealUC = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(DealFinancingUC, 1)
            Dim inner As New frmEmailOptions
            inner.openEmailOptions(frmEmailOptions.comingFromForms.eQuote, QuoteUC, brokerUc, 0, "", GeneralDealUC, 0, False, 0, "")
        End If
    End Sub

    ''' <summary>
    ''' The borrower's code is held in a variable named brokerUc; only the source combo changes from
    ''' the broker version.
    ''' </summary>
    Private Sub cmdEmailBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailBorrower.Click
        If Me.cmbBorrower.Enabled = False Then
            TalneVio.Global.MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        If Not Me.cmbBorrower.SelectedItem Is Nothing Then
            Dim brokerUc As Long
            Dim GeneralDealUC As Long
            brokerUc = cmbBorrower.SelectedItem.Value
            GeneralDealUC = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(DealFinancingUC, 1)
            Dim inner As New frmEmailOptions
            inner.openEmailOptions(frmEmailOptions.comingFromForms.eQuote, QuoteUC, brokerUc, 0, "", GeneralDealUC, 0, False, 0, "")
        End If
    End Sub

#End Region

#End Region

End Class
