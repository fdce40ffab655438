' Lender version of the reverse-search data control: it edits a search profile whose concrete
' class, commercial or residential, follows the current deal type view. SetupForm fills the
' dropdowns, switches the view, which converts the profile and shows the matching group boxes,
' then calls ClearInfo to replace the profile with an empty one of the right class. Pick buttons
' query a lookup table, open a chooser over a copy of a grid's current table and bind that copy
' back. FillAndGetProfileSearchObject copies control values into the profile as strings and
' comma-separated id lists. Each check box enables or disables the rest of its group box.
Option Explicit On

Imports ZallaLix
Imports FenriLio.Enums

Partial Public Class CPReverseSearchLenderDataControl
    Inherits CPReverseSearchDataControl

    ''' <summary>
    ''' Order matters: SetupDealTypeView sets DealTypeViewUC, and ClearInfo reads it to decide which
    ''' profile class to create.
    ''' </summary>
    Public Overrides Sub SetupForm(ByVal dealtypeuc As eABookProfileDealViewTypes)
        ' Setup all dropdowns...
        SetupDropdowns()


        ' Setup deal type view
        SetupDealTypeView(dealtypeuc)

        ' Disposes the profile that SetupDealTypeView may just have converted and replaces it with
        ' an empty one of the class matching the view.
        ClearInfo()
    End Sub

    ''' <summary>
    ''' Switches the visible group boxes and the profile class to the given view. A conversion only
    ''' happens when the profile is not already the target class, and it passes the current profile
    ''' to the new class's constructor. A value other than commercial or residential leaves the
    ''' profile and group visibility untouched, but it is still stored in DealTypeViewUC and both
    ''' fill calls still run.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As eABookProfileDealViewTypes)

        ' Show columns relative to view...
        Select Case dealtypeuc
            Case eABookProfileDealViewTypes.eCommercial
                If Not TypeOf (Profile) Is clsAddressBookSearchProfileLenderCommercial Then
                    Profile = New clsAddressBookSearchProfileLenderCommercial(Profile)
                End If
                gbPermanent.Visible = True
                gbShortTerm.Visible = True
                gbConforming.Visible = False
                gbNonConforming.Visible = False

            Case eABookProfileDealViewTypes.eResidential
                If Not TypeOf (Profile) Is clsAddressBookSearchProfileLenderResidential Then
                    Profile = New clsAddressBookSearchProfileLenderResidential(Profile)
                End If

                gbPermanent.Visible = False
                gbShortTerm.Visible = False
                gbConforming.Visible = True
                gbNonConforming.Visible = True
            Case Else
        End Select
        DealTypeViewUC = dealtypeuc

        ' Writes the current control values into the profile, which may have just been replaced,
        ' before FillProfileSearch runs.
        FillAndGetProfileSearchObject()
        FillProfileSearch()
    End Sub

    Private Sub cmdPropertyTypes_Click(sender As System.Object, e As System.EventArgs) Handles cmdPropertyTypes.Click

        Dim sql As String
        ' Lists every property classification with Num, the count of tblABookProfile rows of class
        ' type 3 in the current deal view whose ABookProfilePropertyTypes list contains that id.
        ' Both sides are wrapped in commas so only whole ids match: id 1 matches ",1,5," but not
        ' ",12,". The left join leaves Num null for unused types. Commercial keeps
        ' PropertyClassTypeUC_FK <> 1, and any other view keeps = 1. ORDER BY 2 sorts by Display.
        sql = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num " & _
              "FROM tblPropertyClassification " & _
              "LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num " & _
              "FROM tblPropertyClassification CROSS JOIN " & _
              "tblABookProfile " & _
              "WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND " & _
              "ABookProfileClassTypeUC_FK = 3 AND ABookProfileDealViewTypeUC_FK = " & CInt(DealTypeViewUC) & ") " & _
              "GROUP BY PropertyClassificationUC) TempCount ON PropertyClassificationUC = TempCount.UC " & _
              "WHERE PropertyClassTypeUC_FK " & IIf(DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 ORDER BY 2"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexPropertyTypes.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        ' The chooser gets all choices plus a copy of the grid's current rows, keyed on HiddenUC.
        ' That copy is then bound to the grid, so whatever the chooser leaves in it becomes the
        ' new selection list.
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, _
                                         "Property Types", False, False, "", "", False, False, False, "", True, "")

        ' Set table to data source...
        gexPropertyTypes.DataSource = selectiontable2
        ' Refetch makes the grid redisplay rows from the newly assigned table.
        gexPropertyTypes.Refetch()

        ' Auto size columns...
        gexPropertyTypes.AutoSizeColumns()
    End Sub

    Private Sub cmdStates_Click(sender As System.Object, e As System.EventArgs) Handles cmdStates.Click
        Dim sql As String
        ' Uses the same comma-wrapped CHARINDEX count as the property types query, but over
        ' ABookProfileStates. Every state is listed, and only the count is limited by class type
        ' and deal view. Coalesce keeps a missing code or name from making the whole Display value
        ' null.
        sql = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
              " FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
              " FROM tblState CROSS JOIN" & _
              " tblABookProfile WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                " AND ABookProfileClassTypeUC_FK = 3" & _
                " AND ABookProfileDealViewTypeUC_FK = " & CInt(DealTypeViewUC) & ") GROUP BY StateUC) TempCount" & _
              " ON StateUC = TempCount.UC ORDER BY 2"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexStates.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        ' Same pattern as property types: the copy passed to the chooser is what gets bound back
        ' to gexStates.
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, _
                                         "States", False, False, "", "", False, False, False, "", True, "")

        ' Set table to data source...
        gexStates.DataSource = selectiontable2
        gexStates.Refetch()

        ' Auto size columns...
        gexStates.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' Fills both document combos from the same lookup table and both amortization combos from a
    ''' fixed list. It then syncs each group box's enabled state to its check box.
    ''' </summary>
    Private Sub SetupDropdowns()
        ' Document Type...
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbConformingDocs, "SELECT LookupLenderDocsUC AS Value, LookupLenderDocsName AS Display" & _
                 " FROM tblLookupLenderDocs ORDER BY LookupLenderDocsName", True, False)

        ' Document Type...
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbNonConformingDocs, "SELECT LookupLenderDocsUC AS Value, LookupLenderDocsName AS Display" & _
                 " FROM tblLookupLenderDocs ORDER BY LookupLenderDocsName", True, False)

        ' Amortization...
        cmbShortTermAmort.SelectedValue = Nothing
        ' Each comma-separated entry becomes one row with Value and Display columns. The "I/O"
        ' entry is later stored as "0" by FillAndGetProfileSearchObject.
        cmbShortTermAmort.DataSource = Global.TalneVio.Global.Functions.Data.GetDataTableFromCommaSeparatedString("10,15,20,25,30,I/O", ",", "Value", "Display")
        cmbShortTermAmort.ValueMember = "Value"
        cmbShortTermAmort.DisplayMember = "Display"
        cmbShortTermAmort.maxlength = 2

        ' Amortization...
        cmbPermanentAmort.SelectedValue = Nothing
        cmbPermanentAmort.DataSource = Global.TalneVio.Global.Functions.Data.GetDataTableFromCommaSeparatedString("10,15,20,25,30,I/O", ",", "Value", "Display")
        cmbPermanentAmort.ValueMember = "Value"
        cmbPermanentAmort.DisplayMember = "Display"
        cmbPermanentAmort.maxlength = 2

        ' These handlers ignore sender and e, so calling them directly applies each check box's
        ' current state to its group box without a user click.
        chkShortTerm_CheckedChanged(Nothing, Nothing)
        chkPermanent_CheckedChanged(Nothing, Nothing)
        chkConforming_CheckedChanged(Nothing, Nothing)
        chkNonConforming_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Unlike states and property types, this query has no count column, passes False as the flag
    ''' before the last argument, and does not auto-size the grid afterward.
    ''' </summary>
    Private Sub cmdConformingLoanTerms_Click(sender As System.Object, e As System.EventArgs) Handles cmdConformingLoanTerms.Click
        Dim sql As String
        sql = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm ORDER BY LookupLenderLoanTermName"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexConformingLoanTerms.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, "Loan Terms", False, False, "", "", False, False, False, "", False, "")

        ' Set table to data source...
        gexConformingLoanTerms.DataSource = selectiontable2
        gexConformingLoanTerms.Refetch()
    End Sub

    ''' <summary>
    ''' Same lookup table as conforming loan terms, but the selection copy comes from and returns to
    ''' the non-conforming grid.
    ''' </summary>
    Private Sub cmdNonConformingLoanTerms_Click(sender As System.Object, e As System.EventArgs) Handles cmdNonConformingLoanTerms.Click
        Dim sql As String
        sql = "SELECT LookupLenderLoanTermUC as HiddenUC, LookupLenderLoanTermName as Display FROM tblLookupLenderLoanTerm ORDER BY LookupLenderLoanTermName"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexNonConformingLoanTerms.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, "Loan Terms", False, False, "", "", False, False, False, "", False, "")

        ' Set table to data source...
        gexNonConformingLoanTerms.DataSource = selectiontable2
        gexNonConformingLoanTerms.Refetch()
    End Sub

    ''' <summary>
    ''' Index choices for the short-term group: the same chooser flow as the loan term buttons,
    ''' against tblLookupLenderIndex.
    ''' </summary>
    Private Sub cmdShortTermIndexes_Click(sender As System.Object, e As System.EventArgs) Handles cmdShortTermIndexes.Click
        Dim sql As String
        sql = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex ORDER BY LookupLenderIndexName"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexShortTermIndexes.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, "Indexes", False, False, "", "", False, False, False, "", False, "")

        ' Set table to data source...
        gexShortTermIndexes.DataSource = selectiontable2
        gexShortTermIndexes.Refetch()
    End Sub

    ''' <summary>
    ''' Same index lookup as short term, bound to the permanent group's grid.
    ''' </summary>
    Private Sub cmdPermanentIndexes_Click(sender As System.Object, e As System.EventArgs) Handles cmdPermanentIndexes.Click
        Dim sql As String
        sql = "SELECT LookupLenderIndexUC as HiddenUC, LookupLenderIndexName as Display FROM tblLookupLenderIndex ORDER BY LookupLenderIndexName"

        ' Get table with choices and selections
        Dim SelectionTable As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)

        ' Get selections datatable
        Dim selectiontable2 As DataTable = CType(gexPermanentIndexes.DataSource, DataTable).Copy

        ' Open choose form...
        Dim c As New frmChoose
        c.OpenChooseFormWithSearch(SelectionTable, selectiontable2, "HiddenUC", 0, "Indexes", False, False, "", "", False, False, False, "", False, "")

        ' Set table to data source...
        gexPermanentIndexes.DataSource = selectiontable2
        gexPermanentIndexes.Refetch()
    End Sub

    ''' <summary>
    ''' The check box itself stays enabled so the user can turn the group back on.
    ''' </summary>
    Private Sub chkShortTerm_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShortTerm.CheckedChanged
        EnableDisableOnGB(gbShortTerm, chkShortTerm, chkShortTerm.Checked)
    End Sub

    Private Sub chkPermanent_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkPermanent.CheckedChanged
        EnableDisableOnGB(gbPermanent, chkPermanent, chkPermanent.Checked)
    End Sub

    Private Sub chkConforming_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkConforming.CheckedChanged
        EnableDisableOnGB(gbConforming, chkConforming, chkConforming.Checked)
    End Sub

    Private Sub chkNonConforming_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNonConforming.CheckedChanged
        EnableDisableOnGB(gbNonConforming, chkNonConforming, chkNonConforming.Checked)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of gb, comparing each one by reference to exceptcontrol. On
    ''' Error Resume Next means a control that throws when Enabled is set is skipped and the loop
    ''' continues.
    ''' </summary>
    Private Sub EnableDisableOnGB(gb As Control, exceptcontrol As Control, enable As Boolean)
        On Error Resume Next
        Dim i As Integer
        For i = 0 To gb.Controls.Count - 1
            If Not gb.Controls.Item(i) Is exceptcontrol Then
                gb.Controls.Item(i).Enabled = enable
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets maxnum to 100 on the LTV, combined LTV, debt-to-income, interest and spread boxes. The
    ''' cap, amount, term and credit score boxes get no maxnum here.
    ''' </summary>
    Private Sub CPReverseSearchLenderDataControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Sets the maximum number sizes...
        txtConformingLTV.maxnum = 100
        txtConformingMaxCombinedLTV.maxnum = 100
        txtConformingDebtToIncomeRatio.maxnum = 100

        txtNonConformingLTV.maxnum = 100
        txtNonConformingMaxCombinedLTV.maxnum = 100
        txtNonConformingDebtToIncomeRatio.maxnum = 100

        txtShortTermInterestRate.maxnum = 100
        txtShortTermSpreadRate.maxnum = 100

        txtPermanentInterestRate.maxnum = 100
        txtPermanentSpreadRate.maxnum = 100
    End Sub

    ' Get profile object from control....
    Public Overrides Function FillAndGetProfileSearchObject() As clsAddressBookSearchProfile
        ' p and Profile refer to the same object, so the writes below through Profile and the
        ' casts are all visible in the returned value.
        Dim p As clsAddressBookSearchProfile = Profile

        ' Fill values that are common for all views...

        ' Notes
        Profile.ABookProfileNotes = txtNotes.Text

        ' Get states...
        Profile.ABookProfileStates = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexStates.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

        ' Get property types...
        Profile.ABookProfilePropertyTypes = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexPropertyTypes.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)


        ' Only the branch matching the profile's runtime class is written; controls in the other
        ' view's group boxes are ignored.
        If TypeOf (Profile) Is clsAddressBookSearchProfileLenderCommercial Then
            Dim lc As clsAddressBookSearchProfileLenderCommercial = CType(Profile, clsAddressBookSearchProfileLenderCommercial)

            'short term
            lc.DoesShortTerm = CStr(chkShortTerm.Checked)
            ' Every value is stored as a string via CStr, so a check box becomes "True" or
            ' "False".
            lc.ShortTermLoanAmount = CStr(txtShortTermLoanAmount.Value)
            lc.ShortTermInterestRate = CStr(txtShortTermInterestRate.Value)
            lc.ShortTermSpreadRate = CStr(txtShortTermSpreadRate.Value)
            lc.ShortTermTerm = CStr(txtShortTermTerm.Value)
            ' "I/O" is stored as "0". Any other text, including an empty box or a typed value, is
            ' stored as is: "25" stays "25".
            If cmbShortTermAmort.Text = "I/O" Then
                lc.ShortTermAmortization = "0"
            Else
                lc.ShortTermAmortization = cmbShortTermAmort.Text
            End If


            ' Short-term indexes use the same comma-separated HiddenUC format as states.
            lc.ShortTermIndexes = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexShortTermIndexes.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

            'permanent
            lc.DoesPermanent = CStr(chkPermanent.Checked)
            lc.PermanentLoanAmount = CStr(txtPermanentLoanAmount.Value)
            lc.PermanentInterestRate = CStr(txtPermanentInterestRate.Value)
            lc.PermanentSpreadRate = CStr(txtPermanentSpreadRate.Value)
            lc.PermanentTerm = CStr(txtPermanentTerm.Value)
            ' Same "I/O" to "0" mapping as short term.
            If cmbPermanentAmort.Text = "I/O" Then
                lc.PermanentAmortization = "0"
            Else
                lc.PermanentAmortization = cmbPermanentAmort.Text
            End If


            lc.PermanentIndexes = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexPermanentIndexes.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

        ElseIf TypeOf (Profile) Is clsAddressBookSearchProfileLenderResidential Then
            ' The residential branch reads the conforming and non-conforming groups.
            Dim lr As clsAddressBookSearchProfileLenderResidential = CType(Profile, clsAddressBookSearchProfileLenderResidential)

            'conforming
            lr.DoesConforming = CStr(chkConforming.Checked)
            ' The document type comes from the combo's selected value, not its display text.
            lr.ConformingDocsUC_FK = Global.TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbConformingDocs)
            lr.ConformingLTV = CStr(txtConformingLTV.Value)
            lr.ConformingLTVCap = CStr(txtConformingLTVCap.Value)
            lr.ConformingCombinedLTV = CStr(txtConformingMaxCombinedLTV.Value)
            lr.ConformingCombinedLTVCap = CStr(txtConformingMaxCombinedLTVCap.Value)
            lr.ConformingCreditScore = CStr(txtConformingCreditScore.Value)
            lr.ConformingDebtToIncomeRatio = CStr(txtConformingDebtToIncomeRatio.Value)
            ' Loan terms are saved as comma-separated HiddenUC ids, like the index lists.
            lr.ConformingLoanTerms = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexConformingLoanTerms.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

            'nonconforming
            lr.DoesNonConforming = CStr(chkNonConforming.Checked)
            ' Non-conforming fields mirror the conforming ones, one for one.
            lr.NonConformingDocsUC_FK = Global.TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbNonConformingDocs)
            lr.NonConformingLTV = CStr(txtNonConformingLTV.Value)
            lr.NonConformingLTVCap = CStr(txtNonConformingLTVCap.Value)
            lr.NonConformingCombinedLTV = CStr(txtNonConformingMaxCombinedLTV.Value)
            lr.NonConformingCombinedLTVCap = CStr(txtNonConformingMaxCombinedLTVCap.Value)
            lr.NonConformingCreditScore = CStr(txtNonConformingCreditScore.Value)
            lr.NonConformingDebtToIncomeRatio = CStr(txtNonConformingDebtToIncomeRatio.Value)
            lr.NonConformingLoanTerms = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexNonConformingLoanTerms.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        End If

        ' Returns the same object now held in Profile, not a copy.
        Return p
    End Function

    ''' <summary>
    ''' Disposes any existing profile before dropping it.
    ''' </summary>
    Public Overrides Sub ClearInfo()
        If Profile IsNot Nothing Then
            Profile.Dispose()
            Profile = Nothing
        End If


        ' Any view other than commercial, including unhandled values, gets a residential profile.
        Select Case DealTypeViewUC
            Case eABookProfileDealViewTypes.eCommercial
                Profile = New clsAddressBookSearchProfileLenderCommercial()

            Case Else
                Profile = New clsAddressBookSearchProfileLenderResidential()
        End Select


        ' Runs with the fresh, empty profile.
        FillProfileSearch()
    End Sub
End Class
