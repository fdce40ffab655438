' Edits an investor's address-book profile, which is either commercial or residential.
' FillProfileForm records the owning form, the profile collection and the index, and FillProfile
' copies the profile's fields into the controls and fills the chosen-list grids. FillProfileObject
' copies the controls back into the same object. SetupDealTypeView can replace the profile with
' the other investor class at ProfileIndex in the shared collection, and it records
' DealTypeViewUC, which the calculator and property-type handlers read. The chooser buttons turn
' each grid's HiddenUC column into a comma list, clean it with SafeUCList and use it in SQL IN
' clauses, and the states, cities and neighborhoods lists constrain each other.
#Region "Imports"

Imports TalneVio.[Global]
Imports ZallaLix
Imports FenriLio.Enums

#End Region

Partial Public Class ContactProfileInvestorDataControl
    Inherits ContactProfileDataControl

    ''' <summary>
    ''' The base constructor builds only the base's own components; the investor's controls, and
    ''' with them its handlers, come from this class's InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Regular Methods"

    ''' <summary>
    ''' Profile must be taken from the collection before FillProfile runs, because FillProfile reads
    ''' it and may write a converted object back at the same index.
    ''' </summary>
    Public Overrides Sub FillProfileForm(ByVal contactform As ContactForm, ByVal profilecollection As clsAddressBookProfileCollection, ByVal profileindex As Integer)
        Me.ContactForm = contactform
        Me.ProfileCollection = profilecollection
        Me.ProfileIndex = profileindex
        Me.Profile = profilecollection(profileindex)
        FillProfile()
        LoadChangeEventHandlers()
    End Sub

    ''' <summary>
    ''' Copies the current Profile into every control, converting it to an investor class first if
    ''' needed. It is also called again from SetupDealTypeView after the profile class changes.
    ''' </summary>
    Private Sub FillProfile()

        'A book profile profiles no longer can be "Generic Profile". Its either Investor Commercial or an Investor Residential. Generic was only there as a place holder for a new blank profile
        If Not TypeOf Profile Is clsAddressBookProfileInvestorCommercial And Not TypeOf Profile Is clsAddressBookProfileInvestorResidential Then
            ' The converted object is stored back into ProfileCollection so that the collection
            ' and this control keep pointing at the same profile, and later saves see the change.
            Profile = ConvertProfile(Profile, eABookProfileTypes.eInvestor)
            ProfileCollection(ProfileIndex) = Profile
        End If

        ' The dropdowns are set up before any value is selected in them, because cmbInvestmentType
        ' is set further down.
        SetupDropdowns()

        ' Concatenating with "" turns a Nothing field into an empty string before it is assigned
        ' to Text, and the same pattern is used on the following lines.
        txtNotes.Text = Profile.ABookProfileNotes & ""
        ' The grids are filled by the shared FillChosenLists, so this profile's comma-separated
        ' key fields are turned back into rows by SQL lookups.
        FillChosenLists(Profile, gexStates, gexCities, gexNeighborhoods, gexPropertyTypes)

        ' The base-class fields are common to both investor classes. This implicit conversion
        ' throws InvalidCastException if Profile does not derive from
        ' clsAddressBookProfileBuyerInvestorBase.
        Dim profilebase As clsAddressBookProfileBuyerInvestorBase = Profile
        ' Needs1031 is stored as a string. FillProfileObject writes it with CStr, which gives
        ' "True" or "False", and it is read back here.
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

        ' Only one of the two branches applies, so each class's own fields reach only the controls
        ' of its group box, and the other group keeps whatever it showed before.
        If TypeOf Profile Is clsAddressBookProfileInvestorCommercial Then
            Dim profile2 As clsAddressBookProfileInvestorCommercial = Profile

            txtMinCapRate.Text = profile2.MinCapRate & ""
            Functions.ComboBox.SetComboSelectionValue(cmbInvestmentType, profile2.InvestmentTypeUC_FK & "")
            txtMinCashOnCash.Text = profile2.MinCashOnCash & ""
            txtUnitsFrom.Text = profile2.UnitsFrom & ""
            txtUnitsTo.Text = profile2.UnitsTo & ""
            txtMinIRR.Text = profile2.MinIRR
            txtAmountToInvest.Text = profile2.AmountToInvest

        ElseIf TypeOf Profile Is clsAddressBookProfileInvestorResidential Then
            Dim profile2 As clsAddressBookProfileInvestorResidential = Profile

            txtBedsFrom.Text = profile2.BedroomsFrom & ""
            txtBedsTo.Text = profile2.BedroomsTo & ""
            txtBathsFrom.Text = profile2.BathroomsFrom & ""
            txtBathsTo.Text = profile2.BathroomsTo & ""
            txtNumFamiliesFrom.Text = profile2.NumFamiliesFrom & ""
            txtNumFamiliesTo.Text = profile2.NumFamiliesTo & ""
            ' An empty StylesOfHome produces "= -1" instead of an empty IN list. Otherwise the
            ' keys go through SafeUCList, so only whole numbers reach the SQL.
            Dim SQL As String = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display FROM tblPropHouseType WHERE PropHouseTypeUC " & IIf(profile2.StylesOfHome = "", "= -1", " IN (" & SafeUCList(profile2.StylesOfHome) & ")") & " ORDER BY PropHouseType"
            Functions.GridEx.FillGridExWithSql(gexStylesOfHome, SQL, False, True, True, False, True, False, False, False, False)

            txtMinIRR.Text = profile2.MinIRR
            txtAmountToInvest.Text = profile2.AmountToInvest

        End If

        LoadChangeEventHandlers()

    End Sub

    ''' <summary>
    ''' Writes the controls back into Profile, following the same field order and class split as
    ''' FillProfile. Each grid's HiddenUC column becomes a comma-separated key string, and that
    ''' string is what FillChosenLists and SafeUCList later parse.
    ''' </summary>
    Public Overrides Sub FillProfileObject()

        Profile.ABookProfileNotes = txtNotes.Text
        Profile.ABookProfileStates = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileCities = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = Functions.Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfilePropertyTypes = Functions.Data.GetCommaSeparatedStringFromDataTable(gexPropertyTypes.DataSource, "HiddenUC", False, "", False, ",", False)

        ' The same conversion to the base class as in FillProfile. The shared buyer/investor
        ' fields are written whatever the profile's concrete class.
        Dim profilebase As clsAddressBookProfileBuyerInvestorBase = Profile
        'Fill base buyer fields
        profilebase.Needs1031 = CStr(chkNeeds1031.Checked)
        profilebase.Needs1031ByDate = txt1031Date.Text
        profilebase.Needs1031Amount = txt1031Amount.Value
        profilebase.PriceFrom = txtPriceFrom.Value
        profilebase.PriceTo = txtPriceTo.Value
        profilebase.GRMFrom = txtGRMFrom.Value
        profilebase.GRMTo = txtGRMTo.Value
        profilebase.PricePerSqFtFrom = txtPricePerSqFtFrom.Value
        profilebase.PricePerSqFtTo = txtPricePerSqFtTo.Value
        profilebase.SqFtFrom = txtSqFtFrom.Value
        profilebase.SqFtTo = txtSqFtTo.Value

        ' The class-specific fields are written only for the class Profile currently is, so values
        ' typed into the hidden group box are not saved.
        If TypeOf Profile Is clsAddressBookProfileInvestorCommercial Then
            Dim profile2 As clsAddressBookProfileInvestorCommercial = Profile

            profile2.MinCapRate = txtMinCapRate.Value
            profile2.InvestmentTypeUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbInvestmentType)
            profile2.MinCashOnCash = txtMinCashOnCash.Value
            profile2.UnitsFrom = txtUnitsFrom.Value
            profile2.UnitsTo = txtUnitsTo.Value
            profile2.MinIRR = txtMinIRR.Value
            profile2.AmountToInvest = txtAmountToInvest.Value

        ElseIf TypeOf Profile Is clsAddressBookProfileInvestorResidential Then
            Dim profile2 As clsAddressBookProfileInvestorResidential = Profile

            profile2.BathroomsFrom = txtBathsFrom.Value
            profile2.BathroomsTo = txtBathsTo.Value
            profile2.BedroomsFrom = txtBedsFrom.Value
            profile2.BedroomsTo = txtBedsTo.Value
            profile2.NumFamiliesFrom = txtNumFamiliesFrom.Value
            profile2.NumFamiliesTo = txtNumFamiliesTo.Value

            ' The styles-of-home keys are taken from the grid, which cmdStylesOfHome_Click
            ' replaces with the chooser's result.
            profile2.StylesOfHome = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStylesOfHome.DataSource, "HiddenUC", False, "", False, ",", False)
            profile2.MinIRR = txtMinIRR.Value
            profile2.AmountToInvest = txtAmountToInvest.Value

        End If

    End Sub

    ''' <summary>
    ''' Called with the view the user picked. A profile of the wrong class is rebuilt from the old
    ''' one, and the controls are shown or hidden to match. If Profile is Nothing, no conversion
    ''' happens and only the visibility and DealTypeViewUC change.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As eABookProfileDealViewTypes)
        'changes the Deal Type on the existing profile & the local instance to reflect what deal type you selected
        'Changes the controls on screen to reflect the deal type you selected

        'If they chose commerical
        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then

            'First thing check if the Profile we have is the correct type, if not change the profile
            If Not Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileInvestorCommercial Then
                ' Profile is reassigned first, while the collection still holds the old object.
                ' That is why the Dispose call on the next line reaches the old instance and not
                ' the new one.
                Profile = New clsAddressBookProfileInvestorCommercial(Profile)
                'Destroy the old object
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                ' FillProfile is rerun so the controls show the new object's values, including its
                ' class-specific fields.
                FillProfile()
            End If

            'Set the control visibilities
            gbCommercial.Visible = True
            ' In the commercial view the styles-of-home frame is hidden and the property-types
            ' frame is placed at Left 116. In the residential view it is placed at 16.
            gbResidential.Visible = False
            frameStyleofHome.Visible = False
            framePropertyTypes.Left = 116

        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then

            'First thing check if the Profile we have is the correct type, if not change the profile
            If Not Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileInvestorResidential Then
                Profile = New clsAddressBookProfileInvestorResidential(Profile)
                'Destroy the old object
                ProfileCollection(ProfileIndex).Dispose()
                ProfileCollection(ProfileIndex) = Profile
                FillProfile()
            End If

            'Set the control visibilities 
            gbCommercial.Visible = False
            gbResidential.Visible = True
            frameStyleofHome.Visible = True
            framePropertyTypes.Left = 16

        End If

        'set the View version so they save properly into the database
        DealTypeViewUC = dealtypeuc

    End Sub

    ''' <summary>
    ''' Opens the commercial or the residential calculator form, passing the current profile and
    ''' this control. Any other DealTypeViewUC value opens nothing.
    ''' </summary>
    Private Sub cmdCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalc.Click

        Select Case DealTypeViewUC
            Case eABookProfileDealViewTypes.eCommercial
                CPBuyerInvestorComCalcForm.OpenForm(Me.ContactForm, Profile, Me)
            Case eABookProfileDealViewTypes.eResidential
                CPBuyerInvestorResCalcForm.OpenForm(Me.ContactForm, Profile, Me)
        End Select


    End Sub

    ''' <summary>
    ''' Shows the 1031 date and amount only while the box is checked, and moves the checkbox between
    ''' Left 10 and Left 144.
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
            ' Clearing the date and the amount when unchecked means FillProfileObject later saves
            ' them as empty, not as stale values.
            txt1031Date.BindableValue = txt1031Date.NullValue
            lbl1031Amount.Visible = False
            txt1031Amount.Visible = False
            txt1031Amount.Text = ""
            chkNeeds1031.Left = 144
        End If

    End Sub

    ''' <summary>
    ''' The full style list is the source. A copy of the grid's current table is passed to the
    ''' chooser as the selection, and the grid receives that table after the chooser returns.
    ''' </summary>
    Private Sub cmdStylesOfHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStylesOfHome.Click

        Dim SQLStylesOfHome As String = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display FROM tblPropHouseType ORDER BY PropHouseType"
        Dim datasource As DataTable = Functions.Data.GetDataTable(SQLStylesOfHome, False)
        Dim displaysource As DataTable = gexStylesOfHome.DataSource.copy
        Dim choosefrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Styles of Home", False, False, "", "", False, False, False, "", False, "")
        gexStylesOfHome.DataSource = displaysource
        gexStylesOfHome.Refetch()

    End Sub

    Private Sub cmdPropertyTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click

        ' The commercial view lists classifications whose PropertyClassTypeUC_FK is not 1, and
        ' every other view lists those equal to 1.
        Dim SQLPropertyTypes As String = "SELECT PropertyClassificationUC as HiddenUC, PropertyClassificationType as Display FROM tblPropertyClassification WHERE PropertyClassTypeUC_FK " & IIf(Me.DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 ORDER BY PropertyClassificationType"
        Dim datasource As DataTable = Functions.Data.GetDataTable(SQLPropertyTypes, False)
        Dim displaysource As DataTable = gexPropertyTypes.DataSource.copy
        Dim choosefrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Property Types", False, False, "", "", False, False, False, "", False, "")
        gexPropertyTypes.DataSource = displaysource
        gexPropertyTypes.Refetch()

    End Sub

    ''' <summary>
    ''' After the chooser returns, the states grid is rebuilt from the database instead of being
    ''' taken straight from the chooser.
    ''' </summary>
    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStates.Click

        Dim SQLStates As String = "SELECT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState ORDER BY StateCode"
        Dim datasource As DataTable = Functions.Data.GetDataTable(SQLStates, False)
        Dim displaysource As DataTable = gexStates.DataSource.copy
        Dim choosefrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "States", False, False, "", "", False, False, False, "", False, "")
        Dim StateList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(displaysource, "HiddenUC", False, "", False, ",", False)
        Dim CityList As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        Dim SQLUpdate As String = ""
        ' The states just chosen are joined by OR with the states that own a city already in the
        ' cities grid, so a state stays listed while one of its cities is chosen.
        If StateList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhere(SQLUpdate, "StateUC IN(" & SafeUCList(StateList) & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        If CityList <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhereOR(SQLUpdate, "CityUC IN(" & SafeUCList(CityList) & ")")
        ' The LEFT JOIN to tblCity can repeat a state once per city, and DISTINCT folds those
        ' rows. If both lists are empty, "StateUC=-1" keeps the WHERE clause from being empty.
        displaysource = Functions.Data.GetDataTable("SELECT DISTINCT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState LEFT JOIN tblCity ON tblState.StateUC=tblCity.StateUC_FK WHERE " & IIf(SQLUpdate = "", "StateUC=-1", SQLUpdate) & " ORDER BY Coalesce(StateCode, '') + '-' + Coalesce(State, '')", False)
        gexStates.DataSource = displaysource
        gexStates.Refetch()

    End Sub

    ''' <summary>
    ''' Cities can only be chosen after at least one state is listed, and the chooser offers only
    ''' cities of the listed states.
    ''' </summary>
    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCities.Click

        Dim stateuclist As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        If stateuclist = "" Then MsgBoxes.StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio") : Return
        Dim SQLCities As String = "SELECT CityUC as HiddenUC, City as Display FROM tblCity WHERE StateUC_FK IN(" & SafeUCList(stateuclist) & ") ORDER BY City"
        Dim datasource As DataTable = Functions.Data.GetDataTable(SQLCities, False)
        Dim displaysource As DataTable = gexCities.DataSource.copy
        Dim choosefrm As New frmChoose

        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Cities", False, False, "", "", False, False, False, "", False, "")
        'Now update the neighborhoods because they are depedent on the cities & due to possible removal of cities from here we need to update them according to the change
        stateuclist = Functions.Data.GetCommaSeparatedStringFromDataTable(displaysource, "HiddenUC", False, "", False, ",", False)
        Dim CityUClist As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        Dim SQLUpdate As String = ""

        If stateuclist <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhere(SQLUpdate, "CityUC IN(" & SafeUCList(stateuclist) & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        ' The neighborhood keys come from the current neighborhoods grid. Through the join, a city
        ' whose key is in the chosen list, or that owns one of those neighborhoods, stays in the
        ' rebuilt list.
        If CityUClist <> "" Then SQLUpdate = Functions.SQLFormat.AddToWhereOR(SQLUpdate, "NeighborhoodUC IN(" & SafeUCList(CityUClist) & ")") 'if you remove cities, remove their neighborhoods

        ' As with states, DISTINCT folds the join's repeated city rows, and "CityUC=-1" keeps the
        ' WHERE clause from being empty when both lists are empty.
        gexCities.DataSource = Functions.Data.GetDataTable("SELECT DISTINCT CityUC as HiddenUC, City as Display FROM tblCity LEFT JOIN tblNeighborhood ON tblCity.CityUC=tblNeighborhood.CityUC_FK WHERE " & IIf(SQLUpdate = "", "CityUC=-1", SQLUpdate) & " ORDER BY City", False)

        gexCities.Refetch()

    End Sub

    ''' <summary>
    ''' Requires at least one listed city and offers only neighborhoods of the listed cities. The
    ''' chooser's result replaces the neighborhoods grid directly.
    ''' </summary>
    Private Sub cmdNeighborhoods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNeighborhoods.Click

        Dim cityuclist As String = Functions.Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        If cityuclist = "" Then MsgBoxes.StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio") : Return
        Dim SQLNeighborhoods As String = "SELECT NeighborhoodUC as HiddenUC, Neighborhood as Display FROM tblNeighborhood WHERE CityUC_FK IN(" & SafeUCList(cityuclist) & ") ORDER BY Neighborhood"
        Dim datasource As DataTable = Functions.Data.GetDataTable(SQLNeighborhoods, False)
        Dim displaysource As DataTable = gexNeighborhoods.DataSource.copy
        Dim choosefrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(datasource, displaysource, "HiddenUC", 0, "Neighborhoods", False, False, "", "", False, False, False, "", False, "")
        gexNeighborhoods.DataSource = displaysource
        gexNeighborhoods.Refetch()

    End Sub

    ''' <summary>
    ''' Fills the grids of the states, cities, neighborhoods and property types a buyer's or investor's profile holds.
    ''' </summary>
    Friend Shared Sub FillChosenLists(ByVal Profile As clsAddressBookProfile, ByVal gexStates As Janus.Windows.GridEX.GridEX, ByVal gexCities As Janus.Windows.GridEX.GridEX, ByVal gexNeighborhoods As Janus.Windows.GridEX.GridEX, ByVal gexPropertyTypes As Janus.Windows.GridEX.GridEX)
        ' Each of the four grids follows the same pattern. An empty profile field gives "= -1",
        ' and any other field is cleaned by SafeUCList before it goes into IN (...).
        Dim SQL As String = "SELECT StateUC as HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display FROM tblState WHERE StateUC " & IIf(Profile.ABookProfileStates = "", "= -1", " IN (" & SafeUCList(Profile.ABookProfileStates) & ")") & " ORDER BY StateCode"
        Functions.GridEx.FillGridExWithSql(gexStates, SQL, False, True, True, False, True, False, False, False, False)
        SQL = "SELECT CityUC as HiddenUC, City as Display FROM tblCity WHERE CityUC " & IIf(Profile.ABookProfileCities = "", "= -1", " IN (" & SafeUCList(Profile.ABookProfileCities) & ")") & " ORDER BY City"
        Functions.GridEx.FillGridExWithSql(gexCities, SQL, False, True, True, False, True, False, False, False, False)
        SQL = "SELECT NeighborhoodUC as HiddenUC, Neighborhood as Display FROM tblNeighborhood WHERE NeighborhoodUC " & IIf(Profile.ABookProfileNeighborhoods = "", "= -1", " IN (" & SafeUCList(Profile.ABookProfileNeighborhoods) & ")") & " ORDER BY Neighborhood"
        Functions.GridEx.FillGridExWithSql(gexNeighborhoods, SQL, False, True, True, False, True, False, False, False, False)
        SQL = "SELECT PropertyClassificationUC as HiddenUC, PropertyClassificationType as Display FROM tblPropertyClassification WHERE PropertyClassificationUC " & IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfilePropertyTypes) & ")") & " ORDER BY PropertyClassificationType"
        Functions.GridEx.FillGridExWithSql(gexPropertyTypes, SQL, False, True, True, False, True, False, False, False, False)
    End Sub

    'Keeps only the whole numbers of a comma separated key list, so the list is safe to put in an IN clause
    Friend Shared Function SafeUCList(ByVal uclist As String) As String
        ' Each comma-separated item that Long.TryParse accepts after trimming is kept, and every
        ' other item is dropped. For example, " 12, abc,7 ,3.5" gives "12,7", and duplicates are
        ' kept.
        Dim items As New ArrayList
        ' Concatenating with "" lets a Nothing argument become "". Splitting "" gives a single
        ' empty item, which fails to parse.
        For Each item As String In (uclist & "").Split(","c)
            Dim uc As Long
            If Long.TryParse(item.Trim(), uc) Then items.Add(uc.ToString())
        Next
        ' An input with no whole number at all returns "-1", so callers always get a non-empty
        ' list for their IN clauses.
        If items.Count = 0 Then Return "-1"
        Return String.Join(",", CType(items.ToArray(GetType(String)), String()))
    End Function


#End Region

End Class
