Option Strict Off
Option Explicit On

Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_AcquisitionPipelineDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Friend ReadOnly Property PropertyFinancialsCapRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFinancialsCapRate
            End Get
        End Property
        
        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property
        
        Friend ReadOnly Property PropertySqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertySqFeet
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
        
        Friend ReadOnly Property StatusUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusUC
            End Get
        End Property
        
        Friend ReadOnly Property StatusDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusDescription
            End Get
        End Property
        
        Friend ReadOnly Property StatusOrderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusOrder
            End Get
        End Property
        
        Friend ReadOnly Property StatusHistoryDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusHistoryDateTimeEntered
            End Get
        End Property
        
        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property
        
        Friend ReadOnly Property MainContactColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMainContact
            End Get
        End Property
        
        Friend ReadOnly Property SalespersonsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSalespersons
            End Get
        End Property
        
        Friend ReadOnly Property CompanyInitialsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompanyInitials
            End Get
        End Property
        
        Friend ReadOnly Property CompanyNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompanyName
            End Get
        End Property
        
        Friend ReadOnly Property PropertyClassificationTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyClassificationType
            End Get
        End Property
        
        Friend ReadOnly Property DealTeamColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTeam
            End Get
        End Property
        
        Friend ReadOnly Property DivisionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDivisionType
            End Get
        End Property
        
        Friend ReadOnly Property DivisionsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDivisions
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As Crystal_AcquisitionPipelineRow
            Get
                Return CType(Me.Rows(index),Crystal_AcquisitionPipelineRow)
            End Get
        End Property
        
        Public Overloads Sub AddCrystal_AcquisitionPipelineRow(ByVal row As Crystal_AcquisitionPipelineRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AddCrystal_AcquisitionPipelineRow( _
                    ByVal DealUC As Integer,  _
                    ByVal DealName As String,  _
                    ByVal PropertyFileASName As String,  _
                    ByVal PropertyAddress As String,  _
                    ByVal PropertyFinancialsCapRate As String,  _
                    ByVal PropertyNumberTotalUnits As Integer,  _
                    ByVal PropertySqFeet As Integer,  _
                    ByVal DealBrokerageAskingPrice As Decimal,  _
                    ByVal StatusCode As String,  _
                    ByVal StatusUC As Integer,  _
                    ByVal StatusDescription As String,  _
                    ByVal StatusOrder As Integer,  _
                    ByVal StatusHistoryDateTimeEntered As Date,  _
                    ByVal PropertyDescription As String,  _
                    ByVal MainContact As String,  _
                    ByVal Salespersons As String,  _
                    ByVal CompanyInitials As String,  _
                    ByVal CompanyName As String,  _
                    ByVal PropertyClassificationType As String,  _
                    ByVal DealTeam As Boolean,  _
                    ByVal DivisionType As String,  _
                    ByVal Divisions As Boolean) As Crystal_AcquisitionPipelineRow
            Dim rowCrystal_AcquisitionPipelineRow As Crystal_AcquisitionPipelineRow = CType(Me.NewRow,Crystal_AcquisitionPipelineRow)
            Dim columnValuesArray() As Object = New Object() {DealUC, DealName, PropertyFileASName, PropertyAddress, PropertyFinancialsCapRate, PropertyNumberTotalUnits, PropertySqFeet, DealBrokerageAskingPrice, StatusCode, StatusUC, StatusDescription, StatusOrder, StatusHistoryDateTimeEntered, PropertyDescription, MainContact, Salespersons, CompanyInitials, CompanyName, PropertyClassificationType, DealTeam, DivisionType, Divisions}
            rowCrystal_AcquisitionPipelineRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCrystal_AcquisitionPipelineRow)
            Return rowCrystal_AcquisitionPipelineRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Crystal_AcquisitionPipelineDataTable = CType(MyBase.Clone,Crystal_AcquisitionPipelineDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Crystal_AcquisitionPipelineDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnDealUC = MyBase.Columns("DealUC")
            Me.columnDealName = MyBase.Columns("DealName")
            Me.columnPropertyFileASName = MyBase.Columns("PropertyFileASName")
            Me.columnPropertyAddress = MyBase.Columns("PropertyAddress")
            Me.columnPropertyFinancialsCapRate = MyBase.Columns("PropertyFinancialsCapRate")
            Me.columnPropertyNumberTotalUnits = MyBase.Columns("PropertyNumberTotalUnits")
            Me.columnPropertySqFeet = MyBase.Columns("PropertySqFeet")
            Me.columnDealBrokerageAskingPrice = MyBase.Columns("DealBrokerageAskingPrice")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusUC = MyBase.Columns("StatusUC")
            Me.columnStatusDescription = MyBase.Columns("StatusDescription")
            Me.columnStatusOrder = MyBase.Columns("StatusOrder")
            Me.columnStatusHistoryDateTimeEntered = MyBase.Columns("StatusHistoryDateTimeEntered")
            Me.columnPropertyDescription = MyBase.Columns("PropertyDescription")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnSalespersons = MyBase.Columns("Salespersons")
            Me.columnCompanyInitials = MyBase.Columns("CompanyInitials")
            Me.columnCompanyName = MyBase.Columns("CompanyName")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnDealTeam = MyBase.Columns("DealTeam")
            Me.columnDivisionType = MyBase.Columns("DivisionType")
            Me.columnDivisions = MyBase.Columns("Divisions")
        End Sub
        
        Private Sub InitClass()
            Me.columnDealUC = New Global.System.Data.DataColumn("DealUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealUC)
            Me.columnDealName = New Global.System.Data.DataColumn("DealName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealName)
            Me.columnPropertyFileASName = New Global.System.Data.DataColumn("PropertyFileASName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFileASName)
            Me.columnPropertyAddress = New Global.System.Data.DataColumn("PropertyAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyAddress)
            Me.columnPropertyFinancialsCapRate = New Global.System.Data.DataColumn("PropertyFinancialsCapRate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyFinancialsCapRate)
            Me.columnPropertyNumberTotalUnits = New Global.System.Data.DataColumn("PropertyNumberTotalUnits", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyNumberTotalUnits)
            Me.columnPropertySqFeet = New Global.System.Data.DataColumn("PropertySqFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertySqFeet)
            Me.columnDealBrokerageAskingPrice = New Global.System.Data.DataColumn("DealBrokerageAskingPrice", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealBrokerageAskingPrice)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusCode)
            Me.columnStatusUC = New Global.System.Data.DataColumn("StatusUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusUC)
            Me.columnStatusDescription = New Global.System.Data.DataColumn("StatusDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusDescription)
            Me.columnStatusOrder = New Global.System.Data.DataColumn("StatusOrder", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusOrder)
            Me.columnStatusHistoryDateTimeEntered = New Global.System.Data.DataColumn("StatusHistoryDateTimeEntered", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusHistoryDateTimeEntered)
            Me.columnPropertyDescription = New Global.System.Data.DataColumn("PropertyDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyDescription)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnSalespersons = New Global.System.Data.DataColumn("Salespersons", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSalespersons)
            Me.columnCompanyInitials = New Global.System.Data.DataColumn("CompanyInitials", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyInitials)
            Me.columnCompanyName = New Global.System.Data.DataColumn("CompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyName)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnDealTeam = New Global.System.Data.DataColumn("DealTeam", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealTeam)
            Me.columnDivisionType = New Global.System.Data.DataColumn("DivisionType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivisionType)
            Me.columnDivisions = New Global.System.Data.DataColumn("Divisions", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivisions)
            Me.columnDealUC.AllowDBNull = false
            Me.columnSalespersons.ReadOnly = true
            Me.columnDealTeam.ReadOnly = true
        End Sub
        
        Public Function NewCrystal_AcquisitionPipelineRow() As Crystal_AcquisitionPipelineRow
            Return CType(Me.NewRow,Crystal_AcquisitionPipelineRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_AcquisitionPipelineRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_AcquisitionPipelineRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_AcquisitionPipelineRowChanged(Me, New Crystal_AcquisitionPipelineRowChangeEvent(CType(e.Row,Crystal_AcquisitionPipelineRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_AcquisitionPipelineRowChanging(Me, New Crystal_AcquisitionPipelineRowChangeEvent(CType(e.Row,Crystal_AcquisitionPipelineRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_AcquisitionPipelineRowDeleted(Me, New Crystal_AcquisitionPipelineRowChangeEvent(CType(e.Row,Crystal_AcquisitionPipelineRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_AcquisitionPipelineRowDeleting(Me, New Crystal_AcquisitionPipelineRowChangeEvent(CType(e.Row,Crystal_AcquisitionPipelineRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_AcquisitionPipelineRow(ByVal row As Crystal_AcquisitionPipelineRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_AcquisitionPipelineRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_AcquisitionPipeline As Crystal_AcquisitionPipelineDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_AcquisitionPipeline = CType(Me.Table,Crystal_AcquisitionPipelineDataTable)
        End Sub
        
        Public Property DealUC() As Integer
            Get
                Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DealUCColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DealUCColumn) = value
            End Set
        End Property
        
        Public Property DealName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DealNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DealNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyFileASName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyFileASNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyFileASNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyAddressColumn) = value
            End Set
        End Property
        
        Public Property PropertyFinancialsCapRate() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyFinancialsCapRateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyFinancialsCapRateColumn) = value
            End Set
        End Property
        
        Public Property PropertyNumberTotalUnits() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyNumberTotalUnitsColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyNumberTotalUnitsColumn) = value
            End Set
        End Property
        
        Public Property PropertySqFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertySqFeetColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertySqFeetColumn) = value
            End Set
        End Property
        
        Public Property DealBrokerageAskingPrice() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DealBrokerageAskingPriceColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DealBrokerageAskingPriceColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property StatusUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.StatusUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.StatusUCColumn) = value
            End Set
        End Property
        
        Public Property StatusDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.StatusDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.StatusDescriptionColumn) = value
            End Set
        End Property
        
        Public Property StatusOrder() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.StatusOrderColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.StatusOrderColumn) = value
            End Set
        End Property
        
        Public Property StatusHistoryDateTimeEntered() As Date
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.StatusHistoryDateTimeEnteredColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.StatusHistoryDateTimeEnteredColumn) = value
            End Set
        End Property
        
        Public Property PropertyDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyDescriptionColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.MainContactColumn) = value
            End Set
        End Property
        
        Public Property Salespersons() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.SalespersonsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.SalespersonsColumn) = value
            End Set
        End Property
        
        Public Property CompanyInitials() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.CompanyInitialsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.CompanyInitialsColumn) = value
            End Set
        End Property
        
        Public Property CompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.CompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.CompanyNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Property DealTeam() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DealTeamColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DealTeamColumn) = value
            End Set
        End Property
        
        Public Property DivisionType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DivisionTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DivisionTypeColumn) = value
            End Set
        End Property
        
        Public Property Divisions() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_AcquisitionPipeline.DivisionsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_AcquisitionPipeline.DivisionsColumn) = value
            End Set
        End Property
        
        Public Function IsDealNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.DealNameColumn)
        End Function
        
        Public Sub SetDealNameNull()
            Me(Me.tableCrystal_AcquisitionPipeline.DealNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFileASNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.PropertyFileASNameColumn)
        End Function
        
        Public Sub SetPropertyFileASNameNull()
            Me(Me.tableCrystal_AcquisitionPipeline.PropertyFileASNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tableCrystal_AcquisitionPipeline.PropertyAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyFinancialsCapRateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.PropertyFinancialsCapRateColumn)
        End Function
        
        Public Sub SetPropertyFinancialsCapRateNull()
            Me(Me.tableCrystal_AcquisitionPipeline.PropertyFinancialsCapRateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.PropertyNumberTotalUnitsColumn)
        End Function
        
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tableCrystal_AcquisitionPipeline.PropertyNumberTotalUnitsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertySqFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.PropertySqFeetColumn)
        End Function
        
        Public Sub SetPropertySqFeetNull()
            Me(Me.tableCrystal_AcquisitionPipeline.PropertySqFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealBrokerageAskingPriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.DealBrokerageAskingPriceColumn)
        End Function
        
        Public Sub SetDealBrokerageAskingPriceNull()
            Me(Me.tableCrystal_AcquisitionPipeline.DealBrokerageAskingPriceColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_AcquisitionPipeline.StatusCodeColumn)
        End Function
        
    End Class
    
End Class
