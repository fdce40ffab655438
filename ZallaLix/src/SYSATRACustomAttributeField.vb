' Reads, saves and deletes custom attribute field definitions through stored procedures on the
' shared SYSATRABase command, and checks whether any stored attribute still refers to a field.
' Every method keeps one order: assign the base SQL text, call InitializeCommand, add parameters,
' then fill a DataSet or DataTable or execute the procedure, so calls on one instance run one
' after another over the same command state. SaveCustomAttributeField chooses between the private
' add and update paths from the object's key. The two Get methods turn the first returned row into
' a clsCustomAttributeField whose properties are all set as strings.
Imports FenriLio
Imports ZallaLix.Global.Constants
Imports ZallaLix.Global.Enums
Imports ZallaLix.Global.Structures

Public Class SYSATRACustomAttributeField
    Inherits SYSATRABase

    ''' <summary>
    ''' Codes run from 1 to 10 with no zero member, so a default (0) value of this enum matches none
    ''' of the named members; the methods in this class do not read it.
    ''' </summary>
    Public Enum eCustomFieldDataTypes
        eText = 1
        eDecimal = 2
        eInteger = 3
        eCurrency = 4
        ePercent = 5
        eBoolean = 6
        eLookupEditable = 7
        eLookupUneditable = 8
        eDate = 9
        eHyperlink = 10
    End Enum

    Public Sub New(ByVal Company As String, ByVal Application As String)

        MyBase.New(Company, Application)

    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the whole procedure result in a DataSet whose table is named after the procedure,
    ''' the same name the Get methods below use to pick their table out.
    ''' </summary>
    Public Function GetCustomAttributeFieldList() As DataSet

        Dim ds As New DataSet

        SQL = "usp_GetCustomAttributeFields"

        InitializeCommand()

        FillDataSet(ds, "usp_GetCustomAttributeFields")

        Return ds

    End Function

    Public Function SaveCustomAttributeField(ByVal customattributefield As clsCustomAttributeField) As Boolean

        ' Val reads leading digits and gives 0 for an empty or non-numeric key, so "", "0" and
        ' "abc" all take the add path while "17" takes the update path for row 17.
        If Val(customattributefield.CustomAttributeFieldUC) = 0 Then
            ' The new code is written onto the passed object before the insert so the add
            ' parameter carries it; CStr turns a returned 42 into "42".
            customattributefield.CustomAttributeFieldUC = CStr(GetNextUniqueCode("tblCustomAttributeFields", "CustomAttributeFieldUC", "", 0, False))
            Return AddCustomAttributeField(customattributefield)
        Else
            Return UpdateCustomAttributeField(customattributefield)
        End If

    End Function

    ''' <summary>
    ''' Sends all five properties, including who entered the row, and returns True whenever
    ''' ExecuteStoredProcedure comes back without throwing.
    ''' </summary>
    Private Function AddCustomAttributeField(ByVal customattributefield As clsCustomAttributeField) As Boolean

        SQL = "usp_AddCustomAttributeField"

        InitializeCommand()

        ' Each integer key goes through SqlFormatNumberValue with True and -1; the two strings go
        ' through SqlFormatCharValue with sizes 50 and 100, matching their declared VarChar
        ' lengths.
        AddParameter("@CustomAttributeFieldUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldUC, True, -1))
        AddParameter("@CustomAttributeFieldName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(customattributefield.CustomAttributeFieldName))
        AddParameter("@CustomAttributeFieldDataTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldDataTypeUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldLookupListUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldLookupListUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldWhoEntered", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(customattributefield.CustomAttributeFieldWhoEntered))

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Sends the same key, name, data type and lookup list values as the add path but no
    ''' who-entered value, so an update made here never changes that column.
    ''' </summary>
    Private Function UpdateCustomAttributeField(ByVal customattributefield As clsCustomAttributeField) As Boolean

        SQL = "usp_UpdateCustomAttributeField"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldUC", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldUC, True, -1))
        AddParameter("@CustomAttributeFieldName", SqlDbType.VarChar, 50, GlobalFunctions.SqlFormatCharValue(customattributefield.CustomAttributeFieldName))
        AddParameter("@CustomAttributeFieldDataTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldDataTypeUC_FK, True, -1))
        AddParameter("@CustomAttributeFieldLookupListUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(customattributefield.CustomAttributeFieldLookupListUC_FK, True, -1))

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Looks up one field by key; when no row comes back the result is a new
    ''' clsCustomAttributeField with its properties left as created, not Nothing, so a miss is not
    ''' signalled by a null reference.
    ''' </summary>
    Public Function GetCustomAttributeField(ByVal UniqueCode As Long) As clsCustomAttributeField

        Dim ds As New DataSet

        SQL = "usp_GetCustomAttributeField"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetCustomAttributeField")

        Dim dt As DataTable
        Dim customattributefield As New clsCustomAttributeField

        dt = ds.Tables("usp_GetCustomAttributeField")
        If dt.Rows.Count > 0 Then
            ' Only the first row is read; appending "" turns a database null into an empty string
            ' before CStr, so a null lookup list key becomes "".
            customattributefield.CustomAttributeFieldUC = CStr(dt.Rows(0).Item("CustomAttributeFieldUC") & "")
            customattributefield.CustomAttributeFieldName = CStr(dt.Rows(0).Item("CustomAttributeFieldName") & "")
            customattributefield.CustomAttributeFieldDataTypeUC_FK = CStr(dt.Rows(0).Item("CustomAttributeFieldDataTypeUC_FK") & "")
            customattributefield.CustomAttributeFieldLookupListUC_FK = CStr(dt.Rows(0).Item("CustomAttributeFieldLookupListUC_FK") & "")
            customattributefield.CustomAttributeFieldWhoEntered = CStr(dt.Rows(0).Item("CustomAttributeFieldWhoEntered") & "")
        End If

        Return customattributefield

    End Function

    ''' <summary>
    ''' Maps the first row exactly as GetCustomAttributeField does, but matches by name and also
    ''' passes the current team settings and the team string to the procedure.
    ''' </summary>
    Public Function GetCustomAttributeFieldByName(ByVal fieldname As String) As clsCustomAttributeField

        Dim ds As New DataSet

        SQL = "usp_GetCustomAttributeFieldByName"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldName", SqlDbType.VarChar, 50, fieldname)
        ' The bit is the And of the two parsed settings: EnableTeams true with FilterByTeams false
        ' gives CStr(False) = "False", so True is sent only when both are true.
        AddParameter("@TeamsEnabledAndStrictFilter", SqlDbType.Bit, 2, _
            GlobalFunctions.SqlFormatBooleanValue( _
               CStr(FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) _
                And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams)), False))
        ' The shared MyTeams value is sent as a VarChar of up to 4000 characters.
        AddParameter("@TeamString", SqlDbType.VarChar, 4000, GlobalFunctions.SqlFormatCharValue(FenriLio.PublicVariables.MyTeams))

        FillDataSet(ds, "usp_GetCustomAttributeFieldByName")

        Dim dt As DataTable
        Dim customattributefield As New clsCustomAttributeField

        dt = ds.Tables("usp_GetCustomAttributeFieldByName")
        If dt.Rows.Count > 0 Then
            customattributefield.CustomAttributeFieldUC = CStr(dt.Rows(0).Item("CustomAttributeFieldUC") & "")
            customattributefield.CustomAttributeFieldName = CStr(dt.Rows(0).Item("CustomAttributeFieldName") & "")
            customattributefield.CustomAttributeFieldDataTypeUC_FK = CStr(dt.Rows(0).Item("CustomAttributeFieldDataTypeUC_FK") & "")
            customattributefield.CustomAttributeFieldLookupListUC_FK = CStr(dt.Rows(0).Item("CustomAttributeFieldLookupListUC_FK") & "")
            customattributefield.CustomAttributeFieldWhoEntered = CStr(dt.Rows(0).Item("CustomAttributeFieldWhoEntered") & "")
        End If

        Return customattributefield

    End Function

    ''' <summary>
    ''' Runs the delete procedure directly without calling CustomAttributeFieldInUse, and returns
    ''' True whenever execution does not throw.
    ''' </summary>
    Public Function DeleteCustomAttributeField(ByVal UniqueCode As Long) As Boolean

        SQL = "usp_DeleteCustomAttributeField"

        InitializeCommand()

        AddParameter("@CustomAttributeFieldUC", SqlDbType.Int, 4, UniqueCode)

        ExecuteStoredProcedure()

        Return True

    End Function

    ''' <summary>
    ''' Counts referencing rows in tblCustomAttributes: the Long key is appended as digits, so
    ''' fielduc 5 gives WHERE CustomAttributeFieldUC_FK=5, and one or more returned rows means True.
    ''' </summary>
    Public Function CustomAttributeFieldInUse(ByVal fielduc As Long) As Boolean

        Dim dt As New DataTable
        SQL = "SELECT * FROM tblCustomAttributes WHERE CustomAttributeFieldUC_FK=" & CStr(fielduc)
        InitializeCommand()
        FillDataTable(dt)
        If dt.Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
