' Edits a tenant search profile on a form that switches between a commercial and a residential
' layout, keeping the profile in Profile as the matching tenant subclass. Grids of states, cities,
' neighborhoods, property types and, for commercial, industries hold the chosen keys in a HiddenUC
' column. FillAndGetProfileSearchObject writes these back into the profile as comma-separated key
' lists, and FillProfileSearch reads the lists back into the grids and boxes. Each pick button
' opens the chooser on a copy of its grid's table. Location picks form a chain: cities need states
' in the state grid, and neighborhoods need cities in the city grid.
Imports FenriLio.Enums
Imports ZallaLix
Imports ZallaLix.clsAddressBookSearchProfileTenantResidential
Imports ZallaLix.clsAddressBookSearchProfileTenantCommercial
Imports TalneVio.Global.Functions
Imports TalneVio.Global.enumerations

Partial Public Class CPReverseSearchTenantDataControl
    Inherits CPReverseSearchDataControl

    ''' <summary>
    ''' Dropdowns are filled first so the class-type combo has its items before SetupDealTypeView
    ''' reloads the form and selects a value. ClearInfo then replaces the profile with an empty one
    ''' of the new view's type, so the form ends blank.
    ''' </summary>
    Public Overrides Sub SetupForm(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
        SetupDropdowns()
        SetupDealTypeView(dealtypeuc)
        ClearInfo()
    End Sub

    ''' <summary>
    ''' Makes Profile the tenant subclass that matches the requested view, then shows that view's
    ''' field group.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then
            'Make sure the profile is the right type
            If Not TypeOf Profile Is clsAddressBookSearchProfileTenantCommercial Then
                ' The new profile is built from the current one, so whatever that constructor
                ' carries over survives the switch between views.
                Profile = New clsAddressBookSearchProfileTenantCommercial(Profile)
            End If
            gbCommercial.Visible = True
            gbResidential.Visible = False
            ' The square-footage text is copied from the box being hidden to the one being shown,
            ' because FillAndGetProfileSearchObject reads SqFt only from the box that matches the
            ' profile's type.
            txtComSqFt.Text = txtResSqFt.Text
            frameIndustries.Visible = True
            ' The property-types frame moves left when the industries frame is shown and back to
            ' the right when it is hidden.
            framePropertyTypes.Left = 16
        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then
            If Not TypeOf Profile Is clsAddressBookSearchProfileTenantResidential Then
                Profile = New clsAddressBookSearchProfileTenantResidential(Profile)
            End If
            gbCommercial.Visible = False
            gbResidential.Visible = True
            txtResSqFt.Text = txtComSqFt.Text
            frameIndustries.Visible = False
            framePropertyTypes.Left = 116
        End If

        ' DealTypeViewUC is set before saving and reloading because the count subqueries in
        ' FillProfileSearch read it. Saving the controls into the converted profile and then
        ' reloading refreshes every grid and box from that profile.
        DealTypeViewUC = dealtypeuc
        Call FillAndGetProfileSearchObject()
        Call FillProfileSearch()
    End Sub

    Private Sub cmdPropertyTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click
        ' Lists property classifications with a Num column. Num counts the tenant profiles of the
        ' current deal view whose comma-separated ABookProfilePropertyTypes contains the key. Both
        ' sides are wrapped in commas so keys match whole: key 1 against list "3,12" looks for
        ' ",1," in ",3,12," and fails, while list "12,1" gives ",12,1," and matches. The LEFT
        ' OUTER JOIN keeps classifications that no profile uses, with Num null. The commercial
        ' view lists classifications whose PropertyClassTypeUC_FK is not 1, and other views list
        ' those where it is 1.
        Dim strSql As String = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num" & _
                           " FROM tblPropertyClassification LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num" & _
                           " FROM tblPropertyClassification CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" &
                            " GROUP BY PropertyClassificationUC) TempCount" & _
                           " ON PropertyClassificationUC = TempCount.UC" & _
                           " WHERE PropertyClassTypeUC_FK " & IIf(DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1" & _
                           " ORDER BY 2"
        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(strSql, False)
        ' The chooser works on a copy of the grid's table, and only that copy is bound back
        ' afterwards. The grid therefore keeps its old table until the chooser returns.
        Dim dtExisting As DataTable = CType(gexPropertyTypes.DataSource, DataTable).Copy

        Dim chsFrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtExisting, _
            "HiddenUC", 0, "Property Types", False, False, "", "", False, False, False, "", True, "")

        gexPropertyTypes.DataSource = dtExisting
        gexPropertyTypes.Refetch()
        gexPropertyTypes.AutoSizeColumns()
    End Sub

    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStates.Click
        ' Uses the same whole-key count pattern as the property-type list, over all states with no
        ' filter.
        Dim strSql As String = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
                           " FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
                           " FROM tblState CROSS JOIN tblABookProfile" & _
                           " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                           " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" & _
                           " GROUP BY StateUC) TempCount" & _
                           " ON StateUC = TempCount.UC ORDER BY 2"
        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(strSql, False)
        Dim dtExisting As DataTable = CType(gexStates.DataSource, DataTable).Copy

        Dim chsFrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtExisting, _
            "HiddenUC", 0, "States", False, False, "", "", False, False, False, "", True, "")
        ' After the choice, the state grid is not bound to the copy directly. It is rebuilt by a
        ' query built from two conditions: the chosen state keys, and the keys of cities now in
        ' the city grid, the latter added through AddToWhereOR.
        Dim strStateUCs As String = Data.GetCommaSeparatedStringFromDataTable(dtExisting, "HiddenUC", False, "", False, ",", False)
        Dim strCityUCs As String = Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        Dim strWhere As String = ""
        If strStateUCs <> "" Then
            strWhere = SQLFormat.AddToWhere(strWhere, "StateUC IN(" & strStateUCs & ")", SQLFormat.eConjuctionOperator.AndOP)
        End If
        If strCityUCs <> "" Then
            strWhere = SQLFormat.AddToWhereOR(strWhere, "CityUC IN(" & strCityUCs & ")")
        End If

        ' Joining tblCity gives one row per city of each state, so the CityUC condition can be
        ' tested. DISTINCT folds those rows back to one per state. When both key lists are empty,
        ' the filter falls back to StateUC=-1, so the query still runs and returns the same
        ' columns.
        strSql = "SELECT DISTINCT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
                  " FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
                  " FROM tblState CROSS JOIN tblABookProfile" & _
                  " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                  " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" & _
                  " GROUP BY StateUC) TempCount" & _
                  " ON StateUC = TempCount.UC" & _
                  " LEFT JOIN tblCity ON tblState.StateUC=tblCity.StateUC_FK" & _
                  " WHERE " & IIf(strWhere = "", "StateUC=-1", strWhere) & _
                  " ORDER BY 2"
        dt = [Global].Functions.Data.GetDataTable(strSql, False)
        gexStates.DataSource = dt
        gexStates.Refetch()
        gexStates.AutoSizeColumns()
    End Sub

    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCities.Click
        ' Cities are offered only for the states in the state grid, so while that grid is empty
        ' the button only shows a warning.
        Dim strStateUCs As String = Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        If strStateUCs = "" Then
            [Global].MsgBoxes.StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio")
            Exit Sub
        End If
        ' The list is limited to cities whose StateUC_FK is among those states. Num counts the
        ' tenant profiles of this deal view that list each city, matched whole-key as in the other
        ' lists.
        Dim strSql As String = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num" & _
                           " FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" & _
                           " FROM tblCity CROSS JOIN tblABookProfile" & _
                           " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " & _
                           " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" & _
                           " GROUP BY CityUC) TempCount" & _
                           " ON CityUC = TempCount.UC" & _
                           " WHERE StateUC_FK IN(" & strStateUCs & ")" & _
                           " ORDER BY 2"
        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(strSql, False)
        Dim dtExisting As DataTable = CType(gexCities.DataSource, DataTable).Copy

        Dim chsFrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtExisting, _
            "HiddenUC", 0, "Cities", False, False, "", "", False, False, False, "", True, "")

        ' From here on, strStateUCs holds the chosen city keys.
        strStateUCs = Data.GetCommaSeparatedStringFromDataTable(dtExisting, "HiddenUC", False, "", False, ",", False)
        Dim strNeighborhoodUCs As String = Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        Dim strWhere As String = ""
        If strStateUCs <> "" Then
            strWhere = SQLFormat.AddToWhere(strWhere, "CityUC IN(" & strStateUCs & ")", SQLFormat.eConjuctionOperator.AndOP)
        End If
        If strNeighborhoodUCs <> "" Then
            strWhere = SQLFormat.AddToWhereOR(strWhere, "NeighborhoodUC IN(" & strNeighborhoodUCs & ")")
        End If

        ' The city grid is rebuilt from the chosen cities together with the condition on
        ' neighborhoods now in the neighborhood grid. That condition is tested through the joined
        ' tblNeighborhood rows, which DISTINCT folds back to one row per city. CityUC=-1 is used
        ' when both lists are empty.
        strSql = "SELECT DISTINCT CityUC AS HiddenUC, City AS Display, TempCount.Num" & _
                  " FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" & _
                  " FROM tblCity CROSS JOIN tblABookProfile" & _
                  " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " & _
                  " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" & _
                  " GROUP BY CityUC) TempCount" & _
                  " ON CityUC = TempCount.UC" & _
                  " LEFT JOIN tblNeighborhood ON tblCity.CityUC=tblNeighborhood.CityUC_FK" & _
                  " WHERE " & IIf(strWhere = "", "CityUC=-1", strWhere) & _
                  " ORDER BY 2"
        dt = [Global].Functions.Data.GetDataTable(strSql, False)
        gexCities.DataSource = dt
        gexCities.Refetch()
        gexCities.AutoSizeColumns()
    End Sub

    Private Sub cmdNeighborhoods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNeighborhoods.Click
        ' Neighborhoods need cities in the city grid. Unlike states and cities, the chosen
        ' neighborhoods are bound straight from the chooser's copy with no rebuild query.
        Dim strCityUCs As String = Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        If strCityUCs = "" Then
            [Global].MsgBoxes.StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio")
            Exit Sub
        End If
        ' Limited to neighborhoods of the cities in the city grid, with the same per-item profile
        ' count as the other lists.
        Dim strSql As String = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num" & _
                           " FROM tblNeighborhood LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num" & _
                           " FROM tblNeighborhood CROSS JOIN tblABookProfile" & _
                           " WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0 " & _
                           " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" & _
                           " GROUP BY NeighborhoodUC) TempCount" & _
                           " ON NeighborhoodUC = TempCount.UC" & _
                           " WHERE CityUC_FK IN(" & strCityUCs & ")" & _
                           " ORDER BY 2"

        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(strSql, False)
        Dim dtExisting As DataTable = CType(gexNeighborhoods.DataSource, DataTable).Copy

        Dim chsFrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtExisting, _
            "HiddenUC", 0, "Neighborhoods", False, False, "", "", False, False, False, "", True, "")

        gexNeighborhoods.DataSource = dtExisting
        gexNeighborhoods.Refetch()
        gexNeighborhoods.AutoSizeColumns()
    End Sub

    ''' <summary>
    ''' Fills the class-type combo from the lookup table, ordered by name. The selected value is
    ''' saved to SpaceClassTypeUC_FK for commercial profiles.
    ''' </summary>
    Private Sub SetupDropdowns()
        ComboBox.FillComboboxWithSql(cmbClassType, "SELECT LookupTenantSpaceClassTypeUC AS Value, LookupTenantSpaceClassTypeName AS Display" & _
                                                     " FROM tblLookupTenantSpaceClassType" & _
                                                     " ORDER BY LookupTenantSpaceClassTypeName", True, False)
    End Sub


    Private Sub cmdIndustries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndustries.Click
        ' Industries come from a plain lookup with no Num column, and the grid is not auto-sized
        ' after the choice.
        Dim strSql As String = "SELECT LookupTenantIndustryUC as HiddenUC, LookupTenantIndustryName as Display" & _
                               " FROM tblLookupTenantIndustry ORDER BY LookupTenantIndustryName"
        Dim dt As DataTable = [Global].Functions.Data.GetDataTable(strSql, False)
        Dim dtExisting As DataTable = CType(gexIndustries.DataSource, DataTable).Copy

        Dim chsFrm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtExisting, _
            "HiddenUC", 0, "Industries", False, False, "", "", False, False, False, "", False, "")

        gexIndustries.DataSource = dtExisting
        gexIndustries.Refetch()
    End Sub

    Private Sub CPReverseSearchTenantDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtBeds.maxnum = 999
        Me.txtBaths.maxnum = 999
        Me.txtRooms.maxnum = 999
    End Sub

    ''' <summary>
    ''' Copies the controls into Profile and returns that same object, since aprofile is only
    ''' another reference to it. Key lists are taken from each grid's HiddenUC column as
    ''' comma-separated text, the form that the whole-key CHARINDEX matching in the list queries
    ''' expects.
    ''' </summary>
    Public Overrides Function FillAndGetProfileSearchObject() As clsAddressBookSearchProfile
        Dim aprofile As clsAddressBookSearchProfile = Profile

        Profile.ABookProfileNotes = txtNotes.Text
        Profile.ABookProfileStates = Data.GetCommaSeparatedStringFromDataTable(gexStates.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileCities = Data.GetCommaSeparatedStringFromDataTable(gexCities.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = Data.GetCommaSeparatedStringFromDataTable(gexNeighborhoods.DataSource, "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfilePropertyTypes = Data.GetCommaSeparatedStringFromDataTable(gexPropertyTypes.DataSource, "HiddenUC", False, "", False, ",", False)

        ' This assignment needs Profile to derive from clsAddressBookSearchProfileTenantBase;
        ' otherwise the conversion fails at run time.
        Dim abase As clsAddressBookSearchProfileTenantBase = Profile
        abase.AvailabilityDate = txtAvailabilityDate.Text
        If TypeOf Profile Is clsAddressBookSearchProfileTenantCommercial Then
            Dim acom As clsAddressBookSearchProfileTenantCommercial = Profile
            ' SqFt is read only from the box that matches the profile's type, so whatever the
            ' other box holds is not saved.
            abase.SqFt = txtComSqFt.Value
            acom.NetRentPerSqFt = txtNetRentPerSqFt.Value
            acom.GrossRentPerSqFt = txtGrossRentPerSqFt.Value
            acom.Frontage = txtFrontage.Value
            acom.SpaceClassTypeUC_FK = ComboBox.GetComboSelectionValue(cmbClassType)
            acom.CeilingHeight = txtCeilingHeight.Value
            ' The industries grid is read only for commercial profiles; residential profiles get
            ' no Industries value from it.
            acom.Industries = Data.GetCommaSeparatedStringFromDataTable(gexIndustries.DataSource, "HiddenUC", False, "", False, ",", False)

        ElseIf TypeOf Profile Is clsAddressBookSearchProfileTenantResidential Then
            Dim ares As clsAddressBookSearchProfileTenantResidential = Profile
            abase.SqFt = txtResSqFt.Value
            ares.MonthlyRent = txtMonthlyRent.Value
            ares.Bathrooms = txtBaths.Value
            ares.Bedrooms = txtBeds.Value
            ares.Rooms = txtRooms.Value
        End If
        Return aprofile
    End Function

    ''' <summary>
    ''' Disposes the current profile before dropping it, then creates an empty tenant profile. The
    ''' commercial view gets a commercial profile, and every other value of DealTypeViewUC gets a
    ''' residential one. FillProfileSearch then redraws all grids and boxes from that new profile.
    ''' </summary>
    Public Overrides Sub ClearInfo()
        If Profile IsNot Nothing Then
            Profile.Dispose()
            Profile = Nothing
        End If
        Select Case DealTypeViewUC
            Case eABookProfileDealViewTypes.eCommercial
                Profile = New clsAddressBookSearchProfileTenantCommercial
            Case Else
                Profile = New clsAddressBookSearchProfileTenantResidential
        End Select
        Call FillProfileSearch()
    End Sub

    Public Overrides Sub FillProfileSearch()
        ' With no profile, ClearInfo creates one and calls this method again. The form is filled
        ' by that inner call and then once more by the rest of this one. The recursion stops there
        ' because Profile is set by then.
        If Profile Is Nothing Then
            ClearInfo()
        End If

        ' String.Concat with an empty string turns Nothing into empty text and a number into its
        ' text form; the same pattern is used for every field below.
        txtNotes.Text = String.Concat(Profile.ABookProfileNotes, "")

        ' Each grid is refilled from the profile's saved key list, with the same Num count as the
        ' pick lists. An empty list becomes "= -1" so the query keeps its shape. The list is
        ' spliced into IN (...) unchanged, so it has to stay a comma-separated list of numeric
        ' keys.
        Dim strSql As String = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" &
                           " FROM tblState LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" &
                           " FROM tblState CROSS JOIN tblABookProfile" &
                           " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " &
                           " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" &
                           " GROUP BY StateUC) TempCount" &
                           " ON StateUC = TempCount.UC" &
                           " WHERE StateUC " & IIf(Profile.ABookProfileStates = "", "= -1", "IN (" & Profile.ABookProfileStates & ")") &
                           " ORDER BY 2"
        GridEx.FillGridExWithSql(gexStates, strSql, False, True, True, False, True, False, False, False, False)
        gexStates.AutoSizeColumns()

        strSql = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num" &
                  " FROM tblCity LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" &
                  " FROM tblCity CROSS JOIN tblABookProfile" &
                  " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " &
                  " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" &
                  " GROUP BY CityUC) TempCount" &
                  " ON CityUC = TempCount.UC" &
                  " WHERE CityUC " & IIf(Profile.ABookProfileCities = "", "= -1", "IN (" & Profile.ABookProfileCities & ")") &
                  " ORDER BY 2"

        GridEx.FillGridExWithSql(gexCities, strSql, False, True, True, False, True, False, False, False, False)
        gexCities.AutoSizeColumns()

        strSql = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num" &
                  " FROM tblNeighborhood LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num" &
                  " FROM tblNeighborhood CROSS JOIN tblABookProfile" &
                  " WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0 " &
                  " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" &
                  " GROUP BY NeighborhoodUC) TempCount" &
                  " ON NeighborhoodUC = TempCount.UC" &
                  " WHERE NeighborhoodUC " & IIf(Profile.ABookProfileNeighborhoods = "", "= -1", "IN (" & Profile.ABookProfileNeighborhoods & ")") &
                  " ORDER BY 2"
        GridEx.FillGridExWithSql(gexNeighborhoods, strSql, False, True, True, False, True, False, False, False, False)
        gexNeighborhoods.AutoSizeColumns()

        ' Unlike the property-type pick list, this reload does not filter by
        ' PropertyClassTypeUC_FK, so saved keys of either class type are shown.
        strSql = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num" &
                 " FROM tblPropertyClassification LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num" &
                 " FROM tblPropertyClassification CROSS JOIN tblABookProfile" &
                  " WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eTenant & " AND ABookProfileDealViewTypeUC_FK = " & DealTypeViewUC & ")" &
                  " GROUP BY PropertyClassificationUC) TempCount" &
                 " ON PropertyClassificationUC = TempCount.UC" &
                 " WHERE PropertyClassificationUC " & IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & Profile.ABookProfilePropertyTypes & ")") &
                 " ORDER BY 2"
        GridEx.FillGridExWithSql(gexPropertyTypes, strSql, False, True, True, False, True, False, False, False, False)
        gexPropertyTypes.AutoSizeColumns()
        Dim abase As clsAddressBookSearchProfileTenantBase = Profile
        ' An empty availability date sets the box to its NullValue rather than assigning empty
        ' text.
        If String.Concat(abase.AvailabilityDate, "") = "" Then
            txtAvailabilityDate.BindableValue = txtAvailabilityDate.NullValue
        Else
            txtAvailabilityDate.Text = String.Concat(abase.AvailabilityDate, "")
        End If

        ' Only the field group of the profile's own type is loaded. The boxes of the other group
        ' keep whatever they held; SetupDealTypeView hides that group.
        If TypeOf Profile Is clsAddressBookSearchProfileTenantCommercial Then
            Dim acom As clsAddressBookSearchProfileTenantCommercial = Profile
            txtComSqFt.Text = String.Concat(abase.SqFt, "")
            txtNetRentPerSqFt.Text = String.Concat(acom.NetRentPerSqFt, "")
            txtGrossRentPerSqFt.Text = String.Concat(acom.GrossRentPerSqFt, "")
            txtFrontage.Text = String.Concat(acom.Frontage, "")
            ComboBox.SetComboSelectionValue(cmbClassType, String.Concat(acom.SpaceClassTypeUC_FK, ""))
            txtCeilingHeight.Text = String.Concat(acom.CeilingHeight, "")
            ' The industries grid is refilled only for commercial profiles, from the saved
            ' Industries key list, with no count column.
            strSql = "SELECT LookupTenantIndustryUC as HiddenUC, LookupTenantIndustryName as Display" &
                     " FROM tblLookupTenantIndustry" &
                     " WHERE LookupTenantIndustryUC " & IIf(acom.Industries = "", "= -1", " IN (" & acom.Industries & ")") &
                     " ORDER BY LookupTenantIndustryName"
            GridEx.FillGridExWithSql(gexIndustries, strSql, False, True, True, False, True, False, False, False, False)
        ElseIf TypeOf Profile Is clsAddressBookSearchProfileTenantResidential Then
            Dim ares As clsAddressBookSearchProfileTenantResidential = Profile
            txtMonthlyRent.Text = String.Concat(ares.MonthlyRent, "")
            txtResSqFt.Text = String.Concat(abase.SqFt, "")
            txtRooms.Text = String.Concat(ares.Rooms, "")
            txtBeds.Text = String.Concat(ares.Bedrooms, "")
            txtBaths.Text = String.Concat(ares.Bathrooms, "")
        End If
    End Sub


End Class
