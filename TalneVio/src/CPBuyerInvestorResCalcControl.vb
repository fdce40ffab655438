''' <summary>
''' Shows a residential buyer and investor affordability calculation for one profile calculation
''' object and keeps that object in step with the inputs. LoadCalcControl must run first: it stores
''' the object and caller, copies the stored string values into the numeric inputs with defaults,
''' and only then wires the ValueChanged handlers. Each later edit to a wired input goes through
''' DataChanged, which sets the shared changed flag, recomputes the result fields and raises
''' ChangedItems. LoadCalcObject writes every input back to the object and passes the flag on as
''' MarkToSave.
''' </summary>
Public Class CPBuyerInvestorResCalcControl
    Inherits System.Windows.Forms.UserControl

    Private FC As New SRBusinessLogic.SRBLFinancialCalculations
    Private DataChangedFlag As Boolean
    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential
    Public Event ChangedItems(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Private myCaller As Object

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Public Sub LoadCalcControl(ByRef CallerForm As Object, ByVal ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorResidential, ByVal MaxPrice As Decimal)

        Me.ProfileCalc = ProfileCalc
        Me.myCaller = CallerForm

        With Me.ProfileCalc

            ' An amortization stored as empty or "0" is shown as 30.
            If .Amort = "0" Or .Amort = "" Then
                txtAmortization.Value = 30
            Else
                txtAmortization.Value = .Amort
            End If

            '-- Mortgage and Down Pay
            If .BasedOnMtgDown = "" Then
                'Do Nothing
            Else
                txtBasedOnMtgDown.Value = .BasedOnMtgDown
                ' Convert.ToInt32 rounds MaxPrice to a whole number before the compare, so a
                ' MaxPrice of 250000.4 selects this option when the stored figure is "250000".
                ' Each of the three result options is tested on its own against the same MaxPrice.
                If Convert.ToInt32(MaxPrice) = CInt(.BasedOnMtgDown) Then
                    optMortDownPay.Checked = True
                End If

            End If

            If .BasedOnMtgLTV = "" Then
                'Do Nothing
            Else
                txtBasedOnMtgLTV.Value = .BasedOnMtgLTV
                If Convert.ToInt32(MaxPrice) = CInt(.BasedOnMtgLTV) Then
                    optMortLTV.Checked = True
                End If
            End If

            If .BasedOnDownLTV = "" Then
                'Do Nothing
            Else
                txtBasedOnDownLTV.Value = .BasedOnDownLTV
                If Convert.ToInt32(MaxPrice) = CInt(.BasedOnDownLTV) Then
                    optDownPayLTV.Checked = True
                End If
            End If

            If .TotalDebt = "" Then
                'Do Nothing
            Else
                txtDebt.Value = .TotalDebt
            End If

            If .DownPayment = "" Then
                'Do Nothing
            Else
                txtDownPayment.Value = .DownPayment
            End If

            If .Income = "" Then
                'Do Nothing
            Else
                txtIncome.Value = .Income
            End If

            If .Rate = "" Then
                'Do Nothing
            Else
                txtInterestRate.Value = .Rate
            End If
            ' LTV and debt ratio stored as empty or "0" default to 80 and 45.
            If .LTV = "" Or .LTV = "0" Then
                txtLTV.Value = 80
            Else
                txtLTV.Value = .LTV
            End If

            If .DebtRatio = "" Or .DebtRatio = "0" Then
                txtRatio.Value = 45

            Else
                txtRatio.Value = .DebtRatio
            End If

        End With

        ' The handlers are attached only after the fields are filled, so loading raises no
        ' DataChanged and leaves nothing marked to save. The result fields get no handler, so
        ' Calculate can write to them without calling itself again.
        AddHandler Me.txtAmortization.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtDebt.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtDownPayment.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtIncome.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtInterestRate.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtLTV.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtRatio.ValueChanged, AddressOf DataChanged

        ' Starts the load in the unchanged state, whatever the flag held before.
        DataChangedFlag = False

    End Sub

    Public Sub LoadCalcObject()

        With ProfileCalc
            ' True only if a wired input changed since the load, or if DidDataChange was set true.
            .MarkToSave = DataChangedFlag

            .Amort = txtAmortization.Value
            .BasedOnMtgDown = txtBasedOnMtgDown.Value
            .BasedOnDownLTV = txtBasedOnDownLTV.Value
            .BasedOnMtgLTV = txtBasedOnMtgLTV.Value
            .DebtRatio = txtRatio.Value
            .DownPayment = txtDownPayment.Value
            .Income = txtIncome.Value
            .LTV = txtLTV.Value
            .Rate = txtInterestRate.Value
            .TotalDebt = txtDebt.Value

        End With

    End Sub

    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The order matters: the flag and the results are updated before ChangedItems is raised,
        ' so listeners see current values.
        DataChangedFlag = True
        Calculate()
        RaiseEvent ChangedItems(Me, Nothing)

    End Sub

    Private Sub Calculate()

        Dim MaxMortgage As Double
        Dim MaxPrice As Double

        ' When LTV is 100 or more, MaxPrice stays 0, and the down payment and LTV result shows 0.
        If txtLTV.Value < 100 Then
            MaxPrice = SRBusinessLogic.SRBLFinancialCalculations.CalculatePrincipal(CType(txtDownPayment.Value, Double), CType(txtLTV.Value, Double))
        End If

        ' Years become monthly periods: an amortization of 25 gives 300.
        MaxMortgage = SRBusinessLogic.SRBLFinancialCalculations.CalculatePrincipal(CType(txtIncome.Value, Double), CType(txtInterestRate.Value, Double), txtAmortization.Value * 12)

        txtMaxMortgage.Value = MaxMortgage
        txtBasedOnDownLTV.Value = MaxPrice
        ' The largest mortgage plus the down payment, for example 200000 + 50000 = 250000.
        txtBasedOnMtgDown.Value = MaxMortgage + txtDownPayment.Value

        ' Grosses the mortgage up by LTV, so 200000 at 80 gives 200000 / 0.8 = 250000. A zero LTV
        ' gives 0 rather than dividing by zero.
        If txtLTV.Value > 0 Then
            txtBasedOnMtgLTV.Value = MaxMortgage / (txtLTV.Value / 100)
        Else
            txtBasedOnMtgLTV.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Lets the caller read the changed flag or clear it, for example after a save.
    ''' </summary>
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    Private Sub cmdCalculate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Just some small error checking
        Dim MaxPrice As Double
        Dim MaxMortgage As Double


        ' Stops with no calculation when any input fails validation.
        If ValidData() = False Then Exit Sub

        If txtLTV.Value < 100 Then
            MaxPrice = SRBusinessLogic.SRBLFinancialCalculations.CalculatePrincipal(CType(txtDownPayment.Value, Double), CType(txtLTV.Value, Double))
        End If
        MaxMortgage = SRBusinessLogic.SRBLFinancialCalculations.CalculatePrincipal(CType(txtInterestRate.Value, Double), txtAmortization.Value, txtIncome.Value, txtDebt.Value, CType(txtRatio.Value, Double))

        If ((MaxMortgage > MaxPrice) And (txtLTV.Value > 0 Or txtLTV.Value < 100)) And (txtDownPayment.Value > 0) Then
            MaxMortgage = MaxPrice
        End If

    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and return at the first failure, so only one message is
    ''' shown. An LTV from 0 to 100 inclusive passes. Income, ratio, rate and amortization must each
    ''' be at least 0.01.
    ''' </summary>
    Private Function ValidData() As Boolean

        If txtIncome.Value < 0.01 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Monthly Income must be greater than zero.", "TalneVio")
            Return False
        End If

        If txtRatio.Value < 0.01 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Debt Ratio must be greater than zero.", "TalneVio")
            Return False
        End If

        If txtLTV.Value > 100 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("LTV cannot be greater than 100.", "TalneVio")
            Return False
        End If

        If txtLTV.Value < 0 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("LTV must be greater than zero.", "TalneVio")
            Return False
        End If

        If txtInterestRate.Value < 0.01 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Interest Rate must be greater than zero.", "TalneVio")
            Return False
        End If

        If txtAmortization.Value < 0.01 Then
            Global.TalneVio.Global.MsgBoxes.StandardError("Amortization must be greater than zero.", "TalneVio")
            Return False
        End If

        Return True

    End Function

    Private Sub cmdDebts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDebts.Click
        ' Opens the income and expense form, passing the caller stored by LoadCalcControl and the
        ' same profile calculation object.
        CPBuyerInvestorResIncomeExpenseForm.OpenForm(myCaller, Me.ProfileCalc)
    End Sub


End Class
