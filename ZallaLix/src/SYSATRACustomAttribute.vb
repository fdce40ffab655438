' Stores and loads custom attribute values, each tied to a table code, a record code and a field,
' through the base class's SQL text, parameter and fill helpers. Single reads use row 0 and turn
' NULL columns into empty strings, while lists are built row by row through
' ConvertCustomAttributeDataRowToClass. SaveCustomAttributeCollection is the batch path. It first
' deletes the record's rows whose codes are absent from the collection. It then saves each flagged
' item through SaveCustomAttribute, which picks insert or update from the unique code. Every
' method sets SQL before InitializeCommand, and because that command state is shared, one call
' must finish before the next starts on the same instance.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class SYSATRACustomAttribute

    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub


    ''''reads all CustomAttributes into a dataset
    Public Function GetCustomAttributeList() As DataSet

        Dim ds As New DataSet

        ' The table is named after the procedure, so callers read
        ' ds.Tables("usp_GetCustomAttributes").
        SQL = "usp_GetCustomAttributes"
        InitializeCommand()
        MyBase.FillDataSet(ds, "usp_GetCustomAttributes")

        Return ds

    End Function
    ''' <summary>
    ''' Val yields 0 for "", "0" and any text not starting with a number, so such values count as
    ''' unset. For example, a field order of "" gets the next code among rows with the same table
    ''' and record codes. A unique code of "" or "0" gets the next code across the whole table and
    ''' is inserted, while "12" is updated in place.
    ''' </summary>
    Public Function SaveCustomAttribute(ByVal customattribute As clsCustomAttribute) As Boolean

        ' The order is filled before the insert-or-update choice, so an existing row saved with an
        ' order of 0 also receives a new order.
        If Val(customattribute.CustomAttributeFieldOrder) = 0 Then
            ' CLng throws if either foreign key is empty or non-numeric, so both must be set
            ' before a save; SaveCustomAttributeCollection sets them first.
            customattribute.CustomAttributeFieldOrder = GetNextUniqueCode("tblCustomAttributes", "CustomAttributeFieldOrder", "CustomAttributeTableUC_FK=" & CLng(customattribute.CustomAttributeTableUC_FK) & " AND CustomAttributeRecordUC_FK=" & CLng(customattribute.CustomAttributeRecordUC_FK), 0, False)
        End If

        If Val(customattribute.CustomAttributeUC) = 0 Then
            customattribute.CustomAttributeUC = GetNextUniqueCode("tblCustomAttributes", "CustomAttributeUC", "", 0, False)
            Return AddCustomAttribute(customattribute)
        Else
            Return UpdateCustomAttribute(customattribute)
        End If

    End Function
    Private Function AddCustomAttribute(ByVal customattribute As clsCustomAttribute) As Boolean

        SQL = "usp_AddCustomAttribute"
        InitializeCommand()
        ' The update procedure receives the same ten parameters in the same order and with the
        ' same formatting, so a new column must be added to both.
        AddParameter("@CustomAttributeUC", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeUC, True, -1))
        AddParameter("@CustomAttributeTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeTableUC_FK, True, -1))
        AddParameter("@CustomAttributeRecordUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeRecordUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeFieldUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldValue", SqlDbType.VarChar, 5000, SqlFormatCharValue(customattribute.CustomAttributeFieldValue))
        AddParameter("@CustomAttributeFieldOrder", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeFieldOrder, True, -1))
        AddParameter("@CustomAttributeDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(customattribute.CustomAttributeDateTimeEntered))
        AddParameter("@CustomAttributeWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(customattribute.CustomAttributeWhoEnteredUserLogin_FK))
        AddParameter("@CustomAttributeDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(customattribute.CustomAttributeDateTimeModified))
        AddParameter("@CustomAttributeWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(customattribute.CustomAttributeWhoModifiedUserLogin_FK))

        ' Returns True once the procedure returns; it never returns False.
        ExecuteStoredProcedure()
        Return True

    End Function


    ''' <summary>
    ''' Reached from SaveCustomAttribute only for a non-zero unique code, and like
    ''' AddCustomAttribute it always returns True.
    ''' </summary>
    Private Function UpdateCustomAttribute(ByVal customattribute As clsCustomAttribute) As Boolean

        SQL = "usp_UpdateCustomAttribute"
        InitializeCommand()
        AddParameter("@CustomAttributeUC", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeUC, True, -1))
        AddParameter("@CustomAttributeTableUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeTableUC_FK, True, -1))
        AddParameter("@CustomAttributeRecordUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeRecordUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeFieldUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldValue", SqlDbType.VarChar, 5000, SqlFormatCharValue(customattribute.CustomAttributeFieldValue))
        AddParameter("@CustomAttributeFieldOrder", SqlDbType.Int, 4, SqlFormatNumberValue(customattribute.CustomAttributeFieldOrder, True, -1))
        AddParameter("@CustomAttributeDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(customattribute.CustomAttributeDateTimeEntered))
        AddParameter("@CustomAttributeWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(customattribute.CustomAttributeWhoEnteredUserLogin_FK))
        AddParameter("@CustomAttributeDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(customattribute.CustomAttributeDateTimeModified))
        AddParameter("@CustomAttributeWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(customattribute.CustomAttributeWhoModifiedUserLogin_FK))


        ExecuteStoredProcedure()
        Return True

    End Function
    ''' <summary>
    ''' Gives a blank object, not Nothing, when no row has the code, so callers check
    ''' CustomAttributeUC for "" to detect a miss.
    ''' </summary>
    Public Function GetCustomAttribute(ByVal UniqueCode As Long) As clsCustomAttribute

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim customattribute As clsCustomAttribute


        SQL = "usp_GetCustomAttribute"
        InitializeCommand()

        AddParameter("@CustomAttributeUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetCustomAttribute")

        dt = ds.Tables("usp_GetCustomAttribute")
        If dt.Rows.Count > 0 Then

            customattribute = ConvertCustomAttributeDataRowToClass(dt.Rows(0))
        Else
            customattribute = New clsCustomAttribute
        End If

        Return customattribute

    End Function
    ''' <summary>
    ''' Looks the value up by field name instead of by code and copies row 0 column by column, using
    ''' the same mapping as ConvertCustomAttributeDataRowToClass. With no match, the blank object
    ''' made at the start is returned.
    ''' </summary>
    Public Function GetCustomAttributeForRecordByName(ByVal TableUC As Long, ByVal RecordUC As Long, ByVal fieldname As String) As clsCustomAttribute

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim customattribute As clsCustomAttribute = New clsCustomAttribute


        SQL = "usp_GetCustomAttributeForRecordByName"
        InitializeCommand()
        AddParameter("@TableUC", SqlDbType.Int, 4, TableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, RecordUC)
        AddParameter("@FieldName", SqlDbType.VarChar, 50, fieldname)

        FillDataSet(ds, "usp_GetCustomAttributeForRecordByName")

        dt = ds.Tables("usp_GetCustomAttributeForRecordByName")
        If dt.Rows.Count > 0 Then
            customattribute.CustomAttributeUC = dt.Rows(0)("CustomAttributeUC") & ""
            customattribute.CustomAttributeTableUC_FK = dt.Rows(0)("CustomAttributeTableUC_FK") & ""
            customattribute.CustomAttributeRecordUC_FK = dt.Rows(0)("CustomAttributeRecordUC_FK") & ""
            customattribute.CustomAttributeFieldUC_FK = dt.Rows(0)("CustomAttributeFieldUC_FK") & ""
            customattribute.CustomAttributeFieldValue = dt.Rows(0)("CustomAttributeFieldValue") & ""
            customattribute.CustomAttributeFieldOrder = dt.Rows(0)("CustomAttributeFieldOrder") & ""
            customattribute.CustomAttributeDateTimeEntered = dt.Rows(0)("CustomAttributeDateTimeEntered") & ""
            customattribute.CustomAttributeWhoEnteredUserLogin_FK = dt.Rows(0)("CustomAttributeWhoEnteredUserLogin_FK") & ""
            customattribute.CustomAttributeDateTimeModified = dt.Rows(0)("CustomAttributeDateTimeModified") & ""
            customattribute.CustomAttributeWhoModifiedUserLogin_FK = dt.Rows(0)("CustomAttributeWhoModifiedUserLogin_FK") & ""

        End If

        Return customattribute

    End Function
    ''' <summary>
    ''' Returns the procedure's FormattedValue column from row 0. When no row matches, control falls
    ''' off the end and the function returns Nothing rather than "".
    ''' </summary>
    Public Function GetCustomAttributeFormattedValueForRecordByName(ByVal TableUC As Long, ByVal RecordUC As Long, ByVal fieldname As String) As String

        Dim ds As New DataSet
        Dim dt As DataTable


        SQL = "usp_GetCustomAttributeFormattedValueForRecordByName"
        InitializeCommand()
        AddParameter("@TableUC", SqlDbType.Int, 4, TableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, RecordUC)
        AddParameter("@FieldName", SqlDbType.VarChar, 50, fieldname)

        FillDataSet(ds, "usp_GetCustomAttributeFormattedValueForRecordByName")

        dt = ds.Tables("usp_GetCustomAttributeFormattedValueForRecordByName")
        If dt.Rows.Count > 0 Then

            Return dt.Rows(0)("FormattedValue") & ""

        End If


    End Function
    ''' <summary>
    ''' Deletes by unique code alone, without checking the table or record codes.
    ''' </summary>
    Public Function DeleteCustomAttribute(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteCustomAttribute"
        InitializeCommand()
        AddParameter("@CustomAttributeUC", SqlDbType.Int, 4, UniqueCode)
        ExecuteStoredProcedure()
        Return True

    End Function
    Public Function DeleteCustomAttributesOnRecord(ByVal tableuc As Long, ByVal Recorduc As Long) As Boolean

        ' Builds the delete text from the two Long values, which can only render as digits and a
        ' sign, and removes every attribute on that record.
        SQL = "DELETE FROM tblCustomAttributes WHERE [CustomAttributeTableUC_FK] = " & tableuc & " AND [CustomAttributeRecordUC_FK] = " & Recorduc
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True

    End Function
    ''' <summary>
    ''' Collects the numeric unique codes from the collection into a comma list and deletes the
    ''' record's rows whose codes are not in it. Items whose code is empty or non-numeric, such as
    ''' unsaved ones, add nothing. For codes "5", "" and "9" the list is "5,9", so only rows 5 and 9
    ''' survive.
    ''' </summary>
    Public Function DeleteCustomAttributesOnRecordNotInCollection(ByVal TableUC As Long, ByVal Recorduc As Long, ByVal CustomAttributecol As clsCustomAttributeCollection) As Boolean

        Dim customattribute As clsCustomAttribute
        Dim uclist As String

        For Each customattribute In CustomAttributecol
            If IsNumeric(customattribute.CustomAttributeUC) Then
                ' uclist starts as Nothing, which VB compares equal to "", so the first code gets
                ' no leading comma.
                uclist &= IIf(uclist = "", "", ",") & CLng(customattribute.CustomAttributeUC)
            End If
        Next

        ' With no numeric codes the NOT IN clause is dropped, because an empty list would be
        ' invalid SQL, and every attribute on the record is deleted.
        If uclist = "" Then
            SQL = "DELETE FROM tblCustomAttributes WHERE [CustomAttributeTableUC_FK] = " & TableUC & " AND [CustomAttributeRecordUC_FK] = " & Recorduc
        Else
            SQL = "DELETE FROM tblCustomAttributes WHERE [CustomAttributeTableUC_FK] = " & TableUC & " AND [CustomAttributeRecordUC_FK] = " & Recorduc & " AND [CustomAttributeUC] NOT IN (" & uclist & ")"
        End If
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True

    End Function
    ''' <summary>
    ''' The deletion runs before any save and uses only codes already held. Items removed from the
    ''' collection therefore disappear from the database, while new items are inserted afterwards.
    ''' </summary>
    Public Function SaveCustomAttributeCollection(ByVal tableuc As Long, ByVal Recorduc As Long, ByVal CustomAttributecol As clsCustomAttributeCollection) As Boolean

        Dim customattribute As clsCustomAttribute

        Call DeleteCustomAttributesOnRecordNotInCollection(tableuc, Recorduc, CustomAttributecol)

        For Each customattribute In CustomAttributecol
            ' Every item, flagged or not, is stamped with the given table and record codes, which
            ' SaveCustomAttribute needs for the field-order lookup.
            customattribute.CustomAttributeTableUC_FK = tableuc
            customattribute.CustomAttributeRecordUC_FK = Recorduc
            If customattribute.MarkToSave Then
                Call SaveCustomAttribute(customattribute)
                ' The flag is cleared only after a save returns. If a save throws, that item keeps
                ' its flag and later items are not visited.
                customattribute.MarkToSave = False
            End If
        Next

        Return True

    End Function
    ''' <summary>
    ''' Returns an empty collection when the record has no attributes; otherwise it holds one object
    ''' per row, in the order the procedure returns them.
    ''' </summary>
    Public Function GetCustomAttributeCollection(ByVal TableUC As Long, ByVal RecordUC As Long) As clsCustomAttributeCollection

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim customattributecol As New clsCustomAttributeCollection
        Dim intRow As Integer

        SQL = "usp_GetCustomAttributesOnRecord"
        InitializeCommand()

        AddParameter("@TableUC", SqlDbType.Int, 4, TableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, RecordUC)

        FillDataSet(ds, "usp_GetCustomAttributesOnRecord")

        dt = ds.Tables("usp_GetCustomAttributesOnRecord")
        If dt.Rows.Count > 0 Then
            For intRow = 0 To dt.Rows.Count - 1
                AddCustomAttributeRowToCollection(dt.Rows(intRow), customattributecol)
            Next
        End If

        Return customattributecol

    End Function
    ''' <summary>
    ''' Builds field/value pairs from the procedure's Field and FormattedValue columns, with NULLs
    ''' read as empty strings.
    ''' </summary>
    Public Function GetCustomAttributeFieldValueCollection(ByVal TableUC As Long, ByVal RecordUC As Long) As clsFieldValueCollection

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim fvalue As clsFieldValue
        Dim fvaluecol As New clsFieldValueCollection
        Dim intRow As Integer

        SQL = "usp_GetCustomAttributeFieldValuesOnRecord"
        InitializeCommand()

        AddParameter("@TableUC", SqlDbType.Int, 4, TableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, RecordUC)

        FillDataSet(ds, "usp_GetCustomAttributeFieldValuesOnRecord")

        dt = ds.Tables("usp_GetCustomAttributeFieldValuesOnRecord")
        If dt.Rows.Count > 0 Then
            For intRow = 0 To dt.Rows.Count - 1
                fvalue = New clsFieldValue
                fvalue.TheField = dt.Rows(intRow)("Field") & ""
                fvalue.TheValue = dt.Rows(intRow)("FormattedValue") & ""
                fvaluecol.Add(fvalue)
            Next
        End If

        Return fvaluecol

    End Function
    ''' <summary>
    ''' Copies each column into the object as a string, so numbers and dates come back as text and
    ''' NULLs become "". A missing column makes the DataRow indexer throw ArgumentException.
    ''' </summary>
    Private Function ConvertCustomAttributeDataRowToClass(ByVal row As DataRow) As clsCustomAttribute


        Dim customattribute As New clsCustomAttribute

        customattribute.CustomAttributeUC = row("CustomAttributeUC") & ""
        customattribute.CustomAttributeTableUC_FK = row("CustomAttributeTableUC_FK") & ""
        customattribute.CustomAttributeRecordUC_FK = row("CustomAttributeRecordUC_FK") & ""
        customattribute.CustomAttributeFieldUC_FK = row("CustomAttributeFieldUC_FK") & ""
        customattribute.CustomAttributeFieldValue = row("CustomAttributeFieldValue") & ""
        customattribute.CustomAttributeFieldOrder = row("CustomAttributeFieldOrder") & ""
        customattribute.CustomAttributeDateTimeEntered = row("CustomAttributeDateTimeEntered") & ""
        customattribute.CustomAttributeWhoEnteredUserLogin_FK = row("CustomAttributeWhoEnteredUserLogin_FK") & ""
        customattribute.CustomAttributeDateTimeModified = row("CustomAttributeDateTimeModified") & ""
        customattribute.CustomAttributeWhoModifiedUserLogin_FK = row("CustomAttributeWhoModifiedUserLogin_FK") & ""

        Return customattribute

    End Function
    ''' <summary>
    ''' Used by GetCustomAttributeCollection once per returned row.
    ''' </summary>
    Private Sub AddCustomAttributeRowToCollection(ByVal row As DataRow, ByVal coll As clsCustomAttributeCollection)

        Dim customattribute As clsCustomAttribute

        customattribute = ConvertCustomAttributeDataRowToClass(row)
        coll.Add(customattribute)

    End Sub

End Class
