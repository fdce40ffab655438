' Moves a lender contact profile back and forth between its profile object and the controls on
' this form. FillProfileForm records the form, the collection and the index, takes the profile
' from the collection and calls FillProfile. FillProfile converts a non-lender profile in place,
' loads the dropdowns, text boxes and selection grids, then attaches the change handlers.
' FillProfileObject does the reverse, reading the controls back into the profile and joining each
' grid's keys into a comma-separated string. SetupDealTypeView switches the profile between the
' commercial and residential subclasses and shows the matching group boxes, and two button
' handlers edit the states and property-type grids through a chooser.
Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.CustomEvents
Imports TalneVio.[Global].Functions

Partial Public Class ContactProfileLenderDataControl
    Inherits ContactProfileDataControl

#Region " Main Form Events "

    ''' <summary>
    ''' Entry point for this control, and it must run before FillProfileObject or SetupDealTypeView.
    ''' Both of those depend on the Profile, ProfileCollection and ProfileIndex members that are set
    ''' here.
    ''' </summary>
    Public Overrides Sub FillProfileForm(ByVal contactform As ContactForm, ByVal profilecollection As clsAddressBookProfileCollection, ByVal profileindex As Int32)

        'the contact form and profile collection are passed by reference
        'the profile index is primitive intrinsic das ist so value

        Me.ContactForm = contactform
        ' The collection and index are kept so that FillProfile and SetupDealTypeView can write a
        ' replacement profile back into the same slot, leaving the collection and the form
        ' pointing at one object.
        Me.ProfileCollection = profilecollection
        Me.ProfileIndex = profileindex

        Profile = profilecollection(profileindex)

        FillProfile()

        ' The change handlers are attached only after the controls have been filled, so the values
        ' assigned during the fill happen before the handlers are hooked up.
        LoadChangeEventHandlers()

    End Sub

    ''' <summary>
    ''' Copies the profile's fields into the controls. Shared fields are filled first, then only the
    ''' commercial or residential branch, depending on the profile's runtime subclass.
    ''' </summary>
    Private Sub FillProfile()

        ' A profile that is neither lender subclass is converted to a lender profile. It is then
        ' stored back into its collection slot, so the object the form edits is the one the
        ' collection holds.
        If Not TypeOf Profile Is clsAddressBookProfileLenderCommercial And Not TypeOf Profile Is clsAddressBookProfileLenderResidential Then
            Profile = Me.ConvertProfile(Profile, eABookProfileTypes.eLender)
            ProfileCollection(ProfileIndex) = Profile
        End If

        ' The dropdowns are loaded before any values are assigned, so that SetComboSelectionValue
        ' further down has items to select from.
        Me.SetupDropdowns()

        ' Concatenating with "" turns a Nothing value into an empty string before it is assigned
        ' to Text; the same pattern is used for every text field below.
        txtNotes.Text = Profile.ABookProfileNotes & ""

        ' ABookProfileStates holds a comma-separated list of state keys. For example, "3,7"
        ' becomes "WHERE StateUC IN (3,7)". An empty list becomes "= -1" instead of the invalid
        ' "IN ()", which still gives the grid its HiddenUC and Display columns.
        Dim sql As String = "SELECT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState WHERE StateUC " & IIf(Profile.ABookProfileStates = "", "= -1", " IN (" & Profile.ABookProfileStates & ")") & " ORDER BY StateCode"
        GridEx.FillGridExWithSql(gexStates, sql, False, True, True, False, True, False, False, False, False)

        ' Same key-list pattern as the states grid, applied to the property classifications stored
        ' in ABookProfilePropertyTypes.
        sql = "SELECT PropertyClassificationUC as HiddenUC, PropertyClassificationType as Display FROM tblPropertyClassification WHERE PropertyClassificationUC " & IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & Profile.ABookProfilePropertyTypes & ")") & " ORDER BY PropertyClassificationType"
        GridEx.FillGridExWithSql(gexPropertyTypes, sql, False, True, True, False, True, False, False, False, False)

        ' Commercial profiles fill the short-term and permanent sections. The residential branch
        ' fills the conforming and non-conforming sections, and only the group boxes chosen by
        ' SetupDealTypeView are shown.
        If TypeOf Profile Is clsAddressBookProfileLenderCommercial Then

            Dim cprofile As clsAddressBookProfileLenderCommercial = Profile

            chkShortTerm.Checked = Misc.GetBooleanFromString(cprofile.DoesShortTerm)

            txtShortTermLoanAmountFrom.Text = cprofile.ShortTermLoanAmountFrom & ""
            txtShortTermLoanAmountTo.Text = cprofile.ShortTermLoanAmountTo & ""
            txtShortTermInterestRateFrom.Text = cprofile.ShortTermInterestRateFrom & ""
            txtShortTermInterestRateTo.Text = cprofile.ShortTermInterestRateTo & ""
            txtShortTermSpreadRateFrom.Text = cprofile.ShortTermSpreadRateFrom & ""
            txtShortTermSpreadRateTo.Text = cprofile.ShortTermSpreadRateTo & ""
            txtShortTermTermFrom.Text = cprofile.ShortTermTermFrom & ""
            txtShortTermTermTo.Text = cprofile.ShortTermTermTo & ""
            ' A stored amortization of "0" is shown as "I/O" in the combo. FillProfileObject maps
            ' "I/O" back to "0", so the value survives a round trip. Any other value, such as
            ' "25", is shown as it is.
            If cprofile.ShortTermMaxAmortization = "0" Then
                cmbShortTermMaxAmort.Text = "I/O"
            Else
                cmbShortTermMaxAmort.Text = cprofile.ShortTermMaxAmortization & ""
            End If

            ' Fills the short-term index grid from the comma-separated key list in
            ' ShortTermIndexes, falling back to "= -1" when the list is empty.
            sql = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex WHERE LookupLenderIndexUC " & IIf(cprofile.ShortTermIndexes = "", "= -1", " IN (" & cprofile.ShortTermIndexes & ")") & " ORDER BY LookupLenderIndexName"
            GridEx.FillGridExWithSql(gexShortTermIndexes, sql, False, True, True, False, True, False, False, False, False)

            chkPermanent.Checked = Misc.GetBooleanFromString(cprofile.DoesPermanent)

            txtPermanentLoanAmountFrom.Text = cprofile.PermanentLoanAmountFrom & ""
            txtPermanentLoanAmountTo.Text = cprofile.PermanentLoanAmountTo & ""
            txtPermanentInterestRateFrom.Text = cprofile.PermanentInterestRateFrom & ""
            txtPermanentInterestRateTo.Text = cprofile.PermanentInterestRateTo & ""
            txtPermanentSpreadRateFrom.Text = cprofile.PermanentSpreadRateFrom & ""
            txtPermanentSpreadRateTo.Text = cprofile.PermanentSpreadRateTo & ""
            txtPermanentTermFrom.Text = cprofile.PermanentTermFrom & ""
            txtPermanentTermTo.Text = cprofile.PermanentTermTo & ""
            If cprofile.PermanentMaxAmortization = "0" Then
                cmbPermanentMaxAmort.Text = "I/O"
            Else
                cmbPermanentMaxAmort.Text = cprofile.PermanentMaxAmortization & ""
            End If

            sql = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex WHERE LookupLenderIndexUC " & IIf(cprofile.PermanentIndexes = "", "= -1", " IN (" & cprofile.PermanentIndexes & ")") & " ORDER BY LookupLenderIndexName"
            GridEx.FillGridExWithSql(gexPermanentIndexes, sql, False, True, True, False, True, False, False, False, False)

        ElseIf TypeOf Profile Is clsAddressBookProfileLenderResidential Then

            Dim rprofile As clsAddressBookProfileLenderResidential = Profile

            chkConforming.Checked = Misc.GetBooleanFromString(rprofile.DoesConforming)

            ' Selects the docs entry whose value matches the stored foreign key. This relies on
            ' SetupDropdowns having already bound cmbConformingDocs to the lookup table.
            ComboBox.SetComboSelectionValue(cmbConformingDocs, rprofile.ConformingDocsUC_FK & "")

            txtConformingMaxLTV.Text = rprofile.ConformingMaxLTV & ""
            txtConformingMaxLTVCap.Text = rprofile.ConformingMaxLTVCap & ""
            txtConformingMaxCombinedLTV.Text = rprofile.ConformingCombinedMaxLTV & ""
            txtConformingMaxCombinedLTVCap.Text = rprofile.ConformingCombinedMaxLTVCap & ""
            txtConformingMinCreditScore.Text = rprofile.ConformingMinCreditScore & ""
            txtConformingMaxDebtToIncomeRatio.Text = rprofile.ConformingMaxDebtToIncomeRatio & ""

            ' Fills the conforming loan-term grid from the ConformingLoanTerms key list, using the
            ' same empty-list fallback.
            sql = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm WHERE LookupLenderLoanTermUC " & IIf(rprofile.ConformingLoanTerms = "", "= -1", " IN (" & rprofile.ConformingLoanTerms & ")") & " ORDER BY LookupLenderLoanTermName"
            GridEx.FillGridExWithSql(gexConformingLoanTerms, sql, False, True, True, False, True, False, False, False, False)

            chkNonConforming.Checked = Misc.GetBooleanFromString(rprofile.DoesNonConforming)

            ComboBox.SetComboSelectionValue(cmbNonConformingDocs, rprofile.NonConformingDocsUC_FK & "")

            txtNonConformingMaxLTV.Text = rprofile.NonConformingMaxLTV & ""
            txtNonConformingMaxLTVCap.Text = rprofile.NonConformingMaxLTVCap & ""
            txtNonConformingMaxCombinedLTV.Text = rprofile.NonConformingCombinedMaxLTV & ""
            txtNonConformingMaxCombinedLTVCap.Text = rprofile.NonConformingCombinedMaxLTVCap & ""
            txtNonConformingMinCreditScore.Text = rprofile.NonConformingMinCreditScore & ""
            txtNonConformingMaxDebtToIncomeRatio.Text = rprofile.NonConformingMaxDebtToIncomeRatio & ""

            sql = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm WHERE LookupLenderLoanTermUC " & IIf(rprofile.NonConformingLoanTerms = "", "= -1", " IN (" & rprofile.NonConformingLoanTerms & ")") & " ORDER BY LookupLenderLoanTermName"
            GridEx.FillGridExWithSql(gexNonConformingLoanTerms, sql, False, True, True, False, True, False, False, False, False)


        End If

        Me.LoadChangeEventHandlers()

    End Sub

    ''' <summary>
    ''' Writes the control values back into Profile. This assumes FillProfileForm has already set
    ''' Profile, and that the profile's subclass still matches the sections that were filled.
    ''' Numeric boxes are read through Value rather than Text.
    ''' </summary>
    Public Overrides Sub FillProfileObject()

        'set the profile form info back to the profile object

        Profile.ABookProfileNotes = txtNotes.Text

        ' Joins the HiddenUC column of every grid row into a comma-separated string. This is the
        ' same format that FillProfile splices into its IN clause. For example, rows with keys 3
        ' and 7 produce "3,7", so the selection reloads unchanged.
        Profile.ABookProfileStates = Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)

        Profile.ABookProfilePropertyTypes = Data.GetCommaSeparatedStringFromDataTable(gexPropertyTypes.DataSource, "HiddenUC", False, "", False, ",", False)

        If TypeOf Profile Is clsAddressBookProfileLenderCommercial Then
            Dim cprofile As clsAddressBookProfileLenderCommercial = Profile

            cprofile.DoesShortTerm = chkShortTerm.Checked
            cprofile.ShortTermLoanAmountFrom = txtShortTermLoanAmountFrom.Value
            cprofile.ShortTermLoanAmountTo = txtShortTermLoanAmountTo.Value
            cprofile.ShortTermInterestRateFrom = txtShortTermInterestRateFrom.Value
            cprofile.ShortTermInterestRateTo = txtShortTermInterestRateTo.Value
            cprofile.ShortTermSpreadRateFrom = txtShortTermSpreadRateFrom.Value
            cprofile.ShortTermSpreadRateTo = txtShortTermSpreadRateTo.Value
            cprofile.ShortTermTermFrom = txtShortTermTermFrom.Value
            cprofile.ShortTermTermTo = txtShortTermTermTo.Value

            ' Reverses the display mapping from FillProfile: the "I/O" choice is stored as "0",
            ' and anything else is stored exactly as typed or selected.
            If cmbShortTermMaxAmort.Text = "I/O" Then
                cprofile.ShortTermMaxAmortization = "0"
            Else
                cprofile.ShortTermMaxAmortization = cmbShortTermMaxAmort.Text
            End If

            cprofile.ShortTermIndexes = Data.GetCommaSeparatedStringFromDataTable(gexShortTermIndexes.DataSource, "HiddenUC", False, "", False, ",", False)

            cprofile.DoesPermanent = chkPermanent.Checked
            cprofile.PermanentLoanAmountFrom = txtPermanentLoanAmountFrom.Value
            cprofile.PermanentLoanAmountTo = txtPermanentLoanAmountTo.Value
            cprofile.PermanentInterestRateFrom = txtPermanentInterestRateFrom.Value
            cprofile.PermanentInterestRateTo = txtPermanentInterestRateTo.Value
            cprofile.PermanentSpreadRateFrom = txtPermanentSpreadRateFrom.Value
            cprofile.PermanentSpreadRateTo = txtPermanentSpreadRateTo.Value
            cprofile.PermanentTermFrom = txtPermanentTermFrom.Value
            cprofile.PermanentTermTo = txtPermanentTermTo.Value

            If cmbPermanentMaxAmort.Text = "I/O" Then
                cprofile.PermanentMaxAmortization = "0"
            Else
                cprofile.PermanentMaxAmortization = cmbPermanentMaxAmort.Text
            End If

            cprofile.PermanentIndexes = Data.GetCommaSeparatedStringFromDataTable(gexPermanentIndexes.DataSource, "HiddenUC", False, "", False, ",", False)
        ElseIf TypeOf Profile Is clsAddressBookProfileLenderResidential Then
            Dim rprofile As clsAddressBookProfileLenderResidential = Profile

            rprofile.DoesConforming = chkConforming.Checked
            ' Reads the selected key from the docs combo, which is the counterpart of
            ' SetComboSelectionValue in FillProfile.
            rprofile.ConformingDocsUC_FK = ComboBox.GetComboSelectionValue(cmbConformingDocs)
            rprofile.ConformingMaxLTV = txtConformingMaxLTV.Value
            rprofile.ConformingMaxLTVCap = txtConformingMaxLTVCap.Value
            rprofile.ConformingCombinedMaxLTV = txtConformingMaxCombinedLTV.Value
            rprofile.ConformingCombinedMaxLTVCap = txtConformingMaxCombinedLTVCap.Value
            rprofile.ConformingMinCreditScore = txtConformingMinCreditScore.Value
            rprofile.ConformingMaxDebtToIncomeRatio = txtConformingMaxDebtToIncomeRatio.Value
            rprofile.ConformingLoanTerms = Data.GetCommaSeparatedStringFromDataTable(gexConformingLoanTerms.DataSource, "HiddenUC", False, "", False, ",", False)

            rprofile.DoesNonConforming = chkNonConforming.Checked
            rprofile.NonConformingDocsUC_FK = ComboBox.GetComboSelectionValue(cmbNonConformingDocs)
            rprofile.NonConformingMaxLTV = txtNonConformingMaxLTV.Value
            rprofile.NonConformingMaxLTVCap = txtNonConformingMaxLTVCap.Value
            rprofile.NonConformingCombinedMaxLTV = txtNonConformingMaxCombinedLTV.Value
            rprofile.NonConformingCombinedMaxLTVCap = txtNonConformingMaxCombinedLTVCap.Value
            rprofile.NonConformingMinCreditScore = txtNonConformingMinCreditScore.Value
            rprofile.NonConformingMaxDebtToIncomeRatio = txtNonConformingMaxDebtToIncomeRatio.Value
            rprofile.NonConformingLoanTerms = Data.GetCommaSeparatedStringFromDataTable(gexNonConformingLoanTerms.DataSource, "HiddenUC", False, "", False, ",", False)

        End If

    End Sub

    ''' <summary>
    ''' Applies a deal-type switch. The profile object is replaced with the matching lender subclass
    ''' when needed, and the group boxes for the other type are hidden.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)

        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then

            ' A conversion happens only when a profile exists and is not already commercial. The
            ' new object is built from the old one first. The old object, still reachable through
            ' the collection slot, is then disposed and the slot is overwritten. The form is
            ' refilled so the commercial fields reflect the new object.
            If Not Me.Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileLenderCommercial Then
                Profile = New clsAddressBookProfileLenderCommercial(Profile)
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                Me.FillProfile()
            End If

            gbPermanent.Visible = True
            gbShortTerm.Visible = True
            gbConforming.Visible = False
            gbNonConforming.Visible = False

        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then

            ' Mirrors the commercial case, building a residential profile from the current one
            ' before disposing the old object and replacing the collection entry.
            If Not Me.Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileLenderResidential Then
                Profile = New clsAddressBookProfileLenderResidential(Profile)
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                Me.FillProfile()
            End If

            gbPermanent.Visible = False
            gbShortTerm.Visible = False
            gbConforming.Visible = True
            gbNonConforming.Visible = True

        End If

        ' The chosen view is recorded here because cmdPropertyTypes_Click reads DealTypeViewUC to
        ' filter the property types it offers.
        Me.DealTypeViewUC = dealtypeuc

    End Sub

    ''' <summary>
    ''' Offers property classifications filtered by deal type. Commercial shows classifications
    ''' whose PropertyClassTypeUC_FK is not 1; any other view shows only those equal to 1.
    ''' </summary>
    Private Sub cmdPropertyTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click

        Dim sql As String = "SELECT PropertyClassificationUC as HiddenUC, PropertyClassificationType as Display FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK " & IIf(DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 ORDER BY PropertyClassificationType"
        Dim sourcetable As DataTable = Data.GetDataTable(sql, False)
        ' The chooser edits a copy of the grid's table, which is then bound back to the grid and
        ' refetched. The DirectCast requires the grid's DataSource to be a DataTable, as
        ' FillProfile leaves it.
        Dim dgtable As DataTable = DirectCast(gexPropertyTypes.DataSource, DataTable).Copy
        Dim frmc As New frmChoose
        frmChoose.OpenChooseFormWithSearch(sourcetable, dgtable, "HiddenUC", 0L, "Property Types", False, False, "", "", False, False, False, "", False, "")
        gexPropertyTypes.DataSource = dgtable
        gexPropertyTypes.Refetch()

    End Sub

    ''' <summary>
    ''' Lists every state as the chooser source and edits a copy of the current selection the same
    ''' way the property-type handler does. FillProfileObject later reads the result from the grid.
    ''' </summary>
    Private Sub cmdStates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStates.Click

        Dim sql As String = "SELECT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState ORDER BY StateCode"
        Dim sourcetable As DataTable = Data.GetDataTable(sql, False)
        Dim dgtable As DataTable = DirectCast(gexStates.DataSource, DataTable).Copy
        Dim frmc As New frmChoose
        frmChoose.OpenChooseFormWithSearch(sourcetable, dgtable, "HiddenUC", 0L, "States", False, False, "", "", False, False, False, "", False, "")
        gexStates.DataSource = dgtable
        gexStates.Refetch()

    End Sub

#End Region

#Region " Dropdowns "

    ''' <summary>
    ''' Binds the lender-docs combos to the lookup table and gives the two amortization combos a
    ''' fixed list of choices. It then applies the current checkbox states.
    ''' </summary>
    Private Sub SetupDropdowns()

        ComboBox.FillComboboxWithSql(cmbConformingDocs, "SELECT LookupLenderDocsUC AS Value, LookupLenderDocsName AS Display FROM tblLookupLenderDocs ORDER BY LookupLenderDocsName", True, False)
        ComboBox.FillComboboxWithSql(cmbNonConformingDocs, "SELECT LookupLenderDocsUC AS Value, LookupLenderDocsName AS Display FROM tblLookupLenderDocs ORDER BY LookupLenderDocsName", True, False)

        ' Clearing the selection before rebinding keeps any earlier selection from carrying over.
        ' The list is built from "10,15,20,25,30,I/O", with each entry used as both Value and
        ' Display.
        cmbShortTermMaxAmort.SelectedValue = Nothing
        cmbShortTermMaxAmort.DataSource = Data.GetDataTableFromCommaSeparatedString("10,15,20,25,30,I/O", ",", "Value", "Display")
        cmbShortTermMaxAmort.ValueMember = "Value"
        cmbShortTermMaxAmort.DisplayMember = "Display"
        cmbShortTermMaxAmort.maxlength = 2

        cmbPermanentMaxAmort.SelectedValue = Nothing
        cmbPermanentMaxAmort.DataSource = Data.GetDataTableFromCommaSeparatedString("10,15,20,25,30,I/O", ",", "Value", "Display")
        cmbPermanentMaxAmort.ValueMember = "Value"
        cmbPermanentMaxAmort.DisplayMember = "Display"
        cmbPermanentMaxAmort.maxlength = 2

        ' Each CheckedChanged handler is called directly with Nothing for sender and e, so
        ' whatever it applies for its checkbox's current state takes effect without a user click.
        ' The handlers therefore must not use their arguments.
        Me.chkShortTerm_CheckedChanged(Nothing, Nothing)
        Me.chkPermanent_CheckedChanged(Nothing, Nothing)
        Me.chkConforming_CheckedChanged(Nothing, Nothing)
        Me.chkNonConforming_CheckedChanged(Nothing, Nothing)

    End Sub

#End Region

End Class
