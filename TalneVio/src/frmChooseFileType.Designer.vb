Partial Class frmChooseFileType

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents optWord As SRCustomControls.SRRadioButton
    Friend WithEvents optExcel As SRCustomControls.SRRadioButton
    Friend WithEvents cmdOK As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.optWord = New SRCustomControls.SRRadioButton
        Me.optExcel = New SRCustomControls.SRRadioButton
        Me.cmdOK = New SRCustomControls.SRButton
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.SuspendLayout()
        '
        'optWord
        '
        Me.optWord.Checked = True
        Me.optWord.Location = New System.Drawing.Point(16, 12)
        Me.optWord.Name = "optWord"
        Me.optWord.Size = New System.Drawing.Size(200, 20)
        Me.optWord.TabIndex = 0
        Me.optWord.Text = "Word Document"
        '
        'optExcel
        '
        Me.optExcel.Location = New System.Drawing.Point(16, 36)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(200, 20)
        Me.optExcel.TabIndex = 1
        Me.optExcel.Text = "Excel Spreadsheet"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(64, 68)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(145, 68)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmChooseFileType
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(232, 102)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optExcel)
        Me.Controls.Add(Me.optWord)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChooseFileType"
        Me.Text = "New Document"
        Me.ResumeLayout(False)

    End Sub

End Class
