' The parts of the typed DataSet dsTransactions that its other files leave out: the DataSet's own set-up, and
' the members of its tables that those files use but do not hold (columns and their types come
' from the typed row properties and the tables' own column lists).
Partial Public Class dsTransactions

    ''' <summary>
    ''' Holds the one typed table of this DataSet. It is Nothing until InitClass assigns it, and the
    ''' constructor always runs InitClass, so it is set once New returns. It is read only through
    ''' the Crystal_TransactionData property.
    ''' </summary>
    Private tableCrystal_TransactionData As Crystal_TransactionDataDataTable

    ''' <summary>
    ''' Builds the DataSet's contents when it is created, so a new dsTransactions already carries
    ''' its table. Callers fill that table rather than create one, and two instances never share a
    ''' table.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' DataSet.BeginInit and EndInit bracket the set-up as one initialization. Every BeginInit
        ' needs its EndInit, so the InitClass call must stay between them and must not return
        ' early past EndInit.
        Me.BeginInit
        ' Runs before EndInit, so by the time New returns the table is already in Tables under its
        ' name and reachable through the typed property.
        Me.InitClass
        Me.EndInit
    End Sub

    ''' <summary>
    ''' Gives the same table object on every call, with no lazy creation. The table's constructor
    ''' names it "Crystal_TransactionData" and InitClass adds this same object to Tables. So
    ''' ds.Crystal_TransactionData Is ds.Tables("Crystal_TransactionData") evaluates to True. Rows
    ''' added through either reference land in one table.
    ''' </summary>
    Public ReadOnly Property Crystal_TransactionData() As Crystal_TransactionDataDataTable
        Get
            ' There is no null check. The field is assigned on the constructor path, so after New
            ' it is never Nothing unless other code clears it.
            Return Me.tableCrystal_TransactionData
        End Get
    End Property

    ''' <summary>
    ''' Private and called only from New, once per instance. A second call would build another table
    ''' with the same TableName. Tables.Add would then throw DuplicateNameException, since table
    ''' names in a DataTableCollection must be unique, compared without regard to case.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName is the DataSet's own name, separate from the class name. The framework uses
        ' it, for example, as the root element name when the DataSet is written as XML, so
        ' changing it changes that output.
        Me.DataSetName = "dsTransactions"
        ' The new table is stored in the field before it is added. The typed property and the
        ' Tables collection then refer to one object, and a caller never sees two copies.
        Me.tableCrystal_TransactionData = New Crystal_TransactionDataDataTable()
        ' Adding the table to MyBase.Tables makes this DataSet its owner, so the table's DataSet
        ' property returns this instance. A DataTable can belong to only one DataSet at a time, so
        ' adding this table to another set afterwards raises ArgumentException.
        MyBase.Tables.Add(Me.tableCrystal_TransactionData)
    End Sub

    Partial Public Class Crystal_TransactionDataDataTable

        ''' <summary>
        ''' A row-change event typed by Crystal_TransactionDataRowChangeEventHandler, which fixes
        ''' the handler's signature. In Visual Basic only code inside the declaring class can
        ''' RaiseEvent it. Outside code can attach with AddHandler or Handles, but only this table
        ''' fires it.
        ''' </summary>
        Public Event Crystal_TransactionDataRowChanging As Crystal_TransactionDataRowChangeEventHandler

        ''' <summary>
        ''' Companion to the Changing event, with the same delegate type, so one handler method can
        ''' serve both. Handlers must be attached before the change they want to see.
        ''' </summary>
        Public Event Crystal_TransactionDataRowChanged As Crystal_TransactionDataRowChangeEventHandler

        ''' <summary>
        ''' A separate event for row deletion, kept apart from the change events. A handler attached
        ''' only to the change events does not receive it.
        ''' </summary>
        Public Event Crystal_TransactionDataRowDeleting As Crystal_TransactionDataRowChangeEventHandler

        ''' <summary>
        ''' Last of the four row events. All four share one delegate type, so a single handler
        ''' signature fits each of them.
        ''' </summary>
        Public Event Crystal_TransactionDataRowDeleted As Crystal_TransactionDataRowChangeEventHandler

        ''' <summary>
        ''' Each column field below holds a DataColumn reference for one column of this flat table.
        ''' Each stays Nothing until assigned, and its Friend ...Column property returns it as is.
        ''' One row carries values from every prefix group: Deal, DealBrokerage, DealLeasing,
        ''' DealFinancingQuote and Property.
        ''' </summary>
        Private columnDealUC As Global.System.Data.DataColumn

        ''' <summary>
        ''' A field distinct from columnPropertyUC further down the list. Code that needs one of
        ''' these columns must use the matching property, because the names differ only by the _FK
        ''' suffix.
        ''' </summary>
        Private columnPropertyUC_FK As Global.System.Data.DataColumn

        Private columnFileNumber As Global.System.Data.DataColumn

        Private columnDealType_FK As Global.System.Data.DataColumn

        ''' <summary>
        ''' One of three separate fields named with Deleted, alongside columnDealBrokerageBidDeleted
        ''' and columnDealFinancingQuoteDeleted. Each is its own DataColumn, so one row can hold a
        ''' different value in each, and a filter on one does not look at the others.
        ''' </summary>
        Private columnDeleted As Global.System.Data.DataColumn

        Private columnDealName As Global.System.Data.DataColumn

        Private columnIsPrivate As Global.System.Data.DataColumn

        ''' <summary>
        ''' A separate DataColumn from columnDealTypeUC1 further down the list. The two are reached
        ''' by different properties, DealTypeUCColumn and DealTypeUC1Column, and swapping them reads
        ''' a different column.
        ''' </summary>
        Private columnDealTypeUC As Global.System.Data.DataColumn

        Private columnDealUC_FK As Global.System.Data.DataColumn

        Private columnSpecificDealUC As Global.System.Data.DataColumn

        Private columnQuoteBidOfferUC As Global.System.Data.DataColumn

        ''' <summary>
        ''' Start of the DealBrokerage columns. The asking price here and the bid price further down
        ''' sit in the same row, so one row can carry both the asking figure and a bid figure.
        ''' </summary>
        Private columnDealBrokerageExclusiveBroker As Global.System.Data.DataColumn

        Private columnDealBrokerageAskingPrice As Global.System.Data.DataColumn

        Private columnDealProcScheduleClosingDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' Three status fields sit side by side: code, UC and description. Each is its own column,
        ''' so a change to one does not update the others.
        ''' </summary>
        Private columnStatusCode As Global.System.Data.DataColumn

        Private columnStatusUC As Global.System.Data.DataColumn

        Private columnStatusDescription As Global.System.Data.DataColumn

        Private columnDealFinancingLoanAmount As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteAmountRequested As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteReceivedQuote As Global.System.Data.DataColumn

        ''' <summary>
        ''' Start of the DealLeasing columns. The monthly, annual, PSF and square-feet values are
        ''' separate columns; nothing in this class computes one from another.
        ''' </summary>
        Private columnDealLeasingAvailability As Global.System.Data.DataColumn

        Private columnDealLeasingUnitNumber As Global.System.Data.DataColumn

        Private columnDealLeasingPriceMonthly As Global.System.Data.DataColumn

        Private columnDealLeasingPriceAnnual As Global.System.Data.DataColumn

        Private columnDealLeasingPricePSF As Global.System.Data.DataColumn

        Private columnDealLeasingSQFeet As Global.System.Data.DataColumn

        Private columnDealLeasingDirectOrBrokerage As Global.System.Data.DataColumn

        ''' <summary>
        ''' The offer's start and end dates are two separate columns. This class keeps no ordering
        ''' rule between them.
        ''' </summary>
        Private columnDealLeasingOfferStartDate As Global.System.Data.DataColumn

        Private columnDealLeasingOfferEndDate As Global.System.Data.DataColumn

        Private columnDealLeasingOfferSqFeet As Global.System.Data.DataColumn

        Private columnDealLeasingOfferPriceMonthly As Global.System.Data.DataColumn

        Private columnDealLeasingOfferAnnual As Global.System.Data.DataColumn

        Private columnDealLeasingOfferAnnualPSF As Global.System.Data.DataColumn

        Private columnDealLeasingOfferDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' Escalation is held twice: as columnDealLeasingOfferAnnualEscalation and as the Pct
        ''' variant. Each is its own column with its own property, and this class does not link
        ''' them.
        ''' </summary>
        Private columnDealLeasingOfferAnnualEscalation As Global.System.Data.DataColumn

        Private columnDealLeasingOfferAnnualEscalationPct As Global.System.Data.DataColumn

        Private columnDealLeasingOfferComments As Global.System.Data.DataColumn

        Private columnDealLeasingOfferDepositRequired As Global.System.Data.DataColumn

        ''' <summary>
        ''' Landlord and tenant each have a last price and a last price date, in four separate
        ''' columns. A price and its date are not tied together here, so code that updates one must
        ''' update the other itself.
        ''' </summary>
        Private columnDealLeasingOfferLandlordLastPrice As Global.System.Data.DataColumn

        Private columnDealLeasingOfferLandlordLastPriceDate As Global.System.Data.DataColumn

        Private columnDealLeasingOfferTenantLastPrice As Global.System.Data.DataColumn

        Private columnDealLeasingOfferTenantLastPriceDate As Global.System.Data.DataColumn

        Private columnDealLeasingOfferOwner As Global.System.Data.DataColumn

        Private columnDealLeasingOfferBroker As Global.System.Data.DataColumn

        ''' <summary>
        ''' Start of the DealBrokerageBid columns, which run on to
        ''' columnDealBrokerageBidClosingDays.
        ''' </summary>
        Private columnDealBrokerageBidPrice As Global.System.Data.DataColumn

        Private columnDealBrokerageBidStatusUC_FK As Global.System.Data.DataColumn

        Private columnDealBrokerageBidDate As Global.System.Data.DataColumn

        Private columnDealBrokerageBidFees As Global.System.Data.DataColumn

        Private columnDealBrokerageBidComments As Global.System.Data.DataColumn

        Private columnDealBrokerageBidDepositRequired As Global.System.Data.DataColumn

        Private columnDealBrokerageBidDueDiligencePeriod As Global.System.Data.DataColumn

        Private columnDealBrokerageBidSellerLastPrice As Global.System.Data.DataColumn

        Private columnDealBrokerageBidSellerLastPriceDate As Global.System.Data.DataColumn

        ''' <summary>
        ''' Seller and buyer last price pairs mirror the landlord and tenant pairs of the leasing
        ''' group. Each price and each date is an independent column.
        ''' </summary>
        Private columnDealBrokerageBidBuyerLastPrice As Global.System.Data.DataColumn

        Private columnDealBrokerageBidBuyerLastPriceDate As Global.System.Data.DataColumn

        Private columnDealBrokerageBidDeleted As Global.System.Data.DataColumn

        ''' <summary>
        ''' The initial and second deposit are two columns, next to the DepositRequired column
        ''' above. This class sums or checks none of them.
        ''' </summary>
        Private columnDealBrokerageBidInitialDeposit As Global.System.Data.DataColumn

        Private columnDealBrokerageBidSecondDeposit As Global.System.Data.DataColumn

        Private columnDealBrokerageBidClosingDate As Global.System.Data.DataColumn

        Private columnDealBrokerageBidMortgageContingency As Global.System.Data.DataColumn

        Private columnDealBrokerageBidClosingDays As Global.System.Data.DataColumn

        Private columnAdditionalSaleInfoDateOnMarket As Global.System.Data.DataColumn

        ''' <summary>
        ''' Start of the DealFinancingQuote columns, which run through to the
        ''' PrePaymentAllowedDollar field.
        ''' </summary>
        Private columnDealFinancingQuoteDealFinancingUC_FK As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteDateRequested As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteDateReceived As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteTerm As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteAmort As Global.System.Data.DataColumn

        Private columnDealFinancingQuotePPP As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteFees As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteComments As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteDateTimeEntered As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteWhoEnteredUserLogin_FK As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteFeePct As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteInterestRate As Global.System.Data.DataColumn

        ''' <summary>
        ''' The prepayment allowance is held as a percent here and as a dollar figure in
        ''' columnDealFinancingQuotePrePaymentAllowedDollar. They are two independent columns, so
        ''' setting one leaves the other as it was.
        ''' </summary>
        Private columnDealFinancingQuotePrePaymentAllowedPercent As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteIndexed As Global.System.Data.DataColumn

        ''' <summary>
        ''' Index rate, spread rate, floor rate and cap rate are each separate columns. This class
        ''' derives none of them from another.
        ''' </summary>
        Private columnDealFinancingQuoteIndexRate As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteSpreadRate As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteIndexRateDate As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteDeleted As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteFloorRate As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteCapRate As Global.System.Data.DataColumn

        Private columnDealFinancingQuoteLoanToValue As Global.System.Data.DataColumn

        Private columnDealFinancingQuotePrePaymentAllowedDollar As Global.System.Data.DataColumn

        ''' <summary>
        ''' Fields from here on carry no shared prefix: selection, loan type, term, deal type and
        ''' status-order columns. They are mixed into the same row as the prefixed groups.
        ''' </summary>
        Private columnSelected As Global.System.Data.DataColumn

        Private columnLoanTypeDescription As Global.System.Data.DataColumn

        ''' <summary>
        ''' This column is separate from columnDealFinancingQuoteTerm. They are reached through
        ''' TermColumn and DealFinancingQuoteTermColumn respectively.
        ''' </summary>
        Private columnTerm As Global.System.Data.DataColumn

        Private columnDealTypeUC1 As Global.System.Data.DataColumn

        Private columnDealTypeDescription As Global.System.Data.DataColumn

        ''' <summary>
        ''' Start of the Property columns: address parts, block and lot, sizes and classification.
        ''' </summary>
        Private columnPropertyFileASName As Global.System.Data.DataColumn

        Private columnPropertyDescription As Global.System.Data.DataColumn

        Private columnPropertyAddress As Global.System.Data.DataColumn

        Private columnPropertyCityStateZip As Global.System.Data.DataColumn

        Private columnNeighborhood As Global.System.Data.DataColumn

        Private columnPropertyBlock As Global.System.Data.DataColumn

        Private columnPropertyLot As Global.System.Data.DataColumn

        Private columnPropertyLocation As Global.System.Data.DataColumn

        Private columnPropertyNumberTotalUnits As Global.System.Data.DataColumn

        Private columnPropertyNumberFloors As Global.System.Data.DataColumn

        Private columnPropertyBuildingSize As Global.System.Data.DataColumn

        Private columnPropertyLotSize As Global.System.Data.DataColumn

        Private columnPropertyClassificationType As Global.System.Data.DataColumn

        Private columnPropertyClassTypeUC_FK As Global.System.Data.DataColumn

        Private columnPropertyClassificationIsResidential As Global.System.Data.DataColumn

        ''' <summary>
        ''' The PropertyFinancialsROI_ group of purchase price, closing cost, loan amount, NOI and
        ''' monthly PI. These are stored values only; nothing in this class calculates them.
        ''' </summary>
        Private columnPropertyFinancialsROI_PurchasePrice As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_closingCostDollars As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_LoanAmount As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_NOI As Global.System.Data.DataColumn

        Private columnPropertyFinancialsROI_MonthlyPI As Global.System.Data.DataColumn

        Private columnBoroughDescription As Global.System.Data.DataColumn

        Private columnPropertyCounty As Global.System.Data.DataColumn

        ''' <summary>
        ''' columnquoteStatus and columnbidStatus keep their lower-case names as they stand. Any
        ''' code that refers to these fields must match that spelling exactly.
        ''' </summary>
        Private columnquoteStatus As Global.System.Data.DataColumn

        Private columnbidStatus As Global.System.Data.DataColumn

        Private columnMainContact As Global.System.Data.DataColumn

        Private columnOtherContacts As Global.System.Data.DataColumn

        Private columnSalespersons As Global.System.Data.DataColumn

        Private columnMainContactDescription As Global.System.Data.DataColumn

        Private columnNotes As Global.System.Data.DataColumn

        ''' <summary>
        ''' columnStatusOrder and columnStatusOrder1 are two distinct fields. Each holds its own
        ''' DataColumn reference.
        ''' </summary>
        Private columnStatusOrder As Global.System.Data.DataColumn

        Private columnStatusOrder1 As Global.System.Data.DataColumn

        ''' <summary>
        ''' Banker phone, banker name and bank name are three separate text-holding fields. No rule
        ''' here ties them to one another.
        ''' </summary>
        Private columnBankerPhone As Global.System.Data.DataColumn

        Private columnBankerName As Global.System.Data.DataColumn

        Private columnBankName As Global.System.Data.DataColumn

        Private columnBidder As Global.System.Data.DataColumn

        Private columnBroker As Global.System.Data.DataColumn

        Private columnTenant As Global.System.Data.DataColumn

        ''' <summary>
        ''' The last column field. Like the rest, it holds only a DataColumn reference and is
        ''' exposed through ValuesArrayColumn.
        ''' </summary>
        Private columnValuesArray As Global.System.Data.DataColumn

        ''' <summary>
        ''' Sets the table's name before initialization. When dsTransactions.InitClass adds the
        ''' table to Tables, the name is already in place for lookups and the duplicate-name check.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This name is the key for Tables("Crystal_TransactionData"). Renaming it breaks any
            ' lookup by that string, and an empty name would leave the table unnamed in the
            ' collection.
            Me.TableName = "Crystal_TransactionData"
            ' The table's own BeginInit and EndInit bracket its InitClass, as the DataSet
            ' constructor does for its set-up. The pair must stay balanced.
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Friend makes these column properties visible only inside the same assembly. None has a
        ''' Set, so callers cannot swap in another column. Each returns the stored DataColumn object
        ''' itself, so a caller can still change settings on that column.
        ''' </summary>
        Friend ReadOnly Property DealUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealUC
            End Get
        End Property

        Friend ReadOnly Property PropertyUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyUC_FK
            End Get
        End Property

        Friend ReadOnly Property FileNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFileNumber
            End Get
        End Property

        Friend ReadOnly Property DealType_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealType_FK
            End Get
        End Property

        ''' <summary>
        ''' Returns the Deleted column of the deal part of the row. It is distinct from
        ''' DealBrokerageBidDeletedColumn and DealFinancingQuoteDeletedColumn, and filtering on the
        ''' wrong one silently tests another value.
        ''' </summary>
        Friend ReadOnly Property DeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDeleted
            End Get
        End Property

        Friend ReadOnly Property DealNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealName
            End Get
        End Property

        Friend ReadOnly Property IsPrivateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsPrivate
            End Get
        End Property

        Friend ReadOnly Property DealTypeUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTypeUC
            End Get
        End Property

        ''' <summary>
        ''' DealUC_FKColumn and DealUCColumn return two different DataColumn objects. Code building
        ''' a relation or filter must pick the intended one.
        ''' </summary>
        Friend ReadOnly Property DealUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealUC_FK
            End Get
        End Property

        Friend ReadOnly Property SpecificDealUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSpecificDealUC
            End Get
        End Property

        Friend ReadOnly Property QuoteBidOfferUCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQuoteBidOfferUC
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageExclusiveBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageExclusiveBroker
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageAskingPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageAskingPrice
            End Get
        End Property

        Friend ReadOnly Property DealProcScheduleClosingDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealProcScheduleClosingDate
            End Get
        End Property

        ''' <summary>
        ''' StatusCodeColumn, StatusUCColumn and StatusDescriptionColumn each return their own
        ''' column. Reading one gives no access to the other two.
        ''' </summary>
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

        Friend ReadOnly Property DealFinancingLoanAmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingLoanAmount
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteAmountRequestedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteAmountRequested
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteReceivedQuoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteReceivedQuote
            End Get
        End Property

        Friend ReadOnly Property DealLeasingAvailabilityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingAvailability
            End Get
        End Property

        Friend ReadOnly Property DealLeasingUnitNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingUnitNumber
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPriceAnnualColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPriceAnnual
            End Get
        End Property

        Friend ReadOnly Property DealLeasingPricePSFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingPricePSF
            End Get
        End Property

        Friend ReadOnly Property DealLeasingSQFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingSQFeet
            End Get
        End Property

        Friend ReadOnly Property DealLeasingDirectOrBrokerageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingDirectOrBrokerage
            End Get
        End Property

        ''' <summary>
        ''' The start date and end date properties return separate columns. Any check that the end
        ''' follows the start has to be done by the caller.
        ''' </summary>
        Friend ReadOnly Property DealLeasingOfferStartDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferStartDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferEndDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferEndDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferSqFeetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferSqFeet
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferPriceMonthlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferPriceMonthly
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferAnnualColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferAnnual
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferAnnualPSFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferAnnualPSF
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferAnnualEscalationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferAnnualEscalation
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferAnnualEscalationPctColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferAnnualEscalationPct
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferComments
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferDepositRequiredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferDepositRequired
            End Get
        End Property

        ''' <summary>
        ''' The landlord last price and its date come from two properties. A caller that sets one
        ''' must set the other itself.
        ''' </summary>
        Friend ReadOnly Property DealLeasingOfferLandlordLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferLandlordLastPrice
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferLandlordLastPriceDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferLandlordLastPriceDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferTenantLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferTenantLastPrice
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferTenantLastPriceDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferTenantLastPriceDate
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferOwnerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferOwner
            End Get
        End Property

        Friend ReadOnly Property DealLeasingOfferBrokerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealLeasingOfferBroker
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidPrice
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidStatusUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidStatusUC_FK
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidDate
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidFeesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidFees
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidComments
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidDepositRequiredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidDepositRequired
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidDueDiligencePeriodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidDueDiligencePeriod
            End Get
        End Property

        ''' <summary>
        ''' The seller last price accessor pairs with SellerLastPriceDateColumn. The buyer pair
        ''' follows the same pattern just below it.
        ''' </summary>
        Friend ReadOnly Property DealBrokerageBidSellerLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidSellerLastPrice
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidSellerLastPriceDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidSellerLastPriceDate
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidBuyerLastPriceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidBuyerLastPrice
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidBuyerLastPriceDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidBuyerLastPriceDate
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidDeleted
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidInitialDepositColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidInitialDeposit
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidSecondDepositColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidSecondDeposit
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidClosingDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidClosingDate
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidMortgageContingencyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidMortgageContingency
            End Get
        End Property

        Friend ReadOnly Property DealBrokerageBidClosingDaysColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealBrokerageBidClosingDays
            End Get
        End Property

        Friend ReadOnly Property AdditionalSaleInfoDateOnMarketColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAdditionalSaleInfoDateOnMarket
            End Get
        End Property

        ''' <summary>
        ''' Starts the accessors for the DealFinancingQuote group, in the same order as their
        ''' fields.
        ''' </summary>
        Friend ReadOnly Property DealFinancingQuoteDealFinancingUC_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteDealFinancingUC_FK
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteDateRequestedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteDateRequested
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteDateReceivedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteDateReceived
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteTermColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteTerm
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteAmortColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteAmort
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuotePPPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuotePPP
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteFeesColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteFees
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteCommentsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteComments
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteDateTimeEnteredColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteDateTimeEntered
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteWhoEnteredUserLogin_FKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteWhoEnteredUserLogin_FK
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteFeePctColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteFeePct
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteInterestRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteInterestRate
            End Get
        End Property

        ''' <summary>
        ''' The percent form of the prepayment allowance. PrePaymentAllowedDollarColumn further down
        ''' returns a different column for the dollar form.
        ''' </summary>
        Friend ReadOnly Property DealFinancingQuotePrePaymentAllowedPercentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuotePrePaymentAllowedPercent
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteIndexedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteIndexed
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteIndexRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteIndexRate
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteSpreadRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteSpreadRate
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteIndexRateDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteIndexRateDate
            End Get
        End Property

        ''' <summary>
        ''' The financing quote's own Deleted column, separate from DeletedColumn and
        ''' DealBrokerageBidDeletedColumn.
        ''' </summary>
        Friend ReadOnly Property DealFinancingQuoteDeletedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteDeleted
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteFloorRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteFloorRate
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteCapRateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteCapRate
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuoteLoanToValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuoteLoanToValue
            End Get
        End Property

        Friend ReadOnly Property DealFinancingQuotePrePaymentAllowedDollarColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealFinancingQuotePrePaymentAllowedDollar
            End Get
        End Property

        Friend ReadOnly Property SelectedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelected
            End Get
        End Property

        Friend ReadOnly Property LoanTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLoanTypeDescription
            End Get
        End Property

        ''' <summary>
        ''' TermColumn returns columnTerm, not columnDealFinancingQuoteTerm. The latter comes from
        ''' DealFinancingQuoteTermColumn.
        ''' </summary>
        Friend ReadOnly Property TermColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTerm
            End Get
        End Property

        ''' <summary>
        ''' Returns columnDealTypeUC1, a different column from DealTypeUCColumn. The trailing 1 is
        ''' part of the name and selects that other field.
        ''' </summary>
        Friend ReadOnly Property DealTypeUC1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTypeUC1
            End Get
        End Property

        Friend ReadOnly Property DealTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDealTypeDescription
            End Get
        End Property

        ''' <summary>
        ''' The property accessors from here to PropertyLotSizeColumn follow the Property field
        ''' group in declaration order.
        ''' </summary>
        Friend ReadOnly Property PropertyFileASNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyFileASName
            End Get
        End Property

        Friend ReadOnly Property PropertyDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyDescription
            End Get
        End Property

        Friend ReadOnly Property PropertyAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyAddress
            End Get
        End Property

        Friend ReadOnly Property PropertyCityStateZipColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyCityStateZip
            End Get
        End Property

        Friend ReadOnly Property NeighborhoodColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeighborhood
            End Get
        End Property

        Friend ReadOnly Property PropertyBlockColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBlock
            End Get
        End Property

        Friend ReadOnly Property PropertyLotColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLot
            End Get
        End Property

        Friend ReadOnly Property PropertyLocationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLocation
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberTotalUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberTotalUnits
            End Get
        End Property

        Friend ReadOnly Property PropertyNumberFloorsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyNumberFloors
            End Get
        End Property

        Friend ReadOnly Property PropertyBuildingSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyBuildingSize
            End Get
        End Property

        ''' <summary>
        ''' The lot size accessor is distinct from PropertyBuildingSizeColumn just above it. The two
        ''' return different columns.
        ''' </summary>
        Friend ReadOnly Property PropertyLotSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPropertyLotSize
            End Get
        End Property

        ''' <summary>
        ''' Returns the last declared column field. It is Nothing if columnValuesArray was never
        ''' assigned, since the getter creates nothing on its own.
        ''' </summary>
        Friend ReadOnly Property ValuesArrayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuesArray
            End Get
        End Property
    End Class
End Class
