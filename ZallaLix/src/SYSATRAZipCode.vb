' Saves, loads and deletes zip code records through stored procedures, using command helpers
' inherited from the base class. Each method follows the same order: set the shared SQL field to a
' procedure name, call InitializeCommand, add parameters, then execute or fill a DataSet.
' SaveZipCode picks insert or update from the record's unique code. The two lookups, by unique
' code or by zip, copy the first returned row into a new clsZipCode.
Option Strict Off
Option Explicit On

Public Class SYSATRAZipCode
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)

    End Sub
#Region " IDisposable Support "
    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Val gives 0 for an empty string, non-numeric text or "0", so all of these count as a new
    ''' record. For example, ZipListUC "" gives 0 and takes the add path, while "123" gives 123 and
    ''' takes the update path.
    ''' </summary>
    Public Function SaveZipCode(ByVal zipcode As clsZipCode) As Boolean
        If Val(zipcode.ZipListUC) = 0 Then
            ' The new code is written onto the caller's object before the insert, so the caller
            ' holds the assigned key after SaveZipCode returns.
            zipcode.ZipListUC = CStr(GetNextUniqueCode("tblZipList", "ZipListUC", "", 0L, False))
            Return AddZipCode(zipcode)
        Else
            Return UpdateZipCode(zipcode)
        End If
    End Function

    ''' <summary>
    ''' Returns True whenever ExecuteStoredProcedure finishes without throwing; the result does not
    ''' reflect how many rows were affected.
    ''' </summary>
    Private Function AddZipCode(ByVal zipcode As clsZipCode) As Boolean
        SQL = "usp_AddZipCode"

        InitializeCommand()

        ' UpdateZipCode sends this same parameter list with the same names, types and sizes, so a
        ' change to a field here must be made in both methods.
        AddParameter("@ZipListUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(zipcode.ZipListUC, True, -1))
        AddParameter("@ZipListCity", SqlDbType.VarChar, 28, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCity))
        AddParameter("@ZipListState", SqlDbType.VarChar, 2, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListState))
        AddParameter("@ZipListZip", SqlDbType.VarChar, 5, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListZip))
        AddParameter("@ZipListAreaCode", SqlDbType.VarChar, 3, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListAreaCode))
        AddParameter("@ZipListCountyFIPS", SqlDbType.VarChar, 5, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCountyFIPS))
        AddParameter("@ZipListCounty", SqlDbType.VarChar, 25, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCounty))
        AddParameter("@ZipListPref", SqlDbType.VarChar, 1, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListPref))
        AddParameter("@ZipListType", SqlDbType.VarChar, 1, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListType))

        ExecuteStoredProcedure()

        Return True
    End Function

    Private Function UpdateZipCode(ByVal zipcode As clsZipCode) As Boolean
        SQL = "usp_UpdateZipCode"

        InitializeCommand()

        AddParameter("@ZipListUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(zipcode.ZipListUC, True, -1))
        AddParameter("@ZipListCity", SqlDbType.VarChar, 28, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCity))
        AddParameter("@ZipListState", SqlDbType.VarChar, 2, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListState))
        AddParameter("@ZipListZip", SqlDbType.VarChar, 5, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListZip))
        AddParameter("@ZipListAreaCode", SqlDbType.VarChar, 3, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListAreaCode))
        AddParameter("@ZipListCountyFIPS", SqlDbType.VarChar, 5, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCountyFIPS))
        AddParameter("@ZipListCounty", SqlDbType.VarChar, 25, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListCounty))
        AddParameter("@ZipListPref", SqlDbType.VarChar, 1, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListPref))
        AddParameter("@ZipListType", SqlDbType.VarChar, 1, GlobalFunctions.SqlFormatCharValue(zipcode.ZipListType))

        ExecuteStoredProcedure()

        Return True
    End Function

    ''' <summary>
    ''' When no row matches, the method returns a new, unfilled clsZipCode rather than Nothing, so
    ''' callers must test its fields to tell whether a record was found.
    ''' </summary>
    Public Function GetZipCode(ByVal UniqueCode As Long) As clsZipCode
        Dim dsZipCode As New DataSet

        SQL = "usp_GetZipCodeFromUC"

        InitializeCommand()

        AddParameter("@ZipListUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(dsZipCode, "usp_GetZipCodeFromUC")

        Dim tblZipCode As DataTable
        Dim o_zipcode As New clsZipCode

        ' The table name read here must equal the name passed to FillDataSet; a mismatch makes
        ' Tables return Nothing and the Rows access below fail.
        tblZipCode = dsZipCode.Tables("usp_GetZipCodeFromUC")

        If tblZipCode.Rows.Count > 0 Then
            ' Appending "" turns a DBNull column into an empty string before CStr, so null columns
            ' become "" instead of raising an error.
            o_zipcode.ZipListUC = CStr(tblZipCode.Rows(0)("ZipListUC") & "")
            o_zipcode.ZipListCity = CStr(tblZipCode.Rows(0)("ZipListCity") & "")
            o_zipcode.ZipListState = CStr(tblZipCode.Rows(0)("ZipListState") & "")
            o_zipcode.ZipListZip = CStr(tblZipCode.Rows(0)("ZipListZip") & "")
            o_zipcode.ZipListAreaCode = CStr(tblZipCode.Rows(0)("ZipListAreaCode") & "")
            o_zipcode.ZipListCountyFIPS = CStr(tblZipCode.Rows(0)("ZipListCountyFIPS") & "")
            o_zipcode.ZipListCounty = CStr(tblZipCode.Rows(0)("ZipListCounty") & "")
            o_zipcode.ZipListPref = CStr(tblZipCode.Rows(0)("ZipListPref") & "")
            o_zipcode.ZipListType = CStr(tblZipCode.Rows(0)("ZipListType") & "")
        End If

        Return o_zipcode
    End Function

    ''' <summary>
    ''' The argument's type chooses the overload: a String looks up by zip, a Long by unique code.
    ''' If several rows share a zip, only the first row returned is used.
    ''' </summary>
    Public Function GetZipCode(ByVal zipcode As String) As clsZipCode
        Dim dsZipCode As New DataSet

        SQL = "usp_GetZipCodeFromZip"

        InitializeCommand()

        AddParameter("@ZipListZip", SqlDbType.VarChar, 5, zipcode)

        FillDataSet(dsZipCode, "usp_GetZipCodeFromZip")

        Dim tblZipCode As DataTable
        Dim o_zipcode As New clsZipCode

        tblZipCode = dsZipCode.Tables("usp_GetZipCodeFromZip")

        If tblZipCode.Rows.Count > 0 Then
            o_zipcode.ZipListUC = CStr(tblZipCode.Rows(0)("ZipListUC") & "")
            o_zipcode.ZipListCity = CStr(tblZipCode.Rows(0)("ZipListCity") & "")
            o_zipcode.ZipListState = CStr(tblZipCode.Rows(0)("ZipListState") & "")
            o_zipcode.ZipListZip = CStr(tblZipCode.Rows(0)("ZipListZip") & "")
            o_zipcode.ZipListAreaCode = CStr(tblZipCode.Rows(0)("ZipListAreaCode") & "")
            o_zipcode.ZipListCountyFIPS = CStr(tblZipCode.Rows(0)("ZipListCountyFIPS") & "")
            o_zipcode.ZipListCounty = CStr(tblZipCode.Rows(0)("ZipListCounty") & "")
            o_zipcode.ZipListPref = CStr(tblZipCode.Rows(0)("ZipListPref") & "")
            o_zipcode.ZipListType = CStr(tblZipCode.Rows(0)("ZipListType") & "")
        End If

        Return o_zipcode
    End Function

    ''' <summary>
    ''' Returns True whenever the procedure runs without throwing, even if no row had that code.
    ''' </summary>
    Public Function DeleteZipCode(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteZipCode"

        InitializeCommand()

        AddParameter("@ZipListUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        Return True
    End Function
End Class
