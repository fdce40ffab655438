' Persists one price-analysis record per deal. SavePriceAnalysis decides between insert and update
' from the record's key: a new key comes from GetNextUniqueCode before AddPriceAnalysis runs, and
' otherwise UpdatePriceAnalysis runs. Both send the same twelve parameters. GetPriceAnalysis loads
' a deal's record back. Values live as strings in clsPriceAnalysis; they are converted by
' GlobalFunctions.SqlFormatNumberValue on the way into the database and by CStr on the way back
' out.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Public Class SYSATRAPriceAnalysis : Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function SavePriceAnalysis(PriceAnalysis As clsPriceAnalysis) As Boolean

        ' Val reads the leading number of the string, so "", "0" and "abc" all give 0 and count as
        ' new records. "12abc" gives 12 and is treated as an update of record 12.
        If Val(PriceAnalysis.PriceAnalysisUC) = 0 Then
            'new record
            PriceAnalysis.PriceAnalysisUC = CStr(Me.GetNextUniqueCode("tblPriceAnalysis", "PriceAnalysisUC", "", 0, False))
            Return Me.AddPriceAnalysis(PriceAnalysis)
        Else
            Return Me.UpdatePriceAnalysis(PriceAnalysis)
        End If

    End Function

    Private Function AddPriceAnalysis(PriceAnalysis As clsPriceAnalysis) As Boolean

        SQL = "usp_AddPriceAnalysis"
        Call InitializeCommand()

        ' GRM and cap rate go as SmallMoney, which SQL Server limits to about ±214,748.3648 with
        ' four decimal places. The other amounts go as Money.
        AddParameter("@PriceAnalysisUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisUC, True, -1))
        AddParameter("@PriceAnalysisDealUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisDealUC_FK, True, -1))
        AddParameter("@PriceAnalysisListingPrice", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisListingPrice, True, -1))
        AddParameter("@PriceAnalysisSqFt", SqlDbType.Decimal, 9, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisSqFt, True, -1))
        AddParameter("@PriceAnalysisPricePerSqFt", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisPricePerSqFt, True, -1))
        AddParameter("@PriceAnalysisUnits", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisUnits, True, -1))
        AddParameter("@PriceAnalysisPricePerUnit", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisPricePerUnit, True, -1))
        AddParameter("@PriceAnalysisTotalAnnualRent", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisTotalAnnualRent, True, -1))
        AddParameter("@PriceAnalysisGRM", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisGRM, True, -1))
        AddParameter("@PriceAnalysisNOIBeforeRR", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisNOIBeforeRR, True, -1))
        AddParameter("@PriceAnalysisCapRate", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisCapRate, True, -1))
        AddParameter("@PriceAnalysisTypeSelected", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisTypeSelected, True, -1))

        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Sends exactly the same parameter list as AddPriceAnalysis, key included, so any new column
    ''' has to be added to both methods.
    ''' </summary>
    Private Function UpdatePriceAnalysis(PriceAnalysis As clsPriceAnalysis) As Boolean

        SQL = "usp_UpdatePriceAnalysis"
        Call InitializeCommand()

        AddParameter("@PriceAnalysisUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisUC, True, -1))
        AddParameter("@PriceAnalysisDealUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisDealUC_FK, True, -1))
        AddParameter("@PriceAnalysisListingPrice", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisListingPrice, True, -1))
        AddParameter("@PriceAnalysisSqFt", SqlDbType.Decimal, 9, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisSqFt, True, -1))
        AddParameter("@PriceAnalysisPricePerSqFt", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisPricePerSqFt, True, -1))
        AddParameter("@PriceAnalysisUnits", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisUnits, True, -1))
        AddParameter("@PriceAnalysisPricePerUnit", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisPricePerUnit, True, -1))
        AddParameter("@PriceAnalysisTotalAnnualRent", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisTotalAnnualRent, True, -1))
        AddParameter("@PriceAnalysisGRM", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisGRM, True, -1))
        AddParameter("@PriceAnalysisNOIBeforeRR", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisNOIBeforeRR, True, -1))
        AddParameter("@PriceAnalysisCapRate", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisCapRate, True, -1))
        AddParameter("@PriceAnalysisTypeSelected", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PriceAnalysis.PriceAnalysisTypeSelected, True, -1))

        ExecuteStoredProcedure()
        Return True

    End Function

    ''' <summary>
    ''' Returns Nothing when the deal has no record, so callers must check before use. Otherwise
    ''' only the first row is read.
    ''' </summary>
    Public Function GetPriceAnalysis(dealuc As Long) As clsPriceAnalysis
        Dim myDataSet As New DataSet
        Dim myDatatable As DataTable

        SQL = "usp_GetPriceAnalysis"

        Call InitializeCommand()

        AddParameter("@PriceAnalysisDealUC", SqlDbType.Int, 4, dealuc)

        FillDataSet(myDataSet, "usp_GetPriceAnalysis")

        myDatatable = myDataSet.Tables("usp_GetPriceAnalysis")

        If myDatatable.Rows.Count > 0 Then
            GetPriceAnalysis = New clsPriceAnalysis

            ' Each column is concatenated with "" before CStr, so a NULL amount comes back as an
            ' empty string. SavePriceAnalysis's Val check treats such an empty key as 0.
            GetPriceAnalysis.PriceAnalysisUC = CStr(myDatatable.Rows(0)("PriceAnalysisUC") & "")
            GetPriceAnalysis.PriceAnalysisDealUC_FK = CStr(myDatatable.Rows(0)("PriceAnalysisDealUC_FK") & "")
            GetPriceAnalysis.PriceAnalysisListingPrice = CStr(myDatatable.Rows(0)("PriceAnalysisListingPrice") & "")
            GetPriceAnalysis.PriceAnalysisSqFt = CStr(myDatatable.Rows(0)("PriceAnalysisSqFt") & "")
            GetPriceAnalysis.PriceAnalysisPricePerSqFt = CStr(myDatatable.Rows(0)("PriceAnalysisPricePerSqFt") & "")
            GetPriceAnalysis.PriceAnalysisUnits = CStr(myDatatable.Rows(0)("PriceAnalysisUnits") & "")
            GetPriceAnalysis.PriceAnalysisPricePerUnit = CStr(myDatatable.Rows(0)("PriceAnalysisPricePerUnit") & "")
            GetPriceAnalysis.PriceAnalysisTotalAnnualRent = CStr(myDatatable.Rows(0)("PriceAnalysisTotalAnnualRent") & "")
            GetPriceAnalysis.PriceAnalysisGRM = CStr(myDatatable.Rows(0)("PriceAnalysisGRM") & "")
            GetPriceAnalysis.PriceAnalysisNOIBeforeRR = CStr(myDatatable.Rows(0)("PriceAnalysisNOIBeforeRR") & "")
            GetPriceAnalysis.PriceAnalysisCapRate = CStr(myDatatable.Rows(0)("PriceAnalysisCapRate") & "")
            GetPriceAnalysis.PriceAnalysisTypeSelected = CStr(myDatatable.Rows(0)("PriceAnalysisTypeSelected") & "")
        Else
            GetPriceAnalysis = Nothing
        End If


    End Function

End Class
