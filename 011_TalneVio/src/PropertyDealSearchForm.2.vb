#Region " Imports "

Imports Janus.Windows.GridEX

#End Region

Partial Public Class PropertyDealSearchForm
    Inherits SRCustomControls.SRForm


#Region " Class Scope Variables "

#End Region

#Region " Controls "

#End Region


#Region " Public Sub OpenForm() "

    Public Shared Sub OpenForm(Optional ByVal profiletype As FenriLio.Enums.eABookProfileTypes = FenriLio.Enums.eABookProfileTypes.eNone)

        Dim frm As New PropertyDealSearchForm
        frm.profiletypeuc = profiletype
        ' Each listed profile hides three of the four deal tabs by index, so the tab page
        ' order must stay in step with these indexes. Buyers and sellers keep tab 2, landlords
        ' keep tab 1 and lenders keep tab 3. eNone, the default, and any other profile leave
        ' all four tabs visible.
        Select Case profiletype
            Case FenriLio.Enums.eABookProfileTypes.eBuyer, FenriLio.Enums.eABookProfileTypes.eBuyer
                frm.tabDealCriteria.TabPages.Item(0).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(1).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(3).TabVisible = False
            Case FenriLio.Enums.eABookProfileTypes.eTenant
                frm.tabDealCriteria.TabPages.Item(0).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(2).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(3).TabVisible = False
            Case FenriLio.Enums.eABookProfileTypes.eLender
                frm.tabDealCriteria.TabPages.Item(0).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(1).TabVisible = False
                frm.tabDealCriteria.TabPages.Item(2).TabVisible = False
        End Select

        ' Setup runs after the tabs are hidden and before the form is shown, so the combos and
        ' the default button are ready on first display.
        frm.SetupForm()

        frm.Show()
        frm.Focus()

    End Sub

#End Region

#Region " Protected Sub SetupForm() "

    Protected Sub SetupForm()

        Me.Height = 600

        ' This local has the same name as the class field and hides it here. The value read
        ' below only chooses the default button and does not reach the field.
        Dim lastsearchtype As Integer

        ' we can preload what the user was looking at last,
        ' or what he chose as his favorite
        RefreshContactCombos()


        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbFinancingLoanType, "SELECT LoanTypeUC AS Value, LoanTypeDescription AS Display FROM tblLoanTypes ORDER BY LoanTypeDescription", True, False)

        lblCustom1.Visible = False
        lblCustom2.Visible = False

        Try
            ' Appending "" turns a missing registry value into an empty string, which Val
            ' reads as 0. A failed read is also swallowed and leaves 0.
            lastsearchtype = Val(Global.TalneVio.Global.Functions.Registry.RegistryReadKey("PropertyDealSearchForm", "LastSearchType", False) & "")
        Catch
        End Try

        ' Only a stored 1 makes Enter search for contacts. Any other value, including 0 from a
        ' missing key, makes Enter search for properties.
        If lastsearchtype = 1 Then
            Me.AcceptButton = cmdSearchForContacts
        Else
            Me.AcceptButton = cmdSearchForProperties
        End If

    End Sub

#End Region


    Private Sub RefreshContactCombos()
        Dim ab As New SRBusinessLogic.SRBLAddressBook

        Dim dt As DataTable = ab.GetContactsForUser(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "")
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbMainContact, dt, False, False)

        ' The owner combo gets its own copy of the contact table, so the two combos never fill
        ' from the same DataTable instance.
        dt = dt.Copy

        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbOwner, dt, False, False)

    End Sub


#Region " Control Events "

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The two custom field forms are closed and disposed before this form, since they are
        ' kept as separate form objects.
        Custom1Form.Close()
        Custom1Form.Dispose()
        Custom2Form.Close()
        Custom2Form.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtID.Text = ""
        txtPropertyClassification.Text = ""
        optBothResidentialAndCommerical.Checked = True

        txtFileAsName.Text = ""
        txtStreetNumber.Text = ""
        txtStreetName.Text = ""
        txtCity.Text = ""

        txtState.Text = ""
        txtZip.Text = ""

        cmbMainContact.SelectedIndex = -1
        cmbOwner.SelectedIndex = -1

        txtSqFtFrom.Text = ""
        txtSqFtTo.Text = ""

        txtTotalUnitsFrom.Text = ""
        txtTotalUnitsTo.Text = ""

        tabDealCriteria.SelectedIndex = 0
        txtFinancingLoanAmountFrom.Text = ""
        txtFinancingLoanAmountTo.Text = ""
        cmbFinancingLoanType.SelectedIndex = -1

        txtBrokerageAskingPriceFrom.Text = ""
        txtBrokerageAskingPriceTo.Text = ""

        txtLeasingMonthlyRentFrom.Text = ""
        txtLeasingMonthlyRentTo.Text = ""
        txtLeasingRentPerSqFtFrom.Text = ""
        txtLeasingRentPerSqFtTo.Text = ""
        ' Date boxes are cleared through their NullValue rather than through Text.
        txtLeasingAvailableDateFrom.BindableValue = txtLeasingAvailableDateFrom.NullValue
        txtLeasingAvailableDateTo.BindableValue = txtLeasingAvailableDateTo.NullValue

        txtStatus.Text = ""
        txtFileNum.Text = ""
        txtPropertyDateEnteredTo.BindableValue = txtPropertyDateEnteredTo.NullValue
        txtPropertyDateEnteredFrom.BindableValue = txtPropertyDateEnteredFrom.NullValue
        txtDealDateEnteredTo.BindableValue = txtDealDateEnteredTo.NullValue
        txtDealDateEnteredFrom.BindableValue = txtDealDateEnteredFrom.NullValue

        ' New instances replace the custom attribute criteria, so no earlier custom search
        ' carries into the next run.
        CustomSearch1 = New FieldValueSearchControl.clsCustomAttributeSearchInfo
        CustomSearch2 = New FieldValueSearchControl.clsCustomAttributeSearchInfo

        Custom1Clicked = False
        Custom2Clicked = False

        ' The custom field forms are recreated so that any values entered in them earlier are
        ' dropped.
        Custom1Form = New CustomFieldPropSearchForm
        Custom2Form = New CustomFieldPropSearchForm

        lblCustom1.Visible = False
        lblCustom2.Visible = False

        ' Clearing does not leave the list stale, because the search runs again with the
        ' field's current search type and the now empty filters.
        SearchDeals(lastsearchtype)

    End Sub

    Private Sub cmdSearchForProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchForProperties.Click
        ' AcceptButton follows the last search button clicked, so pressing Enter repeats that
        ' kind of search.
        Me.AcceptButton = cmdSearchForProperties
        SearchDeals(eSearchType.eProperties)
    End Sub

    Private Sub cmdSearchForContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchForContacts.Click
        Me.AcceptButton = cmdSearchForContacts
        SearchDeals(eSearchType.eContacts)

    End Sub

#End Region



End Class
