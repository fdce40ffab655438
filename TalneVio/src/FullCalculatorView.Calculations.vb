Imports FenriLio
Imports FenriLio.Functions.DataFormat
Imports SRBusinessLogic
Imports FenriLio.Functions
Imports FenriLio.Functions.Dates
Imports TalneVio.[Global].Functions.Misc

Partial Public Class FullCalculatorView
    Inherits CalculatorView

    ''' <summary>
    ''' Takes Object, so ReadOnly and BackColor are bound late: any control passed in must expose
    ''' both members, or the call fails at run time. FillPropertyFinancialObject reads ReadOnly back
    ''' to tell typed totals from derived ones, so the lock state is data and not only appearance.
    ''' </summary>
    Private Sub SetEnabled(ByVal txt As Object)
        txt.ReadOnly = False
        txt.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' This ReadOnly is what FillPropertyFinancialObject checks for effective gross income and
    ''' total expenses. The option handlers use it to leave only the input side of each pair
    ''' editable.
    ''' </summary>
    Private Sub SetDisabled(ByVal txt As Object)
        txt.ReadOnly = True
        txt.BackColor = Color.Gainsboro
    End Sub

#Region " Initialize "
    ''' <summary>
    ''' Handlers and the amortization list are set up before loading, so the stored values flow
    ''' through every section's calculations. Loading fires ActivatePropertyFinancialSave, so the
    ''' save mark is cleared afterwards.
    ''' </summary>
    Private Sub LoadCalcs()
        InitializeFinancialCalculations()
        LoadPropertyFinancial()
        chkPropertyFinancialMarkToSave.Checked = False
    End Sub

    Private Sub SetupAmortDropdown()
        cmbAmortization.SelectedValue = Nothing
        ' Five numeric entries plus "I/O". CalculateMonthlyPI, CalculatePrincipalReduction and
        ' FillPropertyFinancialObject read the combo's Text, not its SelectedValue, and the last
        ' of these saves "I/O" as "0".
        cmbAmortization.DataSource = ([Global].Functions.Data.GetDataTableFromCommaSeparatedString("12,60,120,240,300,I/O", ",", "Value", "Display"))
        cmbAmortization.ValueMember = "Value"
        cmbAmortization.DisplayMember = "Display"
        ' Three characters fit every entry in the list, the longest being "120", "240", "300" and
        ' "I/O".
        cmbAmortization.maxlength = 3
        cmbAmortization.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
    End Sub

    ''' <summary>
    ''' The income and expense, value and loan, and ROI sections are joined as in the NOI,
    ''' value-loan and cash-on-cash calculators; the ROI DATA handlers carry price, loan amount,
    ''' NOI and P&amp;I into the ROI section.
    ''' </summary>
    Private Sub InitializeFinancialCalculations()
        ' Runs before any AddHandler below, so binding the list runs neither CalculatePI nor
        ' CalculatePrincipalReduction.
        SetupAmortDropdown()
        ' NOI
        AddHandler txtRentalIncome.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtOtherIncome.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtVacancyPercent.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtVacancyDollars.ValueChanged, AddressOf CalculateVacancyPercent
        AddHandler txtEffectiveGrossIncome.ValueChanged, AddressOf txtEffectiveGrossIncome_ValueChanged
        ' Percent drives dollars. Dollars, whether typed or derived, drive both the percent back
        ' and total expenses.
        AddHandler txtManagementExpensePercent.ValueChanged, AddressOf CalculateManagementExpenseDollars
        AddHandler txtManagementExpenseDollars.ValueChanged, AddressOf txtManagementExpenseDollars_ValueChanged
        ' Other expenses and the replacement reserve reach the total directly. Management dollars
        ' reach it through txtManagementExpenseDollars_ValueChanged.
        AddHandler txtOtherExpenses.ValueChanged, AddressOf CalculateTotalExpenses
        AddHandler txtReplacementReserve.ValueChanged, AddressOf CalculateTotalExpenses
        AddHandler txtTotalReserveAndExpenses.ValueChanged, AddressOf txtTotalReserveAndExpenses_ValueChanged
        ' Value and loan
        AddHandler txtNOIBeforeRR.ValueChanged, AddressOf txtNOIBeforeRR_ValueChanged
        AddHandler txtNOIAfterRR.ValueChanged, AddressOf CalculateDSCR
        ' Each option pair shares one handler attached to both buttons, so the handler runs on the
        ' unchecking event as well as on the checking one.
        AddHandler optPrice.CheckedChanged, AddressOf optPrice_CheckedChanged
        AddHandler optCapRate.CheckedChanged, AddressOf optPrice_CheckedChanged
        AddHandler optLoanAmount.CheckedChanged, AddressOf optLoanAmount_CheckedChanged
        AddHandler optLTV.CheckedChanged, AddressOf optLoanAmount_CheckedChanged
        AddHandler txtLoanAmount.ValueChanged, AddressOf txtLoanAmount_ValueChanged
        ' cmbAmortization.TextChanged and txtInterestRate.ValueChanged each run CalculatePI here
        ' and CalculatePrincipalReduction further down.
        AddHandler cmbAmortization.TextChanged, AddressOf CalculatePI
        AddHandler txtInterestRate.ValueChanged, AddressOf CalculatePI
        ' Price and cap rate each recompute the other. The option guards inside CalculateCAPRate
        ' and CalculatePrice let only the side that is not the input be written.
        AddHandler txtPrice.ValueChanged, AddressOf CalculateCAPRate
        AddHandler txtCapRate.ValueChanged, AddressOf CalculatePrice
        AddHandler txtLTV.ValueChanged, AddressOf CalculateLoanAmount
        ' ROI
        AddHandler txtROIPurchasePrice.ValueChanged, AddressOf CalculateClosingCostDollars
        AddHandler txtROIClosingCostPercent.ValueChanged, AddressOf CalculateClosingCostDollars
        AddHandler txtROIClosingCostDollars.ValueChanged, AddressOf CalculateClosingCostPercent
        AddHandler txtROILoanAmount.ValueChanged, AddressOf CalculateCashInvestment
        AddHandler txtROITotalCost.ValueChanged, AddressOf CalculateCashInvestment
        AddHandler txtROINOI.ValueChanged, AddressOf CalculateNetCashReturn
        AddHandler txtROIMonthlyPI.ValueChanged, AddressOf txtROIMonthlyPI_ValueChanged
        AddHandler txtROIAnnualPI.ValueChanged, AddressOf txtROIAnnualPI_ValueChanged
        AddHandler txtROINetCashReturnYear1.ValueChanged, AddressOf CalculateTotalCashReturn
        AddHandler txtROIPrincipalReduction.ValueChanged, AddressOf CalculateTotalCashReturn
        AddHandler cmbAmortization.TextChanged, AddressOf CalculatePrincipalReduction
        AddHandler txtInterestRate.ValueChanged, AddressOf CalculatePrincipalReduction
        ' ROI DATA
        AddHandler txtPrice.ValueChanged, AddressOf txtPrice_ValueChanged
        AddHandler txtLoanAmount.ValueChanged, AddressOf txtLoanAmount_ValueChanged2
        AddHandler txtNOIAfterRR.ValueChanged, AddressOf txtNOIAfterRR_ValueChanged
        AddHandler txtAnnualPI.ValueChanged, AddressOf txtAnnualPI_ValueChanged
        ' Set after the handlers are attached, so cap rate and LTV are the inputs by default.
        optCapRate.Checked = True
        optLTV.Checked = True
    End Sub
#End Region

#Region " NOI Logic "
    ''' <summary>
    ''' Each calculation skips the field with focus and writes only a changed value, so linked
    ''' fields neither overwrite a typed figure nor update each other without end.
    ''' </summary>
    Private Sub CalculateVacancyDollars(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtVacancyDollars = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateVacancyDollars(CStr(txtVacancyPercent.Value), CStr(txtRentalIncome.Value), CStr(txtOtherIncome.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            ' The comparison uses Val, so a result of "1500.00" against a shown 1500 counts as
            ' unchanged. Then nothing is written, no ValueChanged fires, and the chain stops here.
            If Val(txtVacancyDollars.Value) <> Val(strValue) Then
                txtVacancyDollars.Value = Val(strValue)
            End If
        End If
        ' Runs whether or not the dollars were written, so effective gross income is checked again
        ' after every income or percent change.
        CalculateEffectiveGrossIncome(sender, e)
    End Sub

    Private Sub CalculateVacancyPercent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If GetActiveControl(Me) Is txtVacancyDollars Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateVacancyPercent(CStr(txtVacancyDollars.Value), CStr(txtRentalIncome.Value), CStr(txtOtherIncome.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtVacancyPercent.Value) <> Val(strValue) Then
                txtVacancyPercent.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A zero result leaves effective gross income open for a typed figure; a computed one locks
    ''' it, which FillPropertyFinancialObject stores as "CALCULATED".
    ''' </summary>
    Private Sub CalculateEffectiveGrossIncome(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While the user types in effective gross income, no recalculation replaces it. After
        ' focus leaves, the next income or vacancy change rewrites it from its parts.
        If GetActiveControl(Me) Is txtEffectiveGrossIncome = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateEffectiveGrossIncome(CStr(txtVacancyDollars.Value), CStr(txtRentalIncome.Value), CStr(txtOtherIncome.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtEffectiveGrossIncome.Value) <> Val(strValue) Then
                ' ReadOnly changes only together with the value, so a recalculation that gives the
                ' figure already shown leaves the lock as it was.
                If Val(strValue) = 0 Then
                    SetEnabled(txtEffectiveGrossIncome)
                Else
                    SetDisabled(txtEffectiveGrossIncome)
                End If
                txtEffectiveGrossIncome.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateManagementExpenseDollars(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtManagementExpenseDollars = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateManagementExpenseDollars(CStr(txtManagementExpensePercent.Value), CStr(txtEffectiveGrossIncome.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtManagementExpenseDollars.Value) <> Val(strValue) Then
                txtManagementExpenseDollars.Value = Val(strValue)
            End If
        End If
        ' Runs whether or not the dollars changed. If they did, their own handler has already
        ' updated total expenses by this point, because ValueChanged runs at the moment of the
        ' write.
        CalculateNOI(sender, e)
    End Sub

    Private Sub CalculateManagementExpensePercent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If GetActiveControl(Me) Is txtManagementExpenseDollars Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateManagementExpensePercent(CStr(txtManagementExpenseDollars.Value), CStr(txtEffectiveGrossIncome.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtManagementExpensePercent.Value) <> Val(strValue) Then
                txtManagementExpensePercent.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The percent is worked back before the total, and only while the dollars have focus. The
    ''' total follows every change to the dollars.
    ''' </summary>
    Private Sub txtManagementExpenseDollars_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculateManagementExpensePercent(sender, e)
        CalculateTotalExpenses(sender, e)
    End Sub

    ''' <summary>
    ''' Built from management dollars, other expenses and the replacement reserve. As with effective
    ''' gross income, a zero result opens the field for a typed total and a nonzero result locks it.
    ''' </summary>
    Private Sub CalculateTotalExpenses(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtTotalReserveAndExpenses = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateTotalExpenses(CStr(txtManagementExpenseDollars.Value), CStr(txtOtherExpenses.Value), CStr(txtReplacementReserve.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtTotalReserveAndExpenses.Value) <> Val(strValue) Then
                If Val(strValue) = 0 Then
                    SetEnabled(txtTotalReserveAndExpenses)
                Else
                    SetDisabled(txtTotalReserveAndExpenses)
                End If
                txtTotalReserveAndExpenses.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The before-reserves variant below takes the replacement reserve as a third input, while this
    ''' one uses only effective gross income and the total.
    ''' </summary>
    Private Sub CalculateNOIWithRR(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtNOIAfterRR = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateNOIwithRR(CStr(txtEffectiveGrossIncome.Value), CStr(txtTotalReserveAndExpenses.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtNOIAfterRR.Value) <> Val(strValue) Then
                txtNOIAfterRR.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateNOIWithoutRR(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtNOIBeforeRR = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateNOIwithoutRR(CStr(txtEffectiveGrossIncome.Value), CStr(txtTotalReserveAndExpenses.Value), CStr(txtReplacementReserve.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtNOIBeforeRR.Value) <> Val(strValue) Then
                txtNOIBeforeRR.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each NOI write fires its own handlers. After-reserves runs DSCR and the ROI copy;
    ''' before-reserves runs cap rate, price and DSCR.
    ''' </summary>
    Private Sub CalculateNOI(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculateNOIWithRR(sender, e)
        CalculateNOIWithoutRR(sender, e)
    End Sub
#End Region

#Region " Value-Loan Logic "
    ''' <summary>
    ''' Cap rate comes before price. With one option checked, only the side that is not the input is
    ''' written, so at most one of the two calls writes.
    ''' </summary>
    Private Sub txtNOIBeforeRR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculateCAPRate(sender, e)
        CalculatePrice(sender, e)
        CalculateDSCR(sender, e)
    End Sub

    ''' <summary>
    ''' Annual follows monthly because CalculateAnnualPI reads txtMonthlyPI. DSCR comes last because
    ''' it also reads the monthly figure.
    ''' </summary>
    Private Sub CalculatePI(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculateMonthlyPI(sender, e)
        CalculateAnnualPI(sender, e)
        CalculateDSCR(sender, e)
    End Sub

    ''' <summary>
    ''' Coverage is shown before and after replacement reserves, each from its own NOI figure.
    ''' </summary>
    Private Sub CalculateDSCR(ByVal sender As Object, ByVal e As System.EventArgs)
        ' One variable serves both halves. Each half has its own focus guard, so typing in one
        ' DSCR field still lets the other update.
        Dim strValue As String
        If GetActiveControl(Me) Is txtDSCRBeforeRR = False Then
            strValue = SRBLFinancialCalculations.CalculateDSCRfromValues(CStr(txtMonthlyPI.Value), CStr(txtNOIBeforeRR.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtDSCRBeforeRR.Value) <> Val(strValue) Then
                txtDSCRBeforeRR.Value = Val(strValue)
            End If
        End If
        If GetActiveControl(Me) Is txtDSCRAfterRR = False Then
            strValue = SRBLFinancialCalculations.CalculateDSCRfromValues(CStr(txtMonthlyPI.Value), CStr(txtNOIAfterRR.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtDSCRAfterRR.Value) <> Val(strValue) Then
                txtDSCRAfterRR.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateMonthlyPI(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtMonthlyPI = False Then
            Dim strValue As String
            ' Reads the value-loan loan amount and the combo's Text, so "I/O" or any typed text
            ' reaches the library as shown. The ROI section's loan amount is not used here.
            strValue = SRBLFinancialCalculations.CalculateMonthlyPandI(CStr(txtInterestRate.Value), cmbAmortization.Text, CStr(txtLoanAmount.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtMonthlyPI.Value) <> Val(strValue) Then
                txtMonthlyPI.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateAnnualPI(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtAnnualPI = False Then
            Dim strValue As String
            ' Single-argument overload. Its input is whatever CalculateMonthlyPI has just written
            ' to txtMonthlyPI.
            strValue = SRBLFinancialCalculations.CalculateAnnualPandI(CStr(txtMonthlyPI.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtAnnualPI.Value) <> Val(strValue) Then
                txtAnnualPI.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateCAPRate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Written only while the cap rate option is unchecked, that is, while price is the input,
        ' and only while the cap rate field lacks focus.
        If optCapRate.Checked = False And GetActiveControl(Me) Is txtCapRate = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateCapRate(CStr(txtPrice.Value), CStr(txtNOIBeforeRR.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtCapRate.Value) <> Val(strValue) Then
                txtCapRate.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Price is derived only when cap rate is the input; the loan side follows the price either
    ''' way.
    ''' </summary>
    Private Sub CalculatePrice(ByVal sender As Object, ByVal e As System.EventArgs)
        If optPrice.Checked = False And GetActiveControl(Me) Is txtPrice = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateValuePrice(CStr(txtCapRate.Value), CStr(txtNOIBeforeRR.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtPrice.Value) <> Val(strValue) Then
                txtPrice.Value = Val(strValue)
            End If
        End If
        ' LTV comes before loan amount, each behind its own option guard. With LTV as the input
        ' only the loan amount is written, and with loan amount as the input only the LTV.
        CalculateLTV(sender, e)
        CalculateLoanAmount(sender, e)
    End Sub

    Private Sub CalculateLoanAmount(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The write fires txtLoanAmount_ValueChanged, whose CalculateLTV call is skipped under the
        ' LTV option. It also fires txtLoanAmount_ValueChanged2, which copies the amount into the
        ' ROI section.
        If optLoanAmount.Checked = False And GetActiveControl(Me) Is txtLoanAmount = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateLoanAmount(CStr(txtLTV.Value), CStr(txtPrice.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtLoanAmount.Value) <> Val(strValue) Then
                txtLoanAmount.Value = Val(strValue)
            End If
        End If
    End Sub

    Private Sub CalculateLTV(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Written only while loan amount is the input, so the call in txtLoanAmount_ValueChanged
        ' has effect only then.
        If optLTV.Checked = False And GetActiveControl(Me) Is txtLTV = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateLTV(CStr(txtLoanAmount.Value), CStr(txtPrice.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtLTV.Value) <> Val(strValue) Then
                txtLTV.Value = Val(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both options; only the checked one's field is editable.
    ''' </summary>
    Private Sub optPrice_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reads the option states rather than sender, so whichever button's event runs it, the
        ' option checked at that moment decides. With neither checked it does nothing.
        If optPrice.Checked = True Then
            SetEnabled(txtPrice)
            SetDisabled(txtCapRate)
            ' The side that is now derived is recomputed at once, so the locked field matches the
            ' input that stays.
            CalculateCAPRate(sender, e)
        ElseIf optCapRate.Checked = True Then
            SetEnabled(txtCapRate)
            SetDisabled(txtPrice)
            CalculatePrice(sender, e)
        End If
    End Sub
#End Region

#Region " OptLoanAmount-LTV Logic "
    ''' <summary>
    ''' Same pattern as optPrice_CheckedChanged, for the loan-amount and LTV pair. The derived side
    ''' is recomputed from the current price and input.
    ''' </summary>
    Private Sub optLoanAmount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If optLoanAmount.Checked = True Then
            SetEnabled(txtLoanAmount)
            SetDisabled(txtLTV)
            CalculateLTV(sender, e)
        ElseIf optLTV.Checked = True Then
            SetDisabled(txtLoanAmount)
            SetEnabled(txtLTV)
            CalculateLoanAmount(sender, e)
        End If
    End Sub
#End Region
#Region " LoanAmount-LTV Logic "
    Private Sub txtLoanAmount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculatePI(sender, e)
        CalculateLTV(sender, e)
    End Sub

#End Region

#Region " EffectiveGrossIncome Logic "
    ''' <summary>
    ''' CalculateManagementExpenseDollars already ends in CalculateNOI, so the call after it repeats
    ''' that pass, and the Val guards make the repeat write nothing new.
    ''' </summary>
    Private Sub txtEffectiveGrossIncome_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CalculateManagementExpenseDollars(sender, e)
        CalculateNOI(sender, e)
    End Sub
#End Region

#Region " TotalExpenses Logic "
    Private Sub txtTotalReserveAndExpenses_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new total, whether typed or derived, reaches both NOI figures here.
        CalculateNOI(sender, e)
    End Sub
#End Region

#Region " ROI MonthlyPI-AnnualPI Logic "
    Private Sub txtROIMonthlyPI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reads as (Val(...) = 0) = False, so annual is computed only from a nonzero monthly
        ' figure. The & "" turns a Nothing value into text for Val. Emptying the monthly figure
        ' therefore leaves annual unchanged, which is why cmdClear_Click also clears
        ' txtROIAnnualPI.
        If GetActiveControl(Me) Is txtROIAnnualPI = False And Val(txtROIMonthlyPI.Value & "") = 0 = False Then
            Dim strValue As String

            strValue = SRBLFinancialCalculations.CalculateAnnualPandI(CStr(txtROIMonthlyPI.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROIAnnualPI.Value) <> Val(strValue) Then
                txtROIAnnualPI.Value = Val(strValue)
            End If
        End If

    End Sub
    Private Sub txtROIAnnualPI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' No zero check on this side: an annual figure of any value rewrites monthly, and that in
        ' turn recomputes annual only if monthly is nonzero.
        If GetActiveControl(Me) Is txtROIMonthlyPI = False Then
            Dim strValue As String

            strValue = SRBLFinancialCalculations.CalculateMonthlyPandI(CStr(txtROIAnnualPI.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROIMonthlyPI.Value) <> Val(strValue) Then
                txtROIMonthlyPI.Value = Val(strValue)
            End If
        End If
        ' Net cash return reads the ROI monthly figure, so it runs after monthly is updated. A
        ' typed monthly figure reaches it through the annual figure it writes.
        CalculateNetCashReturn(sender, e)
    End Sub
#End Region

#Region " ROI Closing Cost Dollars Logic "
    ''' <summary>
    ''' Fed by the ROI purchase price and closing percent. The dollars are skipped while being
    ''' typed, but total cost is refreshed either way.
    ''' </summary>
    Private Sub CalculateClosingCostDollars(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROIClosingCostDollars = False Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateClosingCostDollars(CStr(txtROIClosingCostPercent.Value), CStr(txtROIPurchasePrice.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROIClosingCostDollars.Value) <> Val(strValue) Then
                txtROIClosingCostDollars.Value = Val(strValue)
            End If
        End If
        CalculateROITotalCost(sender, e)
    End Sub
#End Region

#Region " ROI Closing Cost Percent Logic "
    Private Sub CalculateClosingCostPercent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If GetActiveControl(Me) Is txtROIClosingCostDollars Then
            Dim strValue As String
            strValue = SRBLFinancialCalculations.CalculateClosingCostPercent(CStr(txtROIClosingCostDollars.Value), CStr(txtROIPurchasePrice.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROIClosingCostPercent.Value) <> Val(strValue) Then
                txtROIClosingCostPercent.Value = Val(strValue)
            End If
        End If
        ' Runs even when the percent was not written, so a typed closing cost reaches total cost
        ' directly.
        CalculateROITotalCost(sender, e)
    End Sub
#End Region

#Region " ROI Total Cost Logic "
    Private Sub CalculateROITotalCost(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROITotalCost = False Then
            Dim strValue As String
            ' Built from purchase price and closing dollars. The total's own ValueChanged also
            ' runs CalculateCashInvestment, so after a change the call below repeats it and writes
            ' nothing new.
            strValue = SRBLFinancialCalculations.CalculateAddition(CStr(txtROIPurchasePrice.Value), CStr(txtROIClosingCostDollars.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROITotalCost.Value) <> Val(strValue) Then
                txtROITotalCost.Value = Val(strValue)
            End If
        End If
        CalculateCashInvestment(sender, e)
    End Sub
#End Region

#Region " ROI Total Cash Investment Logic "
    Private Sub CalculateCashInvestment(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both investment fields take the same figure. Focus on either one stops both writes, so a
        ' value typed into one is not overwritten in the other while it is being typed.
        If GetActiveControl(Me) Is txtROITotalCashInvestment1 = False And GetActiveControl(Me) Is txtROITotalCashInvestment2 = False Then
            Dim strValue As String
            ' Built from total cost and the ROI loan amount, not the value-loan loan amount.
            strValue = SRBLFinancialCalculations.CalculateSubtraction(CStr(txtROITotalCost.Value), CStr(txtROILoanAmount.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROITotalCashInvestment1.Value) <> Val(strValue) Then
                txtROITotalCashInvestment1.Value = Val(strValue)
            End If
            If Val(txtROITotalCashInvestment2.Value) <> Val(strValue) Then
                txtROITotalCashInvestment2.Value = Val(strValue)
            End If
        End If
        ' Cash-on-cash and principal reduction follow every investment pass, even when nothing was
        ' written. Principal reduction then goes on to ROI.
        CalculateCashOnCash(sender, e)
        CalculatePrincipalReduction(sender, e)
    End Sub
#End Region

#Region " ROI NetCashReturn Logic "
    Private Sub CalculateNetCashReturn(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROINetCashReturnYear1 = False Then
            Dim strValue As String
            ' Uses the ROI copies of NOI and monthly P&I, not the value-loan fields.
            strValue = SRBLFinancialCalculations.CalculateNetCashReturn(CStr(txtROINOI.Value), CStr(txtROIMonthlyPI.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROINetCashReturnYear1.Value) <> Val(strValue) Then
                txtROINetCashReturnYear1.Value = Val(strValue)
            End If
        End If
        ' Cash-on-cash comes before total cash return. The latter ends in CalculateROI, so one
        ' change in net cash refreshes both ratios.
        CalculateCashOnCash(sender, e)
        CalculateTotalCashReturn(sender, e)
    End Sub
#End Region

#Region " ROI Total Cash Return Logic "
    Private Sub CalculateTotalCashReturn(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROITotalCashReturnYear1 = False Then
            Dim strValue As String
            ' Year-one total from net cash return and principal reduction. ROI follows every pass.
            strValue = SRBLFinancialCalculations.CalculateTotalCashReturn(CStr(txtROINetCashReturnYear1.Value), CStr(txtROIPrincipalReduction.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROITotalCashReturnYear1.Value) <> Val(strValue) Then
                txtROITotalCashReturnYear1.Value = Val(strValue)
            End If
        End If
        CalculateROI(sender, e)
    End Sub
#End Region

#Region " ROI Cash on Cash Logic "
    Private Sub CalculateCashOnCash(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtCashOnCash = False Then
            Dim strValue As String
            ' Reads only txtROITotalCashInvestment1. No calculation here reads the second
            ' investment field.
            strValue = SRBLFinancialCalculations.CalculateCashOnCash(CStr(txtROITotalCashInvestment1.Value), CStr(txtROINetCashReturnYear1.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtCashOnCash.Value) <> Val(strValue) Then
                txtCashOnCash.Value = Val(strValue)
            End If
        End If

    End Sub
#End Region

#Region " ROI ROI Logic "
    Private Sub CalculateROI(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROI = False Then
            Dim strValue As String
            ' Uses the same first investment field as cash-on-cash, with the year-one total cash
            ' return in place of net cash return.
            strValue = SRBLFinancialCalculations.CalculateROI(CStr(txtROITotalCashInvestment1.Value), CStr(txtROITotalCashReturnYear1.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROI.Value) <> Val(strValue) Then
                txtROI.Value = Val(strValue)
            End If
        End If

    End Sub
#End Region

#Region " ROI Principal Reduction Logic "
    Private Sub CalculatePrincipalReduction(ByVal sender As Object, ByVal e As System.EventArgs)
        If GetActiveControl(Me) Is txtROIPrincipalReduction = False Then
            Dim strValue As String
            ' Interest rate and amortization come from the value-loan section, but the loan amount
            ' comes from the ROI section. That field normally holds the copy of txtLoanAmount, but
            ' can differ if typed.
            strValue = SRBLFinancialCalculations.CalculatePrincipalReduction(CStr(txtInterestRate.Value), cmbAmortization.Text, CStr(txtROILoanAmount.Value))
            strValue = GetOnlyNumbersAndDecimal(strValue)
            If Val(txtROIPrincipalReduction.Value) <> Val(strValue) Then
                txtROIPrincipalReduction.Value = Val(strValue)
            End If
        End If
        ' A new reduction also reaches ROI through its own ValueChanged, via
        ' CalculateTotalCashReturn. This call covers passes in which nothing was written.
        CalculateROI(sender, e)
    End Sub
#End Region

    Private Sub cmdReplacementReserve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReplacementReserve.Click
        ReplacementReservesForm.OpenForm(Me, propfin, txtReplacementReserve)
    End Sub

#Region "ROI DATA"
    Private Sub txtPrice_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Compared before copying, so an equal figure fires no ValueChanged in the ROI field and
        ' its chain stays idle.
        If txtROIPurchasePrice.Value <> txtPrice.Value Then txtROIPurchasePrice.Value = txtPrice.Value
    End Sub
    Private Sub txtLoanAmount_ValueChanged2(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtROILoanAmount.Value <> txtLoanAmount.Value Then txtROILoanAmount.Value = txtLoanAmount.Value
    End Sub
    Private Sub txtNOIAfterRR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtROINOI.Value <> txtNOIAfterRR.Value Then txtROINOI.Value = txtNOIAfterRR.Value
    End Sub
    Private Sub txtAnnualPI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Annual, not monthly, is copied. txtROIAnnualPI_ValueChanged then derives the ROI monthly
        ' figure and net cash return from it.
        If txtROIAnnualPI.Value <> txtAnnualPI.Value Then txtROIAnnualPI.Value = txtAnnualPI.Value
    End Sub
#End Region

#Region "BUTTONS"
#Region "Save - Fills PropertyFinancials Object"
    Private Sub FillPropertyFinancialObject()
        ' Set to the same value on every save from this view.
        propfin.PropertyFinancialsCalculatorType = 2
        propfin.PropertyFinancialsRentalIncome = txtRentalIncome.Value
        propfin.PropertyFinancialsOtherIncome = txtOtherIncome.Value
        propfin.PropertyFinancialsVacancyPercent = txtVacancyPercent.Value
        propfin.PropertyFinancialsVacancyDollars = txtVacancyDollars.Value
        ' ReadOnly is the marker: a locked field held a nonzero computed figure, so its parts are
        ' what get stored and later restored. For example, once some income gives a nonzero EGI,
        ' the field locks, "CALCULATED" is stored, and on load the income fields rebuild it.
        If txtEffectiveGrossIncome.ReadOnly = True Then
            propfin.PropertyFinancialsEffectiveGrossIncome = "CALCULATED"
        Else
            propfin.PropertyFinancialsEffectiveGrossIncome = txtEffectiveGrossIncome.Value
        End If
        propfin.PropertyFinancialsManagementExpensePercent = txtManagementExpensePercent.Value
        propfin.PropertyFinancialsManagementExpenseDollars = txtManagementExpenseDollars.Value
        propfin.PropertyFinancialsOtherExpenses = txtOtherExpenses.Value
        propfin.PropertyFinancialsReserveExpenses = txtReplacementReserve.Value
        If txtTotalReserveAndExpenses.ReadOnly = True Then
            propfin.PropertyFinancialsTotalExpenses = "CALCULATED"
        Else
            propfin.PropertyFinancialsTotalExpenses = txtTotalReserveAndExpenses.Value
        End If
        propfin.PropertyFinancialsNOIAfterRR = txtNOIAfterRR.Value
        propfin.PropertyFinancialsNOIBeforeRR = txtNOIBeforeRR.Value
        ' Only the checked option's input is stored, and the other side is marked "CALCULATED". If
        ' neither option is checked, both properties keep what propfin already held.
        If optPrice.Checked = True Then
            propfin.PropertyFinancialsPurchasePrice = txtPrice.Value
            propfin.PropertyFinancialsCapRate = "CALCULATED"
        ElseIf optCapRate.Checked = True Then
            propfin.PropertyFinancialsPurchasePrice = "CALCULATED"
            propfin.PropertyFinancialsCapRate = txtCapRate.Value
        End If
        If optLoanAmount.Checked = True Then
            propfin.PropertyFinancialsLoanAmount = txtLoanAmount.Value
            propfin.PropertyFinancialsLTV = "CALCULATED"
        ElseIf optLTV.Checked = True Then
            propfin.PropertyFinancialsLoanAmount = "CALCULATED"
            propfin.PropertyFinancialsLTV = txtLTV.Value
        End If
        propfin.PropertyFinancialsTerm = txtTerm.Value
        ' The pair with FillPropertyFinancialForm: "I/O" is stored as "0" and read back as "I/O";
        ' any other text is stored as shown.
        If cmbAmortization.Text = "I/O" Then
            propfin.PropertyFinancialsAmort = "0"
        Else
            propfin.PropertyFinancialsAmort = cmbAmortization.Text
        End If
        propfin.PropertyFinancialsInterestRate = txtInterestRate.Value
        propfin.PropertyFinancialsROI_PurchasePrice = txtROIPurchasePrice.Value
        propfin.PropertyFinancialsROI_ClosingCostPercent = txtROIClosingCostPercent.Value
        propfin.PropertyFinancialsROI_ClosingCostDollars = txtROIClosingCostDollars.Value
        propfin.PropertyFinancialsROI_LoanAmount = txtROILoanAmount.Value
        propfin.PropertyFinancialsROI_NOI = txtROINOI.Value
        propfin.PropertyFinancialsROI_MonthlyPI = txtROIMonthlyPI.Value
        ' Carries the edit mark that ActivatePropertyFinancialSave sets.
        propfin.MarkToSave = chkPropertyFinancialMarkToSave.Checked
        ' A PropertyFinancialsUC of zero gets the entered time and user; any other value gets the
        ' modified ones.
        If Val(propfin.PropertyFinancialsUC) = 0 Then
            propfin.PropertyFinancialsDateTimeEntered = GetNow("")
            propfin.PropertyFinancialsWhoEnteredUserLogin_FK = CurrentUserID
        Else
            propfin.PropertyFinancialsDateTimeModified = GetNow("")
            propfin.PropertyFinancialsWhoModifiedUserLogin_FK = CurrentUserID
        End If
    End Sub
#End Region

#Region "Load & Save PropertyFinancial"
    ''' <summary>
    ''' Restores the three sections from propfin. Where a figure was stored as "CALCULATED" its
    ''' parts are restored and the handlers rebuild it; the option is checked before its field is
    ''' filled, so the field is editable when the value arrives.
    ''' </summary>
    Private Sub FillPropertyFinancialForm()
        ' Either the parts or the typed total is restored, not both. A stored typed EGI leaves the
        ' income and vacancy fields as they were before loading.
        If propfin.PropertyFinancialsEffectiveGrossIncome = "CALCULATED" Then
            txtRentalIncome.Text = propfin.PropertyFinancialsRentalIncome
            txtOtherIncome.Text = propfin.PropertyFinancialsOtherIncome
            txtVacancyPercent.Text = propfin.PropertyFinancialsVacancyPercent
            txtVacancyDollars.Text = propfin.PropertyFinancialsVacancyDollars
        Else
            txtEffectiveGrossIncome.Text = propfin.PropertyFinancialsEffectiveGrossIncome
        End If
        ' Same rule for expenses: with a typed total stored, the management, other and reserve
        ' fields are left untouched.
        If propfin.PropertyFinancialsTotalExpenses = "CALCULATED" Then
            txtManagementExpensePercent.Text = propfin.PropertyFinancialsManagementExpensePercent
            txtManagementExpenseDollars.Text = propfin.PropertyFinancialsManagementExpenseDollars
            txtOtherExpenses.Text = propfin.PropertyFinancialsOtherExpenses
            txtReplacementReserve.Text = propfin.PropertyFinancialsReserveExpenses
        Else
            txtTotalReserveAndExpenses.Text = propfin.PropertyFinancialsTotalExpenses
        End If
        ' The stored NOIs are assigned after their parts, so a figure the handlers have just
        ' derived is overwritten by the saved one where they differ. Each assignment runs its NOI
        ' handlers.
        txtNOIAfterRR.Text = propfin.PropertyFinancialsNOIAfterRR
        txtNOIBeforeRR.Text = propfin.PropertyFinancialsNOIBeforeRR

        ' A record with neither price nor cap rate marked "CALCULATED" leaves both the option and
        ' its fields untouched.
        If propfin.PropertyFinancialsPurchasePrice = "CALCULATED" Then
            optCapRate.Checked = True
            txtCapRate.Text = propfin.PropertyFinancialsCapRate
        ElseIf propfin.PropertyFinancialsCapRate = "CALCULATED" Then
            optPrice.Checked = True
            txtPrice.Text = propfin.PropertyFinancialsPurchasePrice
        End If
        If propfin.PropertyFinancialsLoanAmount = "CALCULATED" Then
            optLTV.Checked = True
            txtLTV.Text = propfin.PropertyFinancialsLTV
        ElseIf propfin.PropertyFinancialsLTV = "CALCULATED" Then
            optLoanAmount.Checked = True
            txtLoanAmount.Text = propfin.PropertyFinancialsLoanAmount
        End If
        ' The term is saved, restored, printed and cleared, but no calculation here reads it.
        txtTerm.Text = propfin.PropertyFinancialsTerm
        ' "0" is how FillPropertyFinancialObject stores "I/O".
        If propfin.PropertyFinancialsAmort = "0" Then
            cmbAmortization.Text = "I/O"
        Else
            cmbAmortization.Text = propfin.PropertyFinancialsAmort
        End If
        ' Interest rate comes last among the loan inputs, so its CalculatePI and
        ' CalculatePrincipalReduction run with loan amount and amortization already in place.
        txtInterestRate.Text = propfin.PropertyFinancialsInterestRate

        ' The stored ROI inputs come last, after the ROI DATA handlers have copied the figures
        ' above into the ROI section.
        txtROIPurchasePrice.Text = propfin.PropertyFinancialsROI_PurchasePrice
        txtROIClosingCostPercent.Text = propfin.PropertyFinancialsROI_ClosingCostPercent
        txtROIClosingCostDollars.Text = propfin.PropertyFinancialsROI_ClosingCostDollars
        txtROILoanAmount.Text = propfin.PropertyFinancialsROI_LoanAmount
        txtROINOI.Text = propfin.PropertyFinancialsROI_NOI
        txtROIMonthlyPI.Text = propfin.PropertyFinancialsROI_MonthlyPI
    End Sub

    ''' <summary>
    ''' One record is kept per user for the full calculator.
    ''' </summary>
    Private Function LoadPropertyFinancial() As Boolean
        Dim bl As New SRBLPropertyFinancial
        ' propfin is replaced by the fetched record before the form is filled, so
        ' FillPropertyFinancialForm and later saves all work on this record.
        propfin = bl.GetPropertyFinancial(ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eFull, CurrentUserID)
        FillPropertyFinancialForm()
        bl = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Called from Dispose while the controls still exist. propfin is Nothing when loading never
    ''' ran to the end, and then there is nothing to save.
    ''' </summary>
    Private Function SavePropertyFinancial() As Boolean
        If propfin Is Nothing Then Return False
        Dim bl As New SRBLPropertyFinancial
        ' Copies the current fields, the edit mark and the stamps into propfin. That same object
        ' is then passed to the business layer to save.
        FillPropertyFinancialObject()
        bl.SavePropertyFinancial(propfin)
        bl = Nothing
    End Function
#End Region

#Region "Clear"
    ''' <summary>
    ''' Clears the inputs of the three sections (income and expenses, value and loan, ROI), as the
    ''' single-section views each clear theirs; derived fields follow through the ValueChanged
    ''' chains. Cap rate and LTV become the inputs again.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' Each assignment fires its ValueChanged chain, so derived fields are recomputed from the
        ' emptied inputs as they clear.
        txtRentalIncome.Text = ""
        txtOtherIncome.Text = ""
        txtVacancyPercent.Text = ""
        txtVacancyDollars.Text = ""
        txtEffectiveGrossIncome.Text = ""
        txtManagementExpensePercent.Text = ""
        txtManagementExpenseDollars.Text = ""
        txtOtherExpenses.Text = ""
        txtReplacementReserve.Text = ""
        txtTotalReserveAndExpenses.Text = ""
        txtNOIAfterRR.Text = ""
        txtNOIBeforeRR.Text = ""

        ' The option is set before its field is emptied, so the field is editable and the derived
        ' side is recalculated from the cleared value.
        optCapRate.Checked = True
        txtCapRate.Text = ""
        txtPrice.Text = ""
        optLTV.Checked = True
        txtLTV.Text = ""
        txtLoanAmount.Text = ""
        txtTerm.Text = ""
        ' Empty combo Text runs CalculatePI and CalculatePrincipalReduction with no amortization.
        cmbAmortization.Text = ""
        txtInterestRate.Text = ""

        txtROIPurchasePrice.Text = ""
        txtROIClosingCostPercent.Text = ""
        txtROIClosingCostDollars.Text = ""
        txtROILoanAmount.Text = ""
        txtROINOI.Text = ""
        txtROIMonthlyPI.Text = ""
        ' Cleared explicitly because emptying txtROIMonthlyPI above does not reset the annual
        ' figure; txtROIMonthlyPI_ValueChanged computes annual only from a nonzero monthly figure.
        txtROIAnnualPI.Text = ""

        ' The TI and LC details are kept only on propfin (which may not be assigned yet), so they
        ' are cleared there and saved empty with the fields above.
        If Not propfin Is Nothing Then
            propfin.PropertyFinancialsTIDollars = ""
            propfin.PropertyFinancialsTIDollarsPerSqFt = ""
            propfin.PropertyFinancialsTIDollarsPerUnit = ""
            propfin.PropertyFinancialsTISqFt = ""
            propfin.PropertyFinancialsTIUnits = ""
            propfin.PropertyFinancialsLCDollars = ""
            propfin.PropertyFinancialsLCDollarsPerSqFt = ""
            propfin.PropertyFinancialsLCDollarsPerUnit = ""
            propfin.PropertyFinancialsLCSqFt = ""
            propfin.PropertyFinancialsLCUnits = ""
        End If
    End Sub
#End Region

#Region "Printing"
    ''' <summary>
    ''' Prints the three sections as the single-section views print theirs: one row of the shown
    ''' values, inputs and results, handed to the report wizard as the full calculator's report.
    ''' </summary>
    Public Overrides Sub PrintCalculator()
        ' A new typed dataset holds one row built from the fields as shown. Unsaved edits
        ' therefore print too, and nothing is read from propfin.
        Dim ds As New dsPropertyFinancials
        Dim row As dsPropertyFinancials.vw_Crystal_PropertyDataRow = ds.vw_Crystal_PropertyData.Newvw_Crystal_PropertyDataRow

        ' The row's PropertyUC and criteria.IndividualReportUC below are both set to 1.
        row.PropertyUC = 1
        row.PropertyFinancialsRentalIncome = txtRentalIncome.Value
        row.PropertyFinancialsOtherIncome = txtOtherIncome.Value
        row.PropertyFinancialsVacancyPercent = txtVacancyPercent.Value
        row.PropertyFinancialsVacancyDollars = txtVacancyDollars.Value
        row.PropertyFinancialsEffectiveGrossIncome = txtEffectiveGrossIncome.Value
        row.PropertyFinancialsManagementExpensePercent = txtManagementExpensePercent.Value
        row.PropertyFinancialsManagementExpenseDollars = txtManagementExpenseDollars.Value
        row.PropertyFinancialsOtherExpenses = txtOtherExpenses.Value
        row.PropertyFinancialsReserveExpenses = txtReplacementReserve.Value
        row.PropertyFinancialsTotalExpenses = txtTotalReserveAndExpenses.Value
        row.PropertyFinancialsNOIAfterRR = txtNOIAfterRR.Value
        row.PropertyFinancialsNOIBeforeRR = txtNOIBeforeRR.Value

        row.PropertyFinancialsPurchasePrice = txtPrice.Value
        row.PropertyFinancialsCapRate = txtCapRate.Value
        row.PropertyFinancialsLoanAmount = txtLoanAmount.Value
        row.PropertyFinancialsLTV = txtLTV.Value
        row.PropertyFinancialsTerm = txtTerm.Value
        ' The combo's Text is printed as shown, so "I/O" appears as "I/O", unlike the "0" that
        ' FillPropertyFinancialObject stores.
        row.PropertyFinancialsAmort = cmbAmortization.Text
        row.PropertyFinancialsInterestRate = txtInterestRate.Value
        row.PropertyFinancialsMontlyPI = txtMonthlyPI.Value
        row.PropertyFinancialsAnnualPI = txtAnnualPI.Value
        row.PropertyFinancialsDSCRBeforeRR = txtDSCRBeforeRR.Value
        row.PropertyFinancialsDSCRAfterRR = txtDSCRAfterRR.Value

        row.PropertyFinancialsROI_PurchasePrice = txtROIPurchasePrice.Value
        row.PropertyFinancialsROI_ClosingCostPercent = txtROIClosingCostPercent.Value
        row.PropertyFinancialsROI_ClosingCostDollars = txtROIClosingCostDollars.Value
        row.PropertyFinancialsROI_LoanAmount = txtROILoanAmount.Value
        row.PropertyFinancialsROI_NOI = txtROINOI.Value
        row.PropertyFinancialsROI_MonthlyPI = txtROIMonthlyPI.Value
        row.TotalCost = txtROITotalCost.Value
        ' Only the first investment field is printed; CalculateCashInvestment writes the same
        ' figure to both.
        row.TotalCashInvestment = txtROITotalCashInvestment1.Value
        row.NetCashReturn = txtROINetCashReturnYear1.Value
        row.PrincipalReduction = txtROIPrincipalReduction.Value
        row.TotalCashReturn = txtROITotalCashReturnYear1.Value
        row.ROI = txtROI.Value
        row.CashOnCash = txtCashOnCash.Value
        row.PropertyNumberIndustrialUnits = 0
        ds.vw_Crystal_PropertyData.Addvw_Crystal_PropertyDataRow(row)

        Dim criteria As New ZallaLix.clsReportCriteria
        criteria.reportMode = ZallaLix.clsReportCriteria.eReportMode.eCalculator
        criteria.IndividualReportUC = 1
        criteria.PropertyFinancialDS = ds
        criteria.reportStyle = "Full Calc"
        criteria.ReportName = ZallaLix.clsReportCriteria.eReportNames.eFullCalc
        frmReportWizard.OpenForIndividualReport(criteria, False)
    End Sub
#End Region

#Region "Mark Calculator To Save"
    ''' <summary>
    ''' Bound by Handles, so it is wired apart from the AddHandler calls in
    ''' InitializeFinancialCalculations. Fields not listed, such as effective gross income, total
    ''' expenses, the NOIs and the P&amp;I, DSCR and ROI results, set the mark only when their
    ''' change moves a listed field.
    ''' </summary>
    Private Sub ActivatePropertyFinancialSave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
txtRentalIncome.ValueChanged, txtVacancyPercent.ValueChanged, txtOtherIncome.ValueChanged, txtManagementExpensePercent.ValueChanged, txtManagementExpenseDollars.ValueChanged, txtOtherExpenses.ValueChanged, txtReplacementReserve.ValueChanged, txtVacancyDollars.ValueChanged, txtPrice.ValueChanged, optPrice.CheckedChanged, optCapRate.CheckedChanged, txtCapRate.ValueChanged, txtLoanAmount.ValueChanged, optLoanAmount.CheckedChanged, txtLTV.ValueChanged, optLTV.CheckedChanged, txtTerm.ValueChanged, cmbAmortization.TextChanged, _
txtInterestRate.ValueChanged, txtROIPurchasePrice.ValueChanged, txtROIClosingCostPercent.ValueChanged, txtROIClosingCostDollars.ValueChanged, txtROILoanAmount.ValueChanged, txtROINOI.ValueChanged, txtROIMonthlyPI.ValueChanged
        chkPropertyFinancialMarkToSave.Checked = True
    End Sub
#End Region

#End Region


End Class
