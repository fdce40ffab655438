''' <summary>
''' Asks which kind of new document to create: a Word document or an Excel workbook.
''' </summary>
Public Class frmChooseFileType
    Inherits SRCustomControls.SRForm

    Private chosenType As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the choice modally and returns "WORD" or "EXCEL", or "" when the user cancels.
    ''' </summary>
    Public Shared Function OpenChooseFileType() As String
        Dim form As New frmChooseFileType
        [Global].Functions.Display.CenterForm(form)
        form.ShowDialog()
        OpenChooseFileType = form.chosenType
        form.Dispose()
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If optWord.Checked Then
            chosenType = "WORD"
        ElseIf optExcel.Checked Then
            chosenType = "EXCEL"
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        chosenType = ""
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
