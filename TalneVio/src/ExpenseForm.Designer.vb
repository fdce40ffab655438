Partial Class ExpenseForm
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSave As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents lblExpensesCount As SRCustomControls.SRLabel
    Friend WithEvents cmdExportExpensesToExcel As SRCustomControls.SRButton
    Friend WithEvents gexExpenses As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdDeleteExpense As SRCustomControls.SRButton
    Friend WithEvents txtTotalCurrentMinus2Expenses As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTotalCurrentMinus1Expenses As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtTotalCurrentExpenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents lblTotalCurrentMinus2Expenses As SRCustomControls.SRLabel
    Public WithEvents lblTotalCurrentMinus1Expenses As SRCustomControls.SRLabel
    Public WithEvents lblTotalCurrentExpenses As SRCustomControls.SRLabel
    Friend WithEvents cmdAddYear As SRCustomControls.SRButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdSave = New SRCustomControls.SRButton
        Me.gbBackground = New Janus.Windows.EditControls.UIGroupBox
        Me.cmdAddYear = New SRCustomControls.SRButton
        Me.lblTotalCurrentMinus2Expenses = New SRCustomControls.SRLabel
        Me.lblTotalCurrentMinus1Expenses = New SRCustomControls.SRLabel
        Me.lblTotalCurrentExpenses = New SRCustomControls.SRLabel
        Me.txtTotalCurrentMinus2Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentMinus1Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.cmdExportExpensesToExcel = New SRCustomControls.SRButton
        Me.cmdDeleteExpense = New SRCustomControls.SRButton
        Me.lblExpensesCount = New SRCustomControls.SRLabel
        Me.gexExpenses = New Janus.Windows.GridEX.GridEX
        Me.cmdExit = New SRCustomControls.SRButton
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBackground.SuspendLayout()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSave.Location = New System.Drawing.Point(321, 320)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 24)
        Me.cmdSave.TabIndex = 26
        Me.cmdSave.Text = "Save"
        '
        'gbBackground
        '
        Me.gbBackground.BackColor = System.Drawing.Color.White
        Me.gbBackground.BackgroundStyle = CType(3, Janus.Windows.EditControls.BackgroundStyle)
        Me.gbBackground.Controls.Add(Me.cmdAddYear)
        Me.gbBackground.Controls.Add(Me.lblTotalCurrentMinus2Expenses)
        Me.gbBackground.Controls.Add(Me.lblTotalCurrentMinus1Expenses)
        Me.gbBackground.Controls.Add(Me.lblTotalCurrentExpenses)
        Me.gbBackground.Controls.Add(Me.txtTotalCurrentMinus2Expenses)
        Me.gbBackground.Controls.Add(Me.txtTotalCurrentMinus1Expenses)
        Me.gbBackground.Controls.Add(Me.txtTotalCurrentExpenses)
        Me.gbBackground.Controls.Add(Me.cmdExportExpensesToExcel)
        Me.gbBackground.Controls.Add(Me.cmdDeleteExpense)
        Me.gbBackground.Controls.Add(Me.lblExpensesCount)
        Me.gbBackground.Controls.Add(Me.gexExpenses)
        Me.gbBackground.Controls.Add(Me.cmdExit)
        Me.gbBackground.Controls.Add(Me.cmdSave)
        Me.gbBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBackground.FrameStyle = CType(0, Janus.Windows.EditControls.FrameStyle)
        Me.gbBackground.Location = New System.Drawing.Point(0, 0)
        Me.gbBackground.Name = "gbBackground"
        Me.gbBackground.Size = New System.Drawing.Size(802, 356)
        Me.gbBackground.TabIndex = 255
        Me.gbBackground.VisualStyle = CType(2, Janus.Windows.UI.Dock.PanelVisualStyle)
        '
        'cmdAddYear
        '
        Me.cmdAddYear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAddYear.Location = New System.Drawing.Point(620, 332)
        Me.cmdAddYear.Name = "cmdAddYear"
        Me.cmdAddYear.Size = New System.Drawing.Size(172, 20)
        Me.cmdAddYear.TabIndex = 287
        Me.cmdAddYear.Text = "Update to Current Year"
        '
        'lblTotalCurrentMinus2Expenses
        '
        Me.lblTotalCurrentMinus2Expenses.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalCurrentMinus2Expenses.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCurrentMinus2Expenses.ForeColor = System.Drawing.Color.Black
        Me.lblTotalCurrentMinus2Expenses.Location = New System.Drawing.Point(528, 256)
        Me.lblTotalCurrentMinus2Expenses.Name = "lblTotalCurrentMinus2Expenses"
        Me.lblTotalCurrentMinus2Expenses.Size = New System.Drawing.Size(168, 21)
        Me.lblTotalCurrentMinus2Expenses.TabIndex = 286
        Me.lblTotalCurrentMinus2Expenses.Text = "Total 2003 Expenses"
        Me.lblTotalCurrentMinus2Expenses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalCurrentMinus1Expenses
        '
        Me.lblTotalCurrentMinus1Expenses.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalCurrentMinus1Expenses.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCurrentMinus1Expenses.ForeColor = System.Drawing.Color.Black
        Me.lblTotalCurrentMinus1Expenses.Location = New System.Drawing.Point(528, 280)
        Me.lblTotalCurrentMinus1Expenses.Name = "lblTotalCurrentMinus1Expenses"
        Me.lblTotalCurrentMinus1Expenses.Size = New System.Drawing.Size(168, 21)
        Me.lblTotalCurrentMinus1Expenses.TabIndex = 285
        Me.lblTotalCurrentMinus1Expenses.Text = "Total 2004 Expenses"
        Me.lblTotalCurrentMinus1Expenses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalCurrentExpenses
        '
        Me.lblTotalCurrentExpenses.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalCurrentExpenses.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCurrentExpenses.ForeColor = System.Drawing.Color.Black
        Me.lblTotalCurrentExpenses.Location = New System.Drawing.Point(528, 304)
        Me.lblTotalCurrentExpenses.Name = "lblTotalCurrentExpenses"
        Me.lblTotalCurrentExpenses.Size = New System.Drawing.Size(168, 21)
        Me.lblTotalCurrentExpenses.TabIndex = 284
        Me.lblTotalCurrentExpenses.Text = "Total Current Expenses"
        Me.lblTotalCurrentExpenses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalCurrentMinus2Expenses
        '
        Me.txtTotalCurrentMinus2Expenses.AutoScroll = False
        Me.txtTotalCurrentMinus2Expenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentMinus2Expenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentMinus2Expenses.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalCurrentMinus2Expenses.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalCurrentMinus2Expenses.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtTotalCurrentMinus2Expenses.ForeColor = System.Drawing.Color.Black
        Me.txtTotalCurrentMinus2Expenses.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtTotalCurrentMinus2Expenses.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalCurrentMinus2Expenses.Location = New System.Drawing.Point(700, 256)
        Me.txtTotalCurrentMinus2Expenses.Name = "txtTotalCurrentMinus2Expenses"
        Me.txtTotalCurrentMinus2Expenses.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtTotalCurrentMinus2Expenses.ReadOnly = True
        Me.txtTotalCurrentMinus2Expenses.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalCurrentMinus2Expenses.TabIndex = 280
        Me.txtTotalCurrentMinus2Expenses.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtTotalCurrentMinus2Expenses.Value = Nothing
        '
        'txtTotalCurrentMinus1Expenses
        '
        Me.txtTotalCurrentMinus1Expenses.AutoScroll = False
        Me.txtTotalCurrentMinus1Expenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentMinus1Expenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentMinus1Expenses.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalCurrentMinus1Expenses.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalCurrentMinus1Expenses.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtTotalCurrentMinus1Expenses.ForeColor = System.Drawing.Color.Black
        Me.txtTotalCurrentMinus1Expenses.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtTotalCurrentMinus1Expenses.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalCurrentMinus1Expenses.Location = New System.Drawing.Point(700, 280)
        Me.txtTotalCurrentMinus1Expenses.Name = "txtTotalCurrentMinus1Expenses"
        Me.txtTotalCurrentMinus1Expenses.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtTotalCurrentMinus1Expenses.ReadOnly = True
        Me.txtTotalCurrentMinus1Expenses.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalCurrentMinus1Expenses.TabIndex = 278
        Me.txtTotalCurrentMinus1Expenses.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtTotalCurrentMinus1Expenses.Value = Nothing
        '
        'txtTotalCurrentExpenses
        '
        Me.txtTotalCurrentExpenses.AutoScroll = False
        Me.txtTotalCurrentExpenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentExpenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalCurrentExpenses.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Me.txtTotalCurrentExpenses.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTotalCurrentExpenses.EditMode = CType(1, Janus.Windows.GridEX.NumericEditMode)
        Me.txtTotalCurrentExpenses.ForeColor = System.Drawing.Color.Black
        Me.txtTotalCurrentExpenses.FormatMask = CType(1, Janus.Windows.GridEX.NumericEditFormatMask)
        Me.txtTotalCurrentExpenses.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalCurrentExpenses.Location = New System.Drawing.Point(700, 304)
        Me.txtTotalCurrentExpenses.Name = "txtTotalCurrentExpenses"
        Me.txtTotalCurrentExpenses.NullBehavior = CType(1, Janus.Windows.GridEX.NumericEditNullBehavior)
        Me.txtTotalCurrentExpenses.ReadOnly = True
        Me.txtTotalCurrentExpenses.Size = New System.Drawing.Size(92, 21)
        Me.txtTotalCurrentExpenses.TabIndex = 276
        Me.txtTotalCurrentExpenses.TextAlignment = CType(3, Janus.Windows.GridEX.TextAlignment)
        Me.txtTotalCurrentExpenses.Value = Nothing
        '
        'cmdExportExpensesToExcel
        '
        Me.cmdExportExpensesToExcel.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExportExpensesToExcel.Location = New System.Drawing.Point(16, 328)
        Me.cmdExportExpensesToExcel.Name = "cmdExportExpensesToExcel"
        Me.cmdExportExpensesToExcel.Size = New System.Drawing.Size(116, 20)
        Me.cmdExportExpensesToExcel.TabIndex = 266
        Me.cmdExportExpensesToExcel.Text = "Export To Excel"
        '
        'cmdDeleteExpense
        '
        Me.cmdDeleteExpense.Enabled = False
        Me.cmdDeleteExpense.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteExpense.Location = New System.Drawing.Point(16, 256)
        Me.cmdDeleteExpense.Name = "cmdDeleteExpense"
        Me.cmdDeleteExpense.Size = New System.Drawing.Size(116, 20)
        Me.cmdDeleteExpense.TabIndex = 256
        Me.cmdDeleteExpense.Text = "Delete Expense"
        '
        'lblExpensesCount
        '
        Me.lblExpensesCount.BackColor = System.Drawing.Color.Transparent
        Me.lblExpensesCount.ForeColor = System.Drawing.Color.Black
        Me.lblExpensesCount.Location = New System.Drawing.Point(12, 8)
        Me.lblExpensesCount.Name = "lblExpensesCount"
        Me.lblExpensesCount.Size = New System.Drawing.Size(780, 20)
        Me.lblExpensesCount.TabIndex = 259
        Me.lblExpensesCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gexExpenses
        '
        Me.gexExpenses.EditorsControlStyle.ButtonAppearance = CType(0, Janus.Windows.GridEX.ButtonAppearance)
        Me.gexExpenses.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gexExpenses.Location = New System.Drawing.Point(8, 28)
        Me.gexExpenses.Name = "gexExpenses"
        Me.gexExpenses.Size = New System.Drawing.Size(788, 220)
        Me.gexExpenses.TabIndex = 255
        Me.gexExpenses.VisualStyle = CType(2, Janus.Windows.GridEX.VisualStyle)
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdExit.Location = New System.Drawing.Point(409, 320)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(72, 25)
        Me.cmdExit.TabIndex = 27
        Me.cmdExit.Text = "Close"
        '
        'ExpenseForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(802, 356)
        Me.Controls.Add(Me.gbBackground)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExpenseForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Expenses - Expanded View"
        CType(Me.gbBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBackground.ResumeLayout(False)
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
