' Gives typed access to the rows of the rent roll report table in a report DataSet, and declares
' the event arguments and handler delegates for row change notifications. The row keeps no values
' of its own: every accessor goes through the owning table's column objects and the base DataRow
' indexer. Each getter casts the stored object to the property's type. When a cell holds DBNull,
' the cast raises InvalidCastException, which the getter turns into a StrongTypingException, so
' callers should check the matching Is...Null function first. The Set...Null subs write DBNull
' back to clear a cell, and change events carry the affected row together with its DataRowAction.
Partial Public Class dsGeneralReports
    Inherits DataSet
    
    Partial Public Class Crystal_RentRollRow
        Inherits DataRow
        
        ''' <summary>
        ''' Owning table, used only to look up its column objects; every property and null check in
        ''' this row dereferences it, so it must be assigned before any of them is called.
        ''' </summary>
        Private tableCrystal_RentRoll As Crystal_RentRollDataTable
        
        ''' <summary>
        ''' Decimal column read and written through the row indexer; a DBNull cell cannot be read
        ''' here, so test IsRentRollPercentOfSqFtNull first.
        ''' </summary>
        Public Property RentRollPercentOfSqFt() As Decimal
            Get
                ' For a row whose percentage was never filled in, the cell holds DBNull and the
                ' cast fails; the catch rethrows as StrongTypingException, keeping the original
                ' exception as the inner one.
                Try 
                    Return CType(Me(Me.tableCrystal_RentRoll.RentRollPercentOfSqFtColumn),Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The parameter is a Decimal, so passing Nothing stores 0D rather than DBNull;
                ' clearing the cell needs SetRentRollPercentOfSqFtNull.
                Me(Me.tableCrystal_RentRoll.RentRollPercentOfSqFtColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer count column with the same DBNull rule as the decimal property above; check
        ''' IsNumAptNull before reading.
        ''' </summary>
        Public Property NumApt() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_RentRoll.NumAptColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' Because the parameter is an Integer, assigning Nothing stores 0, not DBNull.
                Me(Me.tableCrystal_RentRoll.NumAptColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Second integer count, built like NumApt; reading a DBNull cell raises
        ''' StrongTypingException rather than returning 0.
        ''' </summary>
        Public Property NumCom() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_RentRoll.NumComColumn),Integer)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_RentRoll.NumComColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each Is...Null function passes the column object to DataRow.IsNull and returns True for
        ''' DBNull. It does not cast the value, so it can run before a typed read without raising
        ''' StrongTypingException.
        ''' </summary>
        Public Function IsPropertyFileASNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.PropertyFileASNameColumn)
        End Function
        
        ''' <summary>
        ''' Each Set...Null sub writes System.Convert.DBNull, the value IsNull reports, so afterward
        ''' the matching Is...Null function returns True; like any indexer assignment, it goes
        ''' through the row's normal change tracking.
        ''' </summary>
        Public Sub SetPropertyFileASNameNull()
            Me(Me.tableCrystal_RentRoll.PropertyFileASNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsParentPropertyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.ParentPropertyColumn)
        End Function
        
        Public Sub SetParentPropertyNull()
            Me(Me.tableCrystal_RentRoll.ParentPropertyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsChildPropertyNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.ChildPropertyColumn)
        End Function
        
        Public Sub SetChildPropertyNull()
            Me(Me.tableCrystal_RentRoll.ChildPropertyColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollTenantNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollTenantNameColumn)
        End Function
        
        Public Sub SetRentRollTenantNameNull()
            Me(Me.tableCrystal_RentRoll.RentRollTenantNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollUnitNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollUnitNumberColumn)
        End Function
        
        Public Sub SetRentRollUnitNumberNull()
            Me(Me.tableCrystal_RentRoll.RentRollUnitNumberColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Start and end dates are separate columns, and each sub writes only its own, so clearing
        ''' one date leaves the other as it was.
        ''' </summary>
        Public Function IsRentRollStartDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollStartDateColumn)
        End Function
        
        Public Sub SetRentRollStartDateNull()
            Me(Me.tableCrystal_RentRoll.RentRollStartDateColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollEndDateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollEndDateColumn)
        End Function
        
        Public Sub SetRentRollEndDateNull()
            Me(Me.tableCrystal_RentRoll.RentRollEndDateColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Monthly and annual rent live in separate columns; clearing one neither clears nor
        ''' recomputes the other.
        ''' </summary>
        Public Function IsRentRollMonthlyRentNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollMonthlyRentColumn)
        End Function
        
        Public Sub SetRentRollMonthlyRentNull()
            Me(Me.tableCrystal_RentRoll.RentRollMonthlyRentColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollAnnualRentNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollAnnualRentColumn)
        End Function
        
        Public Sub SetRentRollAnnualRentNull()
            Me(Me.tableCrystal_RentRoll.RentRollAnnualRentColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollAnnualRentPSFNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollAnnualRentPSFColumn)
        End Function
        
        Public Sub SetRentRollAnnualRentPSFNull()
            Me(Me.tableCrystal_RentRoll.RentRollAnnualRentPSFColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollSqFeetNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollSqFeetColumn)
        End Function
        
        Public Sub SetRentRollSqFeetNull()
            Me(Me.tableCrystal_RentRoll.RentRollSqFeetColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollBedroomsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollBedroomsColumn)
        End Function
        
        Public Sub SetRentRollBedroomsNull()
            Me(Me.tableCrystal_RentRoll.RentRollBedroomsColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollBathroomsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollBathroomsColumn)
        End Function
        
        Public Sub SetRentRollBathroomsNull()
            Me(Me.tableCrystal_RentRoll.RentRollBathroomsColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsRentRollRoomsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollRoomsColumn)
        End Function
        
        Public Sub SetRentRollRoomsNull()
            Me(Me.tableCrystal_RentRoll.RentRollRoomsColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Parent and child classifications are independent columns, each tested and cleared on its
        ''' own.
        ''' </summary>
        Public Function IsParentPropertyClassificationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.ParentPropertyClassificationColumn)
        End Function
        
        Public Sub SetParentPropertyClassificationNull()
            Me(Me.tableCrystal_RentRoll.ParentPropertyClassificationColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsChildPropertyClassificationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.ChildPropertyClassificationColumn)
        End Function
        
        Public Sub SetChildPropertyClassificationNull()
            Me(Me.tableCrystal_RentRoll.ChildPropertyClassificationColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropClassTypeNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.PropClassTypeNameColumn)
        End Function
        
        Public Sub SetPropClassTypeNameNull()
            Me(Me.tableCrystal_RentRoll.PropClassTypeNameColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.PropertyAddressColumn)
        End Function
        
        Public Sub SetPropertyAddressNull()
            Me(Me.tableCrystal_RentRoll.PropertyAddressColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyCityStateZipNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.PropertyCityStateZipColumn)
        End Function
        
        Public Sub SetPropertyCityStateZipNull()
            Me(Me.tableCrystal_RentRoll.PropertyCityStateZipColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsPropertyClassificationUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.PropertyClassificationUC_FKColumn)
        End Function
        
        Public Sub SetPropertyClassificationUC_FKNull()
            Me(Me.tableCrystal_RentRoll.PropertyClassificationUC_FKColumn) = System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' The pairs from here on cover the three typed properties above; calling the Is function
        ''' before the getter avoids the StrongTypingException on DBNull.
        ''' </summary>
        Public Function IsRentRollPercentOfSqFtNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.RentRollPercentOfSqFtColumn)
        End Function
        
        Public Sub SetRentRollPercentOfSqFtNull()
            Me(Me.tableCrystal_RentRoll.RentRollPercentOfSqFtColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsNumAptNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.NumAptColumn)
        End Function
        
        Public Sub SetNumAptNull()
            Me(Me.tableCrystal_RentRoll.NumAptColumn) = System.Convert.DBNull
        End Sub
        
        Public Function IsNumComNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_RentRoll.NumComColumn)
        End Function
        
        Public Sub SetNumComNull()
            Me(Me.tableCrystal_RentRoll.NumComColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    ''' <summary>
    ''' Event arguments for rent roll row change handlers, holding the row and the DataRowAction
    ''' fixed at construction; neither can be changed afterward.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Class Crystal_RentRollRowChangeEvent
        Inherits EventArgs
        
        Private eventRow As Crystal_RentRollRow
        
        Private eventAction As DataRowAction
        
        ''' <summary>
        ''' Stores both arguments as given, without a null check, so Row returns Nothing if the
        ''' caller passed Nothing.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_RentRollRow, ByVal action As DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As Crystal_RentRollRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' Tells handlers what happened to the row, for example DataRowAction.Add for a new row or
        ''' DataRowAction.Delete for a removal.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signatures for the row change events of each report table; each takes the sender and
    ''' that table's own event-argument class.
    ''' </summary>
    Public Delegate Sub Crystal_AcquisitionPipelineRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_AcquisitionPipelineRowChangeEvent)
    
    Public Delegate Sub Crystal_GetContactInfoRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_GetContactInfoRowChangeEvent)
    
    Public Delegate Sub Crystal_GetContactShortRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_GetContactShortRowChangeEvent)
    
    Public Delegate Sub Crystal_GetContactsLongRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_GetContactsLongRowChangeEvent)
    
    Public Delegate Sub Crystal_PropertyData_ResidentialListRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_PropertyData_ResidentialListRowChangeEvent)
    
    Public Delegate Sub Crystal_PropertyData_ResidentialListShortRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_PropertyData_ResidentialListShortRowChangeEvent)
    
    Public Delegate Sub Crystal_Property_TransactionDataLongRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_Property_TransactionDataLongRowChangeEvent)
    
    Public Delegate Sub Crystal_Property_TransactionDataRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_Property_TransactionDataRowChangeEvent)
    
    ''' <summary>
    ''' The rent roll handler receives a Crystal_RentRollRowChangeEvent, which gives it both the
    ''' changed row and the action taken on it.
    ''' </summary>
    Public Delegate Sub Crystal_RentRollRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_RentRollRowChangeEvent)
    
    Public Delegate Sub Crystal_SalespersonSummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_SalespersonSummaryRowChangeEvent)
    
    Public Delegate Sub Crystal_StatusSummaryRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_StatusSummaryRowChangeEvent)
End Class
