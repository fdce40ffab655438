' Holds one price analysis record as twelve text values, each read and replaced through a property
' with no conversion or checks. The class does no arithmetic, so ratio values such as price per
' square foot, price per unit, GRM and cap rate are stored exactly as supplied. They are never
' recalculated when the listing price, square feet, units or rent change.
Option Strict Off
Option Explicit On

Public Class clsPriceAnalysis


    Public Sub New()

    End Sub

    ''' <summary>
    ''' The body is empty, so all twelve values stay readable after the call.
    ''' </summary>
    Public Sub Dispose()

    End Sub

    Private m_PriceAnalysisUC As String
    ''' <summary>
    ''' Stored separately from m_PriceAnalysisUC; nothing here requires either one to be filled in.
    ''' </summary>
    Private m_PriceAnalysisDealUC_FK As String
    Private m_PriceAnalysisListingPrice As String
    Private m_PriceAnalysisSqFt As String
    ''' <summary>
    ''' For example, with ListingPrice "1000000" and SqFt "5000", this field still holds whatever
    ''' was last assigned, not "200", until a caller computes the value and sets it.
    ''' </summary>
    Private m_PriceAnalysisPricePerSqFt As String
    Private m_PriceAnalysisUnits As String
    ''' <summary>
    ''' The same applies to units: ListingPrice "1000000" and Units "10" do not by themselves make
    ''' this field read "100000".
    ''' </summary>
    Private m_PriceAnalysisPricePerUnit As String
    Private m_PriceAnalysisTotalAnnualRent As String
    ''' <summary>
    ''' With Option Strict Off, assigning a Double such as 9.5 stores its text form, written in the
    ''' current culture's number format.
    ''' </summary>
    Private m_PriceAnalysisGRM As String
    Private m_PriceAnalysisNOIBeforeRR As String
    Private m_PriceAnalysisCapRate As String
    ''' <summary>
    ''' Accepts any text, and changing it neither clears nor recomputes the other fields.
    ''' </summary>
    Private m_PriceAnalysisTypeSelected As String

    Public Property PriceAnalysisUC() As String
        Get
            PriceAnalysisUC = m_PriceAnalysisUC
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisUC = Value
        End Set
    End Property

    Public Property PriceAnalysisDealUC_FK() As String
        Get
            PriceAnalysisDealUC_FK = m_PriceAnalysisDealUC_FK
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisDealUC_FK = Value
        End Set
    End Property

    Public Property PriceAnalysisListingPrice() As String
        Get
            PriceAnalysisListingPrice = m_PriceAnalysisListingPrice
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisListingPrice = Value
        End Set
    End Property

    Public Property PriceAnalysisSqFt() As String
        Get
            PriceAnalysisSqFt = m_PriceAnalysisSqFt
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisSqFt = Value
        End Set
    End Property

    Public Property PriceAnalysisPricePerSqFt() As String
        Get
            PriceAnalysisPricePerSqFt = m_PriceAnalysisPricePerSqFt
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisPricePerSqFt = Value
        End Set
    End Property

    Public Property PriceAnalysisUnits() As String
        Get
            PriceAnalysisUnits = m_PriceAnalysisUnits
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisUnits = Value
        End Set
    End Property

    Public Property PriceAnalysisPricePerUnit() As String
        Get
            PriceAnalysisPricePerUnit = m_PriceAnalysisPricePerUnit
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisPricePerUnit = Value
        End Set
    End Property

    Public Property PriceAnalysisTotalAnnualRent() As String
        Get
            PriceAnalysisTotalAnnualRent = m_PriceAnalysisTotalAnnualRent
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisTotalAnnualRent = Value
        End Set
    End Property

    Public Property PriceAnalysisGRM() As String
        Get
            PriceAnalysisGRM = m_PriceAnalysisGRM
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisGRM = Value
        End Set
    End Property

    Public Property PriceAnalysisNOIBeforeRR() As String
        Get
            PriceAnalysisNOIBeforeRR = m_PriceAnalysisNOIBeforeRR
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisNOIBeforeRR = Value
        End Set
    End Property

    Public Property PriceAnalysisCapRate() As String
        Get
            PriceAnalysisCapRate = m_PriceAnalysisCapRate
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisCapRate = Value
        End Set
    End Property

    Public Property PriceAnalysisTypeSelected() As String
        Get
            PriceAnalysisTypeSelected = m_PriceAnalysisTypeSelected
        End Get
        Set(ByVal Value As String)
            m_PriceAnalysisTypeSelected = Value
        End Set
    End Property

End Class
