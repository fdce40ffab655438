' A user control that works out a monthly housing payment from price, financing, interest rate,
' amortization, yearly taxes and yearly insurance. Three option buttons pick whether down payment,
' loan-to-value or mortgage amount is the typed value. The other two fields become read-only and
' are derived from it and the price. Edits set a changed flag and rerun Calculate, which rederives
' the financing and then builds the total payment. LoadCalcControl supplies the caller form and
' profile that the debts handler passes on.
Imports TalneVio.Global

Partial Public Class MonthlyPaymentCalcControl

    ''' <summary>
    ''' Raised only from DataChanged, so edits to LTV or mortgage amount recalculate without
    ''' notifying listeners.
    ''' </summary>
    Public Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)
    Private FC As New SRBusinessLogic.SRBLFinancialCalculations
    ''' <summary>
    ''' Cleared by LoadCalcControl, set by every recalculating handler, and read or reset through
    ''' DidDataChange.
    ''' </summary>
    Private DataChangedFlag As Boolean
    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential

    ''Data as it is set by the code in load
    Private myCaller As Object

    Public Sub LoadCalcControl(ByRef CallerForm As Object, ByVal ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential, ByVal MaxPrice As Decimal)
        Me.ProfileCalc = ProfileCalc
        myCaller = CallerForm
        DataChangedFlag = False
    End Sub

    Sub New()
        MyBase.New()
        InitializeComponent()
        AddHandler txtPrice.ValueChanged, AddressOf DataChanged
        AddHandler txtDownPayment.ValueChanged, AddressOf DataChanged
        ' LTV and mortgage amount recalculate only while their own option is selected; otherwise
        ' their values are outputs of the derivation.
        AddHandler txtLTV.ValueChanged, AddressOf ltvchanged
        AddHandler txtMaxMortgage.ValueChanged, AddressOf mortgagechanged
        AddHandler txtInterestRate.ValueChanged, AddressOf DataChanged
        AddHandler txtAmortization.ValueChanged, AddressOf DataChanged
        AddHandler txtTaxes.ValueChanged, AddressOf DataChanged
        AddHandler txtInsurance.ValueChanged, AddressOf DataChanged
        AddHandler optResDownPayment.CheckedChanged, AddressOf optionChanged
        AddHandler optResLTV.CheckedChanged, AddressOf optionChanged
        AddHandler optResMortgageAmt.CheckedChanged, AddressOf optionChanged


    End Sub


    Public Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        DataChangedFlag = True
        Calculate()
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

    Public Sub ltvchanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If optResLTV.Checked = True Then
            DataChangedFlag = True
            Calculate()
        End If
    End Sub
    Public Sub mortgagechanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If optResMortgageAmt.Checked = True Then
            DataChangedFlag = True
            Calculate()
        End If
    End Sub


    ''' <summary>
    ''' Makes the chosen field editable, grays out the other two, and immediately derives them from
    ''' the chosen one.
    ''' </summary>
    Public Sub optionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If optResDownPayment.Checked = True Then
            SetEnabled(txtDownPayment)
            SetDisabled(txtLTV)
            SetDisabled(txtMaxMortgage)
            CalculateLTVandMortAmountFromDownPymt()
        ElseIf optResLTV.Checked = True Then
            SetDisabled(txtDownPayment)
            SetDisabled(txtMaxMortgage)
            SetEnabled(txtLTV)
            CalculateDownPymtAndMortAmountFromLTV()
        ElseIf optResMortgageAmt.Checked = True Then
            SetDisabled(txtDownPayment)
            SetDisabled(txtLTV)
            SetEnabled(txtMaxMortgage)
            CalculateLTVandDownPymtFromMortAmount()
        End If
    End Sub
    Public Sub CalculateLTVandMortAmountFromDownPymt()
        ' Runs only when neither other option is selected, so it cannot overwrite a field the user
        ' owns.
        If optResLTV.Checked = False And optResMortgageAmt.Checked = False Then
            ' A price of zero or less would divide by zero, so the fields are left as they are.
            If txtPrice.Value > 0 Then

                ' Price 200000 with down payment 40000 gives LTV 100 - 20 = 80 and mortgage
                ' 160000.
                txtLTV.Value = 100 - ((txtDownPayment.Value / txtPrice.Value) * 100)
                txtMaxMortgage.Value = txtPrice.Value - txtDownPayment.Value
            End If
        End If
    End Sub
    Public Sub CalculateDownPymtAndMortAmountFromLTV()
        If optResDownPayment.Checked = False And optResMortgageAmt.Checked = False Then
            If txtPrice.Value > 0 Then
                ' Price 200000 at LTV 80 gives mortgage 160000 and down payment 40000.
                txtMaxMortgage.Value = txtPrice.Value * (txtLTV.Value / 100)
                txtDownPayment.Value = txtPrice.Value - (txtPrice.Value * (txtLTV.Value / 100))
            End If

        End If
    End Sub
    Private Sub CalculateLTVandDownPymtFromMortAmount()
        If optResDownPayment.Checked = False And optResLTV.Checked = False Then
            If txtPrice.Value > 0 Then
                txtDownPayment.Value = txtPrice.Value - txtMaxMortgage.Value
                ' Price 200000 with mortgage 150000 gives down payment 50000 and LTV 75.
                txtLTV.Value = (txtMaxMortgage.Value * 100) / txtPrice.Value
            End If
        End If
    End Sub

    Private Sub Calculate()
        ' When the price is not positive, financing is not rederived, but the payment is still
        ' computed from the current mortgage field.
        If txtPrice.Value > 0 Then
            If optResDownPayment.Checked = True Then
                CalculateLTVandMortAmountFromDownPymt()
            ElseIf optResLTV.Checked = True Then
                CalculateDownPymtAndMortAmountFromLTV()
            ElseIf optResMortgageAmt.Checked = True Then
                CalculateLTVandDownPymtFromMortAmount()
            End If
        End If
        Dim MonthlyPandI As String = "0"
        ' Amortization is entered in years and passed as months, so 25 years becomes 300.
        MonthlyPandI = FC.CalculateMonthlyPandI(txtInterestRate.Value, txtAmortization.Value * 12, txtMaxMortgage.Value)
        ' A result that contains "NaN" or "-1", or is empty, is treated as a zero
        ' principal-and-interest amount.
        If InStr(MonthlyPandI, "NaN") > 0 Or InStr(MonthlyPandI, "-1") > 0 Or MonthlyPandI = "" Then
            MonthlyPandI = 0
        End If
        ' Taxes and insurance are yearly amounts. For example, 1000 plus 3600/12 plus 1200/12
        ' gives 1400.
        Dim PITI As String = CDbl(MonthlyPandI) + (txtTaxes.Value / 12) + (txtInsurance.Value / 12)
        ' A total that is not positive blanks the payment box instead of showing zero.
        If Val(PITI) > 0 Then
            txtMonthlyPayments.Value = PITI
        Else
            txtMonthlyPayments.Text = ""
        End If
    End Sub

    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    Private Function ValidData() As Boolean
        If txtLTV.Value > 100 Then
            MsgBoxes.StandardError("LTV cannot be greater than 100.", "TalneVio")
            Return False
        End If
        If txtLTV.Value <= 0 Then
            MsgBoxes.StandardError("LTV must be greater than zero.", "TalneVio")
            Return False
        End If
        If txtInterestRate.Value < 0.01 Then
            MsgBoxes.StandardError("Interest Rate must be greater than zero.", "TalneVio")
            Return False
        End If
        If txtAmortization.Value < 0.01 Then
            MsgBoxes.StandardError("Amortization must be greater than zero.", "TalneVio")
            Return False
        End If
        Return True
    End Function
    Private Sub cmdDebts_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CPBuyerInvestorResIncomeExpenseForm.OpenForm(myCaller, ProfileCalc)
    End Sub


    ''' <summary>
    ''' The parameter is typed Object, so ReadOnly and BackColor are late-bound, and any control
    ''' passed must expose both.
    ''' </summary>
    Private Sub SetDisabled(ByVal txt As Object)
        txt.ReadOnly = True
        txt.BackColor = Color.Gainsboro
    End Sub

    Private Sub SetEnabled(ByVal txt As Object)
        txt.ReadOnly = False
        txt.BackColor = Color.White
    End Sub


End Class
