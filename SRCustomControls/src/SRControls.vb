' Defines a family of input controls that share one focus convention: while an editable control
' has focus its background turns yellow, and on losing focus it turns white again, has surrounding
' spaces trimmed and is redrawn. The numeric, decimal and currency boxes set a display format and
' null handling in their constructors, and filter keystrokes in KeyPress by marking rejected keys
' Handled and beeping. The date box offers SetDate to load a value from a string, and the plain
' text box can recase its text when focus leaves. The late-load combo classes let a caller show a
' single value/display pair before loading a full table.
Option Strict Off
Option Explicit On
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports System.ComponentModel

Public Class SRUIComboBoxNumber

    ''' <summary>
    ''' Maximum number of characters; 0 turns the length check off.
    ''' </summary>
    Public maxlength As Integer

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call	

    End Sub

    Private Sub SRUIComboBoxNumber_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)

        'check length
        If (((Len(Me.Text) - Len(Me.TextBox.SelectedText)) >= maxlength And Not maxlength = 0) Or (keyascii > 57 Or keyascii < 48)) And Not keyascii = 8 Then
            keyascii = 0
            Call Beep()
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub SRUIComboBoxNumber_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
        ' Read-only controls keep their colour; only editable ones get the focus highlight.
        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Private Sub SRUIComboBoxNumber_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White
            ' Text is assigned only when trimming changes it, so Text is not set and its change
            ' events are not raised needlessly.
            If Me.Text <> Trim(Me.Text) Then
                Me.Text = Trim(Me.Text)
            End If
            Me.Refresh()
        End If
    End Sub

End Class

Public Class SRTextBoxNumber

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Empty input is kept as DBNull rather than zero, and the value shows with thousands
        ' separators and no decimals, e.g. 1234567 as 1,234,567.
        Me.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAllowDBNull
        Me.FormatString = "#,##0"
        Me.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.DBNullValue
        'Add any initialization after the InitializeComponent() call	

    End Sub

    Private Sub SRTextBoxNumber_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        ' Only digits and backspace pass; a minus sign or period is refused, so negative or
        ' fractional numbers can't be typed.
        Select Case keyascii
            Case 48 To 57, 8
                'ok
            Case Else
                keyascii = 0
                Call Beep()
                eventArgs.Handled = True
        End Select

    End Sub

    Private Sub SRTextBoxNumber_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
            ' Selecting everything on focus lets the first keystroke replace the old value.
            Me.SelectAll()
        End If
    End Sub

    Private Sub SRTextBoxNumber_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White
            If Me.Text <> Trim(Me.Text) Then
                Me.Text = Trim(Me.Text)
            End If
            Me.Refresh()
        End If
    End Sub

End Class

Public Class SRTextBoxDecimal
    ''' <summary>
    ''' Upper bound checked while typing; 0 means no bound.
    ''' </summary>
    Public maxnum As Double

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAllowDBNull
        ' Two decimal places are shown, e.g. 1234.5 as 1,234.50.
        Me.FormatString = "#,##0.00"
        Me.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.DBNullValue
        'Add any initialization after the InitializeComponent() call	

    End Sub

    Private Sub SRTextBoxDecimal_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)

        ' Builds the text as it would be after the key (the part before the selection, the key,
        ' then the part after it) and refuses the key if Val of that exceeds maxnum, or if it is
        ' neither digit nor backspace. A period passes both tests as long as no period remains
        ' outside the selection. Example: with maxnum 100, text "12.5" and the caret after "1",
        ' typing 9 gives "192.5", which is over 100, so it is refused; a second period is refused
        ' because one is already present.
        If ((maxnum <> 0) And Val(Mid(Me.Text, 1, Me.SelectionStart) & (eventArgs.KeyChar) & Mid(Me.Text, Me.SelectionStart + Me.SelectionLength + 1, Len(Me.Text))) > maxnum Or _
           (keyascii > 57 Or keyascii < 48) And Not keyascii = 8) And (keyascii <> 46 Or InStr(Replace(Me.Text, Me.SelectedText, ""), ".")) Then

            keyascii = 0
            Call Beep()
            eventArgs.Handled = True
        End If


    End Sub

    Private Sub SRTextBoxDecimal_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
            Me.SelectAll()
        End If
    End Sub

    Private Sub SRTextBoxDecimal_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White
            If Me.Text <> Trim(Me.Text) Then
                Me.Text = Trim(Me.Text)
            End If
            Me.Refresh()
        End If
    End Sub

End Class

Public Class SRTextBoxCurrency

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Negative values use the format's second section, so -1500 shows as ($1,500); no decimal
        ' places are displayed.
        Me.EditMode = Janus.Windows.GridEX.NumericEditMode.AutoAllowDBNull
        Me.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.DBNullValue
        Me.FormatString = "$#,##0;($#,##0)"

        'Add any initialization after the InitializeComponent() call	

    End Sub

    Private Sub SRTextBoxNumberCurrency_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        'not a number, not a backspace, not a period
        'or ( number and period but not a period in text (except if there is a period selected))
        If (keyascii > 57 Or keyascii < 48) And Not keyascii = 8 And ((keyascii <> 46 And keyascii <> 36) Or (keyascii = 46 And InStr(Replace(Me.Text, Me.SelectedText, ""), "."))) Then
            keyascii = 0
            Call Beep()
            eventArgs.Handled = True
        End If


    End Sub

    Private Sub SRTextBoxCurrency_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
            Me.SelectAll()
        End If
    End Sub

    Private Sub SRTextBoxCurrency_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White
            If Me.Text <> Trim(Me.Text) Then
                Me.Text = Trim(Me.Text)
            End If
            Me.Refresh()
        End If
    End Sub

    Private Sub SRTextBoxCurrency_ValueChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.ValueChanged
        ' Zero and an empty box count as non-negative and show in black.
        If Not IsDBNull(Me.Value) AndAlso Me.Value < 0 Then

            Me.ForeColor = System.Drawing.Color.Red
        Else
            Me.ForeColor = System.Drawing.Color.Black
        End If
        Me.Refresh()
    End Sub

End Class

Public Class SRTextBoxDate

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Shows as a date-time picker that may be empty; the NullValue of Nothing is what SetDate
        ' writes back for text that isn't a date.
        Me.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DateTimePicker
        Me.IsNullDate = True
        Me.Nullable = True
        Me.NullValue = Nothing

        'Add any initialization after the InitializeComponent() call	

    End Sub

    Private Sub SRTextBoxDate_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Private Sub SRTextBoxDate_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus

        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White

            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Parses with IsDate and CDate under the current culture's rules; a string that doesn't parse
    ''' clears the box to NullValue instead of throwing.
    ''' </summary>
    Public Function SetDate(ByVal thedate As String)
        If IsDate(thedate) Then
            Me.BindableValue = CDate(thedate)
        Else
            Me.BindableValue = Me.NullValue
        End If
    End Function

End Class

Public Class SRButton

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call	

    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        ' ForeColor is set after the base paint, so any colour assigned elsewhere is replaced at
        ' the next repaint.
        Me.ForeColor = System.Drawing.Color.SteelBlue
    End Sub

End Class

Public Class SRButtonSave

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call	

    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        ' Every paint disables the button, so it stays disabled once drawn whatever callers set.
        Me.Enabled = False 'no longer used
    End Sub

End Class

Public Class SRTextBoxWinForm
    ''' <summary>
    ''' Casing applied to the text when focus leaves, chosen through fmt; eNone leaves the case as
    ''' typed.
    ''' </summary>
    Enum eLostFocusFormat
        eNone = 0
        ePropercase = 1
        eUcase = 2
        eLcase = 3
    End Enum

    Public fmt As eLostFocusFormat

    ''' <summary>
    ''' Text as it stood when focus arrived; LostFocus compares against it to see whether the user
    ''' changed anything.
    ''' </summary>
    Private gotfocustext As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.fmt = eLostFocusFormat.eNone
    End Sub

    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
    End Sub


    Private Sub SRTextBoxWinForm_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.Yellow
            Me.SelectAll()
            Me.gotfocustext = Me.Text
        End If
    End Sub

    Private Sub SRTextBoxWinForm_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        If Not Me.ReadOnly Then
            Me.BackColor = System.Drawing.Color.White 'white
            Dim postText As String = Trim(Me.Text)
            ' Casing is reapplied only if the text changed other than by case since focus arrived,
            ' so a user who only fixes capitals keeps them. With eUcase, "abc" edited to "ABc"
            ' compares equal ignoring case and stays "ABc", while "abd" becomes "ABD". With
            ' ePropercase, "  joHN smith" becomes "John Smith". Trimming happens in every case.
            If LCase(Me.gotfocustext) <> LCase(postText) Then
                Select Case Me.fmt
                    Case eLostFocusFormat.ePropercase
                        postText = StrConv(postText, VbStrConv.ProperCase)
                    Case eLostFocusFormat.eUcase
                        postText = UCase(postText)
                    Case eLostFocusFormat.eLcase
                        postText = LCase(postText)
                End Select
            End If
            If Me.Text <> postText Then Me.Text = postText

            Me.Refresh()
        End If
    End Sub
End Class

Public Class SRUIComboBoxLateLoad
    Inherits SRUIComboBox

    ''' <summary>
    ''' Set by LLoadDataTable; LLSetValueAndDisplay leaves it unchanged, so a caller can tell
    ''' whether a full table has been loaded or only a single row is showing.
    ''' </summary>
    Public LLoadedDT As Boolean
    Public Sub New()
        MyBase.New()

    End Sub
    ''' <summary>
    ''' Returns whatever the fill call returns and flags the list as loaded.
    ''' </summary>
    Public Function LLoadDataTable(ByVal dt As DataTable, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        Dim retlng As Long = Me.FillComboboxWithDataTable(dt, keepselected, addblankrecord)
        LLoadedDT = True
        Return retlng
    End Function
    ''' <summary>
    ''' Fills the list with one row whose Value and Display come from the arguments, then selects
    ''' it, so a saved value can be shown without the full table. The fill keeps the selection and
    ''' adds no blank record.
    ''' </summary>
    Public Sub LLSetValueAndDisplay(ByVal value As Long, ByVal display As String)
        Dim dt As New DataTable
        dt.Columns.Add("Value", Type.GetType("System.Int32"))
        dt.Columns.Add("Display")

        Dim dr As DataRow = dt.NewRow
        dr("Value") = value
        dr("Display") = display
        dt.Rows.Add(dr)

        Me.FillComboboxWithDataTable(dt, True, False)
        Me.SetComboSelectionValue(value)

    End Sub
End Class
Public Class SRMCComboBoxLateLoad
    Inherits SRMCCComboBox
    ''' <summary>
    ''' Same late-load flag as the single-column combo: only LLoadDataTable sets it.
    ''' </summary>
    Public LLoadedDT As Boolean
    Public Sub New()
        MyBase.New()

    End Sub
    Public Function LLoadDataTable(ByVal dt As DataTable, Optional ByVal columnheaders As Boolean = True, Optional ByVal keepselected As Boolean = True, Optional ByVal addblankrecord As Boolean = False) As Long
        Dim retlng As Long = Me.FillMCComboboxWithDataTable(dt, columnheaders, keepselected, addblankrecord)
        LLoadedDT = True
        Return retlng
    End Function
    ''' <summary>
    ''' Same one-row load as the single-column version, passing column headers on, keeping the
    ''' selection and adding no blank record.
    ''' </summary>
    Public Sub LLSetValueAndDisplay(ByVal value As Long, ByVal display As String)
        Dim dt As New DataTable
        dt.Columns.Add("Value", Type.GetType("System.Int32"))
        dt.Columns.Add("Display")

        Dim dr As DataRow = dt.NewRow
        dr("Value") = value
        dr("Display") = display
        dt.Rows.Add(dr)

        Me.FillMCComboboxWithDataTable(dt, True, True, False)
        Me.SetMCComboSelectionValue(value)

    End Sub
End Class
