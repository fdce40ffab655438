' Tests the custom text and combo boxes by calling their protected Windows Forms event methods
' through reflection, as the framework would on focus changes and keystrokes. Raise drives focus
' events, and Accepts drives one key press and reads back whether the control refused it. Leave
' joins the two to act out typing a phone number and leaving the box. The combo tests place each
' combo on a Form before filling it, and all of them share the two-row Value/Display table from
' Table.
Imports System.Reflection
Imports Xunit
Imports SRCustomControls

Public Class SRCustomControlsTests
    ' Raises a control's own event (GotFocus, LostFocus) as Windows Forms does, through its On... method.
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String)
        ' The non-public instance lookup on Control finds the protected On... method. Invoking it
        ' on c runs any override in the custom control, then the attached handlers.
        GetType(Control).GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Types one key into c as the user would; True when the control let it through.
    Private Shared Function Accepts(ByVal c As Control, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
        ' A control that refuses the key sets Handled. OnKeyPress inserts nothing, so the tests
        ' add accepted characters themselves with AppendText.
        Return Not e.Handled
    End Function

    ' The user enters typed in the box and leaves it.
    Private Shared Function Leave(ByVal box As SRTextBoxPhoneNumber, ByVal typed As String) As String
        Raise(box, "GotFocus")
        box.Text = typed
        Raise(box, "LostFocus")
        Return box.Text
    End Function

    <Fact>
    Public Sub PhoneNumberIsFormattedByItsCountOfDigitsOnLeaving()
        Dim box As New SRTextBoxPhoneNumber
        ' Surrounding spaces are dropped: seven digits give 555-1234, ten give (555) 123-4567, and
        ' eleven starting with 1 get the 1 prefix.
        Assert.Equal("555-1234", Leave(box, " 5551234 "))
        Assert.Equal("(555) 123-4567", Leave(box, "5551234567"))
        Assert.Equal("1 (555) 123-4567", Leave(box, "15551234567"))
        ' Ten digits starting with 1 and other counts are kept as typed.
        Assert.Equal("1555123456", Leave(box, "1555123456"))
    End Sub

    <Fact>
    Public Sub PhoneNumberTypedWithOtherCharactersOrUnchangedIsKept()
        Dim box As New SRTextBoxPhoneNumber
        Assert.Equal("555.123.4567", Leave(box, "555.123.4567"))
        ' Loaded as bare digits and left without a change: not reformatted.
        box.Text = "5551234"
        Raise(box, "GotFocus")
        Raise(box, "LostFocus")
        Assert.Equal("5551234", box.Text)
    End Sub

    <Fact>
    Public Sub NumberBoxTakesOnlyDigitsAndBackspace()
        Dim box As New SRTextBoxNumber
        ' Only digits and backspace (ChrW(8)) pass. A period, a minus or a letter is refused.
        Assert.True(Accepts(box, "7"c))
        Assert.True(Accepts(box, ChrW(8)))
        Assert.False(Accepts(box, "."c))
        Assert.False(Accepts(box, "-"c))
        Assert.False(Accepts(box, "a"c))
    End Sub

    <Fact>
    Public Sub DecimalBoxTakesOnePeriodAndNoValueAboveItsMaximum()
        Dim box As New SRTextBoxDecimal With {.maxnum = 100}
        box.Text = ""
        box.AppendText("99")
        ' With maxnum 100, "99" followed by "9" would make 999, so the key is refused. "99"
        ' followed by "." and then "5" makes 99.5, which is allowed.
        Assert.False(Accepts(box, "9"c))
        Assert.True(Accepts(box, "."c))
        box.AppendText(".")
        Assert.True(Accepts(box, "5"c))
        Assert.False(Accepts(box, "."c))
        Assert.False(Accepts(box, "x"c))
        ' The period selected is typed over.
        box.Select(2, 1)
        ' Typing "." over the selected period at index 2 leaves one period, so it is accepted.
        Assert.True(Accepts(box, "."c))
    End Sub

    <Fact>
    Public Sub CurrencyBoxTakesTheDollarSignAndOnePeriodButNoMinus()
        Dim box As New SRTextBoxCurrency
        box.Text = ""
        Assert.True(Accepts(box, "$"c))
        box.AppendText("12")
        Assert.True(Accepts(box, "."c))
        box.AppendText(".")
        Assert.False(Accepts(box, "."c))
        Assert.False(Accepts(box, "-"c))
        Assert.True(Accepts(box, "5"c))
    End Sub

    <Fact>
    Public Sub NumberComboTakesDigitsUpToItsMaximumLength()
        Dim combo As New SRUIComboBoxNumber With {.maxlength = 3}
        combo.Text = "12"
        Assert.True(Accepts(combo, "3"c))
        Assert.False(Accepts(combo, "a"c))
        combo.Text = "123"
        Assert.False(Accepts(combo, "4"c))
        Assert.True(Accepts(combo, ChrW(8)))
        combo.TextBox.SelectAll()
        ' When the whole "123" is selected, the typed digit replaces it, so the length limit of 3
        ' is not passed.
        Assert.True(Accepts(combo, "4"c))
    End Sub

    <Fact>
    Public Sub DateBoxTakesADateAndClearsOnAnythingElse()
        Dim box As New SRTextBoxDate
        box.SetDate("3/15/2026")
        ' An unparsable string at 486 clears the box to its null date rather than keeping the old
        ' value.
        Assert.Equal(New Date(2026, 3, 15), box.Value.Date)
        box.SetDate("not a date")
        Assert.True(box.IsNullDate)
    End Sub

    Private Shared Function Table() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("Value", GetType(Integer))
        dt.Columns.Add("Display")
        dt.Rows.Add(3, "Buyer")
        dt.Rows.Add(7, "Seller")
        Return dt
    End Function

    <Fact>
    Public Sub UIComboSelectsByValueAndKeepsItAcrossARefill()
        Using f As New Form
            Dim combo As New SRUIComboBox
            f.Controls.Add(combo)
            combo.FillComboboxWithDataTable(Table())
            ' The result is the list index, so Seller in row 1 gives 1. An unknown value at 509
            ' gives -1 and clears the selection to "".
            Assert.Equal(1, combo.SetComboSelectionValue("7"))
            Assert.Equal("Seller", combo.GetComboSelectionDisplay())
            combo.FillComboboxWithDataTable(Table())
            Assert.Equal("7", combo.GetComboSelectionValue())
            Assert.Equal(-1, combo.SetComboSelectionValue("9"))
            Assert.Equal("", combo.GetComboSelectionValue())
        End Using
    End Sub

    <Fact>
    Public Sub MultiColumnComboSelectsByValueAndByAnotherColumn()
        Using f As New Form
            Dim combo As New SRMCCComboBox
            f.Controls.Add(combo)
            combo.FillMCComboboxWithDataTable(Table())
            ' Unlike SRUIComboBox, this combo returns the selected value (7), not the row index.
            ' An empty value gives -1.
            Assert.Equal(7, combo.SetMCComboSelectionValue("7"))
            Assert.Equal("Seller", combo.Text)
            combo.SetMCComboSelectionWhere("Display", "Buyer")
            Assert.Equal("3", combo.GetMCComboSelectionValue())
            Assert.Equal(-1, combo.SetMCComboSelectionValue(""))
        End Using
    End Sub

    <Fact>
    Public Sub MultiColumnComboWithABlankRecordSelectsByAnotherColumn()
        Using f As New Form
            Dim combo As New SRMCCComboBox
            f.Controls.Add(combo)
            combo.FillMCComboboxWithDataTable(Table(), True, True, True)
            ' With the blank record added by the fill flags, a match on Display still selects
            ' Seller's value, 7.
            combo.SetMCComboSelectionWhere("Display", "Seller")
            Assert.Equal("7", combo.GetMCComboSelectionValue())
        End Using
    End Sub
End Class
