' Saves and loads price analyses by deal code through one ZallaLix.SYSATRAPriceAnalysis object,
' and rewraps any failure in a new exception.
Option Strict Off
Option Explicit On

Public Class SRBLPriceAnalysis

    Private objPriceAnalyis As New ZallaLix.SYSATRAPriceAnalysis("Contoso Ltd", "ACCESS_KEY_PLACEHOLDER")

    Public Function SavePriceAnalysis(ByVal PriceAnalysis As ZallaLix.clsPriceAnalysis) As Boolean
        Try
            Return objPriceAnalyis.SavePriceAnalysis(PriceAnalysis)
        Catch ex As Exception
            ' The new exception keeps ex's message and inner exception but not ex itself, so ex's
            ' type and stack trace do not reach callers.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetPriceAnalysis(ByVal dealuc As Long) As ZallaLix.clsPriceAnalysis

        Try
            Return objPriceAnalyis.GetPriceAnalysis(dealuc)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class
