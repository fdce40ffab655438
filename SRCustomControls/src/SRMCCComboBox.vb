' Extends a Janus multi-column combo so that its background turns yellow on focus and white on
' leaving, with optional case formatting of edited text on leaving, and adds helpers to bind a
' DataTable with Display and Value columns and to select rows by value.
' FillMCComboboxWithDataTable reads the current Value through GetMCComboSelectionValue before
' rebinding and restores it through SetMCComboSelectionValue afterwards. The focus handlers share
' gotfocustext, so GotFocus must run before LostFocus compares against it.
Imports System.ComponentModel

Public Class SRMCCComboBox

    ''' <summary>
    ''' Text as it stood when focus arrived; LostFocus compares against it to tell whether the user
    ''' changed anything.
    ''' </summary>
    Dim gotfocustext As String
    Public Enum eLostFocusFormat
        eNone
        ePropercase
        eUcase
        eLcase
    End Enum
    Public fmt As eLostFocusFormat


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        fmt = eLostFocusFormat.eNone
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
    End Sub

    Private Sub SRComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        BackColor = Color.Yellow
        Me.Select()
        gotfocustext = Text
    End Sub

    Private Sub SRComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        BackColor = Color.White
        Dim formatted_value As String

        formatted_value = Trim(Text)
        ' Case is applied only when the text differs other than in case: with ePropercase, ""
        ' changed to "john smith" becomes "John Smith", but "smith" retyped as "SMITH " is only
        ' trimmed.
        If LCase(gotfocustext) <> LCase(formatted_value) Then

            Select Case fmt
                Case eLostFocusFormat.ePropercase
                    formatted_value = StrConv(formatted_value, VbStrConv.ProperCase)
                Case eLostFocusFormat.eUcase
                    formatted_value = UCase(formatted_value)
                Case eLostFocusFormat.eLcase
                    formatted_value = LCase(formatted_value)
            End Select

        End If

        If Text <> formatted_value Then
            Text = formatted_value
        End If

        Refresh()
    End Sub

    Public Function FillMCComboboxWithDataTable(ByVal dt As DataTable, Optional ByVal columnheaders As Boolean = True, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        'Requires two columns when filled:  Display, Value
        ' Hide the value column and any columns with caption that begins with the text "hidden"

        Dim numbervisible As Integer
        Dim sel As String

        ' When keepselected is False, sel stays Nothing, which VB treats as equal to "", so the
        ' final SetMCComboSelectionValue call clears the selection.
        If keepselected Then
            'Get the old selection so it can be reselected when the Datasource is reset.
            sel = GetMCComboSelectionValue()
        End If

        ' The blank row is added to the caller's own table, so it stays in dt after this call.
        If addblankrecord Then
            'Add a blank row.
            dt.Rows.Add(dt.NewRow())
        End If

        Me.DataSource = dt
        Me.DropDownList.RetrieveStructure()
        Me.DropDownList.DisplayMember = "Display"
        Me.DropDownList.ValueMember = "Value"
        Me.DropDownList.Columns("Value").Visible = False
        ' With more than two columns, columns whose caption starts with "hidden" in any case are
        ' hidden and the rest, Value included, are counted; Display is hidden once more than two
        ' are counted, e.g. Display, Value, Name, Phone counts 4.
        If dt.Columns.Count > 2 Then
            numbervisible = 0
            For i As Integer = 0 To dt.Columns.Count - 1
                If LCase(dt.Columns(i).Caption) Like "hidden*" Then
                    Me.DropDownList.Columns(i).Visible = False
                Else
                    numbervisible += 1
                End If
            Next
            If numbervisible > 2 Then
                Me.DropDownList.Columns("Display").Visible = False
            End If
        End If
        Me.DropDownList.AutoSizeColumns()

        If columnheaders Then
            Me.DropDownList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            Me.DropDownList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If

        SetMCComboSelectionValue(sel)

    End Function

    Public Sub SetMCComboSelectionWhere(ByVal column As String, ByVal value As String)
        Dim row As Integer
        Dim bValue As String

        For row = 0 To Me.DropDownList.RowCount - 1
            ' There is no Exit For, so the last matching row's Value wins; with no match bValue
            ' stays Nothing and the selection is cleared.
            If Not IsDBNull(Me.DropDownList.GetRow(row).Cells(column).Value) AndAlso Me.DropDownList.GetRow(row).Cells(column).Value = value Then
                bValue = If(IsDBNull(Me.DropDownList.GetRow(row).Cells("Value").Value), Nothing, Me.DropDownList.GetRow(row).Cells("Value").Value)
            End If
        Next

        If IsNumeric(bValue) Then
            Me.Value = CInt(bValue)
        Else
            Me.Value = bValue
        End If
    End Sub

    Public Function SetMCComboSelectionValue(ByVal value As String)
        ' Numeric text is converted to Integer before assignment and empty text clears Value; the
        ' result is -1 when nothing is selected, otherwise the selected Value.
        If IsNumeric(value) Then
            Me.Value = CInt(value)
        Else
            Me.Value = IIf(value = "", Nothing, value)
        End If

        If Me.Value Is Nothing Then
            Return -1
        Else
            Return (Me.Value)
        End If

    End Function

    Public Function GetMCComboSelectionValue() As String
        ' Appending "" turns a Nothing Value into an empty string.
        Return Value & ""
    End Function

End Class
