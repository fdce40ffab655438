' Highlights an editable phone-number box in yellow while focused and, on leaving, rewrites a
' newly typed run of plain digits into a dashed or bracketed phone layout. GotFocus saves the
' starting text so LostFocus can compare digit strings through GetOnlyDigits, and ReadOnly boxes
' are left alone.
Imports System.ComponentModel

Public Class SRTextBoxPhoneNumber

    Dim gotfocustext As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    Protected Overloads Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)  'Replaces the OnPaint event handler
        MyBase.OnPaint(pe)
    End Sub

    Private Sub SRTextBoxPhoneNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If Not Me.ReadOnly Then
            BackColor = Color.Yellow
            SelectAll()
            gotfocustext = Text
        End If
    End Sub

    'Convert phone to xxx-xxxx, (xxx) xxx-xxxx, or 1 (xxx) xxx-xxxx
    Private Sub SRTextBoxPhoneNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Not Me.ReadOnly Then
            BackColor = Color.White
            Dim new_phone As String
            Dim formatted_value As String

            formatted_value = Trim(Text)
            ' Reformatting needs both a change in the digits since focus arrived and trimmed text
            ' made only of digits, so "555-1234" typed with its dash, or text whose digits match
            ' the starting text, is only trimmed.
            If GetOnlyDigits(gotfocustext) <> GetOnlyDigits(formatted_value) _
            And GetOnlyDigits(formatted_value) = formatted_value Then
                ' 7 digits give "555-1234", 10 not starting with 1 give "(212) 555-1234", and 11
                ' starting with 1 give "1 (212) 555-1234"; any other length, or 10 digits starting
                ' with 1, stays as typed.
                If Len(formatted_value) = 7 Then
                    new_phone = Mid(formatted_value, 1, 3) & "-" & Mid(formatted_value, 4, 4)
                    formatted_value = new_phone
                ElseIf Len(formatted_value) = 10 And Mid(formatted_value, 1, 1) <> "1" Then
                    new_phone = "(" & Mid(formatted_value, 1, 3) & ") " _
                    & Mid(formatted_value, 4, 3) & "-" & Mid(formatted_value, 7, 4)
                    formatted_value = new_phone
                ElseIf Len(formatted_value) = 11 And Mid(formatted_value, 1, 1) = "1" Then
                    new_phone = "1 (" & Mid(formatted_value, 2, 3) & ") " _
                    & Mid(formatted_value, 5, 3) & "-" & Mid(formatted_value, 8, 4)
                    formatted_value = new_phone
                End If
            End If

            If Text <> formatted_value Then
                Text = formatted_value
            End If

            Refresh()
        End If
    End Sub

    'Only returns digits.  Called by SRTextBoxPhoneNumber_LostFocus
    Private Function GetOnlyDigits(ByVal str As String) As String
        Dim ch As String
        Dim result As String

        str = Trim(str)
        ' Keeps each character that IsNumeric accepts on its own, so "555-1234" gives "5551234".
        For i As Integer = 1 To Len(str)
            ch = Mid(str, i, 1)
            If IsNumeric(ch) Then result = result & ch
        Next

        Return result
    End Function
End Class
