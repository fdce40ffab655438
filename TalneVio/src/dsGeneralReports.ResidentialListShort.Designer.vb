Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_PropertyData_ResidentialListShortDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private Sub InitClass()
            Me.columnPropertyFileAsName = New Global.System.Data.DataColumn("PropertyFileAsName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileAsName)
            Me.columnPropertyTypeUC_FK = New Global.System.Data.DataColumn("PropertyTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyTypeUC_FK)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDescription)
            Me.columnPropertyAddress = New Global.System.Data.DataColumn("PropertyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyAddress)
            Me.columnPropertyCityStateZip = New Global.System.Data.DataColumn("PropertyCityStateZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCityStateZip)
            Me.columnPropertyCounty = New Global.System.Data.DataColumn("PropertyCounty", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCounty)
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLocation)
            Me.columnPropertyBlock = New Global.System.Data.DataColumn("PropertyBlock", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBlock)
            Me.columnPropertyLot = New Global.System.Data.DataColumn("PropertyLot", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLot)
            Me.columnPropertySqFeet = New Global.System.Data.DataColumn("PropertySqFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFeet)
            Me.columnPropertyNumberFloors = New Global.System.Data.DataColumn("PropertyNumberFloors", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberFloors)
            Me.columnPropertyNumberBeds = New Global.System.Data.DataColumn("PropertyNumberBeds", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBeds)
            Me.columnPropertyNumberBaths = New Global.System.Data.DataColumn("PropertyNumberBaths", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBaths)
            Me.columnPropertyWhoModifiedUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoModifiedUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWhoModifiedUserLogin_FK)
            Me.columnPropertyNumberRooms = New Global.System.Data.DataColumn("PropertyNumberRooms", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRooms)
            Me.columnPropertyRoomLayout = New Global.System.Data.DataColumn("PropertyRoomLayout", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyRoomLayout)
            Me.columnPropertyLotSize = New Global.System.Data.DataColumn("PropertyLotSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLotSize)
            Me.columnPropertyBuildingSize = New Global.System.Data.DataColumn("PropertyBuildingSize", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyBuildingSize)
            Me.columnPropertyNumberBuildings = New Global.System.Data.DataColumn("PropertyNumberBuildings", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberBuildings)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertyNumberCommercialUnits = New Global.System.Data.DataColumn("PropertyNumberCommercialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberCommercialUnits)
            Me.columnPropertyNumberResidentialUnits = New Global.System.Data.DataColumn("PropertyNumberResidentialUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberResidentialUnits)
            Me.columnPropertyNumberRetailUnits = New Global.System.Data.DataColumn("PropertyNumberRetailUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberRetailUnits)
            Me.columnPropertyUnitNumber = New Global.System.Data.DataColumn("PropertyUnitNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitNumber)
            Me.columnPropertyUnitLine = New Global.System.Data.DataColumn("PropertyUnitLine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUnitLine)
            Me.columnPropertyClassificationUC_FK = New Global.System.Data.DataColumn("PropertyClassificationUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationUC_FK)
            Me.columnPropertyOwningEntityName = New Global.System.Data.DataColumn("PropertyOwningEntityName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyOwningEntityName)
            Me.columnPropertyMainContactABookUC_FK = New Global.System.Data.DataColumn("PropertyMainContactABookUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyMainContactABookUC_FK)
            Me.columnPropertyMyOwn = New Global.System.Data.DataColumn("PropertyMyOwn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyMyOwn)
            Me.columnPropertyEnviroIssues = New Global.System.Data.DataColumn("PropertyEnviroIssues", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyEnviroIssues)
            Me.columnPropertyPrivate = New Global.System.Data.DataColumn("PropertyPrivate", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyPrivate)
            Me.columnPropertyComments = New Global.System.Data.DataColumn("PropertyComments", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyComments)
            Me.columnPropertyDeleted = New Global.System.Data.DataColumn("PropertyDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDeleted)
            Me.columnPropertyDateTimeEntered = New Global.System.Data.DataColumn("PropertyDateTimeEntered", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDateTimeEntered)
            Me.columnPropertyWhoEnteredUserLogin_FK = New Global.System.Data.DataColumn("PropertyWhoEnteredUserLogin_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWhoEnteredUserLogin_FK)
            Me.columnPropertyDateTimeModified = New Global.System.Data.DataColumn("PropertyDateTimeModified", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDateTimeModified)
            Me.columnPropertyHouseType = New Global.System.Data.DataColumn("PropertyHouseType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyHouseType)
            Me.columnPropertyFacade = New Global.System.Data.DataColumn("PropertyFacade", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFacade)
            Me.columnPropertyHeat = New Global.System.Data.DataColumn("PropertyHeat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyHeat)
            Me.columnPropertyWater = New Global.System.Data.DataColumn("PropertyWater", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWater)
            Me.columnPropertyWaste = New Global.System.Data.DataColumn("PropertyWaste", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWaste)
            Me.columnPropertyWaterHeat = New Global.System.Data.DataColumn("PropertyWaterHeat", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyWaterHeat)
            Me.columnPropertyPool = New Global.System.Data.DataColumn("PropertyPool", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyPool)
            Me.columnPropertyGarage = New Global.System.Data.DataColumn("PropertyGarage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyGarage)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnPropertyClassificationIsUnit = New Global.System.Data.DataColumn("PropertyClassificationIsUnit", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsUnit)
            Me.columnPropertyClassificationIsSingleFamily = New Global.System.Data.DataColumn("PropertyClassificationIsSingleFamily", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsSingleFamily)
            Me.columnPropertyClassificationIsResidential = New Global.System.Data.DataColumn("PropertyClassificationIsResidential", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationIsResidential)
            Me.columnBuildingCodeDescription = New Global.System.Data.DataColumn("BuildingCodeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuildingCodeDescription)
            Me.columnPropertyUC = New Global.System.Data.DataColumn("PropertyUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUC)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeighborhood)
            Me.columnBoroughDescription = New Global.System.Data.DataColumn("BoroughDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBoroughDescription)
            Me.columnDealBrokerageAskingPrice = New Global.System.Data.DataColumn("DealBrokerageAskingPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealBrokerageAskingPrice)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusCode)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnMainContactPhone = New Global.System.Data.DataColumn("MainContactPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactPhone)
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogo1)
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogoUC)
            Me.columnPropertyAddress.ReadOnly = true
            Me.columnPropertyCityStateZip.ReadOnly = true
            Me.columnPropertyUC.AllowDBNull = false
            Me.columnMainContactPhone.ReadOnly = true
        End Sub
        
        Public Function NewCrystal_PropertyData_ResidentialListShortRow() As Crystal_PropertyData_ResidentialListShortRow
            Return CType(Me.NewRow,Crystal_PropertyData_ResidentialListShortRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_PropertyData_ResidentialListShortRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_PropertyData_ResidentialListShortRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_PropertyData_ResidentialListShortRowChanged(Me, New Crystal_PropertyData_ResidentialListShortRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListShortRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_PropertyData_ResidentialListShortRowChanging(Me, New Crystal_PropertyData_ResidentialListShortRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListShortRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_PropertyData_ResidentialListShortRowDeleted(Me, New Crystal_PropertyData_ResidentialListShortRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListShortRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_PropertyData_ResidentialListShortRowDeleting(Me, New Crystal_PropertyData_ResidentialListShortRowChangeEvent(CType(e.Row,Crystal_PropertyData_ResidentialListShortRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_PropertyData_ResidentialListShortRow(ByVal row As Crystal_PropertyData_ResidentialListShortRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_PropertyData_ResidentialListShortRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_PropertyData_ResidentialListShort As Crystal_PropertyData_ResidentialListShortDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_PropertyData_ResidentialListShort = CType(Me.Table,Crystal_PropertyData_ResidentialListShortDataTable)
        End Sub
        
        Public Property PropertyFileAsName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFileAsNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFileAsNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyTypeUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyAddressColumn) = value
            End Set
        End Property
        
        Public Property PropertyCityStateZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCityStateZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCityStateZipColumn) = value
            End Set
        End Property
        
        Public Property PropertyCounty() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCountyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCountyColumn) = value
            End Set
        End Property
        
        Public Property PropertyLocation() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLocationColumn) = value
            End Set
        End Property
        
        Public Property PropertyBlock() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBlockColumn) = value
            End Set
        End Property
        
        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertySqFeetColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertySqFeetColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberFloors() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberFloorsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberFloorsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBeds() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBedsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBedsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBaths() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBathsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBathsColumn) = value
            End Set
        End Property
        
        Public Property PropertyWhoModifiedUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoModifiedUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoModifiedUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberRooms() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRoomsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRoomsColumn) = value
            End Set
        End Property
        
        Public Property PropertyRoomLayout() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyRoomLayoutColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyRoomLayoutColumn) = value
            End Set
        End Property
        
        Public Property PropertyLotSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyBuildingSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBuildingSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBuildingSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBuildings() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBuildingsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBuildingsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberCommercialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberCommercialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberCommercialUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberResidentialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberResidentialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberResidentialUnitsColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
