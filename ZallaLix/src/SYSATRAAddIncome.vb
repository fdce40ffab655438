' Reads and writes the additional-income rows of a property in tblPropertyAddIncome through the
' inherited command helpers. Every method first sets the shared SQL field, then calls
' InitializeCommand, adds parameters and finally executes or fills a DataSet, so one call's
' command is built completely before the next begins. SaveAddIncome picks insert or update from
' the record's key, and SaveAddIncomeCollection uses it after pruning rows the caller no longer
' holds. Rows read back are converted to clsAddIncome objects by one shared mapping routine.
Imports System.Data
Imports System.Data.SqlClient

Public Class SYSATRAAddIncome
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function GetAddIncomeList() As DataSet
        Dim ds As New DataSet
        SQL = "usp_GetIncome"
        InitializeCommand()
        FillDataSet(ds, "usp_GetIncome")
        Return ds
    End Function

    Public Function SaveAddIncome(ByVal AddIncome As clsAddIncome) As Boolean

        ' Val turns an empty or non-numeric key into 0, so such a record is inserted: "" gives 0
        ' and an insert, while "17" gives 17 and an update.
        If Val(AddIncome.AddIncomeUC) = 0 Then
            ' The new key is written into the object before the insert so that it is sent as
            ' @PropAddIncomeUC.
            AddIncome.AddIncomeUC = GetNextUniqueCode("tblPropertyAddIncome", "PropAddIncomeUC")
            SaveAddIncome = AddNewIncome(AddIncome)
        Else
            SaveAddIncome = UpdateAddIncome(AddIncome)
        End If

    End Function

    ''' <summary>
    ''' Returns True once the procedure call returns; no row count or result is checked.
    ''' </summary>
    Private Function AddNewIncome(ByVal AddIncome As clsAddIncome) As Boolean

        SQL = "usp_AddIncome"
        InitializeCommand()

        AddParameter("@PropAddIncomeUC", SqlDbType.Int, 4, SqlFormatNumberValue(AddIncome.AddIncomeUC))
        AddParameter("@PropAddIncomePropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AddIncome.AddIncomePropertyUC_FK))
        AddParameter("@PropAddIncomeName", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeName))
        AddParameter("@PropAddIncomeAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AddIncome.AddIncomeAmount))
        AddParameter("@PropAddIncomeComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(AddIncome.AddIncomeComments))

        ' Audit dates and logins are sent exactly as the object holds them; nothing here stamps
        ' them.
        AddParameter("@PropAddIncomeDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(AddIncome.AddIncomeDateTimeEntered))
        AddParameter("@PropAddIncomeWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeWhoEnteredUserLogin_FK))
        AddParameter("@PropAddIncomeDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(AddIncome.AddIncomeDateTimeModified))
        AddParameter("@PropAddIncomeWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeWhoModifiedUserLogin_FK))

        ExecuteStoredProcedure()

        AddNewIncome = True

    End Function

    ''' <summary>
    ''' Sends the same nine parameters in the same order as AddNewIncome, so a column added to one
    ''' must be added to the other.
    ''' </summary>
    Private Function UpdateAddIncome(ByVal AddIncome As clsAddIncome) As Boolean

        SQL = "usp_UpdateIncome"
        InitializeCommand()

        AddParameter("@PropAddIncomeUC", SqlDbType.Int, 4, SqlFormatNumberValue(AddIncome.AddIncomeUC))
        AddParameter("@PropAddIncomePropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AddIncome.AddIncomePropertyUC_FK))
        AddParameter("@PropAddIncomeName", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeName))
        AddParameter("@PropAddIncomeAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AddIncome.AddIncomeAmount))
        AddParameter("@PropAddIncomeComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(AddIncome.AddIncomeComments))
        AddParameter("@PropAddIncomeDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(AddIncome.AddIncomeDateTimeEntered))
        AddParameter("@PropAddIncomeWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeWhoEnteredUserLogin_FK))
        AddParameter("@PropAddIncomeDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(AddIncome.AddIncomeDateTimeModified))
        AddParameter("@PropAddIncomeWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(AddIncome.AddIncomeWhoModifiedUserLogin_FK))

        ExecuteStoredProcedure()

        UpdateAddIncome = True


    End Function

    ''' <summary>
    ''' When no row matches, a fresh empty clsAddIncome is returned rather than Nothing.
    ''' </summary>
    Public Function GetIncome(ByVal UniqueCode As Long) As clsAddIncome
        Dim ds As New DataSet
        Dim dt As DataTable
        SQL = "usp_GetIncome"
        InitializeCommand()
        AddParameter("@PropAddIncomeUC", SqlDbType.Int, 4, UniqueCode)
        FillDataSet(ds, "usp_GetIncome")
        dt = ds.Tables("usp_GetIncome")

        If dt.Rows.Count > 0 Then
            GetIncome = ConvertAddIncomeDataRowToClass(dt.Rows(0))
        Else
            GetIncome = New clsAddIncome
        End If
    End Function

    ''' <summary>
    ''' Reports True whenever the call returns, even if no row had that key.
    ''' </summary>
    Public Function DeleteAddIncome(ByVal UniqueCode As Long) As Boolean
        SQL = "usp_DeleteIncome"
        InitializeCommand()
        AddParameter("@PropAddIncomeUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        DeleteAddIncome = True


    End Function

    Public Function DeleteAddIncomeOnProperty(ByVal Propertyuc As Long) As Boolean
        ' Removes every income row of the property; the Long key is concatenated straight into the
        ' statement text.
        SQL = "DELETE FROM tblPropertyAddIncome WHERE [PropAddIncomePropertyUC_FK] = " & Propertyuc
        InitializeCommand()

        ExecuteStoredProcedure()
        DeleteAddIncomeOnProperty = True
    End Function

    ''' <summary>
    ''' Deletes the property's rows whose keys are absent from the collection, keeping those the
    ''' caller still holds.
    ''' </summary>
    Public Function DeleteAddIncomeOnPropertyNotInCollection(ByVal Propertyuc As Long, ByVal AddIncomecol As clsAddIncomeCollection) As Boolean
        Dim ai As clsAddIncome
        Dim AddINCUCList As String

        For Each ai In AddIncomecol
            ' Items without a numeric key, such as ones not saved yet, are left out of the keep
            ' list.
            If IsNumeric(ai.AddIncomeUC) Then
                ' The comma goes only between entries: keys "5", "" and "9" build "5,9", giving
                ' NOT IN (5,9).
                AddINCUCList = AddINCUCList & IIf(AddINCUCList = "", "", ",") & ai.AddIncomeUC
            End If
        Next

        ' With no kept keys, all rows of the property are deleted, since an empty NOT IN () list
        ' would not be valid SQL.
        If AddINCUCList = "" Then
            SQL = "DELETE FROM tblPropertyAddIncome WHERE [PropAddIncomePropertyUC_FK] = " & Propertyuc
        Else
            SQL = "DELETE FROM tblPropertyAddIncome WHERE [PropAddIncomePropertyUC_FK] = " & Propertyuc & " AND [PropAddIncomeUC] NOT IN (" & AddINCUCList & ")"
        End If
        InitializeCommand()

        ExecuteStoredProcedure()
        DeleteAddIncomeOnPropertyNotInCollection = True

    End Function

    ''' <summary>
    ''' Pruning runs first, while new items still have no key, then each marked item is inserted or
    ''' updated.
    ''' </summary>
    Public Function SaveAddIncomeCollection(ByVal Propertyuc As Long, ByVal AddIncomecol As clsAddIncomeCollection) As Boolean
        Dim AddInc As clsAddIncome

        Call DeleteAddIncomeOnPropertyNotInCollection(Propertyuc, AddIncomecol)

        For Each AddInc In AddIncomecol
            ' The property key is set on every item, marked or not, so saved rows always point at
            ' this property.
            AddInc.AddIncomePropertyUC_FK = Propertyuc
            ' Unmarked items with a numeric key survive the pruning but are not rewritten; an
            ' unmarked item without a key is neither kept nor inserted.
            If AddInc.MarkToSave Then
                SaveAddIncome(AddInc)
            End If
        Next
        SaveAddIncomeCollection = True
    End Function

    Public Function GetAddIncomeCollection(ByVal PropertyUC As Long) As clsAddIncomeCollection
        Dim ds As New DataSet
        Dim dt As DataTable
        Dim count As Int32
        Dim AddIncomeCol As New clsAddIncomeCollection

        SQL = "usp_GetIncomeOnProperty"

        InitializeCommand()

        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)

        FillDataSet(ds, "usp_GetIncomeOnProperty")

        dt = ds.Tables("usp_GetIncomeOnProperty")

        ' With no rows the returned collection is empty, never Nothing.
        If dt.Rows.Count > 0 Then
            For count = 0 To dt.Rows.Count - 1
                AddAddIncomeRowToCollection(dt.Rows(count), AddIncomeCol)
            Next
        End If

        Return AddIncomeCol
    End Function

    ''' <summary>
    ''' Appending "" turns DBNull into an empty string, so a NULL amount reads back as "" rather
    ''' than throwing.
    ''' </summary>
    Private Function ConvertAddIncomeDataRowToClass(ByVal row As DataRow) As clsAddIncome
        ConvertAddIncomeDataRowToClass = New clsAddIncome
        With ConvertAddIncomeDataRowToClass
            .AddIncomeUC = row.Item("PropAddIncomeUC") & ""
            .AddIncomePropertyUC_FK = row.Item("PropAddIncomePropertyUC_FK") & ""
            .AddIncomeName = row.Item("PropAddIncomeName") & ""
            .AddIncomeAmount = row.Item("PropAddIncomeAmount") & ""
            .AddIncomeComments = row.Item("PropAddIncomeComments") & ""
            .AddIncomeDateTimeEntered = row.Item("PropAddIncomeDateTimeEntered") & ""
            .AddIncomeWhoEnteredUserLogin_FK = row.Item("PropAddIncomeWhoEnteredUserLogin_FK") & ""
            .AddIncomeDateTimeModified = row.Item("PropAddIncomeDateTimeModified") & ""
            .AddIncomeWhoModifiedUserLogin_FK = row.Item("PropAddIncomeWhoModifiedUserLogin_FK") & ""

        End With
    End Function

    Private Sub AddAddIncomeRowToCollection(ByVal row As DataRow, ByVal coll As clsAddIncomeCollection)
        Dim pt As clsAddIncome
        pt = ConvertAddIncomeDataRowToClass(row)
        coll.Add(pt)
    End Sub
End Class
