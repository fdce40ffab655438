' Holds in-memory records for the financing and brokerage sides of a deal, their quotes and bids,
' and typed lists that group them. clsDealFinancing and clsDealBrokerage both derive from clsDeal.
' A financing owns quote and process schedule lists, a brokerage owns bid and process schedule
' lists, and clsDealCollection can hold either kind as clsDeal. Quotes and bids each carry a note
' object, a custom attribute list and a MarkToSave flag that the owner reads when saving, so
' callers set that flag after changing a child and before the owner's save. Most properties are
' Strings passed through unchecked, and each Dispose only drops child references.
Option Strict Off
Option Explicit On
Imports FenriLio.FenriLios

' The clsDeal class needs to be set up prior to the clsDealBrokerage and clsDealFinancing classes

#Region "DealFinancingQuote Class"
''' <summary>
''' One financing quote as a plain record. Each property passes its value through unchanged, with no
''' parsing, range check or change event, so any text, or Nothing, can land in fields that read as
''' amounts, dates or rates. A new instance starts with Nothing in its String fields, False in
''' MarkToSave, and its own empty clsNotes and clsCustomAttributeCollection. Those two can be used
''' at once without a Nothing check until Dispose or a setter clears them.
''' </summary>
Public Class clsDealFinancingQuote

    ''' <summary>
    ''' Key of this quote. The class never fills it itself, so it stays Nothing until a caller
    ''' assigns it.
    ''' </summary>
    Private m_DealFinancingQuoteUC As String
    ''' <summary>
    ''' Key of the owning financing record. The quote holds no reference to a clsDealFinancing
    ''' object, only this key, so moving a quote to another financing means updating this value as
    ''' well as the lists it sits in.
    ''' </summary>
    Private m_DealFinancingQuoteDealFinancingUC_FK As String
    ''' <summary>
    ''' Broker, bank and banker are three independent keys, and nothing here checks that the banker
    ''' key belongs to the bank key.
    ''' </summary>
    Private m_DealFinancingQuoteBrokerUC_FK As String
    Private m_DealFinancingQuoteBankUC_FK As String
    Private m_DealFinancingQuoteBankerUC_FK As String
    ''' <summary>
    ''' Requested amount as text. Nothing here converts it, compares it with the fees or
    ''' loan-to-value, or rejects a non-numeric entry.
    ''' </summary>
    Private m_DealFinancingQuoteAmountRequested As String
    Private m_DealFinancingQuoteDateRequested As String
    ''' <summary>
    ''' ReceivedQuote is a String flag, not a Boolean, and is not tied to DateReceived: setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Private m_DealFinancingQuoteReceivedQuote As String
    Private m_DealFinancingQuoteDateReceived As String
    ''' <summary>
    ''' Term is held twice, as a key here and as text in DealFinancingQuoteTerm, and the class keeps
    ''' no link between them, so changing one leaves the other as it was. Amort, PPP and Options
    ''' follow the same key-plus-text pattern.
    ''' </summary>
    Private m_DealFinancingQuoteTermUC_FK As String
    Private m_DealFinancingQuoteTerm As String
    Private m_DealFinancingQuoteAmortUC_FK As String
    Private m_DealFinancingQuoteAmort As String
    Private m_DealFinancingQuotePPPUC_FK As String
    Private m_DealFinancingQuotePPP As String
    ''' <summary>
    ''' Fees and FeePct are separate fields. Neither is worked out from the other or from
    ''' AmountRequested, so a caller that changes one must update the other itself if they are to
    ''' agree.
    ''' </summary>
    Private m_DealFinancingQuoteFees As String
    Private m_DealFinancingQuoteFeePct As String
    ''' <summary>
    ''' Stored apart from the index, spread, floor and cap rates declared below, and no rate is
    ''' computed from the others. A quote with IndexRate "3" and SpreadRate "2" keeps whatever
    ''' InterestRate was set, not "5".
    ''' </summary>
    Private m_DealFinancingQuoteInterestRate As String
    ''' <summary>
    ''' Status key, stored as given. Changing it does not touch Selected, Deleted or any other flag.
    ''' </summary>
    Private m_DealFinancingQuoteStatusUC_FK As String
    Private m_DealFinancingQuoteComments As String
    ''' <summary>
    ''' Entered and modified stamps and their user keys are plain Strings that nothing in this class
    ''' updates, so setting any property does not refresh DateTimeModified or WhoModified.
    ''' </summary>
    Private m_DealFinancingQuoteDateTimeEntered As String
    Private m_DealFinancingQuoteWhoEnteredUserLogin_FK As String
    Private m_DealFinancingQuoteDateTimeModified As String
    Private m_DealFinancingQuoteWhoModifiedUserLogin_FK As String
    ''' <summary>
    ''' Loan-to-value as given text; it is not derived from AmountRequested or any other field here.
    ''' </summary>
    Private m_DealFinancingQuoteLoanToValue As String
    Private m_DealFinancingQuoteOptionsUC_FK As String
    ''' <summary>
    ''' The percent and dollar prepayment limits are kept separately; neither is derived from the
    ''' other or from AmountRequested.
    ''' </summary>
    Private m_DealFinancingQuotePrepaymentAllowedPercent As String
    ''' <summary>
    ''' Declared with no As clause, so under Option Strict Off this field is typed Object, while its
    ''' property below reads and writes it as String.
    ''' </summary>
    Private m_DealFinancingQuotePrepaymentAllowedDollar
    ''' <summary>
    ''' Index key, with the rate read for it in IndexRate and that rate's date in IndexRateDate. The
    ''' rate is not looked up from the key here, so changing IndexUC_FK leaves IndexRate and
    ''' IndexRateDate as they were.
    ''' </summary>
    Private m_DealFinancingQuoteIndexUC_FK As String
    Private m_DealFinancingQuoteIndexRate As String
    Private m_DealFinancingQuoteIndexRateDate As String
    Private m_DealFinancingQuoteSpreadRate As String
    ''' <summary>
    ''' Floor and cap are not enforced against InterestRate or against each other; a floor above the
    ''' cap is stored as given.
    ''' </summary>
    Private m_DealFinancingQuoteFloorRate As String
    Private m_DealFinancingQuoteCapRate As String
    ''' <summary>
    ''' Selected, Deleted and Indexed are Strings, not Booleans, so whatever text the caller uses
    ''' for on and off is kept as is and compared by the caller.
    ''' </summary>
    Private m_DealFinancingQuoteSelected As String
    Private m_DealFinancingQuoteDeleted As String
    ''' <summary>
    ''' Not tied to IndexUC_FK: a quote can carry an index key while this flag reads off, or the
    ''' reverse.
    ''' </summary>
    Private m_DealFinancingQuoteIndexed As String
    Private m_DealFinancingQuoteOptions As String

    ''' <summary>
    ''' Created with the instance, so each quote starts with its own clsNotes. The property setter
    ''' can swap it for another object or Nothing.
    ''' </summary>
    Private m_DealFinancingQuoteLatestNote As New clsNotes
    ''' <summary>
    ''' Each quote gets its own attribute collection at construction, so adding attributes to one
    ''' quote does not affect another unless a caller assigns the same collection to both.
    ''' </summary>
    Private m_CustomAttributeCollection As New clsCustomAttributeCollection
    ''' <summary>
    ''' Lockout is held apart from the percent and dollar prepayment fields, and the class does not
    ''' check that they agree.
    ''' </summary>
    Private m_DealFinancingQuotePrepaymentLockout As String
    ' When this flag is true the Financing class will save the given quote
    Private m_MarkToSave As Boolean

    ''' <summary>
    ''' Drops the references to the note and attribute objects without calling anything on them,
    ''' while the String fields and MarkToSave keep their values. Afterwards LatestNote and
    ''' CustomAttributeCollection return Nothing, so later reads must check for Nothing. The class
    ''' declares no Implements IDisposable, so a Using block will not call this; callers must call
    ''' it themselves.
    ''' </summary>
    Public Sub Dispose()
        m_DealFinancingQuoteLatestNote = Nothing
        m_CustomAttributeCollection = Nothing
    End Sub

    Public Property DealFinancingQuoteUC() As String
        Get
            ' Assigning to the property's own name sets its return value, the form every getter in
            ' this document uses.
            DealFinancingQuoteUC = m_DealFinancingQuoteUC
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteUC = Value
        End Set
    End Property
    Public Property DealFinancingQuoteDealFinancingUC_FK() As String
        Get
            DealFinancingQuoteDealFinancingUC_FK = m_DealFinancingQuoteDealFinancingUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDealFinancingUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteBrokerUC_FK() As String
        Get
            DealFinancingQuoteBrokerUC_FK = m_DealFinancingQuoteBrokerUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteBrokerUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteBankUC_FK() As String
        Get
            DealFinancingQuoteBankUC_FK = m_DealFinancingQuoteBankUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteBankUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteBankerUC_FK() As String
        Get
            DealFinancingQuoteBankerUC_FK = m_DealFinancingQuoteBankerUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteBankerUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteAmountRequested() As String
        Get
            DealFinancingQuoteAmountRequested = m_DealFinancingQuoteAmountRequested
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteAmountRequested = Value
        End Set
    End Property
    Public Property DealFinancingQuoteDateRequested() As String
        Get
            DealFinancingQuoteDateRequested = m_DealFinancingQuoteDateRequested
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDateRequested = Value
        End Set
    End Property
    Public Property DealFinancingQuoteReceivedQuote() As String
        Get
            DealFinancingQuoteReceivedQuote = m_DealFinancingQuoteReceivedQuote
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteReceivedQuote = Value
        End Set
    End Property
    Public Property DealFinancingQuoteDateReceived() As String
        Get
            DealFinancingQuoteDateReceived = m_DealFinancingQuoteDateReceived
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDateReceived = Value
        End Set
    End Property
    Public Property DealFinancingQuoteTerm() As String
        Get
            DealFinancingQuoteTerm = m_DealFinancingQuoteTerm
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteTerm = Value
        End Set
    End Property
    Public Property DealFinancingQuoteTermUC_FK() As String
        Get
            DealFinancingQuoteTermUC_FK = m_DealFinancingQuoteTermUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteTermUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteAmort() As String
        Get
            DealFinancingQuoteAmort = m_DealFinancingQuoteAmort
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteAmort = Value
        End Set
    End Property
    Public Property DealFinancingQuoteAmortUC_FK() As String
        Get
            DealFinancingQuoteAmortUC_FK = m_DealFinancingQuoteAmortUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteAmortUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuotePPPUC_FK() As String
        Get
            DealFinancingQuotePPPUC_FK = m_DealFinancingQuotePPPUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuotePPPUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuotePPP() As String
        Get
            DealFinancingQuotePPP = m_DealFinancingQuotePPP
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuotePPP = Value
        End Set
    End Property
    Public Property DealFinancingQuoteFees() As String
        Get
            DealFinancingQuoteFees = m_DealFinancingQuoteFees
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteFees = Value
        End Set
    End Property
    Public Property DealFinancingQuoteFeePct() As String
        Get
            DealFinancingQuoteFeePct = m_DealFinancingQuoteFeePct
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteFeePct = Value
        End Set
    End Property
    Public Property DealFinancingQuoteInterestRate() As String
        Get
            DealFinancingQuoteInterestRate = m_DealFinancingQuoteInterestRate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteInterestRate = Value
        End Set
    End Property
    Public Property DealFinancingQuoteStatusUC_FK() As String
        Get
            DealFinancingQuoteStatusUC_FK = m_DealFinancingQuoteStatusUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteStatusUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteComments() As String
        Get
            DealFinancingQuoteComments = m_DealFinancingQuoteComments
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteComments = Value
        End Set
    End Property
    Public Property DealFinancingQuoteDateTimeEntered() As String
        Get
            DealFinancingQuoteDateTimeEntered = m_DealFinancingQuoteDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDateTimeEntered = Value
        End Set
    End Property
    Public Property DealFinancingQuoteWhoEnteredUserLogin_FK() As String
        Get
            DealFinancingQuoteWhoEnteredUserLogin_FK = m_DealFinancingQuoteWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteWhoEnteredUserLogin_FK = Value
        End Set
    End Property
    Public Property DealFinancingQuoteDateTimeModified() As String
        Get
            DealFinancingQuoteDateTimeModified = m_DealFinancingQuoteDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDateTimeModified = Value
        End Set
    End Property
    Public Property DealFinancingQuoteWhoModifiedUserLogin_FK() As String
        Get
            DealFinancingQuoteWhoModifiedUserLogin_FK = m_DealFinancingQuoteWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    Public Property DealFinancingQuoteLoanToValue() As String
        Get
            DealFinancingQuoteLoanToValue = m_DealFinancingQuoteLoanToValue
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteLoanToValue = Value
        End Set
    End Property

    Public Property DealFinancingQuoteOptionsUC_FK() As String
        Get
            DealFinancingQuoteOptionsUC_FK = m_DealFinancingQuoteOptionsUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteOptionsUC_FK = Value
        End Set
    End Property

    Public Property DealFinancingQuotePrepaymentAllowedPercent() As String
        Get
            DealFinancingQuotePrepaymentAllowedPercent = m_DealFinancingQuotePrepaymentAllowedPercent
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuotePrepaymentAllowedPercent = Value
        End Set
    End Property

    Public Property DealFinancingQuoteIndexRate() As String
        Get
            DealFinancingQuoteIndexRate = m_DealFinancingQuoteIndexRate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteIndexRate = Value
        End Set
    End Property

    Public Property DealFinancingQuoteIndexUC_FK() As String
        Get
            DealFinancingQuoteIndexUC_FK = m_DealFinancingQuoteIndexUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteIndexUC_FK = Value
        End Set
    End Property

    Public Property DealFinancingQuoteIndexRateDate() As String
        Get
            DealFinancingQuoteIndexRateDate = m_DealFinancingQuoteIndexRateDate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteIndexRateDate = Value
        End Set
    End Property

    Public Property DealFinancingQuoteSpreadRate() As String
        Get
            DealFinancingQuoteSpreadRate = m_DealFinancingQuoteSpreadRate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteSpreadRate = Value
        End Set
    End Property

    Public Property DealFinancingQuoteFloorRate() As String
        Get
            DealFinancingQuoteFloorRate = m_DealFinancingQuoteFloorRate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteFloorRate = Value
        End Set
    End Property
    Public Property DealFinancingQuoteCapRate() As String
        Get
            DealFinancingQuoteCapRate = m_DealFinancingQuoteCapRate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteCapRate = Value
        End Set
    End Property

    ''' <summary>
    ''' Several quotes may hold a selected value at once; nothing here clears Selected on the other
    ''' quotes of the same financing.
    ''' </summary>
    Public Property DealFinancingQuoteSelected() As String
        Get
            DealFinancingQuoteSelected = m_DealFinancingQuoteSelected
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this only changes the flag. The quote object holds no list, so it stays in its
    ''' financing's quote collection with the new value.
    ''' </summary>
    Public Property DealFinancingQuoteDeleted() As String
        Get
            DealFinancingQuoteDeleted = m_DealFinancingQuoteDeleted
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteDeleted = Value
        End Set
    End Property

    Public Property DealFinancingQuoteIndexed() As String
        Get
            DealFinancingQuoteIndexed = m_DealFinancingQuoteIndexed
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteIndexed = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands back the Object field, which Option Strict Off lets VB convert to String
    ''' implicitly. A String stored by the setter comes back unchanged, and a field never set
    ''' returns Nothing.
    ''' </summary>
    Public Property DealFinancingQuotePrePaymentAllowedDollar() As String
        Get
            DealFinancingQuotePrePaymentAllowedDollar = m_DealFinancingQuotePrepaymentAllowedDollar
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuotePrepaymentAllowedDollar = Value
        End Set
    End Property

    Public Property DealFinancingQuoteOptions() As String
        Get
            DealFinancingQuoteOptions = m_DealFinancingQuoteOptions
        End Get
        Set(ByVal Value As String)
            m_DealFinancingQuoteOptions = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole note object, and the old one is no longer held by this quote.
    ''' Assigning Nothing makes the getter return Nothing.
    ''' </summary>
    Public Property DealFinancingQuoteLatestNote() As clsNotes
        Get
            DealFinancingQuoteLatestNote = m_DealFinancingQuoteLatestNote
        End Get
        Set(ByVal pDealFinancingQuoteLatestNote As clsNotes)
            m_DealFinancingQuoteLatestNote = pDealFinancingQuoteLatestNote
        End Set
    End Property

    ''' <summary>
    ''' Starts False, and no other property of this class turns it on, so changing quote fields
    ''' alone does not mark the quote for saving.
    ''' </summary>
    Public Property MarkToSave() As Boolean
        Get
            MarkToSave = m_MarkToSave
        End Get
        Set(ByVal pMarkToSave As Boolean)
            m_MarkToSave = pMarkToSave
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the reference as given, so two quotes assigned the same collection share
    ''' every attribute change.
    ''' </summary>
    Public Property CustomAttributeCollection() As clsCustomAttributeCollection
        Get
            CustomAttributeCollection = m_CustomAttributeCollection
        End Get
        Set(ByVal pCustomAttributeCollection As clsCustomAttributeCollection)
            m_CustomAttributeCollection = pCustomAttributeCollection
        End Set
    End Property

    Public Property DealFinancingQuotePrepaymentLockout() As String
        Get
            DealFinancingQuotePrepaymentLockout = m_DealFinancingQuotePrepaymentLockout
        End Get
        Set(ByVal pDealFinancingQuotePrepaymentLockout As String)
            m_DealFinancingQuotePrepaymentLockout = pDealFinancingQuotePrepaymentLockout
        End Set
    End Property
End Class

#End Region
#Region "DealFinancing Collection Class"
''' <summary>
''' Typed list of clsDealFinancing built on CollectionBase. The typed members only forward to the
''' protected List, while CollectionBase supplies Count, Clear, RemoveAt and enumeration. Items keep
''' insertion order, and duplicates are allowed since Add does no lookup.
''' </summary>
Public Class clsDealFinancingCollection
    Inherits Collections.CollectionBase

    ''' <summary>
    ''' Index is zero-based. An index below 0, or at or past Count, makes List throw
    ''' ArgumentOutOfRangeException. The setter replaces the item at that position without growing
    ''' the list.
    ''' </summary>
    Public Default Property Item(ByVal Index As Integer) As clsDealFinancing
        Get

            Item = CType(List(Index), clsDealFinancing)
        End Get
        Set(ByVal Value As clsDealFinancing)
            List(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the zero-based position of the new item, which is the Count before the call: adding
    ''' to a list of 3 returns 3. CollectionBase's default validation rejects Nothing with
    ''' ArgumentNullException.
    ''' </summary>
    Public Function Add(ByVal Item As clsDealFinancing) As Integer
        Add = List.Add(Item)
    End Function

    ''' <summary>
    ''' Removes the first item that Equals the argument and shifts later items down by one.
    ''' CollectionBase throws ArgumentException when nothing matches, so a caller that is unsure can
    ''' check Contains first.
    ''' </summary>
    Public Sub Remove(ByVal Item As clsDealFinancing)
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsDealFinancing) As Integer
        ' IIf yields a boxed Boolean, and VB converts True to Integer as -1, so the result is -1
        ' when found and 0 when not. Test it against 0 or use it as a condition, not against 1.
        Contains = CType(IIf(List.Contains(Item), True, False), Integer)
    End Function
End Class

#End Region
#Region "DealFinancing Class"
''' <summary>
''' Financing side of a deal, derived from clsDeal. It adds its own keys, status and dates, and owns
''' two child lists: quotes and process schedule entries. Every value passes through unchanged. A
''' new instance starts with Nothing in its String fields, False in MarkToSave and two new empty
''' child lists.
''' </summary>
Public Class clsDealFinancing
    Inherits clsDeal

    ''' <summary>
    ''' Key of this financing record. Each quote links back to it through
    ''' DealFinancingQuoteDealFinancingUC_FK, but nothing here sets that key on the quotes.
    ''' </summary>
    Private m_DealFinancingUC As String
    Private m_DealFinancingDealCreatorUC_FK As String
    Private m_DealFinancingPropertyUC_FK As String
    ''' <summary>
    ''' Loan type and status are independent keys. Changing the status does not change any quote's
    ''' status or flags.
    ''' </summary>
    Private m_DealFinancingLoanTypeUC_FK As String
    Private m_DealFinancingStatusUC_FK As String
    ''' <summary>
    ''' Kept as given text. The brokerage record carries its own field with the same meaning, and
    ''' nothing here keeps the two in step.
    ''' </summary>
    Private m_DealFinancingDirectOrBrokerage As String
    ''' <summary>
    ''' String flag, stored as given. Setting it leaves the quotes and schedule entries untouched.
    ''' </summary>
    Private m_DealFinancingArchived As String
    ''' <summary>
    ''' Audit stamps and user keys that this class never updates on its own; callers fill them.
    ''' </summary>
    Private m_DealFinancingDateTimeEntered As String
    Private m_DealFinancingWhoEnteredUserLogin_FK As String
    Private m_DealFinancingDateTimeModified As String
    Private m_DealFinancingWhoModifiedUserLogin_FK As String
    ' When this flag is true the DealCollection class will save the given DealFinancing
    Private m_MarkToSave As Boolean
    ''' <summary>
    ''' Key of the deal this financing belongs to, held in this class's own field. The class copies
    ''' nothing between it and the inherited clsDeal members.
    ''' </summary>
    Private m_DealFinancingDealUC_FK As String
    ''' <summary>
    ''' Created empty with the instance and handed out by reference, so adding to the collection
    ''' returned by the property changes this financing's own list.
    ''' </summary>
    Private m_DealFinancingQuoteCollection As New clsDealFinancingQuoteCollection
    ''' <summary>
    ''' Process schedule list, created empty per instance. The brokerage class holds a list of the
    ''' same type, and the two are separate objects.
    ''' </summary>
    Private m_DealProcScheduleCollection As New clsDealProcScheduleCollection
    ''' <summary>
    ''' Loan amount as given text. It is not summed or copied from the quotes' AmountRequested
    ''' values.
    ''' </summary>
    Private m_DealFinancingLoanAmount As String
    ''' <summary>
    ''' Expected closing date as text, with no parsing; any format the caller stores is kept.
    ''' </summary>
    Private m_DealFinancingExpectedClosingDate As String

    ''' <summary>
    ''' Drops the references to both lists without emptying them or calling Dispose on the quotes
    ''' inside. A caller that wants each quote's note and attributes released calls each quote's
    ''' Dispose before this. Afterwards both list properties return Nothing.
    ''' </summary>
    Public Sub Dispose()
        m_DealFinancingQuoteCollection = Nothing
        m_DealProcScheduleCollection = Nothing
    End Sub

    Public Property DealFinancingUC() As String
        Get
            DealFinancingUC = m_DealFinancingUC
        End Get
        Set(ByVal Value As String)
            m_DealFinancingUC = Value
        End Set
    End Property
    Public Property DealFinancingDealCreatorUC_FK() As String
        Get
            DealFinancingDealCreatorUC_FK = m_DealFinancingDealCreatorUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingDealCreatorUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingPropertyUC_FK() As String
        Get
            DealFinancingPropertyUC_FK = m_DealFinancingPropertyUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingPropertyUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingLoanTypeUC_FK() As String
        Get
            DealFinancingLoanTypeUC_FK = m_DealFinancingLoanTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingLoanTypeUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingStatusUC_FK() As String
        Get
            DealFinancingStatusUC_FK = m_DealFinancingStatusUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingStatusUC_FK = Value
        End Set
    End Property
    Public Property DealFinancingDirectOrBrokerage() As String
        Get
            DealFinancingDirectOrBrokerage = m_DealFinancingDirectOrBrokerage
        End Get
        Set(ByVal Value As String)
            m_DealFinancingDirectOrBrokerage = Value
        End Set
    End Property
    Public Property DealFinancingArchived() As String
        Get
            DealFinancingArchived = m_DealFinancingArchived
        End Get
        Set(ByVal Value As String)
            m_DealFinancingArchived = Value
        End Set
    End Property
    Public Property DealFinancingDateTimeEntered() As String
        Get
            DealFinancingDateTimeEntered = m_DealFinancingDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DealFinancingDateTimeEntered = Value
        End Set
    End Property
    Public Property DealFinancingWhoEnteredUserLogin_FK() As String
        Get
            DealFinancingWhoEnteredUserLogin_FK = m_DealFinancingWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingWhoEnteredUserLogin_FK = Value
        End Set
    End Property
    Public Property DealFinancingDateTimeModified() As String
        Get
            DealFinancingDateTimeModified = m_DealFinancingDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DealFinancingDateTimeModified = Value
        End Set
    End Property
    Public Property DealFinancingWhoModifiedUserLogin_FK() As String
        Get
            DealFinancingWhoModifiedUserLogin_FK = m_DealFinancingWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingWhoModifiedUserLogin_FK = Value
        End Set
    End Property
    Public Property MarkToSave() As Boolean
        Get
            MarkToSave = m_MarkToSave
        End Get
        Set(ByVal pMarkToSave As Boolean)
            m_MarkToSave = pMarkToSave
        End Set
    End Property
    Public Property DealFinancingDealUC_FK() As String
        Get
            DealFinancingDealUC_FK = m_DealFinancingDealUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealFinancingDealUC_FK = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter swaps the whole list. Assigning another financing's list makes both records share
    ''' the same quote objects.
    ''' </summary>
    Public Property DealFinancingQuoteCollection() As clsDealFinancingQuoteCollection
        Get
            DealFinancingQuoteCollection = m_DealFinancingQuoteCollection
        End Get
        Set(ByVal pDealFinancingQuoteCollection As clsDealFinancingQuoteCollection)
            m_DealFinancingQuoteCollection = pDealFinancingQuoteCollection
        End Set
    End Property
    ''' <summary>
    ''' Same reference rule as the quote list: the getter returns the live list, and the setter
    ''' replaces it, possibly with Nothing.
    ''' </summary>
    Public Property DealProcScheduleCollection() As clsDealProcScheduleCollection
        Get
            DealProcScheduleCollection = m_DealProcScheduleCollection
        End Get
        Set(ByVal pDealProcScheduleCollection As clsDealProcScheduleCollection)
            m_DealProcScheduleCollection = pDealProcScheduleCollection
        End Set
    End Property

    Public Property DealFinancingLoanAmount() As String
        Get
            DealFinancingLoanAmount = m_DealFinancingLoanAmount
        End Get
        Set(ByVal Value As String)
            m_DealFinancingLoanAmount = Value
        End Set
    End Property

    Public Property DealFinancingExpectedClosingDate() As String
        Get
            DealFinancingExpectedClosingDate = m_DealFinancingExpectedClosingDate
        End Get
        Set(ByVal Value As String)
            m_DealFinancingExpectedClosingDate = Value
        End Set
    End Property

End Class
#End Region
#Region "Deal Collection Class"
''' <summary>
''' Typed list of clsDeal. Since clsDealFinancing and clsDealBrokerage both inherit clsDeal, one
''' list can hold both kinds mixed. Item returns them as clsDeal, so reaching financing or brokerage
''' members needs a TypeOf test and a cast such as DirectCast.
''' </summary>
Public Class clsDealCollection
    Inherits Collections.CollectionBase

    Public Default Property Item(ByVal Index As Integer) As clsDeal
        Get
            ' This cast cannot fail for items added through Add, because Add only accepts clsDeal.
            ' An out-of-range index throws before the cast is reached.
            Item = CType(List(Index), clsDeal)
        End Get
        Set(ByVal Value As clsDeal)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsDeal) As Integer
        ' Accepts any clsDeal subclass and returns its zero-based position. Adding the same
        ' financing twice stores it twice, and Nothing is rejected by CollectionBase.
        Add = List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsDeal)
        ' Matching uses the item's Equals. CollectionBase throws ArgumentException if the deal is
        ' not in the list.
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsDeal) As Integer
        ' Returns -1 when the deal is present and 0 when it is not, because IIf's boxed True
        ' converts to -1.
        Contains = CType(IIf(List.Contains(Item), True, False), Integer)
    End Function
End Class

#End Region
#Region "Deal Brokerage Collection Class"

''' <summary>
''' Typed list of clsDealBrokerage with the same CollectionBase behaviour as the other lists here:
''' zero-based Item, insertion order, duplicates allowed, and Nothing rejected.
''' </summary>
Public Class clsDealBrokerageCollection
    Inherits Collections.CollectionBase

    Public Default Property Item(ByVal Index As Integer) As clsDealBrokerage
        Get
            ' Throws ArgumentOutOfRangeException for an index below 0 or at or past Count.
            Item = CType(List(Index), clsDealBrokerage)
        End Get
        Set(ByVal Value As clsDealBrokerage)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsDealBrokerage) As Integer
        ' Returns the index the brokerage now sits at, equal to the Count before the call.
        Add = List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsDealBrokerage)
        ' Throws ArgumentException when no stored item Equals the argument.
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsDealBrokerage) As Integer
        ' -1 means found and 0 means absent; any nonzero value should be read as found.
        Contains = CType(IIf(List.Contains(Item), True, False), Integer)
    End Function
End Class

#End Region
#Region "Deal Brokerage Bid Collection Class"
''' <summary>
''' Typed list of bids for one brokerage. clsDealBrokerageBid declares no base class and no Equals,
''' so Remove and Contains match by object identity: two bid objects with the same
''' DealBrokerageBidUC count as different items.
''' </summary>
Public Class clsDealBrokerageBidCollection
    Inherits Collections.CollectionBase

    Public Default Property Item(ByVal Index As Integer) As clsDealBrokerageBid
        Get
            ' Zero-based. Index 0 is the first bid added unless items were removed or replaced
            ' since.
            Item = CType(List(Index), clsDealBrokerageBid)
        End Get
        Set(ByVal Value As clsDealBrokerageBid)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsDealBrokerageBid) As Integer
        ' Adding a bid does not set its DealBrokerageBidDealBrokerageUC_FK or MarkToSave; the
        ' caller sets those on the bid.
        Add = List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsDealBrokerageBid)
        ' CollectionBase throws ArgumentException when this exact bid object is not in the list.
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsDealBrokerageBid) As Integer
        ' Returns -1 for the same bid object and 0 otherwise, even when another bid with identical
        ' values is stored.
        Contains = CType(IIf(List.Contains(Item), True, False), Integer)
    End Function
End Class
#End Region
#Region "Deal Brokerage Bid Class"
''' <summary>
''' One bid on a brokerage deal as a plain record, built like the financing quote. Each property
''' passes its value through unchanged, String fields start as Nothing, both Boolean flags start
''' False, and the note and custom attribute objects are created per instance. Prices, deposits,
''' dates and day counts are all text, and no arithmetic on them is done here.
''' </summary>
Public Class clsDealBrokerageBid
    Private m_DealBrokerageBidUC As String
    ''' <summary>
    ''' Key of the owning brokerage record. The bid holds no reference to the clsDealBrokerage
    ''' object itself.
    ''' </summary>
    Private m_DealBrokerageBidDealBrokerageUC_FK As String
    Private m_DealBrokerageBidStatusUC_FK As String
    ''' <summary>
    ''' Broker and bidder are independent keys. Nothing checks the broker against the brokerage's
    ''' exclusive broker key.
    ''' </summary>
    Private m_DealBrokerageBidBrokerUC_FK As String
    Private m_DealBrokerageBidBidderUC_FK As String
    ''' <summary>
    ''' Bid price as text. The seller and buyer last-price fields below are separate and not updated
    ''' when this one changes.
    ''' </summary>
    Private m_DealBrokerageBidPrice As String
    Private m_DealBrokerageBidDate As String
    Private m_DealBrokerageBidFees As String
    Private m_DealBrokerageBidComments As String
    ''' <summary>
    ''' Independent of InitialDeposit and SecondDeposit. Nothing sums the two deposits or compares
    ''' them with this value.
    ''' </summary>
    Private m_DealBrokerageBidDepositRequired As String
    Private m_DealBrokerageBidDueDiligencePeriod As String
    ''' <summary>
    ''' Each last price has its own date field, and setting a price leaves its date as it was.
    ''' </summary>
    Private m_DealBrokerageBidSellerLastPrice As String
    Private m_DealBrokerageBidSellerLastPriceDate As String
    Private m_DealBrokerageBidBuyerLastPrice As String
    Private m_DealBrokerageBidBuyerLastPriceDate As String
    Private m_DealBrokerageBidInitialDeposit As String
    Private m_DealBrokerageBidSecondDeposit As String
    ''' <summary>
    ''' ClosingDate and ClosingDays are not derived from each other or from BidDate. Setting
    ''' ClosingDays to "30" does not move ClosingDate.
    ''' </summary>
    Private m_DealBrokerageBidClosingDate As String
    Private m_DealBrokerageBidClosingDays As String
    ''' <summary>
    ''' Held apart from DealBrokerageBidHasMortgageContingency; the class does not check that the
    ''' two agree.
    ''' </summary>
    Private m_DealBrokerageBidMortgageContingency As String
    ''' <summary>
    ''' Audit stamps and user keys that this class never refreshes when other properties change.
    ''' </summary>
    Private m_DealBrokerageBidDateTimeEntered As String
    Private m_DealBrokerageBidWhoEnteredUserLogin_FK As String
    Private m_DealBrokerageBidDateTimeModified As String
    Private m_DealBrokerageBidWhoModifiedUserLogin_FK As String
    ' When this flag is true the DealBrokerage class will save the given DealBrokerageBid
    Private m_MarkToSave As Boolean
    ''' <summary>
    ''' Deleted and Select are String flags. Setting Deleted leaves the bid in its brokerage's bid
    ''' list, and several bids may hold a selected value at once.
    ''' </summary>
    Private m_DealBrokerageBidDeleted As String
    Private m_DealBrokerageBidSelect As String

    ''' <summary>
    ''' Each bid starts with its own note object; the setter can replace it or set it to Nothing.
    ''' </summary>
    Private m_DealBrokerageBidLatestNote As New clsNotes
    Private m_CustomAttributeCollection As New clsCustomAttributeCollection
    ''' <summary>
    ''' Stored as given text, alongside the contingency detail in
    ''' DealBrokerageBidMortgageContingency.
    ''' </summary>
    Private m_DealBrokerageBidHasMortgageContingency As String
    ''' <summary>
    ''' Starts False. The price setter does not touch it, so code that changes DealBrokerageBidPrice
    ''' must set it itself.
    ''' </summary>
    Private m_BidAmountChange As Boolean

    ''' <summary>
    ''' Drops the note and attribute references and leaves every other field as it was. Later reads
    ''' of those two properties return Nothing.
    ''' </summary>
    Public Sub Dispose()
        m_DealBrokerageBidLatestNote = Nothing
        m_CustomAttributeCollection = Nothing
    End Sub

    Public Property DealBrokerageBidUC() As String
        Get
            DealBrokerageBidUC = m_DealBrokerageBidUC
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidUC = Value
        End Set
    End Property
    Public Property DealBrokerageBidDealBrokerageUC_FK() As String
        Get
            DealBrokerageBidDealBrokerageUC_FK = m_DealBrokerageBidDealBrokerageUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDealBrokerageUC_FK = Value
        End Set
    End Property
    Public Property DealBrokerageBidStatusUC_FK() As String
        Get
            DealBrokerageBidStatusUC_FK = m_DealBrokerageBidStatusUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidStatusUC_FK = Value
        End Set
    End Property
    Public Property DealBrokerageBidBrokerUC_FK() As String
        Get
            DealBrokerageBidBrokerUC_FK = m_DealBrokerageBidBrokerUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidBrokerUC_FK = Value
        End Set
    End Property
    Public Property DealBrokerageBidBidderUC_FK() As String
        Get
            DealBrokerageBidBidderUC_FK = m_DealBrokerageBidBidderUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidBidderUC_FK = Value
        End Set
    End Property
    ''' <summary>
    ''' Storing a new price here leaves BidAmountChange as it was.
    ''' </summary>
    Public Property DealBrokerageBidPrice() As String
        Get
            DealBrokerageBidPrice = m_DealBrokerageBidPrice
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidPrice = Value
        End Set
    End Property
    Public Property DealBrokerageBidDate() As String
        Get
            DealBrokerageBidDate = m_DealBrokerageBidDate
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDate = Value
        End Set
    End Property
    Public Property DealBrokerageBidFees() As String
        Get
            DealBrokerageBidFees = m_DealBrokerageBidFees
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidFees = Value
        End Set
    End Property
    Public Property DealBrokerageBidComments() As String
        Get
            DealBrokerageBidComments = m_DealBrokerageBidComments
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidComments = Value
        End Set
    End Property

    Public Property DealBrokerageBidDepositRequired() As String
        Get
            DealBrokerageBidDepositRequired = m_DealBrokerageBidDepositRequired
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDepositRequired = Value
        End Set
    End Property
    Public Property DealBrokerageBidDueDiligencePeriod() As String
        Get
            DealBrokerageBidDueDiligencePeriod = m_DealBrokerageBidDueDiligencePeriod
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDueDiligencePeriod = Value
        End Set
    End Property

    Public Property DealBrokerageBidSellerLastPrice() As String
        Get
            DealBrokerageBidSellerLastPrice = m_DealBrokerageBidSellerLastPrice
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidSellerLastPrice = Value
        End Set
    End Property
    Public Property DealBrokerageBidSellerLastPriceDate() As String
        Get
            DealBrokerageBidSellerLastPriceDate = m_DealBrokerageBidSellerLastPriceDate
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidSellerLastPriceDate = Value
        End Set
    End Property

    Public Property DealBrokerageBidBuyerLastPrice() As String
        Get
            DealBrokerageBidBuyerLastPrice = m_DealBrokerageBidBuyerLastPrice
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidBuyerLastPrice = Value
        End Set
    End Property
    Public Property DealBrokerageBidBuyerLastPriceDate() As String
        Get
            DealBrokerageBidBuyerLastPriceDate = m_DealBrokerageBidBuyerLastPriceDate
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidBuyerLastPriceDate = Value
        End Set
    End Property


    Public Property DealBrokerageBidInitialDeposit() As String
        Get
            DealBrokerageBidInitialDeposit = m_DealBrokerageBidInitialDeposit
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidInitialDeposit = Value
        End Set
    End Property

    Public Property DealBrokerageBidSecondDeposit() As String
        Get
            DealBrokerageBidSecondDeposit = m_DealBrokerageBidSecondDeposit
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidSecondDeposit = Value
        End Set
    End Property

    Public Property DealBrokerageBidClosingDays() As String
        Get
            DealBrokerageBidClosingDays = m_DealBrokerageBidClosingDays
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidClosingDays = Value
        End Set
    End Property

    ''' <summary>
    ''' Text only. The date is not computed from ClosingDays or BidDate.
    ''' </summary>
    Public Property DealBrokerageBidClosingDate() As String
        Get
            DealBrokerageBidClosingDate = m_DealBrokerageBidClosingDate
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidClosingDate = Value
        End Set
    End Property
    Public Property DealBrokerageBidMortgageContingency() As String
        Get
            DealBrokerageBidMortgageContingency = m_DealBrokerageBidMortgageContingency
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidMortgageContingency = Value
        End Set
    End Property
    Public Property DealBrokerageBidDateTimeEntered() As String
        Get
            DealBrokerageBidDateTimeEntered = m_DealBrokerageBidDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDateTimeEntered = Value
        End Set
    End Property
    Public Property DealBrokerageBidWhoEnteredUserLogin_FK() As String
        Get
            DealBrokerageBidWhoEnteredUserLogin_FK = m_DealBrokerageBidWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidWhoEnteredUserLogin_FK = Value
        End Set
    End Property
    Public Property DealBrokerageBidDateTimeModified() As String
        Get
            DealBrokerageBidDateTimeModified = m_DealBrokerageBidDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDateTimeModified = Value
        End Set
    End Property
    Public Property DealBrokerageBidWhoModifiedUserLogin_FK() As String
        Get
            DealBrokerageBidWhoModifiedUserLogin_FK = m_DealBrokerageBidWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidWhoModifiedUserLogin_FK = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts False, and changing other bid properties does not set it.
    ''' </summary>
    Public Property MarkToSave() As Boolean
        Get
            MarkToSave = m_MarkToSave
        End Get
        Set(ByVal pMarkToSave As Boolean)
            m_MarkToSave = pMarkToSave
        End Set
    End Property

    ' Flag to indicate if the bid amount has changed or is new
    Public Property BidAmountChange() As Boolean
        Get
            ' The setter's argument is named pMarkToSave but writes only m_BidAmountChange, so
            ' MarkToSave is unaffected.
            BidAmountChange = m_BidAmountChange
        End Get
        Set(ByVal pMarkToSave As Boolean)
            m_BidAmountChange = pMarkToSave
        End Set
    End Property

    ''' <summary>
    ''' Changing the flag leaves the bid in whatever collection holds it.
    ''' </summary>
    Public Property DealBrokerageBidDeleted() As String
        Get
            DealBrokerageBidDeleted = m_DealBrokerageBidDeleted
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidDeleted = Value
        End Set
    End Property

    Public Property DealBrokerageBidSelect() As String
        Get
            DealBrokerageBidSelect = m_DealBrokerageBidSelect
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the note object, and the getter returns whatever was last assigned,
    ''' including Nothing.
    ''' </summary>
    Public Property DealBrokerageBidLatestNote() As clsNotes
        Get
            DealBrokerageBidLatestNote = m_DealBrokerageBidLatestNote
        End Get
        Set(ByVal pDealBrokerageBidLatestNote As clsNotes)
            m_DealBrokerageBidLatestNote = pDealBrokerageBidLatestNote
        End Set
    End Property

    ''' <summary>
    ''' The reference is stored as given, so bids assigned the same collection share its contents.
    ''' </summary>
    Public Property CustomAttributeCollection() As clsCustomAttributeCollection
        Get
            CustomAttributeCollection = m_CustomAttributeCollection
        End Get
        Set(ByVal pCustomAttributeCollection As clsCustomAttributeCollection)
            m_CustomAttributeCollection = pCustomAttributeCollection
        End Set
    End Property

    Public Property DealBrokerageBidHasMortgageContingency() As String
        Get
            DealBrokerageBidHasMortgageContingency = m_DealBrokerageBidHasMortgageContingency
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageBidHasMortgageContingency = Value
        End Set
    End Property
End Class

#End Region
#Region "DealBrokerage Class"
''' <summary>
''' Brokerage side of a deal, derived from clsDeal. It adds listing keys, asking price, flags and
''' dates, and owns a bid list and a process schedule list. A new instance starts with Nothing in
''' its String fields, False in MarkToSave and two new empty lists. It mirrors clsDealFinancing but
''' carries a deal type key where the financing carries a loan type key.
''' </summary>
Public Class clsDealBrokerage
    Inherits clsDeal

    ''' <summary>
    ''' Key of this brokerage record. Bids refer back to it through
    ''' DealBrokerageBidDealBrokerageUC_FK, which nothing here fills.
    ''' </summary>
    Private m_DealBrokerageUC As String
    Private m_DealBrokerageDealTypeUC_FK As String
    Private m_DealBrokerageDealCreatorUC_FK As String
    Private m_DealBrokeragePropertyUC_FK As String
    ''' <summary>
    ''' Exclusive broker key, not compared with any bid's broker key.
    ''' </summary>
    Private m_DealBrokerageExclusiveBrokerUC_FK As String
    ''' <summary>
    ''' Asking price as text. Nothing compares bid prices with it or updates it from a bid.
    ''' </summary>
    Private m_DealBrokerageAskingPrice As String
    ''' <summary>
    ''' DealBrokerage1031, NNN, Foreclosure and Syndication are String flags stored exactly as
    ''' given.
    ''' </summary>
    Private m_DealBrokerage1031 As String
    Private m_DealBrokerageNNN As String
    Private m_DealBrokerageForeclosure As String
    Private m_DealBrokerageSyndication As String
    ''' <summary>
    ''' Kept independently of the financing record's field of the same kind.
    ''' </summary>
    Private m_DealBrokerageDirectOrBrokerage As String
    Private m_DealBrokerageStatusUC_FK As String
    ''' <summary>
    ''' String flag. Setting it does not change the bids or schedule entries.
    ''' </summary>
    Private m_DealBrokerageArchived As String
    ''' <summary>
    ''' Audit stamps and user keys, filled only by callers.
    ''' </summary>
    Private m_DealBrokerageDateTimeEntered As String
    Private m_DealBrokerageWhoEnteredUserLogin_FK As String
    Private m_DealBrokerageDateTimeModified As String
    Private m_DealBrokerageWhoModifiedUserLogin_FK As String
    ' When this flag is true the DealCollection class will save the given DealBrokerage
    Private m_MarkToSave As Boolean
    ''' <summary>
    ''' Deal key held in this class's own field. Nothing here copies it to or from inherited clsDeal
    ''' members.
    ''' </summary>
    Private m_DealBrokerageDealUC_FK As String
    ''' <summary>
    ''' Not taken from any bid's ClosingDate, so it can differ from the selected bid's date.
    ''' </summary>
    Private m_DealBrokerageExpectedClosingDate As String
    ''' <summary>
    ''' Created empty with the instance and returned by reference, so adding through the property
    ''' changes this record's own bid list.
    ''' </summary>
    Private m_DealBrokerageBidCollection As New clsDealBrokerageBidCollection
    ''' <summary>
    ''' Schedule list separate from any financing record's list, even for the same deal.
    ''' </summary>
    Private m_DealProcScheduleCollection As New clsDealProcScheduleCollection


    ''' <summary>
    ''' Drops both list references without calling Dispose on the bids inside, so call each bid's
    ''' Dispose first if their notes and attributes are to be released.
    ''' </summary>
    Public Sub Dispose()
        m_DealBrokerageBidCollection = Nothing
        m_DealProcScheduleCollection = Nothing
    End Sub

    Public Property DealBrokerageUC() As String
        Get
            DealBrokerageUC = m_DealBrokerageUC
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageUC = Value
        End Set
    End Property
    Public Property DealBrokerageDealTypeUC_FK() As String
        Get
            DealBrokerageDealTypeUC_FK = m_DealBrokerageDealTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDealTypeUC_FK = Value
        End Set
    End Property
    Public Property DealBrokerageDealCreatorUC_FK() As String
        Get
            DealBrokerageDealCreatorUC_FK = m_DealBrokerageDealCreatorUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDealCreatorUC_FK = Value
        End Set
    End Property

    Public Property DealBrokeragePropertyUC_FK() As String
        Get
            DealBrokeragePropertyUC_FK = m_DealBrokeragePropertyUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokeragePropertyUC_FK = Value
        End Set
    End Property

    Public Property DealBrokerageExclusiveBrokerUC_FK() As String
        Get
            DealBrokerageExclusiveBrokerUC_FK = m_DealBrokerageExclusiveBrokerUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageExclusiveBrokerUC_FK = Value
        End Set
    End Property

    Public Property DealBrokerageAskingPrice() As String
        Get
            DealBrokerageAskingPrice = m_DealBrokerageAskingPrice
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageAskingPrice = Value
        End Set
    End Property

    Public Property DealBrokerage1031() As String
        Get
            DealBrokerage1031 = m_DealBrokerage1031
        End Get
        Set(ByVal Value As String)
            m_DealBrokerage1031 = Value
        End Set
    End Property

    Public Property DealBrokerageNNN() As String
        Get
            DealBrokerageNNN = m_DealBrokerageNNN
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageNNN = Value
        End Set
    End Property

    Public Property DealBrokerageForeclosure() As String
        Get
            DealBrokerageForeclosure = m_DealBrokerageForeclosure
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageForeclosure = Value
        End Set
    End Property
    Public Property DealBrokerageSyndication() As String
        Get
            DealBrokerageSyndication = m_DealBrokerageSyndication
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageSyndication = Value
        End Set
    End Property
    Public Property DealBrokerageDirectOrBrokerage() As String
        Get
            DealBrokerageDirectOrBrokerage = m_DealBrokerageDirectOrBrokerage
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDirectOrBrokerage = Value
        End Set
    End Property
    Public Property DealBrokerageStatusUC_FK() As String
        Get
            DealBrokerageStatusUC_FK = m_DealBrokerageStatusUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageStatusUC_FK = Value
        End Set
    End Property
    Public Property DealBrokerageArchived() As String
        Get
            DealBrokerageArchived = m_DealBrokerageArchived
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageArchived = Value
        End Set
    End Property
    Public Property DealBrokerageDateTimeEntered() As String
        Get
            DealBrokerageDateTimeEntered = m_DealBrokerageDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDateTimeEntered = Value
        End Set
    End Property
    Public Property DealBrokerageWhoEnteredUserLogin_FK() As String
        Get
            DealBrokerageWhoEnteredUserLogin_FK = m_DealBrokerageWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageWhoEnteredUserLogin_FK = Value
        End Set
    End Property
    Public Property DealBrokerageDateTimeModified() As String
        Get
            DealBrokerageDateTimeModified = m_DealBrokerageDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDateTimeModified = Value
        End Set
    End Property
    Public Property DealBrokerageWhoModifiedUserLogin_FK() As String
        Get
            DealBrokerageWhoModifiedUserLogin_FK = m_DealBrokerageWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageWhoModifiedUserLogin_FK = Value
        End Set
    End Property
    Public Property MarkToSave() As Boolean
        Get
            MarkToSave = m_MarkToSave
        End Get
        Set(ByVal pMarkToSave As Boolean)
            m_MarkToSave = pMarkToSave
        End Set
    End Property
    Public Property DealBrokerageDealUC_FK() As String
        Get
            DealBrokerageDealUC_FK = m_DealBrokerageDealUC_FK
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageDealUC_FK = Value
        End Set
    End Property


    Public Property DealBrokerageExpectedClosingDate() As String
        Get
            DealBrokerageExpectedClosingDate = m_DealBrokerageExpectedClosingDate
        End Get
        Set(ByVal Value As String)
            m_DealBrokerageExpectedClosingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter swaps the whole list. Assigning another brokerage's list makes both share the
    ''' same bid objects.
    ''' </summary>
    Public Property DealBrokerageBidCollection() As clsDealBrokerageBidCollection
        Get
            DealBrokerageBidCollection = m_DealBrokerageBidCollection
        End Get
        Set(ByVal pDealBrokerageBidCollection As clsDealBrokerageBidCollection)
            m_DealBrokerageBidCollection = pDealBrokerageBidCollection
        End Set
    End Property

    ''' <summary>
    ''' Returns the live schedule list; assigning Nothing makes later reads return Nothing.
    ''' </summary>
    Public Property DealProcScheduleCollection() As clsDealProcScheduleCollection
        Get
            DealProcScheduleCollection = m_DealProcScheduleCollection
        End Get
        Set(ByVal pDealProcScheduleCollection As clsDealProcScheduleCollection)
            m_DealProcScheduleCollection = pDealProcScheduleCollection
        End Set
    End Property
End Class
#End Region
