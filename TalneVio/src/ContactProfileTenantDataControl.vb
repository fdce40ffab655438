' Shows and edits a tenant search profile held in an address-book profile collection. The shared
' fields are notes, availability dates and the chosen states, cities, neighborhoods and property
' types, and either a commercial or a residential group completes the form. FillProfileForm stores
' the form, the collection and the index, and FillProfile then converts the profile to a tenant
' class if needed and loads it into the controls. FillProfileObject copies the controls back into
' the same object, and SetupDealTypeView swaps the profile between the commercial and residential
' classes. The list buttons keep states, cities and neighborhoods linked, and edits to the wired
' controls raise ChangedItems.
#Region " Imports "
Imports FenriLio.Global
Imports FenriLio.Enums
Imports ZallaLix
Imports ZallaLix.GeneralData
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Math
#End Region

''' <summary>
''' Every method here works on Profile, ProfileCollection and ProfileIndex, which FillProfileForm
''' sets, so it must be called before the view, save or list-button methods are used.
''' </summary>
Public Class ContactProfileTenantDataControl

#Region " Declarations "

    ''' <summary>
    ''' Raised with this control as sender and no event arguments when one of the controls wired in
    ''' LoadChangeEventHandlers reports a change, so a host can tell the profile was edited without
    ''' knowing which field moved.
    ''' </summary>
    Public Event ChangedItems(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Set once the change handlers are attached. FillProfile runs on every load and again after
    ''' each deal-type switch, and without this guard each run would add another copy of every
    ''' handler, so one edit would raise ChangedItems several times.
    ''' </summary>
    Private mbChangeHandlersLoaded As Boolean

#End Region

#Region " Properties "

#End Region

#Region " Methods "
    ''' <summary>
    ''' Keeps the form, the collection and the index so that later conversions can write the
    ''' replacement profile back into the same collection slot. FillProfile already calls
    ''' LoadChangeEventHandlers at its end, so the call after it returns at once.
    ''' </summary>
    Public Overrides Sub FillProfileForm(ByVal contactform As ContactForm, ByVal profilecollection As clsAddressBookProfileCollection, ByVal profileindex As Integer)
        Me.ContactForm = contactform
        Me.ProfileCollection = profilecollection
        Me.ProfileIndex = profileindex
        Profile = profilecollection.Item(profileindex)

        FillProfile()

        LoadChangeEventHandlers()
    End Sub

    ''' <summary>
    ''' Brings the profile into a tenant class and pushes its values into the controls. On the first
    ''' run the controls are filled before any handlers are attached, so loading does not count as a
    ''' user change. On later runs the handlers are already in place.
    ''' </summary>
    Private Sub FillProfile()
        Dim comprofile As clsAddressBookProfileTenantCommercial
        Dim resprofile As clsAddressBookProfileTenantResidential
        Dim tenantprofile As clsAddressBookProfileTenantBase
        Dim sSQL As String

        ' A profile that is neither tenant class is converted and written back into its collection
        ' slot. This keeps the collection and this control pointing at the same object, which
        ' FillProfileObject later updates in place.
        If Not (TypeOf Profile Is clsAddressBookProfileTenantCommercial) And Not (TypeOf Profile Is clsAddressBookProfileTenantResidential) Then
            Profile = ConvertProfile(Profile, eABookProfileTypes.eTenant)
            ProfileCollection.Item(ProfileIndex) = Profile
        End If

        'Setup controls
        SetupDropdowns()

        'Fill controls
        txtNotes.Text = Profile.ABookProfileNotes & ""

        ' Each selection is stored on the profile as a comma-separated key list, such as 4,9,
        ' which is spliced into IN (...) to fetch the display text. An empty list would give IN
        ' (), so = -1 is used instead. The grid is then still bound to a DataTable with HiddenUC
        ' and Display columns, which FillProfileObject and the list buttons later cast and read.
        sSQL = "SELECT StateUC as HiddenUC, " &
            "Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display " &
            "FROM tblState " &
            "WHERE StateUC " & IIf(Profile.ABookProfileStates = "", "= -1", " IN (" & Profile.ABookProfileStates & ")") & " " &
            "ORDER BY StateCode"

        ' The grid is bound straight to the query result, so its DataSource table is the working
        ' selection until the next fill or chooser run.
        Functions.GridEx.FillGridExWithSql(gexStates, sSQL, False, True, True, False, True, False, False, False, False)

        ' Cities and neighborhoods are fetched here only by their own saved keys. Their link to
        ' the chosen states or cities is kept by the list buttons, not by these queries.
        sSQL = "SELECT CityUC as HiddenUC, " &
            "City as Display " &
            "FROM tblCity " &
            "WHERE CityUC " & IIf(Profile.ABookProfileCities = "", "= -1", " IN (" & Profile.ABookProfileCities & ")") & " " &
            "ORDER BY City"

        Functions.GridEx.FillGridExWithSql(gexCities, sSQL, False, True, True, False, True, False, False, False, False)

        sSQL = "SELECT NeighborhoodUC as HiddenUC, " &
            "Neighborhood as Display " &
            "FROM tblNeighborhood " &
            "WHERE NeighborhoodUC " & IIf(Profile.ABookProfileNeighborhoods = "", "= -1", " IN (" & Profile.ABookProfileNeighborhoods & ")") & " " &
            "ORDER BY Neighborhood"

        Functions.GridEx.FillGridExWithSql(gexNeighborhoods, sSQL, False, True, True, False, True, False, False, False, False)

        ' Property types are loaded by saved key whatever the deal type is. The commercial or
        ' residential filter applies only when the chooser is opened in cmdPropertyTypes_Click.
        sSQL = "SELECT PropertyClassificationUC as HiddenUC, " &
                "PropertyClassificationType as Display " &
                "FROM tblPropertyClassification " &
                "WHERE PropertyClassificationUC " & IIf(Profile.ABookProfilePropertyTypes = "", "= -1", "IN (" & Profile.ABookProfilePropertyTypes & ")") & " " &
                "ORDER BY PropertyClassificationType"

        Functions.GridEx.FillGridExWithSql(gexPropertyTypes, sSQL, False, True, True, False, True, False, False, False, False)

        ' Both tenant classes pass through the shared base type, which carries the availability
        ' dates and square-footage fields. Appending an empty string gives the Text property a
        ' string even when a value is Nothing.
        tenantprofile = Profile

        txtAvailabilityDateFrom.Text = tenantprofile.AvailabilityDateFrom & ""
        txtAvailabilityDateTo.Text = tenantprofile.AvailabilityDateTo & ""

        ' Only the group that matches the profile's class is filled. The other group's boxes keep
        ' what they held before, and FillProfileObject likewise reads only the matching group.
        If TypeOf Profile Is clsAddressBookProfileTenantCommercial Then
            comprofile = Profile
            txtComSqFtFrom.Text = tenantprofile.SqFtFrom & ""
            txtComSqFtTo.Text = tenantprofile.SqFtTo & ""

            txtNetRentPerSqFtFrom.Text = comprofile.NetRentPerSqFtFrom & ""
            txtNetRentPerSqFtTo.Text = comprofile.NetRentPerSqFtTo & ""
            txtGrossRentPerSqFtFrom.Text = comprofile.GrossRentPerSqFtFrom & ""
            txtGrossRentPerSqFtTo.Text = comprofile.GrossRentPerSqFtTo & ""

            txtFrontageFrom.Text = comprofile.FrontageFrom & ""
            txtFrontageTo.Text = comprofile.FrontageTo & ""

            ' SetupDropdowns ran earlier in this method, so the combo already holds its items when
            ' the saved class-type key is selected.
            Functions.ComboBox.SetComboSelectionValue(cmbClassType, comprofile.SpaceClassTypeUC_FK & "")

            txtMinCeilingHeight.Text = comprofile.MinCeilingHeight & ""

            ' Industries exist only on commercial profiles and use the same key-list and = -1
            ' pattern as the shared lists above.
            sSQL = "SELECT LookupTenantIndustryUC as HiddenUC, " &
                "LookupTenantIndustryName as Display " &
                "FROM tblLookupTenantIndustry " &
                "WHERE LookupTenantIndustryUC " & IIf(comprofile.Industries = "", "= -1", " IN (" & comprofile.Industries & ")") & " " &
                "ORDER BY LookupTenantIndustryName"

            Functions.GridEx.FillGridExWithSql(gexIndustries, sSQL, False, True, True, False, True, False, False, False, False)
        ElseIf TypeOf Profile Is clsAddressBookProfileTenantResidential Then
            ' Residential profiles fill rent, area and room counts. There is no frontage, ceiling,
            ' class-type or industry data for this class.
            resprofile = Profile
            txtMonthlyRentFrom.Text = resprofile.MonthlyRentFrom & ""
            txtMonthlyRentTo.Text = resprofile.MonthlyRentTo & ""
            txtResSqFtFrom.Text = resprofile.SqFtFrom & ""
            txtResSqFtTo.Text = resprofile.SqFtTo & ""

            txtRoomsFrom.Text = resprofile.RoomsFrom & ""
            txtRoomsTo.Text = resprofile.RoomsTo & ""
            txtBedsFrom.Text = resprofile.BedroomsFrom & ""
            txtBedsTo.Text = resprofile.BedroomsTo & ""
            txtBathsFrom.Text = resprofile.BathroomsFrom & ""
            txtBathsTo.Text = resprofile.BathroomsTo & ""
        End If

        LoadChangeEventHandlers()
    End Sub

    ''' <summary>
    ''' Copies the control values back into Profile in place, the reverse of FillProfile. Numeric
    ''' fields are read from each box's Value rather than its Text, while the availability dates are
    ''' taken as text. Nothing here writes to the database; the caller decides when this runs.
    ''' </summary>
    Public Overrides Sub FillProfileObject()
        Dim comprofile As clsAddressBookProfileTenantCommercial
        Dim resprofile As clsAddressBookProfileTenantResidential
        Dim tenantprofile As clsAddressBookProfileTenantBase

        'Set Profile notes
        Profile.ABookProfileNotes = txtNotes.Text

        'Fill Profile Object Values
        Profile.ABookProfileStates = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexStates.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        ' As with states just above, each grid's bound table is flattened into a key list from its
        ' HiddenUC column with a "," separator. This is the form FillProfile splices into IN
        ' (...), so rows with keys 3 and 8 round-trip as a list like 3,8.
        Profile.ABookProfileCities = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfileNeighborhoods = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexNeighborhoods.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Profile.ABookProfilePropertyTypes = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexPropertyTypes.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        ' This assignment through the base type relies on Profile already being a tenant class,
        ' which FillProfile ensures before any save.
        tenantprofile = Profile
        tenantprofile.AvailabilityDateFrom = txtAvailabilityDateFrom.Text
        tenantprofile.AvailabilityDateTo = txtAvailabilityDateTo.Text

        If TypeOf Profile Is clsAddressBookProfileTenantCommercial Then
            comprofile = Profile
            ' Commercial square footage is saved from the commercial boxes. The residential boxes
            ' of the same name are read only in the other branch.
            comprofile.SqFtFrom = txtComSqFtFrom.Value
            comprofile.SqFtTo = txtComSqFtTo.Value
            comprofile.NetRentPerSqFtFrom = txtNetRentPerSqFtFrom.Value
            comprofile.NetRentPerSqFtTo = txtNetRentPerSqFtTo.Value
            comprofile.GrossRentPerSqFtFrom = txtGrossRentPerSqFtFrom.Value
            comprofile.GrossRentPerSqFtTo = txtGrossRentPerSqFtTo.Value
            comprofile.FrontageFrom = txtFrontageFrom.Value
            comprofile.FrontageTo = txtFrontageTo.Value
            ' The class type is taken from the combo's selected value, which is the
            ' LookupTenantSpaceClassTypeUC column loaded by SetupDropdowns.
            comprofile.SpaceClassTypeUC_FK = Functions.ComboBox.GetComboSelectionValue(cmbClassType)
            comprofile.MinCeilingHeight = txtMinCeilingHeight.Value
            comprofile.Industries = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexIndustries.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        ElseIf TypeOf Profile Is clsAddressBookProfileTenantResidential Then
            resprofile = Profile
            resprofile.SqFtFrom = txtResSqFtFrom.Value
            resprofile.SqFtTo = txtResSqFtTo.Value
            resprofile.MonthlyRentFrom = txtMonthlyRentFrom.Value
            resprofile.MonthlyRentTo = txtMonthlyRentTo.Value
            resprofile.BathroomsFrom = txtBathsFrom.Value
            resprofile.BathroomsTo = txtBathsTo.Value
            resprofile.BedroomsFrom = txtBedsFrom.Value
            resprofile.BedroomsTo = txtBedsTo.Value
            resprofile.RoomsFrom = txtRoomsFrom.Value
            resprofile.RoomsTo = txtRoomsTo.Value
        End If
    End Sub

    ''' <summary>
    ''' Switches between the commercial and residential layouts. When the profile is the other
    ''' tenant class, a new object of the wanted class is built from it and stored in the collection
    ''' slot, and FillProfile reloads the controls from it. A deal type other than these two changes
    ''' neither layout nor profile, but it is still stored in DealTypeViewUC.
    ''' </summary>
    Public Overrides Sub SetupDealTypeView(ByVal dealtypeuc As FenriLio.Enums.eABookProfileDealViewTypes)
        'Hide/Show Controls
        If dealtypeuc = eABookProfileDealViewTypes.eCommercial Then
            ' With no profile nothing is converted, and only the visibility changes below apply.
            If Not Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileTenantCommercial Then
                ' The new object is built from the old one before the old one is disposed, because
                ' the constructor reads it.
                Profile = New clsAddressBookProfileTenantCommercial(Profile)
                ' The collection slot still holds the old object here, so it is the old profile
                ' that gets disposed, not the new one.
                ProfileCollection.Item(ProfileIndex).Dispose()
                ProfileCollection.Item(ProfileIndex) = Profile

                FillProfile()
            End If
            gbCommercial.Visible = True
            gbResidential.Visible = False
            frameIndustries.Visible = True
            ' While the industries frame is visible, the property types frame sits at Left 16. The
            ' residential branch hides industries and moves it to 116.
            framePropertyTypes.Left = 16
        ElseIf dealtypeuc = eABookProfileDealViewTypes.eResidential Then
            If Not Profile Is Nothing And Not TypeOf Profile Is clsAddressBookProfileTenantResidential Then
                Profile = New clsAddressBookProfileTenantResidential(Profile)
                ProfileCollection.Item(ProfileIndex).Dispose()
                ProfileCollection.Item(ProfileIndex) = Profile

                FillProfile()
            End If
            gbCommercial.Visible = False
            gbResidential.Visible = True
            frameIndustries.Visible = False
            framePropertyTypes.Left = 116
        End If

        ' Stored after any conversion. cmdPropertyTypes_Click reads it to choose which property
        ' classifications to offer.
        DealTypeViewUC = dealtypeuc
    End Sub

    ''' <summary>
    ''' Passes the form, the current profile and this control to the calculator form. This button is
    ''' not wired to Changed_Items.
    ''' </summary>
    Private Sub cmdCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalc.Click
        CPTenantComCalcForm.OpenForm(ContactForm, Profile, Me)
    End Sub

    ''' <summary>
    ''' Offers property classifications filtered by the current deal view. The commercial view lists
    ''' rows whose PropertyClassTypeUC_FK is not 1, and any other view lists the rows where it
    ''' equals 1.
    ''' </summary>
    Private Sub cmdPropertyTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropertyTypes.Click
        Dim sSQL As String
        Dim dt As DataTable
        Dim dtChosen As DataTable

        sSQL = "SELECT PropertyClassificationUC as HiddenUC, " &
            "PropertyClassificationType as Display " &
            "FROM tblPropertyClassification " &
            "WHERE PropertyClassTypeUC_FK " & IIf(DealTypeViewUC = eABookProfileDealViewTypes.eCommercial, "<>", "=") & "1 " &
            "ORDER BY PropertyClassificationType"

        dt = Functions.Data.GetDataTable(sSQL, False)

        ' The chooser works on a copy of the bound table. That copy, in whatever state the chooser
        ' leaves it, becomes the grid's new source.
        dtChosen = CType(gexPropertyTypes.DataSource, DataTable).Copy

        Dim frm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtChosen, "HiddenUC", 0, "Property Types", False, False, "", "", False, False, False, "", False, "")
        gexPropertyTypes.DataSource = dtChosen
        gexPropertyTypes.Refetch()
    End Sub

    ''' <summary>
    ''' Lets the user pick states, then rebuilds the states grid so that it also holds every state
    ''' that owns a currently chosen city. Removing a state while one of its cities stays chosen
    ''' therefore has no visible effect until that city is removed.
    ''' </summary>
    Private Sub cmdStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStates.Click
        Dim sSQL As String
        Dim dt As DataTable
        Dim dtChosen As DataTable

        sSQL = "SELECT StateUC as HiddenUC, " &
            "Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display " &
            "FROM tblState " &
            "ORDER BY StateCode"

        dt = Functions.Data.GetDataTable(sSQL, False)

        dtChosen = CType(gexStates.DataSource, DataTable).Copy

        Dim frm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtChosen, "HiddenUC", 0, "States", False, False, "", "", False, False, False, "", False, "")

        ' The new state keys and the current city keys are combined with OR. For example, states 5
        ' and city 12 give a filter like StateUC IN(5) OR CityUC IN(12), so city 12's own state
        ' comes back even if it was not picked.
        Dim sStateIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(dtChosen, "HiddenUC", False, "", False, ",", False)
        Dim sCityIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Dim swhere As String = ""
        If sStateIDs <> "" Then
            swhere = Functions.SQLFormat.AddToWhere(swhere, "StateUC IN(" & sStateIDs & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If sCityIDs <> "" Then
            swhere = Functions.SQLFormat.AddToWhereOR(swhere, "CityUC IN(" & sCityIDs & ")")
        End If

        ' The LEFT JOIN keeps chosen states that have no cities, and DISTINCT folds the
        ' one-row-per-city join back to one row per state. When both lists are empty, StateUC=-1
        ' is used as the filter, so the grid still gets a table with the usual columns.
        dtChosen = Functions.Data.GetDataTable("SELECT DISTINCT StateUC as HiddenUC, " &
                "Coalesce(StateCode, '') + '-' + Coalesce(State, '') as Display " &
                "FROM tblState LEFT JOIN tblCity ON tblState.StateUC=tblCity.StateUC_FK " &
                "WHERE " & IIf(swhere = "", "StateUC=-1", swhere) & " " &
                "ORDER BY Coalesce(StateCode, '') + '-' + Coalesce(State, '')", False)

        gexStates.DataSource = dtChosen
        gexStates.Refetch()
    End Sub

    ''' <summary>
    ''' Lets the user pick cities within the chosen states, then rebuilds the cities grid so that it
    ''' also keeps every city owning a chosen neighborhood. This mirrors cmdStates_Click one level
    ''' down.
    ''' </summary>
    Private Sub cmdCities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCities.Click
        Dim sSQL As String
        Dim dt As DataTable
        Dim dtChosen As DataTable
        Dim sStateIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexStates.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

        ' Without chosen states the IN() below would be empty, so the user is warned and the
        ' selection stays as it was. ChangedItems is still raised, because Changed_Items is also
        ' attached to this button's Click event.
        If sStateIDs = "" Then
            MsgBoxes.StandardWarning("You must choose States, before you are able to choose Cities!", "TalneVio")
            Exit Sub
        End If

        sSQL = "SELECT CityUC as HiddenUC, " &
            "City as Display " &
            "FROM tblCity " &
            "WHERE StateUC_FK IN(" & sStateIDs & ") " &
            "ORDER BY City"

        dt = Functions.Data.GetDataTable(sSQL, False)

        dtChosen = CType(gexCities.DataSource, DataTable).Copy

        Dim frm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtChosen, "HiddenUC", 0, "Cities", False, False, "", "", False, False, False, "", False, "")

        Dim sCityIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(dtChosen, "HiddenUC", False, "", False, ",", False)
        Dim sNeighborhoodIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexNeighborhoods.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)
        Dim swhere As String = ""
        If sCityIDs <> "" Then
            swhere = Functions.SQLFormat.AddToWhere(swhere, "CityUC IN(" & sCityIDs & ")", Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If
        If sNeighborhoodIDs <> "" Then
            swhere = Functions.SQLFormat.AddToWhereOR(swhere, "NeighborhoodUC IN(" & sNeighborhoodIDs & ")")
        End If

        ' The join to tblNeighborhood lets the chosen neighborhood keys pull their cities back in,
        ' and DISTINCT removes the repeats. An empty filter falls back to CityUC=-1, as with
        ' states.
        dtChosen = Functions.Data.GetDataTable("SELECT DISTINCT CityUC as HiddenUC, " &
                "City as Display " &
                "FROM tblCity LEFT JOIN tblNeighborhood ON tblCity.CityUC=tblNeighborhood.CityUC_FK " &
                "WHERE " & IIf(swhere = "", "CityUC=-1", swhere) & " " &
                "ORDER BY City", False)

        gexCities.DataSource = dtChosen
        gexCities.Refetch()
    End Sub

    ''' <summary>
    ''' Lets the user pick neighborhoods of the chosen cities. The chosen table is bound as it is,
    ''' with no rebuild, because there is no lower level to reconcile.
    ''' </summary>
    Private Sub cmdNeighborhoods_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNeighborhoods.Click
        Dim sSQL As String
        Dim dt As DataTable
        Dim dtChosen As DataTable
        Dim sCityIDs As String = Functions.Data.GetCommaSeparatedStringFromDataTable(CType(gexCities.DataSource, DataTable), "HiddenUC", False, "", False, ",", False)

        ' The neighborhood list is limited to the chosen cities, so at least one city must be
        ' chosen first.
        If sCityIDs = "" Then
            MsgBoxes.StandardWarning("You must choose Cities, before you are able to choose Neighborhoods!", "TalneVio")
            Exit Sub
        End If

        sSQL = "SELECT NeighborhoodUC as HiddenUC, " &
            "Neighborhood as Display " &
            "FROM tblNeighborhood " &
            "WHERE CityUC_FK IN(" & sCityIDs & ") " &
            "ORDER BY Neighborhood"

        dt = Functions.Data.GetDataTable(sSQL, False)

        dtChosen = CType(gexNeighborhoods.DataSource, DataTable).Copy

        Dim frm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtChosen, "HiddenUC", 0, "Neighborhoods", False, False, "", "", False, False, False, "", False, "")

        gexNeighborhoods.DataSource = dtChosen
        gexNeighborhoods.Refetch()
    End Sub

    ''' <summary>
    ''' The combo is repopulated with Value and Display columns each time FillProfile runs, before
    ''' the saved class type is selected.
    ''' </summary>
    Private Sub SetupDropdowns()
        'Fill ComboBoxes
        Functions.ComboBox.FillComboboxWithSql(cmbClassType, "SELECT LookupTenantSpaceClassTypeUC AS Value, " &
            "LookupTenantSpaceClassTypeName AS Display " &
            "FROM tblLookupTenantSpaceClassType " &
            "ORDER BY LookupTenantSpaceClassTypeName", True, False)
    End Sub

    ''' <summary>
    ''' Routes change notifications from the value boxes, the class-type combo, the notes box and
    ''' the five list buttons to Changed_Items. The buttons are wired by Click, so a click counts as
    ''' a change even when the chooser returns the same selection or the warning stops it.
    ''' </summary>
    Private Sub LoadChangeEventHandlers()
        If mbChangeHandlersLoaded Then Exit Sub
        mbChangeHandlersLoaded = True
        AddHandler txtAvailabilityDateFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtAvailabilityDateTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtComSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtComSqFtTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtNetRentPerSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtNetRentPerSqFtTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtGrossRentPerSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtGrossRentPerSqFtTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtFrontageFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtFrontageTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtMinCeilingHeight.ValueChanged, AddressOf Changed_Items
        AddHandler cmbClassType.SelectedIndexChanged, AddressOf Changed_Items
        AddHandler txtMonthlyRentFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtMonthlyRentTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtResSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtResSqFtTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtBedsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtBedsTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtBathsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtBathsTo.ValueChanged, AddressOf Changed_Items
        AddHandler txtRoomsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler txtRoomsTo.ValueChanged, AddressOf Changed_Items

        AddHandler txtNotes.TextChanged, AddressOf Changed_Items

        AddHandler cmdStates.Click, AddressOf Changed_Items
        AddHandler cmdCities.Click, AddressOf Changed_Items
        AddHandler cmdNeighborhoods.Click, AddressOf Changed_Items
        AddHandler cmdPropertyTypes.Click, AddressOf Changed_Items
        AddHandler cmdIndustries.Click, AddressOf Changed_Items
    End Sub

    ''' <summary>
    ''' One handler is shared by every wired control. The original sender and arguments are dropped,
    ''' and the event is raised with this control as sender and Nothing as arguments.
    ''' </summary>
    Private Sub Changed_Items(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub
#End Region

#Region "Events"

    ''' <summary>
    ''' Offers every industry with no filter, unlike the property types list. FillProfileObject
    ''' stores the result only for commercial profiles.
    ''' </summary>
    Private Sub cmdIndustries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndustries.Click
        Dim sSQL As String
        Dim dt As DataTable
        Dim dtChosen As DataTable

        sSQL = "SELECT LookupTenantIndustryUC as HiddenUC, " &
            "LookupTenantIndustryName as Display " &
            "FROM tblLookupTenantIndustry " &
            "ORDER BY LookupTenantIndustryName"

        dt = Functions.Data.GetDataTable(sSQL, False)

        dtChosen = CType(gexIndustries.DataSource, DataTable).Copy

        Dim frm As New frmChoose
        frmChoose.OpenChooseFormWithSearch(dt, dtChosen, "HiddenUC", 0, "Industries", False, False, "", "", False, False, False, "", False, "")
        gexIndustries.DataSource = dtChosen
        gexIndustries.Refetch()
    End Sub

    ''' <summary>
    ''' Each From/To pair has two Validating handlers: the From box calls the range From check and
    ''' the To box the range To check, both with the same two values and a label. Setting Cancel
    ''' keeps focus in the box until the pair passes.
    ''' </summary>
    Private Sub txtNetRentPerSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNetRentPerSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtNetRentPerSqFtFrom.Value, txtNetRentPerSqFtTo.Value, "Net Rent Per Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtNetRentPerSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNetRentPerSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtNetRentPerSqFtFrom.Value, txtNetRentPerSqFtTo.Value, "Net Rent Per Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtGrossRentPerSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGrossRentPerSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtGrossRentPerSqFtFrom.Value, txtGrossRentPerSqFtTo.Value, "Gross Rent Per Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtGrossRentPerSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGrossRentPerSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtGrossRentPerSqFtFrom.Value, txtGrossRentPerSqFtTo.Value, "Gross Rent Per Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtComSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtComSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtComSqFtFrom.Value, txtComSqFtTo.Value, "Sq Ft") Then
            ' The commercial and residential square-footage pairs share the "Sq Ft" label, since
            ' only one group is visible at a time.
            e.Cancel = True
        End If
    End Sub

    Private Sub txtComSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtComSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtComSqFtFrom.Value, txtComSqFtTo.Value, "Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtFrontageFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFrontageFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtFrontageFrom.Value, txtFrontageTo.Value, "Frontage") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtFrontageTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFrontageTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtFrontageFrom.Value, txtFrontageTo.Value, "Frontage") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMonthlyRentFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMonthlyRentFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtMonthlyRentFrom.Value, txtMonthlyRentTo.Value, "Monthly Rent") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMonthlyRentTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMonthlyRentTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtMonthlyRentFrom.Value, txtMonthlyRentTo.Value, "Monthly Rent") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtResSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtResSqFtFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtResSqFtFrom.Value, txtResSqFtTo.Value, "Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtResSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtResSqFtTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtResSqFtFrom.Value, txtResSqFtTo.Value, "Sq Ft") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtRoomsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRoomsFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtRoomsFrom.Value, txtRoomsTo.Value, "Rooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtRoomsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRoomsTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtRoomsFrom.Value, txtRoomsTo.Value, "Rooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtBedsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBedsFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtBedsFrom.Value, txtBedsTo.Value, "Bedrooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtBedsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBedsTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtBedsFrom.Value, txtBedsTo.Value, "Bedrooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtBathsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBathsFrom.Validating
        If Not MsgBoxes.IsValidNumericRangeFrom(txtBathsFrom.Value, txtBathsTo.Value, "Bathrooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtBathsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBathsTo.Validating
        If Not MsgBoxes.IsValidNumericRangeTo(txtBathsFrom.Value, txtBathsTo.Value, "Bathrooms") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtAvailabilityDateFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAvailabilityDateFrom.Validating
        ' The availability dates are checked as text, not through Value, in the same way they are
        ' loaded and saved.
        If Not MsgBoxes.IsValidDateRangeFrom(txtAvailabilityDateFrom.Text, txtAvailabilityDateTo.Text, "Availability Date") Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txtAvailabilityDateTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAvailabilityDateTo.Validating
        If Not MsgBoxes.IsValidDateRangeTo(txtAvailabilityDateFrom.Text, txtAvailabilityDateTo.Text, "Availability Date") Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Sets maxnum to 999 on the residential bedroom, bathroom and room boxes only. The other
    ''' numeric boxes keep their own limits.
    ''' </summary>
    Private Sub ContactProfileTenantDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBedsFrom.maxnum = 999
        txtBedsTo.maxnum = 999
        txtBathsFrom.maxnum = 999
        txtBathsTo.maxnum = 999
        txtRoomsFrom.maxnum = 999
        txtRoomsTo.maxnum = 999
    End Sub
#End Region

End Class
