Option Strict Off
Option Explicit On

Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_PropertyData_ResidentialListDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_PropertyData_ResidentialListRow
            Get
                Return CType(Me.Rows(index),Crystal_PropertyData_ResidentialListRow)
            End Get
        End Property
        
        Friend ReadOnly Property PropertyFacadeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFacade
            End Get
        End Property
        
        Friend ReadOnly Property PropertyHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyHeat
            End Get
        End Property
        
        Friend ReadOnly Property PropertyWaterColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWater
            End Get
        End Property
        
        Friend ReadOnly Property PropertyWasteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWaste
            End Get
        End Property
        
        Friend ReadOnly Property PropertyWaterHeatColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyWaterHeat
            End Get
        End Property
        
        Friend ReadOnly Property PropertyPoolColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyPool
            End Get
        End Property
        
        Friend ReadOnly Property PropertyGarageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyGarage
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationIsUnitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsUnit
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationIsSingleFamilyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsSingleFamily
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationIsResidentialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationIsResidential
            End Get
        End Property
        
        Friend ReadOnly Property BuildingCodeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuildingCodeDescription
            End Get
        End Property
        
        Friend ReadOnly Property PropertyUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC
            End Get
        End Property
        
        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property
        
        Friend ReadOnly Property BoroughDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBoroughDescription
            End Get
        End Property
        
        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property
        
        Friend ReadOnly Property StatusCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusCode
            End Get
        End Property
        
        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property
        
        Friend ReadOnly Property MainContactPhoneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContactPhone
            End Get
        End Property
        
        Friend ReadOnly Property Logo1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogo1
            End Get
        End Property
        
        Friend ReadOnly Property LogoUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLogoUC
            End Get
        End Property
        
        Public Overloads Sub AddCrystal_PropertyData_ResidentialListRow(ByVal row As Crystal_PropertyData_ResidentialListRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddCrystal_PropertyData_ResidentialListRow( _
                    ByVal PropertyFileAsName As String,  _
                    ByVal PropertyTypeUC_FK As Integer,  _
                    ByVal PropertyDescription As String,  _
                    ByVal PropertyAddress As String,  _
                    ByVal PropertyCityStateZip As String,  _
                    ByVal PropertyCounty As String,  _
                    ByVal PropertyLocation As String,  _
                    ByVal PropertyBlock As String,  _
                    ByVal PropertyLot As String,  _
                    ByVal PropertySqFeet As Integer,  _
                    ByVal PropertyNumberFloors As Integer,  _
                    ByVal PropertyNumberBeds As Integer,  _
                    ByVal PropertyNumberBaths As Decimal,  _
                    ByVal PropertyWhoModifiedUserLogin_FK As String,  _
                    ByVal PropertyNumberRooms As Decimal,  _
                    ByVal PropertyRoomLayout As String,  _
                    ByVal PropertyLotSize As String,  _
                    ByVal PropertyBuildingSize As String,  _
                    ByVal PropertyNumberBuildings As Integer,  _
                    ByVal PropertyNumberTotalUnits As Integer,  _
                    ByVal PropertyNumberCommercialUnits As Integer,  _
                    ByVal PropertyNumberResidentialUnits As Integer,  _
                    ByVal PropertyNumberRetailUnits As Integer,  _
                    ByVal PropertyUnitNumber As String,  _
                    ByVal PropertyUnitLine As String,  _
                    ByVal PropertyClassificationUC_FK As Integer,  _
                    ByVal PropertyOwningEntityName As String,  _
                    ByVal PropertyMainContactABookUC_FK As Integer,  _
                    ByVal PropertyMyOwn As Boolean,  _
                    ByVal PropertyEnviroIssues As String,  _
                    ByVal PropertyPrivate As Boolean,  _
                    ByVal PropertyComments As String,  _
                    ByVal PropertyDeleted As Boolean,  _
                    ByVal PropertyDateTimeEntered As Date,  _
                    ByVal PropertyWhoEnteredUserLogin_FK As String,  _
                    ByVal PropertyDateTimeModified As Date,  _
                    ByVal PropertyHouseType As String,  _
                    ByVal PropertyFacade As String,  _
                    ByVal PropertyHeat As String,  _
                    ByVal PropertyWater As String,  _
                    ByVal PropertyWaste As String,  _
                    ByVal PropertyWaterHeat As String,  _
                    ByVal PropertyPool As Boolean,  _
                    ByVal PropertyGarage As Boolean,  _
                    ByVal PropertyClassificationType As String,  _
                    ByVal PropertyClassificationIsUnit As Boolean,  _
                    ByVal PropertyClassificationIsSingleFamily As Boolean,  _
                    ByVal PropertyClassificationIsResidential As Boolean,  _
                    ByVal BuildingCodeDescription As String,  _
                    ByVal PropertyUC As Integer,  _
                    ByVal Neighborhood As String,  _
                    ByVal BoroughDescription As String,  _
                    ByVal DealBrokerageAskingPrice As Decimal,  _
                    ByVal StatusCode As String,  _
                    ByVal MainContact As String,  _
                    ByVal MainContactPhone As String,  _
                    ByVal Logo1 As Byte(),  _
                    ByVal LogoUC As Integer) As Crystal_PropertyData_ResidentialListRow
            Dim rowCrystal_PropertyData_ResidentialListRow As Crystal_PropertyData_ResidentialListRow = CType(Me.NewRow,Crystal_PropertyData_ResidentialListRow)
            Dim columnValuesArray() As Object = New Object() {PropertyFileAsName, PropertyTypeUC_FK, PropertyDescription, PropertyAddress, PropertyCityStateZip, PropertyCounty, PropertyLocation, PropertyBlock, PropertyLot, PropertySqFeet, PropertyNumberFloors, PropertyNumberBeds, PropertyNumberBaths, PropertyWhoModifiedUserLogin_FK, PropertyNumberRooms, PropertyRoomLayout, PropertyLotSize, PropertyBuildingSize, PropertyNumberBuildings, PropertyNumberTotalUnits, PropertyNumberCommercialUnits, PropertyNumberResidentialUnits, PropertyNumberRetailUnits, PropertyUnitNumber, PropertyUnitLine, PropertyClassificationUC_FK, PropertyOwningEntityName, PropertyMainContactABookUC_FK, PropertyMyOwn, PropertyEnviroIssues, PropertyPrivate, PropertyComments, PropertyDeleted, PropertyDateTimeEntered, PropertyWhoEnteredUserLogin_FK, PropertyDateTimeModified, PropertyHouseType, PropertyFacade, PropertyHeat, PropertyWater, PropertyWaste, PropertyWaterHeat, PropertyPool, PropertyGarage, PropertyClassificationType, PropertyClassificationIsUnit, PropertyClassificationIsSingleFamily, PropertyClassificationIsResidential, BuildingCodeDescription, PropertyUC, Neighborhood, BoroughDescription, DealBrokerageAskingPrice, StatusCode, MainContact, MainContactPhone, Logo1, LogoUC}
            rowCrystal_PropertyData_ResidentialListRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCrystal_PropertyData_ResidentialListRow)
            Return rowCrystal_PropertyData_ResidentialListRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Crystal_PropertyData_ResidentialListDataTable = CType(MyBase.Clone,Crystal_PropertyData_ResidentialListDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Crystal_PropertyData_ResidentialListDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnPropertyFileAsName = Me.Columns("PropertyFileAsName")
            Me.columnPropertyTypeUC_FK = Me.Columns("PropertyTypeUC_FK")
            Me.columnPropertyDescription = Me.Columns("PropertyDescription")
            Me.columnPropertyAddress = Me.Columns("PropertyAddress")
            Me.columnPropertyCityStateZip = Me.Columns("PropertyCityStateZip")
            Me.columnPropertyCounty = Me.Columns("PropertyCounty")
            Me.columnPropertyLocation = Me.Columns("PropertyLocation")
            Me.columnPropertyBlock = Me.Columns("PropertyBlock")
            Me.columnPropertyLot = Me.Columns("PropertyLot")
            Me.columnPropertySqFeet = Me.Columns("PropertySqFeet")
            Me.columnPropertyNumberFloors = Me.Columns("PropertyNumberFloors")
            Me.columnPropertyNumberBeds = Me.Columns("PropertyNumberBeds")
            Me.columnPropertyNumberBaths = Me.Columns("PropertyNumberBaths")
            Me.columnPropertyWhoModifiedUserLogin_FK = Me.Columns("PropertyWhoModifiedUserLogin_FK")
            Me.columnPropertyNumberRooms = Me.Columns("PropertyNumberRooms")
            Me.columnPropertyRoomLayout = Me.Columns("PropertyRoomLayout")
            Me.columnPropertyLotSize = Me.Columns("PropertyLotSize")
            Me.columnPropertyBuildingSize = Me.Columns("PropertyBuildingSize")
            Me.columnPropertyNumberBuildings = Me.Columns("PropertyNumberBuildings")
            Me.columnPropertyNumberTotalUnits = Me.Columns("PropertyNumberTotalUnits")
            Me.columnPropertyNumberCommercialUnits = Me.Columns("PropertyNumberCommercialUnits")
            Me.columnPropertyNumberResidentialUnits = Me.Columns("PropertyNumberResidentialUnits")
            Me.columnPropertyNumberRetailUnits = Me.Columns("PropertyNumberRetailUnits")
            Me.columnPropertyUnitNumber = Me.Columns("PropertyUnitNumber")
            Me.columnPropertyUnitLine = Me.Columns("PropertyUnitLine")
            Me.columnPropertyClassificationUC_FK = Me.Columns("PropertyClassificationUC_FK")
            Me.columnPropertyOwningEntityName = Me.Columns("PropertyOwningEntityName")
            Me.columnPropertyMainContactABookUC_FK = Me.Columns("PropertyMainContactABookUC_FK")
            Me.columnPropertyMyOwn = Me.Columns("PropertyMyOwn")
            Me.columnPropertyEnviroIssues = Me.Columns("PropertyEnviroIssues")
            Me.columnPropertyPrivate = Me.Columns("PropertyPrivate")
            Me.columnPropertyComments = Me.Columns("PropertyComments")
            Me.columnPropertyDeleted = Me.Columns("PropertyDeleted")
            Me.columnPropertyDateTimeEntered = Me.Columns("PropertyDateTimeEntered")
            Me.columnPropertyWhoEnteredUserLogin_FK = Me.Columns("PropertyWhoEnteredUserLogin_FK")
            Me.columnPropertyDateTimeModified = Me.Columns("PropertyDateTimeModified")
            Me.columnPropertyHouseType = Me.Columns("PropertyHouseType")
            Me.columnPropertyFacade = Me.Columns("PropertyFacade")
            Me.columnPropertyHeat = Me.Columns("PropertyHeat")
            Me.columnPropertyWater = Me.Columns("PropertyWater")
            Me.columnPropertyWaste = Me.Columns("PropertyWaste")
            Me.columnPropertyWaterHeat = Me.Columns("PropertyWaterHeat")
            Me.columnPropertyPool = Me.Columns("PropertyPool")
            Me.columnPropertyGarage = Me.Columns("PropertyGarage")
            Me.columnPropertyClassificationType = Me.Columns("PropertyClassificationType")
            Me.columnPropertyClassificationIsUnit = Me.Columns("PropertyClassificationIsUnit")
            Me.columnPropertyClassificationIsSingleFamily = Me.Columns("PropertyClassificationIsSingleFamily")
            Me.columnPropertyClassificationIsResidential = Me.Columns("PropertyClassificationIsResidential")
            Me.columnBuildingCodeDescription = Me.Columns("BuildingCodeDescription")
            Me.columnPropertyUC = Me.Columns("PropertyUC")
            Me.columnNeighborhood = Me.Columns("Neighborhood")
            Me.columnBoroughDescription = Me.Columns("BoroughDescription")
            Me.columnDealBrokerageAskingPrice = Me.Columns("DealBrokerageAskingPrice")
            Me.columnStatusCode = Me.Columns("StatusCode")
            Me.columnMainContact = Me.Columns("MainContact")
            Me.columnMainContactPhone = Me.Columns("MainContactPhone")
            Me.columnLogo1 = Me.Columns("Logo1")
            Me.columnLogoUC = Me.Columns("LogoUC")
        End Sub
        
        Private Sub InitClass()
            Me.columnPropertyFileAsName = New Global.System.Data.DataColumn("PropertyFileAsName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyFileAsName)
            Me.columnPropertyTypeUC_FK = New Global.System.Data.DataColumn("PropertyTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyTypeUC_FK)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyDescription)
            Me.columnPropertyAddress = New Global.System.Data.DataColumn("PropertyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyAddress)
            Me.columnPropertyCityStateZip = New Global.System.Data.DataColumn("PropertyCityStateZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyCityStateZip)
            Me.columnPropertyCounty = New Global.System.Data.DataColumn("PropertyCounty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyCounty)
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyLocation)
            Me.columnPropertyBlock = New Global.System.Data.DataColumn("PropertyBlock", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyBlock)
            Me.columnPropertyLot = New Global.System.Data.DataColumn("PropertyLot", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyLot)
            Me.columnPropertySqFeet = New Global.System.Data.DataColumn("PropertySqFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertySqFeet)
            Me.columnPropertyNumberFloors = New Global.System.Data.DataColumn("PropertyNumberFloors", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberFloors)
            Me.columnPropertyNumberBeds = New Global.System.Data.DataColumn("PropertyNumberBeds", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberBeds)
            Me.columnPropertyNumberBaths = New Global.System.Data.DataColumn("PropertyNumberBaths", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberBaths)
            Me.columnPropertyWhoModifiedUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoModifiedUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyWhoModifiedUserLogin_FK)
            Me.columnPropertyNumberRooms = New Global.System.Data.DataColumn("PropertyNumberRooms", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberRooms)
            Me.columnPropertyRoomLayout = New Global.System.Data.DataColumn("PropertyRoomLayout", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyRoomLayout)
            Me.columnPropertyLotSize = New Global.System.Data.DataColumn("PropertyLotSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyLotSize)
            Me.columnPropertyBuildingSize = New Global.System.Data.DataColumn("PropertyBuildingSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyBuildingSize)
            Me.columnPropertyNumberBuildings = New Global.System.Data.DataColumn("PropertyNumberBuildings", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberBuildings)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertyNumberCommercialUnits = New Global.System.Data.DataColumn("PropertyNumberCommercialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberCommercialUnits)
            Me.columnPropertyNumberResidentialUnits = New Global.System.Data.DataColumn("PropertyNumberResidentialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberResidentialUnits)
            Me.columnPropertyNumberRetailUnits = New Global.System.Data.DataColumn("PropertyNumberRetailUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyNumberRetailUnits)
            Me.columnPropertyUnitNumber = New Global.System.Data.DataColumn("PropertyUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyUnitNumber)
            Me.columnPropertyUnitLine = New Global.System.Data.DataColumn("PropertyUnitLine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyUnitLine)
            Me.columnPropertyClassificationUC_FK = New Global.System.Data.DataColumn("PropertyClassificationUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyClassificationUC_FK)
            Me.columnPropertyOwningEntityName = New Global.System.Data.DataColumn("PropertyOwningEntityName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyOwningEntityName)
            Me.columnPropertyMainContactABookUC_FK = New Global.System.Data.DataColumn("PropertyMainContactABookUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyMainContactABookUC_FK)
            Me.columnPropertyMyOwn = New Global.System.Data.DataColumn("PropertyMyOwn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyMyOwn)
            Me.columnPropertyEnviroIssues = New Global.System.Data.DataColumn("PropertyEnviroIssues", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyEnviroIssues)
            Me.columnPropertyPrivate = New Global.System.Data.DataColumn("PropertyPrivate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyPrivate)
            Me.columnPropertyComments = New Global.System.Data.DataColumn("PropertyComments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyComments)
            Me.columnPropertyDeleted = New Global.System.Data.DataColumn("PropertyDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyDeleted)
            Me.columnPropertyDateTimeEntered = New Global.System.Data.DataColumn("PropertyDateTimeEntered", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyDateTimeEntered)
            Me.columnPropertyWhoEnteredUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoEnteredUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyWhoEnteredUserLogin_FK)
            Me.columnPropertyDateTimeModified = New Global.System.Data.DataColumn("PropertyDateTimeModified", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyDateTimeModified)
            Me.columnPropertyHouseType = New Global.System.Data.DataColumn("PropertyHouseType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyHouseType)
            Me.columnPropertyFacade = New Global.System.Data.DataColumn("PropertyFacade", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyFacade)
            Me.columnPropertyHeat = New Global.System.Data.DataColumn("PropertyHeat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyHeat)
            Me.columnPropertyWater = New Global.System.Data.DataColumn("PropertyWater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyWater)
            Me.columnPropertyWaste = New Global.System.Data.DataColumn("PropertyWaste", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyWaste)
            Me.columnPropertyWaterHeat = New Global.System.Data.DataColumn("PropertyWaterHeat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyWaterHeat)
            Me.columnPropertyPool = New Global.System.Data.DataColumn("PropertyPool", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyPool)
            Me.columnPropertyGarage = New Global.System.Data.DataColumn("PropertyGarage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyGarage)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnPropertyClassificationIsUnit = New Global.System.Data.DataColumn("PropertyClassificationIsUnit", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyClassificationIsUnit)
            Me.columnPropertyClassificationIsSingleFamily = New Global.System.Data.DataColumn("PropertyClassificationIsSingleFamily", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyClassificationIsSingleFamily)
            Me.columnPropertyClassificationIsResidential = New Global.System.Data.DataColumn("PropertyClassificationIsResidential", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyClassificationIsResidential)
            Me.columnBuildingCodeDescription = New Global.System.Data.DataColumn("BuildingCodeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnBuildingCodeDescription)
            Me.columnPropertyUC = New Global.System.Data.DataColumn("PropertyUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPropertyUC)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnNeighborhood)
            Me.columnBoroughDescription = New Global.System.Data.DataColumn("BoroughDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnBoroughDescription)
            Me.columnDealBrokerageAskingPrice = New Global.System.Data.DataColumn("DealBrokerageAskingPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnDealBrokerageAskingPrice)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnStatusCode)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnMainContact)
            Me.columnMainContactPhone = New Global.System.Data.DataColumn("MainContactPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnMainContactPhone)
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnLogo1)
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnLogoUC)
            Me.columnPropertyAddress.ReadOnly = true
            Me.columnPropertyCityStateZip.ReadOnly = true
            Me.columnPropertyUC.AllowDBNull = false
            Me.columnMainContactPhone.ReadOnly = true
        End Sub
        
        Public Function NewCrystal_PropertyData_ResidentialListRow() As Crystal_PropertyData_ResidentialListRow
            Return CType(Me.NewRow,Crystal_PropertyData_ResidentialListRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_PropertyData_ResidentialListRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_PropertyData_ResidentialListRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_PropertyData_ResidentialListRowChanged(Me, New Crystal_PropertyData_ResidentialListRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_PropertyData_ResidentialListRowChanging(Me, New Crystal_PropertyData_ResidentialListRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_PropertyData_ResidentialListRowDeleted(Me, New Crystal_PropertyData_ResidentialListRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_PropertyData_ResidentialListRowDeleting(Me, New Crystal_PropertyData_ResidentialListRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_PropertyData_ResidentialListRow(ByVal row As Crystal_PropertyData_ResidentialListRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_PropertyData_ResidentialListRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_PropertyData_ResidentialList As Crystal_PropertyData_ResidentialListDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_PropertyData_ResidentialList = CType(Me.Table,Crystal_PropertyData_ResidentialListDataTable)
        End Sub
        
        Public Property PropertyFileAsName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFileAsNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFileAsNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyTypeUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyAddressColumn) = value
            End Set
        End Property
        
        Public Property PropertyCityStateZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCityStateZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCityStateZipColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
