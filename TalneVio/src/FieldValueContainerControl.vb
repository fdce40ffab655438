''' <summary>
''' The custom fields of one record. SetupNewControl lists the fields set up for the record's
''' table (tblCustomAttributeFieldsAndTablesAndCategories), those with no classification and those
''' of the record's classifications, in their order, one row each drawn by FieldValueSearchControl
''' for the field's data type (its first box only: one value, not a range), filled from the
''' record's custom attribute collection. FillCustomAttributeCollectionObject writes the rows
''' back into that collection, marking changed and new values to be saved.
''' </summary>
Public Class FieldValueContainerControl
    Inherits DataControl

    Public Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)

    Friend WithEvents pnlFields As System.Windows.Forms.Panel

    Private mTableUC As FenriLio.Enums.eTables
    Private mRecordUC As Long
    Private mCollection As ZallaLix.clsCustomAttributeCollection
    Private mLoading As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.pnlFields = New System.Windows.Forms.Panel
        Me.pnlFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFields.AutoScroll = True
        Me.Controls.Add(Me.pnlFields)
    End Sub

    Public Sub SetupNewControl(ByVal tableuc As FenriLio.Enums.eTables, ByVal recorduc As Long, ByVal classifications As String(), ByVal customattributecol As ZallaLix.clsCustomAttributeCollection)
        mTableUC = tableuc
        mRecordUC = recorduc
        mCollection = customattributecol
        If mCollection Is Nothing Then mCollection = New ZallaLix.clsCustomAttributeCollection
        LoadFields(classifications)
    End Sub

    ''' <summary>
    ''' Keeps what was typed, then lists the fields of the new classifications.
    ''' </summary>
    Public Sub ChangeClassification(ByVal classifications As String())
        FillCustomAttributeCollectionObject(Nothing)
        LoadFields(classifications)
    End Sub

    Private Sub LoadFields(ByVal classifications As String())
        Dim where As String = "CAT.CustomAttributeFieldClassificationUC_FK IS NULL"
        Dim c As String
        Dim n As Integer
        Dim dt As DataTable
        Dim top As Integer = 4
        Dim row As FieldValueSearchControl
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        mLoading = True
        pnlFields.Controls.Clear()
        If Not classifications Is Nothing Then
            For n = 0 To UBound(classifications)
                If Trim(classifications(n)) <> "" Then where = where & " OR CAT.CustomAttributeFieldClassificationUC_FK=@Class" & n
            Next
        End If
        D.SQL = "SELECT CAF.CustomAttributeFieldUC, CAF.CustomAttributeFieldName, CAF.CustomAttributeFieldDataTypeUC_FK, CAF.CustomAttributeFieldLookupListUC_FK, MIN(CAT.CustomAttributeFieldOrder) AS FieldOrder " & _
            "FROM tblCustomAttributeFieldsAndTablesAndCategories CAT INNER JOIN tblCustomAttributeFields CAF ON CAF.CustomAttributeFieldUC = CAT.CustomAttributeFieldUC_FK " & _
            "WHERE CAT.CustomAttributeFieldTableUC_FK=@TableUC AND (" & where & ") " & _
            "GROUP BY CAF.CustomAttributeFieldUC, CAF.CustomAttributeFieldName, CAF.CustomAttributeFieldDataTypeUC_FK, CAF.CustomAttributeFieldLookupListUC_FK ORDER BY MIN(CAT.CustomAttributeFieldOrder)"
        D.InitializeCommand()
        D.AddParameter("@TableUC", SqlDbType.Int, 4, CInt(mTableUC))
        If Not classifications Is Nothing Then
            For n = 0 To UBound(classifications)
                c = Trim(classifications(n))
                If c <> "" Then D.AddParameter("@Class" & n, SqlDbType.VarChar, 255, c)
            Next
        End If
        dt = D.GetDataTable
        For Each r As DataRow In dt.Rows
            row = New FieldValueSearchControl
            pnlFields.Controls.Add(row)
            row.loading = True
            row.SetupNewControl(CType(Val(r("CustomAttributeFieldDataTypeUC_FK") & ""), FenriLio.Enums.eCustomFieldDataTypes), CLng(Val(r("CustomAttributeFieldLookupListUC_FK") & "")))
            row.customattribute = New ZallaLix.clsCustomAttribute
            row.lblFieldName.Text = r("CustomAttributeFieldName") & ""
            row.Tag = r("CustomAttributeFieldUC") & ""
            row.Name = "CAF" & r("CustomAttributeFieldUC")
            row.Location = New System.Drawing.Point(0, top)
            row.Enabled = AllowEdit
            row.cmdRemove.Visible = False
            row.cmdFieldList.Visible = False
            ' Boolean keeps its three choices, percent its box and "%"; the range's "To" and second box go.
            For n = IIf(row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eBoolean, 3, IIf(row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.ePercent, 2, 1)) To row.Controls.Count
                If Not row.Controls("field" & n) Is Nothing Then row.Controls("field" & n).Visible = False
            Next
            ' An editable lookup also takes a typed value; an uneditable one only its list's values.
            If TypeOf row.Controls("field0") Is SRCustomControls.SRUIComboBox Then CType(row.Controls("field0"), SRCustomControls.SRUIComboBox).ComboStyle = IIf(row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eLookupEditable, Janus.Windows.EditControls.ComboStyle.Combo, Janus.Windows.EditControls.ComboStyle.DropDownList)
            Dim item As ZallaLix.clsCustomAttribute = FindItem(row.Tag)
            ShowValue(row, If(item Is Nothing, "", item.CustomAttributeFieldValue & ""))
            row.loading = False
            AddHandler row.ChangedItems, AddressOf Field_Changed
            top += row.Height
        Next
        mLoading = False
    End Sub

    ' A Boolean is kept as True, False or NA (as the search and the import take it), a number as the
    ' number, a date and any other value as its text.
    Private Shared ReadOnly BOOLEANS As String() = {"True", "False", "NA"}

    Private Sub ShowValue(ByVal row As FieldValueSearchControl, ByVal value As String)
        Dim box As System.Windows.Forms.Control = row.Controls("field0")
        If row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eBoolean Then
            For i As Integer = 0 To 2
                CType(row.Controls("field" & i), SRCustomControls.SRRadioButton).Checked = (value = BOOLEANS(i))
            Next
        ElseIf TypeOf box Is Janus.Windows.GridEX.EditControls.NumericEditBox Then
            CType(box, Janus.Windows.GridEX.EditControls.NumericEditBox).Value = value
        ElseIf TypeOf box Is SRCustomControls.SRTextBoxDate Then
            CType(box, SRCustomControls.SRTextBoxDate).SetDate(value)
        ElseIf Not box Is Nothing Then
            ' a lookup shows no list value but the one kept (its list selects the first as it is bound)
            If TypeOf box Is SRCustomControls.SRUIComboBox Then CType(box, SRCustomControls.SRUIComboBox).SelectedIndex = -1
            box.Text = value
        End If
    End Sub

    Private Function ValueOf(ByVal row As FieldValueSearchControl) As String
        Dim box As System.Windows.Forms.Control = row.Controls("field0")
        If row.fielddatatype = FenriLio.Enums.eCustomFieldDataTypes.eBoolean Then
            For i As Integer = 0 To 2
                If CType(row.Controls("field" & i), SRCustomControls.SRRadioButton).Checked Then Return BOOLEANS(i)
            Next
            Return ""
        ElseIf TypeOf box Is Janus.Windows.GridEX.EditControls.NumericEditBox Then
            Dim v As Object = CType(box, Janus.Windows.GridEX.EditControls.NumericEditBox).Value
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return CStr(v)
        ElseIf Not box Is Nothing Then
            Return box.Text
        End If
        Return ""
    End Function

    Private Function FindItem(ByVal fielduc As String) As ZallaLix.clsCustomAttribute
        Dim i As Integer
        For i = 0 To mCollection.Count - 1
            If Val(mCollection(i).CustomAttributeFieldUC_FK) = Val(fielduc) Then Return mCollection(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' customattributecol is the collection to fill; Nothing fills the record's own collection
    ''' given to SetupNewControl.
    ''' </summary>
    Public Sub FillCustomAttributeCollectionObject(ByVal customattributecol As ZallaLix.clsCustomAttributeCollection)
        If Not customattributecol Is Nothing Then mCollection = customattributecol
        If mCollection Is Nothing Then Exit Sub
        For Each row As FieldValueSearchControl In pnlFields.Controls
            Dim value As String = ValueOf(row)
            Dim item As ZallaLix.clsCustomAttribute = FindItem(row.Tag)
            If item Is Nothing Then
                If value <> "" Then
                    item = New ZallaLix.clsCustomAttribute
                    item.CustomAttributeTableUC_FK = CInt(mTableUC)
                    item.CustomAttributeRecordUC_FK = mRecordUC
                    item.CustomAttributeFieldUC_FK = row.Tag
                    item.CustomAttributeFieldValue = value
                    item.MarkToSave = True
                    mCollection.Add(item)
                End If
            ElseIf item.CustomAttributeFieldValue & "" <> value Then
                item.CustomAttributeFieldValue = value
                item.MarkToSave = True
            End If
        Next
    End Sub

    Private Sub Field_Changed(ByVal sender As Object)
        If Not mLoading Then RaiseEvent ChangedItems(Me, System.EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnAllowEditChanged()
        For Each row As System.Windows.Forms.Control In pnlFields.Controls
            row.Enabled = AllowEdit
        Next
    End Sub
End Class
