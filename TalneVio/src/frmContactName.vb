''' <summary>
''' A dialog form whose Cancel button hands Nothing to the main form's CloseDialogForm, then closes
''' and disposes itself.
''' </summary>
Public Class frmContactName
    Inherits SRCustomControls.SRForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region


#Region " Event Handlers "

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The main form is notified first, before this form is closed and disposed.
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

#End Region

End Class
