Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_PropertyData_ResidentialListRow
        Inherits Global.System.Data.DataRow
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property BoroughDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.BoroughDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.BoroughDescriptionColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactColumn) = value
            End Set
        End Property
        
        Public Property MainContactPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactPhoneColumn) = value
            End Set
        End Property
        
        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.Logo1Column) = value
            End Set
        End Property
        
        Public Property LogoUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialList.LogoUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialList.LogoUCColumn) = value
            End Set
        End Property
        
        Public Function IsPropertyFileAsNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyFileAsNameColumn)
        End Function
        
        Public Sub SetPropertyFileAsNameNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFileAsNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyTypeUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyTypeUC_FKColumn)
        End Function
        
        Public Sub SetPropertyTypeUC_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyTypeUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityStateZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyCityStateZipColumn)
        End Function
        
        Public Sub SetPropertyCityStateZipNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCityStateZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCountyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyCountyColumn)
        End Function
        
        Public Sub SetPropertyCountyNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCountyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertySqFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertySqFeetColumn)
        End Function
        
        Public Sub SetPropertySqFeetNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertySqFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberFloorsColumn)
        End Function
        
        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberFloorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBedsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBedsColumn)
        End Function
        
        Public Sub SetPropertyNumberBedsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBedsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBathsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBathsColumn)
        End Function
        
        Public Sub SetPropertyNumberBathsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBathsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWhoModifiedUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoModifiedUserLogin_FKColumn)
        End Function
        
        Public Sub SetPropertyWhoModifiedUserLogin_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoModifiedUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRoomsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRoomsColumn)
        End Function
        
        Public Sub SetPropertyNumberRoomsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRoomsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyRoomLayoutNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyRoomLayoutColumn)
        End Function
        
        Public Sub SetPropertyRoomLayoutNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyRoomLayoutColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotSizeColumn)
        End Function
        
        Public Sub SetPropertyLotSizeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyLotSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBuildingSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyBuildingSizeColumn)
        End Function
        
        Public Sub SetPropertyBuildingSizeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyBuildingSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBuildingsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBuildingsColumn)
        End Function
        
        Public Sub SetPropertyNumberBuildingsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberBuildingsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberTotalUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberTotalUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberCommercialUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberCommercialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberCommercialUnitsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberCommercialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberResidentialUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberResidentialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberResidentialUnitsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberResidentialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRetailUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRetailUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberRetailUnitsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyNumberRetailUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitNumberColumn)
        End Function
        
        Public Sub SetPropertyUnitNumberNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitLineNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitLineColumn)
        End Function
        
        Public Sub SetPropertyUnitLineNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyUnitLineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationUC_FKColumn)
        End Function
        
        Public Sub SetPropertyClassificationUC_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyOwningEntityNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyOwningEntityNameColumn)
        End Function
        
        Public Sub SetPropertyOwningEntityNameNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyOwningEntityNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyMainContactABookUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyMainContactABookUC_FKColumn)
        End Function
        
        Public Sub SetPropertyMainContactABookUC_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMainContactABookUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyMyOwnNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyMyOwnColumn)
        End Function
        
        Public Sub SetPropertyMyOwnNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyMyOwnColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyEnviroIssuesNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyEnviroIssuesColumn)
        End Function
        
        Public Sub SetPropertyEnviroIssuesNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyEnviroIssuesColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyPrivateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyPrivateColumn)
        End Function
        
        Public Sub SetPropertyPrivateNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPrivateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCommentsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyCommentsColumn)
        End Function
        
        Public Sub SetPropertyCommentsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyCommentsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDeletedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyDeletedColumn)
        End Function
        
        Public Sub SetPropertyDeletedNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDeletedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDateTimeEnteredNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeEnteredColumn)
        End Function
        
        Public Sub SetPropertyDateTimeEnteredNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeEnteredColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWhoEnteredUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoEnteredUserLogin_FKColumn)
        End Function
        
        Public Sub SetPropertyWhoEnteredUserLogin_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWhoEnteredUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDateTimeModifiedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeModifiedColumn)
        End Function
        
        Public Sub SetPropertyDateTimeModifiedNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyDateTimeModifiedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyHouseTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyHouseTypeColumn)
        End Function
        
        Public Sub SetPropertyHouseTypeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHouseTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFacadeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyFacadeColumn)
        End Function
        
        Public Sub SetPropertyFacadeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyFacadeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyHeatNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyHeatColumn)
        End Function
        
        Public Sub SetPropertyHeatNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyHeatColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWaterNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterColumn)
        End Function
        
        Public Sub SetPropertyWaterNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWasteNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyWasteColumn)
        End Function
        
        Public Sub SetPropertyWasteNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWasteColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWaterHeatNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterHeatColumn)
        End Function
        
        Public Sub SetPropertyWaterHeatNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyWaterHeatColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyPoolNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyPoolColumn)
        End Function
        
        Public Sub SetPropertyPoolNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyPoolColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyGarageNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyGarageColumn)
        End Function
        
        Public Sub SetPropertyGarageNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyGarageColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationTypeColumn)
        End Function
        
        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationIsUnitNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsUnitColumn)
        End Function
        
        Public Sub SetPropertyClassificationIsUnitNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsUnitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationIsSingleFamilyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsSingleFamilyColumn)
        End Function
        
        Public Sub SetPropertyClassificationIsSingleFamilyNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsSingleFamilyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationIsResidentialNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsResidentialColumn)
        End Function
        
        Public Sub SetPropertyClassificationIsResidentialNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.PropertyClassificationIsResidentialColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsBuildingCodeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.BuildingCodeDescriptionColumn)
        End Function
        
        Public Sub SetBuildingCodeDescriptionNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.BuildingCodeDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.NeighborhoodColumn)
        End Function
        
        Public Sub SetNeighborhoodNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.NeighborhoodColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsBoroughDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.BoroughDescriptionColumn)
        End Function
        
        Public Sub SetBoroughDescriptionNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.BoroughDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageAskingPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.DealBrokerageAskingPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageAskingPriceNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.DealBrokerageAskingPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.StatusCodeColumn)
        End Function
        
        Public Sub SetStatusCodeNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.StatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMainContactNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.MainContactColumn)
        End Function
        
        Public Sub SetMainContactNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMainContactPhoneNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.MainContactPhoneColumn)
        End Function
        
        Public Sub SetMainContactPhoneNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.MainContactPhoneColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLogo1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.Logo1Column)
        End Function
        
        Public Sub SetLogo1Null()
            Me(Me.tableCrystal_PropertyData_ResidentialList.Logo1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLogoUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialList.LogoUCColumn)
        End Function
        
        Public Sub SetLogoUCNull()
            Me(Me.tableCrystal_PropertyData_ResidentialList.LogoUCColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class Crystal_PropertyData_ResidentialListRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Crystal_PropertyData_ResidentialListRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Crystal_PropertyData_ResidentialListRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Crystal_PropertyData_ResidentialListRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class Crystal_SalespersonSummaryDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event Crystal_SalespersonSummaryRowChanging As Crystal_SalespersonSummaryRowChangeEventHandler
        
        Public Event Crystal_SalespersonSummaryRowDeleting As Crystal_SalespersonSummaryRowChangeEventHandler
        
        Public Event Crystal_SalespersonSummaryRowDeleted As Crystal_SalespersonSummaryRowChangeEventHandler
        
        Public Event Crystal_SalespersonSummaryRowChanged As Crystal_SalespersonSummaryRowChangeEventHandler
        
        Private columnNumberOfDeals As Global.System.Data.DataColumn
        
        Private columnABookFileAs As Global.System.Data.DataColumn
        
        Private columnABookUniqueCode As Global.System.Data.DataColumn
        
        Private columnBusinessAmount As Global.System.Data.DataColumn
        
        Private columnFees As Global.System.Data.DataColumn
        
        Private columnLogo1 As Global.System.Data.DataColumn
        
        Private columnLogoUC As Global.System.Data.DataColumn
    End Class
    
End Class
