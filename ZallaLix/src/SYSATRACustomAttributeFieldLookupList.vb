' Maintains the named lookup lists used by custom attribute fields through stored procedures on
' the shared SYSATRABase command: listing all of them, fetching one by key, saving and deleting.
' Each method assigns SQL, calls InitializeCommand, adds parameters and then fills a DataSet or
' executes, in the same order the field class uses. Saving chooses insert or update from the
' list's key and generates a new key before an insert.
Imports FenriLio
Imports ZallaLix.Global.Constants
Imports ZallaLix.Global.Enums
Imports ZallaLix.Global.Structures

Public Class SYSATRACustomAttributeFieldLookupList
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)

        MyBase.New(Company, Application)

    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' All lists come back in one table of the DataSet, named after the procedure.
    ''' </summary>
    Public Function GetCustomAttributeFieldLookupListList() As DataSet

        Dim ds As New DataSet

        SQL = "usp_GetCustomAttributeFieldLookupLists"

        InitializeCommand()

        FillDataSet(ds, "usp_GetCustomAttributeFieldLookupLists")

        Return ds

    End Function

    Public Function SaveCustomAttributeFieldLookupList(ByVal lookuplist As clsCustomAttributeFieldLookupList) As Boolean

        ' Val yields 0 for an empty, zero or non-numeric key, so such lists are inserted with a
        ' fresh code from tblCustomAttributeFieldLookupLists; any other value updates the existing
        ' row.
        If Val(lookuplist.CustomAttributeFieldLookupListUC) = 0 Then
            lookuplist.CustomAttributeFieldLookupListUC = CStr(GetNextUniqueCode("tblCustomAttributeFieldLookupLists", "CustomAttributeFieldLookupListUC", "", 0, False))
            Return AddCustomAttributeFieldLookupList(lookuplist)
        Else
            Return UpdateCustomAttributeFieldLookupList(lookuplist)
        End If

    End Function

    ''' <summary>
    ''' Add and update send the same two parameters, key and name, and differ only in the procedure
    ''' they call; both return True once execution returns without throwing.
    ''' </summary>
    Private Function AddCustomAttributeFieldLookupList(ByVal lookuplist As clsCustomAttributeFieldLookupList) As Boolean

        SQL = "usp_AddCustomAttributeFieldLookupList"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldLookupListUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(lookuplist.CustomAttributeFieldLookupListUC, True, -1))
        ' The name is declared as VarChar 50, the same size used for field names.
        AddParameter("@CustomAttributeFieldLookupListName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(lookuplist.CustomAttributeFieldLookupListName))

        ExecuteStoredProcedure()

        Return True

    End Function

    Private Function UpdateCustomAttributeFieldLookupList(ByVal lookuplist As clsCustomAttributeFieldLookupList) As Boolean

        SQL = "usp_UpdateCustomAttributeFieldLookupList"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldLookupListUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(lookuplist.CustomAttributeFieldLookupListUC, True, -1))
        AddParameter("@CustomAttributeFieldLookupListName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(lookuplist.CustomAttributeFieldLookupListName))

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Returns a new list object rather than Nothing when the key matches no row; otherwise only
    ''' the first row's key and name are copied, with nulls turned into "" by the appended empty
    ''' string.
    ''' </summary>
    Public Function GetCustomAttributeFieldLookupList(ByVal UniqueCode As Long) As clsCustomAttributeFieldLookupList

        Dim ds As New DataSet

        SQL = "usp_GetCustomAttributeFieldLookupList"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldLookupListUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetCustomAttributeFieldLookupList")

        Dim dt As DataTable
        Dim lookuplist As New clsCustomAttributeFieldLookupList

        dt = ds.Tables("usp_GetCustomAttributeFieldLookupList")
        If dt.Rows.Count > 0 Then
            lookuplist.CustomAttributeFieldLookupListUC = CStr(dt.Rows(0).Item("CustomAttributeFieldLookupListUC") & "")
            lookuplist.CustomAttributeFieldLookupListName = CStr(dt.Rows(0).Item("CustomAttributeFieldLookupListName") & "")
        End If

        Return lookuplist

    End Function

    ''' <summary>
    ''' Deletes by key and returns True whenever execution does not throw.
    ''' </summary>
    Public Function DeleteCustomAttributeFieldLookupList(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteCustomAttributeFieldLookupList"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldLookupListUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        Return True

    End Function

End Class
