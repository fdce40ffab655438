Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet
    
    Partial Public Class vw_Crystal_PropertyDataRow
        Inherits Global.System.Data.DataRow
        
        Public Property PropertyFinancialsDSCRBeforeRR() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRBeforeRRColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRBeforeRRColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsDSCRAfterRR() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRAfterRRColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRAfterRRColumn) = value
            End Set
        End Property
        
        Public Property TotalCost() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.TotalCostColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.TotalCostColumn) = value
            End Set
        End Property
        
        Public Property TotalCashInvestment() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.TotalCashInvestmentColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.TotalCashInvestmentColumn) = value
            End Set
        End Property
        
        Public Property NetCashReturn() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.NetCashReturnColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.NetCashReturnColumn) = value
            End Set
        End Property
        
        Public Property PrincipalReduction() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PrincipalReductionColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PrincipalReductionColumn) = value
            End Set
        End Property
        
        Public Property TotalCashReturn() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.TotalCashReturnColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.TotalCashReturnColumn) = value
            End Set
        End Property
        
        Public Property CashOnCash() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.CashOnCashColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.CashOnCashColumn) = value
            End Set
        End Property
        
        Public Property ROI() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.ROIColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.ROIColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberIndustrialUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNumberIndustrialUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNumberIndustrialUnitsColumn) = value
            End Set
        End Property
        
        Public Property Image1() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Image1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Image1Column) = value
            End Set
        End Property
        
        Public Property Photo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Photo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Photo1Column) = value
            End Set
        End Property
        
        Public Property Image2() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Image2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Image2Column) = value
            End Set
        End Property
        
        Public Property Photo2() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Photo2Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Photo2Column) = value
            End Set
        End Property
        
        Public Property Image3() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Image3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Image3Column) = value
            End Set
        End Property
        
        Public Property Photo3() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Photo3Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Photo3Column) = value
            End Set
        End Property
        
        Public Property Image4() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Image4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Image4Column) = value
            End Set
        End Property
        
        Public Property Photo4() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Photo4Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Photo4Column) = value
            End Set
        End Property
        
        Public Property PropertySqFtResidential() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertySqFtResidentialColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertySqFtResidentialColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFtCommercial() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertySqFtCommercialColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertySqFtCommercialColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFtRetail() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertySqFtRetailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertySqFtRetailColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFtIndustrial() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertySqFtIndustrialColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertySqFtIndustrialColumn) = value
            End Set
        End Property
        
        Public Property PropertyOwningEntityABookUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityABookUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityABookUC_FKColumn) = value
            End Set
        End Property
        
        Public Property PropertyNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyNotesColumn) = value
            End Set
        End Property
        
        Public Property PropertyResidentialDownPayment() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialDownPaymentColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialDownPaymentColumn) = value
            End Set
        End Property
        
        Public Property PropertyResidentialTaxes() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialTaxesColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialTaxesColumn) = value
            End Set
        End Property
        
        Public Property PropertyResidentialInsurance() As Double
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialInsuranceColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.PropertyResidentialInsuranceColumn) = value
            End Set
        End Property
        
        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tablevw_Crystal_PropertyData.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablevw_Crystal_PropertyData.Logo1Column) = value
            End Set
        End Property
        
        Public Function IsPropertyFileAsNameNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFileAsNameColumn)
        End Function
        
        Public Sub SetPropertyFileAsNameNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFileAsNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyTypeUC_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyTypeUC_FKColumn)
        End Function
        
        Public Sub SetPropertyTypeUC_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyTypeUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDescriptionNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyDescriptionColumn)
        End Function
        
        Public Sub SetPropertyDescriptionNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityStateZipNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyCityStateZipColumn)
        End Function
        
        Public Sub SetPropertyCityStateZipNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyCityStateZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCountyNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyCountyColumn)
        End Function
        
        Public Sub SetPropertyCountyNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyCountyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBlockNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyBlockColumn)
        End Function
        
        Public Sub SetPropertyBlockNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyBlockColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyLotColumn)
        End Function
        
        Public Sub SetPropertyLotNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyLotColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertySqFeetNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertySqFeetColumn)
        End Function
        
        Public Sub SetPropertySqFeetNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertySqFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberFloorsColumn)
        End Function
        
        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberFloorsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBedsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberBedsColumn)
        End Function
        
        Public Sub SetPropertyNumberBedsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBedsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBathsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberBathsColumn)
        End Function
        
        Public Sub SetPropertyNumberBathsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBathsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyWhoModifiedUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyWhoModifiedUserLogin_FKColumn)
        End Function
        
        Public Sub SetPropertyWhoModifiedUserLogin_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyWhoModifiedUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRoomsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberRoomsColumn)
        End Function
        
        Public Sub SetPropertyNumberRoomsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRoomsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyRoomLayoutNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyRoomLayoutColumn)
        End Function
        
        Public Sub SetPropertyRoomLayoutNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyRoomLayoutColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLotSizeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyLotSizeColumn)
        End Function
        
        Public Sub SetPropertyLotSizeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyLotSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyBuildingSizeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyBuildingSizeColumn)
        End Function
        
        Public Sub SetPropertyBuildingSizeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyBuildingSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberBuildingsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberBuildingsColumn)
        End Function
        
        Public Sub SetPropertyNumberBuildingsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberBuildingsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberTotalUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberTotalUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberCommercialUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberCommercialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberCommercialUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberCommercialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberResidentialUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberResidentialUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberResidentialUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberResidentialUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberRetailUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberRetailUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberRetailUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberRetailUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyUnitNumberColumn)
        End Function
        
        Public Sub SetPropertyUnitNumberNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyUnitNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyUnitLineNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyUnitLineColumn)
        End Function
        
        Public Sub SetPropertyUnitLineNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyUnitLineColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationUC_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyClassificationUC_FKColumn)
        End Function
        
        Public Sub SetPropertyClassificationUC_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyOwningEntityNameNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityNameColumn)
        End Function
        
        Public Sub SetPropertyOwningEntityNameNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyOwningEntityNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyMainContactABookUC_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyMainContactABookUC_FKColumn)
        End Function
        
        Public Sub SetPropertyMainContactABookUC_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyMainContactABookUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyMyOwnNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyMyOwnColumn)
        End Function
        
        Public Sub SetPropertyMyOwnNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyMyOwnColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyEnviroIssuesNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyEnviroIssuesColumn)
        End Function
        
        Public Sub SetPropertyEnviroIssuesNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyEnviroIssuesColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyPrivateNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyPrivateColumn)
        End Function
        
        Public Sub SetPropertyPrivateNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyPrivateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCommentsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyCommentsColumn)
        End Function
        
        Public Sub SetPropertyCommentsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyCommentsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyDeletedNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyDeletedColumn)
        End Function
        
    End Class
    
End Class
