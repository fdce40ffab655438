' Three thin business-layer wrappers cover custom attribute lookup lists, attribute field
' definitions and attribute values attached to records. Each wrapper forwards its calls to one
' data-layer object that it creates when constructed. List methods rename the first returned table
' and merge it into a typed dataset. The field wrapper also builds its own SELECT text, applying
' team filtering from global admin settings and the user's team list, and reuses that query to
' check that a field name is free. Most methods catch failures and rethrow a plain Exception.
Imports ZallaLix
Imports ZallaLix.Global

Public Class SRBLCustomAttributeFieldLookupList

    ''' <summary>
    ''' Built with each wrapper instance from two fixed text arguments; every method of this class
    ''' forwards to it, so the wrapper keeps no other state.
    ''' </summary>
    Private objCustomAttributeFieldLookupList As New ZallaLix.SYSATRACustomAttributeFieldLookupList("TalneVio LLC", "TalneVio")

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

    ''' <summary>
    ''' The catch hands callers a plain Exception carrying the original message and the original's
    ''' inner exception, so the caught exception's own type is not passed on; the same pattern
    ''' repeats through this file.
    ''' </summary>
    Public Function SaveCustomAttributeFieldLookupList(ByVal lookuplist As clsCustomAttributeFieldLookupList) As Boolean

        Try
            Return objCustomAttributeFieldLookupList.SaveCustomAttributeFieldLookupList(lookuplist)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeFieldLookupList(ByVal UniqueCode As Long) As clsCustomAttributeFieldLookupList

        Try
            Return objCustomAttributeFieldLookupList.GetCustomAttributeFieldLookupList(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteCustomAttributeFieldLookupList(ByVal UniqueCode As Long) As Boolean

        Try
            Return objCustomAttributeFieldLookupList.DeleteCustomAttributeFieldLookupList(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeFieldLookupListList() As TalneVioDataSet
        Try
            Dim ds As DataSet
            ds = objCustomAttributeFieldLookupList.GetCustomAttributeFieldLookupListList()

            ' Merge matches tables by name, so this rename decides which table of the typed
            ' dataset receives the rows. A result with no tables makes this index throw, which the
            ' catch rethrows.
            ds.Tables(0).TableName = "usp_GetCustomAttributeFieldLookupLists"

            Dim newds As New TalneVioDataSet
            newds.Merge(ds)
            Return newds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class

''' <summary>
''' Besides forwarding to the data layer, this wrapper composes the SQL used for per-user field
''' lists and for the name check.
''' </summary>
Public Class SRBLCustomAttributeField

    Private objCustomAttributeField As New ZallaLix.SYSATRACustomAttributeField("TalneVio LLC", "TalneVio")

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

    Public Function SaveCustomAttributeField(ByVal customattributefield As clsCustomAttributeField) As Boolean

        Try
            Return objCustomAttributeField.SaveCustomAttributeField(customattributefield)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeField(ByVal UniqueCode As Long) As clsCustomAttributeField

        Try
            Return objCustomAttributeField.GetCustomAttributeField(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeFieldByName(ByVal fieldname As String) As clsCustomAttributeField

        Try
            Return objCustomAttributeField.GetCustomAttributeFieldByName(fieldname)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteCustomAttributeField(ByVal UniqueCode As Long) As Boolean

        Try
            Return objCustomAttributeField.DeleteCustomAttributeField(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeFieldList() As TalneVioDataSet
        Try
            Dim ds As DataSet
            ds = objCustomAttributeField.GetCustomAttributeFieldList()

            ds.Tables(0).TableName = "usp_GetCustomAttributeFields"

            Dim newds As New TalneVioDataSet
            newds.Merge(ds)
            Return newds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Runs the builder's text as is; there is no catch here, so data errors reach the caller with
    ''' their original type.
    ''' </summary>
    Public Function GetCustomAttributeFieldsForUser(Optional ByVal Fields As String = "CAF.CustomAttributeFieldUC AS Value, CAF.CustomAttributeFieldName AS Display", Optional ByVal OrderBy As String = "CAF.CustomAttributeFieldName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As DataTable
        Dim sql As String = GetCustomAttributeFieldsForUserSQL(Fields, OrderBy, extrajoin, wherefilter)
        Return objCustomAttributeField.GetDataTable(sql)
    End Function

    ''' <summary>
    ''' Fields, OrderBy, extrajoin and wherefilter are pasted in verbatim and must already be valid
    ''' SQL. With defaults and team filtering off the result is "SELECT DISTINCT
    ''' CAF.CustomAttributeFieldUC AS Value, CAF.CustomAttributeFieldName AS Display FROM
    ''' tblCustomAttributeFields CAF  ORDER BY CAF.CustomAttributeFieldName".
    ''' </summary>
    Public Function GetCustomAttributeFieldsForUserSQL(Optional ByVal Fields As String = "CAF.CustomAttributeFieldUC AS Value, CAF.CustomAttributeFieldName AS Display", Optional ByVal OrderBy As String = "CAF.CustomAttributeFieldName", Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As String
        ' Comma-separated team codes read from shared state; they go straight into an IN list.
        Dim teamlist As String = FenriLio.PublicVariables.MyTeams
        Dim sql As String = "SELECT DISTINCT " & Fields & " FROM tblCustomAttributeFields CAF"
        ' Starts as Nothing, which VB treats as equal to an empty string, so the first condition
        ' added gets WHERE and later ones get AND.
        Dim extrasql As String
        ' Both admin flags must be true. The left join can give one row per linked team, which
        ' DISTINCT collapses. With an empty team list the join adds no condition, so every field
        ' stays visible; with teams "4,9" the text gains "WHERE CAFT.TeamUC_FK IN(4,9)", which
        ' also drops fields linked to no team.
        If FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) = True And FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) = True Then
            sql = sql + " LEFT JOIN tblCustomAttributeFieldRelatedTeam CAFT ON CAF.CustomAttributeFieldUC=CAFT.CustomAttributeFieldUC_FK"
            If teamlist <> "" Then
                extrasql = extrasql & IIf(extrasql = "", "WHERE", " AND") & " CAFT.TeamUC_FK IN(" & teamlist & ")"
            End If
        End If

        ' The extra join must sit after the team join and before the WHERE text.
        If extrajoin <> "" Then
            sql = sql & " " & extrajoin
        End If

        If wherefilter <> "" Then
            ' Parentheses keep any OR in the caller's filter from escaping the team condition
            ' ANDed before it.
            extrasql = extrasql & IIf(extrasql = "", "WHERE", " AND") & " (" & wherefilter & ")"
        End If

        sql = sql & " " & extrasql
        If OrderBy <> "" Then
            sql = sql & " ORDER BY " & OrderBy
        End If
        Return sql
    End Function

    ''' <summary>
    ''' Returns True when no other visible field has this name. No WHERE keyword is added here
    ''' because the builder adds it. For name "Price" and code 7 the filter is
    ''' "CustomAttributeFieldName='Price' AND CustomAttributeFieldUC&lt;&gt;7", so the field's own
    ''' row does not count against it.
    ''' </summary>
    Public Function ValidateCustomAttributeFieldName(ByVal customattributefield As clsCustomAttributeField) As Boolean
        Dim extrasql As String
        Try
            If customattributefield.CustomAttributeFieldName <> "" Then
                ' Apostrophes in the name are doubled before it is quoted.
                extrasql = extrasql & IIf(extrasql = "", "", " AND ") & "CustomAttributeFieldName='" & FenriLio.Functions.SQLFormat.Apostrophe(customattributefield.CustomAttributeFieldName) & "'"
            End If

            ' A zero code adds no exclusion, so any field with the name counts; if the name is
            ' empty too, the result is True only when no rows come back.
            If Val(customattributefield.CustomAttributeFieldUC) <> 0 Then
                extrasql = extrasql & IIf(extrasql = "", "", " AND ") & "CustomAttributeFieldUC<>" & customattributefield.CustomAttributeFieldUC
            End If

            ' This is the team-filtered user query, so a name used only by a field outside the
            ' user's teams is not found.
            Dim dt As DataTable = GetCustomAttributeFieldsForUser("*", "CAF.CustomAttributeFieldName", "", extrasql)
            If dt.Rows.Count = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function CustomAttributeFieldInUse(ByVal fielduc As Long) As Boolean
        Try
            Return objCustomAttributeField.CustomAttributeFieldInUse(fielduc)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function
End Class

''' <summary>
''' Each record is addressed by a table code and a record code, which the collection and by-name
''' methods pass through unchanged.
''' </summary>
Public Class SRBLCustomAttribute

    Private objCustomAttribute As New ZallaLix.SYSATRACustomAttribute("TalneVio LLC", "TalneVio")

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

    Public Function SaveCustomAttribute(ByVal customattribute As clsCustomAttribute) As Boolean

        Try
            Return objCustomAttribute.SaveCustomAttribute(customattribute)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttribute(ByVal UniqueCode As Long) As clsCustomAttribute

        Try
            Return objCustomAttribute.GetCustomAttribute(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteCustomAttribute(ByVal UniqueCode As Long) As Boolean

        Try
            Return objCustomAttribute.DeleteCustomAttribute(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeList() As TalneVioDataSet
        Try
            Dim ds As DataSet
            ds = objCustomAttribute.GetCustomAttributeList()

            ds.Tables(0).TableName = "usp_GetCustomAttributes"

            Dim newds As New TalneVioDataSet
            newds.Merge(ds)
            Return newds
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeCollection(ByVal TableUC As Long, ByVal RecordUC As Long) As clsCustomAttributeCollection

        Try

            Return objCustomAttribute.GetCustomAttributeCollection(TableUC, RecordUC)
        Catch ex As Exception

            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeFieldValueCollection(ByVal TableUC As Long, ByVal RecordUC As Long) As clsFieldValueCollection

        Try
            Return objCustomAttribute.GetCustomAttributeFieldValueCollection(TableUC, RecordUC)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SaveCustomAttributeCollection(ByVal TableUC As Long, ByVal RecordUC As Long, ByVal CustomAttributecol As clsCustomAttributeCollection) As Boolean

        Try

            Return objCustomAttribute.SaveCustomAttributeCollection(TableUC, RecordUC, CustomAttributecol)
        Catch ex As Exception

            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetCustomAttributeForRecordByName(ByVal TableUC As Long, ByVal RecordUC As Long, ByVal fieldname As String) As clsCustomAttribute

        Try

            Return objCustomAttribute.GetCustomAttributeForRecordByName(TableUC, RecordUC, fieldname)
        Catch ex As Exception

            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Returns the data layer's formatted text for one named attribute, rather than the attribute
    ''' object the method above returns.
    ''' </summary>
    Public Function GetCustomAttributeFormattedValueForRecordByName(ByVal TableUC As Long, ByVal RecordUC As Long, ByVal fieldname As String) As String

        Try

            Return objCustomAttribute.GetCustomAttributeFormattedValueForRecordByName(TableUC, RecordUC, fieldname)
        Catch ex As Exception

            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

End Class
