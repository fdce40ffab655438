''' <summary>
''' Forwards saving and fetching of additional sale info to one ZallaLix.SYSATRAAdditionalSaleInfo
''' instance, built from two fixed strings when the class is created. Any failure is rethrown as a
''' plain Exception carrying the original message and inner exception.
''' </summary>
Public Class SRBLAdditionalSaleInfo

#Region " Variable Declaration "

    Private objAdditionalSaleInfo As New ZallaLix.SYSATRAAdditionalSaleInfo("TalneVio LLC", "TalneVio")

#End Region

#Region " Public Functions "

    Public Function SaveAdditionalSaleInfo(ByVal PriceAnalysis As ZallaLix.clsAdditionalSaleInfo) As Boolean
        Try
            Return objAdditionalSaleInfo.SaveAdditionalSaleInfo(PriceAnalysis)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetAdditionalSaleInfo(ByVal dealuc As Long) As ZallaLix.clsAdditionalSaleInfo
        Try
            Return objAdditionalSaleInfo.GetAdditionalSaleInfo(dealuc)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#End Region

End Class
