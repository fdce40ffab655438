' Wraps SYSATRACompanyInfo to create, read and check the company info record, with every call on
' an instance sharing the one data-layer object made with it.
Imports ZallaLix
Imports FenriLio

Public Class SRBLCompanyInfo

    Dim objCompanyInfo As New SYSATRACompanyInfo("TalneVio LLC", "TalneVio")

#Region "company info methods"

    ''' <summary>
    ''' Errors from the data layer reach the caller unwrapped here, unlike the two methods
    ''' below.
    ''' </summary>
    Public Function CreateCompanyInfo(ByVal companyInfo As clsCompanyInfo)
        objCompanyInfo.CreateCompanyInfo(companyInfo)
    End Function

    Public Function GetCompanyInfo() As clsCompanyInfo
        Try
            Return objCompanyInfo.GetCompanyInfo()
        Catch ex As Exception
            ' Only the message and inner exception carry over, so callers see a plain Exception
            ' without the original type or stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function CompanyInfoExists() As Boolean
        Try
            Return objCompanyInfo.CompanyInfoExists()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#End Region

End Class
