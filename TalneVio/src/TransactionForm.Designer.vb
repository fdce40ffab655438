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
        Me.lblStatus = New SRCustomControls.SRLabel
        Me.cmbStatus = New SRCustomControls.SRUIComboBox
        Me.lblPrice = New SRCustomControls.SRLabel
        Me.txtPrice = New SRCustomControls.SRTextBoxCurrency
        Me.lblDate = New SRCustomControls.SRLabel
        Me.txtDate = New Janus.Windows.CalendarCombo.CalendarCombo
        Me.lblDealCreator = New SRCustomControls.SRLabel
        Me.cmbDealCreator = New SRCustomControls.SRUIComboBox
        Me.lblDirectOrBrokerage = New SRCustomControls.SRLabel
        Me.cmbDirectOrBrokerage = New SRCustomControls.SRUIComboBox
        Me.tabDeal = New Janus.Windows.UI.Tab.UITab
        Me.pgItems = New Janus.Windows.UI.Tab.UITabPage
        Me.cmdNewItem = New SRCustomControls.SRButton
        Me.cmdDeleteItem = New SRCustomControls.SRButton
        Me.cmdSelectItem = New SRCustomControls.SRButton
        Me.pgFinancials = New Janus.Windows.UI.Tab.UITabPage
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
        Me.cmdFindContacts = New SRCustomControls.SRButton
        Me.cmdEmail = New SRCustomControls.SRButton
        Me.cmdPrint = New SRCustomControls.SRButton
        Me.cmdSaveFake = New SRCustomControls.SRButton
        Me.cmdClose = New SRCustomControls.SRButton
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.tabDeal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDeal.SuspendLayout()
        Me.pgItems.SuspendLayout()
        Me.pgFinancials.SuspendLayout()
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
        Me.BackPanel.Controls.Add(Me.lblStatus)
        Me.BackPanel.Controls.Add(Me.cmbStatus)
        Me.BackPanel.Controls.Add(Me.lblPrice)
        Me.BackPanel.Controls.Add(Me.txtPrice)
        Me.BackPanel.Controls.Add(Me.lblDate)
        Me.BackPanel.Controls.Add(Me.txtDate)
        Me.BackPanel.Controls.Add(Me.lblDealCreator)
        Me.BackPanel.Controls.Add(Me.cmbDealCreator)
        Me.BackPanel.Controls.Add(Me.lblDirectOrBrokerage)
        Me.BackPanel.Controls.Add(Me.cmbDirectOrBrokerage)
        Me.BackPanel.Controls.Add(Me.tabDeal)
        Me.BackPanel.Controls.Add(Me.cmdFindContacts)
        Me.BackPanel.Controls.Add(Me.cmdEmail)
        Me.BackPanel.Controls.Add(Me.cmdPrint)
        Me.BackPanel.Controls.Add(Me.cmdSaveFake)
        Me.BackPanel.Controls.Add(Me.cmdClose)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(816, 536)
        Me.BackPanel.TabIndex = 0
        '
        'lblDealName
        '
        Me.lblDealName.Location = New System.Drawing.Point(12, 16)
        Me.lblDealName.Name = "lblDealName"
        Me.lblDealName.Size = New System.Drawing.Size(96, 16)
        Me.lblDealName.Text = "Transaction Name"
        '
        'txtDealName
        '
        Me.txtDealName.Location = New System.Drawing.Point(110, 14)
        Me.txtDealName.Name = "txtDealName"
        Me.txtDealName.Size = New System.Drawing.Size(150, 20)
        Me.txtDealName.TabIndex = 1
        '
        'lblDealType
        '
        Me.lblDealType.Location = New System.Drawing.Point(276, 16)
        Me.lblDealType.Name = "lblDealType"
        Me.lblDealType.Size = New System.Drawing.Size(96, 16)
        Me.lblDealType.Text = "Transaction Type"
        '
        'txtDealType
        '
        Me.txtDealType.Location = New System.Drawing.Point(374, 14)
        Me.txtDealType.Name = "txtDealType"
        Me.txtDealType.ReadOnly = True
        Me.txtDealType.Size = New System.Drawing.Size(150, 20)
        Me.txtDealType.TabIndex = 2
        '
        'lblPropertyName
        '
        Me.lblPropertyName.Location = New System.Drawing.Point(540, 16)
        Me.lblPropertyName.Name = "lblPropertyName"
        Me.lblPropertyName.Size = New System.Drawing.Size(96, 16)
        Me.lblPropertyName.Text = "Property"
        '
        'txtPropertyName
        '
        Me.txtPropertyName.Location = New System.Drawing.Point(638, 14)
        Me.txtPropertyName.Name = "txtPropertyName"
        Me.txtPropertyName.ReadOnly = True
        Me.txtPropertyName.Size = New System.Drawing.Size(166, 20)
        Me.txtPropertyName.TabIndex = 3
        '
        'lblMainContact
        '
        Me.lblMainContact.Location = New System.Drawing.Point(12, 42)
        Me.lblMainContact.Name = "lblMainContact"
        Me.lblMainContact.Size = New System.Drawing.Size(96, 16)
        Me.lblMainContact.Text = "Main Contact"
        '
        'cmbMainContact
        '
        Me.cmbMainContact.Location = New System.Drawing.Point(110, 40)
        Me.cmbMainContact.Name = "cmbMainContact"
        Me.cmbMainContact.Size = New System.Drawing.Size(150, 20)
        Me.cmbMainContact.TabIndex = 4
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(276, 42)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(96, 16)
        Me.lblStatus.Text = "Status"
        '
        'cmbStatus
        '
        Me.cmbStatus.Location = New System.Drawing.Point(374, 40)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(150, 20)
        Me.cmbStatus.TabIndex = 5
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(540, 42)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(96, 16)
        Me.lblPrice.Text = "Price"
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(638, 40)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(166, 20)
        Me.txtPrice.TabIndex = 6
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(12, 68)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(96, 16)
        Me.lblDate.Text = "Date"
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(110, 66)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(150, 20)
        Me.txtDate.TabIndex = 7
        '
        'lblDealCreator
        '
        Me.lblDealCreator.Location = New System.Drawing.Point(276, 68)
        Me.lblDealCreator.Name = "lblDealCreator"
        Me.lblDealCreator.Size = New System.Drawing.Size(96, 16)
        Me.lblDealCreator.Text = "Deal Creator"
        '
        'cmbDealCreator
        '
        Me.cmbDealCreator.Location = New System.Drawing.Point(374, 66)
        Me.cmbDealCreator.Name = "cmbDealCreator"
        Me.cmbDealCreator.Size = New System.Drawing.Size(150, 20)
        Me.cmbDealCreator.TabIndex = 8
        '
        'lblDirectOrBrokerage
        '
        Me.lblDirectOrBrokerage.Location = New System.Drawing.Point(540, 68)
        Me.lblDirectOrBrokerage.Name = "lblDirectOrBrokerage"
        Me.lblDirectOrBrokerage.Size = New System.Drawing.Size(96, 16)
        Me.lblDirectOrBrokerage.Text = "Direct or Brokerage"
        '
        'cmbDirectOrBrokerage
        '
        Me.cmbDirectOrBrokerage.Location = New System.Drawing.Point(638, 66)
        Me.cmbDirectOrBrokerage.Name = "cmbDirectOrBrokerage"
        Me.cmbDirectOrBrokerage.Size = New System.Drawing.Size(166, 20)
        Me.cmbDirectOrBrokerage.TabIndex = 9
        '
        'tabDeal
        '
        Me.tabDeal.Controls.Add(Me.pgItems)
        Me.tabDeal.Controls.Add(Me.pgFinancials)
        Me.tabDeal.Location = New System.Drawing.Point(4, 96)
        Me.tabDeal.Name = "tabDeal"
        Me.tabDeal.Size = New System.Drawing.Size(808, 396)
        Me.tabDeal.TabIndex = 10
        Me.tabDeal.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgItems, Me.pgFinancials})
        '
        'pgItems
        '
        Me.pgItems.Controls.Add(Me.cmdNewItem)
        Me.pgItems.Controls.Add(Me.cmdDeleteItem)
        Me.pgItems.Controls.Add(Me.cmdSelectItem)
        Me.pgItems.Location = New System.Drawing.Point(1, 21)
        Me.pgItems.Name = "pgItems"
        Me.pgItems.Size = New System.Drawing.Size(806, 374)
        Me.pgItems.TabIndex = 11
        Me.pgItems.Text = "Bids"
        '
        'cmdNewItem
        '
        Me.cmdNewItem.BackColor = System.Drawing.Color.White
        Me.cmdNewItem.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNewItem.Location = New System.Drawing.Point(8, 318)
        Me.cmdNewItem.Name = "cmdNewItem"
        Me.cmdNewItem.Size = New System.Drawing.Size(68, 24)
        Me.cmdNewItem.TabIndex = 12
        Me.cmdNewItem.Text = "New"
        '
        'cmdDeleteItem
        '
        Me.cmdDeleteItem.BackColor = System.Drawing.Color.White
        Me.cmdDeleteItem.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdDeleteItem.Location = New System.Drawing.Point(80, 318)
        Me.cmdDeleteItem.Name = "cmdDeleteItem"
        Me.cmdDeleteItem.Size = New System.Drawing.Size(68, 24)
        Me.cmdDeleteItem.TabIndex = 13
        Me.cmdDeleteItem.Text = "Delete"
        '
        'cmdSelectItem
        '
        Me.cmdSelectItem.BackColor = System.Drawing.Color.White
        Me.cmdSelectItem.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSelectItem.Location = New System.Drawing.Point(152, 318)
        Me.cmdSelectItem.Name = "cmdSelectItem"
        Me.cmdSelectItem.Size = New System.Drawing.Size(68, 24)
        Me.cmdSelectItem.TabIndex = 14
        Me.cmdSelectItem.Text = "Select"
        '
        'pgFinancials
        '
        Me.pgFinancials.Controls.Add(Me.lblRentRoll)
        Me.pgFinancials.Controls.Add(Me.gexRentRoll)
        Me.pgFinancials.Controls.Add(Me.lblTotalRentRoll)
        Me.pgFinancials.Controls.Add(Me.txtTotalRentRoll)
        Me.pgFinancials.Controls.Add(Me.lblOtherIncome)
        Me.pgFinancials.Controls.Add(Me.txtOtherIncome)
        Me.pgFinancials.Controls.Add(Me.lblTotalRentalIncome)
        Me.pgFinancials.Controls.Add(Me.txtTotalRentalIncome)
        Me.pgFinancials.Controls.Add(Me.lblExpenses)
        Me.pgFinancials.Controls.Add(Me.gexExpenses)
        Me.pgFinancials.Controls.Add(Me.lblTotalExpenses)
        Me.pgFinancials.Controls.Add(Me.txtTotalCurrentExpenses)
        Me.pgFinancials.Controls.Add(Me.txtTotalCurrentMinus1Expenses)
        Me.pgFinancials.Controls.Add(Me.txtTotalCurrentMinus2Expenses)
        Me.pgFinancials.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.pgFinancials.Location = New System.Drawing.Point(1, 21)
        Me.pgFinancials.Name = "pgFinancials"
        Me.pgFinancials.Size = New System.Drawing.Size(806, 374)
        Me.pgFinancials.TabIndex = 15
        Me.pgFinancials.Text = "Financials"
        '
        'lblRentRoll
        '
        Me.lblRentRoll.Location = New System.Drawing.Point(12, 8)
        Me.lblRentRoll.Name = "lblRentRoll"
        Me.lblRentRoll.Size = New System.Drawing.Size(100, 16)
        Me.lblRentRoll.Text = "Rent Roll"
        '
        'gexRentRoll
        '
        Me.gexRentRoll.Location = New System.Drawing.Point(12, 26)
        Me.gexRentRoll.Name = "gexRentRoll"
        Me.gexRentRoll.Size = New System.Drawing.Size(780, 130)
        Me.gexRentRoll.TabIndex = 16
        '
        'lblTotalRentRoll
        '
        Me.lblTotalRentRoll.Location = New System.Drawing.Point(12, 166)
        Me.lblTotalRentRoll.Name = "lblTotalRentRoll"
        Me.lblTotalRentRoll.Size = New System.Drawing.Size(90, 16)
        Me.lblTotalRentRoll.Text = "Total Rent Roll"
        '
        'txtTotalRentRoll
        '
        Me.txtTotalRentRoll.Location = New System.Drawing.Point(104, 164)
        Me.txtTotalRentRoll.Name = "txtTotalRentRoll"
        Me.txtTotalRentRoll.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentRoll.TabIndex = 17
        '
        'lblOtherIncome
        '
        Me.lblOtherIncome.Location = New System.Drawing.Point(212, 166)
        Me.lblOtherIncome.Name = "lblOtherIncome"
        Me.lblOtherIncome.Size = New System.Drawing.Size(80, 16)
        Me.lblOtherIncome.Text = "Other Income"
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.Location = New System.Drawing.Point(296, 164)
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtOtherIncome.TabIndex = 18
        '
        'lblTotalRentalIncome
        '
        Me.lblTotalRentalIncome.Location = New System.Drawing.Point(404, 166)
        Me.lblTotalRentalIncome.Name = "lblTotalRentalIncome"
        Me.lblTotalRentalIncome.Size = New System.Drawing.Size(112, 16)
        Me.lblTotalRentalIncome.Text = "Total Rental Income"
        '
        'txtTotalRentalIncome
        '
        Me.txtTotalRentalIncome.Location = New System.Drawing.Point(524, 164)
        Me.txtTotalRentalIncome.Name = "txtTotalRentalIncome"
        Me.txtTotalRentalIncome.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalRentalIncome.TabIndex = 19
        '
        'lblExpenses
        '
        Me.lblExpenses.Location = New System.Drawing.Point(12, 196)
        Me.lblExpenses.Name = "lblExpenses"
        Me.lblExpenses.Size = New System.Drawing.Size(100, 16)
        Me.lblExpenses.Text = "Expenses"
        '
        'gexExpenses
        '
        Me.gexExpenses.Location = New System.Drawing.Point(12, 214)
        Me.gexExpenses.Name = "gexExpenses"
        Me.gexExpenses.Size = New System.Drawing.Size(780, 130)
        Me.gexExpenses.TabIndex = 20
        '
        'lblTotalExpenses
        '
        Me.lblTotalExpenses.Location = New System.Drawing.Point(12, 352)
        Me.lblTotalExpenses.Name = "lblTotalExpenses"
        Me.lblTotalExpenses.Size = New System.Drawing.Size(90, 16)
        Me.lblTotalExpenses.Text = "Total Expenses"
        '
        'txtTotalCurrentExpenses
        '
        Me.txtTotalCurrentExpenses.Location = New System.Drawing.Point(104, 350)
        Me.txtTotalCurrentExpenses.Name = "txtTotalCurrentExpenses"
        Me.txtTotalCurrentExpenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentExpenses.TabIndex = 21
        '
        'txtTotalCurrentMinus1Expenses
        '
        Me.txtTotalCurrentMinus1Expenses.Location = New System.Drawing.Point(212, 350)
        Me.txtTotalCurrentMinus1Expenses.Name = "txtTotalCurrentMinus1Expenses"
        Me.txtTotalCurrentMinus1Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus1Expenses.TabIndex = 22
        '
        'txtTotalCurrentMinus2Expenses
        '
        Me.txtTotalCurrentMinus2Expenses.Location = New System.Drawing.Point(320, 350)
        Me.txtTotalCurrentMinus2Expenses.Name = "txtTotalCurrentMinus2Expenses"
        Me.txtTotalCurrentMinus2Expenses.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCurrentMinus2Expenses.TabIndex = 23
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(440, 350)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(200, 20)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 24
        Me.chkPropertyFinancialMarkToSave.Text = "Save Property Financials"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'cmdFindContacts
        '
        Me.cmdFindContacts.BackColor = System.Drawing.Color.White
        Me.cmdFindContacts.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdFindContacts.Location = New System.Drawing.Point(12, 502)
        Me.cmdFindContacts.Name = "cmdFindContacts"
        Me.cmdFindContacts.Size = New System.Drawing.Size(150, 24)
        Me.cmdFindContacts.TabIndex = 25
        Me.cmdFindContacts.Text = "Find Matching Contacts"
        '
        'cmdEmail
        '
        Me.cmdEmail.BackColor = System.Drawing.Color.White
        Me.cmdEmail.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEmail.Location = New System.Drawing.Point(170, 502)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(80, 24)
        Me.cmdEmail.TabIndex = 26
        Me.cmdEmail.Text = "E-mail"
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrint.Location = New System.Drawing.Point(258, 502)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 24)
        Me.cmdPrint.TabIndex = 27
        Me.cmdPrint.Text = "Print"
        '
        'cmdSaveFake
        '
        Me.cmdSaveFake.BackColor = System.Drawing.Color.White
        Me.cmdSaveFake.Enabled = False
        Me.cmdSaveFake.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSaveFake.Location = New System.Drawing.Point(640, 502)
        Me.cmdSaveFake.Name = "cmdSaveFake"
        Me.cmdSaveFake.Size = New System.Drawing.Size(80, 24)
        Me.cmdSaveFake.TabIndex = 28
        Me.cmdSaveFake.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.White
        Me.cmdClose.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClose.Location = New System.Drawing.Point(728, 502)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdClose.TabIndex = 29
        Me.cmdClose.Text = "Close"
        '
        'TransactionForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(816, 536)
        Me.Controls.Add(Me.BackPanel)
        Me.Name = "TransactionForm"
        Me.Text = "Transaction"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.tabDeal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexRentRoll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gexExpenses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgItems.ResumeLayout(False)
        Me.pgFinancials.ResumeLayout(False)
        Me.tabDeal.ResumeLayout(False)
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
    Friend WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents cmbStatus As SRCustomControls.SRUIComboBox
    Friend WithEvents lblPrice As SRCustomControls.SRLabel
    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents lblDate As SRCustomControls.SRLabel
    Friend WithEvents txtDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblDealCreator As SRCustomControls.SRLabel
    Friend WithEvents cmbDealCreator As SRCustomControls.SRUIComboBox
    Friend WithEvents lblDirectOrBrokerage As SRCustomControls.SRLabel
    Friend WithEvents cmbDirectOrBrokerage As SRCustomControls.SRUIComboBox
    Friend WithEvents tabDeal As Janus.Windows.UI.Tab.UITab
    Friend WithEvents pgItems As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdNewItem As SRCustomControls.SRButton
    Friend WithEvents cmdDeleteItem As SRCustomControls.SRButton
    Friend WithEvents cmdSelectItem As SRCustomControls.SRButton
    Friend WithEvents pgFinancials As Janus.Windows.UI.Tab.UITabPage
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
    Friend WithEvents cmdFindContacts As SRCustomControls.SRButton
    Friend WithEvents cmdEmail As SRCustomControls.SRButton
    Friend WithEvents cmdPrint As SRCustomControls.SRButton
    Public WithEvents cmdSaveFake As SRCustomControls.SRButton
    Friend WithEvents cmdClose As SRCustomControls.SRButton
End Class
