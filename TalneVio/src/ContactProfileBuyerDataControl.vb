' Shows one contact's buyer profile in this panel and writes the edits back into it.
' FillProfileForm records the contact form, the profile collection and the slot index, then
' FillProfile makes the profile a buyer kind if needed and loads every control from it.
' FillProfileObject copies the controls back into Profile. SetupDealTypeView swaps the profile
' object between commercial and residential and reloads. The choosers cascade from states to
' cities to neighborhoods, each offering only children of what is chosen above it. Validating
' handlers check the From/To pairs.
#Region "Imports"

Imports TalneVio.[Global]
Imports FenriLio.Enums

#End Region

''' <summary>
''' The buyer profile's panel, as the investor profile has it: the profile shown in the view of its
''' kind and written back, the calculator of the view shown, the 1031 exchange fields, the choosers
''' of states, cities, neighborhoods, property types and styles of home, and the From/To checks.
''' </summary>
Partial Public Class ContactProfileBuyerDataControl
    Inherits ContactProfileDataControl

    ''' <summary>
    ''' The base constructor builds only the base's own components; the buyer's controls, and with
    ''' them the handlers below, come from this class's InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' All three values must be stored before FillProfile runs, because FillProfile may replace the
    ''' profile in ProfileCollection(ProfileIndex). Profile itself is read from that same slot, so
    ''' profileindex must be a valid index into profilecollection.
    ''' </summary>
    Public Overrides Sub FillProfileForm(ByVal contactform As ContactForm, ByVal profilecollection As ZallaLix.clsAddressBookProfileCollection, ByVal profileindex As Integer)
        Me.ContactForm = contactform
        Me.ProfileCollection = profilecollection
        Me.ProfileIndex = profileindex
        Me.Profile = profilecollection(profileindex)
        FillProfile()
    End Sub

    ''' <summary>
    ''' Fills the investment type list from the lookup table, as the investor profile does.
    ''' </summary>
    Private Sub SetupDropdowns()

        ' The aliases Value and Display are the column names the fill helper binds to. FillProfile
        ' calls this each time it runs, so the list is filled again whenever the profile is
        ' reloaded, for example after a deal-type switch.
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(Me.cmbInvestmentType, "SELECT LookupInvestmentTypeUC AS Value, LookupInvestmentTypeName AS Display FROM tblLookupInvestmentType ORDER BY LookupInvestmentTypeName", True, False)

    End Sub

    Private Sub FillProfile()

        ' A profile that is not yet a buyer's becomes a Buyer Commercial or Residential, in the
        ' same slot of the collection, so the save stores the converted object.
        If Not TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerCommercial And Not TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerResidential Then
            Profile = ConvertProfile(Profile, eABookProfileTypes.eBuyer)
            ProfileCollection(ProfileIndex) = Profile
        End If

        ' The list has to be filled before the commercial branch below selects the stored
        ' investment type in it.
        SetupDropdowns()

        ' Appending "" turns a Nothing field into an empty string, so no box is given Nothing. The
        ' same pattern is used for every field below.
        txtNotes.Text = Profile.ABookProfileNotes & ""
        ' The investor panel's shared routine fills the states, cities, neighborhoods and property
        ' types grids from the profile's stored lists.
        ContactProfileInvestorDataControl.FillChosenLists(Profile, gexStates, gexCities, gexNeighborhoods, gexPropertyTypes)

        ' Both buyer kinds are read through their common base type, so the shared fields are
        ' loaded once. This relies on the conversion above having made Profile one of the two
        ' buyer kinds.
        Dim profilebase As ZallaLix.clsAddressBookProfileBuyerInvestorBase = Profile
        ' Needs1031 is stored as text. FillProfileObject writes it back with CStr, which gives
        ' "True" or "False".
        chkNeeds1031.Checked = Functions.Misc.GetBooleanFromString(profilebase.Needs1031)
        txt1031Date.Text = profilebase.Needs1031ByDate & ""
        txt1031Amount.Text = profilebase.Needs1031Amount & ""
        txtPriceFrom.Text = profilebase.PriceFrom & ""
        txtPriceTo.Text = profilebase.PriceTo & ""
        txtGRMFrom.Text = profilebase.GRMFrom & ""
        txtGRMTo.Text = profilebase.GRMTo & ""
        txtPricePerSqFtFrom.Text = profilebase.PricePerSqFtFrom & ""
        txtPricePerSqFtTo.Text = profilebase.PricePerSqFtTo & ""
        txtSqFtFrom.Text = profilebase.SqFtFrom & ""
        txtSqFtTo.Text = profilebase.SqFtTo & ""

        ' Only the branch for the profile's own kind runs. Boxes of the other kind are not touched
        ' and keep whatever text they already held.
        If TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerCommercial Then
            Dim profile2 As ZallaLix.clsAddressBookProfileBuyerCommercial = Profile

            txtMinCapRate.Text = profile2.MinCapRate & ""
            ' The stored key is matched against the list's Value column. A missing key becomes ""
            ' and is passed on as that.
            Functions.ComboBox.SetComboSelectionValue(cmbInvestmentType, profile2.InvestmentTypeUC_FK & "")
            txtMinCashOnCash.Text = profile2.MinCashOnCash & ""
            txtUnitsFrom.Text = profile2.UnitsFrom & ""
            txtUnitsTo.Text = profile2.UnitsTo & ""

        ElseIf TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerResidential Then
            Dim profile2 As ZallaLix.clsAddressBookProfileBuyerResidential = Profile

            txtBedsFrom.Text = profile2.BedroomsFrom & ""
            txtBedsTo.Text = profile2.BedroomsTo & ""
            txtBathsFrom.Text = profile2.BathroomsFrom & ""
            txtBathsTo.Text = profile2.BathroomsTo & ""
            txtNumFamiliesFrom.Text = profile2.NumFamiliesFrom & ""
            txtNumFamiliesTo.Text = profile2.NumFamiliesTo & ""
            ' Styles of home are kept on residential profiles only.
            Dim SQL As String = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display FROM tblPropHouseType WHERE PropHouseTypeUC " & IIf(profile2.StylesOfHome = "", "= -1", " IN (" & ContactProfileInvestorDataControl.SafeUCList(profile2.StylesOfHome) & ")") & " ORDER BY PropHouseType"
            ' An empty StylesOfHome puts "= -1" in the query instead of an empty IN (). Otherwise
            ' SafeUCList turns the stored comma list into the IN list, so the grid shows only the
            ' styles already chosen.
            Functions.GridEx.FillGridExWithSql(gexStylesOfHome, SQL, False, True, True, False, True, False, False, False, False)

        End If

    End Sub

    ''' <summary>
    ''' Writes the fields back into the profile; the number boxes give DBNull when empty, so each
    ''' is written as a string (an empty box as "").
    ''' </summary>
    Public Overrides Sub FillProfileObject()

        ' Each chooser grid's table is turned into a list of its HiddenUC values with "," as
        ' separator. This is the form FillChosenLists and SafeUCList read back.
        Profile.ABookProfileNotes = txtNotes.Text
        Profile.ABookProfileStates = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileCities = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = Functions.Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfilePropertyTypes = Functions.Data.GetCommaSeparatedStringFromDataTable(gexPropertyTypes.DataSource, "HiddenUC", False, "", False, ",", False)

        Dim profilebase As ZallaLix.clsAddressBookProfileBuyerInvestorBase = Profile
        ' CStr of a Boolean gives "True" or "False", which GetBooleanFromString reads back in
        ' FillProfile.
        profilebase.Needs1031 = CStr(chkNeeds1031.Checked)
        ' The date is taken from Text, so it is saved as shown. When the box is unchecked, the
        ' CheckedChanged handler has already cleared it.
        profilebase.Needs1031ByDate = txt1031Date.Text
        profilebase.Needs1031Amount = txt1031Amount.Value & ""
        profilebase.PriceFrom = txtPriceFrom.Value & ""
        profilebase.PriceTo = txtPriceTo.Value & ""
        profilebase.GRMFrom = txtGRMFrom.Value & ""
        profilebase.GRMTo = txtGRMTo.Value & ""
        profilebase.PricePerSqFtFrom = txtPricePerSqFtFrom.Value & ""
        profilebase.PricePerSqFtTo = txtPricePerSqFtTo.Value & ""
        profilebase.SqFtFrom = txtSqFtFrom.Value & ""
        profilebase.SqFtTo = txtSqFtTo.Value & ""

        ' Only the fields of the profile's own kind are written.
        If TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerCommercial Then
            Dim profile2 As ZallaLix.clsAddressBookProfileBuyerCommercial = Profile

            profile2.MinCapRate = txtMinCapRate.Value & ""
            ' The combo's selected value is written as the helper returns it, without the ""
            ' suffix the number boxes get.
            profile2.InvestmentTypeUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbInvestmentType)
            profile2.MinCashOnCash = txtMinCashOnCash.Value & ""
            profile2.UnitsFrom = txtUnitsFrom.Value & ""
            profile2.UnitsTo = txtUnitsTo.Value & ""

        ElseIf TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerResidential Then
            Dim profile2 As ZallaLix.clsAddressBookProfileBuyerResidential = Profile

            profile2.BathroomsFrom = txtBathsFrom.Value & ""
            profile2.BathroomsTo = txtBathsTo.Value & ""
            profile2.BedroomsFrom = txtBedsFrom.Value & ""
            profile2.BedroomsTo = txtBedsTo.Value & ""
            profile2.NumFamiliesFrom = txtNumFamiliesFrom.Value & ""
            profile2.NumFamiliesTo = txtNumFamiliesTo.Value & ""
            profile2.StylesOfHome = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStylesOfHome.DataSource, "HiddenUC", False, "", False, ",", False)

        End If

    End Sub

    ''' <summary>
    ''' Makes the profile the buyer's of the view chosen, commercial or residential (in the same slot
    ''' of the collection), and shows that view's fields; the calculator and property types read it.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As eABookProfileDealViewTypes)

        ' A deal type other than commercial or residential changes nothing on screen, but it is
        ' still stored in DealTypeViewUC. DealTypeViewUC is set only after any profile swap and
        ' FillProfile have run.
        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then

            If Not Profile Is Nothing And Not TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerCommercial Then
                ' The new profile is built from the old one before the old one is disposed.
                Profile = New ZallaLix.clsAddressBookProfileBuyerCommercial(Profile)
                ' At this point the slot still holds the old object, because only Profile has been
                ' reassigned. The old object is disposed before the slot is pointed at the new
                ' one.
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                ' The controls are reloaded from the new object. It is already a buyer kind, so
                ' FillProfile does not convert it again.
                FillProfile()
            End If

            gbCommercial.Visible = True
            gbResidential.Visible = False
            frameStyleofHome.Visible = False
            ' Styles of Home is hidden in the commercial view, and the Property Types frame sits
            ' at 116 instead of the residential 16.
            framePropertyTypes.Left = 116

        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then

            If Not Profile Is Nothing And Not TypeOf Profile Is ZallaLix.clsAddressBookProfileBuyerResidential Then
                Profile = New ZallaLix.clsAddressBookProfileBuyerResidential(Profile)
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                FillProfile()
            End If

            gbCommercial.Visible = False
            gbResidential.Visible = True
            frameStyleofHome.Visible = True
            framePropertyTypes.Left = 16

        End If

        'set the View version so they save properly into the database
        DealTypeViewUC = dealtypeuc

    End Sub

    Private Sub cmdCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalc.Click

        ' The calculator follows the view stored by SetupDealTypeView. Any other DealTypeViewUC
        ' value opens no calculator. This panel is passed along with the contact form and the
        ' profile.
        Select Case DealTypeViewUC
            Case eABookProfileDealViewTypes.eCommercial
                CPBuyerInvestorComCalcForm.OpenForm(Me.ContactForm, Profile, Me)
            Case eABookProfileDealViewTypes.eResidential
                CPBuyerInvestorResCalcForm.OpenForm(Me.ContactForm, Profile, Me)
        End Select

    End Sub

    ''' <summary>
    ''' When checked, the caption becomes "Needs 1031 By" and the box moves to 10 so the date can
    ''' follow it. When unchecked, it returns to 144.
    ''' </summary>
    Private Sub chkNeeds1031_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNeeds1031.CheckedChanged

        If chkNeeds1031.Checked = True Then
            chkNeeds1031.Text = "Needs 1031 By"
            txt1031Date.Visible = True
            lbl1031Amount.Visible = True
            txt1031Amount.Visible = True
            chkNeeds1031.Left = 10
        Else
            chkNeeds1031.Text = "Needs 1031"
            txt1031Date.Visible = False
            ' The date and amount are cleared, so an unchecked 1031 keeps no hidden values.
            txt1031Date.BindableValue = txt1031Date.NullValue
            lbl1031Amount.Visible = False
            txt1031Amount.Visible = False
            txt1031Amount.Text = ""
            chkNeeds1031.Left = 144
        End If

    End Sub

    Private Sub cmdStylesOfHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStylesOfHome.Click

        ' Every style is offered, whatever the deal view. Only the current picks are passed as the
        ' display copy.
        Dim datasource As DataTable = Functions.Data.GetDataTable("SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display FROM tblPropHouseType ORDER BY PropHouseType", False)
        ' The chooser works on a copy, which then replaces the grid's data source.
        Dim displaysource As DataTable = gexStylesOfHome.DataSource.copy
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Styles of Home", False, False, "", "", False, False, False, "", False, "")
        gexStylesOfHome.DataSource = displaysource
        gexStylesOfHome.Refetch()

    End Sub

    Private Sub cmdPropertyTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click

        ' Commercial lists every classification whose class type is not 1, residential only class
        ' type 1.
        Dim datasource As DataTable = Functions.Data.GetDataTable("SELECT PropertyClassificationUC as HiddenUC, PropertyClassificationType as Display FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK " & IIf(Me.DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 ORDER BY PropertyClassificationType", False)
        ' The list comes from DealTypeViewUC, so it should be set by SetupDealTypeView before the
        ' button is used. Property types already chosen are kept as they are.
        Dim displaysource As DataTable = gexPropertyTypes.DataSource.copy
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Property Types", False, False, "", "", False, False, False, "", False, "")
        gexPropertyTypes.DataSource = displaysource
        gexPropertyTypes.Refetch()

    End Sub

    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStates.Click

        Dim datasource As DataTable = Functions.Data.GetDataTable("SELECT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState ORDER BY StateCode", False)
        Dim displaysource As DataTable = gexStates.DataSource.copy
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "States", False, False, "", "", False, False, False, "", False, "")
        Dim StateList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(displaysource, "HiddenUC", False, "", False, ",", False)
        Dim CityList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        ' SQLUpdate stays empty only when no state is picked and no city is chosen. The query then
        ' uses StateUC=-1 in place of an empty condition. DISTINCT is needed because the LEFT JOIN
        ' to tblCity repeats a state once for each of its cities.
        Dim SQLUpdate As String = ""
        If StateList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhere(SQLUpdate, "StateUC IN(" & ContactProfileInvestorDataControl.SafeUCList(StateList) & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        If CityList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhereOR(SQLUpdate, "CityUC IN(" & ContactProfileInvestorDataControl.SafeUCList(CityList) & ")")
        ' A state stays listed if it was picked or if a city still chosen belongs to it.
        gexStates.DataSource = Functions.Data.GetDataTable("SELECT DISTINCT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState LEFT JOIN tblCity ON tblState.StateUC=tblCity.StateUC_FK WHERE " & IIf(SQLUpdate = "", "StateUC=-1", SQLUpdate) & " ORDER BY Coalesce(StateCode, '') + '-' + Coalesce(State, '')", False)
        gexStates.Refetch()

    End Sub

    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCities.Click

        ' The states are read from the grid as it stands, so the cities offered follow the last
        ' states chooser result.
        Dim stateuclist As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        ' Cities are offered only for the chosen states.
        If stateuclist = "" Then MsgBoxes.StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio") : Return
        ' SafeUCList is applied to the state list before it is placed in the IN clause, as with
        ' every UC list in these queries.
        Dim datasource As DataTable = Functions.Data.GetDataTable("SELECT CityUC as HiddenUC, City as Display FROM tblCity WHERE StateUC_FK IN(" & ContactProfileInvestorDataControl.SafeUCList(stateuclist) & ") ORDER BY City", False)
        Dim displaysource As DataTable = gexCities.DataSource.copy
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Cities", False, False, "", "", False, False, False, "", False, "")
        ' A city stays listed if it was picked or if a neighborhood still chosen belongs to it.
        Dim CityList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(displaysource, "HiddenUC", False, "", False, ",", False)
        Dim NeighborhoodList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        ' With no city picked and no neighborhood chosen, the query uses CityUC=-1. DISTINCT
        ' removes the repeats the LEFT JOIN to tblNeighborhood makes, one for each neighborhood of
        ' a city.
        Dim SQLUpdate As String = ""
        If CityList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhere(SQLUpdate, "CityUC IN(" & ContactProfileInvestorDataControl.SafeUCList(CityList) & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        If NeighborhoodList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhereOR(SQLUpdate, "NeighborhoodUC IN(" & ContactProfileInvestorDataControl.SafeUCList(NeighborhoodList) & ")")
        gexCities.DataSource = Functions.Data.GetDataTable("SELECT DISTINCT CityUC as HiddenUC, City as Display FROM tblCity LEFT JOIN tblNeighborhood ON tblCity.CityUC=tblNeighborhood.CityUC_FK WHERE " & IIf(SQLUpdate = "", "CityUC=-1", SQLUpdate) & " ORDER BY City", False)
        gexCities.Refetch()

    End Sub

    Private Sub cmdNeighborhoods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNeighborhoods.Click

        ' The cities are read from the grid as the cities chooser left it, so only their
        ' neighborhoods are offered.
        Dim cityuclist As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        ' Neighborhoods are offered only for the chosen cities.
        If cityuclist = "" Then MsgBoxes.StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio") : Return
        ' The full list of neighborhoods is built from the chosen cities. The copy of the grid's
        ' table holds the current picks, as in the other choosers.
        Dim datasource As DataTable = Functions.Data.GetDataTable("SELECT NeighborhoodUC as HiddenUC, Neighborhood as Display FROM tblNeighborhood WHERE CityUC_FK IN(" & ContactProfileInvestorDataControl.SafeUCList(cityuclist) & ") ORDER BY Neighborhood", False)
        Dim displaysource As DataTable = gexNeighborhoods.DataSource.copy
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Neighborhoods", False, False, "", "", False, False, False, "", False, "")
        gexNeighborhoods.DataSource = displaysource
        gexNeighborhoods.Refetch()

    End Sub

    ''' <summary>
    ''' Each From/To pair is checked from both sides; cancelling keeps the focus in the field until
    ''' the pair is consistent.
    ''' </summary>
    Private Sub txtPriceFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPriceFrom.Validating
        ' Both values are passed as strings. An empty box gives "", so the range check also
        ' receives the case where one side is blank.
        If Not MsgBoxes.IsValidNumericRangeFrom(Me.txtPriceFrom.Value & "", Me.txtPriceTo.Value & "", "Price") Then e.Cancel = True
    End Sub
    Private Sub txtPriceTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPriceTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(Me.txtPriceFrom.Value & "", Me.txtPriceTo.Value & "", "Price") Then e.Cancel = True
    End Sub
    Private Sub txtPricePerSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPricePerSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(Me.txtPricePerSqFtFrom.Value & "", Me.txtPricePerSqFtTo.Value & "", "Price Per Sq Ft") Then e.Cancel = True
    End Sub
    Private Sub txtPricePerSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPricePerSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(Me.txtPricePerSqFtFrom.Value & "", Me.txtPricePerSqFtTo.Value & "", "Price Per Sq Ft") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Validating handlers exist here only for price, price per square foot and square feet. GRM,
    ''' units, bedrooms, bathrooms and families have none in this class.
    ''' </summary>
    Private Sub txtSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(Me.txtSqFtFrom.Value & "", Me.txtSqFtTo.Value & "", "SqFt") Then e.Cancel = True
    End Sub
    Private Sub txtSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(Me.txtSqFtFrom.Value & "", Me.txtSqFtTo.Value & "", "SqFt") Then e.Cancel = True
    End Sub


End Class
