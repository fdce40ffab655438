<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransactionForm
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
        Me.BackPanel = New Janus.Windows.EditControls.UIGroupBox
        Me.lblDealName = New SRCustomControls.SRLabel
        Me.txtDealName = New SRCustomControls.SRTextBox
        Me.lblDealType = New SRCustomControls.SRLabel
        Me.txtDealType = New SRCustomControls.SRTextBox
        Me.lblPropertyName = New SRCustomControls.SRLabel
        Me.txtPropertyName = New SRCustomControls.SRTextBox
        Me.lblMainContact = New SRCustomControls.SRLabel
        Me.cmbMainContact = New SRCustomControls.SRUIComboBox
        Me.lblRentRoll = New SRCustomControls.SRLabel
        Me.gexRentRoll = New Janus.Windows.GridEX.GridEX
        Me.lblTotalRentRoll = New SRCustomControls.SRLabel
        Me.txtTotalRentRoll = New SRCustomControls.SRTextBoxCurrency
        Me.lblOtherIncome = New SRCustomControls.SRLabel
        Me.txtOtherIncome = New SRCustomControls.SRTextBoxCurrency
        Me.lblTotalRentalIncome = New SRCustomControls.SRLabel
        Me.txtTotalRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.lblExpenses = New SRCustomControls.SRLabel
        Me.gexExpenses = New Janus.Windows.GridEX.GridEX
        Me.lblTotalExpenses = New SRCustomControls.SRLabel
        Me.txtTotalCurrentExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentMinus1Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.txtTotalCurrentMinus2Expenses = New SRCustomControls.SRTextBoxCurrency
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        Me.cmdSaveFake = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BackColor = System.Drawing.Color.White
        Me.BackPanel.Controls.Add(Me.lblDealName)
        Me.BackPanel.Controls.Add(Me.txtDealName)
        Me.BackPanel.Controls.Add(Me.lblDealType)
        Me.BackPanel.Controls.Add(Me.txtDealType)
        Me.BackPanel.Controls.Add(Me.lblPropertyName)
        Me.BackPanel.Controls.Add(Me.txtPropertyName)
        Me.BackPanel.Controls.Add(Me.lblMainContact)
        Me.BackPanel.Controls.Add(Me.cmbMainContact)
        Me.BackPanel.Controls.Add(Me.lblRentRoll)
        Me.BackPanel.Controls.Add(Me.gexRentRoll)
        Me.BackPanel.Controls.Add(Me.lblTotalRentRoll)
        Me.BackPanel.Controls.Add(Me.txtTotalRentRoll)
        Me.BackPanel.Controls.Add(Me.lblOtherIncome)
        Me.BackPanel.Controls.Add(Me.txtOtherIncome)
        Me.BackPanel.Controls.Add(Me.lblTotalRentalIncome)
        Me.BackPanel.Controls.Add(Me.txtTotalRentalIncome)
        Me.BackPanel.Controls.Add(Me.lblExpenses)
        Me.BackPanel.Controls.Add(Me.gexExpenses)
        Me.BackPanel.Controls.Add(Me.lblTotalExpenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentExpenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentMinus1Expenses)
        Me.BackPanel.Controls.Add(Me.txtTotalCurrentMinus2Expenses)
        Me.BackPanel.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.BackPanel.Controls.Add(Me.cmdSaveFake)
        Me.BackPanel.Controls.Add(Me.cmdClose)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(640, 520)
        Me.BackPanel.TabIndex = 0
        '
        'lblDealName
        '
        Me.lblDealName.Location = New System.Drawing.Point(12, 16)
        Me.lblDealName.Name = "lblDealName"
        Me.lblDealName.Size = New System.Drawing.Size(100, 16)
        Me.lblDealName.Text = "Transaction Name"
        '
        'txtDealName
        '
        Me.txtDealName.Location = New System.Drawing.Point(120, 14)
        Me.txtDealName.Name = "txtDealName"
        Me.txtDealName.Size = New System.Drawing.Size(200, 20)
        Me.txtDealName.TabIndex = 1
        '
        'lblDealType
        '
        Me.lblDealType.Location = New System.Drawing.Point(336, 16)
        Me.lblDealType.Name = "lblDealType"
        Me.lblDealType.Size = New System.Drawing.Size(90, 16)
        Me.lblDealType.Text = "Transaction Type"
        '
        'txtDealType
        '
        Me.txtDealType.Location = New System.Drawing.Point(432, 14)
        Me.txtDealType.Name = "txtDealType"
        Me.txtDealType.ReadOnly = True
        Me.txtDealType.Size = New System.Drawing.Size(192, 20)
        Me.txtDealType.TabIndex = 2
        '
        'lblPropertyName
        '
        Me.lblPropertyName.Location = New System.Drawing.Point(12, 42)
        Me.lblPropertyName.Name = "lblPropertyName"
        Me.lblPropertyName.Size = New System.Drawing.Size(100, 16)
        Me.lblPropertyName.Text = "Property"
        '
        'txtPropertyName
        '
        Me.txtPropertyName.Location = New System.Drawing.Point(120, 40)
        Me.txtPropertyName.Name = "txtPropertyName"
        Me.txtPropertyName.ReadOnly = True
        Me.txtPropertyName.Size = New System.Drawing.Size(200, 20)
        Me.txtPropertyName.TabIndex = 3
        '
        'lblMainContact
        '
        Me.lblMainContact.Location = New System.Drawing.Point(336, 42)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(90, 16)
        Me.lblMainContact.Text = "Main Contact"
        '
        'cmbMainContact
        '
        Me.cmbMainContact.Location = New System.Drawing.Point(432, 40)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(192, 20)
        Me.cmbMainContact.TabIndex = 4
        '
        'lblRentRoll
        '
        Me.lblRentRoll.Location = New System.Drawing.Point(12, 72)
        Me.lblRentRoll.Name = "lblRentRoll"
        Me.lblRentRoll.Size = New System.Drawing.Size(100, 16)
        Me.lblRentRoll.Text = "Rent Roll"
        '
        'gexRentRoll
        '
        Me.gexRentRoll.Location = New System.Drawing.Point(12, 90)
        Me.gexRentRoll.Name = "gexRentRoll"
        Me.gexRentRoll.Size = New System.Drawing.Size(612, 130)
        Me.gexRentRoll.TabIndex = 5
        '
        'lblTotalRentRoll
        '
        Me.lblTotalRentRoll.Location = New System.Drawing.Point(12, 230)
        Me.lblTotalRentRoll.Name = "lblTotalRentRoll"
        Me.lblTotalRentRoll.Size = New System.Drawing.Size(90, 16)
        Me.lblTotalRentRoll.Text = "Total Rent Roll"
        '
        'txtTotalRentRoll
        '
        Me.txtTotalRentRoll.Location = New System.Drawing.Point(104, 228)
        Me.txtTotalRentRoll.Name = "txtTotalRentRoll"
        Me.txtTotalRentRoll.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentRoll.TabIndex = 6
        '
        'lblOtherIncome
        '
        Me.lblOtherIncome.Location = New System.Drawing.Point(212, 230)
        Me.lblOtherIncome.Name = "lblOtherIncome"
        Me.lblOtherIncome.Size = New System.Drawing.Size(80, 16)
        Me.lblOtherIncome.Text = "Other Income"
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.Location = New System.Drawing.Point(296, 228)
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtOtherIncome.TabIndex = 7
        '
        'lblTotalRentalIncome
        '
        Me.lblTotalRentalIncome.Location = New System.Drawing.Point(404, 230)
        Me.lblTotalRentalIncome.Name = "lblTotalRentalIncome"
        Me.lblTotalRentalIncome.Size = New System.Drawing.Size(112, 16)
        Me.lblTotalRentalIncome.Text = "Total Rental Income"
        '
        'txtTotalRentalIncome
        '
        Me.txtTotalRentalIncome.Location = New System.Drawing.Point(524, 228)
        Me.txtTotalRentalIncome.Name = "txtTotalRentalIncome"
        Me.txtTotalRentalIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentalIncome.TabIndex = 8
        '
        'lblExpenses
        '
        Me.lblExpenses.Location = New System.Drawing.Point(12, 260)
        Me.lblExpenses.Name = "lblExpenses"
        Me.lblExpenses.Size = New System.Drawing.Size(100, 16)
        Me.lblExpenses.Text = "Expenses"
        '
        'gexExpenses
        '
        Me.gexExpenses.Location = New System.Drawing.Point(12, 278)
        Me.gexExpenses.Name = "gexExpenses"
        Me.gexExpenses.Size = New System.Drawing.Size(612, 130)
        Me.gexExpenses.TabIndex = 9
        '
        'lblTotalExpenses
        '
        Me.lblTotalExpenses.Location = New System.Drawing.Point(12, 418)
        Me.lblTotalExpenses.Name = "lblTotalExpenses"
        Me.lblTotalExpenses.Size = New System.Drawing.Size(90, 16)
        Me.lblTotalExpenses.Text = "Total Expenses"
        '
        'txtTotalCurrentExpenses
        '
        Me.txtTotalCurrentExpenses.Location = New System.Drawing.Point(104, 416)
        Me.txtTotalCurrentExpenses.Name = "txtTotalCurrentExpenses"
        Me.txtTotalCurrentExpenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentExpenses.TabIndex = 10
        '
        'txtTotalCurrentMinus1Expenses
        '
        Me.txtTotalCurrentMinus1Expenses.Location = New System.Drawing.Point(212, 416)
        Me.txtTotalCurrentMinus1Expenses.Name = "txtTotalCurrentMinus1Expenses"
        Me.txtTotalCurrentMinus1Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus1Expenses.TabIndex = 11
        '
        'txtTotalCurrentMinus2Expenses
        '
        Me.txtTotalCurrentMinus2Expenses.Location = New System.Drawing.Point(320, 416)
        Me.txtTotalCurrentMinus2Expenses.Name = "txtTotalCurrentMinus2Expenses"
        Me.txtTotalCurrentMinus2Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus2Expenses.TabIndex = 12
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(12, 446)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(200, 20)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 13
        Me.chkPropertyFinancialMarkToSave.Text = "Save Property Financials"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'cmdSaveFake
        '
        Me.cmdSaveFake.BackColor = System.Drawing.Color.White
        Me.cmdSaveFake.Enabled = False
        Me.cmdSaveFake.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveFake.Location = New System.Drawing.Point(456, 480)
        Me.cmdSaveFake.Name = "cmdSaveFake"
        Me.cmdSaveFake.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveFake.TabIndex = 14
        Me.cmdSaveFake.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.White
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(544, 480)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "Close"
        '
        'TransactionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(640, 520)
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransactionForm"
        Me.Text = "Transaction"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents lblDealName As SRCustomControls.SRLabel
    Friend WithEvents txtDealName As SRCustomControls.SRTextBox
    Friend WithEvents lblDealType As SRCustomControls.SRLabel
    Friend WithEvents txtDealType As SRCustomControls.SRTextBox
    Friend WithEvents lblPropertyName As SRCustomControls.SRLabel
    Friend WithEvents txtPropertyName As SRCustomControls.SRTextBox
    Friend WithEvents lblMainContact As SRCustomControls.SRLabel
    Friend WithEvents cmbMainContact As SRCustomControls.SRUIComboBox
    Friend WithEvents lblRentRoll As SRCustomControls.SRLabel
    Public WithEvents gexRentRoll As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblTotalRentRoll As SRCustomControls.SRLabel
    Public WithEvents txtTotalRentRoll As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblOtherIncome As SRCustomControls.SRLabel
    Public WithEvents txtOtherIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblTotalRentalIncome As SRCustomControls.SRLabel
    Public WithEvents txtTotalRentalIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblExpenses As SRCustomControls.SRLabel
    Public WithEvents gexExpenses As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblTotalExpenses As SRCustomControls.SRLabel
    Public WithEvents txtTotalCurrentExpenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents txtTotalCurrentMinus1Expenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents txtTotalCurrentMinus2Expenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox
    Public WithEvents cmdSaveFake As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
End Class
