''' <summary>
''' The custom fields of one record. SetupNewControl lists the fields set up for the record's
''' table (tblCustomAttributeFieldsAndTablesAndCategories), those with no classification and those
''' of the record's classifications, in their order, one label and box each, filled from the
''' record's custom attribute collection. FillCustomAttributeCollectionObject writes the boxes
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
        Dim lbl As System.Windows.Forms.Label
        Dim txt As System.Windows.Forms.TextBox
        Dim D As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        mLoading = True
        pnlFields.Controls.Clear()
        If Not classifications Is Nothing Then
            For n = 0 To UBound(classifications)
                If Trim(classifications(n)) <> "" Then where = where & " OR CAT.CustomAttributeFieldClassificationUC_FK=@Class" & n
            Next
        End If
        D.SQL = "SELECT CAF.CustomAttributeFieldUC, CAF.CustomAttributeFieldName, MIN(CAT.CustomAttributeFieldOrder) AS FieldOrder " & _
            "FROM tblCustomAttributeFieldsAndTablesAndCategories CAT INNER JOIN tblCustomAttributeFields CAF ON CAF.CustomAttributeFieldUC = CAT.CustomAttributeFieldUC_FK " & _
            "WHERE CAT.CustomAttributeFieldTableUC_FK=@TableUC AND (" & where & ") " & _
            "GROUP BY CAF.CustomAttributeFieldUC, CAF.CustomAttributeFieldName ORDER BY MIN(CAT.CustomAttributeFieldOrder)"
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
            lbl = New System.Windows.Forms.Label
            lbl.Text = r("CustomAttributeFieldName") & ""
            lbl.Location = New System.Drawing.Point(4, top + 3)
            lbl.Size = New System.Drawing.Size(140, 18)
            txt = New System.Windows.Forms.TextBox
            txt.Name = "CAF" & r("CustomAttributeFieldUC")
            txt.Tag = r("CustomAttributeFieldUC") & ""
            txt.Location = New System.Drawing.Point(148, top)
            txt.Width = 220
            txt.ReadOnly = Not AllowEdit
            Dim item As ZallaLix.clsCustomAttribute = FindItem(txt.Tag)
            If Not item Is Nothing Then txt.Text = item.CustomAttributeFieldValue & ""
            AddHandler txt.TextChanged, AddressOf Field_TextChanged
            pnlFields.Controls.Add(lbl)
            pnlFields.Controls.Add(txt)
            top += 24
        Next
        mLoading = False
    End Sub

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
        For Each ctl As System.Windows.Forms.Control In pnlFields.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                Dim item As ZallaLix.clsCustomAttribute = FindItem(ctl.Tag)
                If item Is Nothing Then
                    If ctl.Text <> "" Then
                        item = New ZallaLix.clsCustomAttribute
                        item.CustomAttributeTableUC_FK = CInt(mTableUC)
                        item.CustomAttributeRecordUC_FK = mRecordUC
                        item.CustomAttributeFieldUC_FK = ctl.Tag
                        item.CustomAttributeFieldValue = ctl.Text
                        item.MarkToSave = True
                        mCollection.Add(item)
                    End If
                ElseIf item.CustomAttributeFieldValue & "" <> ctl.Text Then
                    item.CustomAttributeFieldValue = ctl.Text
                    item.MarkToSave = True
                End If
            End If
        Next
    End Sub

    Private Sub Field_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not mLoading Then RaiseEvent ChangedItems(Me, e)
    End Sub

    Protected Overrides Sub OnAllowEditChanged()
        For Each ctl As System.Windows.Forms.Control In pnlFields.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then CType(ctl, System.Windows.Forms.TextBox).ReadOnly = Not AllowEdit
        Next
    End Sub
End Class
