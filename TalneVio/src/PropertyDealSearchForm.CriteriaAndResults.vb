' Runs a search window over properties and their transactions, where the criteria tabs set which
' kind of row the results grid lists. OpenForm builds the window, hides the criteria tabs that do
' not fit the profile type, and calls SetupForm before showing it. SetupForm fills the combos and
' picks the Enter button from the registry, and Load then runs the first search of that kind.
' Clearing, changing tab and both search buttons go through SearchDeals. The Closing handler
' stores the search kind for the next opening. The results handlers enable actions by row count
' and selection, and open, remove, export, print or mail out the listed rows.
#Region " Imports "

Imports Janus.Windows.GridEX

#End Region

Partial Public Class PropertyDealSearchForm
    Inherits SRCustomControls.SRForm


#Region " Class Scope Variables "
    ''' <summary>
    ''' Properties is 1 and contacts 2; the registry does not keep these values but its own 1 for
    ''' contacts and 0 otherwise, which the Closing handler translates.
    ''' </summary>
    Private Enum eSearchType
        eProperties = 1
        eContacts
    End Enum

    Private Enum eSearchMode
        ePropertySearch = 1
        eDealSearch
    End Enum

#End Region

#Region " Controls "

#End Region


#Region " Public Sub OpenForm() "

    Public Shared Sub OpenForm(Optional ByVal profiletype As FenriLio.Enums.eABookProfileTypes = FenriLio.Enums.eABookProfileTypes.eNone)

        Dim frm As New PropertyDealSearchForm
        frm.profiletypeuc = profiletype
        ' Each listed profile leaves exactly one tab visible: tab 2 for a buyer, tab 1 for a
        ' tenant and tab 3 for a lender. Any other type, including the default eNone, keeps all
        ' four tabs.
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

        ' SetupForm has to come before Show, because Show raises Load, and Load chooses its first
        ' search from the AcceptButton that SetupForm sets.
        frm.SetupForm()

        frm.Show()
        frm.Focus()

    End Sub

#End Region

#Region " Protected Sub SetupForm() "

    Protected Sub SetupForm()

        Me.Height = 600

        Dim lastsearchtype As Integer

        ' we can preload what the user was looking at last,
        ' or what he chose as his favorite
        RefreshContactCombos()


        ' Loan types come from tblLoanTypes as Value/Display pairs sorted by description.
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbFinancingLoanType, "SELECT LoanTypeUC AS Value, LoanTypeDescription AS Display FROM tblLoanTypes ORDER BY LoanTypeDescription", True, False)

        lblCustom1.Visible = False
        lblCustom2.Visible = False

        Try
            ' If the key is absent, & "" turns Nothing into "" and Val("") gives 0; a failing read
            ' is swallowed and also leaves 0, so the default is a property search. A stored "1"
            ' gives 1.
            lastsearchtype = Val(Global.TalneVio.Global.Functions.Registry.RegistryReadKey("PropertyDealSearchForm", "LastSearchType", False) & "")
        Catch
        End Try

        ' Only 1 selects contacts; 0 or any other stored number makes Enter run a property search.
        If lastsearchtype = 1 Then
            Me.AcceptButton = cmdSearchForContacts
        Else
            Me.AcceptButton = cmdSearchForProperties
        End If

    End Sub

#End Region


    Private Sub RefreshContactCombos()
        Dim ab As New SRBusinessLogic.SRBLAddressBook

        ' The contacts visible to the current user come back with the columns Value and Display,
        ' sorted by file-as name, as both combos expect.
        Dim dt As DataTable = ab.GetContactsForUser(FenriLio.PublicVariables.CurrentUserID, CType(ZallaLix.Global.PublicVariables.CurrentUserContactInfo, ZallaLix.clsAddressBook).UniqueCode, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "")
        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbMainContact, dt, False, False)

        ' cmbOwner gets its own copy rather than the table cmbMainContact holds. Two WinForms
        ' combos bound to one table would share one current position, so picking one contact would
        ' move the other.
        dt = dt.Copy

        Global.TalneVio.Global.Functions.ComboBox.FillComboboxWithDataTable(Me.cmbOwner, dt, False, False)

    End Sub


#Region " Control Events "

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' The two custom-field windows are closed and disposed before this window so that none of
        ' them outlives it.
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

        ' Selecting the first visible tab goes back to a tab the profile allows. For a buyer, tabs
        ' 0 and 1 are hidden, so index 2 is chosen.
        For i As Integer = 0 To tabDealCriteria.TabPages.Count - 1
            If tabDealCriteria.TabPages.Item(i).TabVisible Then
                tabDealCriteria.SelectedIndex = i
                Exit For
            End If
        Next
        txtFinancingLoanAmountFrom.Text = ""
        txtFinancingLoanAmountTo.Text = ""
        cmbFinancingLoanType.SelectedIndex = -1

        txtBrokerageAskingPriceFrom.Text = ""
        txtBrokerageAskingPriceTo.Text = ""

        txtLeasingMonthlyRentFrom.Text = ""
        txtLeasingMonthlyRentTo.Text = ""
        txtLeasingRentPerSqFtFrom.Text = ""
        txtLeasingRentPerSqFtTo.Text = ""
        txtLeasingAvailableDateFrom.BindableValue = txtLeasingAvailableDateFrom.NullValue
        txtLeasingAvailableDateTo.BindableValue = txtLeasingAvailableDateTo.NullValue

        txtStatus.Text = ""
        txtFileNum.Text = ""
        txtPropertyDateEnteredTo.BindableValue = txtPropertyDateEnteredTo.NullValue
        txtPropertyDateEnteredFrom.BindableValue = txtPropertyDateEnteredFrom.NullValue
        txtDealDateEnteredTo.BindableValue = txtDealDateEnteredTo.NullValue
        txtDealDateEnteredFrom.BindableValue = txtDealDateEnteredFrom.NullValue

        ' New search-info objects and new custom-field windows drop the custom criteria. With the
        ' Clicked flags reset, the next Custom button sets its fields up again.
        CustomSearch1 = New FieldValueSearchControl.clsCustomAttributeSearchInfo
        CustomSearch2 = New FieldValueSearchControl.clsCustomAttributeSearchInfo

        Custom1Clicked = False
        Custom2Clicked = False

        Custom1Form = New CustomFieldPropSearchForm
        Custom2Form = New CustomFieldPropSearchForm

        lblCustom1.Visible = False
        lblCustom2.Visible = False

        ' Runs the same kind of search again with the emptied criteria.
        SearchDeals(lastsearchtype)

    End Sub

    Private Sub cmdSearchForProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchForProperties.Click
        ' Making this the AcceptButton means Enter repeats a property search from now on.
        Me.AcceptButton = cmdSearchForProperties
        SearchDeals(eSearchType.eProperties)
    End Sub

    Private Sub cmdSearchForContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchForContacts.Click
        ' Enter now repeats a contact search, and Load picks the same kind at the next opening.
        Me.AcceptButton = cmdSearchForContacts
        SearchDeals(eSearchType.eContacts)

    End Sub

#End Region

#Region " Form Events "

    ''' <summary>
    ''' The window opens with the search that Enter runs (the kind the user ran last, see SetupForm)
    ''' already listed.
    ''' </summary>
    Private Sub PropertyDealSearchForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.AcceptButton Is cmdSearchForContacts Then
            SearchDeals(eSearchType.eContacts)
        Else
            SearchDeals(eSearchType.eProperties)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the kind of the last search for the next opening; SetupForm reads 1 as a contact
    ''' search.
    ''' </summary>
    Private Sub PropertyDealSearchForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Global.TalneVio.Global.Functions.Registry.RegistryWriteKey("PropertyDealSearchForm", "LastSearchType", CStr(IIf(lastsearchtype = eSearchType.eContacts, 1, 0)))
    End Sub

    ''' <summary>
    ''' Each tab lists its own kind (all properties, or the properties with a transaction of the
    ''' tab's type), so a change of tab searches again. Tabs hidden before the window exists search
    ''' nothing; Load does the first search.
    ''' </summary>
    Private Sub tabDealCriteria_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabDealCriteria.SelectedTabChanged
        If Not Me.IsHandleCreated Then Exit Sub
        SearchDeals(lastsearchtype)
    End Sub

#End Region

#Region " Criteria Choosers "

    Private Sub cmdCity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCity.Click
        ChooseIntoTextBox(txtCity, "SELECT DISTINCT City AS Display FROM tblCity ORDER BY Display", "Cities")
    End Sub

    Private Sub cmdState_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdState.Click
        ChooseIntoTextBox(txtState, "SELECT DISTINCT StateCode AS Display FROM tblState ORDER BY Display", "States")
    End Sub

    Private Sub cmdPropertyClassification_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropertyClassification.Click
        ChooseIntoTextBox(txtPropertyClassification, "SELECT DISTINCT PropertyClassificationType AS Display FROM tblPropertyClassification ORDER BY Display", "Property Classifications")
    End Sub

    Private Sub cmdStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStatus.Click
        ChooseIntoTextBox(txtStatus, "SELECT DISTINCT StatusDescription AS Display FROM tblStatus WHERE StatusType IN ('FinancingDeal', 'BrokerageDeal', 'LeasingDeal') ORDER BY Display", "Statuses")
    End Sub

    ''' <summary>
    ''' Offers the list with the box's present entries already chosen and puts the chosen ones in
    ''' the box as a comma list, which the search reads as "any of these".
    ''' </summary>
    Private Sub ChooseIntoTextBox(ByVal txt As SRCustomControls.SRTextBox, ByVal sql As String, ByVal title As String)
        ' Clone copies only the columns of the list, so ImportRow can move the matching rows into
        ' the chosen table.
        Dim datasource As DataTable = Global.TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        Dim chosen As DataTable = datasource.Clone
        Dim present As New ArrayList
        ' The box is split on commas, trimmed and upper-cased, and blanks are skipped. For
        ' example, "boston, Austin," gives BOSTON and AUSTIN.
        For Each item As String In txt.Text.Split(","c)
            If item.Trim <> "" Then present.Add(item.Trim.ToUpper)
        Next
        For Each row As DataRow In datasource.Rows
            ' The match ignores case, so a typed "boston" preselects the row "Boston". Entries
            ' that match no row are not carried into chosen.
            If present.Contains((row("Display") & "").ToUpper) Then chosen.ImportRow(row)
        Next
        frmChoose.OpenChooseFormWithSearch(datasource, chosen, "Display", 0, title, False)
        ' The box is rewritten from whatever chosen holds after the chooser closes. The list's own
        ' spelling replaces what was typed, and unmatched entries are dropped.
        txt.Text = Global.TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(chosen, "Display", False, "", False, ",", False)
    End Sub

    Private Sub cmdCustom1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCustom1.Click
        ' The first opening sets the custom fields up; later ones keep what the user chose.
        CustomFieldPropSearchForm.OpenForm(Custom1Form, FenriLio.Enums.eTables.ePropertyTable, Me, Not Custom1Clicked)
        Custom1Clicked = True
    End Sub

    Private Sub cmdCustom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCustom2.Click
        ' Works like the first custom button, but over the deal table's custom fields.
        CustomFieldPropSearchForm.OpenForm(Custom2Form, FenriLio.Enums.eTables.eDealTable, Me, Not Custom2Clicked)
        Custom2Clicked = True
    End Sub

#End Region

#Region " Results "

    ''' <summary>
    ''' Every action on the list needs at least one row.
    ''' </summary>
    Private Sub gexResults_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.RowCountChanged
        ' RecordCount counts the rows the grid lists, so an empty search disables all six buttons
        ' at once.
        Dim hasrows As Boolean = gexResults.RecordCount > 0
        cmdPrintResults.Enabled = hasrows
        cmdExportToExcel.Enabled = hasrows
        cmdRemoveDeal.Enabled = hasrows
        cmdPrintLabels.Enabled = hasrows
        cmdEmail.Enabled = hasrows
        cmdCreateDocs.Enabled = hasrows
    End Sub

    ''' <summary>
    ''' The view buttons open the selected row's record: its property or transaction, and its
    ''' contact where it has one.
    ''' </summary>
    Private Sub gexResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.SelectionChanged
        cmdViewProperty.Enabled = gexResults.SelectedItems.Count > 0
        ' Rows without a contact give an empty or zero Hidden_ContactUC. Val turns that into 0,
        ' which disables the contact button.
        cmdViewContact.Enabled = Val(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_ContactUC", True, False)) <> 0
    End Sub

    Private Sub gexResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.DoubleClick
        ViewSelectedPropertyOrDeal()
    End Sub

    Private Sub cmdViewProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewProperty.Click
        ViewSelectedPropertyOrDeal()
    End Sub

    ''' <summary>
    ''' Property rows (the first tab) carry the property's ID, transaction rows the deal's; Val gives
    ''' 0 without a selected row, and nothing opens.
    ''' </summary>
    Private Sub ViewSelectedPropertyOrDeal()
        ' Tab 0 lists properties; every other tab lists transactions, so the ID is read from the
        ' column that tab's rows carry.
        If tabDealCriteria.SelectedIndex = 0 Then
            Dim propertyuc As Long = CLng(Val(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "ID", True, False)))
            If propertyuc <> 0 Then PropertyForm.OpenForm(propertyuc)
        Else
            Dim dealuc As Long = CLng(Val(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_DealID", True, False)))
            If dealuc <> 0 Then TransactionForm.OpenForm(dealuc, False)
        End If
    End Sub

    Private Sub cmdViewContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewContact.Click
        ' Val gives 0 with no selected row or no contact, and then no contact window opens.
        Dim contactuc As Long = CLng(Val(Global.TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_ContactUC", True, False)))
        If contactuc <> 0 Then ContactForm.ShowContactForm(contactuc, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Takes the selected row off the list only; the record itself stays.
    ''' </summary>
    Private Sub cmdRemoveDeal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveDeal.Click
        If gexResults.SelectedItems.Count = 0 Then Exit Sub
        Dim row As Janus.Windows.GridEX.GridEXRow = Global.TalneVio.Global.Functions.GridEx.GetSelectedRow(gexResults, False)
        ' Delete followed by AcceptChanges removes the row from the grid's table outright instead
        ' of leaving it marked as deleted. Refetch then redraws the grid without it.
        CType(row.DataRow, DataRowView).Row.Delete()
        CType(gexResults.DataSource, DataTable).AcceptChanges()
        gexResults.Refetch()
        ' The blue count shows that the list was edited by hand after the search and no longer
        ' matches the criteria.
        lblCount.Text = gexResults.RecordCount & " Record(s) [User - Customized]"
        lblCount.ForeColor = Color.Blue
    End Sub

    Private Sub cmdExportToExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExportToExcel.Click
        Global.TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(gexResults, "", True, "", "", False)
    End Sub

    Private Sub cmdPrintResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintResults.Click
        Dim printpreviewform As New frmPrintPreview
        printdocument.GridEX = gexResults
        printdocument.DocumentName = "Search Results"
        ' The left footer names the user who printed, and the right one holds the current time
        ' from FenriLio's date helper.
        printdocument.PageFooterLeft = "Printed By: " & ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.FileAs
        printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow("")
        ' The header repeats the tab's name and the count line, including the customized mark when
        ' rows were removed.
        printdocument.PageHeaderCenter = "Search Results - " & tabDealCriteria.SelectedTab.Text & vbCrLf & lblCount.Text
        printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        printdocument.PageHeaderFormatStyle.FontSize = 14
        printdocument.RepeatHeaders = True
        printdocument.FitColumns = CType(2, Janus.Windows.GridEX.FitColumnsMode)
        printpreviewform.Show(printdocument, TalneVioApp.MainForm, True)
    End Sub

    Private Sub printdocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printdocument.PrintPage
        ' Page and TotalPages change with each page, so the footer is made again for each.
        printdocument.PageFooterCenter = "Page " & printdocument.Page & " of " & printdocument.TotalPages
    End Sub

    ''' <summary>
    ''' Labels, e-mail and documents go to the listed contacts (a contact search lists them).
    ''' </summary>
    Private Sub cmdPrintLabels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintLabels.Click
        ' The contact codes from the grid's Hidden_ContactUC column are joined with commas and
        ' passed to the documents window with the label templates.
        Dim items As String = Global.TalneVio.Global.Functions.GridEx.GetCommaSeparatedStringFromGridex(gexResults, "Hidden_ContactUC", False, "", ",")
        MassDocumentsForm.OpenForm(MassDocumentsForm.eOpenMode.eOpenForContactIDs, MassDocumentsForm.eOpenMode2.eLabelDocTemplates, items)
    End Sub

    Private Sub cmdEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        ' The same comma list of contact codes goes to the e-mail options window.
        Dim items As String = Global.TalneVio.Global.Functions.GridEx.GetCommaSeparatedStringFromGridex(gexResults, "Hidden_ContactUC", False, "", ",")
        Dim frmemailform As New frmEmailOptions
        frmemailform.openEmailOptions(frmEmailOptions.comingFromForms.eReverseProfileSearch, 0, items, 0, "", 0, 0, False, 0, "")
    End Sub

    Private Sub cmdCreateDocs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCreateDocs.Click
        Dim items As String = Global.TalneVio.Global.Functions.GridEx.GetCommaSeparatedStringFromGridex(gexResults, "Hidden_ContactUC", False, "", ",")
        ' Works like the label button, but opens the other document templates.
        MassDocumentsForm.OpenForm(MassDocumentsForm.eOpenMode.eOpenForContactIDs, MassDocumentsForm.eOpenMode2.eOtherDocTemplates, items)
    End Sub

#End Region



End Class
