' Highlights an editable text box in yellow while it has focus and, when focus leaves, trims the
' text and applies the case style in fmt if the text changed other than in case. GotFocus stores
' the starting text in gotfocustext for LostFocus to compare against, and a ReadOnly box skips
' both handlers, keeping its colour and text.
Imports System.ComponentModel

Public Class SRTextBox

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

    Private Sub SRTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If Not Me.ReadOnly Then
            BackColor = Color.Yellow
            SelectAll()
            gotfocustext = Text
        End If
    End Sub


    Private Sub SRTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Not Me.ReadOnly Then
            BackColor = Color.White
            Dim formatted_value As String

            formatted_value = Trim(Text)
            ' A change of case alone, such as "ann" to "Ann", skips formatting, but the trimmed
            ' text is still written back below.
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
        End If
    End Sub

End Class
