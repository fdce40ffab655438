' Stores, fetches and deletes import records (source file name, date and time, user login) through
' stored procedures, using the command plumbing inherited from SYSATRABase.
' SaveRealEstateMDBImport is the single public entry point for writes. A key of 0 marks a new
' record, which is given a fresh key from GetNextUniqueCode and then inserted, and any other key
' is updated in place. Reads and deletes go by that key alone. Each method sets SQL, calls
' InitializeCommand, adds parameters, and then executes or fills a DataSet.
Imports System.Data.SqlClient

Public Class SYSATRARealEstateMDBImport
    Inherits SYSATRABase


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Add or update a realestatemdbimport 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function SaveRealEstateMDBImport(ByVal mdbimport As clsRealEstateMDBImport) As Boolean
        ' 0 marks a record not yet stored. The new key is written into the caller's object before
        ' the insert, so after the call the caller holds the stored key. For example, if
        ' GetNextUniqueCode returns 57, mdbimport.RealEstateMDBImportUC becomes 57 and the add
        ' sends 57 as @RealEstateMDBImportUC.
        If mdbimport.RealEstateMDBImportUC = 0 Then
            'This is an ADD
            mdbimport.RealEstateMDBImportUC = Me.GetNextUniqueCode("tblRealEstateMDBImports", "RealEstateMDBImportUC", "", 0, False)
            Return AddRealEstateMDBImport(mdbimport)
        Else
            'This is an UPDATE
            Return UpdateRealEstateMDBImport(mdbimport)
        End If
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' ADDs one record.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function AddRealEstateMDBImport(ByVal mdbimport As clsRealEstateMDBImport) As Boolean
        ' The key is sent from here as an ordinary parameter, so SaveRealEstateMDBImport must
        ' assign it before calling this method.
        SQL = "usp_AddRealEstateMDBImport"
        InitializeCommand()

        AddParameter("@RealEstateMDBImportUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(mdbimport.RealEstateMDBImportUC, True, -1))
        AddParameter("@RealEstateMDBImportSourceFileName", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(mdbimport.RealEstateMDBImportSourceFileName))
        AddParameter("@RealEstateMDBImportDateTime", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(mdbimport.RealEstateMDBImportDateTime))
        AddParameter("@RealEstateMDBImportUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(mdbimport.RealEstateMDBImportUserLogin_FK))
        ExecuteStoredProcedure()

        Return True

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' UPDATES one record.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function UpdateRealEstateMDBImport(ByVal mdbimport As clsRealEstateMDBImport) As Boolean
        ' The parameter list mirrors AddRealEstateMDBImport exactly; a field added to one must
        ' also be added to the other, or inserts and updates will store different columns.
        SQL = "usp_UpdateRealEstateMDBImport"
        InitializeCommand()

        AddParameter("@RealEstateMDBImportUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(mdbimport.RealEstateMDBImportUC, True, -1))
        AddParameter("@RealEstateMDBImportSourceFileName", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(mdbimport.RealEstateMDBImportSourceFileName))
        AddParameter("@RealEstateMDBImportDateTime", SqlDbType.DateTime, 16, GlobalFunctions.SqlFormatDateValue(mdbimport.RealEstateMDBImportDateTime))
        AddParameter("@RealEstateMDBImportUserLogin_FK", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(mdbimport.RealEstateMDBImportUserLogin_FK))
        ExecuteStoredProcedure()

        Return True
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets one realestatemdbimport by uc
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function GetRealEstateMDBImport(ByVal UniqueCode As Long) As clsRealEstateMDBImport

        Dim ds As New DataSet()
        Dim dt As DataTable
        ' This object is returned even when no row matches, so a miss yields an unfilled record
        ' rather than Nothing, and callers have to check its fields to tell.
        Dim mdbimport As New clsRealEstateMDBImport

        SQL = "usp_GetRealEstateMDBImport"
        InitializeCommand()

        ' The key is passed as given here, without the SqlFormatNumberValue call that the add and
        ' the update apply.
        AddParameter("@RealEstateMDBImportUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetRealEstateMDBImport")

        dt = ds.Tables("usp_GetRealEstateMDBImport")
        If dt.Rows.Count > 0 Then
            ' Only the first row is read. Each value is concatenated with an empty string, which
            ' makes it text that VB converts back to the field's type on assignment.
            mdbimport.RealEstateMDBImportUC = dt.Rows(0)("RealEstateMDBImportUC") & ""
            mdbimport.RealEstateMDBImportSourceFileName = dt.Rows(0)("RealEstateMDBImportSourceFileName") & ""
            mdbimport.RealEstateMDBImportDateTime = dt.Rows(0)("RealEstateMDBImportDateTime") & ""
            mdbimport.RealEstateMDBImportUserLogin_FK = dt.Rows(0)("RealEstateMDBImportUserLogin_FK") & ""

        End If
        Return mdbimport
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes one realestatemdbimport by uc
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function DeleteRealEstateMDBImport(ByVal UniqueCode As Long) As Boolean

        ' Returns True whenever execution comes back; it does not report whether a record with
        ' that key existed.
        SQL = "usp_DeleteRealEstateMDBImport"
        InitializeCommand()
        AddParameter("@RealEstateMDBImportUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    ''' <summary>
    ''' Shadows rather than Overrides, so a call through a SYSATRABase reference skips this method
    ''' and runs the base Dispose directly.
    ''' </summary>
    Public Shadows Sub Dispose()
        MyBase.Dispose()

    End Sub

End Class
