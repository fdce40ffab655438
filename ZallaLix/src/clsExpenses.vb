''' <summary>
''' Holds one named expense line, linked through ExpensesPropertyUC_FK, with three year-and-amount
''' pairs: a current one and two more columns, A and B, each with its own key. Years, amounts and
''' keys are all stored as strings, so no arithmetic, range or format check happens here, and totals
''' need parsing first. MarkToSave is the only field that is not a string; it starts False and this
''' class never changes it, so it is set only when a caller sets it. Dispose is empty.
''' </summary>
Public Class clsExpenses


#Region "Constructors"


#End Region

#Region "Destructors"
    'most class variables will take care of themselves, but if you
    'have arrays or collections you may need to redim or set to
    'nothing (think of this sub as the class terminate sub)
    Public Sub Dispose()

    End Sub

#End Region

    ' ************************
    ' ***  Module Variables
    Private m_ExpensesUC As String
    Private m_ExpensesPropertyUC_FK As String
    Private m_ExpensesName As String
    Private m_ExpensesYearCurr As String
    ''' <summary>
    ''' Amounts are text, so "1,200.50" and "1200.5" are both kept as given, and comparing two
    ''' amounts as strings puts "900" after "1200".
    ''' </summary>
    Private m_ExpensesAmountCurr As String
    ''' <summary>
    ''' Each column carries its own key beside its year and amount; when values are moved from one
    ''' column to another, move all three together, or the column's key and figures no longer belong
    ''' together.
    ''' </summary>
    Private m_ExpensesCurrUC As String
    Private m_ExpensesYearColA As String
    Private m_ExpensesAmountColA As String
    Private m_ExpensesColAUC As String
    Private m_ExpensesYearColB As String
    Private m_ExpensesAmountColB As String
    Private m_ExpensesColBUC As String
    Private m_ExpensesComments As String
    Private m_ExpensesDateTimeEntered As String
    Private m_ExpensesWhoEnteredUserLogin_FK As String
    Private m_ExpensesDateTimeModified As String
    Private m_ExpensesWhoModifiedUserLogin_FK As String
    ''' <summary>
    ''' This starts False, the default for a Boolean field, and nothing in this class sets it.
    ''' </summary>
    Private m_MarkToSave As Boolean


    ' *********************
    ' ***  Properties
    Public Property ExpensesUC() As String
        Get
            ExpensesUC = m_ExpensesUC
        End Get
        Set(ByVal Value As String)
            m_ExpensesUC = Value
        End Set
    End Property

    Public Property ExpensesPropertyUC_FK() As String
        Get
            ExpensesPropertyUC_FK = m_ExpensesPropertyUC_FK
        End Get
        Set(ByVal Value As String)
            m_ExpensesPropertyUC_FK = Value
        End Set
    End Property

    Public Property ExpensesName() As String
        Get
            ExpensesName = m_ExpensesName
        End Get
        Set(ByVal Value As String)
            m_ExpensesName = Value
        End Set
    End Property

    ''' <summary>
    ''' The properties are listed in a different order from the fields, with amounts before years,
    ''' but each one reads and writes only its own field.
    ''' </summary>
    Public Property ExpensesAmountCurr() As String
        Get
            ExpensesAmountCurr = m_ExpensesAmountCurr
        End Get
        Set(ByVal Value As String)
            m_ExpensesAmountCurr = Value
        End Set
    End Property

    Public Property ExpensesAmountColA() As String
        Get
            ExpensesAmountColA = m_ExpensesAmountColA
        End Get
        Set(ByVal Value As String)
            m_ExpensesAmountColA = Value
        End Set
    End Property

    Public Property ExpensesAmountColB() As String
        Get
            ExpensesAmountColB = m_ExpensesAmountColB
        End Get
        Set(ByVal Value As String)
            m_ExpensesAmountColB = Value
        End Set
    End Property

    Public Property ExpensesYearCurr() As String
        Get
            ExpensesYearCurr = m_ExpensesYearCurr
        End Get
        Set(ByVal Value As String)
            m_ExpensesYearCurr = Value
        End Set
    End Property

    Public Property ExpensesYearColA() As String
        Get
            ExpensesYearColA = m_ExpensesYearColA
        End Get
        Set(ByVal Value As String)
            m_ExpensesYearColA = Value
        End Set
    End Property

    Public Property ExpensesYearColB() As String
        Get
            ExpensesYearColB = m_ExpensesYearColB
        End Get
        Set(ByVal Value As String)
            m_ExpensesYearColB = Value
        End Set
    End Property

    Public Property ExpensesCurrUC() As String
        Get
            ExpensesCurrUC = m_ExpensesCurrUC
        End Get
        Set(ByVal Value As String)
            m_ExpensesCurrUC = Value
        End Set
    End Property

    Public Property ExpensesColAUC() As String
        Get
            ExpensesColAUC = m_ExpensesColAUC
        End Get
        Set(ByVal Value As String)
            m_ExpensesColAUC = Value
        End Set
    End Property

    Public Property ExpensesColBUC() As String
        Get
            ExpensesColBUC = m_ExpensesColBUC
        End Get
        Set(ByVal Value As String)
            m_ExpensesColBUC = Value
        End Set
    End Property

    Public Property ExpensesComments() As String
        Get
            ExpensesComments = m_ExpensesComments
        End Get
        Set(ByVal Value As String)
            m_ExpensesComments = Value
        End Set
    End Property

    ''' <summary>
    ''' Audit stamps are text too; sorting them as strings gives date order only if every stamp uses
    ''' the same sortable format.
    ''' </summary>
    Public Property ExpensesDateTimeEntered() As String
        Get
            ExpensesDateTimeEntered = m_ExpensesDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_ExpensesDateTimeEntered = Value
        End Set
    End Property

    Public Property ExpensesWhoEnteredUserLogin_FK() As String
        Get
            ExpensesWhoEnteredUserLogin_FK = m_ExpensesWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ExpensesWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property ExpensesDateTimeModified() As String
        Get
            ExpensesDateTimeModified = m_ExpensesDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_ExpensesDateTimeModified = Value
        End Set
    End Property

    Public Property ExpensesWhoModifiedUserLogin_FK() As String
        Get
            ExpensesWhoModifiedUserLogin_FK = m_ExpensesWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ExpensesWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    Public Property MarkToSave() As Boolean
        Get
            MarkToSave = m_MarkToSave
        End Get
        Set(ByVal Value As Boolean)
            m_MarkToSave = Value
        End Set
    End Property

End Class
