''' <summary>
''' Print preview of a grid or schedule print document, with print and page set-up.
''' </summary>
Public Class frmPrintPreview
    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the document's preview over the owner window, on landscape pages for the wide grid
    ''' lists and portrait ones for the schedule.
    ''' </summary>
    Public Overloads Sub Show(ByVal document As System.Drawing.Printing.PrintDocument, ByVal owner As Form, Optional ByVal landscape As Boolean = True)
        document.DefaultPageSettings.Landscape = landscape
        PrintPreviewControl1.Document = document
        Me.Text = "Print Preview - " & document.DocumentName
        Me.Owner = owner
        MyBase.Show()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim dlg As New PrintDialog
        dlg.Document = PrintPreviewControl1.Document
        ' Mono's preview leaves its own print controller on the document, which would print into the preview.
        dlg.Document.PrintController = New System.Drawing.Printing.StandardPrintController
        If dlg.ShowDialog(Me) = DialogResult.OK Then PrintPreviewControl1.Document.Print()
    End Sub

    Private Sub cmdPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageSetup.Click
        Dim dlg As New PageSetupDialog
        dlg.Document = PrintPreviewControl1.Document
        If dlg.ShowDialog(Me) = DialogResult.OK Then PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
