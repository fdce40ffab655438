' Copies property records from the old import tables into the business-logic layer, first
' multi-unit buildings with their units and then standalone properties. Each routine loads its
' source rows into the shared dt through FillDataTable and reports progress through the
' BeginningImportSet, ProcessingImportSet and FinishedImportSet events. After each save, it writes
' the new key back into the source row's SRNetID column. The unit query here and the IS NULL
' filter in ImportProperties split the Property table, so a unit row is handled by the building
' import and not by the standalone import.
Option Strict Off
Option Explicit On 
Imports System.Data.Sql
Imports System
Imports System.Data
Imports ZallaLix.clsSRCollections

Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' For each old building, reuses or creates the parent property, imports every unit row that
    ''' points at it, and collects one rent-roll entry per unit on the parent.
    ''' </summary>
    Private Sub ImportMultiUnitBuildings()
        Dim temp As String
        Dim SRBusProperty As New SRBusinessLogic.SRBLProperty
        Dim parentproperty As ZallaLix.clsProperty

        'get the multi unit buildings from the old table
        SQL = "SELECT * FROM MultiUnitBuildings WHERE UniqueCode>0"
        FillDataTable(SQL)
        ' totalcount is fixed before the loop and is the denominator for every progress message of
        ' this set.
        totalcount = dt.Rows.Count

        ' With step 3 of 10, the caption reads "Importing Multi-Unit Buildings (3 of 10)".
        RaiseEvent BeginningImportSet(totalcount, "Importing Multi-Unit Buildings (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            ' Cancelling returns at once, so DisposeObjects and FinishedImportSet are not reached
            ' for this set.
            If (Me.CancelProcess = True) Then Exit Sub
            ' count is one-based, so the first row (i = 0) reports "1 of N".
            Me.count = i + 1
            'update the status to the form
            RaiseEvent ProcessingImportSet(Me.count, totalcount, "Importing Multi-Unit Building " & Me.count & " of " & totalcount)

            'check to see if a parent object exists
            SQL = "SELECT PropertyUC FROM tblProperty P " & _
            "LEFT JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC " & _
            "WHERE Coalesce(PropertyFileAsName, '')='" & Apostrophe(dt.Rows(i)("MultiUnitBuildingName") & "") & "' " & _
            "AND Coalesce(PropertyStreetNumber, '')='" & Apostrophe(dt.Rows(i)("StreetNumber") & "") & "' " & _
            "AND Coalesce(PropertyStreetName, '')='" & Apostrophe(dt.Rows(i)("Street") & "") & "' " & _
            "AND Coalesce(PropertyCity, '')='" & Apostrophe(dt.Rows(i)("City") & "") & "' " & _
            "AND Coalesce(PropertyState, '')='" & Apostrophe(dt.Rows(i)("State") & "") & "' " & _
            "AND Coalesce(PropertyZip, '')='" & Apostrophe(dt.Rows(i)("Zip") & "") & "' " & _
            "AND Coalesce(PC.PropertyClassificationType, '')='" & Apostrophe(dt.Rows(i)("PropertyType") & "") & "'"
            ' An empty result means no matching property exists yet. Coalesce on the left and & ""
            ' on the right make NULL columns and DBNull values both compare as empty strings, and
            ' each value goes through Apostrophe before it is placed between quotes.
            temp = SqlGetDuplicateUCMSDE(SQL)
            If (temp = "") Then
                'save the multi unit building
                parentproperty = New ZallaLix.clsProperty

                parentproperty.PropertyFileAsName = dt.Rows(i)("MultiUnitBuildingName") & ""
                parentproperty.PropertyStreetNumber = dt.Rows(i)("StreetNumber") & ""
                parentproperty.PropertyStreetName = dt.Rows(i)("Street") & ""
                parentproperty.PropertyCity = dt.Rows(i)("City") & ""
                parentproperty.PropertyState = dt.Rows(i)("State") & ""
                parentproperty.PropertyZip = dt.Rows(i)("Zip") & ""
                ' Borough and city code are converted to lookup keys through GetUC, not stored as
                ' text.
                parentproperty.PropertyBoroughCode_FK = GetUC(eLogicalLookupTables.etblBorough, dt.Rows(i)("Borough") & "")
                parentproperty.PropertyCounty = dt.Rows(i)("County") & ""
                parentproperty.PropertyBlock = dt.Rows(i)("Block") & ""
                parentproperty.PropertyLot = dt.Rows(i)("Lot") & ""
                parentproperty.PropertyNumberBuildings = dt.Rows(i)("NumBuildings") & ""
                parentproperty.PropertyNumberFloors = dt.Rows(i)("NumFloors") & ""
                parentproperty.PropertyBuildingCode_FK = GetUC(eLogicalLookupTables.etblBuildingCode, dt.Rows(i)("CityCode") & "")
                parentproperty.PropertyNumberTotalUnits = dt.Rows(i)("NumUnits") & ""
                parentproperty.PropertySqFeet = dt.Rows(i)("NumSqFt") & ""
                parentproperty.PropertyClassificationUC_FK = GetPropertyClassificationUC(dt.Rows(i)("PropertyType") & "", False, True)
                ' Owner and main contact use the old contact UniqueCode and get their keys from
                ' GetSRNetID on the Contacts table.
                parentproperty.PropertyOwningEntityABookUC_FK = GetSRNetID("Contacts", dt.Rows(i)("OwningEntityUC") & "", "UniqueCode")
                parentproperty.PropertyMainContactABookUC_FK = GetSRNetID("Contacts", dt.Rows(i)("MainContactUC") & "", "UniqueCode")
                parentproperty.PropertyNumberRooms = dt.Rows(i)("NumRooms") & ""
                parentproperty.PropertyRoomLayout = dt.Rows(i)("RoomLayout") & ""
                parentproperty.PropertyLotSize = dt.Rows(i)("LotSize") & ""
                parentproperty.PropertyBuildingSize = dt.Rows(i)("BuildingSize") & ""
                parentproperty.PropertyNumberRetailUnits = dt.Rows(i)("NumRetailUnits") & ""
                parentproperty.PropertyNumberCommercialUnits = dt.Rows(i)("NumCommercialUnits") & ""
                parentproperty.PropertyNumberResidentialUnits = dt.Rows(i)("NumResidentialUnits") & ""
                parentproperty.PropertyMyOwn = dt.Rows(i)("MyOwnproperty") & ""

                SaveTheProperty(SRBusProperty, parentproperty)
                ' temp is read after the save, so it holds the key of the newly saved building.
                temp = parentproperty.PropertyUC
            Else
                ' An existing match is loaded so that rent-roll entries can be added to it and it
                ' can be saved again.
                parentproperty = SRBusProperty.GetProperty(CLng(Val(temp)))
            End If

            'update the multi unit building
            SQL = "UPDATE MultiUnitBuildings SET SRNetID=" & temp & " WHERE UniqueCode=" & dt.Rows(i)("UniqueCode")
            ExecuteSQL(SQL)

            'now get the units for this multi unit building
            Dim dtproperty As DataTable
            SQL = "SELECT * FROM Property WHERE UniqueCode>0 AND MultiUnitBuildingUC = " & dt.Rows(i)("UniqueCode")
            ' GetDataTable returns a separate table, which leaves dt, still being read by the
            ' outer loop, unchanged.
            dtproperty = GetDataTable(SQL)

            For j As Integer = 0 To dtproperty.Rows.Count - 1
                'save the property unit
                Dim SRProperty As ZallaLix.clsProperty
                SRProperty = FillProperty(dtproperty.Rows(j), True)
                SRProperty.AutoEntryFromRentRoll = True
                ' Each unit is linked to its building through PropertyParentUCs before it is
                ' saved.
                SRProperty.PropertyParentUCs = parentproperty.PropertyUC

                SaveTheProperty(SRBusProperty, SRProperty)
                ' temp is reused for the unit's new key, and the building's key is already stored
                ' in SRNetID.
                temp = SRProperty.PropertyUC

                'update the property unit
                SQL = "UPDATE Property SET SRNetID=" & temp & " WHERE UniqueCode=" & dtproperty.Rows(j)("UniqueCode")
                ExecuteSQL(SQL)

                'insert the temp rentroll record
                Dim SRRR As New ZallaLix.clsRentRoll

                ' The rent-roll classification comes from the building row's PropertyType, not the
                ' unit's, and uses the opposite flags from the building's own lookup.
                SRRR.RentRollPropertyClassificationUC_FK = GetPropertyClassificationUC(dt.Rows(i)("PropertyType") & "", True, False)
                SRRR.RentRollUnitNumber = SRProperty.PropertyUnitNumber
                SRRR.RentRollPropSpaceTypeUC_FK = 4
                SRRR.RentRollRooms = SRProperty.PropertyNumberRooms
                SRRR.RentRollBedrooms = SRProperty.PropertyNumberBeds
                SRRR.RentRollBathrooms = SRProperty.PropertyNumberBaths
                SRRR.RentRollDateTimeEntered = SRProperty.PropertyDateTimeEntered
                SRRR.RentRollDateTimeModified = SRProperty.PropertyDateTimeModified
                SRRR.RentRollWhoEnteredUserLogin_FK = SRProperty.PropertyWhoEnteredUserLogin_FK
                SRRR.RentRollWhoModifiedUserLogin_FK = SRProperty.PropertyWhoModifiedUserLogin_FK
                SRRR.MarkToSave = True
                ' The unit's key exists only after its save above, so the rent-roll entry must be
                ' built after SaveTheProperty.
                SRRR.RentRollPropertyUC_FK = SRProperty.PropertyUC
                parentproperty.RentRollCollection.Add(SRRR)
            Next

            'save rental rolls
            If (parentproperty.RentRollCollection.Count > 0) Then SaveTheProperty(SRBusProperty, parentproperty)
            ' The parent is disposed once per building, after its units and rent rolls are done.
            parentproperty.Dispose()
        Next

        SRBusProperty = Nothing
        parentproperty = Nothing
        DisposeObjects()

        RaiseEvent FinishedImportSet()

    End Sub

    ''' <summary>
    ''' Imports properties that belong to no building, then their leases, commission logs, status
    ''' changes and approval history, and marks each source row as imported.
    ''' </summary>
    Private Sub ImportProperties()
        Dim temp As String
        Dim SRBusProperty As New SRBusinessLogic.SRBLProperty
        Dim SRProperty As ZallaLix.clsProperty

        SQL = "SELECT * FROM Property WHERE UniqueCode>0 AND MultiUnitBuildingUC IS NULL"
        FillDataTable(SQL)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(totalcount, "Importing Properties (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1
            If (Me.CancelProcess = True) Then Exit Sub
            Me.count = i + 1
            'update the status to the form
            RaiseEvent ProcessingImportSet(Me.count, totalcount, "Importing Property " & Me.count & " of " & totalcount)

            ' Unlike the unit import, FillProperty is called with False here.
            SRProperty = FillProperty(dt.Rows(i), False)

            'save the property
            SaveTheProperty(SRBusProperty, SRProperty)
            temp = SRProperty.PropertyUC

            'import leases on the property
            If (SRProperty.DealLeasingCollection.Count > 0) Then
                ' The follow-up imports key on the old PropertyID, while the write-back below keys
                ' on UniqueCode.
                ImportLeasesOnProp(CLng(dt.Rows(i)("PropertyID")), SRProperty)
            End If

            'import the commission logs
            ImportCommissionOnProperty(CLng(dt.Rows(i)("PropertyID")), SRProperty)

            'import the status change logs
            ImportStatusHistoryOnDeal(CLng(dt.Rows(i)("PropertyID")), SRProperty)

            'import the approval history logs
            ImportApprovalHistoryOnDeal(CLng(dt.Rows(i)("PropertyID")), SRProperty)

            'update the import table so that we know it has already been imported
            SQL = "UPDATE Property SET SRNetID=" & temp & " WHERE UniqueCode=" & dt.Rows(i)("UniqueCode")
            ExecuteSQL(SQL)
        Next

        SRBusProperty = Nothing
        SRProperty = Nothing

        DisposeObjects()

        RaiseEvent FinishedImportSet()
    End Sub

End Class
