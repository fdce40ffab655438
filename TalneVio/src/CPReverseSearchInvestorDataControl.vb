' Edits an investor reverse-search profile. Each click handler opens a chooser over a lookup query
' and binds the chosen ids to a grid. FillAndGetProfileSearchObject copies the grids and inputs
' into the shared Profile, and FillProfileSearch reloads every control from it. Profile and
' DealTypeViewUC are the shared state: the deal view picks the commercial or residential Profile
' subclass, which group boxes show, and which profiles the lookup counts cover. Location picks
' cascade, so cities need states and neighborhoods need cities. Id lists go through SafeUCList
' before they are put into SQL text.
Imports FenriLio
Imports ZallaLix
Imports TalneVio.Forms
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.Functions
Imports TalneVio.Global.Functions.GridEx
Imports TalneVio.Global.Functions.ComboBox
Imports TalneVio.Global.Enums
Imports TalneVio.Global.Functions.SQLFormat

Imports TalneVio.Global.Functions.Data
Imports TalneVio.Global.Array


''' <summary>
''' Grid DataSources are DataTables with a HiddenUC id column and a Display column; every id list in
''' this class is read from HiddenUC as a comma-separated string.
''' </summary>
Public Class CPReverseSearchInvestorDataControl
    Inherits CPReverseSearchDataControl

    ''' <summary>
    ''' Rebuilds a comma list, keeping only the entries that parse as Long and dropping blanks and
    ''' text, so IN(...) clauses get only numbers. Nothing or "" gives "", which callers treat as
    ''' "no selection".
    ''' </summary>
    Private Function SafeUCList(ByVal list As String) As String
        Dim result As String = ""
        If list Is Nothing Then Return result
        ' Each entry is trimmed before parsing, so " 12, x ,7" becomes "12,7".
        For Each item As String In list.Split(","c)
            Dim value As Long
            If Long.TryParse(item.Trim(), value) Then
                If result <> "" Then result &= ","
                result &= value.ToString()
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The order matters: the combo is filled before any profile value is selected in it, and
    ''' ClearInfo runs last, so the form ends on a fresh empty profile of the chosen deal type.
    ''' </summary>
    Public Overrides Sub SetupForm(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
        SetupDropdowns()
        SetupDealTypeView(dealtypeuc)
        ClearInfo()
    End Sub

    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
        If dealtypeuc = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial Then
            ' The existing Profile is rebuilt as the commercial subclass only when it is not one
            ' already, so switching views keeps whatever the constructor carries over from the old
            ' object.
            If Not TypeOf Profile Is clsAddressBookSearchProfileInvestorCommercial Then
                Profile = New clsAddressBookSearchProfileInvestorCommercial(Profile)
            End If
            gbCommercial.Visible = True
            gbCommercial2.Visible = True
            gbResidential.Visible = False
            frameStyleofHome.Visible = False
            ' With the style-of-home frame hidden, the property-types frame moves left to fill its
            ' place; the residential branch moves it back to 16.
            framePropertyTypes.Left = 116
        ElseIf dealtypeuc = FenriLio.Enums.eABookProfileDealViewTypes.eResidential Then
            If Not TypeOf Profile Is clsAddressBookSearchProfileInvestorResidential Then
                Profile = New clsAddressBookSearchProfileInvestorResidential(Profile)
            End If
            gbCommercial.Visible = False
            gbCommercial2.Visible = False
            gbResidential.Visible = True
            frameStyleofHome.Visible = True
            framePropertyTypes.Left = 16
        End If

        ' This is set before the fill calls because both embed DealTypeViewUC in their SQL and use
        ' it to pick the profile subclass fields.
        DealTypeViewUC = dealtypeuc
        ' Round trip: the current control values are saved into the (possibly converted) Profile,
        ' then every control is reloaded from it so that the grids and fields fit the new view.
        FillAndGetProfileSearchObject()
        FillProfileSearch()
    End Sub

    Private Sub chkNeeds1031_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNeeds1031.CheckedChanged
        ' Checking shows the date and amount inputs and moves the checkbox left to 10 so its
        ' longer caption fits beside them.
        If chkNeeds1031.Checked Then
            chkNeeds1031.Text = "Needs 1031 By"

            txt1031Date.Visible = True
            lbl1031Amount.Visible = True
            txt1031Amount.Visible = True

            chkNeeds1031.Left = 10
        Else
            chkNeeds1031.Text = "Needs 1031"

            txt1031Date.Visible = False
            ' Unchecking also empties the date and amount, so the next
            ' FillAndGetProfileSearchObject stores no stale 1031 values.
            txt1031Date.BindableValue = txt1031Date.NullValue
            lbl1031Amount.Visible = False
            txt1031Amount.Visible = False
            txt1031Amount.Text = ""
            chkNeeds1031.Left = 144
        End If

    End Sub

    Private Sub cmdStylesOfHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStylesOfHome.Click
        Dim i_sql As String
        Dim ds_Properties As DataTable
        Dim ds_SelectedProperties As DataTable

        ' HiddenUC and Display are the column names the chooser and the grid read; the chooser is
        ' told to key on HiddenUC.
        i_sql = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display " & _
                " FROM tblPropHouseType " & _
                "ORDER BY PropHouseType"
        ds_Properties = GetDataTable(i_sql, False)

        ' The chooser edits a copy of the grid's table, and the copy is then bound back to the
        ' grid as its new source.
        ds_SelectedProperties = DirectCast(gexStylesOfHome.DataSource(), DataTable).Copy
        Dim frmChoose As New frmChoose
        frmChoose.OpenChooseFormWithSearch(ds_Properties, ds_SelectedProperties, "HiddenUC", 0, "Styles of Home", False, False, _
        "", "", False, False, False, "", False, "")

        gexStylesOfHome.DataSource = ds_SelectedProperties
        gexStylesOfHome.Refetch()
    End Sub

    Private Sub cmdPropertyTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click

        Dim i_sql As String
        Dim ds_Properties As DataTable
        Dim ds_SelectedProperties As DataTable

        ' Num counts how many profiles list each classification: the CROSS JOIN pairs every
        ' classification with every profile, and CHARINDEX wraps both the id and the list in
        ' commas so id 12 matches ",3,12," but not ",112,". The counts cover class type 2 and the
        ' current deal view. The LEFT JOIN keeps unused classifications with a null Num.
        ' Commercial view lists classes whose PropertyClassTypeUC_FK is not 1; any other view
        ' lists only class 1.
        i_sql = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num " & _
                "FROM tblPropertyClassification LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num FROM tblPropertyClassification CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY PropertyClassificationUC) TempCount ON PropertyClassificationUC = TempCount.UC " & _
                "WHERE PropertyClassTypeUC_FK " & IIf(DealTypeViewUC = FenriLio.Enums.eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 " & _
                "ORDER BY 2"


        ds_Properties = GetDataTable(i_sql, False)

        ds_SelectedProperties = DirectCast(gexPropertyTypes.DataSource(), DataTable).Copy
        Dim frmChoose As New frmChoose
        frmChoose.OpenChooseFormWithSearch(ds_Properties, ds_SelectedProperties, "HiddenUC", 0, "Property Types", False, False, _
        "", "", False, False, False, "", True, "")

        gexPropertyTypes.DataSource = ds_SelectedProperties
        gexPropertyTypes.Refetch()
        ' AutoSizeColumns runs after Refetch so widths fit the newly chosen rows and the Num
        ' column.
        gexPropertyTypes.AutoSizeColumns()
    End Sub

    Private Sub cmdStates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStates.Click

        Dim ds_Data As DataTable
        Dim ds_gridStates As DataTable
        Dim i_sql As String
        Dim frmChoose As New frmChoose
        Dim s_stateUCs As String
        Dim s_cityUCs As String
        Dim s_where As String


        ' All states are offered, with Num counting profiles of class type 2 in this deal view
        ' that list each state, as in the property-type query.
        i_sql = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num " & _
                "FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num FROM tblState CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY StateUC) TempCount ON StateUC = TempCount.UC " & _
                "ORDER BY 2"


        ds_Data = GetDataTable(i_sql, False)

        ds_gridStates = DirectCast(gexStates.DataSource(), DataTable).Copy

        ' Unlike cities and neighborhoods, states need no prior selection.
        frmChoose.OpenChooseFormWithSearch(ds_Data, ds_gridStates, "HiddenUC", 0, "States", False, False, _
                    "", "", False, False, False, "", True, "")

        ' Both lists are read after the chooser returns: states from the edited copy and cities
        ' from the grid as it stands.
        s_stateUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(ds_gridStates, "HiddenUC", False, "", False, ",", False))
        s_cityUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(DirectCast(gexCities.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False))

        ' The condition is chosen states OR any state that owns a chosen city, so deselecting a
        ' state whose cities are still chosen does not remove it from the grid.
        s_where = ""
        If s_stateUCs <> "" Then
            s_where = AddToWhere(s_where, "StateUC IN(" & s_stateUCs & ")", TalneVio.Global.Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If s_cityUCs <> "" Then
            s_where = AddToWhereOR(s_where, "CityUC IN(" & s_cityUCs & ")")
        End If

        ' The LEFT JOIN to tblCity gives one row per city of a state, so DISTINCT folds them back
        ' to one row per state. When nothing is chosen, the WHERE becomes StateUC=-1, which
        ' matches only a state whose id is -1.
        i_sql = "SELECT DISTINCT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num " & _
                "FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num FROM tblState CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY StateUC) TempCount ON StateUC = TempCount.UC " & _
                            "LEFT JOIN tblCity ON tblState.StateUC=tblCity.StateUC_FK " & _
                "WHERE " & IIf(s_where = "", "StateUC=-1", s_where) & _
                " ORDER BY 2"

        ' The grid is bound to this fresh query result, not to the chooser's copy, so it also
        ' picks up the Num counts and the added parent states.
        ds_gridStates = GetDataTable(i_sql, False)

        gexStates.DataSource = ds_gridStates
        gexStates.Refetch()
        gexStates.AutoSizeColumns()
    End Sub

    Private Sub cmdCities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCities.Click

        Dim ds_Data As DataTable
        Dim ds_gridCities As DataTable
        Dim i_sql As String
        Dim s_stateUCs As String
        Dim s_neighborhoodUCs, s_cityUCs As String
        Dim s_where As String

        ' Cities are offered only within the states currently in gexStates; an empty or
        ' non-numeric list stops here with a warning.
        s_stateUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(DirectCast(gexStates.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False))

        If s_stateUCs = "" Then
            StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio")
            Exit Sub
        End If

        ' Num counts profiles of class type 2 in this deal view that list each city.
        i_sql = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num " & _
                  "FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num FROM tblCity CROSS JOIN tblABookProfile " & _
                            "WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY CityUC) TempCount ON CityUC = TempCount.UC " & _
                "WHERE StateUC_FK IN(" & s_stateUCs & ") ORDER BY 2"

        ds_Data = GetDataTable(i_sql, False)

        ds_gridCities = DirectCast(gexCities.DataSource(), DataTable).Copy

        Dim frmChoose As New frmChoose
        frmChoose.OpenChooseFormWithSearch(ds_Data, ds_gridCities, "HiddenUC", 0, "Cities", False, False, _
                    "", "", False, False, False, "", True, "")

        ' The city list comes from the edited copy after the chooser returns.
        s_cityUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(ds_gridCities, "HiddenUC", False, "", False, ",", False))

        'Below is used  for updating the other grid cuz the refresh is done from the main table so the other grid had to be updated from here 
        s_neighborhoodUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(DirectCast(gexNeighborhoods.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False))

        ' Chosen cities OR cities that contain a chosen neighborhood; for example, with cities "5"
        ' and neighborhoods "40,41" the filter keeps city 5 plus the parent cities of
        ' neighborhoods 40 and 41.
        s_where = ""
        If s_cityUCs <> "" Then
            s_where = AddToWhere(s_where, "CityUC IN(" & s_cityUCs & ")", TalneVio.Global.Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If s_neighborhoodUCs <> "" Then
            s_where = AddToWhereOR(s_where, "NeighborhoodUC IN(" & s_neighborhoodUCs & ")")
        End If

        ' DISTINCT undoes the one-row-per-neighborhood duplication from the tblNeighborhood join;
        ' with no selection, CityUC=-1 stands in for an empty filter.
        i_sql = "SELECT DISTINCT CityUC AS HiddenUC, City AS Display, TempCount.Num " & _
                  "FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num FROM tblCity CROSS JOIN tblABookProfile " & _
                             "WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY CityUC) TempCount ON CityUC = TempCount.UC " & _
                        "LEFT JOIN tblNeighborhood ON tblCity.CityUC=tblNeighborhood.CityUC_FK " & _
                "WHERE " & IIf(s_where = "", "CityUC=-1", s_where) & _
                " ORDER BY 2"

        ds_Data = GetDataTable(i_sql, False)

        gexCities.DataSource = ds_Data
        gexCities.Refetch()
        gexCities.AutoSizeColumns()

    End Sub

    Private Sub cmdNeighborhoods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNeighborhoods.Click

        Dim ds_Data As DataTable
        Dim ds_gridNeighborhoods As DataTable
        Dim i_sql As String
        Dim s_cityUCs As String

        ' Neighborhoods are offered only within the cities in gexCities; an empty list stops here
        ' with a warning.
        s_cityUCs = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(DirectCast(gexCities.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False))

        If s_cityUCs = "" Then
            StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio")
            Exit Sub
        End If

        ' Num counts profiles of class type 2 in this deal view that list each neighborhood.
        i_sql = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num " & _
                "FROM tblNeighborhood LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num FROM tblNeighborhood CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 2 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY NeighborhoodUC) TempCount ON NeighborhoodUC = TempCount.UC " & _
                "WHERE CityUC_FK IN(" & s_cityUCs & ") ORDER BY 2"

        ds_Data = GetDataTable(i_sql, False)

        ds_gridNeighborhoods = DirectCast(gexNeighborhoods.DataSource(), DataTable).Copy

        Dim frmChoose As New frmChoose
        frmChoose.OpenChooseFormWithSearch(ds_Data, ds_gridNeighborhoods, "HiddenUC", 0, "Neighborhoods", False, False, _
                    "", "", False, False, False, "", True, "")

        ' The chooser's edited copy is bound directly, since neighborhoods have no child grid
        ' whose parents must be kept.
        gexNeighborhoods.DataSource = ds_gridNeighborhoods
        gexNeighborhoods.Refetch()
        gexNeighborhoods.AutoSizeColumns()
    End Sub

    Private Sub SetupDropdowns()
        ' The combo gets Value and Display columns, and FillProfileSearch later selects one of its
        ' entries by the stored InvestmentTypeUC_FK.
        FillComboboxWithSql(cmbInvestmentType, "SELECT LookupInvestmentTypeUC AS Value, LookupInvestmentTypeName AS Display " & _
        " FROM tblLookupInvestmentType ORDER BY LookupInvestmentTypeName", True, False)
    End Sub



#Region "abstract Functions Overrides"


    Private Sub CPReverseSearchInvestorDataControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Input limits: the cash-on-cash and cap-rate boxes are capped at 100, and the bed and
        ' bath boxes at 999.
        txtCashOnCash.maxnum = 100
        txtBeds.maxnum = 999
        txtBaths.maxnum = 999
        txtCapRate.maxnum = 100
    End Sub

    Public Overrides Function FillAndGetProfileSearchObject() As clsAddressBookSearchProfile

        ' ret is the same object as Profile, so the fields written below are also what the
        ' returned value holds.
        Dim ret As clsAddressBookSearchProfile = Profile


        Profile.ABookProfileNotes = txtNotes.Text
        ' These lists are stored as the grids give them; SafeUCList is applied only when they are
        ' read back into SQL.
        Profile.ABookProfileStates = GetCommaSeparatedStringFromDataTable(DirectCast(gexStates.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileCities = GetCommaSeparatedStringFromDataTable(DirectCast(gexCities.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = GetCommaSeparatedStringFromDataTable(DirectCast(gexNeighborhoods.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False)

        Profile.ABookProfilePropertyTypes = GetCommaSeparatedStringFromDataTable(DirectCast(gexPropertyTypes.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False)


        ' The implicit conversion means Profile must be a
        ' clsAddressBookSearchProfileBuyerInvestorBase at runtime, or this assignment throws
        ' InvalidCastException.
        Dim _tempbuyerBase As clsAddressBookSearchProfileBuyerInvestorBase = Profile
        _tempbuyerBase.Needs1031 = chkNeeds1031.Checked
        _tempbuyerBase.Needs1031ByDate = txt1031Date.Text
        _tempbuyerBase.Needs1031Amount = txt1031Amount.Text
        _tempbuyerBase.Price = txtPrice.Value
        _tempbuyerBase.GRM = txtGRM.Value
        _tempbuyerBase.PricePerSqFt = txtPricePerSqFt.Value
        _tempbuyerBase.SqFt = txtSqFt.Value

        ' Only the fields of the subclass that Profile currently is are written; for example, in
        ' commercial view the bed, bath and style grids are not saved.
        If TypeOf Profile Is clsAddressBookSearchProfileInvestorCommercial Then

            Dim _temp As clsAddressBookSearchProfileInvestorCommercial = Profile

            _temp.CapRate = txtCapRate.Value
            _temp.InvestmentTypeUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbInvestmentType)
            _temp.CashOnCash = txtCashOnCash.Value
            _temp.Units = txtUnits.Value
            _temp.IRR = txtIRR.Value
            _temp.AmountToInvest = txtAmountToInvest.Value

        ElseIf TypeOf Profile Is clsAddressBookSearchProfileInvestorResidential Then

            Dim _temp As clsAddressBookSearchProfileInvestorResidential = Profile

            _temp.Bathrooms = txtBaths.Value
            _temp.Bedrooms = txtBeds.Value
            _temp.NumFamilies = txtNumFamilies.Value
            _temp.StylesOfHome = GetCommaSeparatedStringFromDataTable(DirectCast(gexStylesOfHome.DataSource(), DataTable), "HiddenUC", False, "", False, ",", False)
            ' IRR and AmountToInvest are written in both branches, since each subclass has its own
            ' copy here.
            _temp.IRR = txtIRR.Value
            _temp.AmountToInvest = txtAmountToInvest.Value
        End If

        Return ret
    End Function

    Public Overrides Sub ClearInfo()
        ' The old profile is disposed before it is replaced, so no other code should still hold a
        ' reference to it.
        If Not Profile Is Nothing Then
            Profile.Dispose()
            Profile = Nothing
        End If

        ' Any deal view other than commercial, including an unset one, gets a residential profile.
        Select Case DealTypeViewUC
            Case FenriLio.Enums.eABookProfileDealViewTypes.eCommercial
                Profile = New clsAddressBookSearchProfileInvestorCommercial
            Case Else
                Profile = New clsAddressBookSearchProfileInvestorResidential
        End Select

        ' The controls are then reset from the fresh profile, so the grids end empty and the
        ' fields take the new object's defaults.
        FillProfileSearch()
    End Sub

    Public Overrides Sub FillProfileSearch()
        ' ClearInfo itself calls FillProfileSearch, so in this case the controls are filled once
        ' inside ClearInfo and then filled again by the rest of this method.
        If Profile Is Nothing Then
            ClearInfo()
        End If

        ' Appending "" turns a Nothing value into an empty string for the text box.
        txtNotes.Text = Profile.ABookProfileNotes & ""

        Dim i_sql As String

        ' Each grid reloads only the ids stored in the profile, cleaned by SafeUCList; an empty
        ' list gives "= -1". Num here counts profiles of class type 4 in this deal view that list
        ' each item.
        i_sql = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num " & _
                "FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num FROM tblState CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 4 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY StateUC) TempCount ON StateUC = TempCount.UC " & _
                "WHERE StateUC " & IIf(SafeUCList(Profile.ABookProfileStates) = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileStates) & ")") & _
                " ORDER BY 2"
        ' FillGridExWithSql rebinds gexStates to a new table with HiddenUC, Display and Num, which
        ' the click handlers later copy and cast to DataTable.
        FillGridExWithSql(gexStates, i_sql, False, True, True, False, True, False, False, False, False)
        gexStates.AutoSizeColumns()

        i_sql = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num " & _
                  "FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num FROM tblCity CROSS JOIN tblABookProfile " & _
                            "WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 4 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY CityUC) TempCount ON CityUC = TempCount.UC " & _
                "WHERE CityUC " & IIf(SafeUCList(Profile.ABookProfileCities) = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileCities) & ")") & _
                " ORDER BY 2"
        FillGridExWithSql(gexCities, i_sql, False, True, True, False, True, False, False, False, False)
        gexCities.AutoSizeColumns()

        i_sql = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num " & _
                "FROM tblNeighborhood LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num FROM tblNeighborhood CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0  AND ABookProfileClassTypeUC_FK = " & 4 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY NeighborhoodUC) TempCount ON NeighborhoodUC = TempCount.UC " & _
                "WHERE NeighborhoodUC " & IIf(SafeUCList(Profile.ABookProfileNeighborhoods) = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileNeighborhoods) & ")") & _
                " ORDER BY 2"
        FillGridExWithSql(gexNeighborhoods, i_sql, False, True, True, False, True, False, False, False, False)
        gexNeighborhoods.AutoSizeColumns()

        i_sql = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num " & _
                "FROM tblPropertyClassification LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num FROM tblPropertyClassification CROSS JOIN tblABookProfile " & _
                        "WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & 4 & _
                            " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ") " & _
                        "GROUP BY PropertyClassificationUC) TempCount ON PropertyClassificationUC = TempCount.UC " & _
                "WHERE PropertyClassificationUC " & IIf(SafeUCList(Profile.ABookProfilePropertyTypes) = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfilePropertyTypes) & ")") & _
                " ORDER BY 2"
        FillGridExWithSql(gexPropertyTypes, i_sql, False, True, True, False, True, False, False, False, False)
        gexPropertyTypes.AutoSizeColumns()

        ' The same implicit narrowing as in FillAndGetProfileSearchObject applies, so Profile must
        ' derive from clsAddressBookSearchProfileBuyerInvestorBase.
        Dim _temp As clsAddressBookSearchProfileBuyerInvestorBase = Profile

        ' Setting Checked raises CheckedChanged only when the value changes. That handler runs
        ' before the next lines write the date and amount, so its clearing on uncheck cannot wipe
        ' the values loaded here.
        chkNeeds1031.Checked = TalneVio.Global.Functions.Misc.GetBooleanFromString(_temp.Needs1031)
        txt1031Date.Text = _temp.Needs1031ByDate & ""
        txt1031Amount.Text = _temp.Needs1031Amount & ""
        txtPrice.Text = _temp.Price & ""
        txtGRM.Text = _temp.GRM & ""
        txtPricePerSqFt.Text = _temp.PricePerSqFt & ""
        txtSqFt.Text = _temp.SqFt & ""


        ' Only the fields of the current subclass are loaded; in commercial view gexStylesOfHome
        ' and the bed, bath and family boxes keep whatever they showed before.
        If TypeOf Profile Is clsAddressBookSearchProfileInvestorCommercial Then

            Dim _tempcomm As clsAddressBookSearchProfileInvestorCommercial = Profile

            txtCapRate.Text = _tempcomm.CapRate & ""
            SetComboSelectionValue(cmbInvestmentType, _tempcomm.InvestmentTypeUC_FK & "")
            txtCashOnCash.Text = _tempcomm.CashOnCash & ""
            txtUnits.Text = _tempcomm.Units & ""
            txtIRR.Text = _tempcomm.IRR ' & "" DONT DO THIS BECAUSE A VALUE OF NOTHING RESETS THE FORMAT STRING AND SHOWS 12345...
            txtAmountToInvest.Text = _tempcomm.AmountToInvest ' & "" DONT DO THIS BECAUSE A VALUE OF NOTHING RESETS THE FORMAT STRING AND SHOWS 12345...


        ElseIf TypeOf Profile Is clsAddressBookSearchProfileInvestorResidential Then

            Dim _tempres As clsAddressBookSearchProfileInvestorResidential = Profile

            txtBeds.Text = _tempres.Bedrooms & ""
            txtBaths.Text = _tempres.Bathrooms & ""
            txtNumFamilies.Text = _tempres.NumFamilies & ""

            ' Styles of home have no Num column; they are loaded from the profile's StylesOfHome
            ' list, or from "= -1" when it is empty.
            i_sql = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display" & _
                    " FROM tblPropHouseType" & _
                    " WHERE PropHouseTypeUC " & IIf(SafeUCList(_tempres.StylesOfHome) = "", "= -1", " IN (" & SafeUCList(_tempres.StylesOfHome) & ")") & _
                    " ORDER BY PropHouseType"

            ' The grid is filled without AutoSizeColumns, unlike the location and property-type
            ' grids above.
            FillGridExWithSql(gexStylesOfHome, i_sql, False, True, True, False, True, False, False, False, False)
            txtIRR.Text = _tempres.IRR ' & "" DONT DO THIS BECAUSE A VALUE OF NOTHING RESETS THE FORMAT STRING AND SHOWS 12345...
            txtAmountToInvest.Text = _tempres.AmountToInvest ' & "" DONT DO THIS BECAUSE A VALUE OF NOTHING RESETS THE FORMAT STRING AND SHOWS 12345...


        End If
    End Sub

#End Region


End Class
