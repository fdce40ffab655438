' Reads and writes property records and the records attached to them, using the command helpers
' inherited from SYSATRABase. Methods assign the statement to the shared SQL member, call
' InitializeCommand, add parameters and then execute or fill, so one instance runs one command at
' a time. A property is loaded as a main row plus numbered parts. InitializedPart flags on
' clsProperty record which parts are loaded, and SaveProperty writes back only those, each through
' a helper object keyed by PropertyUC. Parent/child links live in tblPropertyHierarchy, and the
' stored parent and child counts are recomputed after each link change made here.
Imports System.Data
Imports System.Data.SqlClient
Imports FenriLio.Functions

Public Class SYSATRAProperty
    Inherits SYSATRABase
    ''' <summary>
    ''' One helper object per kind of attached record. SaveProperty, InitializePart and
    ''' DeleteProperty each go through the matching helper and always pass the property code.
    ''' </summary>
    Dim objPropertyFinancial As SYSATRAPropertyFinancial
    Dim objRentRoll As SYSATRARentRoll
    Dim objDealFinancing As SYSATRADealFinancing
    Dim objDealBrokerage As SYSATRADealBrokerage
    Dim objDealLeasing As SYSATRADealLeasing
    ''' <summary>
    ''' This helper loads and saves expenses. InitializePart also asks it for the expense year range
    ''' before loading an expense collection.
    ''' </summary>
    Dim objExpenses As SYSATRAExpenses
    Dim objAddIncome As SYSATRAAddIncome
    Dim objClosingCosts As SYSATRAClosingCosts
    Dim objRelatedContact As SYSATRARelatedContact
    Dim objCustomAttribute As SYSATRACustomAttribute
    Dim objPropertyRelatedSalespeople As SYSATRAPropertyRelatedSalespeople
    Dim objDeal As SYSATRADeal

    ''' <summary>
    ''' Every helper is created here with the same Company and Application as the base. No other
    ''' code in this class reassigns these fields, so each helper lives until Dispose.
    ''' </summary>
    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
        objPropertyFinancial = New SYSATRAPropertyFinancial(Company, Application)
        objRentRoll = New SYSATRARentRoll(Company, Application)
        objExpenses = New SYSATRAExpenses(Company, Application)
        objAddIncome = New SYSATRAAddIncome(Company, Application)
        objClosingCosts = New SYSATRAClosingCosts(Company, Application)
        objDealFinancing = New SYSATRADealFinancing(Company, Application)
        objDealBrokerage = New SYSATRADealBrokerage(Company, Application)
        objDealLeasing = New SYSATRADealLeasing(Company, Application)
        objRelatedContact = New SYSATRARelatedContact(Company, Application)
        objCustomAttribute = New SYSATRACustomAttribute(Company, Application)
        objPropertyRelatedSalespeople = New SYSATRAPropertyRelatedSalespeople(Company, Application)
        objDeal = New SYSATRADeal(Company, Application)
    End Sub

    ''' <summary>
    ''' Every helper created in the constructor is released here. If a helper is added to the
    ''' constructor, it needs a matching Dispose call below.
    ''' </summary>
    Public Sub Dispose()
        'we call the dispose function for the parent class which in turn calls the dispose function for it's base class
        MyBase.Dispose()

        'we then need to dispose any objects that were created for this class level
        objPropertyFinancial.Dispose()
        objRentRoll.Dispose()

        objExpenses.Dispose()
        objAddIncome.Dispose()
        objClosingCosts.Dispose()
        objDealFinancing.Dispose()
        objDealBrokerage.Dispose()
        objDealLeasing.Dispose()
        objRelatedContact.Dispose()
        objCustomAttribute.Dispose()
        objPropertyRelatedSalespeople.Dispose()
        objDeal.Dispose()
    End Sub


    ''' <summary>
    ''' Saves the main row first and then each part whose InitializedPart flag is set, with every
    ''' part keyed by prop.PropertyUC. A part whose flag is False is left as it is in the database.
    ''' The return value comes only from AddProperty or UpdateProperty, which both return True once
    ''' their procedure call returns. The part saves have no effect on the return value.
    ''' </summary>
    Function SaveProperty(ByVal prop As clsProperty, _
                    Optional ByVal FromTransactionForm As Boolean = False) As Boolean
        Dim parentpropUCs() As String
        Dim i As Integer
        Dim retVal As Boolean

        ' Val turns an empty or non-numeric code into 0, so "" takes the add path and a code such
        ' as "57" takes the update path.
        If Val(prop.PropertyUC) = 0 Then
            'add
            prop.PropertyUC = CStr(GetNextUniqueCode("tblProperty", "PropertyUC"))
            ' The new code is written into prop before AddProperty runs. The insert uses it, and
            ' every part saved below is keyed by the new code rather than by 0.
            retVal = AddProperty(prop)
        Else
            'update
            retVal = UpdateProperty(prop)
        End If

        If prop.InitializedPart(clsProperty.eParts.eFinancials) = True Then
            ' The foreign key is set here because a new property only received its code a few
            ' lines above. Without this step the financial record would keep whatever key it was
            ' loaded or created with.
            prop.PropertyFinancial.PropertyFinancialsPropertyUC_FK = prop.PropertyUC
            objPropertyFinancial.SavePropertyFinancial(prop.PropertyFinancial)
        End If


        If prop.InitializedPart(clsProperty.eParts.eRentRoll) = True Then
            ' Unlike the other part saves, the rent roll save also receives the whole property
            ' object as well as its code.
            objRentRoll.SaveRentRollCollection(prop.PropertyUC, prop.RentRollCollection, prop)
        End If

        If prop.InitializedPart(clsProperty.eParts.eExpense) = True Then
            objExpenses.SaveExpensesCollection(prop.PropertyUC, prop.ExpensesCollection)
        End If

        If prop.InitializedPart(clsProperty.eParts.eIncome) = True Then
            objAddIncome.SaveAddIncomeCollection(prop.PropertyUC, prop.AddIncomeCollection)
        End If

        If prop.InitializedPart(clsProperty.eParts.eRelatedContacts) = True Then
            ' The main contact code is passed as a number, and Val turns an empty foreign key into
            ' 0.
            objRelatedContact.SaveRelatedContactCollectionOnProperty(prop.PropertyUC, _
                                                                    prop.RelatedContactCollection, Val(prop.PropertyMainContactABookUC_FK))
        End If

        If prop.InitializedPart(clsProperty.eParts.eCustomFields) = True Then
            ' Custom attributes are stored per table, so the table enum is passed with the record
            ' code. InitializePart and DeleteProperty pass the same enum value.
            objCustomAttribute.SaveCustomAttributeCollection(FenriLio.Enums.eTables.ePropertyTable, prop.PropertyUC, prop.CustomAttributeCollection)
        End If

        If prop.InitializedPart(clsProperty.eParts.eRelatedSalespeople) = True Then
            objPropertyRelatedSalespeople.SaveRelatedSalespeopleCollectionOnProperty(prop.PropertyUC, prop.PropertyRelatedSalespeopleCollection)
        End If

        ' One flag covers three collections. Financing, brokerage and leasing deals are saved
        ' together, just as InitializePart loads them together.
        If prop.InitializedPart(clsProperty.eParts.eTransactions) = True Then
            objDealFinancing.SaveDealFinancingCollection(prop.PropertyUC, prop.DealFinancingCollection)
            objDealBrokerage.SaveDealBrokerageCollection(prop.PropertyUC, prop.DealBrokerageCollection)
            objDealLeasing.SaveDealLeasingCollection(prop.PropertyUC, prop.DealLeasingCollection)

        End If

        If prop.InitializedPart(clsProperty.eParts.eClosingCosts) = True Then
            objClosingCosts.SaveClosingCostsCollection(prop.PropertyUC, prop.ClosingCostsCollection)
        End If

        If prop.InitializedPart(clsProperty.eParts.ePropertyParentChildRelationships) = True Then
            'note - THIS METHOD IS CALLED TWICE SINCE WE SPLIT OUT THE PROPERTY AND UNITS FROM THE DIALOGUE, SO THEY TENDED TO
            'OVERWRITE THEMSELVES, FORCING YOU TO RESELECT THE PACKAGE EVERY TIME.
            'AS PACKAGE MEMBERS ARE CHANGED, BOTH PARENT AND CHILD HIERARCHIES ARE COMPLETELY DESTRYOYED AND REBUILT

            'remove hierarchy information so that we have a clean slate and can figure out the added and deleted ones
            RemoveParentPropertyRelationships(prop.PropertyUC)

            ' PropertyParentUCs is a comma-separated list of parent codes. For example, "12,0,15"
            ' splits into three entries: 12 and 15 each get a hierarchy row with this property as
            ' the child, and 0 or any non-numeric entry is skipped. An empty list leaves the
            ' property with no parents, since all of them were removed just above. Links where
            ' this property is the parent are not touched by this block.
            If prop.PropertyParentUCs <> "" Then
                parentpropUCs = Split(prop.PropertyParentUCs, ",")
                For i = LBound(parentpropUCs) To UBound(parentpropUCs)
                    ' SavePropertyRelationship skips a pair that already exists, so a code
                    ' repeated in the list produces only one row.
                    If Val(parentpropUCs(i)) <> 0 Then SavePropertyRelationship(Val(parentpropUCs(i)), prop.PropertyUC)
                Next i
            End If
        End If

        Return retVal
    End Function


    ''' <summary>
    ''' Inserts the main row through usp_AddProperty, using the code the caller has already set. The
    ''' parameter names must stay in step with both the procedure and UpdateProperty, which sends
    ''' the same names. The SqlFormat helpers turn clsProperty's fields into parameter values.
    ''' Returns True once ExecuteStoredProcedure returns.
    ''' </summary>
    Public Function AddProperty(ByVal prop As clsProperty) As Boolean

        SQL = "usp_AddProperty"
        InitializeCommand()

        ' PropertyUC is sent explicitly because SaveProperty takes it from GetNextUniqueCode
        ' before the insert.
        AddParameter("@PropertyUC", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyUC, True, -1))
        AddParameter("@PropertyTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyTypeUC_FK, True, -1))
        AddParameter("@PropertyFileAsName", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyFileAsName))
        AddParameter("@PropertyChildCount", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyChildCount, True, -1))
        AddParameter("@PropertyParentCount", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyParentCount, True, -1))
        AddParameter("@PropertyDescription", SqlDbType.VarChar, 3000, SqlFormatCharValue(prop.PropertyDescription))
        AddParameter("@PropertyStreetNumber", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyStreetNumber))
        AddParameter("@PropertyStreetName", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyStreetName))
        AddParameter("@PropertyCity", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyCity))
        AddParameter("@PropertyState", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyState))
        AddParameter("@PropertyZip", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyZip))
        AddParameter("@PropertyCounty", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyCounty))
        AddParameter("@PropertyLocation", SqlDbType.VarChar, 500, SqlFormatCharValue(prop.PropertyLocation))
        AddParameter("@PropertyNeighborhoodUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNeighborhoodUC_FK, True, -1))
        AddParameter("@PropertyBoroughCode_FK", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBoroughCode_FK))
        AddParameter("@PropertyBlock", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBlock))
        AddParameter("@PropertyLot", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyLot))
        ' Some numeric fields pass only two arguments to SqlFormatNumberValue while others add -1
        ' as a third. AddProperty and UpdateProperty follow the same pattern field by field, apart
        ' from the buildable square footage field.
        AddParameter("@PropertySqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFeet, True))
        AddParameter("@PropertyNumberFloors", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberFloors, True))
        AddParameter("@PropertyNumberBeds", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberBeds, True))
        AddParameter("@PropertyNumberBaths", SqlDbType.Decimal, 5, SqlFormatNumberValue(prop.PropertyNumberBaths, True, -1))
        AddParameter("@PropertyNumberRooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(prop.PropertyNumberRooms, True, -1))
        AddParameter("@PropertyRoomLayout", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyRoomLayout))
        AddParameter("@PropertyLotSize", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyLotSize))
        AddParameter("@PropertyBuildingSize", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBuildingSize))
        AddParameter("@PropertyNumberBuildings", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberBuildings, True))
        AddParameter("@PropertyNumberTotalUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberTotalUnits, True))
        AddParameter("@PropertyNumberCommercialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberCommercialUnits, True))
        AddParameter("@PropertyNumberResidentialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberResidentialUnits, True))
        AddParameter("@PropertyNumberRetailUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberRetailUnits, True))
        AddParameter("@PropertyBuildingCode_FK", SqlDbType.VarChar, 2, SqlFormatCharValue(prop.PropertyBuildingCode_FK))
        AddParameter("@PropertyUnitNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyUnitNumber))
        AddParameter("@PropertyUnitLine", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyUnitLine))
        AddParameter("@PropertyClassificationUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyClassificationUC_FK, True, -1))
        AddParameter("@PropertyOwningEntityABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyOwningEntityABookUC_FK, True, -1))
        AddParameter("@PropertyMainContactABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyMainContactABookUC_FK, True, -1))
        AddParameter("@PropertyMyOwn", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyMyOwn))
        ' 2147483647 is Int32.MaxValue. It is the size given to both Text parameters,
        ' environmental issues and comments.
        AddParameter("@PropertyEnviroIssues", SqlDbType.Text, 2147483647, SqlFormatCharValue(prop.PropertyEnviroIssues))
        AddParameter("@PropertyPrivate", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyPrivate))
        AddParameter("@PropertyComments", SqlDbType.Text, 2147483647, SqlFormatCharValue(prop.PropertyComments))
        AddParameter("@PropertyDeleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyDeleted))
        AddParameter("@PropertyDefaultExpensesLoaded", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyDefaultExpensesLoaded))
        ' Entered and modified dates and logins are sent exactly as they are on prop. No timestamp
        ' or user is filled in by this method.
        AddParameter("@PropertyDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(prop.PropertyDateTimeEntered))
        AddParameter("@PropertyWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyWhoEnteredUserLogin_FK))
        AddParameter("@PropertyDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(prop.PropertyDateTimeModified))
        AddParameter("@PropertyWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyWhoModifiedUserLogin_FK))
        AddParameter("@PropertyImportBatchUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyImportBatchUC_FK, True, -1))
        AddParameter("@PropertyHouseType", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyHouseType, True, -1))
        AddParameter("@PropertyFacade", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyFacade, True, -1))
        AddParameter("@PropertyHeat", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyHeat, True, -1))
        AddParameter("@PropertyWater", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWater, True, -1))
        AddParameter("@PropertyWaste", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWaste, True, -1))
        AddParameter("@PropertyWaterHeat", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWaterHeat, True, -1))
        AddParameter("@PropertyPool", SqlDbType.Bit, 1, SqlFormatBooleanValue(prop.PropertyPool))
        AddParameter("@PropertyGarage", SqlDbType.Bit, 1, SqlFormatBooleanValue(prop.PropertyGarage))
        AddParameter("@PropertyNumberIndustrialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberIndustrialUnits, True, -1))
        AddParameter("@PropertySqFtResidential", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtResidential, True))
        AddParameter("@PropertySqFtCommercial", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtCommercial, True))
        AddParameter("@PropertySqFtRetail", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtRetail, True))
        AddParameter("@PropertySqFtIndustrial", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtIndustrial, True))
        AddParameter("@PropertyAutoEntryFromRentRoll", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.AutoEntryFromRentRoll))
        AddParameter("@PropertyDivisionUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyDivisionUC_FK, True, -1))
        AddParameter("@PropertyNumAcres", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyNumAcres))
        ' Unlike the matching line in UpdateProperty, 0 is passed here as the third argument.
        AddParameter("@PropertySqFtBuildable", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtBuildable, True, 0))
        ' APN does not go through SqlFormatCharValue. Appending "" turns a Nothing value into an
        ' empty string before it is sent.
        AddParameter("@APN", SqlDbType.VarChar, 30, prop.APN & "")

        ExecuteStoredProcedure()
        Return True
    End Function
    Public Function UpdateProperty(ByVal prop As clsProperty) As Boolean

        SQL = "usp_UpdateProperty"
        InitializeCommand()

        AddParameter("@PropertyUC", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyUC, True, -1))
        AddParameter("@PropertyTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyTypeUC_FK, True, -1))
        AddParameter("@PropertyFileAsName", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyFileAsName))
        AddParameter("@PropertyChildCount", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyChildCount, True, -1))
        AddParameter("@PropertyParentCount", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyParentCount, True, -1))
        AddParameter("@PropertyDescription", SqlDbType.VarChar, 3000, SqlFormatCharValue(prop.PropertyDescription))
        AddParameter("@PropertyStreetNumber", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyStreetNumber))
        AddParameter("@PropertyStreetName", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyStreetName))
        AddParameter("@PropertyCity", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyCity))
        AddParameter("@PropertyState", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyState))
        AddParameter("@PropertyZip", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyZip))
        AddParameter("@PropertyCounty", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyCounty))
        AddParameter("@PropertyLocation", SqlDbType.VarChar, 500, SqlFormatCharValue(prop.PropertyLocation))
        AddParameter("@PropertyNeighborhoodUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNeighborhoodUC_FK, True, -1))
        AddParameter("@PropertyBoroughCode_FK", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBoroughCode_FK))
        AddParameter("@PropertyBlock", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBlock))
        AddParameter("@PropertyLot", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyLot))
        AddParameter("@PropertySqFeet", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFeet, True))
        AddParameter("@PropertyNumberFloors", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberFloors, True))
        AddParameter("@PropertyNumberBeds", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberBeds, True))
        AddParameter("@PropertyNumberBaths", SqlDbType.Decimal, 5, SqlFormatNumberValue(prop.PropertyNumberBaths, True, -1))
        AddParameter("@PropertyNumberRooms", SqlDbType.Decimal, 5, SqlFormatNumberValue(prop.PropertyNumberRooms, True, -1))
        AddParameter("@PropertyRoomLayout", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyRoomLayout))
        AddParameter("@PropertyLotSize", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyLotSize))
        AddParameter("@PropertyBuildingSize", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyBuildingSize))
        AddParameter("@PropertyNumberBuildings", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberBuildings, True))
        AddParameter("@PropertyNumberTotalUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberTotalUnits, True))
        AddParameter("@PropertyNumberCommercialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberCommercialUnits, True))
        AddParameter("@PropertyNumberResidentialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberResidentialUnits, True))
        AddParameter("@PropertyNumberRetailUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberRetailUnits, True))
        AddParameter("@PropertyBuildingCode_FK", SqlDbType.VarChar, 2, SqlFormatCharValue(prop.PropertyBuildingCode_FK))
        AddParameter("@PropertyUnitNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyUnitNumber))
        AddParameter("@PropertyUnitLine", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyUnitLine))
        AddParameter("@PropertyClassificationUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyClassificationUC_FK, True, -1))
        AddParameter("@PropertyOwningEntityABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyOwningEntityABookUC_FK, True, -1))
        AddParameter("@PropertyMainContactABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyMainContactABookUC_FK, True, -1))
        AddParameter("@PropertyMyOwn", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyMyOwn))
        AddParameter("@PropertyEnviroIssues", SqlDbType.Text, 2147483647, SqlFormatCharValue(prop.PropertyEnviroIssues))
        AddParameter("@PropertyPrivate", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyPrivate))
        AddParameter("@PropertyComments", SqlDbType.Text, 2147483647, SqlFormatCharValue(prop.PropertyComments))
        AddParameter("@PropertyDeleted", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyDeleted))
        AddParameter("@PropertyDefaultExpensesLoaded", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.PropertyDefaultExpensesLoaded))
        AddParameter("@PropertyDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(prop.PropertyDateTimeEntered))
        AddParameter("@PropertyWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyWhoEnteredUserLogin_FK))
        AddParameter("@PropertyDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(prop.PropertyDateTimeModified))
        AddParameter("@PropertyWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(prop.PropertyWhoModifiedUserLogin_FK))
        AddParameter("@PropertyImportBatchUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyImportBatchUC_FK, True, -1))
        AddParameter("@PropertyHouseType", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyHouseType, True, -1))
        AddParameter("@PropertyFacade", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyFacade, True, -1))
        AddParameter("@PropertyHeat", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyHeat, True, -1))
        AddParameter("@PropertyWater", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWater, True, -1))
        AddParameter("@PropertyWaste", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWaste, True, -1))
        AddParameter("@PropertyWaterHeat", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyWaterHeat, True, -1))
        AddParameter("@PropertyPool", SqlDbType.Bit, 1, SqlFormatBooleanValue(prop.PropertyPool))
        AddParameter("@PropertyGarage", SqlDbType.Bit, 1, SqlFormatBooleanValue(prop.PropertyGarage))
        AddParameter("@PropertyNumberIndustrialUnits", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyNumberIndustrialUnits, True, -1))
        AddParameter("@PropertySqFtResidential", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtResidential, True))
        AddParameter("@PropertySqFtCommercial", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtCommercial, True))
        AddParameter("@PropertySqFtRetail", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtRetail, True))
        AddParameter("@PropertySqFtIndustrial", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtIndustrial, True))
        AddParameter("@PropertyAutoEntryFromRentRoll", SqlDbType.Bit, 2, SqlFormatBooleanValue(prop.AutoEntryFromRentRoll))
        AddParameter("@PropertyDivisionUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertyDivisionUC_FK, True, -1))
        AddParameter("@PropertyNumAcres", SqlDbType.VarChar, 50, SqlFormatCharValue(prop.PropertyNumAcres))
        AddParameter("@PropertySqFtBuildable", SqlDbType.Int, 4, SqlFormatNumberValue(prop.PropertySqFtBuildable, True))
        AddParameter("@APN", SqlDbType.VarChar, 30, prop.APN & "")


        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Loads only the main row for a code. Each column is appended to "", so a database NULL
    ''' reaches the property as an empty string. When no row matches, prop keeps clsProperty's
    ''' starting values, and the part flags are still cleared below.
    ''' </summary>
    Public Function GetPropertySimple(ByVal UniqueCode As Long) As clsProperty
        Dim ds As New System.Data.DataSet
        Dim dt As System.Data.DataTable
        Dim prop As New clsProperty
        Dim i As Integer

        SQL = "usp_GetProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, UniqueCode)
        ' The result table is named after the procedure and is read back by that name on the next
        ' line.
        FillDataSet(ds, "usp_GetProperty")

        dt = ds.Tables("usp_GetProperty")

        ' Only the first row is read, and any further rows from the procedure are ignored.
        If dt.Rows.Count > 0 Then
            prop.PropertyUC = dt.Rows(0)("PropertyUC") & ""
            prop.PropertyTypeUC_FK = dt.Rows(0)("PropertyTypeUC_FK") & ""
            prop.PropertyFileAsName = dt.Rows(0)("PropertyFileAsName") & ""
            prop.PropertyChildCount = dt.Rows(0)("PropertyChildCount") & ""
            prop.PropertyParentCount = dt.Rows(0)("PropertyParentCount") & ""
            prop.PropertyDescription = dt.Rows(0)("PropertyDescription") & ""
            prop.PropertyStreetNumber = dt.Rows(0)("PropertyStreetNumber") & ""
            prop.PropertyStreetName = dt.Rows(0)("PropertyStreetName") & ""
            prop.PropertyCity = dt.Rows(0)("PropertyCity") & ""
            prop.PropertyState = dt.Rows(0)("PropertyState") & ""
            prop.PropertyZip = dt.Rows(0)("PropertyZip") & ""
            prop.PropertyCounty = dt.Rows(0)("PropertyCounty") & ""
            prop.PropertyLocation = dt.Rows(0)("PropertyLocation") & ""
            prop.PropertyNeighborhoodUC_FK = dt.Rows(0)("PropertyNeighborhoodUC_FK") & ""
            prop.PropertyBoroughCode_FK = dt.Rows(0)("PropertyBoroughCode_FK") & ""
            prop.PropertyBlock = dt.Rows(0)("PropertyBlock") & ""
            prop.PropertyLot = dt.Rows(0)("PropertyLot") & ""
            prop.PropertySqFeet = dt.Rows(0)("PropertySqFeet") & ""
            prop.PropertyNumberFloors = dt.Rows(0)("PropertyNumberFloors") & ""
            prop.PropertyNumberBeds = dt.Rows(0)("PropertyNumberBeds") & ""
            prop.PropertyNumberBaths = dt.Rows(0)("PropertyNumberBaths") & ""
            prop.PropertyNumberRooms = dt.Rows(0)("PropertyNumberRooms") & ""
            prop.PropertyRoomLayout = dt.Rows(0)("PropertyRoomLayout") & ""
            prop.PropertyLotSize = dt.Rows(0)("PropertyLotSize") & ""
            prop.PropertyBuildingSize = dt.Rows(0)("PropertyBuildingSize") & ""
            prop.PropertyNumberBuildings = dt.Rows(0)("PropertyNumberBuildings") & ""
            prop.PropertyNumberTotalUnits = dt.Rows(0)("PropertyNumberTotalUnits") & ""
            prop.PropertyNumberCommercialUnits = dt.Rows(0)("PropertyNumberCommercialUnits") & ""
            prop.PropertyNumberResidentialUnits = dt.Rows(0)("PropertyNumberResidentialUnits") & ""
            prop.PropertyNumberRetailUnits = dt.Rows(0)("PropertyNumberRetailUnits") & ""
            prop.PropertyBuildingCode_FK = dt.Rows(0)("PropertyBuildingCode_FK") & ""
            prop.PropertyUnitNumber = dt.Rows(0)("PropertyUnitNumber") & ""
            prop.PropertyUnitLine = dt.Rows(0)("PropertyUnitLine") & ""
            prop.PropertyClassificationUC_FK = dt.Rows(0)("PropertyClassificationUC_FK") & ""
            prop.PropertyOwningEntityABookUC_FK = dt.Rows(0)("PropertyOwningEntityABookUC_FK") & ""
            prop.PropertyMainContactABookUC_FK = dt.Rows(0)("PropertyMainContactABookUC_FK") & ""
            prop.PropertyMyOwn = dt.Rows(0)("PropertyMyOwn") & ""
            prop.PropertyEnviroIssues = dt.Rows(0)("PropertyEnviroIssues") & ""
            prop.PropertyPrivate = dt.Rows(0)("PropertyPrivate") & ""
            prop.PropertyComments = dt.Rows(0)("PropertyComments") & ""
            prop.PropertyDeleted = dt.Rows(0)("PropertyDeleted") & ""
            prop.PropertyDefaultExpensesLoaded = dt.Rows(0)("PropertyDefaultExpensesLoaded") & ""
            prop.PropertyDateTimeEntered = dt.Rows(0)("PropertyDateTimeEntered") & ""
            prop.PropertyWhoEnteredUserLogin_FK = dt.Rows(0)("PropertyWhoEnteredUserLogin_FK") & ""
            prop.PropertyDateTimeModified = dt.Rows(0)("PropertyDateTimeModified") & ""
            prop.PropertyWhoModifiedUserLogin_FK = dt.Rows(0)("PropertyWhoModifiedUserLogin_FK") & ""
            prop.PropertyImportBatchUC_FK = dt.Rows(0)("PropertyImportBatchUC_FK") & ""
            prop.PropertyHouseType = dt.Rows(0)("PropertyHouseType") & ""
            prop.PropertyFacade = dt.Rows(0)("PropertyFacade") & ""
            prop.PropertyHeat = dt.Rows(0)("PropertyHeat") & ""
            prop.PropertyWater = dt.Rows(0)("PropertyWater") & ""
            prop.PropertyWaste = dt.Rows(0)("PropertyWaste") & ""
            prop.PropertyWaterHeat = dt.Rows(0)("PropertyWaterHeat") & ""
            prop.PropertyPool = dt.Rows(0)("PropertyPool") & ""
            prop.PropertyGarage = dt.Rows(0)("PropertyGarage") & ""
            prop.PropertyNumberIndustrialUnits = dt.Rows(0)("PropertyNumberIndustrialUnits") & ""
            prop.PropertySqFtResidential = dt.Rows(0)("PropertySqFtResidential") & ""
            prop.PropertySqFtCommercial = dt.Rows(0)("PropertySqFtCommercial") & ""
            prop.PropertySqFtRetail = dt.Rows(0)("PropertySqFtRetail") & ""
            prop.PropertySqFtIndustrial = dt.Rows(0)("PropertySqFtIndustrial") & ""
            prop.AutoEntryFromRentRoll = dt.Rows(0)("PropertyAutoEntryFromRentRoll") & ""
            prop.PropertyDivisionUC_FK = dt.Rows(0)("PropertyDivisionUC_FK") & ""
            prop.PropertyNumAcres = dt.Rows(0)("PropertyNumAcres") & ""
            prop.PropertySqFtBuildable = dt.Rows(0)("PropertySqFtBuildable") & ""
            ' The column is PropertyAPN, while the save methods send @APN. Both map to prop.APN.
            prop.APN = dt.Rows(0)("PropertyAPN") & ""
        End If

        ' Every part flag is cleared so that a later SaveProperty on this object writes only the
        ' main row. The loop starts at 1, so the enum's parts are expected to run from 1 to
        ' NUM_PARTS.
        For i = 1 To clsProperty.NUM_PARTS
            prop.InitializedPart(i) = False
        Next i

        Return prop
    End Function
    ''' <summary>
    ''' Full load: the main row comes from GetPropertySimple, and then every part numbered 1 to
    ''' NUM_PARTS is loaded through InitializePart. InitializePart also sets each part's flag, so
    ''' saving the result writes back every part. Parts load in enum order, which matters for
    ''' expenses because they read the financial part.
    ''' </summary>
    Public Function GetProperty(ByVal UniqueCode As Long) As clsProperty
        Dim prop As clsProperty
        Dim i As Integer

        prop = GetPropertySimple(UniqueCode)

        For i = 1 To clsProperty.NUM_PARTS
            InitializePart(prop, i)
        Next i

        Return prop
    End Function
    ''' <summary>
    ''' Loads one part into prop from its helper, keyed by prop.PropertyUC, and then marks the part
    ''' as loaded. A part value with no Case below still has its flag set. Calling this again for
    ''' the same part reloads it and replaces the collection held on prop.
    ''' </summary>
    Public Sub InitializePart(ByVal prop As clsProperty, ByVal part As clsProperty.eParts)
        Select Case part
            Case clsProperty.eParts.eFinancials
                prop.PropertyFinancial = objPropertyFinancial.GetPropertyFinancial(prop.PropertyUC)
            Case clsProperty.eParts.eRentRoll
                prop.RentRollCollection = objRentRoll.GetRentRollCollection(prop.PropertyUC)
            Case clsProperty.eParts.eExpense
                'we need to find out the range of years for the return and budget amounts that we will base our expense collection off of
                objExpenses.GetExpensesCollectionMaxandMinYear(prop)
                ' The year range is read from prop.PropertyFinancial right after
                ' GetExpensesCollectionMaxandMinYear is given the whole property, so that object
                ' has to exist by then. In GetProperty the financial part is loaded first only if
                ' eFinancials has a lower number than eExpense.
                prop.ExpensesCollection = objExpenses.GetExpensesCollection(prop.PropertyUC, prop.PropertyFinancial.PropertyFinancialsExpensesYrMin, prop.PropertyFinancial.PropertyFinancialsExpensesYrMax)
            Case clsProperty.eParts.eIncome
                prop.AddIncomeCollection = objAddIncome.GetAddIncomeCollection(prop.PropertyUC)
            Case clsProperty.eParts.eRelatedContacts
                prop.RelatedContactCollection = objRelatedContact.GetRelatedContactCollectionOnProperty(prop.PropertyUC)
            Case clsProperty.eParts.eCustomFields
                prop.CustomAttributeCollection = objCustomAttribute.GetCustomAttributeCollection(FenriLio.Enums.eTables.ePropertyTable, prop.PropertyUC)
            Case clsProperty.eParts.eRelatedSalespeople
                prop.PropertyRelatedSalespeopleCollection = objPropertyRelatedSalespeople.GetRelatedSalespeopleCollectionOnProperty(prop.PropertyUC)
            Case clsProperty.eParts.eClosingCosts
                prop.ClosingCostsCollection = objClosingCosts.GetClosingCostsCollection(prop.PropertyUC)
            Case clsProperty.eParts.eTransactions
                ' Three separate reads, one for each deal kind. They share the eTransactions flag,
                ' as they do in SaveProperty.
                prop.DealFinancingCollection = objDealFinancing.GetDealFinancingCollection(prop.PropertyUC)
                prop.DealBrokerageCollection = objDealBrokerage.GetDealBrokerageCollection(prop.PropertyUC)
                prop.DealLeasingCollection = objDealLeasing.GetDealLeasingCollection(prop.PropertyUC)
            Case clsProperty.eParts.ePropertyParentChildRelationships
                ' Both lists come back as comma-separated codes, or as Nothing when there are
                ' none.
                prop.PropertyParentUCs = GetParentPropertyUCs(prop.PropertyUC)
                prop.PropertyChildUCs = GetChildPropertyUCs(prop.PropertyUC)
        End Select

        'indicate this part is initialized so that we don't do this processing again
        prop.InitializedPart(part) = True
    End Sub
    ''' <summary>
    ''' Runs usp_DeletePropertyFake for the code and returns True once it returns. Unlike
    ''' DeleteProperty, it makes a single procedure call and touches none of the helper records.
    ''' RecoverProperty below follows the same single-call pattern with usp_RecoverProperty.
    ''' </summary>
    Function DeletePropertyFake(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeletePropertyFake"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True
    End Function
    Function RecoverProperty(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_RecoverProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Removes the property and its dependents in a fixed order: helper records first, then
    ''' appointment and to-do links, and the main row last through usp_DeleteProperty. Each helper
    ''' deletes by the same property code. Returns True once the final procedure call returns.
    ''' </summary>
    Public Function DeleteProperty(ByVal UniqueCode As Long) As Boolean

        'delete subrecords/extensions of property record

        'delete property financial record (extension), related rent roll, expense,additional income and closing costs records
        objPropertyFinancial.DeletePropertyFinancial(UniqueCode)
        objRentRoll.DeleteRentRollsOnProperty(UniqueCode)
        objExpenses.DeleteExpensesOnProperty(UniqueCode)
        objAddIncome.DeleteAddIncomeOnProperty(UniqueCode)
        objClosingCosts.DeleteClosingCostsOnProperty(UniqueCode)

        'delete deal financing, brokerage and leasing records on property
        objDealFinancing.DeleteDealFinancingsOnProperty(UniqueCode)
        objDealBrokerage.DeleteDealBrokeragesOnProperty(UniqueCode)
        objDealLeasing.DeleteDealLeasingsOnProperty(UniqueCode)

        'delete related contact records on property
        objRelatedContact.DeleteRelatedContactsOnProperty(UniqueCode)

        'delete Custom Attribute data associated with this record
        objCustomAttribute.DeleteCustomAttributesOnRecord(FenriLio.Enums.eTables.ePropertyTable, UniqueCode)

        'delete related salesperson records on property
        objPropertyRelatedSalespeople.DeleteRelatedSalespeopleOnProperty(UniqueCode, True)
        ' Called once with True and once with False, so both variants of this helper's delete run
        ' for the property.
        objPropertyRelatedSalespeople.DeleteRelatedSalespeopleOnProperty(UniqueCode, False)


        ' Two DELETE statements are sent in one batch, separated by a line break, with the numeric
        ' code concatenated into the text. ExecuteStoredProcedure is used here for plain SQL as
        ' well as for procedure names.
        SQL = "DELETE FROM tblAppointmentRelatedProperties WHERE PropertyUC_FK=" & UniqueCode & vbCrLf & _
              " DELETE FROM tblToDoItemRelatedProperties WHERE PropertyUC_FK=" & UniqueCode

        InitializeCommand()
        ' This command has no parameters, because the code is already part of the SQL text.
        ExecuteStoredProcedure()

        'now for the main event :-) delete the record
        SQL = "usp_DeleteProperty"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        Return True
    End Function
    ''' <summary>
    ''' Returns every classification row ordered by PropertyClassificationType, in a table named
    ''' PropertyClassTypes.
    ''' </summary>
    Public Function GetPropertyClass() As System.Data.DataSet
        Dim ds As New System.Data.Dataset

        SQL = "SELECT * FROM tblPropertyClassification ORDER BY PropertyClassificationType"
        InitializeCommand()

        FillDataSet(ds, "PropertyClassTypes")

        Return ds
    End Function

    ''' <summary>
    ''' Callers find the result in the table named ABookEntryType.
    ''' </summary>
    Public Function GetPropertyClass(ByVal ABookUC As Long) As System.Data.DataSet

        Dim ds As New System.Data.Dataset

        InitializeCommand()
        FillDataSet(ds, "ABookEntryType")

        Return ds
    End Function
    Public Function GetPropertyListByClass(ByVal pClassType As Integer, _
                                        ByVal pABookUCs As String, _
                                        ByVal ts As clsAdmin.clsTeamSettings, _
                                        ByVal teamucs As String, _
                                        ByVal pOnlyMyProperties As Boolean, _
                                        ByVal UserIDs As String, _
                                        ByVal pCanView As Boolean, _
                                        ByVal pCanApprove As Boolean, _
                                        ByVal pShowUnits As Boolean, Optional ByVal pPropertyUC As Long = 0) As System.Data.DataSet

        'old sp
        'usp_GetPropertyList_ByClassification    
        'new sp which includes parameters for teams in case this is enabled. Team sp includes user code param.
        'usp_GetPropertyList_ByClassification_Teams    

        Dim ds As New System.Data.Dataset

        If DataFormat.GetBooleanFromString(ts.EnableTeams) Then
            SQL = "usp_GetPropertyList_ByClassification_Teams"
            ' Worked example: with teams on but filtering off, teamucs "" becomes "0" and "4,7"
            ' becomes "0,4,7". With filtering on, the list is passed as given. teamucs is ByVal,
            ' so the caller's string is unchanged.
            If Not DataFormat.GetBooleanFromString(ts.FilterByTeams) Then
                'when we want to bring back everything, we don't pass in a team ucs - but we must still pass in a value
                'so that we are passing the correct number of parameters - we need to prepend a 0 to the incoming team string
                teamucs = "0" & IIf(teamucs = "", "", ",") & teamucs
            End If
        Else
            SQL = "usp_GetPropertyList_ByClassification"
        End If

        InitializeCommand()

        If pClassType <> 0 Then
            AddParameter("@PropertyClassificationUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(pClassType), True, -1))
        End If

        AddParameter("@ABookUCs", SqlDbType.VarChar, 1000, SqlFormatCharValue(pABookUCs))
        ' CStr turns each Boolean into "True" or "False" before SqlFormatBooleanValue formats it.
        AddParameter("@MyProperties", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(pOnlyMyProperties)))
        AddParameter("@UserIDs", SqlDbType.VarChar, 4000, SqlFormatCharValue(UserIDs))
        AddParameter("@CanView", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(pCanView)))
        AddParameter("@CanApprove", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(pCanApprove)))
        AddParameter("@ShowUnits", SqlDbType.Bit, 1, SqlFormatBooleanValue(CStr(pShowUnits)))

        If DataFormat.GetBooleanFromString(ts.EnableTeams) Then
            ' This parameter is added only on the _Teams path, so the parameter count matches
            ' whichever procedure SQL names.
            AddParameter("@TeamString", SqlDbType.VarChar, 4000, teamucs)
        End If


        'this added so that we can use this function to look up the category for a single property - speeds up load time!
        If pPropertyUC <> 0 Then
            AddParameter("@PropertyUC", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(pPropertyUC), True, -1))
        End If


        ' The table keeps this name on both paths, and callers look it up by that name.
        FillDataSet(ds, "usp_GetPropertyList_ByClassification")

        Return ds
    End Function
    ''' <summary>
    ''' Runs caller-built SQL text as it is and returns the rows. The caller supplies the complete
    ''' statement, including any filtering by user.
    ''' </summary>
    Public Function GetPropertiesForUser(ByVal sqlText As String) As DataTable
        Dim dt As New DataTable
        SQL = sqlText
        InitializeCommand()
        FillDataTable(dt)
        Return dt
    End Function

    ''' <summary>
    ''' Returns whatever rows usp_CanUserViewProperty gives for the user code list and the property.
    ''' The caller decides the answer from those rows. CanUserEditProperty below does the same with
    ''' the edit procedure.
    ''' </summary>
    Function CanUserViewProperty(ByVal UserUCs As String, ByVal PropertyUC As Integer) As DataTable
        Dim dt As New DataTable
        SQL = "usp_CanUserViewProperty"
        InitializeCommand()
        AddParameter("@UserUCs", SqlDbType.VarChar, 1000, UserUCs)
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataTable(dt)
        Return dt
    End Function
    Function CanUserEditProperty(ByVal UserUCs As String, ByVal PropertyUC As Integer) As DataTable
        Dim dt As New DataTable
        SQL = "usp_CanUserEditProperty"
        InitializeCommand()
        AddParameter("@UserUCs", SqlDbType.VarChar, 1000, UserUCs)
        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataTable(dt)
        Return dt
    End Function
    ''' <summary>
    ''' Returns the StatusOrder of the first row as text. When no row comes back, the function
    ''' result is never assigned and stays Nothing, which VB string comparison treats as equal to
    ''' "".
    ''' </summary>
    Function GetStatusOrder(ByVal UniqueCode As Integer) As String
        Dim ds As New System.Data.DataSet
        Dim dt As System.Data.DataTable

        SQL = "usp_GetStatusOrder"
        InitializeCommand()
        AddParameter("@StatusUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetStatusOrder")

        dt = ds.Tables("usp_GetStatusOrder")

        If dt.Rows.Count > 0 Then
            GetStatusOrder = dt.Rows(0)("StatusOrder") & ""
        End If
    End Function
    ''' <summary>
    ''' Returns the rows of usp_GetPropertyDataControlInfo for one property.
    ''' </summary>
    Function GetPropertyDataControlInfo(ByVal propertyuc As Long) As DataTable
        Dim dt As New DataTable

        SQL = "usp_GetPropertyDataControlInfo"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, propertyuc)
        FillDataTable(dt)
        Return dt

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of this property's parent codes from tblPropertyHierarchy. The
    ''' If treats a nonzero Val as True, so NULL, 0 or non-numeric values are skipped. For example,
    ''' rows 12, NULL and 15 give "12,15". With no usable rows the function result is never assigned
    ''' and stays Nothing, which equals "" in the comparisons made by SaveProperty and
    ''' RemoveParentPropertyRelationships. The query has no ORDER BY, so the list follows whatever
    ''' row order comes back.
    ''' </summary>
    Public Function GetParentPropertyUCs(ByVal PropertyUC As Long) As String
        Dim dt As System.Data.DataTable
        Dim i As Integer

        ' The code is concatenated into the SQL text. As a Long, it can only contribute digits and
        ' a sign.
        SQL = "SELECT ParentProperty FROM tblPropertyHierarchy WHERE ChildProperty=" & PropertyUC

        InitializeCommand()
        dt = GetDataTable()

        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                If Val(dt.Rows(i)("ParentProperty") & "") Then
                    GetParentPropertyUCs = GetParentPropertyUCs & IIf(GetParentPropertyUCs = "", "", ",") & Val(dt.Rows(i)("ParentProperty"))
                End If
            Next i
        End If
    End Function
    ''' <summary>
    ''' Works like GetParentPropertyUCs in the other direction. It lists the codes of properties
    ''' that have this one as their parent, skips zero or empty values, and returns Nothing when
    ''' there are none.
    ''' </summary>
    Public Function GetChildPropertyUCs(ByVal PropertyUC As Long) As String
        Dim dt As System.Data.DataTable
        Dim i As Integer

        SQL = "SELECT ChildProperty FROM tblPropertyHierarchy WHERE ParentProperty=" & PropertyUC

        InitializeCommand()
        dt = GetDataTable()

        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                If Val(dt.Rows(i)("ChildProperty") & "") Then
                    GetChildPropertyUCs = GetChildPropertyUCs & IIf(GetChildPropertyUCs = "", "", ",") & Val(dt.Rows(i)("ChildProperty"))
                End If
            Next i
        End If
    End Function

    ''' <summary>
    ''' Returns the parent code from the first row only. With no ORDER BY, which parent counts as
    ''' first is up to the database when there are several. Returns 0 when there is no parent row or
    ''' its value is 0 or NULL, since the Long result is then never assigned.
    ''' </summary>
    Public Function GetFirstParentPropertyUC(ByVal PropertyUC As Long) As Long
        Dim dt As System.Data.DataTable

        SQL = "SELECT ParentProperty FROM tblPropertyHierarchy WHERE ChildProperty=" & PropertyUC

        InitializeCommand()
        dt = GetDataTable()

        If dt.Rows.Count > 0 Then
            If Val(dt.Rows(0)("ParentProperty") & "") Then
                GetFirstParentPropertyUC = Val(dt.Rows(0)("ParentProperty"))
            End If
        End If
    End Function

    ''' <summary>
    ''' Adds one parent/child row after checking that it is not already there, then recomputes the
    ''' stored counts on both properties. For a pair that already exists, nothing is written and the
    ''' counts stay as they are. It returns True either way.
    ''' </summary>
    Public Function SavePropertyRelationship(ByVal ParentPropertyUC As Long, _
                                            ByVal ChildPropertyUC As Long) As Boolean
        'adds a new parent/child property relationship
        Dim dt As DataTable

        SQL = "SELECT ParentProperty FROM tblPropertyHierarchy WHERE ParentProperty=" & ParentPropertyUC & " AND ChildProperty=" & ChildPropertyUC

        InitializeCommand()
        dt = GetDataTable()

        'only add the relationship if it does not exist yet
        If dt.Rows.Count = 0 Then
            ' Both codes are concatenated into the INSERT text, and the command runs without
            ' parameters.
            SQL = "INSERT INTO tblPropertyHierarchy(ParentProperty, ChildProperty) VALUES(" & ParentPropertyUC & "," & ChildPropertyUC & ")"
            InitializeCommand()
            ExecuteStoredProcedure()

            'update parent/child counts
            UpdatePropertyParentChildCounts(ParentPropertyUC)
            UpdatePropertyParentChildCounts(ChildPropertyUC)
        End If


        SavePropertyRelationship = True
    End Function
    ''' <summary>
    ''' Recomputes both stored counts for one property from tblPropertyHierarchy rather than
    ''' adjusting them, so repeated calls give the same result. For example, rows (12,20), (12,21)
    ''' and (5,12), written as (parent, child), give property 12 a PropertyChildCount of 2 and a
    ''' PropertyParentCount of 1.
    ''' </summary>
    Function UpdatePropertyParentChildCounts(ByVal PropertyUC As Long) As Boolean

        'updates parent and child counts based on current number of records in tblPropertyHierarchy for this property
        SQL = "UPDATE tblProperty SET tblProperty.PropertyChildCount=(SELECT COUNT(*) AS Expr1 FROM tblPropertyHierarchy WHERE ParentProperty = " & PropertyUC & ") WHERE PropertyUC=" & PropertyUC
        InitializeCommand()
        ExecuteStoredProcedure()


        SQL = "UPDATE tblProperty SET tblProperty.PropertyParentCount=(SELECT COUNT(*) AS Expr1 FROM tblPropertyHierarchy WHERE ChildProperty = " & PropertyUC & ") WHERE PropertyUC=" & PropertyUC
        InitializeCommand()
        ExecuteStoredProcedure()

        UpdatePropertyParentChildCounts = True
    End Function
    ''' <summary>
    ''' Deletes every link where this property is the child, then recomputes counts on it and on
    ''' each former parent. For example, property 20 with parents "12,15" loses both rows: its
    ''' parent count becomes 0, and 12 and 15 each drop by one child. Links where 20 is the parent
    ''' stay in place.
    ''' </summary>
    Public Function RemoveParentPropertyRelationships(ByVal PropertyUC As Long) As Boolean
        Dim parents As String
        Dim i As Integer
        Dim arrLeft() As String

        'get parents before we delete them
        parents = GetParentPropertyUCs(PropertyUC)

        SQL = "DELETE FROM tblPropertyHierarchy WHERE ChildProperty=" & PropertyUC

        'delete relationships for parents
        InitializeCommand()
        ExecuteStoredProcedure()

        'update parent/child counts
        UpdatePropertyParentChildCounts(PropertyUC)

        ' Nothing from GetParentPropertyUCs compares equal to "", so the loop is skipped when
        ' there were no parents.
        If parents <> "" Then
            'split out parents into an array so that we can update parents also
            arrLeft = Split(parents, ",")

            ' Each entry is a code produced by GetParentPropertyUCs, so Val reads it directly, and
            ' each former parent has its child count recomputed.
            For i = 0 To UBound(arrLeft)
                UpdatePropertyParentChildCounts(Val(arrLeft(i)))
            Next i
        End If

        RemoveParentPropertyRelationships = True
    End Function
    ''' <summary>
    ''' Mirror of RemoveParentPropertyRelationships. It deletes links where this property is the
    ''' parent and recomputes counts on it and on each former child. Links where it is a child
    ''' remain.
    ''' </summary>
    Public Function RemovePropertyChildRelationships(ByVal PropertyUC As Long) As Boolean
        Dim children As String
        Dim i As Integer
        Dim arrLeft() As String

        'get children before we delete them
        children = GetChildPropertyUCs(PropertyUC)

        SQL = "DELETE FROM tblPropertyHierarchy WHERE ParentProperty=" & PropertyUC

        'delete relationships for children
        InitializeCommand()
        ExecuteStoredProcedure()

        'update parent/child counts
        UpdatePropertyParentChildCounts(PropertyUC)

        If children <> "" Then
            'split out children into an array so that we can update children also
            arrLeft = Split(children, ",")

            For i = 0 To UBound(arrLeft)
                UpdatePropertyParentChildCounts(Val(arrLeft(i)))
            Next i
        End If

        RemovePropertyChildRelationships = True
    End Function
    ''' <summary>
    ''' Returns the totals from usp_GetPackageTotals for one package property, taken from the table
    ''' of that name.
    ''' </summary>
    Public Function GetPackageTotals(ByVal packagepropuc As Long) As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetPackageTotals"
        InitializeCommand()
        AddParameter("@packagepropuc", SqlDbType.Int, 4, packagepropuc)

        FillDataSet(ds, "usp_GetPackageTotals")
        dt = ds.Tables("usp_GetPackageTotals")

        Return dt
    End Function
    ''' <summary>
    ''' Reads PropertyTypeMode for the property and converts the text to the enum. With no rows, the
    ''' unassigned result is the enum's zero value.
    ''' </summary>
    Public Function GetPropertyTypeMode(ByVal uc As Long) As ePropertyTypeMode
        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetPropertyTypeMode"
        InitializeCommand()
        AddParameter("@PropertyUC", SqlDbType.Int, 4, uc)

        FillDataSet(ds, "usp_GetPropertyTypeMode")
        dt = ds.Tables("usp_GetPropertyTypeMode")

        If dt.Rows.Count > 0 Then
            GetPropertyTypeMode = CInt(dt.Rows(0)("PropertyTypeMode") & "")
        End If

    End Function
    ''' <summary>
    ''' Makes one procedure call for the property and returns True once it returns.
    ''' </summary>
    Public Function RemovePropertyFromPackage(ByVal propuc As Long) As Boolean
        SQL = "usp_RemovePropertyFromPackage"
        InitializeCommand()
        AddParameter("@propuc", SqlDbType.Int, 4, propuc)
        ExecuteStoredProcedure()
        RemovePropertyFromPackage = True
    End Function
    ''' <summary>
    ''' Returns the rows from usp_GetPropertiesInPackage for one package code, taken from the table
    ''' of that name.
    ''' </summary>
    Public Function GetPropertiesInPackage(ByVal packageuc As Long) As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetPropertiesInPackage"
        InitializeCommand()
        AddParameter("@packageuc", SqlDbType.Int, 4, packageuc)

        FillDataSet(ds, "usp_GetPropertiesInPackage")
        dt = ds.Tables("usp_GetPropertiesInPackage")

        Return dt
    End Function
    ''' <summary>
    ''' Returns the rows from usp_GetPackageIETotals for one package code, taken from the table of
    ''' that name.
    ''' </summary>
    Public Function GetPackageIETotals(ByVal packageuc As Long) As DataTable
        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetPackageIETotals"
        InitializeCommand()
        AddParameter("@packageuc", SqlDbType.Int, 4, packageuc)

        FillDataSet(ds, "usp_GetPackageIETotals")
        dt = ds.Tables("usp_GetPackageIETotals")

        Return dt
    End Function
End Class
