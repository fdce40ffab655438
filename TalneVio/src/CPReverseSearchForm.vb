' Implements a reverse search over address book search profiles: starting from a profile type
' (and, in the deal path, a property and deal), it finds contacts whose saved profiles match and
' lists them in gexResults for printing, export, e-mail, mass documents or import into the deal.
' OpenForm shows a small Commercial/Residential chooser, and cmdContinue then expands it into the
' full layout. OpenFormForDeal skips the chooser, prefills the criteria from the property and
' deal, and searches at once. SetupProfileType swaps in the profile-type-specific
' CPReverseSearchDataControl, and SearchProfiles turns that control's criteria object into grid
' rows. The initialized flag gates every path that would rebuild the control or rerun the search
' while fields are still being set.
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports SRBusinessLogic
Imports TheApp = TalneVio.[Global]

Public Class CPReverseSearchForm
    Inherits SRCustomControls.SRForm

#Region "Constants"
    ''' <summary>
    ''' Top-left position of the profile data control inside gbBackground, applied by
    ''' SetupProfileType to each newly created control.
    ''' </summary>
    Const XSTART As Integer = 0
    Const YSTART As Integer = 27
    ''' <summary>
    ''' The dialog size is the compact Commercial/Residential chooser (SetupResComChoice); the
    ''' regular size is the full criteria and results layout (SetupProfileForm).
    ''' </summary>
    Const cDialogHeight As Integer = 117
    Const cDialogWidth As Integer = 376
    Const cRegularHeight As Integer = 548
    Const cRegularWidth As Integer = 808
#End Region

#Region "Variables"
    ''' <summary>
    ''' While False, ResComChanged and chkIncludeProfileBlanks_CheckedChanged do nothing, so radio
    ''' buttons and checkboxes can be set in code without rebuilding the data control or running a
    ''' search.
    ''' </summary>
    Protected initialized As Boolean
    ''' <summary>
    ''' Selects which CPReverseSearchDataControl subclass SetupProfileType creates and which
    ''' criteria fields OpenFormForDeal fills.
    ''' </summary>
    Private profiletypeuc As FenriLio.Enums.eABookProfileTypes
    Private ProfileSearchControl As CPReverseSearchDataControl
    Private callerForm As Windows.Forms.Form
    Private dealCallerControl As Windows.Forms.UserControl
    ''' <summary>
    ''' prop and deal are set only by OpenFormForDeal; forms opened through OpenForm leave them
    ''' Nothing, so cmdImportToTransaction_Click exits early for them.
    ''' </summary>
    Private prop As ZallaLix.clsProperty
    Private deal As ZallaLix.clsDeal
    ''' <summary>
    ''' Key under which the form is registered with MainForm; it is the property's PropertyUC for
    ''' deal windows and stays 0 for forms from OpenForm.
    ''' </summary>
    Private mUniqueCode As Integer
    ''' <summary>
    ''' Declared WithEvents so printdocument_PrintPage can fill in the page number as each page is
    ''' printed.
    ''' </summary>
    Private WithEvents printdocument As New Janus.Windows.GridEX.GridEXPrintDocument()

    ''' <summary>
    ''' resulttype records what the grid currently shows, including user removals, and drives labels
    ''' and print headers; resulttypeas records only the last search mode (all or criteria) and is
    ''' what SearchProfiles reuses when keepsettings is True.
    ''' </summary>
    Private resulttype As eResultType
    Private resulttypeas As eResultType
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Wired here rather than with Handles; the button is only made visible by OpenFormForDeal.
        AddHandler cmdImportToTransaction.Click, AddressOf cmdImportToTransaction_Click
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Opens or reuses one window per property, selects Commercial or Residential from the
    ''' property's classification, copies location, price, size and loan or lease values from the
    ''' property and deal into the profile criteria, then runs a criteria search.
    ''' </summary>
    Public Shared Sub OpenFormForDeal(ByVal Caller As Windows.Forms.Form, ByVal DealCaller As Windows.Forms.UserControl, ByVal prop As ZallaLix.clsProperty, ByVal deal As ZallaLix.clsDeal, ByVal profiletype As FenriLio.Enums.eABookProfileTypes)
        Dim obj As CPReverseSearchForm
        Dim frmMain As MainForm = TalneVioApp.MainForm

        ' When MainForm already tracks a window of this kind for the same PropertyUC, that
        ' instance is restored and brought forward instead of a second one being created.
        If frmMain.CheckIfOpen(CInt(prop.PropertyUC), obj, "CPReverseSearchForm") Then

            If obj.WindowState = Windows.Forms.FormWindowState.Minimized Then
                obj.WindowState = Windows.Forms.FormWindowState.Normal
            End If
            obj.BringToFront()
        Else
            ' A new window takes the PropertyUC as its UniqueCode and is registered with MainForm;
            ' CPReverseSearchForm_Closing removes it under the same key.
            obj = New CPReverseSearchForm()
            obj.mUniqueCode = prop.PropertyUC
            TalneVioApp.MainForm.AddToArray(obj)
        End If
        ' Kept False while the radio button is set below, so its CheckedChanged event neither
        ' builds the data control nor searches.
        obj.initialized = False
        obj.Show()
        obj.Focus()
        obj.callerForm = Caller
        obj.dealCallerControl = DealCaller
        obj.profiletypeuc = profiletype
        obj.prop = prop
        obj.deal = deal

        Dim proptype As FenriLio.Enums.ePropClassType = TheApp.Functions.Properties.PropertyClassificationType(CLng(prop.PropertyClassificationUC_FK))
        Dim devictype As FenriLio.Enums.eABookProfileDealViewTypes
        Select Case proptype
            Case FenriLio.Enums.ePropClassType.eResidential
                obj.optResidential.Checked = True
                devictype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential
            ' Any classification other than residential is treated as commercial, for both the
            ' radio button and the deal view type used further down.
            Case Else
                obj.optCommercial.Checked = True
                devictype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
        End Select

        ' Briefly True so ResComChanged builds the data control for the chosen view; UpdateSearch
        ' False and a Nothing sender mean no search runs here, and the flag goes back to False
        ' while criteria are filled in.
        obj.initialized = True
        obj.ResComChanged(Nothing, False)
        obj.initialized = False

        ' Splitting on " - Find " drops any suffix from an earlier call, so a reused window does
        ' not pile up titles: a title "Search - Find A For B" becomes "Search" and then gets the
        ' new " - Find ... For ..." suffix.
        obj.Text = obj.Text.Split(New String() {" - Find "}, StringSplitOptions.None)(0) & " - Find " & FenriLio.Enums.GetABookClassTypeNameFromEnum(CInt(Val(profiletype))) & " For " & prop.PropertyFileAsName

        Dim fin As ZallaLix.clsDealFinancing
        Dim bro As ZallaLix.clsDealBrokerage
        Dim leas As ZallaLix.clsDealLeasing

        ' Only the cast that matches the deal's runtime type is set; the profile-type cases below
        ' read bro for buyers and investors, fin for lenders and leas for tenants.
        If TypeOf (deal) Is ZallaLix.clsDealFinancing Then
            fin = CType(deal, ZallaLix.clsDealFinancing)
        ElseIf TypeOf (deal) Is ZallaLix.clsDealBrokerage Then
            bro = CType(deal, ZallaLix.clsDealBrokerage)
        ElseIf TypeOf (deal) Is ZallaLix.clsDealLeasing Then
            leas = CType(deal, ZallaLix.clsDealLeasing)
        End If

        ' Switches to the full layout before the data control is filled, so it is shown at regular
        ' size.
        obj.SetupProfileForm()

        ' this first part for all profile types
        Dim existingProfile As ZallaLix.clsAddressBookSearchProfile = obj.ProfileSearchControl.FillAndGetProfileSearchObject()
        ' States and cities are stored as their database keys, so the property's state and city
        ' text is resolved through tblState and tblCity; the city lookup is skipped when no state
        ' key was found.
        existingProfile.ABookProfileStates = obj.GetStateUC(prop.PropertyState)
        existingProfile.ABookProfileCities = obj.GetCityUC(existingProfile.ABookProfileStates, prop.PropertyCity)
        existingProfile.ABookProfileNeighborhoods = prop.PropertyNeighborhoodUC_FK
        existingProfile.ABookProfilePropertyTypes = prop.PropertyClassificationUC_FK


        ' Each case casts the criteria object to the profile class that the selected data control
        ' produced for this profile type and view, then copies the matching deal and property
        ' values into it.
        Select Case obj.profiletypeuc
            Case FenriLio.Enums.eABookProfileTypes.eBuyer, FenriLio.Enums.eABookProfileTypes.eInvestor
                Dim prof As ZallaLix.clsAddressBookSearchProfileBuyerInvestorBase = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileBuyerInvestorBase)
                ' Price, GRM and price per square foot come from the brokerage deal; GRM and price
                ' per square foot are set only when the deal has a price analysis.
                prof.Price = bro.DealBrokerageAskingPrice
                If bro.PriceAnalysis IsNot Nothing Then
                    prof.GRM = bro.PriceAnalysis.PriceAnalysisGRM
                    prof.PricePerSqFt = bro.PriceAnalysis.PriceAnalysisPricePerSqFt
                End If
                prof.SqFt = prop.PropertySqFeet


                If devictype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    Dim cprof As ZallaLix.clsAddressBookSearchProfileBuyerInvestorCommercialBase = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileBuyerInvestorCommercialBase)
                    cprof.CapRate = prop.PropertyFinancial.PropertyFinancialsCapRate
                    cprof.Units = prop.PropertyNumberTotalUnits
                ElseIf devictype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then

                    Dim rprof As ZallaLix.clsAddressBookSearchProfileBuyerInvestorResidentialBase = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileBuyerInvestorResidentialBase)
                    rprof.Bathrooms = prop.PropertyNumberBaths
                    rprof.Bedrooms = prop.PropertyNumberBeds
                    rprof.NumFamilies = prop.PropertyNumberResidentialUnits
                    rprof.StylesOfHome = prop.PropertyHouseType
                End If
            Case FenriLio.Enums.eABookProfileTypes.eLender
                If devictype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    Dim cprof As ZallaLix.clsAddressBookSearchProfileLenderCommercial = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileLenderCommercial)
                    ' A commercial lender is marked as doing both permanent and short-term loans,
                    ' with the deal's single loan amount used for both.
                    cprof.DoesPermanent = True
                    cprof.PermanentLoanAmount = fin.DealFinancingLoanAmount
                    cprof.DoesShortTerm = True
                    cprof.ShortTermLoanAmount = fin.DealFinancingLoanAmount
                ElseIf devictype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    Dim rprof As ZallaLix.clsAddressBookSearchProfileLenderResidential = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileLenderResidential)
                End If
            Case FenriLio.Enums.eABookProfileTypes.eTenant
                Dim prof As ZallaLix.clsAddressBookSearchProfileTenantBase = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileTenantBase)
                ' Tenant square footage and rents come from the leasing deal, while bedrooms and
                ' bathrooms come from the property.
                prof.SqFt = leas.DealLeasingSQFeet
                If devictype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
                    Dim cprof As ZallaLix.clsAddressBookSearchProfileTenantCommercial = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileTenantCommercial)
                    cprof.NetRentPerSqFt = leas.DealLeasingPricePSF
                ElseIf devictype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
                    Dim rprof As ZallaLix.clsAddressBookSearchProfileTenantResidential = CType(existingProfile, ZallaLix.clsAddressBookSearchProfileTenantResidential)
                    rprof.Bathrooms = prop.PropertyNumberBaths
                    rprof.Bedrooms = prop.PropertyNumberBeds
                    rprof.MonthlyRent = leas.DealLeasingPriceMonthly
                End If
        End Select

        ' Only deal windows show the import button, because import needs the deal set above.
        obj.cmdImportToTransaction.Visible = True
        ' Pushes the filled criteria object back into the control's fields, then sets initialized
        ' so later option changes work, and runs a criteria search (Reset False).
        obj.ProfileSearchControl.FillProfileSearch()
        obj.initialized = True
        obj.SearchProfiles()
    End Sub

    ''' <summary>
    ''' Starts without a property or deal: the form opens at chooser size, and nothing is built or
    ''' searched until cmdContinue is clicked.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal profiletype As FenriLio.Enums.eABookProfileTypes)
        Dim obj As New CPReverseSearchForm()

        obj.profiletypeuc = profiletype
        obj.Text = obj.Text & " - " & FenriLio.Enums.GetABookClassTypeNameFromEnum(CInt(Val(profiletype)))
        obj.SetupResComChoice()
        obj.Show()
        obj.Focus()

    End Sub

    ''' <summary>
    ''' Removes the current data control from the form's Controls collection and disposes it,
    ''' leaving ProfileSearchControl Nothing.
    ''' </summary>
    Private Sub UnloadCurrentProfileSearchControl()
        If ProfileSearchControl IsNot Nothing Then
            Me.Controls.Remove(ProfileSearchControl)
            ProfileSearchControl.Dispose()
            ProfileSearchControl = Nothing
        End If
    End Sub

    Protected Sub SetupResComChoice()
        Me.Height = cDialogHeight
        Me.Width = cDialogWidth
        Me.cmdContinue.Visible = True
        Me.cmdCancel.Visible = True
        TheApp.Functions.Display.CenterForm(Me)
    End Sub

    Protected Sub SetupProfileForm()
        Me.Height = cRegularHeight
        Me.Width = cRegularWidth
        Me.cmdContinue.Visible = False
        Me.cmdCancel.Visible = False
        TheApp.Functions.Display.CenterForm(Me)
    End Sub

    ''' <summary>
    ''' Creates a data control only when none exists or the current one is of a different subclass,
    ''' so switching between Commercial and Residential for the same profile type keeps the existing
    ''' control and its entered values.
    ''' </summary>
    Protected Sub SetupProfileType()
        Dim newcontrol As CPReverseSearchDataControl = Nothing

        Select Case profiletypeuc
            Case FenriLio.Enums.eABookProfileTypes.eBuyer
                If ProfileSearchControl Is Nothing OrElse Not TypeOf (ProfileSearchControl) Is CPReverseSearchBuyerDataControl Then
                    newcontrol = New CPReverseSearchBuyerDataControl()
                End If
            Case FenriLio.Enums.eABookProfileTypes.eInvestor
                If ProfileSearchControl Is Nothing OrElse Not TypeOf (ProfileSearchControl) Is CPReverseSearchInvestorDataControl Then
                    newcontrol = New CPReverseSearchInvestorDataControl()
                End If
            Case FenriLio.Enums.eABookProfileTypes.eLender
                If ProfileSearchControl Is Nothing OrElse Not TypeOf (ProfileSearchControl) Is CPReverseSearchLenderDataControl Then
                    newcontrol = New CPReverseSearchLenderDataControl()
                End If
            Case FenriLio.Enums.eABookProfileTypes.eTenant
                If ProfileSearchControl Is Nothing OrElse Not TypeOf (ProfileSearchControl) Is CPReverseSearchTenantDataControl Then
                    newcontrol = New CPReverseSearchTenantDataControl()
                End If
        End Select

        ' The new control is added to gbBackground before the old one is unloaded, and SetupForm
        ' receives the view type from the radio buttons as they are at this moment.
        If newcontrol IsNot Nothing Then
            With newcontrol
                .Location = New Point(XSTART, YSTART)
            End With
            Me.gbBackground.Controls.Add(newcontrol)
            UnloadCurrentProfileSearchControl()
            ProfileSearchControl = newcontrol
            newcontrol.SetupForm(GetDealViewType)
        End If
    End Sub

    ''' <summary>
    ''' Returns the enum's default value when neither radio button is checked.
    ''' </summary>
    Private Function GetDealViewType() As FenriLio.Enums.eABookProfileDealViewTypes
        If optCommercial.Checked Then
            Return FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
        ElseIf optResidential.Checked Then
            Return FenriLio.Enums.eABookProfileDealViewTypes.eResidential
        End If
    End Function
#End Region

#Region "Event Methods"
#End Region

#Region "Event Handlers"
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        ' Continuing requires a choice; it then builds the control, expands the form and runs
        ' Reset = True, which lists every profile of this type and view.
        If Me.optResidential.Checked Or Me.optCommercial.Checked Then
            initialized = True
            ' Called with a Nothing sender, so ResComChanged builds the control but does not
            ' search; the search follows after the layout switch.
            Me.optResidential_CheckedChanged(Nothing, Nothing)
            Me.SetupProfileForm()
            Me.SearchProfiles(True)
        Else
            TheApp.MsgBoxes.StandardWarning("Please select 'Commercial' or 'Residential'.", "TalneVio")
        End If
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, and a WinForms radio toggle raises CheckedChanged on the button
    ''' being cleared and on the one being checked.
    ''' </summary>
    Private Sub optResidential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCommercial.CheckedChanged, optResidential.CheckedChanged
        ResComChanged(sender, True)
    End Sub

    Private Sub ResComChanged(ByVal sender As Object, ByVal UpdateSearch As Boolean)

        If Me.initialized Then
            SetupProfileType()
            ' setup the current profile type to retrieve commercial or residential properties
            Dim proptype As FenriLio.Enums.eABookProfileDealViewTypes
            If Me.optResidential.Checked Then
                proptype = FenriLio.Enums.eABookProfileDealViewTypes.eResidential
            ElseIf Me.optCommercial.Checked Then
                proptype = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
            End If
            ' Reconfigures the data control for the newly chosen view, whether it was just created
            ' or kept.
            Me.ProfileSearchControl.SetupDealTypeView(proptype)

            ' reset the form
            If UpdateSearch AndAlso sender Is Me.optResidential Then
                ' Only the optResidential event searches, so one toggle runs one search even
                ' though both buttons raise the event; keepsettings repeats the last search mode
                ' for the new view.
                SearchProfiles(False, True)
            End If
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub


    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        SearchProfiles(True)
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        SearchProfiles()
    End Sub

    ''' <summary>
    ''' Builds a criteria object from the data control, runs the reverse search with the inactive
    ''' and blank-profile options and the contact lists held in FenriLio.PublicVariables, fills the
    ''' grid, then sets the count label and the result state.
    ''' </summary>
    Private Sub SearchProfiles(Optional ByVal Reset As Boolean = False, Optional ByVal keepsettings As Boolean = False)

        Dim absearch As New SRBusinessLogic.SRBLAddressBook
        ' With keepsettings, Reset is overridden by the last search mode, so an option change
        ' reruns the same kind of search: for example, after "Clear", toggling Include Inactive
        ' lists all profiles again rather than searching by cleared criteria.
        If keepsettings Then
            Select Case resulttypeas
                Case CPReverseSearchForm.eResultType.eSearched
                    ' search button pushed
                    Reset = False
                Case CPReverseSearchForm.eResultType.eAll
                    ' reset button pushed
                    Reset = True
                ' resulttypeas is only ever set to eAll or eSearched here, so this branch is
                ' reached only before the first search, when it is still 0, and Reset keeps the
                ' value passed in.
                Case Else
                    ' user customized results -- the search function should do nothing
            End Select
        End If
        ' Clearing the control's fields before the criteria object is read is what makes a reset
        ' search return every profile.
        If Reset Then
            Me.ProfileSearchControl.ClearInfo()

        End If
        Dim dt As DataTable = absearch.SearchProfileReverse(ProfileSearchControl.FillAndGetProfileSearchObject(), Me.chkIncludeInactive.Checked, Me.chkIncludeProfileBlanks.Checked, FenriLio.PublicVariables.IdsForAllContactsLists)
        TheApp.Functions.GridEx.FillGridExWithDataTable(gexResults, dt, True, False, True, False, False, False)
        'Hides ones imported and indicates in a grid
        gexResults.RootTable.FormatConditions.Clear()

        ' Rows whose Hidden_Exported value is 1 are shown in grey italics; the conditions are
        ' cleared first so repeated searches do not stack duplicates.
        Dim formatCondition As New Janus.Windows.GridEX.GridEXFormatCondition(gexResults.RootTable.Columns("Hidden_Exported"), Janus.Windows.GridEX.ConditionOperator.Equal, 1)
        formatCondition.FormatStyle.ForeColor = Color.Gray
        formatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
        gexResults.RootTable.FormatConditions.Add(formatCondition)
        ' A reset labels the result in black as the full set, for example "12 Profile(s) [ALL
        ' Commercial " plus the profile type name and "]"; a criteria search shows "Profile(s)
        ' Found" in red and reports when nothing matched.
        If Reset Then
            Me.lblCount.Text = gexResults.RecordCount & " Profile(s) [ALL " & CStr(IIf(Me.optCommercial.Checked, "Commercial", "Residential")) & " " & FenriLio.Enums.GetABookClassTypeNameFromEnum(CInt(Val(Me.profiletypeuc))) & "]"
            Me.lblCount.ForeColor = Color.Black
            Me.resulttype = eResultType.eAll
            Me.resulttypeas = eResultType.eAll
        Else
            Me.lblCount.Text = gexResults.RecordCount & " Profile(s) Found"
            Me.lblCount.ForeColor = Color.Red
            If dt.Rows.Count = 0 Then
                TheApp.MsgBoxes.StandardInformation("No results found.", "TalneVio")
            End If
            Me.resulttype = eResultType.eSearched
            Me.resulttypeas = eResultType.eSearched
        End If
        lblImportToTransactionNote.Visible = False


    End Sub

    Private Sub gexResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.DoubleClick
        ' Val turns a missing or non-numeric cell value into 0, and 0 means no contact is opened.
        Dim contactuc As Long = CLng(Val(TheApp.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_ContactUC", True, True)))
        Dim profileuc As Long = CLng(Val(TheApp.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_ProfileUC", True, True)))
        If contactuc <> 0 Then
            TalneVio.ContactForm.ShowContactForm(contactuc, profileuc, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The selected contacts become related contacts of the deal this window was opened for
    ''' (OpenFormForDeal).
    ''' </summary>
    Private Sub cmdImportToTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim contactucs As New ArrayList
        ' Nothing is imported for forms opened without a deal or when no rows are selected.
        If deal Is Nothing Or gexResults.SelectedItems.Count = 0 Then Exit Sub
        For i As Integer = 0 To gexResults.SelectedItems.Count - 1
            ' Every selected row contributes its Hidden_ContactUC; appending "" turns a null cell
            ' into an empty string, which Val reads as 0.
            contactucs.Add(CLng(Val(gexResults.SelectedItems.Item(i).GetRow.Cells("Hidden_ContactUC").Value & "")))
        Next
        ' The count message appears only when ImportContactsToDeal reports success.
        If TransactionForm.ImportContactsToDeal(CLng(Val(deal.DealUC & "")), contactucs) Then
            MsgBoxes.StandardInformation(contactucs.Count & " contact(s) imported to the transaction.")
        End If
    End Sub

    ''' <summary>
    ''' Every action that works on the result rows is enabled exactly when the grid has at least one
    ''' record.
    ''' </summary>
    Private Sub gexResults_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.RowCountChanged
        If gexResults.RecordCount = 0 Then
            Me.cmdPrintResults.Enabled = False
            Me.cmdExportToExcel.Enabled = False
            Me.cmdImportToTransaction.Enabled = False
            Me.cmdRemoveContact.Enabled = False
            Me.cmdPrintLabels.Enabled = False
            Me.cmdEmail.Enabled = False
            Me.cmdCreateDocs.Enabled = False
        Else
            Me.cmdPrintResults.Enabled = True
            Me.cmdExportToExcel.Enabled = True
            Me.cmdImportToTransaction.Enabled = True
            Me.cmdRemoveContact.Enabled = True
            Me.cmdPrintLabels.Enabled = True
            Me.cmdEmail.Enabled = True
            Me.cmdCreateDocs.Enabled = True
        End If
    End Sub

    Private Sub chkIncludeInactive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeInactive.CheckedChanged
        SearchProfiles(False, True)
    End Sub

    ''' <summary>
    ''' Removes one profile from the results without searching again; a later search, or an option
    ''' change that reruns the last search mode, brings it back.
    ''' </summary>
    Private Sub cmdRemoveContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveContact.Click
        If gexResults.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' index in selectedindexes is  row indexes, not corresponding datarow indexes
        Dim row As Janus.Windows.GridEX.GridEXRow = TheApp.Functions.GridEx.GetSelectedRow(gexResults, False)
        ' row data in INC row index
        'the data row bound to the grid row is deleted, so sorting or grouping does not change which profile is removed
        CType(row.DataRow, DataRowView).Row.Delete()
        ' AcceptChanges drops the deleted row from the bound DataTable and Refetch redraws the
        ' grid, so RecordCount in the label is already one lower.
        CType(gexResults.DataSource, DataTable).AcceptChanges()
        gexResults.Refetch()
        Me.lblCount.Text = gexResults.RecordCount & " Profile(s) [User - Customized]"
        resulttype = eResultType.eUserCustomized
        Me.lblCount.ForeColor = Color.Blue

    End Sub


    ''' <summary>
    ''' Configures the shared print document for the grid, with the current user's FileAs name and
    ''' the current time in the footer and a header describing the view, profile type, record count
    ''' and how the result set was formed.
    ''' </summary>
    Private Sub cmdPrintResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintResults.Click
        Dim printpreviewform As New frmPrintPreview
        printdocument.GridEX = gexResults
        printdocument.DocumentName = "Search Results"
        printdocument.PageFooterLeft = "Printed By: " & ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.FileAs

        printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow("")
        Dim depictionofnumberofresults As String
        Select Case resulttype
            Case eResultType.eAll
                depictionofnumberofresults = "ALL"
            Case eResultType.eSearched
                depictionofnumberofresults = "Matching Criteria"
            Case eResultType.eUserCustomized
                depictionofnumberofresults = "Results Customized By User"
        End Select
        printdocument.PageHeaderCenter = "Search Results - " & CStr(IIf(Me.optCommercial.Checked, "Commercial", "Residential")) & " " & FenriLio.Enums.GetABookClassTypeNameFromEnum(CInt(Val(Me.profiletypeuc))) & vbCrLf & gexResults.RecordCount & " Record(s) (" & depictionofnumberofresults & ")"
        printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        printdocument.PageHeaderFormatStyle.FontSize = 14
        printdocument.RepeatHeaders = True
        printdocument.FitColumns = CType(2, Janus.Windows.GridEX.FitColumnsMode)


        printpreviewform.Show(printdocument, TalneVioApp.MainForm, True)
    End Sub

    ''' <summary>
    ''' TotalPages is read from the print document as each page prints, giving footers such as "Page
    ''' 2 of 5".
    ''' </summary>
    Private Sub printdocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printdocument.PrintPage
        With printdocument
            .PageFooterCenter = "Page " & .Page & " of " & .TotalPages
        End With
    End Sub

    ''' <summary>
    ''' Guarded by initialized, unlike the Include Inactive handler, so the setting can be changed
    ''' in code without starting a search.
    ''' </summary>
    Private Sub chkIncludeProfileBlanks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeProfileBlanks.CheckedChanged
        If Me.initialized Then
            SearchProfiles(False, True)
        End If
    End Sub

    Private Sub cmdExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportToExcel.Click
        TheApp.MicrosoftOffice._Excel.ExportGridExToExcel(Me.gexResults, "", True, "", "", False)
    End Sub

    ''' <summary>
    ''' Unregisters the form from MainForm under the same key that OpenFormForDeal used when it
    ''' registered it.
    ''' </summary>
    Private Sub CPReverseSearchForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim frmMain As MainForm = TalneVioApp.MainForm
        frmMain.RemoveFromArray(Me.mUniqueCode, Me)
    End Sub

    ''' <summary>
    ''' Matches the input against either the state code or the full state name and returns the first
    ''' StateUC as text; when no row matches, the function returns Nothing.
    ''' </summary>
    Private Function GetStateUC(ByVal statename As String) As String
        Dim dt As DataTable = TheApp.Functions.Data.GetDataTable("SELECT StateUC FROM tblState WHERE StateCode='" & FenriLio.Functions.SQLFormat.Apostrophe(statename) & "' OR State='" & FenriLio.Functions.SQLFormat.Apostrophe(statename) & "'", False)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0).Item("StateUC") & ""
        End If
    End Function

    Private Function GetCityUC(ByVal stateuc As String, ByVal cityname As String) As String
        ' A Nothing or empty state key compares equal to "" in VB, so no query runs and the
        ' function returns Nothing; otherwise the city must match by name within that state.
        If Not stateuc = "" Then

            Dim dt As DataTable = TheApp.Functions.Data.GetDataTable("SELECT CityUC FROM tblCity WHERE StateUC_FK=" & stateuc & " AND City='" & FenriLio.Functions.SQLFormat.Apostrophe(cityname) & "'", False)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("CityUC") & ""
            End If
        End If
    End Function

    Private Sub cmdPrintLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintLabels.Click
        Dim items As String
        ' Passes the Hidden_ContactUC values of the grid rows as a comma-separated list to the
        ' mass documents form in label mode; cmdEmail and cmdCreateDocs build the same list.
        items = TheApp.Functions.GridEx.GetCommaSeparatedStringFromGridex(Me.gexResults, "Hidden_ContactUC", False, "", ",")
        MassDocumentsForm.OpenForm(MassDocumentsForm.eOpenMode.eOpenForContactIDs, MassDocumentsForm.eOpenMode2.eLabelDocTemplates, items)
    End Sub

    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Dim items As String
        items = TheApp.Functions.GridEx.GetCommaSeparatedStringFromGridex(Me.gexResults, "Hidden_ContactUC", False, "", ",")


        Dim frmemailform As New frmEmailOptions

        frmemailform.openEmailOptions(frmEmailOptions.comingFromForms.eReverseProfileSearch, 0, items, 0, "", 0, 0, False, 0, "")


    End Sub

    Private Sub cmdCreateDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateDocs.Click
        Dim items As String
        items = TheApp.Functions.GridEx.GetCommaSeparatedStringFromGridex(Me.gexResults, "Hidden_ContactUC", False, "", ",")

        MassDocumentsForm.OpenForm(MassDocumentsForm.eOpenMode.eOpenForContactIDs, MassDocumentsForm.eOpenMode2.eOtherDocTemplates, items)
    End Sub
#End Region

    ''' <summary>
    ''' eAll and eSearched are set by SearchProfiles; eUserCustomized is set only after a row is
    ''' removed, and only into resulttype.
    ''' </summary>
    Private Enum eResultType
        eAll = 1
        eSearched = 2
        eUserCustomized = 3
    End Enum

End Class
