' Exercises the property-related data classes against the installed database, with each test
' creating its own records, saving them, reading them back and checking every change of state. The
' constructor runs before each test, so every test works on the installed database. NewProperty is
' the shared starting point for properties: it saves a minimal record, and later calls rely on the
' key filled in by that save. Each test follows the same order: save, save again to update, read
' back through a second path, then delete or detach and check what remains.
Imports Xunit
Imports ZallaLix

''' <summary>
''' The property procedures of the installed database, through the ZallaLix classes that call them:
''' properties and packages, related salespeople, zip codes, price analysis, custom attributes.
''' </summary>
Public Class PropertyProceduresTests
    ''' <summary>
    ''' Passed to the constructor of every data class in these tests.
    ''' </summary>
    Private Const Company As String = "TalneVio LLC"
    Private Const App As String = "TalneVio"

    Public Sub New()
        ' xUnit builds a new instance for each test, so this switch happens before every test, not
        ' once per class.
        ContactProceduresTests.UseInstalledDatabase()
    End Sub

    ''' <summary>
    ''' Saves a property with only a name, an optional classification code and fixed size figures,
    ''' and returns the saved object with its key set.
    ''' </summary>
    Private Shared Function NewProperty(ByVal da As SYSATRAProperty, ByVal name As String, Optional ByVal classification As String = "") As clsProperty
        Dim prop As New clsProperty
        ' Each part from 1 to NUM_PARTS is flagged as not initialized before the first save.
        For i As Integer = 1 To clsProperty.NUM_PARTS
            prop.InitializedPart(i) = False
        Next
        prop.PropertyFileAsName = name
        prop.PropertyClassificationUC_FK = classification
        prop.PropertySqFeet = "1000"
        ' These 4 units are the figure the package total in the first test must add up to.
        prop.PropertyNumberTotalUnits = "4"
        ' Callers read PropertyUC right after this call, so the save must fill in the new key on
        ' the object passed in.
        da.SaveProperty(prop)
        Return prop
    End Function

    <Fact>
    Public Sub PropertyIsChangedMarkedDeletedRecoveredAndPackaged()
        Dim da As New SYSATRAProperty(Company, App)
        Dim prop As clsProperty = NewProperty(da, "7 Elm Row")
        prop.PropertyCity = "Springfield"
        prop.APN = "APN-77"
        ' The second save of the same object must update the row under its existing key, because
        ' the read below uses that key.
        da.SaveProperty(prop)
        Dim back As clsProperty = da.GetPropertySimple(CLng(prop.PropertyUC))
        Assert.Equal("Springfield", back.PropertyCity)
        Assert.Equal("APN-77", back.APN)

        ' The property is only flagged as deleted: it stays readable by key, and RecoverProperty
        ' clears the flag again.
        da.DeletePropertyFake(CLng(prop.PropertyUC))
        Assert.True(CBool(da.GetPropertySimple(CLng(prop.PropertyUC)).PropertyDeleted))
        da.RecoverProperty(CLng(prop.PropertyUC))
        Assert.False(CBool(da.GetPropertySimple(CLng(prop.PropertyUC)).PropertyDeleted))

        ' A package is a property of a classification of class type 8; its properties are its children.
        Dim classification As Long = da.GetNextUniqueCode("tblPropertyClassification", "PropertyClassificationUC")
        ' The new classification code is bound to @p0; class type 8 is what makes a property of
        ' this classification a package.
        ContactProceduresTests.RunSql("INSERT INTO tblPropertyClassification (PropertyClassificationUC, PropertyClassificationType, PropertyClassTypeUC_FK) VALUES (@p0, 'Package', 8)", classification)
        Dim package As clsProperty = NewProperty(da, "Elm Portfolio", CStr(classification))
        ' The property counts as plain before it has any relationship.
        Assert.Equal(ePropertyTypeMode.eProperty, da.GetPropertyTypeMode(CLng(prop.PropertyUC)))
        ' The package key comes first and the child key second; after this, each side reports its
        ' own mode.
        da.SavePropertyRelationship(CLng(package.PropertyUC), CLng(prop.PropertyUC))
        Assert.Equal(ePropertyTypeMode.ePackage, da.GetPropertyTypeMode(CLng(package.PropertyUC)))
        Assert.Equal(ePropertyTypeMode.ePartOfPackage, da.GetPropertyTypeMode(CLng(prop.PropertyUC)))
        Dim inPackage As DataTable = da.GetPropertiesInPackage(CLng(package.PropertyUC))
        Assert.Equal(1, inPackage.Rows.Count)
        Assert.Equal("7 Elm Row", inPackage.Rows(0)("Property Name"))
        ' With one child of 4 units, the total for the package is 4.
        Assert.Equal(4, CInt(da.GetPackageTotals(CLng(package.PropertyUC)).Rows(0)("TotalUnits")))

        ' Only the child key is given, so the child is detached from whatever package holds it.
        da.RemovePropertyFromPackage(CLng(prop.PropertyUC))
        Assert.Equal(0, da.GetPropertiesInPackage(CLng(package.PropertyUC)).Rows.Count)
        ' Once it has no parent, the property is reported as plain again.
        Assert.Equal(ePropertyTypeMode.eProperty, da.GetPropertyTypeMode(CLng(prop.PropertyUC)))
    End Sub

    <Fact>
    Public Sub SalespeopleAndWatchersOfAPropertyDecideWhoEdits()
        Dim prop As clsProperty = NewProperty(New SYSATRAProperty(Company, App), "9 Oak Lane")
        Dim uc As Long = CLng(prop.PropertyUC)
        Dim da As New SYSATRAPropertyRelatedSalespeople(Company, App)
        Dim col As New clsPropertyRelatedSalespeopleCollection
        ' Two users with the same salesperson type: 501 is a full salesperson and 502 is only a
        ' watcher.
        For Each entry As String() In New String()() {New String() {"501", "False"}, New String() {"502", "True"}}
            Dim sp As New clsPropertyRelatedSalespeople
            sp.PropertyRelatedSalespeopleABookUC_FK = entry(0)
            sp.PropertyRelatedSalespeopleSalespeopleTypeUC_FK = "1"
            sp.PropertyRelatedSalespeopleUserIsOnlyWatcher = entry(1)
            col.Add(sp)
        Next
        da.SaveRelatedSalespeopleCollectionOnProperty(uc, col)

        ' 501 comes out as owner, 502 as watcher, and 503, who is in neither entry, as not
        ' related.
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eOwner, da.GetUserPropertyRelationship(uc, 501))
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eWatcher, da.GetUserPropertyRelationship(uc, 502))
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eNotRelated, da.GetUserPropertyRelationship(uc, 503))
        Dim dp As New SYSATRAProperty(Company, App)
        ' The users are given as a comma-separated list; 600 is unrelated, but 501 alone is enough
        ' to return one row.
        Assert.Equal(1, dp.CanUserEditProperty("600,501", CInt(uc)).Rows.Count)
        ' A user who is only a watcher gets no rows, so watching does not grant editing.
        Assert.Equal(0, dp.CanUserEditProperty("502", CInt(uc)).Rows.Count)

        ' Saving the salespeople again keeps the watcher; the salesperson list is what was read back.
        Dim back As clsPropertyRelatedSalespeopleCollection = da.GetRelatedSalespeopleCollectionOnProperty(uc)
        ' Only 501 comes back; the watcher is not part of the collection that is read.
        Assert.Equal(1, back.Count)
        ' This collection no longer contains 502, yet the check below shows the watcher link
        ' survives.
        da.SaveRelatedSalespeopleCollectionOnProperty(uc, back)
        Assert.Equal(FenriLio.Enums.eUserDealPropertyRelationships.eWatcher, da.GetUserPropertyRelationship(uc, 502))
        da.DeletePropertyRelatedSalespersonIndividual(uc, 501)
        ' With 501 removed, the collection is empty even though the watcher link may remain.
        Assert.Equal(0, da.GetRelatedSalespeopleCollectionOnProperty(uc).Count)
    End Sub

    <Fact>
    Public Sub ZipCodesAndPriceAnalysesAreSavedReadChangedAndDeleted()
        Dim zips As New SYSATRAZipCode(Company, App)
        Dim zip As New clsZipCode
        zip.ZipListZip = "97401"
        zip.ZipListCity = "Eugene"
        zip.ZipListState = "OR"
        zips.SaveZipCode(zip)
        zip.ZipListCounty = "Lane"
        ' The second save carries the key set by the first, so it adds the county to the same row.
        zips.SaveZipCode(zip)
        ' Reads by zip text here and by key below, so both lookups are covered.
        Dim back As clsZipCode = zips.GetZipCode("97401")
        Assert.Equal("Eugene", back.ZipListCity)
        Assert.Equal("Lane", zips.GetZipCode(CLng(zip.ZipListUC)).ZipListCounty)
        zips.DeleteZipCode(CLng(zip.ZipListUC))
        ' After the delete, a lookup by key returns an object whose key is empty; appending ""
        ' turns a Nothing key into "" for the comparison.
        Assert.Equal("", zips.GetZipCode(CLng(zip.ZipListUC)).ZipListUC & "")

        Dim pa As New SYSATRAPriceAnalysis(Company, App)
        ' A fresh deal code with no analysis yet, so the first read returns Nothing.
        Dim deal As Long = pa.GetNextUniqueCode("tblDeal", "DealUC")
        Assert.Null(pa.GetPriceAnalysis(deal))
        Dim analysis As New clsPriceAnalysis
        analysis.PriceAnalysisDealUC_FK = CStr(deal)
        analysis.PriceAnalysisListingPrice = "850000"
        analysis.PriceAnalysisCapRate = "6.25"
        pa.SavePriceAnalysis(analysis)
        analysis.PriceAnalysisListingPrice = "800000"
        ' Saved again under the key from the first save, so the price is updated and no second
        ' analysis is added.
        pa.SavePriceAnalysis(analysis)
        Dim read As clsPriceAnalysis = pa.GetPriceAnalysis(deal)
        Assert.Equal(analysis.PriceAnalysisUC, read.PriceAnalysisUC)
        ' Val turns the stored text into a number, so the check does not depend on how the value
        ' is formatted.
        Assert.Equal(800000, Val(read.PriceAnalysisListingPrice))
        Assert.Equal(6.25, Val(read.PriceAnalysisCapRate))
    End Sub

    <Fact>
    Public Sub CustomAttributesOfARecordAreSavedFormattedAndDeleted()
        Dim lists As New SYSATRACustomAttributeFieldLookupList(Company, App)
        Dim list As New clsCustomAttributeFieldLookupList
        list.CustomAttributeFieldLookupListName = "Roof types"
        lists.SaveCustomAttributeFieldLookupList(list)
        list.CustomAttributeFieldLookupListName = "Roofs"
        ' The rename is saved under the same key, and the read below must see the new name.
        lists.SaveCustomAttributeFieldLookupList(list)
        Assert.Equal("Roofs", lists.GetCustomAttributeFieldLookupList(CLng(list.CustomAttributeFieldLookupListUC)).CustomAttributeFieldLookupListName)
        lists.DeleteCustomAttributeFieldLookupList(CLng(list.CustomAttributeFieldLookupListUC))
        Assert.Equal("", lists.GetCustomAttributeFieldLookupList(CLng(list.CustomAttributeFieldLookupListUC)).CustomAttributeFieldLookupListUC & "")

        Dim fields As New SYSATRACustomAttributeField(Company, App)
        Dim names As New List(Of String)
        For Each f As String() In New String()() {New String() {"Has pool", "6"}, New String() {"Vacancy", "5"}}
            Dim field As New clsCustomAttributeField
            ' A random six-character suffix keeps names unique across runs, because the fields are
            ' later looked up by name.
            field.CustomAttributeFieldName = f(0) & " " & Guid.NewGuid.ToString("N").Substring(0, 6)
            ' Field data type codes: the formatted reads below show that type 6 turns "1" into
            ' "Yes" and type 5 turns "8" into "8%".
            field.CustomAttributeFieldDataTypeUC_FK = f(1)
            fields.SaveCustomAttributeField(field)
            names.Add(field.CustomAttributeFieldName)
        Next
        Dim pool As clsCustomAttributeField = fields.GetCustomAttributeFieldByName(names(0))
        Dim vacancy As clsCustomAttributeField = fields.GetCustomAttributeFieldByName(names(1))
        Assert.Equal("6", pool.CustomAttributeFieldDataTypeUC_FK)

        ' An unused property code serves as the record key; no property row is created for it.
        Dim record As Long = fields.GetNextUniqueCode("tblProperty", "PropertyUC")
        Dim attrs As New SYSATRACustomAttribute(Company, App)
        Dim col As New clsCustomAttributeCollection
        For Each v As String() In New String()() {New String() {pool.CustomAttributeFieldUC, "1"}, New String() {vacancy.CustomAttributeFieldUC, "8"}}
            Dim a As New clsCustomAttribute
            a.CustomAttributeFieldUC_FK = v(0)
            a.CustomAttributeFieldValue = v(1)
            ' Each attribute is flagged for saving before the collection is saved.
            a.MarkToSave = True
            col.Add(a)
        Next
        ' The same first argument 2 and record code are used for every read below, so the
        ' attributes are saved and looked up under one record.
        attrs.SaveCustomAttributeCollection(2, record, col)
        Dim back As clsCustomAttributeCollection = attrs.GetCustomAttributeCollection(2, record)
        Assert.Equal(2, back.Count)
        Assert.Equal("Yes", attrs.GetCustomAttributeFormattedValueForRecordByName(2, record, names(0)))
        Assert.Equal("8%", attrs.GetCustomAttributeFormattedValueForRecordByName(2, record, names(1)))

        Dim vac As clsCustomAttribute = attrs.GetCustomAttributeForRecordByName(2, record, names(1))
        vac.CustomAttributeFieldValue = "12"
        ' Saved by its own key, which was filled in by the collection save.
        attrs.SaveCustomAttribute(vac)
        Assert.Equal("12", attrs.GetCustomAttribute(CLng(vac.CustomAttributeUC)).CustomAttributeFieldValue)
        attrs.DeleteCustomAttribute(CLng(vac.CustomAttributeUC))
        ' Deleting one of the two attributes leaves one in both the attribute collection and the
        ' value collection.
        Assert.Equal(1, attrs.GetCustomAttributeCollection(2, record).Count)
        Assert.Equal(1, attrs.GetCustomAttributeFieldValueCollection(2, record).Count)
    End Sub
End Class
