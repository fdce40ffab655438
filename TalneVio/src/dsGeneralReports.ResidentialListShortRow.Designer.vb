Option Strict Off
Option Explicit On

Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_PropertyData_ResidentialListShortRow
        Inherits Global.System.Data.DataRow
        
        Public Property PropertyNumberRetailUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRetailUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRetailUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertyUnitNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUnitNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUnitNumberColumn) = value
            End Set
        End Property
        
        Public Property PropertyUnitLine() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUnitLineColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUnitLineColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyOwningEntityName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyOwningEntityNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyOwningEntityNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyMainContactABookUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyMainContactABookUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyMainContactABookUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyMyOwn() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyMyOwnColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyMyOwnColumn) = value
            End Set
        End Property
        
        Public Property PropertyEnviroIssues() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyEnviroIssuesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyEnviroIssuesColumn) = value
            End Set
        End Property
        
        Public Property PropertyPrivate() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyPrivateColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyPrivateColumn) = value
            End Set
        End Property
        
        Public Property PropertyComments() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCommentsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCommentsColumn) = value
            End Set
        End Property
        
        Public Property PropertyDeleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDeletedColumn) = value
            End Set
        End Property
        
        Public Property PropertyDateTimeEntered() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDateTimeEnteredColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDateTimeEnteredColumn) = value
            End Set
        End Property
        
        Public Property PropertyWhoEnteredUserLogin_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoEnteredUserLogin_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoEnteredUserLogin_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyDateTimeModified() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDateTimeModifiedColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDateTimeModifiedColumn) = value
            End Set
        End Property
        
        Public Property PropertyHouseType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyHouseTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyHouseTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyFacade() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFacadeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFacadeColumn) = value
            End Set
        End Property
        
        Public Property PropertyHeat() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyHeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyHeatColumn) = value
            End Set
        End Property
        
        Public Property PropertyWater() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWaterColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWaterColumn) = value
            End Set
        End Property
        
        Public Property PropertyWaste() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWasteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWasteColumn) = value
            End Set
        End Property
        
        Public Property PropertyWaterHeat() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWaterHeatColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWaterHeatColumn) = value
            End Set
        End Property
        
        Public Property PropertyPool() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyPoolColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyPoolColumn) = value
            End Set
        End Property
        
        Public Property PropertyGarage() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyGarageColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyGarageColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsUnit() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsUnitColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsUnitColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsSingleFamily() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsSingleFamilyColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsSingleFamilyColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationIsResidential() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsResidentialColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyClassificationIsResidentialColumn) = value
            End Set
        End Property
        
        Public Property BuildingCodeDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.BuildingCodeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.BuildingCodeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property BoroughDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.BoroughDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.BoroughDescriptionColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.MainContactColumn) = value
            End Set
        End Property
        
        Public Property MainContactPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.MainContactPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.MainContactPhoneColumn) = value
            End Set
        End Property
        
        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.Logo1Column) = value
            End Set
        End Property
        
        Public Property LogoUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_PropertyData_ResidentialListShort.LogoUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_PropertyData_ResidentialListShort.LogoUCColumn) = value
            End Set
        End Property
        
        Public Function IsPropertyFileAsNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFileAsNameColumn)
        End Function
        
        Public Sub SetPropertyFileAsNameNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyFileAsNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyTypeUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyTypeUC_FKColumn)
        End Function
        
        Public Sub SetPropertyTypeUC_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyTypeUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityStateZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCityStateZipColumn)
        End Function
        
        Public Sub SetPropertyCityStateZipNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCityStateZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCountyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCountyColumn)
        End Function
        
        Public Sub SetPropertyCountyNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyCountyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertySqFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertySqFeetColumn)
        End Function
        
        Public Sub SetPropertySqFeetNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertySqFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberFloorsColumn)
        End Function
        
        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberFloorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBedsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBedsColumn)
        End Function
        
        Public Sub SetPropertyNumberBedsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBedsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBathsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBathsColumn)
        End Function
        
        Public Sub SetPropertyNumberBathsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberBathsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWhoModifiedUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoModifiedUserLogin_FKColumn)
        End Function
        
        Public Sub SetPropertyWhoModifiedUserLogin_FKNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyWhoModifiedUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRoomsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRoomsColumn)
        End Function
        
        Public Sub SetPropertyNumberRoomsNull()
            Me(Me.tableCrystal_PropertyData_ResidentialListShort.PropertyNumberRoomsColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
