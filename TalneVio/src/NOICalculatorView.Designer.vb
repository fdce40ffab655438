<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NOICalculatorView
    Inherits TalneVio.CalculatorView

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Save
        Call SavePropertyFinancial()
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtManagementExpensePercent As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel43 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents txtVacancyPercent As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel104 As SRCustomControls.SRLabel
    Friend WithEvents txtNOIBeforeRR As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel103 As SRCustomControls.SRLabel
    Friend WithEvents txtNOIAfterRR As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel102 As SRCustomControls.SRLabel
    Friend WithEvents txtTotalReserveAndExpenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel101 As SRCustomControls.SRLabel
    Friend WithEvents txtEffectiveGrossIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtVacancyDollars As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel99 As SRCustomControls.SRLabel
    Friend WithEvents txtReplacementReserve As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel97 As SRCustomControls.SRLabel
    Friend WithEvents txtManagementExpenseDollars As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel98 As SRCustomControls.SRLabel
    Friend WithEvents txtOtherExpenses As SRCustomControls.SRTextBoxCurrency
    Public WithEvents SrLabel96 As SRCustomControls.SRLabel
    Friend WithEvents txtOtherIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtRentalIncome As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents cmdReplacementReserve As SRCustomControls.SRButton
    Public WithEvents SrLabel84 As SRCustomControls.SRLabel
    Public WithEvents SrLabel100 As SRCustomControls.SRLabel
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents chkPropertyFinancialMarkToSave As SRCustomControls.SRCheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtManagementExpensePercent = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel43 = New SRCustomControls.SRLabel
        Me.SrLabel6 = New SRCustomControls.SRLabel
        Me.txtVacancyPercent = New SRCustomControls.SRTextBoxDecimal
        Me.SrLabel104 = New SRCustomControls.SRLabel
        Me.txtNOIBeforeRR = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel103 = New SRCustomControls.SRLabel
        Me.txtNOIAfterRR = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel102 = New SRCustomControls.SRLabel
        Me.txtTotalReserveAndExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel101 = New SRCustomControls.SRLabel
        Me.txtEffectiveGrossIncome = New SRCustomControls.SRTextBoxCurrency
        Me.txtVacancyDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel99 = New SRCustomControls.SRLabel
        Me.txtReplacementReserve = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel97 = New SRCustomControls.SRLabel
        Me.txtManagementExpenseDollars = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel98 = New SRCustomControls.SRLabel
        Me.txtOtherExpenses = New SRCustomControls.SRTextBoxCurrency
        Me.SrLabel96 = New SRCustomControls.SRLabel
        Me.txtOtherIncome = New SRCustomControls.SRTextBoxCurrency
        Me.txtRentalIncome = New SRCustomControls.SRTextBoxCurrency
        Me.cmdReplacementReserve = New SRCustomControls.SRButton
        Me.SrLabel84 = New SRCustomControls.SRLabel
        Me.SrLabel100 = New SRCustomControls.SRLabel
        Me.SrLabel3 = New SRCustomControls.SRLabel
        Me.cmdClear = New SRCustomControls.SRButton
        Me.chkPropertyFinancialMarkToSave = New SRCustomControls.SRCheckBox
        Me.SuspendLayout()
        '
        'txtManagementExpensePercent
        '
        Me.txtManagementExpensePercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtManagementExpensePercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtManagementExpensePercent.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementExpensePercent.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtManagementExpensePercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementExpensePercent.FormatString = "#,##0.00"
        Me.txtManagementExpensePercent.Location = New System.Drawing.Point(120, 176)
        Me.txtManagementExpensePercent.Name = "txtManagementExpensePercent"
        Me.txtManagementExpensePercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtManagementExpensePercent.Size = New System.Drawing.Size(28, 21)
        Me.txtManagementExpensePercent.TabIndex = 5
        Me.txtManagementExpensePercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtManagementExpensePercent.Value = Nothing
        '
        'SrLabel43
        '
        Me.SrLabel43.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel43.ForeColor = System.Drawing.Color.Black
        Me.SrLabel43.Location = New System.Drawing.Point(120, 176)
        Me.SrLabel43.Name = "SrLabel43"
        Me.SrLabel43.Size = New System.Drawing.Size(64, 24)
        Me.SrLabel43.TabIndex = 339
        Me.SrLabel43.Text = "% Or"
        Me.SrLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel6
        '
        Me.SrLabel6.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel6.ForeColor = System.Drawing.Color.Black
        Me.SrLabel6.Location = New System.Drawing.Point(40, 328)
        Me.SrLabel6.Name = "SrLabel6"
        Me.SrLabel6.Size = New System.Drawing.Size(216, 24)
        Me.SrLabel6.TabIndex = 337
        Me.SrLabel6.Text = "*RR = Replacement Reserve"
        Me.SrLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtVacancyPercent
        '
        Me.txtVacancyPercent.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtVacancyPercent.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtVacancyPercent.ButtonFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVacancyPercent.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtVacancyPercent.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVacancyPercent.FormatString = "#,##0.00"
        Me.txtVacancyPercent.Location = New System.Drawing.Point(120, 120)
        Me.txtVacancyPercent.Name = "txtVacancyPercent"
        Me.txtVacancyPercent.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtVacancyPercent.Size = New System.Drawing.Size(28, 21)
        Me.txtVacancyPercent.TabIndex = 2
        Me.txtVacancyPercent.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtVacancyPercent.Value = Nothing
        '
        'SrLabel104
        '
        Me.SrLabel104.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel104.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel104.ForeColor = System.Drawing.Color.Black
        Me.SrLabel104.Location = New System.Drawing.Point(40, 280)
        Me.SrLabel104.Name = "SrLabel104"
        Me.SrLabel104.Size = New System.Drawing.Size(144, 24)
        Me.SrLabel104.TabIndex = 332
        Me.SrLabel104.Text = "NOI Before TI && LC"
        Me.SrLabel104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNOIBeforeRR
        '
        Me.txtNOIBeforeRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNOIBeforeRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtNOIBeforeRR.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtNOIBeforeRR.ForeColor = System.Drawing.Color.Black
        Me.txtNOIBeforeRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtNOIBeforeRR.FormatString = "$#,##0;($#,##0)"
        Me.txtNOIBeforeRR.Location = New System.Drawing.Point(192, 280)
        Me.txtNOIBeforeRR.Name = "txtNOIBeforeRR"
        Me.txtNOIBeforeRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtNOIBeforeRR.ReadOnly = True
        Me.txtNOIBeforeRR.Size = New System.Drawing.Size(104, 21)
        Me.txtNOIBeforeRR.TabIndex = 11
        Me.txtNOIBeforeRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtNOIBeforeRR.Value = Nothing
        '
        'SrLabel103
        '
        Me.SrLabel103.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel103.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel103.ForeColor = System.Drawing.Color.Black
        Me.SrLabel103.Location = New System.Drawing.Point(64, 304)
        Me.SrLabel103.Name = "SrLabel103"
        Me.SrLabel103.Size = New System.Drawing.Size(120, 24)
        Me.SrLabel103.TabIndex = 331
        Me.SrLabel103.Text = "NOI After TI && LC"
        Me.SrLabel103.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNOIAfterRR
        '
        Me.txtNOIAfterRR.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtNOIAfterRR.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtNOIAfterRR.BackColor = System.Drawing.Color.Gainsboro
        Me.txtNOIAfterRR.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtNOIAfterRR.ForeColor = System.Drawing.Color.Black
        Me.txtNOIAfterRR.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtNOIAfterRR.FormatString = "$#,##0;($#,##0)"
        Me.txtNOIAfterRR.Location = New System.Drawing.Point(192, 304)
        Me.txtNOIAfterRR.Name = "txtNOIAfterRR"
        Me.txtNOIAfterRR.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtNOIAfterRR.ReadOnly = True
        Me.txtNOIAfterRR.Size = New System.Drawing.Size(104, 21)
        Me.txtNOIAfterRR.TabIndex = 12
        Me.txtNOIAfterRR.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtNOIAfterRR.Value = Nothing
        '
        'SrLabel102
        '
        Me.SrLabel102.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel102.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel102.ForeColor = System.Drawing.Color.Black
        Me.SrLabel102.Location = New System.Drawing.Point(8, 248)
        Me.SrLabel102.Name = "SrLabel102"
        Me.SrLabel102.Size = New System.Drawing.Size(176, 24)
        Me.SrLabel102.TabIndex = 330
        Me.SrLabel102.Text = "Total Reserve && Expenses"
        Me.SrLabel102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotalReserveAndExpenses
        '
        Me.txtTotalReserveAndExpenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtTotalReserveAndExpenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtTotalReserveAndExpenses.BackColor = System.Drawing.Color.White
        Me.txtTotalReserveAndExpenses.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtTotalReserveAndExpenses.ForeColor = System.Drawing.Color.Black
        Me.txtTotalReserveAndExpenses.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtTotalReserveAndExpenses.FormatString = "$#,##0;($#,##0)"
        Me.txtTotalReserveAndExpenses.Location = New System.Drawing.Point(192, 248)
        Me.txtTotalReserveAndExpenses.Name = "txtTotalReserveAndExpenses"
        Me.txtTotalReserveAndExpenses.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtTotalReserveAndExpenses.Size = New System.Drawing.Size(104, 21)
        Me.txtTotalReserveAndExpenses.TabIndex = 10
        Me.txtTotalReserveAndExpenses.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtTotalReserveAndExpenses.Value = Nothing
        '
        'SrLabel101
        '
        Me.SrLabel101.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel101.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel101.ForeColor = System.Drawing.Color.Black
        Me.SrLabel101.Location = New System.Drawing.Point(32, 144)
        Me.SrLabel101.Name = "SrLabel101"
        Me.SrLabel101.Size = New System.Drawing.Size(152, 24)
        Me.SrLabel101.TabIndex = 329
        Me.SrLabel101.Text = "Effective Gross Income"
        Me.SrLabel101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEffectiveGrossIncome
        '
        Me.txtEffectiveGrossIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtEffectiveGrossIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtEffectiveGrossIncome.BackColor = System.Drawing.Color.White
        Me.txtEffectiveGrossIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtEffectiveGrossIncome.ForeColor = System.Drawing.Color.Black
        Me.txtEffectiveGrossIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtEffectiveGrossIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtEffectiveGrossIncome.Location = New System.Drawing.Point(192, 144)
        Me.txtEffectiveGrossIncome.Name = "txtEffectiveGrossIncome"
        Me.txtEffectiveGrossIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtEffectiveGrossIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtEffectiveGrossIncome.TabIndex = 4
        Me.txtEffectiveGrossIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtEffectiveGrossIncome.Value = Nothing
        '
        'txtVacancyDollars
        '
        Me.txtVacancyDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtVacancyDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtVacancyDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtVacancyDollars.ForeColor = System.Drawing.Color.Black
        Me.txtVacancyDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtVacancyDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtVacancyDollars.Location = New System.Drawing.Point(192, 120)
        Me.txtVacancyDollars.Name = "txtVacancyDollars"
        Me.txtVacancyDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtVacancyDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtVacancyDollars.TabIndex = 3
        Me.txtVacancyDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtVacancyDollars.Value = Nothing
        '
        'SrLabel99
        '
        Me.SrLabel99.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel99.ForeColor = System.Drawing.Color.Black
        Me.SrLabel99.Location = New System.Drawing.Point(40, 120)
        Me.SrLabel99.Name = "SrLabel99"
        Me.SrLabel99.Size = New System.Drawing.Size(80, 24)
        Me.SrLabel99.TabIndex = 327
        Me.SrLabel99.Text = "Less Vacancy"
        Me.SrLabel99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReplacementReserve
        '
        Me.txtReplacementReserve.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtReplacementReserve.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtReplacementReserve.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtReplacementReserve.ForeColor = System.Drawing.Color.Black
        Me.txtReplacementReserve.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtReplacementReserve.FormatString = "$#,##0;($#,##0)"
        Me.txtReplacementReserve.Location = New System.Drawing.Point(192, 224)
        Me.txtReplacementReserve.Name = "txtReplacementReserve"
        Me.txtReplacementReserve.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtReplacementReserve.Size = New System.Drawing.Size(104, 21)
        Me.txtReplacementReserve.TabIndex = 9
        Me.txtReplacementReserve.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtReplacementReserve.Value = Nothing
        '
        'SrLabel97
        '
        Me.SrLabel97.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel97.ForeColor = System.Drawing.Color.Black
        Me.SrLabel97.Location = New System.Drawing.Point(8, 176)
        Me.SrLabel97.Name = "SrLabel97"
        Me.SrLabel97.Size = New System.Drawing.Size(112, 24)
        Me.SrLabel97.TabIndex = 326
        Me.SrLabel97.Text = "Management Exp."
        Me.SrLabel97.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtManagementExpenseDollars
        '
        Me.txtManagementExpenseDollars.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtManagementExpenseDollars.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtManagementExpenseDollars.BackColor = System.Drawing.Color.White
        Me.txtManagementExpenseDollars.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtManagementExpenseDollars.ForeColor = System.Drawing.Color.Black
        Me.txtManagementExpenseDollars.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtManagementExpenseDollars.FormatString = "$#,##0;($#,##0)"
        Me.txtManagementExpenseDollars.Location = New System.Drawing.Point(192, 176)
        Me.txtManagementExpenseDollars.Name = "txtManagementExpenseDollars"
        Me.txtManagementExpenseDollars.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtManagementExpenseDollars.Size = New System.Drawing.Size(104, 21)
        Me.txtManagementExpenseDollars.TabIndex = 6
        Me.txtManagementExpenseDollars.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtManagementExpenseDollars.Value = Nothing
        '
        'SrLabel98
        '
        Me.SrLabel98.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel98.ForeColor = System.Drawing.Color.Black
        Me.SrLabel98.Location = New System.Drawing.Point(48, 200)
        Me.SrLabel98.Name = "SrLabel98"
        Me.SrLabel98.Size = New System.Drawing.Size(136, 24)
        Me.SrLabel98.TabIndex = 325
        Me.SrLabel98.Text = "Other Expenses && RR*"
        Me.SrLabel98.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOtherExpenses
        '
        Me.txtOtherExpenses.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOtherExpenses.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOtherExpenses.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtOtherExpenses.ForeColor = System.Drawing.Color.Black
        Me.txtOtherExpenses.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtOtherExpenses.FormatString = "$#,##0;($#,##0)"
        Me.txtOtherExpenses.Location = New System.Drawing.Point(192, 200)
        Me.txtOtherExpenses.Name = "txtOtherExpenses"
        Me.txtOtherExpenses.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtOtherExpenses.Size = New System.Drawing.Size(104, 21)
        Me.txtOtherExpenses.TabIndex = 7
        Me.txtOtherExpenses.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtOtherExpenses.Value = Nothing
        '
        'SrLabel96
        '
        Me.SrLabel96.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel96.ForeColor = System.Drawing.Color.Black
        Me.SrLabel96.Location = New System.Drawing.Point(96, 96)
        Me.SrLabel96.Name = "SrLabel96"
        Me.SrLabel96.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel96.TabIndex = 324
        Me.SrLabel96.Text = "Other Income"
        Me.SrLabel96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtOtherIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtOtherIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtOtherIncome.ForeColor = System.Drawing.Color.Black
        Me.txtOtherIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtOtherIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtOtherIncome.Location = New System.Drawing.Point(192, 96)
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtOtherIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtOtherIncome.TabIndex = 1
        Me.txtOtherIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtOtherIncome.Value = Nothing
        '
        'txtRentalIncome
        '
        Me.txtRentalIncome.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtRentalIncome.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtRentalIncome.EditMode = Janus.Windows.GridEX.NumericEditMode.TextMask
        Me.txtRentalIncome.ForeColor = System.Drawing.Color.Black
        Me.txtRentalIncome.FormatMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
        Me.txtRentalIncome.FormatString = "$#,##0;($#,##0)"
        Me.txtRentalIncome.Location = New System.Drawing.Point(192, 72)
        Me.txtRentalIncome.Name = "txtRentalIncome"
        Me.txtRentalIncome.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.WholeNumbers
        Me.txtRentalIncome.Size = New System.Drawing.Size(104, 21)
        Me.txtRentalIncome.TabIndex = 0
        Me.txtRentalIncome.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.txtRentalIncome.Value = Nothing
        '
        'cmdReplacementReserve
        '
        Me.cmdReplacementReserve.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReplacementReserve.Location = New System.Drawing.Point(48, 224)
        Me.cmdReplacementReserve.Name = "cmdReplacementReserve"
        Me.cmdReplacementReserve.Size = New System.Drawing.Size(136, 24)
        Me.cmdReplacementReserve.TabIndex = 8
        Me.cmdReplacementReserve.Text = "TI && LC Reserve"
        '
        'SrLabel84
        '
        Me.SrLabel84.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel84.Font = New System.Drawing.Font("Verdana", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel84.ForeColor = System.Drawing.Color.Black
        Me.SrLabel84.Location = New System.Drawing.Point(64, 40)
        Me.SrLabel84.Name = "SrLabel84"
        Me.SrLabel84.Size = New System.Drawing.Size(168, 24)
        Me.SrLabel84.TabIndex = 322
        Me.SrLabel84.Text = "Income && Expenses"
        Me.SrLabel84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SrLabel100
        '
        Me.SrLabel100.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel100.ForeColor = System.Drawing.Color.Black
        Me.SrLabel100.Location = New System.Drawing.Point(120, 120)
        Me.SrLabel100.Name = "SrLabel100"
        Me.SrLabel100.Size = New System.Drawing.Size(64, 24)
        Me.SrLabel100.TabIndex = 328
        Me.SrLabel100.Text = "% Or"
        Me.SrLabel100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SrLabel3
        '
        Me.SrLabel3.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel3.ForeColor = System.Drawing.Color.Black
        Me.SrLabel3.Location = New System.Drawing.Point(96, 72)
        Me.SrLabel3.Name = "SrLabel3"
        Me.SrLabel3.Size = New System.Drawing.Size(88, 24)
        Me.SrLabel3.TabIndex = 372
        Me.SrLabel3.Text = "Rental Income"
        Me.SrLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.Color.White
        Me.cmdClear.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdClear.Location = New System.Drawing.Point(32, 8)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(240, 24)
        Me.cmdClear.TabIndex = 392
        Me.cmdClear.Text = "Clear Calculations"
        '
        'chkPropertyFinancialMarkToSave
        '
        Me.chkPropertyFinancialMarkToSave.BackColor = System.Drawing.Color.Transparent
        Me.chkPropertyFinancialMarkToSave.ForeColor = System.Drawing.Color.Black
        Me.chkPropertyFinancialMarkToSave.Location = New System.Drawing.Point(8, 56)
        Me.chkPropertyFinancialMarkToSave.Name = "chkPropertyFinancialMarkToSave"
        Me.chkPropertyFinancialMarkToSave.Size = New System.Drawing.Size(80, 16)
        Me.chkPropertyFinancialMarkToSave.TabIndex = 391
        Me.chkPropertyFinancialMarkToSave.Text = "Mark To Save"
        Me.chkPropertyFinancialMarkToSave.Visible = False
        '
        'NOICalculatorView
        '
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.chkPropertyFinancialMarkToSave)
        Me.Controls.Add(Me.SrLabel3)
        Me.Controls.Add(Me.txtManagementExpensePercent)
        Me.Controls.Add(Me.SrLabel43)
        Me.Controls.Add(Me.SrLabel6)
        Me.Controls.Add(Me.txtVacancyPercent)
        Me.Controls.Add(Me.SrLabel104)
        Me.Controls.Add(Me.txtNOIBeforeRR)
        Me.Controls.Add(Me.SrLabel103)
        Me.Controls.Add(Me.txtNOIAfterRR)
        Me.Controls.Add(Me.SrLabel102)
        Me.Controls.Add(Me.txtTotalReserveAndExpenses)
        Me.Controls.Add(Me.SrLabel101)
        Me.Controls.Add(Me.txtEffectiveGrossIncome)
        Me.Controls.Add(Me.txtVacancyDollars)
        Me.Controls.Add(Me.SrLabel99)
        Me.Controls.Add(Me.txtReplacementReserve)
        Me.Controls.Add(Me.SrLabel97)
        Me.Controls.Add(Me.txtManagementExpenseDollars)
        Me.Controls.Add(Me.SrLabel98)
        Me.Controls.Add(Me.txtOtherExpenses)
        Me.Controls.Add(Me.SrLabel96)
        Me.Controls.Add(Me.txtOtherIncome)
        Me.Controls.Add(Me.txtRentalIncome)
        Me.Controls.Add(Me.cmdReplacementReserve)
        Me.Controls.Add(Me.SrLabel84)
        Me.Controls.Add(Me.SrLabel100)
        Me.Name = "NOICalculatorView"
        Me.Size = New System.Drawing.Size(304, 360)
        Me.ResumeLayout(False)

    End Sub

End Class
