Imports TalneVio.Global.MsgBoxes
Imports FenriLio.Functions.DataFormat
Imports FenriLio.Enums
Imports ZallaLix

Partial Public Class TransLeaseDetailsControl
    Inherits System.Windows.Forms.UserControl

    'raised when the Monthly rent is changed

    Public Delegate Sub TransLeaseDetailControlData_ChangedEventHandler(ByVal sender As Object)
    Public Delegate Sub TransLeaseMonthlyRent_ChangedEventHandler(ByVal sender As Object)
    Public Delegate Sub TransLeaseNotesSave_ClickEventHandler(ByVal sender As Object)

#Region "Declarations "

#End Region


#Region "Event declarations "

    Private Enum eOfferTabPages
        eMainInfo
        eMoreInfo
        eHistory
        eNotes
        eDocuments
    End Enum
#End Region

    Private Sub cmbTenant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTenant.Click
        'changes to see if using the label/combo/hidden menu and cols
        If cmbTenant.Text = "" Then
            Me.cmdTenant.Visible = False
            Me.lblTenant.Visible = True
        Else
            Me.cmdTenant.Visible = True
            Me.lblTenant.Visible = False
        End If
    End Sub

    Private Sub cmbtenant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTenant.TextChanged
        'changes to see if using the label/combo/hidden menu and cols
        If cmbTenant.Text = "" Then
            Me.cmdTenant.Visible = False
            Me.lblTenant.Visible = True
        Else
            Me.cmdTenant.Visible = True
            Me.lblTenant.Visible = False
        End If
    End Sub

    Private Sub cmdEmailTenant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailTenant.Click
        Dim ctuc As Long
        Dim deal As Long
        Dim frmMessage As frmEmailOptions

        ' A disabled combo marks a restricted contact. The user is warned instead of being allowed
        ' to email it.
        If cmbTenant.Enabled = False Then
            StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        End If
        'check if there is anything selected in the combo box...if not then exit gracefully
        If cmbTenant.SelectedItem Is Nothing Then Exit Sub

        'get the contact to send the email to
        ctuc = CLng(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbTenant))

        'this is so the email has the record in both the contact history and the specific deal history
        deal = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(LeasingUC, FenriLio.Enums.eDealTypes.eLeasingDeal)

        'get the user control for the frm email options
        frmMessage = New frmEmailOptions()


        frmMessage.openEmailOptions(frmEmailOptions.comingFromForms.eLease, _
                                     offeruc, _
                                      ctuc, _
                                        0, _
                     "", _
                    deal, 0, False, 0, "")

    End Sub

    Private Sub cmdFaxtenant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFaxTenant.Click
        Try
            ' This check runs before the hourglass is set. The Exit Sub still passes through
            ' Finally, so the cursor is reset either way.
            If cmbTenant.Enabled = False Then
                StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()
            'check if there is anything selected in the combo box...if not then exit gracefully
            If cmbTenant.SelectedItem IsNot Nothing Then
                Dim CoverSheet As New FaxCoverSheet
                Dim ContactInfo As clsAddressBookIndividual
                Dim objAddressBook As New SRBusinessLogic.SRBLAddressBook
                ContactInfo = New clsAddressBookIndividual()

                Dim companyUc As Integer = CType(cmbTenant.SelectedItem.Value, Integer)

                ContactInfo = objAddressBook.GetContactInfo(companyUc)

                FaxCoverSheet.OpenToPrint(eTables.eLeaseTable, ContactInfo)

            End If

        Catch ex As Exception
            ' Any failure in the lookup or print goes to the shared error handler instead of
            ' escaping the click handler.
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

#Region " Fax/print cover sheet  "

    'annualRentPerSqFt = ((MonthlyRent * 12) / totalnuml sq ft)
    Public Sub setupVisibleTextFields(ByVal dealcreatoruc As String, ByVal directuc As String)

    End Sub

    'first make sure that the value has actually changed
    Private Sub txtAnnualRentPerSqFt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualRentPerSqFt.TextChanged

        ' This flag blocks re-entry. Each rent handler writes into the other rent boxes, and those
        ' writes raise their own TextChanged handlers. The flag stops that chain after one pass,
        ' so only the box the user typed in drives the recalculation.
        If valueChanged Then Exit Sub

        ' Val of blank or non-numeric text is 0, and 0 tests as False. So clearing the box or
        ' typing zero recalculates nothing and leaves the other rent boxes as they were.
        If (Val(GetOnlyNumbersAndDecimal(txtAnnualRentPerSqFt.Text))) Then
            valueChanged = True

            'calculate the annual rent from the square feet info
            CalculateAnnualRentFromSqFtInfo()

            'and now calculate the monthly rent based on the annualRent
            'the textchanged event should arise only on the very first change, but no futher recalcuation for thsi cycle of events 
            'should occur
            CalculateMonthlyRentFromAnnualRent()

            ' The flag must be reset here, or every later edit in any rent box would be ignored.
            valueChanged = False
        End If

    End Sub

    Private Sub CalculateAnnualRentFromMonthlyRent()
        Dim localMonthlyRent As Double
        Dim localAnnualRent As Double

        'take out commas, dollar signs etc, and turn into a number
        localMonthlyRent = Val(GetOnlyNumbersAndDecimal(txtMonthlyRent.Text))

        'Multiply monthlyRent * 12
        localAnnualRent = Val(GetOnlyNumbersAndDecimal(SRBusinessLogic.SRBLFinancialCalculations.CalculateMultiplication(localMonthlyRent, 12)))
        'if conversion successful....save it to the text field
        If localAnnualRent Then
            txtAnnualRent.Text = CStr(localAnnualRent)

        End If

    End Sub

    Private Sub CalculateAnnualRentFromSqFtInfo()
        Dim localAnnualRentPerSqFt As Double
        Dim localAnnualRent As Double
        Dim localNumSqFt As Double

        'grab the annual rent per sqft and see if it is the correct number
        'take out commas, dollar signs etc, and turn into a number
        localAnnualRentPerSqFt = Val(GetOnlyNumbersAndDecimal(txtAnnualRentPerSqFt.Text))
        localNumSqFt = Val(GetOnlyNumbersAndDecimal(txtNumSqFt.Text))

        'Multiply AnualRentPerSqFt * numsqft
        localAnnualRent = Val(GetOnlyNumbersAndDecimal(SRBusinessLogic.SRBLFinancialCalculations.CalculateMultiplication(localAnnualRentPerSqFt, localNumSqFt)))
        'if conversion successful....save it to the text field
        If localAnnualRent Then
            txtAnnualRent.Text = CStr(localAnnualRent)

        End If

    End Sub

    Private Sub txtnumSqFt_textChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSqFt.TextChanged
        ' Three boxes change in this order: annual rent from per-square-foot rent, then
        ' per-square-foot rent from that new annual rent, then monthly rent. Monthly must come
        ' last because it reads the annual rent box. Example: 1,500 sq ft at 20 per sq ft gives
        ' 30,000 annual and 2,500 monthly.
        If valueChanged Then Exit Sub

        If (Val(GetOnlyNumbersAndDecimal(txtNumSqFt.Text))) Then

            valueChanged = True
            CalculateAnnualRentFromSqFtInfo()

            CalculateAnnualRentPerSqFtRent()

            CalculateMonthlyRentFromAnnualRent()
            valueChanged = False
        End If


    End Sub

    Private Sub CalculateAnnualRentPerSqFtRent()
        Dim localAnnualRent As Double
        Dim localNumSqFt As Double
        Dim localAnnualRentPerSqFt As Double


        'take out commas, dollar signs etc, and turn into a number
        localAnnualRent = Val(GetOnlyNumbersAndDecimal(txtAnnualRent.Text))
        localNumSqFt = Val(GetOnlyNumbersAndDecimal(txtNumSqFt.Text))

        ' Example: 30,000 annual over 1,500 sq ft gives 20. A zero result fails the test below, so
        ' the previous per-square-foot text stays.
        localAnnualRentPerSqFt = Val(GetOnlyNumbersAndDecimal(SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(localAnnualRent, localNumSqFt)))
        'if conversion successful....save it to the text field
        If localAnnualRentPerSqFt Then
            txtAnnualRentPerSqFt.Text = CStr(localAnnualRentPerSqFt)

        End If

    End Sub

    Private Sub CalculateMonthlyRentFromAnnualRent()
        Dim localAnnualRentPerSqFt As Double
        Dim localMonthlyRent As Double

        'take out commas, dollar signs etc, and turn into a number
        localAnnualRentPerSqFt = Val(GetOnlyNumbersAndDecimal(txtAnnualRent.Text))

        'Divide the annual rent by 12
        localMonthlyRent = Val(GetOnlyNumbersAndDecimal(SRBusinessLogic.SRBLFinancialCalculations.CalculateDivision(localAnnualRentPerSqFt, 12)))
        'if conversion successful....save it to the text field
        If localMonthlyRent Then
            txtMonthlyRent.Text = CStr(localMonthlyRent)

        End If

    End Sub


    'when the monthly rent textchanged
    Private Sub txtMonthlyRent_textChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthlyRent.TextChanged

        If valueChanged Then Exit Sub
        If (Val(GetOnlyNumbersAndDecimal(txtMonthlyRent.Text))) Then
            ' Annual rent is rebuilt first because the per-square-foot step reads the annual rent
            ' box. Example: 2,500 monthly gives 30,000 annual, which over 1,500 sq ft gives 20 per
            ' sq ft.
            valueChanged = True
            CalculateAnnualRentFromMonthlyRent()
            CalculateAnnualRentPerSqFtRent()

            valueChanged = False
        End If

    End Sub

    'when the annual rent text changes
    Private Sub txtAnnualRent_textchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnnualRent.TextChanged
        If valueChanged Then Exit Sub

        If (Val(GetOnlyNumbersAndDecimal(txtAnnualRent.Text))) Then
            ' Both steps read only the annual rent box, so their order does not change the result.
            ' Example: 30,000 annual gives 2,500 monthly, and 20 per sq ft over 1,500 sq ft.
            valueChanged = True

            'and now calculate the monthly rent based on the annualRent
            'the textchanged event should arise only on the very first change, but no futher recalcuation for thsi cycle of events 
            'should occur
            CalculateMonthlyRentFromAnnualRent()
            CalculateAnnualRentPerSqFtRent()
            valueChanged = False


        End If
    End Sub

#End Region

    Private Sub cmbTenant_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTenant.Leave
        'If nohting selected in combo then see if new tenant
        If cmbTenant.SelectedItem Is Nothing Then
            Dim tenant As String = Trim(cmbTenant.Text)
            'so do a check to see if we need to auto-add the new contact
            If tenant <> "" Then

                Dim tenantuc As Long
                'first thing... add the new contact to the contact list 
                tenantuc = TalneVio.Global.Functions.Contact.QuickAddContact(tenant, eABookClassTypes.eTenant, eABookEntityTypes.eCompany)
                'refresh the two combos
                PopulateCombos()
                'and now set the value of the return value
                'select the newly added contact in the combo 
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmbTenant, CStr(tenantuc))

            End If
        End If

        'changes to see if using the label/combo/hidden menu and cols
        If cmbTenant.Text <> "" Then
            Me.cmdTenant.Visible = True
            Me.lblTenant.Visible = False
        Else
            Me.cmdTenant.Visible = False
            Me.lblTenant.Visible = True
        End If
    End Sub

#Region " Leasehistory TAB events "
    Private Sub txtStartDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartDate.Validating
        'IF THESE DATES ARE VALID (I NEED TO SO THIS VALIDATION AS IT CAN ACTIONS on an invalid
        If IsDate(txtStartDate.Text) = True And IsDate(txtEndDate.Text) = True Then
            If CDate(txtStartDate.Text) > CDate(txtEndDate.Text) Then
                ' Cancelling keeps focus in the start date, and clearing it stops the bad value
                ' from being kept.
                e.Cancel = True
                txtStartDate.Text = ""
                InvalidInfo("The Lease Start Date", "before the Lease End Date")
            End If
        End If

    End Sub

    Private Sub CalculateLeaseEndDate()
        Dim newdatestr As String
        'handles the changes in updating the end dates when the start date is changed

        'if the activecontnrol is the startdate control, then ==>etc.. anything else--exit
        'if contorl has focus and is a date
        If Me.ActiveControl Is Me.txtStartDate And IsDate(txtStartDate.Text) Then

            ' The term is 12 months less one day, so a lease starting on the 1st of a month ends
            ' on the last day of the previous month a year later. Month-end starts clamp: the
            ' 12-month step stays at the same month end, and the day before is then taken.
            newdatestr = CStr(DateAdd("m", 12, CDate(Me.txtStartDate.Text)))
            newdatestr = CStr(DateAdd(DateInterval.Day, -1, CDate(newdatestr)))

            'if the enddate is being changed, then don't change the exdate now or you are wiping out you changes
            'if datechange in enddate... don't change it
            If Me.ActiveControl Is Me.txtEndDate = False And Me.txtEndDate.Text <> newdatestr Then
                Me.txtEndDate.Text = newdatestr
            End If
        End If

    End Sub

#End Region

#Region " Property Contacts "

    Private Sub SavePropertyContacts(ByVal mpropUC As Long)


        'update the tenant as a property contact
        'only run it if there is information is in the fields to work with
        If mDealLeasingOfferInfo.DealLeasingOfferBrokerUC_FK <> "" Then
            If objDealLeasingOffer.IsRelatedContactSaved(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferBrokerUC_FK)) = False Then
                AddContactAsPropertyContact(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferBrokerUC_FK))
            End If
        End If

        If mDealLeasingOfferInfo.DealLeasingOfferCoBrokerUC_FK <> "" Then
            If objDealLeasingOffer.IsRelatedContactSaved(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferCoBrokerUC_FK)) = False Then
                AddContactAsPropertyContact(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferCoBrokerUC_FK))
            End If
        End If

        If mDealLeasingOfferInfo.DealLeasingOfferOnBehalfOfUC_FK <> "" Then
            If objDealLeasingOffer.IsRelatedContactSaved(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferOnBehalfOfUC_FK)) = False Then
                AddContactAsPropertyContact(mpropUC, CLng(mDealLeasingOfferInfo.DealLeasingOfferOnBehalfOfUC_FK))
            End If
        End If

    End Sub


    Private Sub AddContactAsPropertyContact(ByVal PropertyUC As Long, ByVal BankUC As Long)
        Dim objpropertyContact As ZallaLix.clsRelatedContact
        Dim propertyContactData As ZallaLix.SYSATRARelatedContact

        'populate the almost blank property contact with what you have
        objpropertyContact = New clsRelatedContact
        'just populate with what info need to make the link!
        objpropertyContact.ContactUniqueCode = CStr(BankUC)
        ' Only the contact key and this flag are filled; they are all that is needed to create the
        ' link.
        objpropertyContact.ContactSaved = True
        propertyContactData = New ZallaLix.SYSATRARelatedContact("TalneVio LLC", "TalneVio")
        propertyContactData.AddPropertyRelatedContact(PropertyUC, objpropertyContact)


    End Sub

#End Region

#Region "Savable interface implementation"
    Private Sub txtStartDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartDate.ValueChanged
        CalculateLeaseEndDate()
    End Sub
    ''' <summary>
    ''' The start date's ValueChanged is also handled by txtStartDate_ValueChanged, so a start-date
    ''' change both suggests an end date and signals a save. Monthly rent is not in this list
    ''' because it has its own handler.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles txtMyLastPriceDate.ValueChanged, _
            txtTenantLastPriceDate.ValueChanged, _
            txtMyLastPrice.ValueChanged, _
            txtTenantLastPrice.ValueChanged, _
            txtAnnualEscalation.ValueChanged, _
            txtAnnualEscalationPercent.ValueChanged, _
            txtAnnualRent.ValueChanged, _
            txtAnnualRentPerSqFt.ValueChanged, _
            txtDepositRequired.ValueChanged, _
            txtEndDate.ValueChanged, _
            txtStartDate.ValueChanged, _
            cmbBroker.TextChanged, _
            cmbCoBroker.TextChanged, _
            cmbTenant.TextChanged, _
            txtNumSqFt.TextChanged, _
            fvCustomAttributes.ChangedItems


        ' While the control is loading, values set from code would otherwise raise a save signal.
        ' The save event is raised only after initializationDone is set.
        If initializationDone Then
            RaiseEvent TransLeaseDetailControlData_Changed(Me)
        End If
    End Sub
#End Region


    Private Sub cmdFaxBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFaxBroker.Click
        Try
            If cmbBroker.Enabled = False Then
                StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()
            'check if there is anything selected in the combo box...if not then exit gracefully
            If cmbBroker.SelectedItem IsNot Nothing Then
                Dim CoverSheet As New FaxCoverSheet
                Dim ContactInfo As clsAddressBookIndividual
                Dim objAddressBook As New SRBusinessLogic.SRBLAddressBook
                ContactInfo = New clsAddressBookIndividual()

                Dim companyUc As Integer = CType(cmbBroker.SelectedItem.Value, Integer)

                ContactInfo = objAddressBook.GetContactInfo(companyUc)

                FaxCoverSheet.OpenToPrint(eTables.eLeaseTable, ContactInfo)

            End If

        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

    Private Sub cmdFaxCoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFaxCoBroker.Click
        Try
            If cmbCoBroker.Enabled = False Then
                StandardWarning("This contact is restricted!", "TalneVio")
                Exit Sub
            End If

            TalneVioApp.MainForm.SetMouseCursorHourGlass()
            'check if there is anything selected in the combo box...if not then exit gracefully
            If cmbCoBroker.SelectedItem IsNot Nothing Then
                Dim CoverSheet As New FaxCoverSheet
                Dim ContactInfo As clsAddressBookIndividual
                Dim objAddressBook As New SRBusinessLogic.SRBLAddressBook
                ContactInfo = New clsAddressBookIndividual()

                Dim companyUc As Integer = CType(cmbCoBroker.SelectedItem.Value, Integer)

                ContactInfo = objAddressBook.GetContactInfo(companyUc)

                FaxCoverSheet.OpenToPrint(eTables.eLeaseTable, ContactInfo)


            End If

        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        Finally
            TalneVioApp.MainForm.SetMouseCursorDefault()
        End Try
    End Sub

    Private Sub cmbBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBroker.Click
        If cmbBroker.Text = "" Then
            Me.cmdBroker.Visible = False
            Me.lblBroker.Visible = True
        Else
            Me.cmdBroker.Visible = True
            Me.lblBroker.Visible = False
        End If
    End Sub

    Private Sub cmbBroker_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBroker.TextChanged
        If cmbBroker.Text = "" Then
            Me.cmdBroker.Visible = False
            Me.lblBroker.Visible = True
        Else
            Me.cmdBroker.Visible = True
            Me.lblBroker.Visible = False
        End If
    End Sub

    Private Sub cmdEmailBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailBroker.Click
        Dim ctuc As Long
        Dim deal As Long
        Dim frmMessage As frmEmailOptions


        If cmbBroker.Enabled = False Then
            StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        Else
            'check if there is anything selected in the combo box...if not then exit gracefully
            If cmbBroker.SelectedItem IsNot Nothing Then
                'get the contact to send the email to
                ctuc = CLng(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbBroker))

                'this is so the email has the record in both the contact history and the specific deal history
                deal = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(offeruc, FenriLio.Enums.eDealTypes.eLeasingDeal)

                'get the user control for the frm email options
                frmMessage = New frmEmailOptions()

                frmMessage.openEmailOptions(frmEmailOptions.comingFromForms.eLease, _
                                                      offeruc, _
                                                       ctuc, _
                                                         0, _
                                      "", _
                                     deal, 0, False, 0, "")
            End If
        End If
    End Sub

    Private Sub cmbcoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoBroker.Click
        If cmbCoBroker.Text = "" Then
            Me.cmdCoBroker.Visible = False
            Me.lblCoBroker.Visible = True
        Else
            Me.cmdCoBroker.Visible = True
            Me.lblCoBroker.Visible = False
        End If
    End Sub

    Private Sub cmbcoBroker_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoBroker.TextChanged
        If cmbCoBroker.Text = "" Then
            Me.cmdCoBroker.Visible = False
            Me.lblCoBroker.Visible = True
        Else
            Me.cmdCoBroker.Visible = True
            Me.lblCoBroker.Visible = False
        End If
    End Sub

    Private Sub cmdEmailCoBroker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailCoBroker.Click
        Dim ctuc As Long
        Dim deal As Long
        Dim frmMessage As frmEmailOptions


        If cmbCoBroker.Enabled = False Then
            StandardWarning("This contact is restricted!", "TalneVio")
            Exit Sub
        Else
            'check if there is anything selected in the combo box...if not then exit gracefully
            If cmbCoBroker.SelectedItem IsNot Nothing Then
                'get the contact to send the email to
                ctuc = CLng(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCoBroker))

                'this is so the email has the record in both the contact history and the specific deal history
                deal = TalneVio.Global.Functions.Deals.GetGeneralDealFromSpecificDeal(offeruc, FenriLio.Enums.eDealTypes.eLeasingDeal)


                'get the user control for the frm email options
                frmMessage = New frmEmailOptions()


                frmMessage.openEmailOptions(frmEmailOptions.comingFromForms.eLease, _
                                                      offeruc, _
                                                       ctuc, _
                                                         0, _
                                      "", _
                                     deal, 0, False, 0, "")
            End If
        End If
    End Sub

    Private Sub cmdBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBroker.Click
        Dim objContactAsPropertyContact As ContactForm
        'check if there is anything selected in the combo box...if not then exit gracefully
        If cmbBroker.SelectedItem IsNot Nothing Then
            Dim intUC As Integer = CType(cmbBroker.SelectedItem.Value, Integer)
            ' An already open form for this contact is reused and restored if minimized, instead
            ' of opening a second copy.
            If TalneVioApp.MainForm.CheckIfOpen(intUC, objContactAsPropertyContact, "ContactForm") Then
                If objContactAsPropertyContact.WindowState = FormWindowState.Minimized Then
                    objContactAsPropertyContact.WindowState = FormWindowState.Normal
                End If
                objContactAsPropertyContact.BringToFront()
                objContactAsPropertyContact.Show()
            Else
                objContactAsPropertyContact = New ContactForm
                objContactAsPropertyContact.Edit(Nothing, intUC, False, "", "", "")
                ' The new form is registered with the main form so that the next click finds it
                ' through CheckIfOpen.
                TalneVioApp.MainForm.AddToArray(objContactAsPropertyContact)
            End If

        End If


    End Sub

    Private Sub cmdCoBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCoBroker.Click
        ' A disabled co-broker combo ends this handler silently, without the warning the email and
        ' fax buttons show.
        If cmbCoBroker.Enabled = False Then Exit Sub
        Dim objContactAsPropertyContact As ContactForm
        'check if there is anything selected in the combo box...if not then exit gracefully
        If cmbCoBroker.SelectedItem IsNot Nothing Then
            Dim intUC As Integer = CType(cmbCoBroker.SelectedItem.Value, Integer)
            If TalneVioApp.MainForm.CheckIfOpen(intUC, objContactAsPropertyContact, "ContactForm") Then
                If objContactAsPropertyContact.WindowState = FormWindowState.Minimized Then
                    objContactAsPropertyContact.WindowState = FormWindowState.Normal
                End If
                objContactAsPropertyContact.BringToFront()
                objContactAsPropertyContact.Show()
            Else
                objContactAsPropertyContact = New ContactForm
                objContactAsPropertyContact.Edit(Nothing, intUC, False, "", "", "")
                TalneVioApp.MainForm.AddToArray(objContactAsPropertyContact)
            End If
        End If

    End Sub
    Private Function Validation() As Boolean
        Dim ncnt As Integer 'number of "Or"'s needed to construct msg
        Dim msg As String 'the conctructed message. "You must enter ... to save the offer"
        Dim iStrtPos As Integer

        'check the lease: 
        'the fields: Price Date (lease-only) and price(lease-only) are both compulsory, if one is populated
        'so are the other two
        If Len(mDealLeasingOfferInfo.DealLeasingOfferTenantLastPrice) = 0 Then
            msg = lblTenantLastPrice.Text & ", "
            ncnt = ncnt + 1

        Else
            Return True

        End If

        If cmbBroker.Visible = True Then
            If Len(mDealLeasingOfferInfo.DealLeasingOfferBrokerUC_FK) = 0 Then
                msg &= "Broker, "
                ncnt = ncnt + 1
            Else
                Return True
            End If
        End If


        If cmbCoBroker.Visible = True Then
            If Len(mDealLeasingOfferInfo.DealLeasingOfferCoBrokerUC_FK) = 0 Then
                msg &= "CoBroker, "
                ncnt = ncnt + 1
            Else
                Return True
            End If
        End If


        If cmbTenant.Visible = True Then
            If Len(mDealLeasingOfferInfo.DealLeasingOfferOnBehalfOfUC_FK) = 0 Then
                msg &= "Tenant, "
                ncnt = ncnt + 1
            Else
                Return True
            End If
        End If

        'display the message container
        If Len(msg) > 0 Then
            ' The trailing ", " is dropped, then the last comma becomes "or". Example: with three
            ' entries "A, B, C" becomes "A, B, or C". With two, "A, B" becomes "A or B", because
            ' the comma itself is removed.
            msg = Strings.Left(msg, Len(msg) - 2)
            'replace the last comma with an 'or'
            iStrtPos = InStrRev(msg, ",", -1)
            If iStrtPos > 0 Then
                If ncnt > 2 Then
                    msg = Mid(msg, 1, iStrtPos) & " or" & Mid(msg, iStrtPos + 1)
                Else
                    msg = Mid(msg, 1, iStrtPos - 1) & " or" & Mid(msg, iStrtPos + 1)
                End If

            End If
            StandardMissingInfo("You must enter a " & msg & " to save the offer.")
            Return False
        Else
            Return True
        End If
    End Function


    Private Sub txtMonthlyRent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthlyRent.ValueChanged

        ' Monthly rent follows the same initialization gate for the save signal. The monthly-rent
        ' event is raised on any non-blank text, even during loading.
        If initializationDone Then
            RaiseEvent TransLeaseDetailControlData_Changed(Me)
        End If

        'pass this information to the comittee form for each monthly rent (those in order)
        If txtMonthlyRent.Text <> "" Then
            RaiseEvent TransLeaseMonthlyRent_Changed(Me)
        End If
    End Sub

    Private Sub RefreshCustomAttributes()
        ' The control is rebuilt for the current offer's key and its custom attribute values. The
        ' offer key must be numeric text for CLng.
        fvCustomAttributes.SetupNewControl(eTables.eLeaseTable, CLng(mDealLeasingOfferInfo.DealLeasingOfferUC), Split(""), mDealLeasingOfferInfo.CustomAttributeCollection)

    End Sub

    Private Sub FillCustomAttributeCollectionObject()
        fvCustomAttributes.FillCustomAttributeCollectionObject(Nothing)
    End Sub

End Class
