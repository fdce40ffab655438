' Backs the notes, fax and contact parts of a quote's finance-details form. Fax buttons look up
' the contact picked in one of five combos and open a fax cover sheet for it. Notes for the
' current quote (QuoteUC) are listed in GridEXTransNotes. Picking a row copies its text and key
' into txtNotes and NoteUC, so NoteUC ties the grid, the editor and the save and delete buttons
' together. Changing the bank refills the banker combo and the bank-contacts grid. The fee and
' fee-percent boxes recalculate each other from the quote-received amount.
Imports SRBusinessLogic
Imports ZallaLix
Imports SRCustomControls
Imports FenriLio
Imports TalneVio.Global

Partial Public Class TransFinanceDetailsControl
    Inherits System.Windows.Forms.UserControl


#Region "Declarations/Evemts"

    ''' <summary>
    ''' Handler signature carrying only the sender; when raised below, the control passes itself as
    ''' Me.
    ''' </summary>
    Public Delegate Sub TransFinanceDetailControlData_ChangedEventHandler(ByVal sender As Object)

    Public Delegate Sub TransFinanceNotesSave_ClickEventHandler(ByVal sender As Object)

    Public Delegate Sub TransFinanceQuoteReceived_ChangedEventHandler(ByVal sender As Object)

    Private Enum emode
        eBankBanker
        eBroker
        eCoBroker
        eBorrower
    End Enum

#End Region

#Region "Initialization and Population"

    ''' <summary>
    ''' Faxes the selected bank. The bank is read as a company record, while the other four fax
    ''' handlers read an individual. A disabled combo marks a restricted contact, so nothing is
    ''' looked up. The Finally block also runs on that early Exit Sub and resets the cursor.
    ''' </summary>
    Private Sub cmdFaxBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFaxBank.Click

        Try
            If cmbBank.enabled = False Then
                MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            If cmbBank.SelectedItem Is Nothing = False Then
                Dim FaxCS As New FaxCoverSheet()
                Dim cABook As New SRBusinessLogic.SRBLAddressBook
                Dim objFaxABook As clsAddressBookCompany
                objFaxABook = New clsAddressBookCompany

                ' The combo item's Value holds the address-book key passed to GetContactInfo.
                objFaxABook = cABook.GetContactInfo(cmbBank.SelectedItem.Value)

                FaxCoverSheet.OpenToPrint(FenriLio.Enums.eTables.eContactTable, objFaxABook)
            End If


        Catch ex As Exception
            ' Any lookup or print failure goes to the shared error handler instead of reaching the
            ' form.
            Call ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as the bank fax, for the banker combo, read as an individual contact.
    ''' </summary>
    Private Sub cmdFaxBanker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFaxBanker.Click

        Try
            If cmbBanker.enabled = False Then
                MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            If cmbBanker.SelectedItem Is Nothing = False Then
                Dim FaxCS As New FaxCoverSheet()
                Dim cABook As New SRBusinessLogic.SRBLAddressBook
                Dim objFaxABook As clsAddressBookIndividual
                objFaxABook = New clsAddressBookIndividual

                objFaxABook = cABook.GetContactInfo(cmbBanker.SelectedItem.Value)

                FaxCoverSheet.OpenToPrint(FenriLio.Enums.eTables.eContactTable, objFaxABook)
            End If


        Catch ex As Exception
            Call ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub


    ''' <summary>
    ''' Same flow for the broker combo.
    ''' </summary>
    Private Sub cmdFaxBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFaxBroker.Click

        Try
            If cmbBroker.enabled = False Then
                MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            If cmbBroker.SelectedItem Is Nothing = False Then
                Dim FaxCS As New FaxCoverSheet()
                Dim cABook As New SRBusinessLogic.SRBLAddressBook
                Dim objFaxABook As clsAddressBookIndividual
                objFaxABook = New clsAddressBookIndividual

                objFaxABook = cABook.GetContactInfo(cmbBroker.SelectedItem.Value)

                FaxCoverSheet.OpenToPrint(FenriLio.Enums.eTables.eContactTable, objFaxABook)
            End If

        Catch ex As Exception
            Call ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub


    ''' <summary>
    ''' Same flow for the co-broker combo.
    ''' </summary>
    Private Sub cmdFaxCoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFaxCoBroker.Click

        Try
            If cmbCoBroker.enabled = False Then
                MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            If cmbCoBroker.SelectedItem Is Nothing = False Then
                Dim FaxCS As New FaxCoverSheet()
                Dim cABook As New SRBusinessLogic.SRBLAddressBook
                Dim objFaxABook As clsAddressBookIndividual
                objFaxABook = New clsAddressBookIndividual

                objFaxABook = cABook.GetContactInfo(cmbCoBroker.SelectedItem.Value)

                FaxCoverSheet.OpenToPrint(FenriLio.Enums.eTables.eContactTable, objFaxABook)
            End If

        Catch ex As Exception
            Call ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for the borrower combo.
    ''' </summary>
    Private Sub cmdFaxBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdFaxBorrower.Click

        Try
            If cmbBorrower.enabled = False Then
                MsgBoxes.StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()

            If cmbBorrower.SelectedItem Is Nothing = False Then
                Dim FaxCS As New FaxCoverSheet()
                Dim cABook As New SRBusinessLogic.SRBLAddressBook
                Dim objFaxABook As clsAddressBookIndividual
                objFaxABook = New clsAddressBookIndividual

                objFaxABook = cABook.GetContactInfo(cmbBorrower.SelectedItem.Value)

                FaxCoverSheet.OpenToPrint(FenriLio.Enums.eTables.eContactTable, objFaxABook)
            End If

        Catch ex As Exception
            Call ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the notes grid for one quote. It clears the editor and NoteUC first, so a save made
    ''' right after reloading starts from no selected note.
    ''' </summary>
    Public Sub LoadNotes(ByVal quoteuc As Long)

        txtNotes.Text = ""
        NoteUC = 0

        ' Joins each note to its author's login and then to the author's address-book row, so the
        ' User column shows the author's FileAs. Note is selected twice: Hidden1 is the copy the
        ' click handlers read back, and Hidden and Hidden2 carry the note key and the quote key.
        ' Rows are ordered newest first.
        Dim strSql As String = " SELECT ABookFileAS as [User], " & _
                               " NoteDateTimeEntered as [Date/Time Entered], " & _
                               " NoteUC as [Hidden], " & _
                               " Note as [Hidden1], " & _
                               " Note as Note, " & _
                               " NoteRecordUC_FK as [Hidden2] " & _
                               " FROM (tblNotes " & _
                               " INNER JOIN tblUserSecurity ON tblNotes.NoteWhoEnteredUserLogin_FK=tblUserSecurity.UserID) " & _
                               " INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK=tblAddressBook.ABookUniqueCode " & _
                               " WHERE NoteTableUC_FK =" & FenriLio.Enums.eTables.eQuoteTable & _
                               " AND NoteRecordUC_FK = " & quoteuc & _
                               " ORDER BY NoteDateTimeEntered DESC "

        Functions.GridEx.FillGridExWithSql(GridEXTransNotes, strSql, True, True, True, False, True, False, False, False, False)

        ' Column names here must match the aliases in the query above, or the lookups by name
        ' fail.
        GridEXTransNotes.RootTable.Columns("User").Width = 25
        GridEXTransNotes.RootTable.Columns("Date/Time Entered").FormatString = "g"
        GridEXTransNotes.RootTable.Columns("Date/Time Entered").Width = 100

    End Sub

    ''' <summary>
    ''' Loads the clicked note into the editor and remembers its key in NoteUC, so the next save or
    ''' delete acts on that note. Unlike SelectionChanged, this handler clears the editor even when
    ''' the grid is empty.
    ''' </summary>
    Private Sub GridEXTransNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles GridEXTransNotes.Click

        txtNotes.Text = ""

        ' SelectedItems(0) is only read when rows exist, which avoids indexing an empty selection.
        If (GridEXTransNotes.RowCount > 0) Then 'We need to ignore situtaions where there are no notes.

            If (GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden").Text <> "" _
                           AndAlso GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text <> "") Then

                txtNotes.Text = GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text
                NoteUC = Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, "Hidden", True, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Keeps the editor in step when the selection moves by keyboard or by code, such as the
    ''' reselect done after a save.
    ''' </summary>
    Private Sub GridEXTransNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles GridEXTransNotes.SelectionChanged
        If (GridEXTransNotes.RowCount > 0) Then 'We need to ignore situtaions where there are no notes.

            txtNotes.Text = ""

            If (GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden").Text <> "" _
                           AndAlso GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text <> "") Then

                txtNotes.Text = GridEXTransNotes.SelectedItems(0).GetRow.Cells("Hidden1").Text
                NoteUC = Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, "Hidden", True, True)
            End If

        End If
    End Sub

#End Region

#Region "Quote Notes"

    Public Sub SaveQuotesNotes(ByVal quoteuc As Long)


    End Sub


    ''' <summary>
    ''' Saves the editor text as a note on the current quote. Notes are keyed to the quote, so an
    ''' unsaved quote (QuoteUC of 0) is refused.
    ''' </summary>
    Private Sub cmdQuoteNoteSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdQuoteNoteSave.Click

        Dim objSaveNote As New SRBLNotes()

        Dim note As New clsNotes

        If QuoteUC = 0 Then
            MsgBoxes.StandardWarning("You must save your quote before saving a note", "TalneVio")
            Exit Sub
        End If

        note = FillNotesObject(QuoteUC)

        objSaveNote.SaveNote(note, FenriLio.PublicVariables.CurrentUserID)

        ' NoteUC is taken from the saved object, so the reload below can reselect that same row by
        ' its Hidden key.
        NoteUC = CType(note.NoteUC, Long)

        LoadNotes(QuoteUC)

        Functions.GridEx.SetGridExSelection(GridEXTransNotes, "Hidden", CStr(NoteUC))

    End Sub

    ''' <summary>
    ''' Starts from the stored note for the current NoteUC. It then puts in the editor text, with
    ''' the quote key as the record key and the quote table id as the owning table.
    ''' </summary>
    Private Function FillNotesObject(ByVal quoteuc As Long) As clsNotes
        Dim BLnote As New SRBLNotes
        Dim note As New clsNotes

        note.NoteUC = CStr(NoteUC)
        note = BLnote.GetNote(NoteUC)
        note.Note = txtNotes.Text
        note.NoteRecordUC_FK = CStr(quoteuc) 'Setup the RecordUC_FK with a key from another table.
        note.NoteTableUC_FK = CStr(FenriLio.Enums.eTables.eQuoteTable)

        Return note
    End Function

    ''' <summary>
    ''' Detaches the editor from any selected note by clearing NoteUC, then opens the editor for
    ''' typing.
    ''' </summary>
    Private Sub cmdQuoteNoteNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdQuoteNoteNew.Click
        txtNotes.Text = ""
        NoteUC = 0
        txtNotes.Enabled = True
        txtNotes.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected note after a Yes answer. It then reloads the list for the quote that
    ''' note belonged to.
    ''' </summary>
    Private Sub cmdQuoteNoteDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdQuoteNoteDelete.Click


        Dim Answer As MsgBoxResult
        Dim objNote As New SRBLNotes
        Dim objDeal As New SRBLDeal
        Answer = MsgBoxes.StandardQuestion("Are you sure you want to delete this note?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "TalneVio")
        If Answer = MsgBoxResult.Yes Then
            Dim quoteuc As Long
            ' Cells are read by position in LoadNotes' select order, counting from zero: 5 is
            ' NoteRecordUC_FK (the quote key) and 2 is NoteUC.
            quoteuc = Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, 5, True, True)
            objNote.DeleteNote(CType(Functions.GridEx.GetSelectedCellValue(GridEXTransNotes, 2, True, True), Long))
            txtNotes.Text = ""
            LoadNotes(quoteuc)
            NoteUC = 0
        End If
    End Sub

#End Region

#Region "Contacts"

    ''' <summary>
    ''' Reacts to a bank change. It shows the bank button only when a bank name is present, marks
    ''' the form as changed, and rebuilds the banker list and the bank-contacts grid for the new
    ''' bank.
    ''' </summary>
    Private Sub cmbBank_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBank.SelectedIndexChanged


        Dim sql As String


        'Select the banker associated with this bank, if it exists
        If cmbBank.Text <> "" Then
            cmdBank.Visible = True
            lblBank.Visible = False
        Else
            cmdBank.Visible = False
            lblBank.Visible = True
        End If

        'Set up objABook just in case it's gone all funny
        objABook = New SRBusinessLogic.SRBLAddressBook

        'If you ever change the bank, enable the save button no matter what
        Activate_Save(Nothing, Nothing)

        'Clear the combos by making the selected item nothing, items = nothing, and datasource = nothing.. argh.
        cmbBanker.SelectedItem = Nothing
        ' The selection, data source, items and text are all cleared, so no banker from the old
        ' bank survives the refill.
        Me.cmbBanker.DataSource = Nothing
        cmbBanker.Items.Clear()
        cmbBanker.Text = ""
        cmbBanker.Refresh()


        'Banker
        If cmbBank.SelectedIndex = -1 Then
            ' With no bank chosen, every contact the user may see is listed. The display name
            ' joins first, middle and last names with single spaces, skipping empty parts: first
            ' "A", no middle, last "B" gives "A B". When all three are empty, FileAs is used
            ' instead.
            sql = objABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, DirectCast(Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "CASE WHEN COALESCE (ABookFirstName, '')+COALESCE (ABookMiddleName, '') + COALESCE(ABookLastName,'')='' THEN COALESCE(ABookFileAs,'') ELSE Coalesce(ABookFirstName, '') + CASE WHEN COALESCE (ABookFirstName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookMiddleName, '') + CASE WHEN COALESCE (ABookMiddleName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookLastName, '') END", "Display", "", "", "Display", False, False, 1L, 3L, "", "", False)
            Functions.ComboBox.FillComboboxWithSql(cmbBanker, sql, False, False)
        Else
            ' With a bank chosen, only contacts linked to that company through tblCompanyContacts
            ' are listed, shown by FileAs.
            sql = objABook.GetContactsForUserSQL(FenriLio.PublicVariables.IdsForAllContactsLists, DirectCast(Global.ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 1L, 0L, "INNER JOIN tblCompanyContacts ON tblAddressBook.ABookUniqueCode=tblCompanyContacts.ContactABookUC_FK", "tblCompanyContacts.CompanyABookUC_FK=" & Functions.ComboBox.GetComboSelectionValue(cmbBank), False)
            Functions.ComboBox.FillComboboxWithSql(cmbBanker, sql, False, False)
        End If

        'Set up the banker data grid.
        If cmbBank.SelectedIndex = -1 Then
            ' A key of 0 is passed when no bank is selected.
            LoadBankContacts(0, False)
        Else
            LoadBankContacts(Functions.ComboBox.GetComboSelectionValue(cmbBank), False)
        End If

    End Sub

    ''' <summary>
    ''' Links the quote's bank, banker and broker to a property as related contacts. Co-broker and
    ''' borrower are not linked here. Blank keys and contacts already related to the property are
    ''' skipped, so running it again adds no duplicates.
    ''' </summary>
    Private Sub SavePropertyContacts(ByVal mpropUC As Long)

        '========================================
        'Save the contacts associated with this deal
        '========================================

        If mDealFinancingQuoteInfo.DealFinancingQuoteBankUC_FK <> "" AndAlso objDealFinancingQuote.IsRelatedContactSaved(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBankUC_FK, Long)) = False Then
            AddContactAsPropertyContact(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBankUC_FK, Long))
        End If

        If mDealFinancingQuoteInfo.DealFinancingQuoteBankerUC_FK <> "" AndAlso objDealFinancingQuote.IsRelatedContactSaved(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBankerUC_FK, Long)) = False Then
            AddContactAsPropertyContact(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBankerUC_FK, Long))
        End If

        If mDealFinancingQuoteInfo.DealFinancingQuoteBrokerUC_FK <> "" AndAlso objDealFinancingQuote.IsRelatedContactSaved(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBrokerUC_FK, Long)) = False Then
            AddContactAsPropertyContact(mpropUC, CType(mDealFinancingQuoteInfo.DealFinancingQuoteBrokerUC_FK, Long))
        End If

    End Sub

    ''' <summary>
    ''' The BankUC parameter takes any contact key; SavePropertyContacts also passes banker and
    ''' broker keys through it. The contact is flagged as saved before it is added to the property.
    ''' </summary>
    Private Sub AddContactAsPropertyContact(ByVal PropertyUC As Long, ByVal BankUC As Long)

        Dim objPC As New clsRelatedContact
        Dim objRCD As New SYSATRARelatedContact("TalneVio LLC", "TalneVio")

        objPC.ContactUniqueCode = CStr(BankUC)
        objPC.ContactSaved = True
        objRCD.AddPropertyRelatedContact(PropertyUC, objPC)

    End Sub


    ''' <summary>
    ''' Opens the contact form for the double-clicked bank contact. Rows shown as restricted are
    ''' ignored.
    ''' </summary>
    Private Sub GexBankContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GexBankContacts.DoubleClick
        'Pop the contact form
        Dim intContactUC As Long

        Dim cABookName As String

        cABookName = Functions.GridEx.GetSelectedCellValue(GexBankContacts, "Bank Contact", True, True)
        If cABookName = "<<Restricted Contact>>" Then
            Exit Sub
        End If

        ' Val turns a blank or non-numeric HiddenUC into 0, and the check below then opens
        ' nothing.
        intContactUC = CLng(Val(Functions.GridEx.GetSelectedCellValue(GexBankContacts, "HiddenUC", True, True)))

        If intContactUC <> 0 Then
            Global.TalneVio.ContactForm.ShowContactForm(intContactUC, 0L, Nothing)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' A new quote amount notifies listeners and reruns the fee maths. If a fee amount is set, the
    ''' percent is recomputed from it; otherwise a set percent recomputes the fee.
    ''' </summary>
    Private Sub txtQuoteReceived_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuoteReceived.ValueChanged
        ' The data-changed event is held back until initialization is done, so filling the form
        ' does not report edits.
        If Me.initializationDone Then
            RaiseEvent TransFinanceDetailControlData_Changed(Me)
        End If

        If txtQuoteReceived.Text <> "" Then
            RaiseEvent TransFinanceQuoteReceived_Changed(Me)
        End If

        If txtBankFee.Value <> 0 Then
            CalculateFeePercent()
        ElseIf txtBankFeePercent.Value <> 0 Then
            CalculateFee()
        End If
    End Sub

#Region "Custom Attributes"

    ''' <summary>
    ''' Rebinds the custom-attribute control to this quote's key and its attribute collection.
    ''' </summary>
    Private Sub RefreshCustomAttributes()
        Dim dummyarray() As String = Split("", " ", -1, CompareMethod.Binary)
        fvCustomAttributes.SetupNewControl(FenriLio.Enums.eTables.eQuoteTable, CType(mDealFinancingQuoteInfo.DealFinancingQuoteUC, Long), dummyarray, mDealFinancingQuoteInfo.CustomAttributeCollection)
    End Sub
    Private Sub FillCustomAttributeCollectionObject()
        fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)

    End Sub
#End Region

    ''' <summary>
    ''' Example: fee 10000 on a quote of 1000000 gives 10000 / 1000000 * 100 = 1 percent. If either
    ''' value is 0, the percent is blanked.
    ''' </summary>
    Private Sub CalculateFeePercent()
        If txtBankFee.Value <> 0 And txtQuoteReceived.Value <> 0 Then

            txtBankFeePercent.Value = txtBankFee.Value / txtQuoteReceived.Value * 100

        Else

            txtBankFeePercent.Value = ""

        End If

    End Sub

    ''' <summary>
    ''' Reverse of CalculateFeePercent: 0.5 percent of 1000000 gives 1000000 * 0.5 * 0.01 = 5000. If
    ''' either value is 0, the fee is blanked.
    ''' </summary>
    Private Sub CalculateFee()
        If txtBankFeePercent.Value <> 0 And txtQuoteReceived.Value <> 0 Then

            txtBankFee.Value = txtQuoteReceived.Value * txtBankFeePercent.Value * 0.01
        Else
            txtBankFee.Value = ""

        End If
    End Sub

    ''' <summary>
    ''' Only the box being typed in drives the recalculation. The other box's ValueChanged then
    ''' finds a different active control and does not calculate back, so the two boxes do not loop.
    ''' </summary>
    Private Sub txtBankFee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBankFee.ValueChanged

        Activate_Save(sender, e)
        If Functions.Misc.GetActiveControl(Me) Is txtBankFee Then
            CalculateFeePercent()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the fee handler, for the percent box.
    ''' </summary>
    Private Sub txtBankFeePercent_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBankFeePercent.ValueChanged
        Activate_Save(sender, e)
        If Functions.Misc.GetActiveControl(Me) Is txtBankFeePercent Then
            CalculateFee()
        End If
    End Sub

    ''' <summary>
    ''' Checks six numeric fields in a fixed order, and only the first one over the 214748.3647
    ''' ceiling is reported. Blank or zero entries pass because of the Val test. For example, a
    ''' spread rate of 250000 shows "The spread rate is too large." When a check fails, the function
    ''' ends without Return, so it yields False; True comes only when all six pass.
    ''' </summary>
    Private Function ValidateSaves() As Boolean

        If Val(txtSpreadRate.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtSpreadRate.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("spread rate", True)
        ElseIf Val(txtIndexRate.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtIndexRate.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("index rate", True)
        ElseIf Val(txtPrePaymentLockout.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtPrePaymentLockout.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("pre-payment lockout amount", True)
        ElseIf Val(txtLoanToValue.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtLoanToValue.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("loan-to-value", True)
        ElseIf Val(txtFloorRate.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtFloorRate.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("floor rate", True)
        ElseIf Val(txtCapRate.Text) <> 0 AndAlso CType(ZallaLix.GlobalFunctions.SqlFormatNumberValue(txtCapRate.Text, True, 4), Double) > 214748.3647 Then
            ErrMsg("cap rate", True)
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds the message from the field name and the size flag. A False flag reads "too small",
    ''' though every call shown passes True.
    ''' </summary>
    Private Sub ErrMsg(ByVal field As String, ByVal toolarge As Boolean)
        MsgBoxes.StandardError("The " & field & " is too " & IIf(toolarge, "large", "small") & ".", "Invalid")
    End Sub
End Class
