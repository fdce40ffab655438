' Edits a buyer's reverse-search profile by keeping a Profile object, either the commercial or the
' residential buyer subclass, in step with this control's grids, text boxes and investment-type
' dropdown. SetupForm fills the dropdown, applies the deal view and then resets to a fresh
' profile. The location and property-type grids hold chosen rows keyed by a HiddenUC column: the
' click handlers open frmChoose over a lookup query and write the choice back,
' FillAndGetProfileSearchObject turns each grid into a comma-separated UC list on the profile, and
' FillProfileSearch turns those lists back into grid rows. States, cities and neighborhoods must
' be picked in that order, and re-picking a level keeps the parents of the level below's current
' choices.
Option Explicit On
Imports FenriLio
Imports ZallaLix
Imports FenriLio.Enums
Imports TalneVio.Global


Partial Public Class CPReverseSearchBuyerDataControl
    Inherits CPReverseSearchDataControl

    ''' <summary>
    ''' SetupDealTypeView runs before ClearInfo, so DealTypeViewUC is already set when ClearInfo
    ''' picks the commercial or residential profile class; the form therefore ends up showing an
    ''' empty profile of the matching type.
    ''' </summary>
    Public Overrides Sub SetupForm(ByVal dealtypeuc As eABookProfileDealViewTypes)


        SetupDropdowns()

        SetupDealTypeView(dealtypeuc)

        ClearInfo()


    End Sub

    ''' <summary>
    ''' Switching views keeps the user's entries: the existing Profile is wrapped in the other
    ''' subclass, the screen values are copied into it, and the grids and fields are then reloaded
    ''' from it. A dealtypeuc other than commercial or residential changes no panels and no profile
    ''' type, and only updates DealTypeViewUC before the refresh.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As eABookProfileDealViewTypes)

        ' The TypeOf test skips the rebuild when Profile already has the wanted class, so calling
        ' this twice with the same view does not wrap the profile again.
        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then
            If TypeOf Profile Is clsAddressBookSearchProfileBuyerCommercial = False Then
                Profile = New clsAddressBookSearchProfileBuyerCommercial(Profile)
            End If

            gbCommercial.Visible = True
            gbCommercial2.Visible = True
            gbResidential.Visible = False
            frameStyleofHome.Visible = False
            ' Moves the property-types frame into the space left empty by the hidden Style of Home
            ' frame; the residential branch puts it back at 16.
            framePropertyTypes.Left = 116
        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then
            If TypeOf Profile Is clsAddressBookSearchProfileBuyerResidential = False Then
                Profile = New clsAddressBookSearchProfileBuyerResidential(Profile)
            End If

            gbCommercial.Visible = False
            gbCommercial2.Visible = False
            gbResidential.Visible = True
            frameStyleofHome.Visible = True
            framePropertyTypes.Left = 16
        End If

        ' Must be set before the refresh below, because every grid query in FillProfileSearch
        ' filters its profile counts by DealTypeViewUC.
        DealTypeViewUC = dealtypeuc

        ' Copies the current screen values into the (possibly converted) Profile first; without
        ' this, FillProfileSearch would overwrite the user's unsaved entries with whatever the
        ' profile held before.
        FillAndGetProfileSearchObject()
        FillProfileSearch()

    End Sub

    ''' <summary>
    ''' Shows the 1031 date and amount boxes only while the box is checked, and moves the check box
    ''' so its longer caption still fits.
    ''' </summary>
    Private Sub chkNeeds1031_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNeeds1031.CheckedChanged
        If chkNeeds1031.Checked Then
            chkNeeds1031.Text = "Needs 1031 By"
            txt1031Date.Visible = True
            lbl1031Amount.Visible = True
            txt1031Amount.Visible = True
            chkNeeds1031.Left = 10
        Else
            chkNeeds1031.Text = "Needs 1031"
            txt1031Date.Visible = False
            ' Clearing the date and amount when unchecked means FillAndGetProfileSearchObject
            ' writes empty values for them, not stale hidden ones.
            txt1031Date.BindableValue = txt1031Date.NullValue
            lbl1031Amount.Visible = False
            txt1031Amount.Visible = False
            txt1031Amount.Text = ""
            chkNeeds1031.Left = 144
        End If
    End Sub


    Private Sub cmdStylesOfHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStylesOfHome.Click
        Dim dt As DataTable
        Dim dtHaveDeals As DataTable
        Dim fChoose As frmChoose

        ' Unlike the other lookups, this query has no per-profile Num column, so the chooser lists
        ' home styles without usage counts.
        Dim sSQL As String = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display " & _
                            " FROM tblPropHouseType" & _
                            " ORDER BY PropHouseType"


        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        ' The chooser works on a copy of the grid's table; the grid only takes the new selection
        ' when the copy is assigned back below.
        dtHaveDeals = CType(Me.gexStylesOfHome.DataSource, DataTable).Copy
        fChoose = New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dt, dtHaveDeals, "HiddenUC", 0, "Styles of Home", False, False, "", "", False, False, False, "", False, "")
        Me.gexStylesOfHome.DataSource = dtHaveDeals
        Me.gexStylesOfHome.Refetch()

    End Sub

    Private Sub cmdPropertyTypes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPropertyTypes.Click
        Dim dt As DataTable
        Dim dtHaveDeals As DataTable
        Dim fChoose As frmChoose

        ' The TempCount subquery counts, for each classification, the buyer profiles of the
        ' current deal view whose comma list contains it. Both sides are wrapped in commas so
        ' whole values match: for a list "3,12", UC 12 searches ",12," in ",3,12," and is found,
        ' while UC 1 searches ",1," and is not. The LEFT OUTER JOIN keeps classifications used by
        ' no profile, with a null Num.
        Dim sSQL As String = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num" & _
                            " FROM tblPropertyClassification" & _
                            " LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblPropertyClassification" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY PropertyClassificationUC) TempCount" & _
                            " ON PropertyClassificationUC = TempCount.UC" & _
                            " WHERE PropertyClassTypeUC_FK " & IIf(Me.DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1" & _
                            " ORDER BY 2"


        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        dtHaveDeals = CType(Me.gexPropertyTypes.DataSource, DataTable).Copy
        fChoose = New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dt, dtHaveDeals, "HiddenUC", 0, "Property Types", False, False, "", "", False, False, False, "", True, "")
        Me.gexPropertyTypes.DataSource = dtHaveDeals
        Me.gexPropertyTypes.Refetch()
        gexPropertyTypes.AutoSizeColumns()

    End Sub

    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStates.Click
        Dim dt As DataTable
        Dim dtHaveDeals As DataTable
        Dim fChoose As frmChoose

        ' Same comma-wrapped CHARINDEX count as the property-type query, applied to each buyer
        ' profile's state list; every state is offered.
        Dim sSQL As String = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
                            " FROM tblState" & _
                            " LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblState" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY StateUC) TempCount" & _
                            " ON StateUC = TempCount.UC" & _
                            " ORDER BY 2"


        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        dtHaveDeals = CType(Me.gexStates.DataSource, DataTable).Copy
        fChoose = New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dt, dtHaveDeals, "HiddenUC", 0, "States", False, False, "", "", False, False, False, "", True, "")

        Dim sStateUCs As String
        Dim sCityUCs As String

        ' Both lists go through SafeUCList before being placed inside IN(...), so a list that is
        ' not plain comma-separated integers becomes -1.
        sStateUCs = SafeUCList(Functions.Data.GetCommaSeparatedStringFromDataTable(dtHaveDeals, "HiddenUC", False, "", False, ",", False))
        sCityUCs = SafeUCList(Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False))

        ' The state grid is rebuilt as the chosen states plus any state that still holds a
        ' currently chosen city, with the city condition added through AddToWhereOR. For example,
        ' choosing states 5 and 7 while city 12 of state 9 stays selected gives StateUC IN(5,7) OR
        ' CityUC IN(12), so states 5, 7 and 9 are shown.
        Dim sWhere As String = ""
        If sStateUCs <> "" Then
            sWhere = Functions.SQLFormat.AddToWhere(sWhere, "StateUC IN(" & sStateUCs & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If sCityUCs <> "" Then
            sWhere = Functions.SQLFormat.AddToWhereOR(sWhere, "CityUC IN(" & sCityUCs & ")")
        End If

        ' DISTINCT is needed because joining tblCity repeats each state once per city; the city
        ' join exists only so the CityUC condition can be tested.
        sSQL = "SELECT DISTINCT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
                            " FROM tblState" & _
                            " LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblState" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY StateUC) TempCount" & _
                            " ON StateUC = TempCount.UC" & _
                            " LEFT JOIN tblCity" & _
                            " ON tblState.StateUC=tblCity.StateUC_FK" & _
                            " WHERE " & IIf(sWhere = "", "StateUC=-1", sWhere) & _
                            " ORDER BY 2"

        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        ' The grid gets the re-queried table instead of the chooser's copy, so the kept parent
        ' states and their counts appear.
        Me.gexStates.DataSource = dt
        gexStates.Refetch()
        gexStates.AutoSizeColumns()

    End Sub


    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCities.Click
        Dim dt As DataTable
        Dim dtHaveDeals As DataTable
        Dim fChoose As frmChoose


        ' Cities are offered only within the states already in the grid; an empty state list stops
        ' here with a warning and changes nothing.
        Dim sStateUCs As String = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexStates.DataSource, DataTable), "HiddenUC", False, "", False, ",", False))
        If sStateUCs = "" Then
            TalneVio.Global.MsgBoxes.StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio")
            Exit Sub
        End If

        Dim sSQL As String = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num" & _
                            " FROM tblCity" & _
                            " LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblCity" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY CityUC) TempCount" & _
                            " ON CityUC = TempCount.UC" & _
                            " WHERE StateUC_FK IN(" & sStateUCs & ")" & _
                            " ORDER BY 2"


        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        dtHaveDeals = CType(Me.gexCities.DataSource, DataTable).Copy
        Dim sCityUCs As String
        Dim sNeighborhoodUCs As String
        fChoose = New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dt, dtHaveDeals, "HiddenUC", 0, "Cities", False, False, "", "", False, False, False, "", True, "")


        sCityUCs = SafeUCList(Functions.Data.GetCommaSeparatedStringFromDataTable(dtHaveDeals, "HiddenUC", False, "", False, ",", False))
        sNeighborhoodUCs = SafeUCList(Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexNeighborhoods.DataSource, DataTable), "HiddenUC", False, "", False, ",", False))

        ' Mirrors the state handler one level down: the chosen cities plus any city that still
        ' holds a selected neighborhood, with CityUC=-1 used when both lists are empty.
        Dim sWhere As String = ""
        If sCityUCs <> "" Then
            sWhere = Functions.SQLFormat.AddToWhere(sWhere, "CityUC IN(" & sCityUCs & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If sNeighborhoodUCs <> "" Then
            sWhere = Functions.SQLFormat.AddToWhereOR(sWhere, "NeighborhoodUC IN(" & sNeighborhoodUCs & ")")
        End If

        sSQL = "SELECT DISTINCT CityUC AS HiddenUC, City AS Display, TempCount.Num" & _
                            " FROM tblCity" & _
                            " LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblCity" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY CityUC) TempCount" & _
                            " ON CityUC = TempCount.UC" & _
                            " LEFT JOIN tblNeighborhood" & _
                            " ON tblCity.CityUC=tblNeighborhood.CityUC_FK" & _
                            " WHERE " & IIf(sWhere = "", "CityUC=-1", sWhere) & _
                            " ORDER BY 2"

        ' dtHaveDeals is reused here for the re-queried rows; DISTINCT removes the repeats caused
        ' by the tblNeighborhood join.
        dtHaveDeals = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        Me.gexCities.DataSource = dtHaveDeals
        gexCities.Refetch()
        gexCities.AutoSizeColumns()

    End Sub

    Private Sub cmdNeighborhoods_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNeighborhoods.Click
        Dim dt As DataTable
        Dim dtHaveDeals As DataTable
        Dim fChoose As frmChoose


        ' Neighborhoods are offered only within the cities already in the grid, and this level has
        ' no lower level to retain, so the chooser's result is assigned directly.
        Dim sCityUCs As String = SafeUCList(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False))
        If sCityUCs = "" Then
            TalneVio.Global.MsgBoxes.StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio")
            Exit Sub
        End If


        Dim sSQL As String = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num" & _
                            " FROM tblNeighborhood" & _
                            " LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblNeighborhood" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY NeighborhoodUC) TempCount" & _
                            " ON NeighborhoodUC = TempCount.UC" & _
                            " WHERE CityUC_FK IN(" & sCityUCs & ")" & _
                            " ORDER BY 2"


        dt = TalneVio.Global.Functions.Data.GetDataTable(sSQL, False)
        dtHaveDeals = CType(Me.gexNeighborhoods.DataSource, DataTable).Copy
        fChoose = New frmChoose()
        frmChoose.OpenChooseFormWithSearch(dt, dtHaveDeals, "HiddenUC", 0, "Neighborhoods", False, False, "", "", False, False, False, "", True, "")
        Me.gexNeighborhoods.DataSource = dtHaveDeals
        Me.gexNeighborhoods.Refetch()
        gexNeighborhoods.AutoSizeColumns()

    End Sub


    Private Sub SetupDropdowns()

        ' Value holds the lookup UC that FillAndGetProfileSearchObject stores as
        ' InvestmentTypeUC_FK and FillProfileSearch selects again.
        Functions.ComboBox.FillComboboxWithSql(Me.cmbInvestmentType, "SELECT LookupInvestmentTypeUC AS Value, LookupInvestmentTypeName AS Display " & " FROM tblLookupInvestmentType ORDER BY LookupInvestmentTypeName", True, False)

    End Sub

    ''' <summary>
    ''' Caps the numeric inputs: percentages (cash on cash, cap rate) at 100 and bed and bath counts
    ''' at 999.
    ''' </summary>
    Private Sub CPReverseSearchBuyerDataControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        txtCashOnCash.maxnum = 100
        txtBeds.maxnum = 999
        txtBaths.maxnum = 999
        txtCapRate.maxnum = 100
    End Sub


    ''' <summary>
    ''' The return value is set to Profile before the assignments below; because Profile is a class
    ''' instance, the caller receives the same object with all screen values already written into
    ''' it.
    ''' </summary>
    Public Overrides Function FillAndGetProfileSearchObject() As clsAddressBookSearchProfile

        FillAndGetProfileSearchObject = Profile

        Profile.ABookProfileNotes = Me.txtNotes.Text
        ' Each location and property-type grid becomes a comma-separated list of its HiddenUC
        ' values, the same format the CHARINDEX counts and FillProfileSearch read back.
        Profile.ABookProfileStates = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexStates.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileCities = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexNeighborhoods.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfilePropertyTypes = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexPropertyTypes.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

        ' The shared buyer fields are written through the base-type cast; CType throws
        ' InvalidCastException if Profile is not a clsAddressBookSearchProfileBuyerInvestorBase.
        With CType(Profile, clsAddressBookSearchProfileBuyerInvestorBase)
            ' CStr of a Boolean stores "True" or "False", which FillProfileSearch turns back into
            ' the check state through GetBooleanFromString.
            .Needs1031 = CStr(chkNeeds1031.Checked)
            .Needs1031ByDate = txt1031Date.Text
            ' Appending "" turns a Nothing value into an empty string, so an empty box is stored
            ' as "".
            .Needs1031Amount = txt1031Amount.Value & ""
            .Price = txtPrice.Value & ""
            .GRM = txtGRM.Value & ""
            .PricePerSqFt = txtPricePerSqFt.Value & ""
            .SqFt = txtSqFt.Value & ""
        End With

        ' Only the fields of the profile's actual subclass are written; fields for the other deal
        ' view are left as they are.
        If TypeOf Profile Is clsAddressBookSearchProfileBuyerCommercial Then
            With CType(Profile, clsAddressBookSearchProfileBuyerCommercial)
                .CapRate = txtCapRate.Value & ""
                .InvestmentTypeUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbInvestmentType)
                .Units = txtUnits.Value & ""
            End With
        ElseIf TypeOf Profile Is clsAddressBookSearchProfileBuyerResidential Then
            With CType(Profile, clsAddressBookSearchProfileBuyerResidential)
                .Bathrooms = txtBaths.Value & ""
                .Bedrooms = txtBeds.Value & ""
                .NumFamilies = txtNumFamilies.Value & ""
                .StylesOfHome = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(CType(Me.gexStylesOfHome.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
            End With
        End If


    End Function


    ''' <summary>
    ''' Replaces the profile with a new empty one whose class follows DealTypeViewUC; any value
    ''' other than commercial, including an unset one, gives a residential profile. The old profile
    ''' is disposed first, so callers must not keep using it.
    ''' </summary>
    Public Overrides Sub ClearInfo()
        If Not Profile Is Nothing Then
            Profile.Dispose()
            Profile = Nothing
        End If

        Select Case Me.DealTypeViewUC
            Case eABookProfileDealViewTypes.eCommercial
                Profile = New clsAddressBookSearchProfileBuyerCommercial
            Case Else
                Profile = New clsAddressBookSearchProfileBuyerResidential
        End Select
        ' Reloading the empty profile blanks every grid, because each empty list turns into a "=
        ' -1" filter.
        Me.FillProfileSearch()
    End Sub

    Public Overrides Sub FillProfileSearch()

        ' A missing profile is created through ClearInfo; the recursion ends because ClearInfo
        ' assigns Profile before it calls back here.
        If Profile Is Nothing Then
            ClearInfo()
        End If

        Me.txtNotes.Text = Profile.ABookProfileNotes & ""
        ' Rebuilds the state grid only from the profile's stored list. In Visual Basic a Nothing
        ' string equals "", so an unset list also takes the "= -1" branch, and a stored list that
        ' fails SafeUCList becomes IN (-1).
        Dim sSQL As String = "SELECT StateUC AS HiddenUC, Coalesce(StateCode, '') + '-' + Coalesce(State, '') AS Display, TempCount.Num" & _
                            " FROM tblState" & _
                            " LEFT OUTER JOIN (SELECT StateUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblState" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(StateUC AS varchar(50)) + ',', ',' + ABookProfileStates + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY StateUC) TempCount" & _
                            " ON StateUC = TempCount.UC" & _
                            " WHERE StateUC " & IIf(Profile.ABookProfileStates = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileStates) & ")") & _
                            " ORDER BY 2"
        Functions.GridEx.FillGridExWithSql(Me.gexStates, sSQL, False, True, True, False, True, False, False, False, False)
        Me.gexStates.AutoSizeColumns()


        ' Same rebuild for cities, with the per-profile counts of the current deal view beside
        ' each row.
        sSQL = "SELECT CityUC AS HiddenUC, City AS Display, TempCount.Num" & _
                            " FROM tblCity" & _
                            " LEFT OUTER JOIN (SELECT CityUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblCity" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(CityUC AS varchar(50)) + ',', ',' + ABookProfileCities + ',') > 0 " & _
                            " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY CityUC) TempCount" & _
                            " ON CityUC = TempCount.UC" & _
                            " WHERE CityUC " & IIf(Profile.ABookProfileCities = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileCities) & ")") & _
                            " ORDER BY 2"
        Functions.GridEx.FillGridExWithSql(Me.gexCities, sSQL, False, True, True, False, True, False, False, False, False)
        Me.gexCities.AutoSizeColumns()


        ' Same rebuild for neighborhoods.
        sSQL = "SELECT NeighborhoodUC AS HiddenUC, Neighborhood AS Display, TempCount.Num" & _
                           " FROM tblNeighborhood" & _
                           " LEFT OUTER JOIN (SELECT NeighborhoodUC AS UC, COUNT(*) AS Num" & _
                           " FROM tblNeighborhood" & _
                           " CROSS JOIN tblABookProfile" & _
                           " WHERE (CHARINDEX(',' + CAST(NeighborhoodUC AS varchar(50)) + ',', ',' + ABookProfileNeighborhoods + ',') > 0 " & _
                           " AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                           " GROUP BY NeighborhoodUC) TempCount" & _
                           " ON NeighborhoodUC = TempCount.UC" & _
                           " WHERE NeighborhoodUC " & IIf(Profile.ABookProfileNeighborhoods = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfileNeighborhoods) & ")") & _
                           " ORDER BY 2"
        Functions.GridEx.FillGridExWithSql(Me.gexNeighborhoods, sSQL, False, True, True, False, True, False, False, False, False)
        Me.gexNeighborhoods.AutoSizeColumns()


        ' Unlike cmdPropertyTypes_Click, this query has no class-type filter; the grid shows
        ' exactly the classifications stored in the profile.
        sSQL = "SELECT PropertyClassificationUC AS HiddenUC, PropertyClassificationType AS Display, TempCount.Num" & _
                            " FROM tblPropertyClassification" & _
                            " LEFT OUTER JOIN (SELECT PropertyClassificationUC AS UC, COUNT(*) AS Num" & _
                            " FROM tblPropertyClassification" & _
                            " CROSS JOIN tblABookProfile" & _
                            " WHERE (CHARINDEX(',' + CAST(PropertyClassificationUC AS varchar(50)) + ',', ',' + ABookProfilePropertyTypes + ',') > 0 AND ABookProfileClassTypeUC_FK = " & FenriLio.Enums.eABookProfileTypes.eBuyer & " AND ABookProfileDealViewTypeUC_FK = " & CStr(DealTypeViewUC) & ")" & _
                            " GROUP BY PropertyClassificationUC) TempCount" & _
                            " ON PropertyClassificationUC = TempCount.UC" & _
                            " WHERE PropertyClassificationUC " & IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & SafeUCList(Profile.ABookProfilePropertyTypes) & ")") & _
                            " ORDER BY 2"
        Functions.GridEx.FillGridExWithSql(Me.gexPropertyTypes, sSQL, False, True, True, False, True, False, False, False, False)
        Me.gexPropertyTypes.AutoSizeColumns()

        ' Appending "" to each value puts an empty string in the box when the profile field is
        ' Nothing.
        With CType(Profile, clsAddressBookSearchProfileBuyerInvestorBase)
            chkNeeds1031.Checked = Functions.Misc.GetBooleanFromString(.Needs1031)
            txt1031Date.Text = .Needs1031ByDate & ""
            txt1031Amount.Text = .Needs1031Amount & ""

            txtPrice.Text = .Price & ""
            txtGRM.Text = .GRM & ""
            txtPricePerSqFt.Text = .PricePerSqFt & ""
            txtSqFt.Text = .SqFt & ""
        End With

        ' Commercial profiles also restore the investment-type selection by its stored UC and the
        ' cash-on-cash value; residential profiles restore their room counts and the Style of Home
        ' grid.
        If TypeOf Profile Is clsAddressBookSearchProfileBuyerCommercial Then
            With CType(Profile, clsAddressBookSearchProfileBuyerCommercial)
                txtCapRate.Text = .CapRate & ""
                Functions.ComboBox.SetComboSelectionValue(Me.cmbInvestmentType, .InvestmentTypeUC_FK & "")
                txtCashOnCash.Text = .CashOnCash & ""
                txtUnits.Text = .Units & ""
            End With
        ElseIf TypeOf Profile Is clsAddressBookSearchProfileBuyerResidential Then
            With CType(Profile, clsAddressBookSearchProfileBuyerResidential)
                txtBeds.Text = .Bedrooms & ""
                txtBaths.Text = .Bathrooms & ""
                txtNumFamilies.Text = .NumFamilies & ""


                sSQL = "SELECT PropHouseTypeUC AS HiddenUC, PropHouseType AS Display" & _
                " FROM tblPropHouseType" & _
                " WHERE PropHouseTypeUC " & IIf(.StylesOfHome = "", "= -1", " IN (" & SafeUCList(.StylesOfHome) & ")") & _
                " ORDER BY PropHouseType"
                Functions.GridEx.FillGridExWithSql(Me.gexStylesOfHome, sSQL, False, True, True, False, True, False, False, False, False)

            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns the list unchanged when it is empty or consists only of comma-separated integers,
    ''' optionally negative and with spaces around them; anything else gives "-1". For example "3,
    ''' 12" is returned as is, while "3;12" gives "-1". Callers test for "" themselves, because an
    ''' empty list inside IN () would not be valid SQL.
    ''' </summary>
    Private Function SafeUCList(ByVal sList As String) As String
        If sList = "" OrElse System.Text.RegularExpressions.Regex.IsMatch(sList, "^\s*-?\d+\s*(,\s*-?\d+\s*)*$") Then
            Return sList
        End If
        Return "-1"
    End Function


End Class
