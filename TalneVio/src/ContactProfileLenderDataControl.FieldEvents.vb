' Handles the editing events for the lender section of a contact profile. It turns per-field edits
' into one change notification, lets the user pick loan terms and indexes from lookup tables, and
' toggles whole loan-type group boxes with their checkboxes. It also checks each From/To numeric
' pair as focus leaves either box. LoadChangeEventHandlers subscribes Changed_Items to the
' editable fields and buttons once, guarded by mbChangeHandlersLoaded, so each edit raises
' ChangedItems a single time. The four chooser buttons share one pattern: query a lookup table,
' copy the grid's current table, open the chooser on the copy, then bind the copy back.
Partial Public Class ContactProfileLenderDataControl
    Inherits TalneVio.ContactProfileDataControl

#Region " Code Added by Session Designer "

#End Region

#Region " Code not to be modified by Session Designer "

    ''' <summary>
    ''' Signature with the standard sender and EventArgs shape, the same parameters Changed_Items
    ''' receives.
    ''' </summary>
    Public Delegate Sub ChangedItemsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Set on the first call to LoadChangeEventHandlers. Without it, a second call would attach
    ''' every handler again, and each edit would raise ChangedItems once per attachment.
    ''' </summary>
    Private mbChangeHandlersLoaded As Boolean

    ''' <summary>
    ''' Covers the notes box and the text boxes, checkboxes, combos and chooser buttons of all four
    ''' loan sections. A control added to the form raises no change notification unless it is also
    ''' hooked here. Chooser buttons are hooked on Click, so ChangedItems fires as soon as the
    ''' button is pressed, whatever the user then does in the chooser.
    ''' </summary>
    Private Sub LoadChangeEventHandlers()
        If mbChangeHandlersLoaded Then Exit Sub
        mbChangeHandlersLoaded = True
        AddHandler txtNotes.TextChanged, AddressOf Changed_Items
        AddHandler cmdStates.Click, AddressOf Changed_Items
        AddHandler cmdPropertyTypes.Click, AddressOf Changed_Items
        AddHandler chkShortTerm.CheckedChanged, AddressOf Changed_Items
        AddHandler txtShortTermLoanAmountFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermLoanAmountTo.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermInterestRateFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermInterestRateTo.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermSpreadRateFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermSpreadRateTo.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermTermFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtShortTermTermTo.TextChanged, AddressOf Changed_Items
        ' The max amortization combos report TextChanged, so typed text counts as an edit as well
        ' as a picked item.
        AddHandler cmbShortTermMaxAmort.TextChanged, AddressOf Changed_Items
        AddHandler cmdShortTermIndexes.Click, AddressOf Changed_Items
        AddHandler chkPermanent.CheckedChanged, AddressOf Changed_Items
        AddHandler txtPermanentLoanAmountFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentLoanAmountTo.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentInterestRateFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentInterestRateTo.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentSpreadRateFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentSpreadRateTo.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentTermFrom.TextChanged, AddressOf Changed_Items
        AddHandler txtPermanentTermTo.TextChanged, AddressOf Changed_Items
        AddHandler cmbPermanentMaxAmort.TextChanged, AddressOf Changed_Items
        AddHandler cmdPermanentIndexes.Click, AddressOf Changed_Items
        AddHandler chkConforming.CheckedChanged, AddressOf Changed_Items
        ' The document combos report SelectedIndexChanged instead, so only a change of selected
        ' item counts as an edit here.
        AddHandler cmbConformingDocs.SelectedIndexChanged, AddressOf Changed_Items
        AddHandler txtConformingMaxLTV.TextChanged, AddressOf Changed_Items
        AddHandler txtConformingMaxLTVCap.TextChanged, AddressOf Changed_Items
        AddHandler txtConformingMaxCombinedLTV.TextChanged, AddressOf Changed_Items
        AddHandler txtConformingMaxCombinedLTVCap.TextChanged, AddressOf Changed_Items
        AddHandler txtConformingMinCreditScore.TextChanged, AddressOf Changed_Items
        AddHandler txtConformingMaxDebtToIncomeRatio.TextChanged, AddressOf Changed_Items
        AddHandler cmdConformingLoanTerms.Click, AddressOf Changed_Items
        AddHandler chkNonConforming.CheckedChanged, AddressOf Changed_Items
        AddHandler cmbNonConformingDocs.SelectedIndexChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMaxLTV.TextChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMaxLTVCap.TextChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMaxCombinedLTV.TextChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMaxCombinedLTVCap.TextChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMinCreditScore.TextChanged, AddressOf Changed_Items
        AddHandler txtNonConformingMaxDebtToIncomeRatio.TextChanged, AddressOf Changed_Items
        AddHandler cmdNonConformingLoanTerms.Click, AddressOf Changed_Items

    End Sub
    ''' <summary>
    ''' Every hooked control funnels here. The event is raised with Me as sender and Nothing for the
    ''' arguments, so listeners learn that something changed but not which control or value.
    ''' </summary>
    Private Sub Changed_Items(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

    Private Sub cmdConformingLoanTerms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConformingLoanTerms.Click
        ' The HiddenUC and Display aliases give the chooser a fixed key column and label column.
        ' The key name is passed again as the third argument of the chooser call.
        Dim sql As String = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm ORDER BY LookupLenderLoanTermName"
        Dim dtChoices As DataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        ' Working on a copy leaves the grid's bound table untouched while the chooser is open; the
        ' copy then replaces it as the grid's source. The CType expects the grid to be bound to a
        ' DataTable already; with no source, Copy is called on Nothing and throws.
        Dim dtSeleted As DataTable = CType(Me.gexConformingLoanTerms.DataSource, DataTable).Copy

        Dim test As New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dtChoices, dtSeleted, "HiddenUC", 0, "Loan Terms", False, False, "", "", False, False, False, "", False, "")
        ' Rebinding to the copy and calling Refetch make the grid display whatever rows the
        ' chooser left in the copy.
        Me.gexConformingLoanTerms.DataSource = dtSeleted
        Me.gexConformingLoanTerms.Refetch()
    End Sub
    ''' <summary>
    ''' Same flow as the conforming button, differing only in the grid it reads and rebinds.
    ''' </summary>
    Private Sub cmdNonConformingLoanTerms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNonConformingLoanTerms.Click
        Dim sql As String = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm ORDER BY LookupLenderLoanTermName"
        Dim dtChoices As DataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        Dim dtSeleted As DataTable = CType(Me.gexNonConformingLoanTerms.DataSource, DataTable).Copy

        Dim test As New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dtChoices, dtSeleted, "HiddenUC", 0, "Loan Terms", False, False, "", "", False, False, False, "", False, "")
        Me.gexNonConformingLoanTerms.DataSource = dtSeleted
        Me.gexNonConformingLoanTerms.Refetch()
    End Sub
    Private Sub cmdShortTermIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShortTermIndexes.Click
        ' Indexes come from a different lookup table but are aliased to the same HiddenUC and
        ' Display pair, so the chooser call is identical apart from its title.
        Dim sql As String = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex ORDER BY LookupLenderIndexName"
        Dim dtChoices As DataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        Dim dtSeleted As DataTable = CType(Me.gexShortTermIndexes.DataSource, DataTable).Copy

        Dim test As New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dtChoices, dtSeleted, "HiddenUC", 0, "Indexes", False, False, "", "", False, False, False, "", False, "")
        Me.gexShortTermIndexes.DataSource = dtSeleted
        Me.gexShortTermIndexes.Refetch()

    End Sub
    ''' <summary>
    ''' Mirrors the short-term index button for the permanent section's grid.
    ''' </summary>
    Private Sub cmdPermanentIndexes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPermanentIndexes.Click
        Dim sql As String = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex ORDER BY LookupLenderIndexName"
        Dim dtChoices As DataTable = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        Dim dtSeleted As DataTable = CType(Me.gexPermanentIndexes.DataSource, DataTable).Copy

        Dim test As New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dtChoices, dtSeleted, "HiddenUC", 0, "Indexes", False, False, "", "", False, False, False, "", False, "")
        Me.gexPermanentIndexes.DataSource = dtSeleted
        Me.gexPermanentIndexes.Refetch()

    End Sub

    Private Sub cmdMoreLenderInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreLenderInfo.Click
        ' The profile is cast to the lender base type, so a profile of any other type makes CType
        ' throw InvalidCastException. This control is passed as the last argument alongside the
        ' contact form.
        CPLenderMoreInfoForm.OpenForm(Me.ContactForm, CType(Me.Profile, ZallaLix.clsAddressBookProfileLenderBase), Me)
    End Sub

    ''' <summary>
    ''' Each loan-type checkbox enables or disables the rest of its group box. For example,
    ''' unchecking chkShortTerm sets Enabled to False on every other direct child of gbShortTerm,
    ''' and checking it sets them back to True.
    ''' </summary>
    Private Sub chkShortTerm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShortTerm.CheckedChanged
        EnableDisableOnGB(Me.gbShortTerm, Me.chkShortTerm, Me.chkShortTerm.Checked)
    End Sub

    ''' <summary>
    ''' Same toggle for the permanent section.
    ''' </summary>
    Private Sub chkPermanent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPermanent.CheckedChanged
        EnableDisableOnGB(Me.gbPermanent, Me.chkPermanent, Me.chkPermanent.Checked)
    End Sub

    ''' <summary>
    ''' Same toggle for the conforming section.
    ''' </summary>
    Private Sub chkConforming_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConforming.CheckedChanged
        EnableDisableOnGB(Me.gbConforming, Me.chkConforming, Me.chkConforming.Checked)
    End Sub

    ''' <summary>
    ''' Same toggle for the non-conforming section.
    ''' </summary>
    Private Sub chkNonConforming_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNonConforming.CheckedChanged
        EnableDisableOnGB(Me.gbNonConforming, Me.chkNonConforming, Me.chkNonConforming.Checked)
    End Sub


    ''' <summary>
    ''' Only direct children of gb are visited, so a nested panel is switched as a whole through its
    ''' own Enabled value rather than item by item. The except control is skipped so that a checkbox
    ''' placed inside its own group stays clickable and the section can be turned back on.
    ''' </summary>
    Private Sub EnableDisableOnGB(ByVal gb As Control, ByVal exceptcontrol As Control, ByVal enable As Boolean)
        ' With Resume Next, an error from one child's Enabled setter is passed over and the loop
        ' moves on to the next child.
        On Error Resume Next
        Dim i As Integer
        For i = 0 To gb.Controls.Count - 1
            If gb.Controls(i) IsNot exceptcontrol Then
                gb.Controls(i).Enabled = enable
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Each From box is checked against its To partner, and the matching To handler does the
    ''' reverse, so the pair is rechecked whichever box loses focus. Setting e.Cancel keeps focus in
    ''' the box until the helper accepts the values.
    ''' </summary>
    Private Sub txtShortTermLoanAmountFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermLoanAmountFrom.Validating
        ' The label string is passed to the helper together with both ends of the range.
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtShortTermLoanAmountFrom.Value), CStr(Me.txtShortTermLoanAmountTo.Value), "Loan Amount") Then e.Cancel = True
    End Sub
    Private Sub txtShortTermLoanAmountTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermLoanAmountTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtShortTermLoanAmountFrom.Value), CStr(Me.txtShortTermLoanAmountTo.Value), "Loan Amount") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Permanent loan amounts follow the same paired check, using their own From and To boxes.
    ''' </summary>
    Private Sub txtPermanentLoanAmountFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentLoanAmountFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtPermanentLoanAmountFrom.Value), CStr(Me.txtPermanentLoanAmountTo.Value), "Loan Amount") Then e.Cancel = True
    End Sub
    Private Sub txtPermanentLoanAmountTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentLoanAmountTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtPermanentLoanAmountFrom.Value), CStr(Me.txtPermanentLoanAmountTo.Value), "Loan Amount") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Interest rate pairs use the same scheme with the "Interest Rate" label.
    ''' </summary>
    Private Sub txtShortTermInterestRateFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermInterestRateFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtShortTermInterestRateFrom.Value), CStr(Me.txtShortTermInterestRateTo.Value), "Interest Rate") Then e.Cancel = True
    End Sub
    Private Sub txtShortTermInterestRateTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermInterestRateTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtShortTermInterestRateFrom.Value), CStr(Me.txtShortTermInterestRateTo.Value), "Interest Rate") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The permanent interest rate pair mirrors the short-term one.
    ''' </summary>
    Private Sub txtPermanentInterestRateFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentInterestRateFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtPermanentInterestRateFrom.Value), CStr(Me.txtPermanentInterestRateTo.Value), "Interest Rate") Then e.Cancel = True
    End Sub
    Private Sub txtPermanentInterestRateTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentInterestRateTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtPermanentInterestRateFrom.Value), CStr(Me.txtPermanentInterestRateTo.Value), "Interest Rate") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Spread rate pairs use the same scheme with the "Spread Rate" label.
    ''' </summary>
    Private Sub txtShortTermSpreadRateFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermSpreadRateFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtShortTermSpreadRateFrom.Value), CStr(Me.txtShortTermSpreadRateTo.Value), "Spread Rate") Then e.Cancel = True
    End Sub
    Private Sub txtShortTermSpreadRateTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermSpreadRateTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtShortTermSpreadRateFrom.Value), CStr(Me.txtShortTermSpreadRateTo.Value), "Spread Rate") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The permanent spread rate pair mirrors the short-term one.
    ''' </summary>
    Private Sub txtPermanentSpreadRateFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentSpreadRateFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtPermanentSpreadRateFrom.Value), CStr(Me.txtPermanentSpreadRateTo.Value), "Spread Rate") Then e.Cancel = True
    End Sub
    Private Sub txtPermanentSpreadRateTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentSpreadRateTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtPermanentSpreadRateFrom.Value), CStr(Me.txtPermanentSpreadRateTo.Value), "Spread Rate") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Term pairs use the "Term" label.
    ''' </summary>
    Private Sub txtShortTermTermFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermTermFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtShortTermTermFrom.Value), CStr(Me.txtShortTermTermTo.Value), "Term") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The To side calls the range-to helper with the same two values, so both directions see
    ''' identical inputs.
    ''' </summary>
    Private Sub txtShortTermTermTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShortTermTermTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtShortTermTermFrom.Value), CStr(Me.txtShortTermTermTo.Value), "Term") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The permanent term pair mirrors the short-term one.
    ''' </summary>
    Private Sub txtPermanentTermFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentTermFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(CStr(Me.txtPermanentTermFrom.Value), CStr(Me.txtPermanentTermTo.Value), "Term") Then e.Cancel = True
    End Sub
    Private Sub txtPermanentTermTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPermanentTermTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(CStr(Me.txtPermanentTermFrom.Value), CStr(Me.txtPermanentTermTo.Value), "Term") Then e.Cancel = True
    End Sub


    ''' <summary>
    ''' Runs when the control loads. Each rate, LTV and debt-to-income box gets maxnum set to 100,
    ''' while the LTV cap, credit score, loan amount and term boxes keep whatever maxnum they
    ''' already have.
    ''' </summary>
    Private Sub ContactProfileLenderDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtConformingMaxLTV.maxnum = 100
        Me.txtConformingMaxCombinedLTV.maxnum = 100
        Me.txtConformingMaxDebtToIncomeRatio.maxnum = 100
        Me.txtNonConformingMaxLTV.maxnum = 100
        Me.txtNonConformingMaxCombinedLTV.maxnum = 100
        Me.txtNonConformingMaxDebtToIncomeRatio.maxnum = 100
        ' Both ends of each rate range get the same cap, so a From and To pair is limited alike
        ' and the paired range checks compare values under the same bound.
        Me.txtShortTermInterestRateFrom.maxnum = 100
        Me.txtShortTermInterestRateTo.maxnum = 100
        Me.txtShortTermSpreadRateFrom.maxnum = 100
        Me.txtShortTermSpreadRateTo.maxnum = 100
        Me.txtPermanentInterestRateFrom.maxnum = 100
        Me.txtPermanentInterestRateTo.maxnum = 100
        Me.txtPermanentSpreadRateFrom.maxnum = 100
        Me.txtPermanentSpreadRateTo.maxnum = 100
    End Sub

#End Region

End Class
