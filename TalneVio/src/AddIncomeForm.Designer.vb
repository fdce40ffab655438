<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddIncomeForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSave As SRCustomControls.SRButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblAddIncomeCount As SRCustomControls.SRLabel
    Friend WithEvents gexAddIncome As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdExportAddIncomeToExcel As SRCustomControls.SRButton
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel
    Friend WithEvents cmdDeleteEntryFromAddIncome As SRCustomControls.SRButton
    Friend WithEvents txtTotalAddIncome As SRCustomControls.SRTextBoxCurrency
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdExportAddIncomeToExcel = New SRCustomControls.SRButton
        Me.txtTotalAddIncome = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel41 = New SRCustomControls.SRLabel
        Me.cmdDeleteEntryFromAddIncome = New SRCustomControls.SRButton
        Me.lblAddIncomeCount = New SRCustomControls.SRLabel
        Me.gexAddIncome = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexAddIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(135, 320)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 26
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = Janus.Windows.EditControls.BackgroundStyle.Panel
        Me.gbBackground.Controls.Add(Me.cmdExportAddIncomeToExcel)
        Me.gbBackground.Controls.Add(Me.txtTotalAddIncome)
        Me.gbBackground.Controls.Add(Me.SrLabel41)
        Me.gbBackground.Controls.Add(Me.cmdDeleteEntryFromAddIncome)
        Me.gbBackground.Controls.Add(Me.lblAddIncomeCount)
        Me.gbBackground.Controls.Add(Me.gexAddIncome)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = Janus.Windows.EditControls.FrameStyle.None
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(430, 356)
        Me.gbBackground.TabIndex = 255
        Me.gbBackground.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        '
        'cmdExportAddIncomeToExcel
        '
        Me.cmdExportAddIncomeToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportAddIncomeToExcel.Location = New System.Drawing.Point(16, 284)
        Me.cmdExportAddIncomeToExcel.Name = "cmdExportAddIncomeToExcel"
        Me.cmdExportAddIncomeToExcel.Size = New System.Drawing.Size(100, 20)
        Me.cmdExportAddIncomeToExcel.TabIndex = 266
        Me.cmdExportAddIncomeToExcel.Text = "Export To Excel"
        '
        'txtTotalAddIncome
        '
        Me.txtTotalAddIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalAddIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalAddIncome.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalAddIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.AlwaysInEdit
        Me.txtTotalAddIncome.ForeColor = System.Drawing.Color.Black
        Me.txtTotalAddIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.CurrencyGeneral
        Me.txtTotalAddIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalAddIncome.Location = New System.Drawing.Point(320, 256)
        Me.txtTotalAddIncome.Name = "txtTotalAddIncome"
        Me.txtTotalAddIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Zero
        Me.txtTotalAddIncome.ReadOnly = True
        Me.txtTotalAddIncome.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalAddIncome.TabIndex = 262
        Me.txtTotalAddIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalAddIncome.Value = Nothing
        '
        'SrLabel41
        '
        Me.SrLabel41.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel41.ForeColor = System.Drawing.Color.Black
        Me.SrLabel41.Location = New System.Drawing.Point(156, 256)
        Me.SrLabel41.Name = "SrLabel41"
        Me.SrLabel41.Size = New System.Drawing.Size(160, 21)
        Me.SrLabel41.TabIndex = 263
        Me.SrLabel41.Text = "Total Additional Income"
        Me.SrLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDeleteEntryFromAddIncome
        '
        Me.cmdDeleteEntryFromAddIncome.Enabled = False
        Me.cmdDeleteEntryFromAddIncome.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteEntryFromAddIncome.Location = New System.Drawing.Point(16, 252)
        Me.cmdDeleteEntryFromAddIncome.Name = "cmdDeleteEntryFromAddIncome"
        Me.cmdDeleteEntryFromAddIncome.Size = New System.Drawing.Size(94, 20)
        Me.cmdDeleteEntryFromAddIncome.TabIndex = 256
        Me.cmdDeleteEntryFromAddIncome.Text = "Delete Entry"
        '
        'lblAddIncomeCount
        '
        Me.lblAddIncomeCount.BackColor = System.Drawing.Color.Transparent
        Me.lblAddIncomeCount.ForeColor = System.Drawing.Color.Black
        Me.lblAddIncomeCount.Location = New System.Drawing.Point(13, 8)
        Me.lblAddIncomeCount.Name = "lblAddIncomeCount"
        Me.lblAddIncomeCount.Size = New System.Drawing.Size(404, 20)
        Me.lblAddIncomeCount.TabIndex = 259
        Me.lblAddIncomeCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexAddIncome
        '
        Me.gexAddIncome.Location = New System.Drawing.Point(11, 28)
        Me.gexAddIncome.Name = "gexAddIncome"
        Me.gexAddIncome.Size = New System.Drawing.Size(408, 220)
        Me.gexAddIncome.TabIndex = 255
        Me.gexAddIncome.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(223, 320)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 27
        Me.cmdExit.Text = "Close"
        '
        'AddIncomeForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(430, 356)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddIncomeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Additional Income - Expanded View"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexAddIncome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
