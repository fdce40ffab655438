Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class usp_GetPropertyList_ByClassificationRow
        Inherits Global.System.Data.DataRow
        
        Private tableusp_GetPropertyList_ByClassification As usp_GetPropertyList_ByClassificationDataTable
        
        Public Property PropertyUnitLine() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitLineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitLineColumn) = value
            End Set
        End Property
        
        Public Property PropertyCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCityColumn) = value
            End Set
        End Property
        
        Public Property PropertyState() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyStateColumn) = value
            End Set
        End Property
        
        Public Property PropertyZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyZipColumn) = value
            End Set
        End Property
        
        Public Property PropertyCounty() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCountyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCountyColumn) = value
            End Set
        End Property
        
        Public Property PropertyLocation() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLocationColumn) = value
            End Set
        End Property
        
        Public Property PropertyChildCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyChildCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyChildCountColumn) = value
            End Set
        End Property
        
        Public Property PropertyParentCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyParentCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyParentCountColumn) = value
            End Set
        End Property
        
        Public Property PropertyBlock() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBlockColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBlockColumn) = value
            End Set
        End Property
        
        Public Property PropertyLot() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertySqFeetColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertySqFeetColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberFloors() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberFloorsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberFloorsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBeds() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBedsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBedsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBaths() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBathsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBathsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberRooms() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRoomsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRoomsColumn) = value
            End Set
        End Property
        
        Public Property PropertyRoomLayout() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyRoomLayoutColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyRoomLayoutColumn) = value
            End Set
        End Property
        
        Public Property PropertyLotSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyBuildingSize() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBuildingSizeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBuildingSizeColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberBuildings() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBuildingsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBuildingsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberCommercialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberCommercialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberCommercialUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberResidentialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberResidentialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberResidentialUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberRetailUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRetailUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRetailUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyOwningEntityName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyOwningEntityNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyOwningEntityNameColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property BoroughDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.BoroughDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.BoroughDescriptionColumn) = value
            End Set
        End Property
        
        Public Property BuildingCodeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.BuildingCodeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.BuildingCodeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.MainContactColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetPropertyList_ByClassification.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetPropertyList_ByClassification.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Function IsPropertyFileAsNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyFileAsNameColumn)
        End Function
        
        Public Sub SetPropertyFileAsNameNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyFileAsNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStreetNumberNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyStreetNumberColumn)
        End Function
        
        Public Sub SetPropertyStreetNumberNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyStreetNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStreetNameNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyStreetNameColumn)
        End Function
        
        Public Sub SetPropertyStreetNameNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyStreetNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitNumberColumn)
        End Function
        
        Public Sub SetPropertyUnitNumberNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitLineNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitLineColumn)
        End Function
        
        Public Sub SetPropertyUnitLineNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyUnitLineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyCityColumn)
        End Function
        
        Public Sub SetPropertyCityNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStateNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyStateColumn)
        End Function
        
        Public Sub SetPropertyStateNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyStateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyZipNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyZipColumn)
        End Function
        
        Public Sub SetPropertyZipNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCountyNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyCountyColumn)
        End Function
        
        Public Sub SetPropertyCountyNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyCountyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyChildCountNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyChildCountColumn)
        End Function
        
        Public Sub SetPropertyChildCountNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyChildCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyParentCountNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyParentCountColumn)
        End Function
        
        Public Sub SetPropertyParentCountNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyParentCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertySqFeetNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertySqFeetColumn)
        End Function
        
        Public Sub SetPropertySqFeetNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertySqFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberFloorsColumn)
        End Function
        
        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberFloorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBedsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBedsColumn)
        End Function
        
        Public Sub SetPropertyNumberBedsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBedsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBathsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBathsColumn)
        End Function
        
        Public Sub SetPropertyNumberBathsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBathsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRoomsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRoomsColumn)
        End Function
        
        Public Sub SetPropertyNumberRoomsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRoomsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyRoomLayoutNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyRoomLayoutColumn)
        End Function
        
        Public Sub SetPropertyRoomLayoutNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyRoomLayoutColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotSizeNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyLotSizeColumn)
        End Function
        
        Public Sub SetPropertyLotSizeNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyLotSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBuildingSizeNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyBuildingSizeColumn)
        End Function
        
        Public Sub SetPropertyBuildingSizeNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyBuildingSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBuildingsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBuildingsColumn)
        End Function
        
        Public Sub SetPropertyNumberBuildingsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberBuildingsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberTotalUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberTotalUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberCommercialUnitsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberCommercialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberCommercialUnitsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberCommercialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberResidentialUnitsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberResidentialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberResidentialUnitsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberResidentialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRetailUnitsNull() As Boolean
            Return Me.IsNull(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRetailUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberRetailUnitsNull()
            Me(Me.tableusp_GetPropertyList_ByClassification.PropertyNumberRetailUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
