Imports System.ComponentModel

Public Class SRUIComboBox

    ''' <summary>
    ''' Text as it stood on focus, compared on leaving to decide whether to recase.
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
        If ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList Then
            Me.Select()
        End If
        gotfocustext = Text
    End Sub

    Private Sub SRComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        BackColor = Color.White
        Dim formatted_value As String

        formatted_value = Trim(Text)
        ' Recase only when the text changed beyond case; trimming always applies.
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

    ''' <summary>
    ''' Binds dt, which must have columns named Display and Value. With keepselected the previous
    ''' Value is reselected, otherwise the selection is cleared. addblankrecord appends an empty row
    ''' to dt itself, so each such call adds another blank row to the caller's table.
    ''' </summary>
    Public Function FillComboboxWithDataTable(ByVal dt As DataTable, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        'Requires two columns when filled:  Display, Value

        Dim sel As String

        ' When keepselected is False, sel stays Nothing, which VB compares as equal to an empty
        ' string.
        If keepselected Then
            'Get the old selection so it can be reselected when the Datasource is reset.
            sel = GetComboSelectionValue()
        End If

        If addblankrecord Then
            'Add a blank row.
            dt.Rows.Add(dt.NewRow())
        End If

        'Reset the SelectedValue property to null because the SelectedIndex may > count-1
        'when the Datasource is reset, and this would throw an exception.

        SelectedValue = Nothing
        DataSource = dt
        ValueMember = "Value"
        DisplayMember = "Display"

        ' No kept value, or an empty one, leaves nothing selected.
        If sel = "" Then
            SelectedIndex = -1
        Else
            SetComboSelectionValue(sel)
        End If

    End Function

    ''' <summary>
    ''' Like FillComboboxWithDataTable, but binds a view of dt restricted by filter, a RowFilter
    ''' expression. A blank row added here shows only if it also passes the filter.
    ''' </summary>
    Public Function FillComboboxWithDataView(ByVal dt As DataTable, ByVal filter As String, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long

        Dim dv As DataView = New DataView
        Dim sel As String

        If keepselected Then
            'Get the old selection so it can be reselected when the Datasource is reset.
            sel = GetComboSelectionValue()
        End If

        If addblankrecord Then
            'Add a blank row.
            dt.Rows.Add(dt.NewRow())
        End If

        'Create a DataView and assign the filter.  
        dv = New DataView(dt)
        dv.RowFilter = filter

        'Reset the SelectedValue property to null because the SelectedIndex may > count-1
        'when the Datasource is reset, and this would throw an exception.

        SelectedValue = Nothing
        DataSource = dv
        ValueMember = "Value"
        DisplayMember = "Display"

        If sel = "" Then
            SelectedIndex = -1
        Else
            SetComboSelectionValue(sel)
        End If

    End Function

    ''' <summary>
    ''' Selects the first item whose columnname cell matches text, ignoring case, and returns its
    ''' index. With no match it returns -1 and clears Text. Text takes the matched cell, which need
    ''' not be the Display column.
    ''' </summary>
    Public Function SetComboSelection(ByVal columnname As String, ByVal text As String) As Long
        Dim i As Integer
        Dim selection As String
        Dim sel As Long = -1

        If Me.Items.Count > 0 Then
            For i = 0 To Me.Items.Count - 1
                ' & "" turns DBNull cells, such as those of an added blank row, into an empty
                ' string before comparing.
                If UCase(Items(i).DataRow(columnname) & "") = UCase(text) Then
                    selection = Items(i).DataRow(columnname) & ""
                    sel = i
                    Exit For
                End If
            Next
        End If

        Me.Text = selection
        Me.SelectedIndex = sel

        Return sel

    End Function

    ''' <summary>
    ''' Finds the first item by Value, ignoring case, shows its Display text and returns its index,
    ''' or -1 with Text cleared.
    ''' </summary>
    Public Function SetComboSelectionValue(ByVal value As String) As Long
        Dim i As Integer
        Dim selection As String
        Dim sel As Long = -1

        If Me.Items.Count > 0 Then
            For i = 0 To Me.Items.Count - 1
                ' Values are compared as text, so a numeric key must be passed as its string, e.g.
                ' 7 as "7".
                If UCase(Items(i).DataRow("Value") & "") = UCase(value) Then
                    selection = Items(i).DataRow("Display") & ""
                    sel = i
                    Exit For
                End If
            Next
        End If

        Me.Text = selection
        Me.SelectedIndex = sel

        Return sel

    End Function

    ''' <summary>
    ''' Finds the first item by Display, ignoring case; only SelectedIndex is set. Returns the index
    ''' or -1.
    ''' </summary>
    Public Function SetComboSelectionDisplay(ByVal Display As String) As Long
        Dim i As Integer
        Dim sel As Long = -1

        If Me.Items.Count > 0 Then
            For i = 0 To Me.Items.Count - 1
                If UCase(Items(i).DataRow("Display") & "") = UCase(Display) Then
                    sel = i
                    Exit For
                End If
            Next
        End If

        Me.SelectedIndex = sel

        Return sel

    End Function

    ''' <summary>
    ''' Empty string when nothing is selected; a DBNull Value also comes back empty.
    ''' </summary>
    Public Function GetComboSelectionValue() As String
        If Me.SelectedIndex = -1 Then
            Return ""
        Else
            Return Items(Me.SelectedIndex).DataRow("Value") & ""
        End If
    End Function

    ''' <summary>
    ''' Empty string when nothing is selected; a DBNull Display also comes back empty.
    ''' </summary>
    Public Function GetComboSelectionDisplay() As String
        If Me.SelectedIndex = -1 Then
            Return ""
        Else
            Return Items(Me.SelectedIndex).DataRow("Display") & ""
        End If
    End Function

End Class
