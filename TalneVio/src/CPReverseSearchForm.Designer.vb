Partial Class CPReverseSearchForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdImportToTransaction = New SRCustomControls.SRButton
        Me.cmdCreateDocs = New SRCustomControls.SRButton
        Me.cmdEmail = New SRCustomControls.SRButton
        Me.cmdPrintLabels = New SRCustomControls.SRButton
        Me.lblImportToTransactionNote = New System.Windows.Forms.Label
        Me.cmdExportToExcel = New SRCustomControls.SRButton
        Me.chkIncludeProfileBlanks = New SRCustomControls.SRCheckBox
        Me.cmdRemoveContact = New SRCustomControls.SRButton
        Me.cmdPrintResults = New SRCustomControls.SRButton
        Me.lblCount = New System.Windows.Forms.Label
        Me.cmdCancel = New SRCustomControls.SRButton
        Me.cmdContinue = New SRCustomControls.SRButton
        Me.SrLabel1 = New SRCustomControls.SRLabel
        Me.chkIncludeInactive = New SRCustomControls.SRCheckBox
        Me.optCommercial = New SRCustomControls.SRRadioButton
        Me.optResidential = New SRCustomControls.SRRadioButton
        Me.gexResults = New Janus.Windows.GridEX.GridEX
        Me.cmdClear = New SRCustomControls.SRButton
        Me.cmdSearch = New SRCustomControls.SRButton
        Me.cmdExit = New SRCustomControls.SRButton
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.ExplorerBarGroupBackground
        Me.gbBackground.Controls.Add(Me.cmdImportToTransaction)
        Me.gbBackground.Controls.Add(Me.cmdCreateDocs)
        Me.gbBackground.Controls.Add(Me.cmdEmail)
        Me.gbBackground.Controls.Add(Me.cmdPrintLabels)
        Me.gbBackground.Controls.Add(Me.lblImportToTransactionNote)
        Me.gbBackground.Controls.Add(Me.cmdExportToExcel)
        Me.gbBackground.Controls.Add(Me.chkIncludeProfileBlanks)
        Me.gbBackground.Controls.Add(Me.cmdRemoveContact)
        Me.gbBackground.Controls.Add(Me.cmdPrintResults)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdCancel)
        Me.gbBackground.Controls.Add(Me.cmdContinue)
        Me.gbBackground.Controls.Add(Me.SrLabel1)
        Me.gbBackground.Controls.Add(Me.chkIncludeInactive)
        Me.gbBackground.Controls.Add(Me.optCommercial)
        Me.gbBackground.Controls.Add(Me.optResidential)
        Me.gbBackground.Controls.Add(Me.gexResults)
        Me.gbBackground.Controls.Add(Me.cmdClear)
        Me.gbBackground.Controls.Add(Me.cmdSearch)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.Label1)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(800, 514)
        Me.gbBackground.TabIndex = 256
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdImportToTransaction
        '
        Me.cmdImportToTransaction.BackColor = System.Drawing.Color.White
        Me.cmdImportToTransaction.Enabled = False
        Me.cmdImportToTransaction.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportToTransaction.Location = New System.Drawing.Point(336, 466)
        Me.cmdImportToTransaction.Name = "cmdImportToTransaction"
        Me.cmdImportToTransaction.Size = New System.Drawing.Size(132, 22)
        Me.cmdImportToTransaction.TabIndex = 10
        Me.cmdImportToTransaction.Text = "Import To Transaction"
        Me.cmdImportToTransaction.Visible = False
        '
        'cmdCreateDocs
        '
        Me.cmdCreateDocs.BackColor = System.Drawing.Color.White
        Me.cmdCreateDocs.Enabled = False
        Me.cmdCreateDocs.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCreateDocs.Location = New System.Drawing.Point(476, 490)
        Me.cmdCreateDocs.Name = "cmdCreateDocs"
        Me.cmdCreateDocs.Size = New System.Drawing.Size(112, 22)
        Me.cmdCreateDocs.TabIndex = 298
        Me.cmdCreateDocs.Text = "Create Documents"
        '
        'cmdEmail
        '
        Me.cmdEmail.BackColor = System.Drawing.Color.White
        Me.cmdEmail.Enabled = False
        Me.cmdEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmail.Location = New System.Drawing.Point(664, 466)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(46, 22)
        Me.cmdEmail.TabIndex = 14
        Me.cmdEmail.Text = "Email"
        '
        'cmdPrintLabels
        '
        Me.cmdPrintLabels.BackColor = System.Drawing.Color.White
        Me.cmdPrintLabels.Enabled = False
        Me.cmdPrintLabels.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintLabels.Location = New System.Drawing.Point(596, 490)
        Me.cmdPrintLabels.Name = "cmdPrintLabels"
        Me.cmdPrintLabels.Size = New System.Drawing.Size(78, 22)
        Me.cmdPrintLabels.TabIndex = 12
        Me.cmdPrintLabels.Text = "Print Labels"
        '
        'lblImportToTransactionNote
        '
        Me.lblImportToTransactionNote.BackColor = System.Drawing.Color.Transparent
        Me.lblImportToTransactionNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportToTransactionNote.ForeColor = System.Drawing.Color.Black
        Me.lblImportToTransactionNote.Location = New System.Drawing.Point(12, 356)
        Me.lblImportToTransactionNote.Name = "lblImportToTransactionNote"
        Me.lblImportToTransactionNote.Size = New System.Drawing.Size(304, 16)
        Me.lblImportToTransactionNote.TabIndex = 297
        Me.lblImportToTransactionNote.Text = "Italicized Results have already been imported to transaction"
        Me.lblImportToTransactionNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblImportToTransactionNote.Visible = False
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.BackColor = System.Drawing.Color.White
        Me.cmdExportToExcel.Enabled = False
        Me.cmdExportToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportToExcel.Location = New System.Drawing.Point(476, 466)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.Size = New System.Drawing.Size(94, 22)
        Me.cmdExportToExcel.TabIndex = 13
        Me.cmdExportToExcel.Text = "Export To Excel"
        '
        'chkIncludeProfileBlanks
        '
        Me.chkIncludeProfileBlanks.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeProfileBlanks.Checked = True
        Me.chkIncludeProfileBlanks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeProfileBlanks.ForeColor = System.Drawing.Color.Black
        Me.chkIncludeProfileBlanks.Location = New System.Drawing.Point(416, 7)
        Me.chkIncludeProfileBlanks.Name = "chkIncludeProfileBlanks"
        Me.chkIncludeProfileBlanks.Size = New System.Drawing.Size(260, 16)
        Me.chkIncludeProfileBlanks.TabIndex = 4
        Me.chkIncludeProfileBlanks.Text = "Include Profiles With Blanks For Criteria Fields"
        '
        'cmdRemoveContact
        '
        Me.cmdRemoveContact.BackColor = System.Drawing.Color.White
        Me.cmdRemoveContact.Enabled = False
        Me.cmdRemoveContact.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveContact.Location = New System.Drawing.Point(720, 466)
        Me.cmdRemoveContact.Name = "cmdRemoveContact"
        Me.cmdRemoveContact.Size = New System.Drawing.Size(60, 22)
        Me.cmdRemoveContact.TabIndex = 15
        Me.cmdRemoveContact.Text = "Remove"
        '
        'cmdPrintResults
        '
        Me.cmdPrintResults.BackColor = System.Drawing.Color.White
        Me.cmdPrintResults.Enabled = False
        Me.cmdPrintResults.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintResults.Location = New System.Drawing.Point(572, 466)
        Me.cmdPrintResults.Name = "cmdPrintResults"
        Me.cmdPrintResults.Size = New System.Drawing.Size(81, 22)
        Me.cmdPrintResults.TabIndex = 11
        Me.cmdPrintResults.Text = "Print Results"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(16, 492)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(280, 16)
        Me.lblCount.TabIndex = 293
        '
        'cmdCancel
        '
        Me.cmdCancel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancel.Location = New System.Drawing.Point(192, 48)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(84, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdContinue
        '
        Me.cmdContinue.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdContinue.Location = New System.Drawing.Point(104, 48)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(84, 24)
        Me.cmdContinue.TabIndex = 2
        Me.cmdContinue.Text = "Continue..."
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(12, 8)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(104, 16)
        Me.SrLabel1.TabIndex = 289
        Me.SrLabel1.Text = "Choose Deal Type:"
        '
        'chkIncludeInactive
        '
        Me.chkIncludeInactive.AllowDrop = True
        Me.chkIncludeInactive.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeInactive.ForeColor = System.Drawing.Color.Black
        Me.chkIncludeInactive.Location = New System.Drawing.Point(692, 8)
        Me.chkIncludeInactive.Name = "chkIncludeInactive"
        Me.chkIncludeInactive.Size = New System.Drawing.Size(108, 16)
        Me.chkIncludeInactive.TabIndex = 5
        Me.chkIncludeInactive.Text = "Include Inactive"
        '
        'optCommercial
        '
        Me.optCommercial.BackColor = System.Drawing.Color.Transparent
        Me.optCommercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCommercial.Location = New System.Drawing.Point(232, 8)
        Me.optCommercial.Name = "optCommercial"
        Me.optCommercial.Size = New System.Drawing.Size(112, 16)
        Me.optCommercial.TabIndex = 1
        Me.optCommercial.TabStop = False
        Me.optCommercial.Text = "Commercial"
        '
        'optResidential
        '
        Me.optResidential.BackColor = System.Drawing.Color.Transparent
        Me.optResidential.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optResidential.Location = New System.Drawing.Point(120, 8)
        Me.optResidential.Name = "optResidential"
        Me.optResidential.Size = New System.Drawing.Size(96, 16)
        Me.optResidential.TabIndex = 0
        Me.optResidential.TabStop = False
        Me.optResidential.Text = "Residential"
        '
        'gexResults
        '
        Me.gexResults.ColumnAutoResize = True
        Me.gexResults.Location = New System.Drawing.Point(12, 372)
        Me.gexResults.Name = "gexResults"
        Me.gexResults.Size = New System.Drawing.Size(780, 92)
        Me.gexResults.TabIndex = 9
        Me.gexResults.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(396, 344)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(64, 24)
        Me.cmdClear.TabIndex = 7
        Me.cmdClear.Text = "Clear"
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.White
        Me.cmdSearch.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSearch.Location = New System.Drawing.Point(324, 344)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(64, 24)
        Me.cmdSearch.TabIndex = 6
        Me.cmdSearch.Text = "Search"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(732, 344)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 8
        Me.cmdExit.Text = "Close"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 324)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(784, 16)
        Me.Label1.TabIndex = 296
        Me.Label1.Text = "Please Note:  Numbers appearing near items in the lists above show the number of t" & _
            "imes that the item appears in profiles."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CPReverseSearchForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 514)
        Me.Controls.Add(Me.gbBackground)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CPReverseSearchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Find People"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexResults As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents cmdSearch As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents chkIncludeInactive As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmdImportToTransaction As SRCustomControls.SRButton
    Friend WithEvents cmdContinue As SRCustomControls.SRButton
    Friend WithEvents optCommercial As SRCustomControls.SRRadioButton
    Friend WithEvents optResidential As SRCustomControls.SRRadioButton
    Friend WithEvents cmdEmail As SRCustomControls.SRButton
    Friend WithEvents cmdCancel As SRCustomControls.SRButton
    Friend WithEvents cmdCreateDocs As SRCustomControls.SRButton
    Friend WithEvents cmdPrintLabels As SRCustomControls.SRButton
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblImportToTransactionNote As System.Windows.Forms.Label
    Friend WithEvents cmdPrintResults As SRCustomControls.SRButton
    Friend WithEvents chkIncludeProfileBlanks As SRCustomControls.SRCheckBox
    Friend WithEvents cmdRemoveContact As SRCustomControls.SRButton
    Friend WithEvents cmdExportToExcel As SRCustomControls.SRButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
