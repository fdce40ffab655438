' Counts and reads document data by sending SQL text through a ZallaLix.SYSATRABase object created
' fresh for each query. NumCopiesOfCreatedTemplateOnRecord reads its count directly, while
' GetDataFromSql builds on GetDataTable to return the first cell of a result.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.Constants
Imports FenriLio.Lookup
Imports RalneTo

Partial Public Class SRBLDocumentFromTemplateCreation


    Public Event ProcessingRecord As ProcessingRecordEventHandler
    Public Event FinishedProcessing As FinishedProcessingEventHandler


    Private CancelProcess As Boolean
    Private ie As New SRBLImportExportBase
    Private userloginname As String

    Private DocsPath As String

    Public Function NumCopiesOfCreatedTemplateOnRecord(ByVal doctemplateuc As Long, ByVal tableuc As FenriLio.Enums.eTables, ByVal recorduc As Long) As Long
        Dim sql As String
        Dim dt As DataTable
        Dim da As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        ' Rows with DocumentDeleted=1 are left out, so a soft-deleted copy is not counted; a NULL
        ' flag also fails the <> test and is left out.
        sql = "SELECT Count(*) AS NumCopies FROM tblDocuments WHERE DocumentTableUC_FK=" & CStr(tableuc) & " AND DocumentRecordUC_FK=" & CStr(recorduc) & _
        " AND DocumentDocTemplateUC_FK=" & CStr(doctemplateuc) & " AND DocumentDeleted<>1"
        da.SQL = sql
        da.InitializeCommand()

        dt = da.GetDataTable

        ' If no row comes back, the function falls through and returns the Long default of 0.
        If dt.Rows.Count <> 0 Then
            Return dt.Rows(0)("NumCopies")
        End If

    End Function

    Private Function GetDataTable(ByVal sql As String) As DataTable
        'RETURNS A DATATABLE OBJECT GIVEN A SQL STATEMENT

        Dim da As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        da.SQL = sql
        da.InitializeCommand()

        Return da.GetDataTable
    End Function

    Private Function GetDataFromSql(ByVal sql As String) As String
        'RETURNS A STRING GIVEN A SQL STATEMENT

        Dim dt As DataTable

        dt = GetDataTable(sql)

        'Return the first column of the first row
        If dt.Rows.Count > 0 Then
            ' With no rows there is no Return, so callers get Nothing.
            Return dt.Rows(0)(0)
        End If

    End Function

End Class
