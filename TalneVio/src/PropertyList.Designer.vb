<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertyList
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdRemoveProperty As SRCustomControls.SRButton
    Friend WithEvents cmdPrintResults As SRCustomControls.SRButton
    Friend WithEvents cmdImportToTransaction As SRCustomControls.SRButton
    Friend WithEvents gexResults As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdExportToExcel As SRCustomControls.SRButton
    Friend WithEvents lblImportToTransactionNote As System.Windows.Forms.Label
    Friend WithEvents cmdUnarchiveTrans As SRCustomControls.SRButton
    Friend WithEvents cmdAddNew As SRCustomControls.SRButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.lblImportToTransactionNote = New System.Windows.Forms.Label
        Me.cmdExportToExcel = New SRCustomControls.SRButton
        Me.lblCount = New System.Windows.Forms.Label
        Me.cmdRemoveProperty = New SRCustomControls.SRButton
        Me.cmdPrintResults = New SRCustomControls.SRButton
        Me.gexResults = New Janus.Windows.GridEX.GridEX
        Me.cmdImportToTransaction = New SRCustomControls.SRButton
        Me.cmdUnarchiveTrans = New SRCustomControls.SRButton
        Me.cmdAddNew = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.lblImportToTransactionNote)
        Me.gbBackground.Controls.Add(Me.cmdExportToExcel)
        Me.gbBackground.Controls.Add(Me.lblCount)
        Me.gbBackground.Controls.Add(Me.cmdRemoveProperty)
        Me.gbBackground.Controls.Add(Me.cmdPrintResults)
        Me.gbBackground.Controls.Add(Me.gexResults)
        Me.gbBackground.Controls.Add(Me.cmdImportToTransaction)
        Me.gbBackground.Controls.Add(Me.cmdUnarchiveTrans)
        Me.gbBackground.Controls.Add(Me.cmdAddNew)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(800, 310)
        Me.gbBackground.TabIndex = 260
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'lblImportToTransactionNote
        '
        Me.lblImportToTransactionNote.BackColor = System.Drawing.Color.Transparent
        Me.lblImportToTransactionNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportToTransactionNote.ForeColor = System.Drawing.Color.Black
        Me.lblImportToTransactionNote.Location = New System.Drawing.Point(8, 6)
        Me.lblImportToTransactionNote.Name = "lblImportToTransactionNote"
        Me.lblImportToTransactionNote.Size = New System.Drawing.Size(304, 16)
        Me.lblImportToTransactionNote.TabIndex = 298
        Me.lblImportToTransactionNote.Text = "Italicized Results have already been imported to transaction"
        Me.lblImportToTransactionNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblImportToTransactionNote.Visible = False
        '
        'cmdExportToExcel
        '
        Me.cmdExportToExcel.BackColor = System.Drawing.Color.White
        Me.cmdExportToExcel.Enabled = False
        Me.cmdExportToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportToExcel.Location = New System.Drawing.Point(604, 280)
        Me.cmdExportToExcel.Name = "cmdExportToExcel"
        Me.cmdExportToExcel.Size = New System.Drawing.Size(88, 24)
        Me.cmdExportToExcel.TabIndex = 3
        Me.cmdExportToExcel.Text = "Export To Excel"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(16, 280)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(324, 16)
        Me.lblCount.TabIndex = 294
        '
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.BackColor = System.Drawing.Color.White
        Me.cmdRemoveProperty.Enabled = False
        Me.cmdRemoveProperty.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdRemoveProperty.Location = New System.Drawing.Point(702, 280)
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        Me.cmdRemoveProperty.Size = New System.Drawing.Size(88, 24)
        Me.cmdRemoveProperty.TabIndex = 4
        Me.cmdRemoveProperty.Text = "Remove "
        '
        'cmdPrintResults
        '
        Me.cmdPrintResults.BackColor = System.Drawing.Color.White
        Me.cmdPrintResults.Enabled = False
        Me.cmdPrintResults.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrintResults.Location = New System.Drawing.Point(498, 280)
        Me.cmdPrintResults.Name = "cmdPrintResults"
        Me.cmdPrintResults.Size = New System.Drawing.Size(96, 24)
        Me.cmdPrintResults.TabIndex = 2
        Me.cmdPrintResults.Text = "Print Results"
        '
        'gexResults
        '
        Me.gexResults.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.gexResults.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.gexResults.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.gexResults.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gexResults.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexResults.Location = New System.Drawing.Point(8, 24)
        Me.gexResults.Name = "gexResults"
        Me.gexResults.Size = New System.Drawing.Size(788, 248)
        Me.gexResults.TabIndex = 0
        Me.gexResults.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdImportToTransaction
        '
        Me.cmdImportToTransaction.BackColor = System.Drawing.Color.White
        Me.cmdImportToTransaction.Enabled = False
        Me.cmdImportToTransaction.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdImportToTransaction.Location = New System.Drawing.Point(352, 280)
        Me.cmdImportToTransaction.Name = "cmdImportToTransaction"
        Me.cmdImportToTransaction.Size = New System.Drawing.Size(136, 24)
        Me.cmdImportToTransaction.TabIndex = 1
        Me.cmdImportToTransaction.Text = "Import To Transaction"
        Me.cmdImportToTransaction.Visible = False
        '
        'cmdUnarchiveTrans
        '
        Me.cmdUnarchiveTrans.BackColor = System.Drawing.Color.White
        Me.cmdUnarchiveTrans.Enabled = False
        Me.cmdUnarchiveTrans.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUnarchiveTrans.Location = New System.Drawing.Point(352, 280)
        Me.cmdUnarchiveTrans.Name = "cmdUnarchiveTrans"
        Me.cmdUnarchiveTrans.Size = New System.Drawing.Size(136, 24)
        Me.cmdUnarchiveTrans.TabIndex = 299
        Me.cmdUnarchiveTrans.Text = "Unarchive Transaction"
        Me.cmdUnarchiveTrans.Visible = False
        '
        'cmdAddNew
        '
        Me.cmdAddNew.BackColor = System.Drawing.Color.White
        Me.cmdAddNew.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddNew.Location = New System.Drawing.Point(392, 280)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(96, 24)
        Me.cmdAddNew.TabIndex = 300
        Me.cmdAddNew.Text = "Add New"
        Me.cmdAddNew.Visible = False
        '
        'PropertyList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(800, 310)
        Me.Controls.Add(Me.gbBackground)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PropertyList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Property List"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
