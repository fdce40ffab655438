Imports ZallaLix.Global
Imports System.Data.SqlClient
Imports System.Data
Imports FenriLio

''' <summary>
''' Data access for import log records in tblSRImports and their rows in tblSRImportUCMaps.
''' </summary>
Public Class SRDASRImport
    Inherits SYSATRABase


    ' ********************************************************************************
    '   INSTANCE CONSTRUCTOR
    ' ********************************************************************************
    Public Sub New(ByVal Company As String, ByVal Application As String)
        ' ********************************************************************************
        ' Intent:  New Instance constructor.
        ' Results: Initializes _Company, _Application
        ' ********************************************************************************
        MyBase.New(Company, Application)
    End Sub


    ' ********************************************************************************
    '   INSTANCE DESTRUCTOR
    ' ********************************************************************************
    Public Overloads Sub Dispose()
        ' ********************************************************************************
        ' Intent:  Disposes of current instance.
        ' Results: The CurrentInstance is destroyed.
        ' ********************************************************************************
        MyBase.Dispose()
    End Sub


    ''' <summary>
    ''' A new record is one whose SRImportUC is numerically zero. CDbl throws on a blank or
    ''' non-numeric value, unlike the Val test used by the other classes.
    ''' </summary>
    Public Function SaveSRImport(ByVal import As clsSRImport) As Boolean

        If CDbl(import.SRImportUC) = 0 Then
            ' The new code is written back into import, so both the insert and the caller see it.
            import.SRImportUC = GetNextUniqueCode("tblSRImports", "SRImportUC", "", 0, False)
            Return AddSRImport(import)
        Else
            Return UpdateSRImport(import)
        End If
    End Function


    Private Function AddSRImport(ByVal import As clsSRImport) As Boolean
        ' ********************************************************************************
        ' Intent:  Adds given Item to database.
        ' Results: If successful, the record is inserted into the table tblSRImports, otherwise 
        '          and exception is thrown.
        ' ********************************************************************************

        SQL = "usp_AddSRImport"
        InitializeCommand()

        ' Define procedure parameters for each table fields.
        AddParameter("@SRImportUC", SqlDbType.Int, 4, SqlFormatNumberValue(import.SRImportUC, True, -1))
        AddParameter("@SRImportDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(import.SRImportDateTime))
        AddParameter("@SRImportFromComputerName", SqlDbType.VarChar, 100, SqlFormatCharValue(import.SRImportFromComputerName))
        AddParameter("@SRImportUserName", SqlDbType.VarChar, 100, SqlFormatCharValue(import.SRImportUserName))
        ExecuteStoredProcedure()


        Return True
    End Function

    Private Function UpdateSRImport(ByVal import As clsSRImport) As Boolean
        ' ********************************************************************************
        ' Intent:  Edits given Item to database.
        ' Results: If successful, the record is updated into the table tblSRImports, otherwise 
        '          and exception is thrown.
        ' ********************************************************************************

        SQL = "usp_UpdateSRImport"
        InitializeCommand()

        ' Define procedure parameters for each table fields.
        AddParameter("@SRImportUC", SqlDbType.Int, 4, SqlFormatNumberValue(import.SRImportUC, True, -1))
        AddParameter("@SRImportDateTime", SqlDbType.DateTime, 16, SqlFormatDateValue(import.SRImportDateTime))
        AddParameter("@SRImportFromComputerName", SqlDbType.VarChar, 100, SqlFormatCharValue(import.SRImportFromComputerName))
        AddParameter("@SRImportUserName", SqlDbType.VarChar, 100, SqlFormatCharValue(import.SRImportUserName))
        ExecuteStoredProcedure()


        Return True
    End Function


    ''' <summary>
    ''' Returns an empty clsSRImport when no row matches. DBNull columns become empty strings.
    ''' </summary>
    Public Function GetSRImport(ByVal UniqueCode As Long) As clsSRImport
        ' ********************************************************************************
        ' Intent:  Find existing item.
        ' Results: read data by calling the usp_GetSRImport stored procedure.
        ' ********************************************************************************
        Dim ds As New DataSet
        SQL = "usp_GetSRImport"
        InitializeCommand()
        AddParameter("@SRImportUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetSRImport")
        Dim table As DataTable = ds.Tables("usp_GetSRImport")
        Dim import As New clsSRImport
        If table.Rows.Count > 0 Then
            import.SRImportUC = table.Rows(0)("SRImportUC") & ""
            import.SRImportDateTime = table.Rows(0)("SRImportDateTime") & ""
            import.SRImportFromComputerName = table.Rows(0)("SRImportFromComputerName") & ""
            import.SRImportUserName = table.Rows(0)("SRImportUserName") & ""
        End If
        Return import
    End Function

    ''' <summary>
    ''' Deletes the import row first, then its map rows keyed by SRImportUC_FK.
    ''' </summary>
    Public Function DeleteSRImport(ByVal UniqueCode As Long) As Boolean
        ' ********************************************************************************
        ' Intent:  Delete a single import
        ' Results: If sucessful, the Import is removed from database along
        '          with all its linkages.
        ' ********************************************************************************

        SQL = "usp_DeleteSRImport"
        InitializeCommand()
        AddParameter("@SRImportUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()

        ' Plain SQL text, not a procedure name, run through the same InitializeCommand and
        ' ExecuteStoredProcedure calls. UniqueCode is a Long, so the appended text is always a
        ' plain integer.
        SQL = "DELETE FROM tblSRImportUCMaps WHERE SRImportUC_FK=" & UniqueCode
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True
    End Function


End Class
