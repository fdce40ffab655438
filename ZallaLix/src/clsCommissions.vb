''' <summary>
''' Holds one commission record: keys linking it to a deal, a table and a record, the business
''' amount, the fee as both percent and dollar text, audit fields, a collection of detail rows and
''' two split totals. Only CommissionBusinessAmount converts on assignment: it parses text into a
''' Decimal and formats it back on read. The other fields store and return their values unchanged.
''' Totals and fees are not computed from the detail rows anywhere in this class.
''' </summary>
Public Class clsCommissions

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()


    End Sub

    ''' <summary>
    ''' An Integer, so the caller rounds or truncates before assigning.
    ''' </summary>
    Private m_CommissionFeeEnteredValue As Integer
    Public Property CommissionFeeEnteredValue() As Integer
        Get
            Return m_CommissionFeeEnteredValue
        End Get
        Set(ByVal Value As Integer)
            m_CommissionFeeEnteredValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to 0 explicitly, the same as the Integer default.
    ''' </summary>
    Private m_CommissionUC As Integer = 0
    Public Property CommissionUC() As Integer
        Get
            Return m_CommissionUC
        End Get
        Set(ByVal Value As Integer)
            m_CommissionUC = Value
        End Set
    End Property

    Private m_CommissionDealUC_FK As Integer
    Public Property CommissionDealUC_FK() As Integer
        Get
            Return m_CommissionDealUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionDealUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' The table and record keys are stored as a pair, and nothing here checks that they point to a
    ''' real row.
    ''' </summary>
    Private m_CommissionTableUC_FK As Integer
    Public Property CommissionTableUC_FK() As Integer
        Get
            Return m_CommissionTableUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionTableUC_FK = Value
        End Set
    End Property

    Private m_CommissionRecordUC_FK As Integer
    Public Property CommissionRecordUC_FK() As Integer
        Get
            Return m_CommissionRecordUC_FK
        End Get
        Set(ByVal Value As Integer)
            m_CommissionRecordUC_FK = Value
        End Set
    End Property

    Private m_CommissionBusinessAmount As Decimal
    ''' <summary>
    ''' Exposed as a string but kept as a Decimal, so cents are kept on the way in.
    ''' </summary>
    Public Property CommissionBusinessAmount() As String
        Get
            ' Returns the stored amount, such as "1250.60". Returns "0" before any value is set.
            Return CStr(m_CommissionBusinessAmount)
        End Get
        Set(ByVal Value As String)
            ' CDec parses with the current culture and keeps the fraction. Nothing or an empty
            ' string becomes 0. A non-numeric string throws InvalidCastException.
            If String.IsNullOrEmpty(Value) Then
                ' After Nothing or "" is assigned, the getter returns "0", never an empty string.
                m_CommissionBusinessAmount = 0D
            Else
                ' Text made only of spaces passes the check above and is handed to CDec.
                m_CommissionBusinessAmount = CDec(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept as text with no parsing. Nothing ties it to CommissionFeeDollar or to the business
    ''' amount.
    ''' </summary>
    Private m_CommissionFeePercent As String
    Public Property CommissionFeePercent() As String
        Get
            Return m_CommissionFeePercent
        End Get
        Set(ByVal Value As String)
            m_CommissionFeePercent = Value
        End Set
    End Property

    Private m_CommissionFeeDollar As String
    Public Property CommissionFeeDollar() As String
        Get
            Return m_CommissionFeeDollar
        End Get
        Set(ByVal Value As String)
            m_CommissionFeeDollar = Value
        End Set
    End Property

    ''' <summary>
    ''' The audit dates and logins are caller-supplied strings; the class stamps none of them.
    ''' </summary>
    Private m_CommissionDateTimeEntered As String
    Public Property CommissionDateTimeEntered() As String
        Get
            Return m_CommissionDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_CommissionDateTimeEntered = Value
        End Set
    End Property

    Private m_CommissionWhoEnteredUserLogin_FK As String
    Public Property CommissionWhoEnteredUserLogin_FK() As String
        Get
            Return m_CommissionWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_CommissionWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Private m_CommissionDateTimeModified As String
    Public Property CommissionDateTimeModified() As String
        Get
            Return m_CommissionDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_CommissionDateTimeModified = Value
        End Set
    End Property

    Private m_CommissionWhoModifiedUserLogin_FK As String
    Public Property CommissionWhoModifiedUserLogin_FK() As String
        Get
            Return m_CommissionWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_CommissionWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing, unlike the collections in clsDeal, so a clsCommissionDetailsCollection
    ''' has to be assigned before rows can be added through this property.
    ''' </summary>
    Private m_CommissionDetailsCollection As clsCommissionDetailsCollection
    Public Property CommissionDetailsCollection() As clsCommissionDetailsCollection
        Get
            Return m_CommissionDetailsCollection
        End Get
        Set(ByVal Value As clsCommissionDetailsCollection)
            m_CommissionDetailsCollection = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored, not computed: it holds only the last value assigned and can disagree with the rows
    ''' in CommissionDetailsCollection. The same holds for TotalInternalSplits.
    ''' </summary>
    Private m_TotalThirdPartySplits As String
    Public Property TotalThirdPartySplits() As String
        Get
            Return m_TotalThirdPartySplits
        End Get
        Set(ByVal Value As String)
            m_TotalThirdPartySplits = Value
        End Set
    End Property

    Private m_TotalInternalSplits As String
    Public Property TotalInternalSplits() As String
        Get
            Return m_TotalInternalSplits
        End Get
        Set(ByVal Value As String)
            m_TotalInternalSplits = Value
        End Set
    End Property

End Class
