' Edits the monthly income and debt payments of a residential buyer-investor profile and derives
' the amount available for principal and interest. OpenForm copies the profile's string fields
' into the numeric boxes, wires change handlers and shows the form as a dialog of the main form.
' Every edit runs DataChanged, which keeps monthly and yearly income in step, totals the payments
' and recomputes the available amount. Saving writes the boxes back to the profile and into the
' calling calculation form's income box, and closing with pending edits asks whether to save.
Imports ZallaLix.clsAddressBookData
Imports SRBusinessLogic

Partial Public Class CPBuyerInvestorResIncomeExpenseForm
    Inherits SRCustomControls.SRForm

    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential

    Private myResCalcForm As CPBuyerInvestorResCalcForm

    Private DataChangeFlag As Boolean

    Private FC As New SRBLFinancialCalculations
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Public Shared Sub OpenForm(ByRef ResCalcForm As CPBuyerInvestorResCalcForm, ByVal profilecalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential)

        Dim theForm As New CPBuyerInvestorResIncomeExpenseForm

        theForm.ProfileCalc = profilecalc
        theForm.myResCalcForm = ResCalcForm

        theForm.LoadData()

        theForm.DataChangeFlag = False

        TalneVioApp.MainForm.DisplayDialogForm(theForm)

    End Sub

    Private Sub LoadData()

        With ProfileCalc
            If .MonthlyIncome <> "" Then txtMonthIncome.Value = .MonthlyIncome
            If .MonthlyCarPayment <> "" Then txtCarPayment.Value = .MonthlyCarPayment
            If .MonthlyCCPayment <> "" Then txtCreditPayment.Value = .MonthlyCCPayment
            If .MonthlyOtherPayment <> "" Then txtOtherPayments.Value = .MonthlyOtherPayment
            ' An empty or "0" stored ratio falls back to 45, so a new profile starts with a usable
            ' ratio.
            If .DebtRatio = "" Or .DebtRatio = "0" Then
                txtRatio.Value = 45
            Else
                txtRatio.Value = .DebtRatio
            End If
            If .Income <> "" Then txtAvailablePI.Value = .Income
        End With

        ' Handlers are attached only after the boxes are filled, so loading neither marks the form
        ' dirty nor recomputes from half-loaded values.
        AddHandler txtMonthIncome.ValueChanged, AddressOf DataChanged
        AddHandler txtCarPayment.ValueChanged, AddressOf DataChanged
        AddHandler txtCreditPayment.ValueChanged, AddressOf DataChanged
        AddHandler txtOtherPayments.ValueChanged, AddressOf DataChanged
        AddHandler txtRatio.ValueChanged, AddressOf DataChanged
        AddHandler txtYearIncome.ValueChanged, AddressOf DataChanged

        ' One forced pass, as if monthly income had changed, fills yearly income, the total and
        ' the available amount from the loaded values, replacing the stored Income set above; the
        ' flag is then cleared because the user has changed nothing.
        DataChanged(txtMonthIncome, Nothing)

        DataChangeFlag = False

    End Sub

    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        DataChangeFlag = True

        ' The sender picks the direction: a monthly income of 5000 sets the yearly box to 60000,
        ' and a yearly 60000 sets the monthly box back to 5000.
        If sender Is txtMonthIncome Then
            txtYearIncome.Value = txtMonthIncome.Value * 12
        ElseIf sender Is txtYearIncome Then
            txtMonthIncome.Value = txtYearIncome.Value / 12
        End If

        txtTotalMonthlyPayment.Value = txtCarPayment.Value + txtCreditPayment.Value + txtOtherPayments.Value

        ' CInt rounds income and total payments to whole numbers before the calculation, while the
        ' ratio keeps its fraction.
        txtAvailablePI.Value = SRBLFinancialCalculations.CalculatePaymentFromDebt(CInt(txtMonthIncome.Value), CInt(txtTotalMonthlyPayment.Value), CDbl(txtRatio.Value))

    End Sub


    Private Function SaveCalcInfo() As Boolean

        With ProfileCalc
            .DebtRatio = txtRatio.Value
            .MonthlyIncome = txtMonthIncome.Value
            .MonthlyCarPayment = txtCarPayment.Value
            .MonthlyCCPayment = txtCreditPayment.Value
            .MonthlyOtherPayment = txtOtherPayments.Value
            .Income = txtAvailablePI.Value
        End With

        ' The result also goes straight into the calling form's income box, so it shows there at
        ' once.
        myResCalcForm.ResidentialCalcControl1.txtIncome.Value = txtAvailablePI.Value

        Return True

    End Function


    ''' <summary>
    ''' formClosing is True when called from the Closing event, where the form is already closing;
    ''' False means this method must close and dispose it.
    ''' </summary>
    Private Sub CloseForm(ByVal formClosing As Boolean)

        If DataChangeFlag = True Then

            ' No falls through and discards the edits; Cancel returns with the flag still set.
            Select Case MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save?")
                Case MsgBoxResult.Yes
                    If SaveCalcInfo() = False Then
                        Exit Sub
                    End If

                Case MsgBoxResult.Cancel
                    Exit Sub

            End Select

        End If

        DataChangeFlag = False

        If formClosing = False Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If


    End Sub

    Private Sub CPBuyerInvestorResCalcForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        CloseForm(True)
        ' The flag is still set only when the user chose Cancel, so the close is cancelled.
        If DataChangeFlag = True Then e.Cancel = True

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        CloseForm(False)

    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        SaveCalcInfo()
        ' Clearing the flag first stops CloseForm from asking again after the save.
        DataChangeFlag = False
        CloseForm(False)

    End Sub


End Class
