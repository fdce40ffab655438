' Shows a modal error dialog with a message, optional details and a box for extra user text, and
' returns the button that closed it. OpenForError fills the private fields, shows either an OK
' button or a Yes/No frame, and blocks on ShowDialog. The click handlers set the result and close
' the form, and the Closed handler records the ignore checkbox. After that, OpenForError copies
' the fields back to its caller. Each change to the message label's text re-runs the layout of the
' label, the details box, the buttons and the form.
Option Explicit On 
Imports TalneVio.Global.Console
Imports TalneVio.Global.Functions
Public Class frmErrorReport
    Inherits SRCustomControls.SRForm
#Region "Member Variables"
    Private message As String
    Private details As String
    Private result As MsgBoxResult
    Private cancelfuture As Boolean
    ''' <summary>
    ''' Holds the trimmed extra text, captured only when Yes is clicked.
    ''' </summary>
    Private imoredetails As String
#End Region

#Region "Methods"
    ''' <summary>
    ''' The outputs are read from the form's fields after ShowDialog returns. MoreDetails stays
    ''' empty unless Yes was clicked. If the window is closed without a button, the result keeps the
    ''' field's default value of zero.
    ''' </summary>
    Public Shared Function OpenForError(ByVal msg As String, ByVal Detail As String, ByVal okonly As Boolean, ByRef Cancel As Boolean, ByRef MoreDetails As String, Optional ByVal title As String = "Error", Optional ByVal PromptForEmail As Boolean = False) As MsgBoxResult
        'Open the error reporting form and send the details for reporting
        Dim errorform As New frmErrorReport
        errorform.Text = title
        errorform.message = msg
        errorform.details = Detail
        errorform.imoredetails = ""
        If okonly Then
            'then only display the OK button
            errorform.cmdOkay.Visible = True
            errorform.AcceptButton = errorform.cmdOkay
            errorform.frameYesNo.Visible = False
            errorform.frameYesNo.Enabled = False
            errorform.cmdYes.Visible = False
            errorform.cmdNo.Visible = False
        Else
            'then do the Yes/No option
            errorform.cmdOkay.Visible = False
            errorform.frameYesNo.Visible = True
            errorform.frameYesNo.Enabled = True
            errorform.cmdYes.Visible = True
            errorform.AcceptButton = errorform.cmdYes
            errorform.cmdNo.Visible = True
        End If

        ' A change to the label text triggers the layout in lblMessage_TextChanged, which reads
        ' frameYesNo.Enabled. For that reason the button setup above must run first.
        errorform.lblMessage.Text = msg
        errorform.txtErrorReportDetails.Text = errorform.details
        If PromptForEmail = True Then
            errorform.Label1.Text = "Enter your contact info and additional info about the error and we will contact you with support:"
            errorform.cmdYes.Enabled = False
            ' The tag tells txtMoreDetails_TextChanged to enable Yes only while the extra-details
            ' text is not blank.
            errorform.cmdYes.Tag = "DisableWhenBlank"
        Else
            errorform.Label1.Text = "Please add additional information/more details about what you were doing when the error occurred:"
        End If
        errorform.ShowDialog()
        'set the result and exit
        OpenForError = errorform.result
        Cancel = errorform.cancelfuture
        MoreDetails = errorform.imoredetails
    End Function
#End Region

#Region "Control Event Handlers"
    Private Sub chkViewContents_CheckChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkViewContents.CheckedChanged
        If chkViewContents.Checked Then
            ' Only a separator and heading are added here. The details text box is shown or hidden
            ' by the layout that this text change triggers.
            lblMessage.Text = message & vbNewLine & "_________________________________________________________" & vbNewLine & "DETAILS:" & vbNewLine & vbNewLine
        Else
            lblMessage.Text = message
        End If
    End Sub
#End Region

#Region "Button Click Event Handlers"
    Private Sub cmdNo_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNo.Click
        result = MsgBoxResult.No
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdOkay_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOkay.Click
        result = MsgBoxResult.Ok
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdYes_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdYes.Click
        result = MsgBoxResult.Yes
        ' Only the Yes path keeps the user's extra text.
        imoredetails = Trim(txtMoreDetails.Text)
        Me.Close()
        Me.Dispose()
    End Sub
#End Region

#Region "Form Event Handlers"
    Private Sub frmErrorReport_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Runs for every way of closing, so Cancel reflects the ignore checkbox whichever button
        ' was used.
        cancelfuture = CBool(IIf(chkIgnore.CheckState = System.Windows.Forms.CheckState.Checked, True, False))
    End Sub
#End Region

#Region "Textbox Event Handlers"
    Private Sub txtMoreDetails_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMoreDetails.Enter
        If cmdYes.Visible Then Me.AcceptButton = cmdYes
    End Sub

    Private Sub txtMoreDetails_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMoreDetails.Leave
        If Me.cmdYes.Visible Then Me.AcceptButton = cmdYes
    End Sub

#End Region

    Private Sub lblMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMessage.TextChanged
        ' Turning AutoSize on briefly gives the label's natural width, which is then clamped to
        ' 450–666. For example, a 300-pixel message is widened to 450.
        lblMessage.AutoSize = True
        Dim newsize As Long = lblMessage.Width
        lblMessage.AutoSize = False
        If newsize > 666 Then
            newsize = 666
        ElseIf newsize < 450 Then
            newsize = 450
        End If
        lblMessage.Width = CInt(newsize)
        'just set the height to be whatever it should be based on what it is set up to be
        Dim g As Graphics = Graphics.FromHwnd(lblMessage.Handle)
        ' Measures the wrapped text height at the fixed width, with 5000 as the upper bound on
        ' height.
        Dim size As SizeF = g.MeasureString(lblMessage.Text, lblMessage.Font, New SizeF(CSng(lblMessage.Width), 5000))
        g.Dispose()
        lblMessage.Height = CInt(size.Height)
        ' Set txtErrorReportDetails
        If chkViewContents.Checked Then
            txtErrorReportDetails.Width = CInt(newsize)
            txtErrorReportDetails.Left = lblMessage.Left
            txtErrorReportDetails.Height = 150
            txtErrorReportDetails.Visible = True
            ' From here on, newsize is a vertical offset: 150 while the details box is shown, 0
            ' otherwise.
            newsize = txtErrorReportDetails.Height
            txtErrorReportDetails.Top = lblMessage.Top + lblMessage.Height
        Else
            txtErrorReportDetails.Visible = False
            newsize = 0
        End If
        newsize = newsize + lblMessage.Top + lblMessage.Height
        frameYesNo.Top = CInt(newsize + 15)
        cmdOkay.Top = CInt(newsize + 15)
        ' The checkboxes move below the Yes/No frame only when it is enabled, so the OK-only
        ' layout is more compact.
        chkIgnore.Top = newsize + IIf(frameYesNo.Enabled = True, frameYesNo.Height - 31, 0) + 50
        chkViewContents.Top = newsize + IIf(frameYesNo.Enabled = True, frameYesNo.Height - 31, 0) + 70
        ' Example: label top 10 and height 40 with details hidden give newsize 50, which puts the
        ' buttons at 65. In OK-only mode the form height is then 50 + 121 = 171.
        Me.Height = newsize + IIf(frameYesNo.Enabled = True, frameYesNo.Height + 90, 121)
        Me.Width = lblMessage.Left + lblMessage.Width + 15
        CenterControl(frameYesNo, Me)
        CenterControl(cmdOkay, Me)
        CenterForm(Me)
    End Sub

    Private Sub txtMoreDetails_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMoreDetails.TextChanged
        ' Only the email-prompt setup tags Yes. Otherwise typing never changes Yes's enabled
        ' state.
        If cmdYes.Tag = "DisableWhenBlank" Then
            If Trim(Me.txtMoreDetails.Text) = "" Then
                cmdYes.Enabled = False
            Else
                cmdYes.Enabled = True
            End If
        End If

    End Sub
End Class
