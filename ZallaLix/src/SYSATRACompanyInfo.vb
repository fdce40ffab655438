' Reads and writes the company's details through stored procedures, using the base class's shared
' SQL text, parameter and fill helpers. Each method sets SQL first and then builds or fills from
' it, so calls must not be interleaved on one instance. Reads take only the first returned row,
' and NULL columns come back as empty strings.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class SYSATRACompanyInfo

    Inherits SYSATRABase


    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub


    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Fills twelve VarChar parameters from the object and runs the procedure. It returns True once
    ''' ExecuteStoredProcedure returns and never returns False.
    ''' </summary>
    Public Function CreateCompanyInfo(ByVal companyInfo As clsCompanyInfo) As Boolean


        SQL = "usp_InsertElseUpdateCompanyInfo"
        InitializeCommand()
        AddParameter("@CompanyInitials", SqlDbType.VarChar, 4, companyInfo.CompanyInitials)
        AddParameter("@CompanyName", SqlDbType.VarChar, 40, companyInfo.CompanyName)
        AddParameter("@CompanyAddress", SqlDbType.VarChar, 100, companyInfo.CompanyAddress)
        AddParameter("@CompanyCity", SqlDbType.VarChar, 100, companyInfo.CompanyCity)
        AddParameter("@CompanyState", SqlDbType.VarChar, 100, companyInfo.CompanyState)
        AddParameter("@CompanyZip", SqlDbType.VarChar, 100, companyInfo.CompanyZip)
        AddParameter("@CompanyPhone", SqlDbType.VarChar, 20, companyInfo.CompanyPhone)
        AddParameter("@CompanyFax", SqlDbType.VarChar, 20, companyInfo.CompanyFax)
        AddParameter("@CompanyEmail", SqlDbType.VarChar, 50, companyInfo.CompanyEmail)
        AddParameter("@CompanyLogo", SqlDbType.VarChar, 50, companyInfo.CompanyLogo)
        AddParameter("@CompanyWatermark", SqlDbType.VarChar, 50, companyInfo.CompanyWatermark)
        AddParameter("@CompanyFaxLogo", SqlDbType.VarChar, 255, companyInfo.CompanyFaxLogo)


        ExecuteStoredProcedure()
        Return True


    End Function

    ''' <summary>
    ''' Returns a new, blank object rather than Nothing when the procedure yields no rows, so the
    ''' result alone does not tell an empty record from a missing one; CompanyInfoExists answers
    ''' that.
    ''' </summary>
    Public Function GetCompanyInfo() As clsCompanyInfo

        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim companyinfo As clsCompanyInfo

        SQL = "usp_GetCompanyInfo"
        FillDataSet(ds, "Company")

        companyinfo = New clsCompanyInfo

        dt = ds.Tables("Company")
        If dt.Rows.Count > 0 Then
            ' Concatenating with "" turns a DBNull column into "", so a NULL CompanyFax reads as
            ' an empty string.
            companyinfo.CompanyInitials = dt.Rows(0)("CompanyInitials") & ""
            companyinfo.CompanyName = dt.Rows(0)("CompanyName") & ""
            companyinfo.CompanyAddress = dt.Rows(0)("CompanyAddress") & ""
            companyinfo.CompanyCity = dt.Rows(0)("CompanyCity") & ""
            companyinfo.CompanyState = dt.Rows(0)("CompanyState") & ""
            companyinfo.CompanyZip = dt.Rows(0)("CompanyZip") & ""
            companyinfo.CompanyPhone = dt.Rows(0)("CompanyPhone") & ""
            companyinfo.CompanyFax = dt.Rows(0)("CompanyFax") & ""
            companyinfo.CompanyEmail = dt.Rows(0)("CompanyEmail") & ""

        End If

        Return companyinfo


    End Function

    ''' <summary>
    ''' Runs the same read procedure as GetCompanyInfo and reports only whether it returned at least
    ''' one row.
    ''' </summary>
    Public Function CompanyInfoExists() As Boolean

        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetCompanyInfo"
        FillDataSet(ds, "Company")

        dt = ds.Tables("Company")
        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False

    End Function

End Class
