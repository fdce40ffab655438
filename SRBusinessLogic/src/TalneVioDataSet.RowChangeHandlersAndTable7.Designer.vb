Option Strict Off
Option Explicit On

Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    Public Delegate Sub Table11RowChangeEventHandler(ByVal sender As Object, ByVal e As Table11RowChangeEvent)
    
    Public Delegate Sub Table12RowChangeEventHandler(ByVal sender As Object, ByVal e As Table12RowChangeEvent)
    
    Public Delegate Sub Table1RowChangeEventHandler(ByVal sender As Object, ByVal e As Table1RowChangeEvent)
    
    Public Delegate Sub Table21RowChangeEventHandler(ByVal sender As Object, ByVal e As Table21RowChangeEvent)
    
    Public Delegate Sub Table2RowChangeEventHandler(ByVal sender As Object, ByVal e As Table2RowChangeEvent)
    
    Public Delegate Sub Table31RowChangeEventHandler(ByVal sender As Object, ByVal e As Table31RowChangeEvent)
    
    Public Delegate Sub Table3RowChangeEventHandler(ByVal sender As Object, ByVal e As Table3RowChangeEvent)
    
    Public Delegate Sub Table4RowChangeEventHandler(ByVal sender As Object, ByVal e As Table4RowChangeEvent)
    
    Public Delegate Sub Table5RowChangeEventHandler(ByVal sender As Object, ByVal e As Table5RowChangeEvent)
    
    Public Delegate Sub Table6RowChangeEventHandler(ByVal sender As Object, ByVal e As Table6RowChangeEvent)
    
    Public Delegate Sub Table7RowChangeEventHandler(ByVal sender As Object, ByVal e As Table7RowChangeEvent)
    
    Public Delegate Sub VWAppointmentContactsRowChangeEventHandler(ByVal sender As Object, ByVal e As VWAppointmentContactsRowChangeEvent)
    
    Public Delegate Sub VWDetailsRowChangeEventHandler(ByVal sender As Object, ByVal e As VWDetailsRowChangeEvent)
    
    Public Delegate Sub VWEntryTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As VWEntryTypeRowChangeEvent)
    
    Public Delegate Sub tblAddressBookRowChangeEventHandler(ByVal sender As Object, ByVal e As tblAddressBookRowChangeEvent)
    
    Public Delegate Sub tblAppointmentCategoriesRowChangeEventHandler(ByVal sender As Object, ByVal e As tblAppointmentCategoriesRowChangeEvent)
    
    Public Delegate Sub tblAppointmentsRowChangeEventHandler(ByVal sender As Object, ByVal e As tblAppointmentsRowChangeEvent)
    
    Public Delegate Sub tblCalendarItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As tblCalendarItemsRowChangeEvent)
    
    Public Delegate Sub tblPrioritiesRowChangeEventHandler(ByVal sender As Object, ByVal e As tblPrioritiesRowChangeEvent)
    
    Public Delegate Sub usp_GetABookAllInfo_ByEntryTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetABookAllInfo_ByEntryTypeRowChangeEvent)
    
    Public Delegate Sub usp_GetDealsByTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetDealsByTypeRowChangeEvent)
    
    Public Delegate Sub usp_GetDocumentsRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetDocumentsRowChangeEvent)
    
    Public Delegate Sub usp_GetPropertyList_ByClassificationRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetPropertyList_ByClassificationRowChangeEvent)
    
    Public Delegate Sub usp_GetPublicContactsRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetPublicContactsRowChangeEvent)
    
    Public Delegate Sub usp_GetToDoList_ByUserRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_GetToDoList_ByUserRowChangeEvent)
    
    Public Delegate Sub usp_UseridAppointmentViewRowChangeEventHandler(ByVal sender As Object, ByVal e As usp_UseridAppointmentViewRowChangeEvent)
    
    Public Delegate Sub vwContactDetailDisplayRowChangeEventHandler(ByVal sender As Object, ByVal e As vwContactDetailDisplayRowChangeEvent)
    
    Partial Public Class Table7DataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Event Table7RowDeleting As Table7RowChangeEventHandler
        
        Public Event Table7RowDeleted As Table7RowChangeEventHandler
        
        Public Event Table7RowChanging As Table7RowChangeEventHandler
        
        Public Event Table7RowChanged As Table7RowChangeEventHandler
        
        Private columnDealUC As Global.System.Data.DataColumn
        
        Private columnDealName As Global.System.Data.DataColumn
        
        Private columnPropertyName As Global.System.Data.DataColumn
        
        Private columnDealType As Global.System.Data.DataColumn
        
        Private columnFileNumber As Global.System.Data.DataColumn
        
        Private columnAddress As Global.System.Data.DataColumn
        
        Private columnPropertyCity As Global.System.Data.DataColumn
        
        Private columnPropertyState As Global.System.Data.DataColumn
        
        Private columnPropertyUC As Global.System.Data.DataColumn
        
        Private columnMainContact As Global.System.Data.DataColumn
        
        Private columnPropertyZip As Global.System.Data.DataColumn
        
        Private columnPropertyLocation As Global.System.Data.DataColumn
        
        Private columnPropertyClassificationType As Global.System.Data.DataColumn
        
        Private columnNeighborhood As Global.System.Data.DataColumn
        
        Private columnDealLeasingPriceMonthly As Global.System.Data.DataColumn
        
        Private columnDealLeasingPriceMonthly1 As Global.System.Data.DataColumn
        
        Private columnDealLeasingSQFeet As Global.System.Data.DataColumn
        
        Private columnDealLeasingAvailability As Global.System.Data.DataColumn
        
        Friend Sub InitVars()
            Me.columnDealUC = MyBase.Columns("DealUC")
            Me.columnDealName = MyBase.Columns("DealName")
            Me.columnPropertyName = MyBase.Columns("PropertyName")
            Me.columnDealType = MyBase.Columns("DealType")
            Me.columnFileNumber = MyBase.Columns("FileNumber")
            Me.columnAddress = MyBase.Columns("Address")
            Me.columnPropertyCity = MyBase.Columns("PropertyCity")
            Me.columnPropertyState = MyBase.Columns("PropertyState")
            Me.columnPropertyUC = MyBase.Columns("PropertyUC")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnPropertyZip = MyBase.Columns("PropertyZip")
            Me.columnPropertyLocation = MyBase.Columns("PropertyLocation")
            Me.columnPropertyClassificationType = MyBase.Columns("PropertyClassificationType")
            Me.columnNeighborhood = MyBase.Columns("Neighborhood")
            Me.columnDealLeasingPriceMonthly = MyBase.Columns("DealLeasingPriceMonthly")
            Me.columnDealLeasingPriceMonthly1 = MyBase.Columns("DealLeasingPriceMonthly1")
            Me.columnDealLeasingSQFeet = MyBase.Columns("DealLeasingSQFeet")
            Me.columnDealLeasingAvailability = MyBase.Columns("DealLeasingAvailability")
        End Sub
        
        Private Sub InitClass()
            Me.columnDealUC = New Global.System.Data.DataColumn("DealUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealUC)
            Me.columnDealName = New Global.System.Data.DataColumn("DealName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealName)
            Me.columnPropertyName = New Global.System.Data.DataColumn("PropertyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyName)
            Me.columnDealType = New Global.System.Data.DataColumn("DealType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealType)
            Me.columnFileNumber = New Global.System.Data.DataColumn("FileNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFileNumber)
            Me.columnAddress = New Global.System.Data.DataColumn("Address", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress)
            Me.columnPropertyCity = New Global.System.Data.DataColumn("PropertyCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyCity)
            Me.columnPropertyState = New Global.System.Data.DataColumn("PropertyState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyState)
            Me.columnPropertyUC = New Global.System.Data.DataColumn("PropertyUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyUC)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnPropertyZip = New Global.System.Data.DataColumn("PropertyZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyZip)
            Me.columnPropertyLocation = New Global.System.Data.DataColumn("PropertyLocation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyLocation)
            Me.columnPropertyClassificationType = New Global.System.Data.DataColumn("PropertyClassificationType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPropertyClassificationType)
            Me.columnNeighborhood = New Global.System.Data.DataColumn("Neighborhood", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeighborhood)
            Me.columnDealLeasingPriceMonthly = New Global.System.Data.DataColumn("DealLeasingPriceMonthly", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingPriceMonthly)
            Me.columnDealLeasingPriceMonthly1 = New Global.System.Data.DataColumn("DealLeasingPriceMonthly1", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingPriceMonthly1)
            Me.columnDealLeasingSQFeet = New Global.System.Data.DataColumn("DealLeasingSQFeet", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingSQFeet)
            Me.columnDealLeasingAvailability = New Global.System.Data.DataColumn("DealLeasingAvailability", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDealLeasingAvailability)
            Me.columnDealUC.AllowDBNull = false
            Me.columnAddress.ReadOnly = true
            Me.columnPropertyUC.AllowDBNull = false
            Me.columnMainContact.ReadOnly = true
        End Sub
        
        Public Function NewTable7Row() As Table7Row
            Return CType(Me.NewRow,Table7Row)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Table7Row(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Table7Row)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.Table7RowChangedEvent) Is Nothing) Then
                RaiseEvent Table7RowChanged(Me, New Table7RowChangeEvent(CType(e.Row,Table7Row), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.Table7RowChangingEvent) Is Nothing) Then
                RaiseEvent Table7RowChanging(Me, New Table7RowChangeEvent(CType(e.Row,Table7Row), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.Table7RowDeletedEvent) Is Nothing) Then
                RaiseEvent Table7RowDeleted(Me, New Table7RowChangeEvent(CType(e.Row,Table7Row), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.Table7RowDeletingEvent) Is Nothing) Then
                RaiseEvent Table7RowDeleting(Me, New Table7RowChangeEvent(CType(e.Row,Table7Row), e.Action))
            End If
        End Sub
        
        Public Sub RemoveTable7Row(ByVal row As Table7Row)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Table7Row
        Inherits Global.System.Data.DataRow
        
        Private tableTable7 As Table7DataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTable7 = CType(Me.Table,Table7DataTable)
        End Sub
        
        Public Property DealUC() As Integer
            Get
                Return CType(Me(Me.tableTable7.DealUCColumn),Integer)
            End Get
            Set
                Me(Me.tableTable7.DealUCColumn) = value
            End Set
        End Property
        
        Public Property DealName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealNameColumn) = value
            End Set
        End Property
        
        Public Property PropertyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyNameColumn) = value
            End Set
        End Property
        
        Public Property DealType() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealTypeColumn) = value
            End Set
        End Property
        
        Public Property FileNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.FileNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.FileNumberColumn) = value
            End Set
        End Property
        
        Public Property Address() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.AddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.AddressColumn) = value
            End Set
        End Property
        
        Public Property PropertyCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyCityColumn) = value
            End Set
        End Property
        
        Public Property PropertyState() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyStateColumn) = value
            End Set
        End Property
        
        Public Property PropertyUC() As Integer
            Get
                Return CType(Me(Me.tableTable7.PropertyUCColumn),Integer)
            End Get
            Set
                Me(Me.tableTable7.PropertyUCColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.MainContactColumn) = value
            End Set
        End Property
        
        Public Property PropertyZip() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyZipColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyZipColumn) = value
            End Set
        End Property
        
        Public Property PropertyLocation() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyLocationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyLocationColumn) = value
            End Set
        End Property
        
        Public Property PropertyClassificationType() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.PropertyClassificationTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.PropertyClassificationTypeColumn) = value
            End Set
        End Property
        
        Public Property Neighborhood() As String
            Get
                Try 
                    Return CType(Me(Me.tableTable7.NeighborhoodColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.NeighborhoodColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceMonthly() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealLeasingPriceMonthlyColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealLeasingPriceMonthlyColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingPriceMonthly1() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealLeasingPriceMonthly1Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealLeasingPriceMonthly1Column) = value
            End Set
        End Property
        
        Public Property DealLeasingSQFeet() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealLeasingSQFeetColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealLeasingSQFeetColumn) = value
            End Set
        End Property
        
        Public Property DealLeasingAvailability() As Date
            Get
                Try 
                    Return CType(Me(Me.tableTable7.DealLeasingAvailabilityColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTable7.DealLeasingAvailabilityColumn) = value
            End Set
        End Property
        
        Public Function IsDealNameNull() As Boolean
            Return Me.IsNull(Me.tableTable7.DealNameColumn)
        End Function
        
        Public Sub SetDealNameNull()
            Me(Me.tableTable7.DealNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyNameNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyNameColumn)
        End Function
        
        Public Sub SetPropertyNameNull()
            Me(Me.tableTable7.PropertyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealTypeNull() As Boolean
            Return Me.IsNull(Me.tableTable7.DealTypeColumn)
        End Function
        
        Public Sub SetDealTypeNull()
            Me(Me.tableTable7.DealTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsFileNumberNull() As Boolean
            Return Me.IsNull(Me.tableTable7.FileNumberColumn)
        End Function
        
        Public Sub SetFileNumberNull()
            Me(Me.tableTable7.FileNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAddressNull() As Boolean
            Return Me.IsNull(Me.tableTable7.AddressColumn)
        End Function
        
        Public Sub SetAddressNull()
            Me(Me.tableTable7.AddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyCityColumn)
        End Function
        
        Public Sub SetPropertyCityNull()
            Me(Me.tableTable7.PropertyCityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyStateNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyStateColumn)
        End Function
        
        Public Sub SetPropertyStateNull()
            Me(Me.tableTable7.PropertyStateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMainContactNull() As Boolean
            Return Me.IsNull(Me.tableTable7.MainContactColumn)
        End Function
        
        Public Sub SetMainContactNull()
            Me(Me.tableTable7.MainContactColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyZipNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyZipColumn)
        End Function
        
        Public Sub SetPropertyZipNull()
            Me(Me.tableTable7.PropertyZipColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyLocationNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyLocationColumn)
        End Function
        
        Public Sub SetPropertyLocationNull()
            Me(Me.tableTable7.PropertyLocationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tableTable7.PropertyClassificationTypeColumn)
        End Function
        
        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tableTable7.PropertyClassificationTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tableTable7.NeighborhoodColumn)
        End Function
        
        Public Sub SetNeighborhoodNull()
            Me(Me.tableTable7.NeighborhoodColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingPriceMonthlyNull() As Boolean
            Return Me.IsNull(Me.tableTable7.DealLeasingPriceMonthlyColumn)
        End Function
        
        Public Sub SetDealLeasingPriceMonthlyNull()
            Me(Me.tableTable7.DealLeasingPriceMonthlyColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingPriceMonthly1Null() As Boolean
            Return Me.IsNull(Me.tableTable7.DealLeasingPriceMonthly1Column)
        End Function
        
        Public Sub SetDealLeasingPriceMonthly1Null()
            Me(Me.tableTable7.DealLeasingPriceMonthly1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingSQFeetNull() As Boolean
            Return Me.IsNull(Me.tableTable7.DealLeasingSQFeetColumn)
        End Function
        
        Public Sub SetDealLeasingSQFeetNull()
            Me(Me.tableTable7.DealLeasingSQFeetColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsDealLeasingAvailabilityNull() As Boolean
            Return Me.IsNull(Me.tableTable7.DealLeasingAvailabilityColumn)
        End Function
        
        Public Sub SetDealLeasingAvailabilityNull()
            Me(Me.tableTable7.DealLeasingAvailabilityColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class Table7RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As Table7Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As Table7Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Table7Row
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
End Class
