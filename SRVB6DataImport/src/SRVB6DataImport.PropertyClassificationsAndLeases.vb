' Maps classification names to classification codes in the target database, and imports the leases
' of a source property as unit properties with leasing deals, offers and rent roll entries.
' ImportLeasesOnProp reads the source Property and Leases rows, builds and saves one property per
' lease, and writes the new property code back to that lease row. It also collects one rent roll
' entry per lease on the parent property, which is saved once at the end. Each rent roll entry
' gets a unit classification from GetPropertyClassificationUC, which looks a classification up by
' name and calls AddPropertyClassification when no suitable one exists. The class-level sql,
' fieldnames, fieldtitles and fieldtypes values are overwritten in place, so each must be set just
' before the call that reads it.
Imports System.Data.SqlClient
Imports FenriLio.SharedModule
Imports ZallaLix
Imports SRBusinessLogic
Imports System.Math
Partial Public Class SRVB6DataImport

    ''' <summary>
    ''' Returns the classification code for a name. ensureisunit is checked first and makes the
    ''' match a unit classification; ensureisparent makes it a non-unit one; with neither flag, any
    ''' classification of that name is accepted. A missing classification is created. An empty str
    ''' skips every branch, so pc is never assigned and Nothing is returned.
    ''' </summary>
    Public Function GetPropertyClassificationUC(ByVal str As String, Optional ByVal ensureisunit As Boolean = False, Optional ByVal ensureisparent As Boolean = False) As String
        Dim pc As String
        Dim app As Integer
        Dim candidate As String
        If str <> "" Then
            If ensureisunit Then
                pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationIsUnit=1 AND PropertyClassificationType='" & Apostrophe(str) & "'")
                ' No unit classification has the plain name, so suffixed names are tried in turn.
                ' A free name is created as a unit, a name already held by a unit is reused, and a
                ' name held by a non-unit classification moves on to the next suffix.
                If Val(pc) = 0 Then
                    Do
                        ' Len on the Integer app gives its storage size, 4, not its digit count,
                        ' so every suffixed candidate keeps at most 25 characters before the dash.
                        ' For "Office", app 0 gives "Office Unit" and app 1 gives "Office Unit-1".
                        ' For a 40-character str, app 0 gives its first 30 characters and app 1
                        ' gives its first 25 plus "-1".
                        candidate = IIf(app = 0, Left(str & " Unit", 30), Left(str & " Unit", 30 - (Len(app) + 1)) & "-" & app)
                        pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationType='" & Apostrophe(candidate) & "'")
                        If Val(pc) = 0 Then
                            ' The new name is the candidate just looked up, so it stays within 30 characters.
                            pc = AddPropertyClassification(candidate, ensureisunit)
                            Exit Do
                        Else
                            ' The name is taken, so it is reused only if that row is a unit
                            ' classification; otherwise the loop moves on to the next suffix.
                            pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationIsUnit=1 AND PropertyClassificationType='" & Apostrophe(candidate) & "'")
                            If Val(pc) <> 0 Then
                                Exit Do
                            End If
                        End If
                        app = app + 1
                    Loop
                End If
            ElseIf ensureisparent Then
                ' Mirrors the unit branch, but the match must be a non-unit classification.
                pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationIsUnit=0 AND PropertyClassificationType='" & Apostrophe(str) & "'")
                If Val(pc) = 0 Then
                    Do
                        ' Same naming rule as the unit branch with a " Multi-Unit" suffix, for
                        ' example "Retail Multi-Unit", then "Retail Multi-Unit-1".
                        candidate = IIf(app = 0, Left(str & " Multi-Unit", 30), Left(str & " Multi-Unit", 30 - (Len(app) + 1)) & "-" & app)
                        pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationType='" & Apostrophe(candidate) & "'")
                        If Val(pc) = 0 Then
                            ' ensureisunit is False in this branch, so the new classification is
                            ' stored as non-unit.
                            pc = AddPropertyClassification(candidate, ensureisunit)
                            Exit Do
                        Else
                            pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationIsUnit=0 AND PropertyClassificationType='" & Apostrophe(candidate) & "'")
                            If Val(pc) <> 0 Then
                                Exit Do
                            End If
                        End If
                        app = app + 1
                    Loop
                End If
            Else
                ' Without either flag, a classification of that name is used whatever its unit
                ' setting, and a new one is added as non-unit.
                pc = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationType='" & Apostrophe(str) & "'")
                If Val(pc) = 0 Then
                    pc = AddPropertyClassification(str, False)
                End If
            End If
        End If
        Return pc
    End Function


    ''' <summary>
    ''' Creates a classification row and returns its new code as a string. The code comes from
    ''' GetNextUniqueCode for the classification code column and is inserted unquoted. isunit is
    ''' stored as 1 or 0, and the class type key is fixed.
    ''' </summary>
    Public Function AddPropertyClassification(ByVal str As String, ByVal isunit As Boolean) As String
        Dim pc As String
        Dim sysatra As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        pc = sysatra.GetNextUniqueCode("tblPropertyClassification", "PropertyClassificationUC")
        sysatra.SQL = "INSERT INTO tblPropertyClassification(PropertyClassificationUC, PropertyClassificationType, PropertyClassificationIsUnit, PropertyClassTypeUC_FK) VALUES(" & pc & ", '" & Apostrophe(str) & "', " & IIf(isunit, "1", "0") & ", 7)"
        sysatra.InitializeCommand()
        sysatra.ExecuteStoredProcedure()
        Return pc
    End Function


    ''' <summary>
    ''' For each lease of the source property, builds a separate property from the source Property
    ''' row and sets its size, unit number, parent link, leasing deal, offers and extra fields. It
    ''' then saves that property and adds a rent roll entry to parentprop. parentprop is saved once
    ''' after the loop, and only when its rent roll collection holds entries.
    ''' </summary>
    Private Sub ImportLeasesOnProp(ByVal propid As Long, ByVal parentprop As clsProperty)
        Dim dt As DataTable
        Dim prop As clsProperty
        Dim bl As New SRBLProperty
        Dim i As Integer
        Dim parentsrnid As String
        Dim rr As clsRentRoll
        Dim clsdl As clsDealLeasing
        Dim clsd As clsDeal
        Dim clsdrr As clsDealRelatedSalespeople
        Dim clsdrc As clsDealRelatedContact
        sql = "SELECT * FROM Property WHERE PropertyID=" & propid
        Dim thedt As DataTable = GetDataTable(sql)
        sql = "SELECT * FROM Leases WHERE PropertyID=" & propid
        dt = GetDataTable(sql)
        For i = 0 To dt.Rows.Count - 1
            ' Refilled for every lease, so each lease gets its own property object; it reads row
            ' 0, so a Property row must exist whenever leases are returned.
            prop = FillProperty(thedt.Rows(0), True)
            prop.PropertySqFeet = dt.Rows(i).Item("NumSqFt") & ""
            prop.PropertyUnitNumber = dt.Rows(i).Item("SuiteNums") & ""
            prop.AutoEntryFromRentRoll = True
            prop.PropertyParentUCs = parentprop.PropertyUC
            ' The first leasing deal from the filled property is reused; a new one is created only
            ' when there is none.
            If prop.DealLeasingCollection.Count > 0 Then
                clsdl = prop.DealLeasingCollection.Item(0)
            Else
                clsdl = New clsDealLeasing()
                prop.DealLeasingCollection.Add(clsdl)
            End If
            ' clsd refers to the same object as clsdl, so deal fields set through clsd land on the
            ' leasing deal above.
            clsd = clsdl
            clsdl.DealLeasingStatusUC_FK = GetUC(eLogicalLookupTables.etblLeasingDealStatus, GetDataFromSql("SELECT Code FROM Status WHERE UniqueCode=" & Val(dt.Rows(i).Item("LeaseStatusUC") & "")))
            ' For example, file number "1234" with lease sequence 2 becomes "1234-2".
            clsd.FileNumber = clsd.FileNumber & "-" & dt.Rows(i).Item("LeaseSequenceNumber") & ""

            ' A salesperson entry is added only when the user maps to a nonzero target ID; the
            ' originator and salesperson entries differ only in their type.
            If dt.Rows(i).Item("OriginatorUserUC") & "" <> "" Then
                clsdrr = New clsDealRelatedSalespeople
                clsdrr.DealRelatedSalespeopleABookUniqueCode_FK = GetSRNetID("Users", dt.Rows(i).Item("OriginatorUserUC") & "", "UniqueCode")
                clsdrr.DealRelatedSalespeopleSalespeopleTypeUC_FK = GetUC(eLogicalLookupTables.etblSalespeopleTypes, "Lease Originator")
                If Val(clsdrr.DealRelatedSalespeopleABookUniqueCode_FK) <> 0 Then
                    clsd.DealRelatedSalespeopleCollection.Add(clsdrr)
                End If
            End If

            If dt.Rows(i).Item("SalespersonUserUC") & "" <> "" Then
                clsdrr = New clsDealRelatedSalespeople
                clsdrr.DealRelatedSalespeopleABookUniqueCode_FK = GetSRNetID("Users", dt.Rows(i).Item("SalespersonUserUC") & "", "UniqueCode")
                clsdrr.DealRelatedSalespeopleSalespeopleTypeUC_FK = GetUC(eLogicalLookupTables.etblSalespeopleTypes, "Lease Salesperson")
                If Val(clsdrr.DealRelatedSalespeopleABookUniqueCode_FK) <> 0 Then
                    clsd.DealRelatedSalespeopleCollection.Add(clsdrr)
                End If
            End If

            ' Unlike the user codes, the broker code is tested with Val, so a non-numeric or zero
            ' code adds no contact.
            If Val(dt.Rows(i).Item("BrokerContactUC") & "") <> 0 Then
                clsdrc = New clsDealRelatedContact
                clsdrc.DealRelatedContactsABookUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("BrokerContactUC") & "", "UniqueCode")
                clsdrc.DealRelatedContactsDescription_FK = GetUC(eLogicalLookupTables.etblMainContactDescriptions, "Broker Contact")
                clsdrc.DealRelatedContactsIsMain = False
                If Val(clsdrc.DealRelatedContactsABookUC_FK) <> 0 Then
                    clsd.DealRelatedContactCollection.Add(clsdrc)
                End If
            End If

            prop.PropertyNumberRooms = dt.Rows(i).Item("NumRooms") & ""
            prop.PropertyNumberBaths = dt.Rows(i).Item("NumBathrooms") & ""
            prop.PropertySqFeet = dt.Rows(i).Item("NumSqFt") & ""

            ' An empty name falls back to street number and name, for example "12 Main St". Suite
            ' "200" then gives "12 Main St - Ste. 200". Without a suite, a space name or
            ' description replaces the whole name. The deal name becomes "12 Main St - Ste.
            ' 200-Leasing 1".
            prop.PropertyFileAsName = IIf(prop.PropertyFileAsName = "", Trim(prop.PropertyStreetNumber & " " & prop.PropertyStreetName), prop.PropertyFileAsName)
            If dt.Rows(i).Item("SuiteNums") & "" <> "" Then
                prop.PropertyFileAsName = prop.PropertyFileAsName & " - Ste. " & dt.Rows(i).Item("SuiteNums") & ""
            ElseIf dt.Rows(i).Item("SpaceName") & "" <> "" Then
                prop.PropertyFileAsName = dt.Rows(i).Item("SpaceName") & ""
            ElseIf dt.Rows(i).Item("SpaceDescription") & "" <> "" Then
                prop.PropertyFileAsName = dt.Rows(i).Item("SpaceDescription") & ""
            End If
            clsd.DealName = prop.PropertyFileAsName & "-Leasing 1"

            ' These shared lists are overwritten by the offer loop below, so they must be set here
            ' again on each lease iteration.
            fieldnames = "SpaceName,SuiteNums,FloorNums,CeilingHeight,Frontage,AnnualEscalationPercent,AnnualEscalationDollars,LeaseBrokenDate"
            fieldtitles = "Space Name,Suite Nums,Floor Nums,Ceiling Height,Frontage,Annual Escalation %,Annual Escalation $,Lease Broken Date"
            fieldtypes = "1,1,1,2,2,5,4,9"
            If spec.extrafieldsetting = eExtraFieldSetting.eAddAsCustomFields Then
                DoCustomAttributesOnFields(prop.CustomAttributeCollection, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
            ElseIf spec.extrafieldsetting = eExtraFieldSetting.eAddToNotes Then
                DoNotesOnFields(prop.PropertyComments, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
            End If
            ' do rents as leasing offers
            sql = "SELECT * FROM LeaseOffers WHERE LeaseUC=" & dt.Rows(i).Item("UniqueCode")
            Dim dtrents As DataTable = GetDataTable(sql)
            Dim j As Integer
            Dim clsdea As clsDealLeasingOffer
            ' Each LeaseOffers row of this lease becomes a leasing offer on the same leasing deal.
            For j = 0 To dtrents.Rows.Count - 1
                clsdea = New clsDealLeasingOffer
                clsdea.DealLeasingOfferComments = dtrents.Rows(j).Item("Comments") & ""
                clsdea.DealLeasingOfferDate = dtrents.Rows(j).Item("DateOffered") & ""
                clsdea.DealLeasingOfferCoBrokerUC_FK = GetSRNetID("Contacts", dtrents.Rows(j).Item("BrokerContactUC") & "", "UniqueCode")
                clsdea.DealLeasingOfferAnnualPSF = dtrents.Rows(j).Item("RentPerSqFt") & ""
                clsdea.DealLeasingOfferAnnual = dtrents.Rows(j).Item("AnnualRent") & ""
                clsdea.DealLeasingOfferAnnualEscalation = dtrents.Rows(j).Item("AnnualEscalationDollars") & ""
                clsdea.DealLeasingOfferAnnualEscalationPct = dtrents.Rows(j).Item("AnnualEscalationPercent") & ""
                ' The renter code is read with Val before the function is called, so an empty
                ' column gives 0.
                clsdea.DealLeasingOfferOnBehalfOfUC_FK = GetSRNetIDFromRenterUC(Val(dtrents.Rows(j).Item("RenterUC") & ""))
                clsdea.DealLeasingOfferStartDate = dtrents.Rows(j).Item("LeaseStartDate") & ""
                clsdea.DealLeasingOfferEndDate = dtrents.Rows(j).Item("LeaseEndDate") & ""
                clsdea.DealLeasingOfferDeleted = dtrents.Rows(j).Item("Deleted") & ""
                clsdea.DealLeasingOfferBrokerUC_FK = GetSRNetID("Users", dtrents.Rows(j).Item("ReceivedBy") & "", "UniqueCode")
                clsdea.DealLeasingOfferDateTimeEntered = dtrents.Rows(j).Item("DateTimeEntered") & ""
                clsdea.DealLeasingOfferDateTimeModified = dtrents.Rows(j).Item("DateTimeModified") & ""
                ' Val turns an empty user code into 0 before the login lookup.
                clsdea.DealLeasingOfferWhoEnteredUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtrents.Rows(j).Item("WhoEntered") & ""))
                clsdea.DealLeasingOfferWhoModifiedUserLogin_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtrents.Rows(j).Item("WhoModified") & ""))
                ' do the custom attributes on the rent
                fieldnames = "NumRooms,NumBathrooms,NumSqFt"
                fieldtitles = "Num Rooms,Num Bathrooms,Num Sq Ft"
                fieldtypes = "2,2,3"
                ' These lists replace the lease's lists for the rest of this iteration.
                If spec.extrafieldsetting = eExtraFieldSetting.eAddAsCustomFields Then
                    DoCustomAttributesOnFields(clsdea.CustomAttributeCollection, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                ElseIf spec.extrafieldsetting = eExtraFieldSetting.eAddToNotes Then
                    DoNotesOnFields(clsdea.DealLeasingOfferComments, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                End If
                clsdl.DealLeasingOfferCollection.Add(clsdea)
            Next
            ' The save must come before the update below, which writes prop.PropertyUC back to the
            ' lease row as its SRNetID.
            SaveTheProperty(bl, prop)
            parentsrnid = prop.PropertyUC
            sql = "UPDATE Leases SET SRNetID=" & parentsrnid & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)
            ' do the rent roll
            rr = New clsRentRoll
            ' The property's classification name is looked up and passed with ensureisunit. The
            ' entry therefore gets a unit classification of that name, or a suffixed one created
            ' by GetPropertyClassificationUC.
            rr.RentRollPropertyClassificationUC_FK = GetPropertyClassificationUC(GetDataFromSqlNet("SELECT PropertyClassificationType FROM tblPropertyClassification WHERE PropertyClassificationUC=" & Val(prop.PropertyClassificationUC_FK)), True)
            rr.RentRollUnitNumber = prop.PropertyUnitNumber
            rr.RentRollPropSpaceTypeUC_FK = 4
            rr.RentRollRooms = prop.PropertyNumberRooms
            rr.RentRollBedrooms = prop.PropertyNumberBeds
            rr.RentRollBathrooms = prop.PropertyNumberBaths
            rr.RentRollAnnualRent = dt.Rows(i).Item("AnnualRent") & ""
            rr.RentRollAnnualRentPSF = dt.Rows(i).Item("RentPerSqFt") & ""
            ' An annual rent of 24000 gives 2000; a zero or empty annual rent leaves the monthly
            ' rent empty.
            rr.RentRollMonthlyRent = IIf(Val(dt.Rows(i).Item("AnnualRent") & "") = 0, "", Val(dt.Rows(i).Item("AnnualRent") & "") / 12)
            rr.RentRollStartDate = dt.Rows(i).Item("LeaseStartDate") & ""
            rr.RentRollEndDate = dt.Rows(i).Item("LeaseEndDate") & ""
            rr.RentRollDateTimeEntered = prop.PropertyDateTimeEntered
            rr.RentRollDateTimeModified = prop.PropertyDateTimeModified
            rr.RentRollWhoEnteredUserLogin_FK = prop.PropertyWhoEnteredUserLogin_FK
            rr.RentRollWhoModifiedUserLogin_FK = prop.PropertyWhoModifiedUserLogin_FK
            rr.RentRollTenantNameUC_FK = GetSRNetIDFromRenterUC(Val(dt.Rows(i).Item("RenterUC") & ""))
            rr.MarkToSave = True
            rr.RentRollPropertyUC_FK = prop.PropertyUC
            ' Entries build up on parentprop and are saved with it after the loop.
            parentprop.RentRollCollection.Add(rr)
        Next
        If parentprop.RentRollCollection.Count > 0 Then
            SaveTheProperty(bl, parentprop)
        End If
    End Sub

    ''' <summary>
    ''' Maps a renter code to a target ID. The contact code is used when positive, and the tenant
    ''' code is used otherwise. A renter code of 0 from an empty column is looked up like any other
    ''' code.
    ''' </summary>
    Private Function GetSRNetIDFromRenterUC(ByVal renteruc As Long) As String
        Dim dt As DataTable
        dt = GetDataTable("SELECT ContactUC, TenantUC FROM Renters WHERE UniqueCode=" & renteruc)
        If dt.Rows.Count > 0 Then
            If Val(dt.Rows(0).Item("ContactUC") & "") > 0 Then
                GetSRNetIDFromRenterUC = GetSRNetID("Contacts", Val(dt.Rows(0).Item("ContactUC") & ""), "UniqueCode")
            ElseIf Val(dt.Rows(0).Item("TenantUC") & "") > 0 Then
                GetSRNetIDFromRenterUC = GetSRNetID("Tenants", Val(dt.Rows(0).Item("TenantUC") & ""), "UniqueCode")
            End If
        End If
        ' Returns the function's own variable, which stays Nothing when no renter row matches or
        ' neither code is positive.
        Return GetSRNetIDFromRenterUC
    End Function

End Class
