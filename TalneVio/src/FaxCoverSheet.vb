' Shows a fax cover sheet form, fills it from the address book and the current user's contact
' record, and prints it. OpenToPrint creates the form, loads both contact combos from one query,
' fills the recipient and sender fields and then shows it as a dialog. mFirstLoad stays True
' during that setup so the combo handlers do not reload contacts while the lists are being filled.
' After setup, picking a To or From contact replaces the shared mContact and refreshes the
' matching text boxes. The notes box is limited to 24 lines by reverting edits, can be spell
' checked through Word automation, and is printed with the other fields from a one-row dataset.
Imports FenriLio.Enums
Imports FenriLio.PublicVariables
Imports SRCustomControls
Imports ZallaLix
Imports ZallaLix.Global.PublicVariables
Imports SRBusinessLogic
Imports SRBusinessLogic.Global.Functions
Imports TalneVio.Global.Functions
Imports TalneVio.Global.MsgBoxes

Public Class FaxCoverSheet
    Inherits SRCustomControls.SRForm

#Region "Private Class Variables"
    ''' <summary>
    ''' Mode passed in by OpenToPrint; it is stored here but nothing shown reads it.
    ''' </summary>
    Private mOpenMode As eTables
    ''' <summary>
    ''' The contact last loaded by a combo selection. The To handlers refresh the recipient boxes
    ''' from it, and the From handler refreshes the sender boxes from it, so whichever combo changed
    ''' last owns it.
    ''' </summary>
    Private mContact As clsAddressBook
    ''' <summary>
    ''' Shared business object used by the combo handlers to look up the picked contact; several
    ''' methods declare a local of the same name that hides it.
    ''' </summary>
    Private objContact As New SRBLAddressBook
    ''' <summary>
    ''' True only inside OpenToPrint, so the combo handlers do nothing while the combos are filled
    ''' and preselected.
    ''' </summary>
    Private mFirstLoad As Boolean
    'Spell Check Variables
    Private textIsSelected As Boolean
    ''' <summary>
    ''' Caret and selection length captured by refreshGlobals before an edit, so
    ''' txtNotes_TextChanged can put them back when it reverts an edit.
    ''' </summary>
    Private lastCaretPos As Int64
    Private lastSelectionLength As Int64
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Both combos use the same SQL. The display expression joins first, middle and last names with
    ''' single spaces and uses ABookFileAs only when all three are empty; for example, "Ann", "" and
    ''' "Lee" give "Ann Lee".
    ''' </summary>
    Private Sub InitializeControls()
        Dim objContact As New SRBLAddressBook
        Dim sql As String

        sql = objContact.GetContactsForUserSQL(IdsForAllContactsLists, CurrentUserContactInfo.UniqueCode, AdminSettings.TeamSettings, MyTeams, "Value", "CASE WHEN COALESCE (ABookFirstName, '')+COALESCE (ABookMiddleName, '') + COALESCE(ABookLastName,'')='' THEN COALESCE(ABookFileAs,'') ELSE Coalesce(ABookFirstName, '') + CASE WHEN COALESCE (ABookFirstName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookMiddleName, '') + CASE WHEN COALESCE (ABookMiddleName, '')='' THEN '' ELSE ' ' END + Coalesce(ABookLastName, '') END", "Display", "", "", "Display", False, False, 0, 0, "", "", False)
        FillComboboxWithSql(cmbTo, sql, False, False)
        ' The To combo is preselected only when a contact was passed in. From always starts on the
        ' current user.
        If Not (mContact Is Nothing) Then
            SetComboSelectionValue(cmbTo, mContact.UniqueCode)
        End If

        FillComboboxWithSql(cmbFrom, sql, False, False)
        SetComboSelectionValue(cmbFrom, CurrentUserContactInfo.UniqueCode)
    End Sub

    ''' <summary>
    ''' Order matters: mContact must be set before InitializeControls and FillFaxCoverSheetForm read
    ''' it, and mFirstLoad must stay True until both have run.
    ''' </summary>
    Public Shared Sub OpenToPrint(ByVal mode As eTables, ByVal addressbook As clsAddressBook)
        Dim frmNew As New FaxCoverSheet()

        frmNew.mFirstLoad = True
        frmNew.mOpenMode = mode
        frmNew.mContact = addressbook
        frmNew.InitializeControls()

        'Load Form
        frmNew.FillFaxCoverSheetForm()

        frmNew.mFirstLoad = False
        TalneVioApp.MainForm.DisplayDialogForm(frmNew)
    End Sub

    ''' <summary>
    ''' Fills the recipient fields first, then the sender fields from the current user. Email uses
    ''' the first non-empty address in the order EMail1, EMail2, EMail3, and fax uses the first
    ''' non-empty number in the order business, other, home.
    ''' </summary>
    Private Function FillFaxCoverSheetForm()
        Dim objContact As New SRBLAddressBook
        Dim rslt As String

        'Refresh Contact Info
        RefreshContactInfo()

        txtDate.Text = Today
        ' Prefixing "" turns a Nothing part into an empty string, so empty parts are skipped; for
        ' example, "12 Main St", "", "Austin", "TX", "78701" give "12 Main St Austin, TX 78701".
        txtUserAddress.Text = IIf("" & CurrentUserContactInfo.MainLocation.Address1 = "", "", CurrentUserContactInfo.MainLocation.Address1 & " ") & IIf("" & CurrentUserContactInfo.MainLocation.Address2 = "", "", CurrentUserContactInfo.MainLocation.Address2 & " ") & IIf("" & CurrentUserContactInfo.MainLocation.City = "", "", CurrentUserContactInfo.MainLocation.City & ", ") & CurrentUserContactInfo.MainLocation.State & " " & CurrentUserContactInfo.MainLocation.ZipCode
        txtUserEmail.Text = IIf("" & CurrentUserContactInfo.EMail1 = "", IIf("" & CurrentUserContactInfo.EMail2 = "", IIf("" & CurrentUserContactInfo.EMail3 = "", "", CurrentUserContactInfo.EMail3), CurrentUserContactInfo.EMail2), CurrentUserContactInfo.EMail1)
        rslt = objContact.GetABookMainPhoneNumber(CurrentUserContactInfo.UniqueCode)
        txtUserPhone.Text = rslt
        txtUserFax.Text = IIf("" & CurrentUserContactInfo.PhoneBusinessFax = "", IIf("" & CurrentUserContactInfo.PhoneOtherFax = "", IIf("" & CurrentUserContactInfo.PhoneHomeFax = "", "", CurrentUserContactInfo.PhoneHomeFax), CurrentUserContactInfo.PhoneOtherFax), CurrentUserContactInfo.PhoneBusinessFax)
    End Function

    ''' <summary>
    ''' Sets only the recipient fax and phone. For an individual, fax falls back from business fax
    ''' to other fax, then home fax, then home phone, and the phone comes from the main-number
    ''' lookup. Companies and entities use only the business fax, and their phone falls back from
    ''' business phone to toll-free. If mContact is Nothing or of any other type, the boxes keep
    ''' their current text.
    ''' </summary>
    Private Sub RefreshContactInfo()
        Dim objContact As New SRBLAddressBook
        Dim rslt As String
        If Not mContact Is Nothing Then
            If TypeOf mContact Is clsAddressBookIndividual Then
                With CType(mContact, clsAddressBookIndividual)
                    rslt = objContact.GetABookMainPhoneNumber(.UniqueCode)
                    txtFax.Text = IIf("" & .PhoneBusinessFax = "", IIf("" & .PhoneOtherFax = "", IIf("" & .PhoneHomeFax = "", IIf("" & .PhoneHome = "", "", .PhoneHome), .PhoneHomeFax), .PhoneOtherFax), .PhoneBusinessFax)
                    txtPhone.Text = rslt
                End With
            ElseIf TypeOf mContact Is clsAddressBookCompany Then
                With CType(mContact, clsAddressBookCompany)
                    txtFax.Text = .PhoneBusinessFax
                    txtPhone.Text = IIf("" & .PhoneBusiness1 = "", .PhoneTollFree, .PhoneBusiness1)
                End With
            ElseIf TypeOf mContact Is clsAddressBookEntity Then
                With CType(mContact, clsAddressBookEntity)
                    rslt = objContact.GetABookMainPhoneNumber(.UniqueCode)
                    txtFax.Text = .PhoneBusinessFax
                    txtPhone.Text = IIf("" & .PhoneBusiness1 = "", .PhoneTollFree, .PhoneBusiness1)
                End With
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the sender fields from mContact. Unlike FillFaxCoverSheetForm, the city is followed by
    ''' a space instead of a comma, and for companies and entities the phone is PhoneBusiness1 with
    ''' no toll-free fallback.
    ''' </summary>
    Private Sub RefreshUserInfo()
        Dim objContact As New SRBLAddressBook
        Dim rslt As String
        If Not mContact Is Nothing Then
            If TypeOf mContact Is clsAddressBookIndividual Then
                With CType(mContact, clsAddressBookIndividual)
                    rslt = objContact.GetABookMainPhoneNumber(.UniqueCode)
                    txtUserFax.Text = IIf("" & .PhoneBusinessFax = "", IIf("" & .PhoneOtherFax = "", IIf("" & .PhoneHomeFax = "", IIf("" & .PhoneHome = "", "", .PhoneHome), .PhoneHomeFax), .PhoneOtherFax), .PhoneBusinessFax)
                    txtUserAddress.Text = IIf("" & .MainLocation.Address1 = "", "", .MainLocation.Address1 & " ") & IIf("" & .MainLocation.Address2 = "", "", .MainLocation.Address2 & " ") & IIf("" & .MainLocation.City = "", "", .MainLocation.City & " ") & .MainLocation.State & " " & .MainLocation.ZipCode
                    txtUserEmail.Text = IIf("" & .EMail1 = "", IIf("" & .EMail2 = "", IIf("" & .EMail3 = "", "", .EMail3), .EMail2), .EMail1)
                    rslt = objContact.GetABookMainPhoneNumber(.UniqueCode)
                    txtUserPhone.Text = rslt
                End With
            ElseIf TypeOf mContact Is clsAddressBookCompany Then
                With CType(mContact, clsAddressBookCompany)
                    txtUserAddress.Text = IIf("" & .MainLocation.Address1 = "", "", .MainLocation.Address1 & " ") & IIf("" & .MainLocation.Address2 = "", "", .MainLocation.Address2 & " ") & IIf("" & .MainLocation.City = "", "", .MainLocation.City & " ") & .MainLocation.State & " " & .MainLocation.ZipCode
                    txtUserFax.Text = .PhoneBusinessFax
                    txtUserPhone.Text = .PhoneBusiness1
                    txtUserEmail.Text = IIf("" & .EMail1 = "", IIf("" & .EMail2 = "", IIf("" & .EMail3 = "", "", .EMail3), .EMail2), .EMail1)
                End With
            ElseIf TypeOf mContact Is clsAddressBookEntity Then
                With CType(mContact, clsAddressBookEntity)
                    rslt = objContact.GetABookMainPhoneNumber(.UniqueCode)
                    txtUserAddress.Text = IIf("" & .MainLocation.Address1 = "", "", .MainLocation.Address1 & " ") & IIf("" & .MainLocation.Address2 = "", "", .MainLocation.Address2 & " ") & IIf("" & .MainLocation.City = "", "", .MainLocation.City & " ") & .MainLocation.State & " " & .MainLocation.ZipCode
                    txtUserFax.Text = .PhoneBusinessFax
                    txtUserPhone.Text = .PhoneBusiness1
                    txtUserEmail.Text = IIf("" & .EMail1 = "", IIf("" & .EMail2 = "", IIf("" & .EMail3 = "", "", .EMail3), .EMail2), .EMail1)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tells the main form the dialog is closing before this form is closed and disposed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub
#End Region

#Region "Print Fax Reports"

#Region "Spell Check"
    ''' <summary>
    ''' Returns oldText unchanged if nothing later assigns a new value. Word hands back the content
    ''' with a trailing paragraph mark and uses a bare CR between lines, so the text is trimmed and
    ''' its line breaks are converted back to CRLF for the text box; for example, "teh cat" comes
    ''' back as "the cat" plus CR and ends up as "the cat".
    ''' </summary>
    Private Function SpellCheck(ByVal oldText As String) As String
        Dim objWord, objDoc
        Dim strSpellCheck As String
        SpellCheck = oldText
        objWord = SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Word.Application", "localhost")

        objDoc = objWord.Documents.Add(, , , False)
        objDoc.Activate()
        objWord.WindowState = 2
        objWord.Visible = False

        objDoc.Content.text = oldText
        objDoc.CheckSpelling()

        strSpellCheck = objDoc.Content.text
        If strSpellCheck.EndsWith(vbCr) Then strSpellCheck = strSpellCheck.Substring(0, strSpellCheck.Length - 1)

        ' Both calls pass savechanges 0 so the temporary document is discarded and Word exits
        ' without prompting.
        objDoc.Close(savechanges:=0)
        objWord.Quit(savechanges:=0)

        strSpellCheck = Replace(strSpellCheck, vbCr, vbCrLf)

        SpellCheck = strSpellCheck
    End Function
#End Region

    ''' <summary>
    ''' Only writes back text that Word changed.
    ''' </summary>
    Private Sub cmdSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpellCheck.Click
        Dim tempText As String, tempText2 As String
        'Call the SpellCheck Function that calls into MS Word to spell check the fax notes
        tempText = Me.txtNotes.Text
        tempText2 = SpellCheck(Me.txtNotes.Text)

        'Put the Spell Checked text back into the fax notes
        If tempText2 <> tempText Then
            Me.txtNotes.Text = tempText2

            ' Assigning Text raises txtNotes_TextChanged, which puts the previous text back when
            ' the result would exceed 24 lines. An unchanged box after the assignment therefore
            ' means the corrected text was rejected.
            If Me.txtNotes.Text = tempText Then
                MsgBox("Spell Check Exceeded Maximum Text Size.  No Changes Were Made.", 48, "Text Size Overflow")
            End If
        End If

        StandardInformation("Spell Check Complete.", "Spell Check Complete")
    End Sub

    ''' <summary>
    ''' Copies every box and combo text into one row of a new dataset for the report. A checked box
    ''' becomes "X"; an unchecked one becomes a fixed run of spaces ending in a period, and the
    ''' length differs per field.
    ''' </summary>
    Private Function FillFaxDataSet() As dsFaxCoverSheet
        Dim dset As New dsFaxCoverSheet
        Dim table As dsFaxCoverSheet.FaxCoverSheetDataTable = dset.FaxCoverSheet
        Dim row As dsFaxCoverSheet.FaxCoverSheetRow = table.NewFaxCoverSheetRow

        row.FCSTo = cmbTo.Text
        row.FCSFax = txtFax.Text
        row.FCSPhone = txtPhone.Text
        row.FCSRe = txtRe.Text
        row.FCSFrom = cmbFrom.Text
        row.FCSNumPages = txtPages.Text
        row.FCSDate = txtDate.Text
        row.FCSCC = txtCC.Text
        row.FCSNotes = txtNotes.Text
        row.FCSUserAddress = txtUserAddress.Text
        row.FCSUserEmail = txtUserEmail.Text
        row.FCSUserPhone = txtUserPhone.Text
        row.FCSUserFax = txtUserFax.Text

        If chkUrgent.Checked Then
            row.FCSUrgent = "X"
        Else
            row.FCSUrgent = "            ."
        End If

        If chkForReview.Checked Then
            row.FCSForReview = "X"
        Else
            row.FCSForReview = "             ."
        End If

        If chkPleaseComment.Checked Then
            row.FCSPleaseComment = "X"
        Else
            row.FCSPleaseComment = "          ."
        End If

        If chkPleaseReply.Checked Then
            row.FCSPleaseReply = "X"
        Else
            row.FCSPleaseReply = "            ."
        End If


        table.AddFaxCoverSheetRow(row)

        Return dset

    End Function
    ''' <summary>
    ''' The report viewer is modal, so this form closes only after the preview is dismissed.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim dset As dsFaxCoverSheet

        Dim frm As New frmReportViewer
        dset = FillFaxDataSet()
        frm.loadFaxCoverSheet(dset)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing

        Me.Close()
        Me.Dispose()
    End Sub

#End Region

#Region "Spell Check fix.  Couldn't do it in TurnIn.vb since it Inherits SRForm"
    ''' <summary>
    ''' Takes a snapshot of the notes selection before each edit, so a rejected edit can restore the
    ''' caret to where it was.
    ''' </summary>
    Private Sub refreshGlobals()
        If txtNotes.SelectionLength > 0 Then
            Me.textIsSelected = True
        Else
            Me.textIsSelected = False
        End If
        Me.lastCaretPos = txtNotes.SelectionStart
        Me.lastSelectionLength = txtNotes.SelectionLength
    End Sub

    Private Sub cmbTo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTo.SelectedValueChanged
        If mFirstLoad = False Then
            If cmbTo.SelectedIndex <> -1 Then
                ' Val turns the selected value string into a number, and any text without a
                ' numeric prefix becomes 0.
                mContact = objContact.GetContactInfo(Val(GetComboSelectionValue(cmbTo)))
                RefreshContactInfo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches typed text against the list. If nothing matches, mContact becomes a new empty
    ''' individual, which clears the fax box through the home-phone fallback chain.
    ''' </summary>
    Private Sub cmbTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo.Leave
        If mFirstLoad = False Then
            SetComboSelectionDisplay(cmbTo, cmbTo.Text)

            If cmbTo.SelectedIndex <> -1 Then
                mContact = objContact.GetContactInfo(Val(GetComboSelectionValue(cmbTo)))
                RefreshContactInfo()
            Else
                mContact = New clsAddressBookIndividual
                RefreshContactInfo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Carries no Handles clause, so it runs only if wired elsewhere. It reloads the To contact,
    ''' not the From contact.
    ''' </summary>
    Private Sub cmbFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mFirstLoad = False Then
            If cmbTo.SelectedIndex <> -1 Then
                mContact = objContact.GetContactInfo(Val(GetComboSelectionValue(cmbTo)))
                RefreshContactInfo()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Carries no Handles clause. It refreshes the recipient fields, not the sender fields, from
    ''' the From selection.
    ''' </summary>
    Private Sub cmbFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If mFirstLoad = False Then
            SetComboSelectionValue(cmbFrom, cmbFrom.Text)

            If cmbFrom.SelectedIndex <> -1 Then
                mContact = objContact.GetContactInfo(Val(GetComboSelectionValue(cmbFrom)))
                RefreshContactInfo()
            Else
                mContact = New clsAddressBookIndividual
                RefreshContactInfo()
            End If

        End If
    End Sub

    'Using msg_getlinecount to determine where the textbox begins wordwrapping.  Then toss a beep at the user when they try to exceed the maximum number of lines.
    Private Const EM_GetLINECOUNT As Int32 = &HBA
    ''' <summary>
    ''' Win32 SendMessage into the edit control; with EM_GETLINECOUNT the return value counts
    ''' wrapped display lines, not just hard line breaks.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Int32, ByRef lParam As Int32) As Int32
    ''' <summary>
    ''' Set while the handler writes Text itself, so the TextChanged event raised by that write is
    ''' ignored.
    ''' </summary>
    Private IsHandled As Boolean
    ''' <summary>
    ''' Last notes text that fit within 24 lines; edits that go over the limit are rolled back to
    ''' it.
    ''' </summary>
    Private txt As String
    Private Sub txtNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        'get number of lines in textbox
        Dim LineCount As Int32 = SendMessage(Me.txtNotes.Handle, EM_GetLINECOUNT, 0, 0)
        'Start of code.  Checks for linecount greater than 24.  Because I'm setting it to the last index of the control.
        'Setting to >24 prior to carriage return being pressed, since Word counts a newline char as SR counts a carraige return.
        If Not IsHandled Then 'continue processing
            ' When text was selected before the change, the typed key replaced it. That one event
            ' clears the flag before the line check.
            If Me.textIsSelected = True Then
                Me.textIsSelected = False
            End If
                If LineCount > 24 Then
                    IsHandled = True
                    Beep()
                    Me.txtNotes.Text = txt 'restore textbox to keep the slate clean ;-)
                    Me.txtNotes.SelectionStart = Me.lastCaretPos
                    Me.txtNotes.SelectionLength = Me.lastSelectionLength
                    IsHandled = False
                Else
                    txt = Me.txtNotes.Text 'if not max lines yet the make text = textbox ie progress! :-)
                End If
                ' Records the selection after the change so the next revert starts from a valid
                ' position.
                refreshGlobals()
        End If
        'End of code
    End Sub

    ''' <summary>
    ''' Errors from setting the selection are ignored.
    ''' </summary>
    Private Sub txtNotes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.GotFocus
        On Error Resume Next
        ' Selecting everything on focus sets textIsSelected whenever the notes are not empty.
        Me.txtNotes.SelectionStart = 0
        Me.txtNotes.SelectionLength = Len(Me.txtNotes.Text)
        refreshGlobals()
    End Sub

    Private Sub txtNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.DoubleClick
        refreshGlobals()
    End Sub

    Private Sub txtNotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNotes.KeyDown
        refreshGlobals()
    End Sub

    Private Sub txtNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.Click
        refreshGlobals()
    End Sub
#End Region

    ''' <summary>
    ''' Loads the chosen sender into mContact and refreshes only the sender boxes. Any later
    ''' recipient refresh then reads this contact until a To handler reloads it.
    ''' </summary>
    Private Sub cmbFrom_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom.SelectedValueChanged
        If mFirstLoad = False Then
            If cmbFrom.SelectedIndex <> -1 Then
                mContact = objContact.GetContactInfo(Val(GetComboSelectionValue(cmbFrom)))
                RefreshUserInfo()
            End If
        End If
    End Sub
End Class
