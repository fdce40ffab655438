''' <summary>
''' Search rows on custom fields: one FieldValueSearchControl per chosen field, one below the
''' other, and an empty row at the end to choose the next field from. A row's remove button drops
''' it. GetCustomAttributeSearchInfoObject joins the rows' clauses into one search.
''' </summary>
Public Class FieldValueSearchContainerControl
    Inherits DataControl

    Private mTableUC As Long
    Private mRows As New System.Collections.Generic.List(Of FieldValueSearchControl)

    Public Sub SetupNewControl(ByVal tableuc As Long)
        mTableUC = tableuc
        For Each row As FieldValueSearchControl In mRows
            Me.Controls.Remove(row)
            row.Dispose()
        Next
        mRows.Clear()
        AddRow()
    End Sub

    Private Sub AddRow()
        Dim row As New FieldValueSearchControl
        row.Location = New System.Drawing.Point(0, mRows.Count * row.Height)
        row.SetupFieldList(mTableUC)
        AddHandler row.SetupForField, AddressOf Row_SetupForField
        AddHandler row.RemovedControl, AddressOf Row_RemovedControl
        mRows.Add(row)
        Me.Controls.Add(row)
    End Sub

    Private Sub PlaceRows()
        Dim i As Integer
        For i = 0 To mRows.Count - 1
            mRows(i).Top = i * mRows(i).Height
        Next
    End Sub

    ''' <summary>
    ''' The row is laid out for the chosen field's data type; choosing a field on the last row
    ''' adds a new empty row below it.
    ''' </summary>
    Private Sub Row_SetupForField(ByVal sender As Object, ByVal fielduc As Long)
        Dim row As FieldValueSearchControl = CType(sender, FieldValueSearchControl)
        Dim field As ZallaLix.clsCustomAttributeField = (New SRBusinessLogic.SRBLCustomAttributeField).GetCustomAttributeField(fielduc)
        row.loading = True
        row.SetupNewControl(CType(Val(field.CustomAttributeFieldDataTypeUC_FK), FenriLio.Enums.eCustomFieldDataTypes), CLng(Val(field.CustomAttributeFieldLookupListUC_FK)))
        row.customattribute = New ZallaLix.clsCustomAttribute
        row.customattribute.CustomAttributeFieldUC_FK = field.CustomAttributeFieldUC
        row.lblFieldName.Text = field.CustomAttributeFieldName
        row.loading = False
        If row Is mRows(mRows.Count - 1) Then AddRow()
    End Sub

    ''' <summary>
    ''' The last row stays, so one field can always be chosen.
    ''' </summary>
    Private Sub Row_RemovedControl(ByVal sender As Object)
        Dim row As FieldValueSearchControl = CType(sender, FieldValueSearchControl)
        If row Is mRows(mRows.Count - 1) Then Exit Sub
        mRows.Remove(row)
        Me.Controls.Remove(row)
        row.Dispose()
        PlaceRows()
    End Sub

    ''' <summary>
    ''' Each row joins tblCustomAttributes under its own alias, qual followed by the row number.
    ''' </summary>
    Public Function GetCustomAttributeSearchInfoObject(ByVal joinfield As String, ByVal qual As String) As FieldValueSearchControl.clsCustomAttributeSearchInfo
        Dim result As New FieldValueSearchControl.clsCustomAttributeSearchInfo
        Dim info As FieldValueSearchControl.clsCustomAttributeSearchInfo
        Dim i As Integer
        result.FieldClause = ""
        result.JoinClause = ""
        result.WhereClause = ""
        For i = 0 To mRows.Count - 1
            info = mRows(i).GetCustomFieldSearchInfo(joinfield, qual & i)
            If info.FieldClause <> "" Then result.FieldClause = result.FieldClause & IIf(result.FieldClause = "", "", ", ") & info.FieldClause
            If info.JoinClause <> "" Then result.JoinClause = result.JoinClause & IIf(result.JoinClause = "", "", " ") & info.JoinClause
            If info.WhereClause <> "" Then result.WhereClause = FenriLio.Functions.SQLFormat.AddToWhere(result.WhereClause, info.WhereClause)
        Next
        Return result
    End Function
End Class
