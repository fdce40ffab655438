Partial Class frmPrintPreview

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Friend WithEvents cmdPageSetup As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.cmdPageSetup = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.cmdClose)
        Me.pnlButtons.Controls.Add(Me.cmdPageSetup)
        Me.pnlButtons.Controls.Add(Me.cmdPrint)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(792, 32)
        Me.pnlButtons.TabIndex = 0
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(4, 4)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "&Print..."
        '
        'cmdPageSetup
        '
        Me.cmdPageSetup.Location = New System.Drawing.Point(85, 4)
        Me.cmdPageSetup.Name = "cmdPageSetup"
        Me.cmdPageSetup.Size = New System.Drawing.Size(90, 23)
        Me.cmdPageSetup.TabIndex = 1
        Me.cmdPageSetup.Text = "Page &Setup..."
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(181, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.TabIndex = 1
        '
        'frmPrintPreview
        '
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "frmPrintPreview"
        Me.Text = "Print Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
