' Adds per-column null helpers to the typed transaction data row, plus the event types used to
' report changes to such rows. Each Is...Null function asks DataRow.IsNull about one column. Each
' Set...Null sub writes DBNull through the row indexer, so ADO.NET change tracking, constraints
' and column events all see it. Column objects are fetched through tableCrystal_TransactionData on
' each call, so the row must belong to that table. The event-args class pairs a row with the
' DataRowAction applied to it, and the delegate gives handlers the usual sender-plus-arguments
' shape.
Partial Public Class dsTransactions
    Inherits DataSet

    Partial Public Class Crystal_TransactionDataRow
        Inherits DataRow

        ''' <summary>
        ''' Writing DBNull keeps the column in the row and empties its value. If the column's
        ''' AllowDBNull is False, ADO.NET throws NoNullAllowedException here instead of storing it.
        ''' A successful write raises the table's ColumnChanging and ColumnChanged events and moves
        ''' an Unchanged row to Modified.
        ''' </summary>
        Public Sub SetPropertyLocationNull()
            Me(Me.tableCrystal_TransactionData.PropertyLocationColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' IsNull checks the row's current value for the given DataColumn and returns True only for
        ''' DBNull. A stored zero or empty value counts as not null, so test this before reading a
        ''' column whose value may be absent.
        ''' </summary>
        Public Function IsPropertyNumberTotalUnitsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyNumberTotalUnitsColumn)
        End Function

        ''' <summary>
        ''' Between BeginEdit and EndEdit the DBNull goes into the proposed version, so CancelEdit
        ''' brings back the earlier value. Outside an edit it is written at once.
        ''' </summary>
        Public Sub SetPropertyNumberTotalUnitsNull()
            Me(Me.tableCrystal_TransactionData.PropertyNumberTotalUnitsColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyNumberFloorsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyNumberFloorsColumn)
        End Function

        Public Sub SetPropertyNumberFloorsNull()
            Me(Me.tableCrystal_TransactionData.PropertyNumberFloorsColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyBuildingSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyBuildingSizeColumn)
        End Function

        Public Sub SetPropertyBuildingSizeNull()
            Me(Me.tableCrystal_TransactionData.PropertyBuildingSizeColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyLotSizeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyLotSizeColumn)
        End Function

        Public Sub SetPropertyLotSizeNull()
            Me(Me.tableCrystal_TransactionData.PropertyLotSizeColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Each column gets the same pair of members: one column lookup, then a single ADO.NET
        ''' call. A new column therefore needs both an Is...Null and a Set...Null that name the
        ''' matching column property.
        ''' </summary>
        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyClassificationTypeColumn)
        End Function

        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tableCrystal_TransactionData.PropertyClassificationTypeColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassTypeUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyClassTypeUC_FKColumn)
        End Function

        Public Sub SetPropertyClassTypeUC_FKNull()
            Me(Me.tableCrystal_TransactionData.PropertyClassTypeUC_FKColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationIsResidentialNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyClassificationIsResidentialColumn)
        End Function

        Public Sub SetPropertyClassificationIsResidentialNull()
            Me(Me.tableCrystal_TransactionData.PropertyClassificationIsResidentialColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' For the financial columns, DBNull means no amount was given, which differs from an
        ''' amount of 0. After SetPropertyFinancialsROI_PurchasePriceNull this returns True. After
        ''' storing 0 it returns False.
        ''' </summary>
        Public Function IsPropertyFinancialsROI_PurchasePriceNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFinancialsROI_PurchasePriceColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_PurchasePriceNull()
            Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_PurchasePriceColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_closingCostDollarsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_closingCostDollarsNull()
            Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_closingCostDollarsColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_LoanAmountNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFinancialsROI_LoanAmountColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_LoanAmountNull()
            Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_LoanAmountColumn) = System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Only the current value is checked. A row whose original value was null but now holds a
        ''' number reports False.
        ''' </summary>
        Public Function IsPropertyFinancialsROI_NOINull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFinancialsROI_NOIColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_NOINull()
            Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_NOIColumn) = System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_MonthlyPINull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyFinancialsROI_MonthlyPIColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_MonthlyPINull()
            Me(Me.tableCrystal_TransactionData.PropertyFinancialsROI_MonthlyPIColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBoroughDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.BoroughDescriptionColumn)

        End Function

        Public Sub SetBoroughDescriptionNull()

            Me(Me.tableCrystal_TransactionData.BoroughDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsPropertyCountyNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.PropertyCountyColumn)

        End Function

        Public Sub SetPropertyCountyNull()

            Me(Me.tableCrystal_TransactionData.PropertyCountyColumn) = System.Convert.DBNull

        End Sub

        Public Function IsquoteStatusNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.quoteStatusColumn)

        End Function

        Public Sub SetquoteStatusNull()

            Me(Me.tableCrystal_TransactionData.quoteStatusColumn) = System.Convert.DBNull

        End Sub

        Public Function IsbidStatusNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.bidStatusColumn)

        End Function

        Public Sub SetbidStatusNull()

            Me(Me.tableCrystal_TransactionData.bidStatusColumn) = System.Convert.DBNull

        End Sub

        Public Function IsMainContactNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.MainContactColumn)

        End Function

        Public Sub SetMainContactNull()

            Me(Me.tableCrystal_TransactionData.MainContactColumn) = System.Convert.DBNull

        End Sub

        Public Function IsOtherContactsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.OtherContactsColumn)

        End Function

        Public Sub SetOtherContactsNull()

            Me(Me.tableCrystal_TransactionData.OtherContactsColumn) = System.Convert.DBNull

        End Sub

        Public Function IsSalespersonsNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.SalespersonsColumn)

        End Function

        Public Sub SetSalespersonsNull()

            Me(Me.tableCrystal_TransactionData.SalespersonsColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' MainContact and MainContactDescription are separate columns with their own helpers, so
        ''' clearing one leaves the other as it was.
        ''' </summary>
        Public Function IsMainContactDescriptionNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.MainContactDescriptionColumn)

        End Function

        Public Sub SetMainContactDescriptionNull()

            Me(Me.tableCrystal_TransactionData.MainContactDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Function IsNotesNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.NotesColumn)

        End Function

        Public Sub SetNotesNull()

            Me(Me.tableCrystal_TransactionData.NotesColumn) = System.Convert.DBNull

        End Sub

        Public Function IsStatusOrderNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.StatusOrderColumn)

        End Function

        Public Sub SetStatusOrderNull()

            Me(Me.tableCrystal_TransactionData.StatusOrderColumn) = System.Convert.DBNull

        End Sub

        ''' <summary>
        ''' StatusOrder and StatusOrder1 are two distinct columns. Nulling StatusOrder1 does not
        ''' touch StatusOrder, and the reverse also holds.
        ''' </summary>
        Public Function IsStatusOrder1Null() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.StatusOrder1Column)

        End Function

        Public Sub SetStatusOrder1Null()

            Me(Me.tableCrystal_TransactionData.StatusOrder1Column) = System.Convert.DBNull

        End Sub

        Public Function IsBankerPhoneNull() As Boolean

            Return Me.IsNull(Me.tableCrystal_TransactionData.BankerPhoneColumn)

        End Function

        Public Sub SetBankerPhoneNull()

            Me(Me.tableCrystal_TransactionData.BankerPhoneColumn) = System.Convert.DBNull

        End Sub

        Public Function IsBankerNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.BankerNameColumn)
        End Function

        Public Sub SetBankerNameNull()
            Me(Me.tableCrystal_TransactionData.BankerNameColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBankNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.BankNameColumn)
        End Function

        Public Sub SetBankNameNull()
            Me(Me.tableCrystal_TransactionData.BankNameColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBidderNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.BidderColumn)
        End Function

        Public Sub SetBidderNull()
            Me(Me.tableCrystal_TransactionData.BidderColumn) = System.Convert.DBNull
        End Sub

        Public Function IsBrokerNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.BrokerColumn)
        End Function

        Public Sub SetBrokerNull()
            Me(Me.tableCrystal_TransactionData.BrokerColumn) = System.Convert.DBNull
        End Sub

        Public Function IsTenantNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_TransactionData.TenantColumn)
        End Function

        ''' <summary>
        ''' Like every setter here, this changes only the one column and leaves the rest of the row
        ''' as it is.
        ''' </summary>
        Public Sub SetTenantNull()
            Me(Me.tableCrystal_TransactionData.TenantColumn) = System.Convert.DBNull
        End Sub

    End Class

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this class's constructor and getters
    ''' instead of into them. It has no effect on how the code runs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Class Crystal_TransactionDataRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' The row whose change is reported. It is set once in the constructor and exposed only
        ''' through the read-only Row property, so a handler cannot swap it.
        ''' </summary>
        Private eventRow As Crystal_TransactionDataRow
        ''' <summary>
        ''' The DataRowAction, such as Add, Change or Delete, that was applied to eventRow.
        ''' </summary>
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both arguments are stored as given, with no checks. A Nothing row is accepted and comes
        ''' back unchanged from Row.
        ''' </summary>
        Public Sub New(ByVal row As Crystal_TransactionDataRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Handlers read the affected row here and can inspect its RowState or values.
        ''' </summary>
        Public ReadOnly Property Row() As Crystal_TransactionDataRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Lets a handler tell, for example, an added row from a deleted one before touching its
        ''' values.
        ''' </summary>
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handlers for transaction row change events must match this signature: the sender first, then
    ''' arguments carrying both the row and its action.
    ''' </summary>
    Public Delegate Sub Crystal_TransactionDataRowChangeEventHandler(ByVal sender As Object, ByVal e As Crystal_TransactionDataRowChangeEvent)

End Class
