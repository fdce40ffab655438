''' <summary>
''' Shows one property's details on top of TalneVio.DataControl. When a data source arrives, it
''' binds text boxes to property columns of the usp_GetPropertyList_ByClassification member and then
''' turns editing off. OnAllowEditChanged maps AllowEdit onto each input box's ReadOnly flag.
''' LoadBasicPropInfoDisplay folds the location, size and count fields into two slash-separated
''' summary boxes. On Load, OnRefreshLists rebuilds both summaries and reapplies the read-only
''' state, and then the Divisions feature flag decides whether the owning-entity row is shown and
''' where the rows below it sit.
''' </summary>
Public Class PropertyDataControl
    Inherits TalneVio.DataControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub OnDataSourceChanged()
        ' Each binding ties a box's Text property to a path of the form member.column, so these
        ' names must match the columns the data source returns under
        ' usp_GetPropertyList_ByClassification.
        AddBinding(txtPropertyUC, "Text", "usp_GetPropertyList_ByClassification.PropertyUC")
        AddBinding(txtPropertyClassification, "Text", "usp_GetPropertyList_ByClassification.PropertyClassificationType")
        AddBinding(txtFileAsName, "Text", "usp_GetPropertyList_ByClassification.PropertyFileAsName")
        AddBinding(txtStreetName, "Text", "usp_GetPropertyList_ByClassification.PropertyStreetName")
        AddBinding(txtStreetNumber, "Text", "usp_GetPropertyList_ByClassification.PropertyStreetNumber")
        AddBinding(txtState, "Text", "usp_GetPropertyList_ByClassification.PropertyState")
        AddBinding(txtCity, "Text", "usp_GetPropertyList_ByClassification.PropertyCity")
        AddBinding(txtZip, "Text", "usp_GetPropertyList_ByClassification.PropertyZip")
        AddBinding(txtUnitNumber, "Text", "usp_GetPropertyList_ByClassification.PropertyUnitNumber")
        AddBinding(txtLocation, "Text", "usp_GetPropertyList_ByClassification.PropertyLocation")
        AddBinding(txtNeighborhood, "Text", "usp_GetPropertyList_ByClassification.Neighborhood")
        AddBinding(txtDescriptionSum, "Text", "usp_GetPropertyList_ByClassification.PropertyDescription")
        AddBinding(txtOwningEntity, "Text", "usp_GetPropertyList_ByClassification.PropertyOwningEntityName")
        AddBinding(txtMainContact, "Text", "usp_GetPropertyList_ByClassification.MainContact")
        AddBinding(txtDateEntered, "Text", "usp_GetPropertyList_ByClassification.PropertyDateTimeEntered")

        ' Editing is switched off only after all bindings exist, so each new data source starts
        ' with AllowEdit set to False.
        AllowEdit = False
    End Sub

    ''' <summary>
    ''' Each listed box gets ReadOnly = Not AllowEdit, so AllowEdit True makes them writable; boxes
    ''' not named here, such as the two summary boxes, txtOwningEntity and txtMainContact, keep
    ''' their designer ReadOnly state.
    ''' </summary>
    Protected Overrides Sub OnAllowEditChanged()
        txtPropertyUC.ReadOnly = Not (AllowEdit)
        txtPropertyClassification.ReadOnly = Not (AllowEdit)
        txtFileAsName.ReadOnly = Not (AllowEdit)
        txtStreetName.ReadOnly = Not (AllowEdit)
        txtStreetNumber.ReadOnly = Not (AllowEdit)
        txtState.ReadOnly = Not (AllowEdit)
        txtCity.ReadOnly = Not (AllowEdit)
        txtZip.ReadOnly = Not (AllowEdit)
        txtUnitNumber.ReadOnly = Not (AllowEdit)
        txtBlock.ReadOnly = Not (AllowEdit)
        txtLot.ReadOnly = Not (AllowEdit)
        txtLocation.ReadOnly = Not (AllowEdit)
        txtNeighborhood.ReadOnly = Not (AllowEdit)
        txtDescription.ReadOnly = Not (AllowEdit)
        txtBuildingSize.ReadOnly = Not (AllowEdit)
        txtLotSize.ReadOnly = Not (AllowEdit)
        txtNumSqFt.ReadOnly = Not (AllowEdit)
        txtRoomLayout.ReadOnly = Not (AllowEdit)
        txtNumRetailUnits.ReadOnly = Not (AllowEdit)
        txtNumResidentialUnits.ReadOnly = Not (AllowEdit)
        txtNumCommercialUnits.ReadOnly = Not (AllowEdit)
        txtNumUnits.ReadOnly = Not (AllowEdit)
        txtNumBuildings.ReadOnly = Not (AllowEdit)
        txtNumFloors.ReadOnly = Not (AllowEdit)
        txtNumBeds.ReadOnly = Not (AllowEdit)
        txtNumBaths.ReadOnly = Not (AllowEdit)
        txtNumRooms.ReadOnly = Not (AllowEdit)
        txtDateEntered.ReadOnly = Not (AllowEdit)

    End Sub

    Protected Overrides Sub OnIsAddNewChanged()

    End Sub

    Public Overrides ReadOnly Property PreferredSize() As System.Drawing.Size
        Get
            ' The size is fixed at 400 by 345 pixels; the lowest row that Load positions sits at
            ' 320 when the owning-entity row is shown.
            Return New Size(400, 345)
        End Get
    End Property

    Protected Overrides Sub OnUseTabBackgroundChanged()

    End Sub

    ''' <summary>
    ''' Every field read here raises this handler, so the summaries follow any change to them and
    ''' are also rebuilt when OnRefreshLists runs.
    ''' </summary>
    Private Sub LoadBasicPropInfoDisplay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLot.TextChanged, txtBlock.TextChanged, txtBuildingSize.TextChanged, txtLotSize.TextChanged, txtNumSqFt.TextChanged, txtRoomLayout.TextChanged, txtNumBuildings.TextChanged, txtNumFloors.TextChanged, txtNumBeds.TextChanged, txtNumBaths.TextChanged, txtNumRooms.TextChanged, txtNumUnits.TextChanged, txtLocation.TextChanged, txtNeighborhood.TextChanged, txtBorough.TextChanged, txtCounty.TextChanged

        ' sPropInfo starts as Nothing, which VB compares equal to "" and concatenates as empty
        ' text, so the first present field gets no leading slash.
        Dim sPropInfo As String
        ' With no property UC the whole body is skipped, so both summary boxes keep their previous
        ' text instead of being cleared; edits to txtPropertyUC alone do not raise this handler.
        If txtPropertyUC.Text <> "" Then
            ' Block
            If Trim(txtBlock.Text) <> "" Then
                ' Example: Block " 12 ", Lot "" and Location "Corner" give "Block: 12/Location:
                ' Corner", since values are trimmed, blank ones are skipped and "/" is added only
                ' once the string is non-empty.
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Block: " & Trim(txtBlock.Text)
            End If

            ' Lot
            If Trim(txtLot.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Lot: " & Trim(txtLot.Text)
            End If

            ' Location
            If Trim(txtLocation.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Location: " & Trim(txtLocation.Text)
            End If

            ' Neighborhood
            If Trim(txtNeighborhood.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Neighborhood: " & Trim(txtNeighborhood.Text)
            End If

            ' Borough
            If Trim(txtBorough.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Borough: " & Trim(txtBorough.Text)
            End If

            ' County
            If Trim(txtCounty.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "County: " & Trim(txtCounty.Text)
            End If
            ' The location summary is written first and sPropInfo is then reset, so the size and
            ' count summary starts empty and its first item again gets no separator.
            txtLocationSum.Text = sPropInfo
            sPropInfo = ""

            ' Building Size
            If Trim(txtBuildingSize.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Bldg Size: " & Trim(txtBuildingSize.Text)
            End If

            ' Lot Size
            If Trim(txtLotSize.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Lot Size: " & Trim(txtLotSize.Text)
            End If

            ' # Sq Ft
            If Trim(txtNumSqFt.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Sq Ft: " & Trim(txtNumSqFt.Text)
            End If

            ' Room Layout
            If Trim(txtRoomLayout.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "Rm Layout: " & Trim(txtRoomLayout.Text)
            End If

            ' # Units
            If Trim(txtNumUnits.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Units: " & Trim(txtNumUnits.Text)
            End If

            ' # Bldgs
            If Trim(txtNumBuildings.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Bldgs: " & Trim(txtNumBuildings.Text)
            End If

            ' # Floors
            If Trim(txtNumFloors.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Flrs: " & Trim(txtNumFloors.Text)
            End If

            ' # Beds
            If Trim(txtNumBeds.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Beds: " & Trim(txtNumBeds.Text)
            End If

            ' # Baths
            If Trim(txtNumBaths.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Baths: " & Trim(txtNumBaths.Text)
            End If

            ' # Rooms
            If Trim(txtNumRooms.Text) <> "" Then
                sPropInfo = sPropInfo & IIf(sPropInfo = "", "", "/") & "# Rms: " & Trim(txtNumRooms.Text)
            End If
            ' Items appear in the fixed order of the checks above, not in the order the fields
            ' were edited.
            txtPropInfoSum.Text = sPropInfo
        End If
    End Sub

    Protected Overrides Sub OnRefreshLists()
        ' The handler is called directly with Nothing for sender and e, which it never reads.
        LoadBasicPropInfoDisplay(Nothing, Nothing)
        ' This is reapplied on every refresh so the ReadOnly flags match the current AllowEdit
        ' value.
        OnAllowEditChanged()
    End Sub

    Private Sub PropertyDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OnRefreshLists()

        ' The flag is compared as the exact string "True", so any other value, including "true",
        ' takes the Else branch.
        If ZallaLix.[Global].PublicVariables.CustomFeatures.Divisions = "True" Then
            txtOwningEntity.Visible = False
            SrLabel7.Visible = False
            ' Hiding the owning-entity row moves the main contact and date rows up by 24 pixels
            ' each, from 296 to 272 and from 320 to 296.
            txtMainContact.Top = 272
            SrLabel1.Top = 272
            SrLabel6.Top = 296
            txtDateEntered.Top = 296
        Else
            ' Both branches set every affected position and visibility explicitly, so the result
            ' does not depend on the designer's initial layout.
            txtOwningEntity.Visible = True
            SrLabel7.Visible = True
            txtMainContact.Top = 296
            SrLabel1.Top = 296
            SrLabel6.Top = 320
            txtDateEntered.Top = 320
        End If
    End Sub
End Class
