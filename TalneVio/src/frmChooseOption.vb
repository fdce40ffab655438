' Shows a modal list of radio buttons built from the caller's array of names, and returns the
' zero-based index of the one picked, or -1. OpenForChoice stores its arguments in fields and
' calls SetUpOptions, which places one button per choice by moving AvailLocation down. ShowDialog
' then blocks until OK or Cancel sets the shared ReturnValue. Each button's Tag holds its index as
' text, and GetReturnValue turns that back into the result.
Imports System.ComponentModel
Imports TalneVio.[Global].Functions

Partial Public Class frmChooseOption

#Region " Controls, Constants, Variables "

    Dim NumberOfChoices As Integer
    Dim ChoiceNamesArr() As String
    Dim DefaultOptionIndex As Integer
    Const BUFFER As Integer = 2
    Const YSTART As Integer = 24
    Const XSTART As Integer = 16
    ''' <summary>
    ''' Layout cursor: each new button is placed at this point, then Y moves down by the button
    ''' height plus BUFFER.
    ''' </summary>
    Public AvailLocation As Point 'records current location for next radio button
    Dim OptionCollection As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Shared, so one value serves every instance. OpenForChoice reads it after the dialog has
    ''' closed.
    ''' </summary>
    Public Shared ReturnValue As Integer
    Dim showCancel As Boolean
    Dim mode As String

#End Region

#Region " Functions "

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ReturnValue = GetReturnValue()
        Me.Close()
    End Sub

    ''' <summary>
    ''' pNumberOfChoices must not exceed the length of pChoiceNamesArr, or reading the names will go
    ''' out of range.
    ''' </summary>
    Public Function OpenForChoice(ByVal pNumberOfChoices As Integer, ByVal pChoiceNamesArr() As String, Optional ByVal FormTitle As String = "Choose:", _
    Optional ByVal LabelCaption As String = "", Optional ByVal pDefaultOptionIndex As Integer = -1, Optional ByVal showCancelButton As Boolean = True, Optional ByVal pmode As String = "") As Integer

        NumberOfChoices = pNumberOfChoices
        ChoiceNamesArr = pChoiceNamesArr
        DefaultOptionIndex = pDefaultOptionIndex
        Me.Text = FormTitle
        Me.lblLabel.Text = LabelCaption
        Me.showCancel = showCancelButton
        Me.mode = pmode

        SetUpOptions()

        ' Reset before showing, so closing the window without OK or Cancel still returns -1.
        ReturnValue = -1
        Me.ShowDialog()

        Return ReturnValue

    End Function

    Private Function SetUpOptions()
        Dim counter As Integer
        ' From Y = 0, the first button sits at 26 and the second at 52 (26 + 24 + 2).
        AvailLocation.Y += YSTART + BUFFER
        For counter = 0 To NumberOfChoices - 1
            AddOption(counter, ChoiceNamesArr(counter), CStr(counter))
        Next

        ' Leaves a gap under the last button, and the OK and Cancel buttons go on that row.
        AvailLocation.Y += 10
        If showCancel Then
            Me.cmdOk.Location = New Point(XSTART, AvailLocation.Y)
            Me.cmdCancel.Location = New Point(104, AvailLocation.Y)
            cmdCancel.Visible = True
        Else
            cmdCancel.Visible = False
            Me.cmdOk.Location = New Point(83, AvailLocation.Y)
        End If

        ' Makes the form tall enough to show the button row with room to spare.
        Me.Height = AvailLocation.Y + 100

    End Function

    Private Function AddOption(ByVal OptionNumber As Integer, ByVal OptionName As String, ByVal OptionTag As String)
        Dim NewField As New SRCustomControls.SRRadioButton
        NewField.Name = "field" & CStr(OptionNumber)
        NewField.Text = OptionName
        NewField.Tag = OptionTag
        NewField.Height = YSTART
        NewField.Width = 150
        NewField.Font = New Font("Verdana", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        NewField.Location = New Point(Me.AvailLocation.X, Me.AvailLocation.Y)
        AvailLocation.Y += NewField.Height + BUFFER
        Me.BackPanel.Controls.Add(NewField)
        OptionCollection.Add(NewField)
        AddHandler NewField.CheckedChanged, AddressOf OptionSelected
    End Function

    Private Sub OptionSelected(ByVal e As Object, ByVal f As EventArgs)
        Me.cmdOk.Enabled = True
    End Sub

    Private Function GetReturnValue() As Integer
        Dim counter As Integer
        Dim returnval As Integer = -1

        ' A VB Collection is 1-based, hence 1 To Count. The first checked button wins.
        For counter = 1 To OptionCollection.Count
            If CType(OptionCollection(counter), SRCustomControls.SRRadioButton).Checked Then
                ' The Tag was stored as a string such as "2", so it is converted back to the
                ' integer 2.
                returnval = CType(CType(OptionCollection(counter), SRCustomControls.SRRadioButton).Tag, Integer)
                Exit For
            End If
        Next
        Return returnval
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ReturnValue = -1
        Me.Close()
    End Sub

    Private Sub frmChooseOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Display.CenterForm(Me)

    End Sub

    Private Sub frmChooseOption_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If mode = "databaseconnectionlost" Then
            If ReturnValue = 1 Then
            End If

        End If
    End Sub
#End Region

End Class
