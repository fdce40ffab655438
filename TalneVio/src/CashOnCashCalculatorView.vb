Imports TalneVio.Global

Public Class CashOnCashCalculatorView
    Inherits CalculatorView
    ''' <summary>
    ''' Holds the record for this form; LoadPropertyFinancial replaces this instance with the one
    ''' returned for the current user, and save and clear act on that replacement.
    ''' </summary>
    Public propfin As New ZallaLix.clsPropertyFinancial

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        LoadCalcs()


    End Sub

    ''' <summary>
    ''' Order matters here: handlers are wired before the stored values are loaded, so filling the
    ''' inputs also fills every derived field. Loading also raises ValueChanged, which
    ''' ActivatePropertyFinancialSave turns into a checked save box, so the box is reset afterwards
    ''' to mean only user edits.
    ''' </summary>
    Private Sub LoadCalcs()
        InitializeFinancialCalculations()
        LoadPropertyFinancial()
        chkPropertyFinancialMarkToSave.Checked = False

    End Sub

    ''' <summary>
    ''' These handlers are added on top of the Handles clause on ActivatePropertyFinancialSave, so a
    ''' change to an input both recomputes and marks the record to save.
    ''' </summary>
    Private Sub InitializeFinancialCalculations()
        AddHandler txtROIPurchasePrice.ValueChanged, AddressOf Me.CalculateClosingCostDollars
        AddHandler txtROIClosingCostPercent.ValueChanged, AddressOf Me.CalculateClosingCostDollars
        AddHandler txtROIClosingCostDollars.ValueChanged, AddressOf Me.CalculateClosingCostPercent

        AddHandler txtROILoanAmount.ValueChanged, AddressOf Me.CalculateCashInvestment
        AddHandler txtROITotalCost.ValueChanged, AddressOf Me.CalculateCashInvestment

        AddHandler txtROINOI.ValueChanged, AddressOf Me.CalculateNetCashReturn
        AddHandler txtROIMonthlyPI.ValueChanged, AddressOf Me.txtROIMonthlyPI_ValueChanged
        AddHandler txtROIAnnualPI.ValueChanged, AddressOf Me.txtROIAnnualPI_ValueChanged

        AddHandler txtROINetCashReturnYear1.ValueChanged, AddressOf Me.CalculateTotalCashReturn
        AddHandler txtROIPrincipalReduction.ValueChanged, AddressOf Me.CalculateTotalCashReturn

        AddHandler txtAmortization.ValueChanged, AddressOf Me.CalculatePrincipalReduction
        AddHandler txtInterestRate.ValueChanged, AddressOf Me.CalculatePrincipalReduction
    End Sub
    Private Sub txtROIMonthlyPI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Annual is filled from monthly unless the user is typing in annual, so a typed annual
        ' figure is never replaced mid-edit. Val(x & "") turns an empty Value into 0.
        If Functions.Misc.GetActiveControl(Me) IsNot txtROIAnnualPI And Val(txtROIMonthlyPI.Value & "") <> 0 Then
            ' The monthly figure is passed to CalculateAnnualPandI and the cleaned result is read
            ' with Val, which reads an empty string as 0.
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateAnnualPandI(txtROIMonthlyPI.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            ' Comparing numerically before writing keeps an equal result from being written back;
            ' the monthly and annual handlers write into each other, so this comparison is what
            ' lets the pair settle.
            If Val(txtROIAnnualPI.Value) <> Val(sResult) Then
                txtROIAnnualPI.Value = Val(sResult)
            End If
        End If
        CalculateNetCashReturn(sender, e)
    End Sub

    Private Sub txtROIAnnualPI_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unlike the monthly handler, there is no zero check, so an annual value of 0 can fill
        ' monthly with whatever CalculateMonthlyPandI returns for it.
        If Functions.Misc.GetActiveControl(Me) IsNot txtROIMonthlyPI Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateMonthlyPandI(txtROIAnnualPI.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROIMonthlyPI.Value) <> Val(sResult) Then
                txtROIMonthlyPI.Value = Val(sResult)
            End If
        End If
        CalculateNetCashReturn(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on changes to price or percent; skipped while the dollars field is active so typed
    ''' dollars are not replaced, in which case CalculateClosingCostPercent works the other way.
    ''' </summary>
    Private Sub CalculateClosingCostDollars(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROIClosingCostDollars Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateClosingCostDollars(txtROIClosingCostPercent.Value, txtROIPurchasePrice.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROIClosingCostDollars.Value) <> Val(sResult) Then
                txtROIClosingCostDollars.Value = Val(sResult)
            End If
        End If
        ' Total cost is recomputed even when the dollars were left alone, because a price change
        ' alone alters it.
        CalculateROITotalCost(sender, e)
    End Sub

    Private Sub CalculateClosingCostPercent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If Functions.Misc.GetActiveControl(Me) Is txtROIClosingCostDollars Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateClosingCostPercent(txtROIClosingCostDollars.Value, txtROIPurchasePrice.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROIClosingCostPercent.Value) <> Val(sResult) Then
                txtROIClosingCostPercent.Value = Val(sResult)
            End If
        End If
        CalculateROITotalCost(sender, e)
    End Sub

    ''' <summary>
    ''' Total cost is price plus closing-cost dollars via CalculateAddition; e.g. a price of 500000
    ''' and 15000 in closing costs give 515000.
    ''' </summary>
    Private Sub CalculateROITotalCost(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROITotalCost Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateAddition(txtROIPurchasePrice.Value, txtROIClosingCostDollars.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROITotalCost.Value) <> Val(sResult) Then
                txtROITotalCost.Value = Val(sResult)
            End If
        End If
        ' Cash investment is then refreshed, which in turn pushes new values into cash-on-cash and
        ' principal reduction.
        CalculateCashInvestment(sender, e)
    End Sub

    ''' <summary>
    ''' Cash investment is total cost minus loan amount, written to both display fields so they hold
    ''' the same number; e.g. 515000 less a 400000 loan gives 115000. Neither is overwritten while
    ''' one of them is active.
    ''' </summary>
    Private Sub CalculateCashInvestment(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROITotalCashInvestment1 And Functions.Misc.GetActiveControl(Me) IsNot txtROITotalCashInvestment2 Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateSubtraction(txtROITotalCost.Value, txtROILoanAmount.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROITotalCashInvestment1.Value) <> Val(sResult) Then
                txtROITotalCashInvestment1.Value = Val(sResult)
            End If
            If Val(txtROITotalCashInvestment2.Value) <> Val(sResult) Then
                txtROITotalCashInvestment2.Value = Val(sResult)
            End If
        End If
        ' Cash-on-cash uses the new investment straight away; principal reduction follows because
        ' it shares the loan amount input, and it then refreshes ROI.
        CalculateCashOnCash(sender, e)
        CalculatePrincipalReduction(sender, e)
    End Sub

    Private Sub CalculateNetCashReturn(ByVal sender As Object, ByVal e As System.EventArgs)

        If Functions.Misc.GetActiveControl(Me) IsNot txtROINetCashReturnYear1 Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateNetCashReturn(txtROINOI.Value, txtROIMonthlyPI.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROINetCashReturnYear1.Value) <> Val(sResult) Then
                txtROINetCashReturnYear1.Value = Val(sResult)
            End If
        End If
        ' Both consumers of net cash return are refreshed: cash-on-cash directly, and ROI through
        ' total cash return.
        CalculateCashOnCash(sender, e)
        CalculateTotalCashReturn(sender, e)
    End Sub

    ''' <summary>
    ''' Total cash return combines the first-year net cash return with principal reduction through
    ''' CalculateTotalCashReturn, then ROI is recomputed from it.
    ''' </summary>
    Private Sub CalculateTotalCashReturn(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROITotalCashReturnYear1 Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateTotalCashReturn(txtROINetCashReturnYear1.Value, txtROIPrincipalReduction.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROITotalCashReturnYear1.Value) <> Val(sResult) Then
                txtROITotalCashReturnYear1.Value = Val(sResult)
            End If
        End If
        CalculateROI(sender, e)
    End Sub

    ''' <summary>
    ''' End of one branch of the chain: reads the first cash investment field and net cash return
    ''' and calls nothing further, so it cannot trigger more recomputation itself.
    ''' </summary>
    Private Sub CalculateCashOnCash(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtCashOnCash Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateCashOnCash(txtROITotalCashInvestment1.Value, txtROINetCashReturnYear1.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtCashOnCash.Value) <> Val(sResult) Then
                txtCashOnCash.Value = Val(sResult)
            End If
        End If
    End Sub

    ''' <summary>
    ''' End of the other branch: ROI is taken from the first cash investment field and the total
    ''' cash return, and nothing is called after it.
    ''' </summary>
    Private Sub CalculateROI(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROI Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculateROI(txtROITotalCashInvestment1.Value, txtROITotalCashReturnYear1.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROI.Value) <> Val(sResult) Then
                txtROI.Value = Val(sResult)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Principal reduction depends on rate, amortization and loan amount, so it is reached both
    ''' from those two handlers and from each cash investment update.
    ''' </summary>
    Private Sub CalculatePrincipalReduction(ByVal sender As Object, ByVal e As System.EventArgs)
        If Functions.Misc.GetActiveControl(Me) IsNot txtROIPrincipalReduction Then
            Dim sResult As String
            sResult = SRBusinessLogic.SRBLFinancialCalculations.CalculatePrincipalReduction(txtInterestRate.Value, txtAmortization.Value, txtROILoanAmount.Value)
            sResult = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(sResult)

            If Val(txtROIPrincipalReduction.Value) <> Val(sResult) Then
                txtROIPrincipalReduction.Value = Val(sResult)
            End If
        End If
        CalculateROI(sender, e)
    End Sub


#End Region

    ''' <summary>
    ''' Copies only the input fields into propfin; derived values such as total cost or ROI are not
    ''' stored and come back through the recomputation chain when the form loads.
    ''' </summary>
    Private Sub FillPropertyFinancialObject()
        propfin.PropertyFinancialsCalculatorType = ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eCashOnCash


        propfin.PropertyFinancialsAmort = txtAmortization.Value
        propfin.PropertyFinancialsInterestRate = txtInterestRate.Value

        ' ROI
        propfin.PropertyFinancialsROI_PurchasePrice = txtROIPurchasePrice.Value
        propfin.PropertyFinancialsROI_ClosingCostPercent = txtROIClosingCostPercent.Value
        propfin.PropertyFinancialsROI_ClosingCostDollars = txtROIClosingCostDollars.Value
        propfin.PropertyFinancialsROI_LoanAmount = txtROILoanAmount.Value
        propfin.PropertyFinancialsROI_NOI = txtROINOI.Value
        propfin.PropertyFinancialsROI_MonthlyPI = txtROIMonthlyPI.Value

        ' The checkbox state travels with the object, leaving it to SavePropertyFinancial on the
        ' business side to act on it.
        propfin.MarkToSave = chkPropertyFinancialMarkToSave.Checked

        ' A PropertyFinancialsUC that Val reads as 0, including empty, is treated as a new record
        ' and gets the entered stamp; any other value gets the modified stamp instead.
        If Val(propfin.PropertyFinancialsUC) = 0 Then
            propfin.PropertyFinancialsDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            propfin.PropertyFinancialsDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If
    End Sub

    Private Sub ActivatePropertyFinancialSave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtROIClosingCostDollars.ValueChanged, txtROINOI.ValueChanged, txtROILoanAmount.ValueChanged, txtROIClosingCostPercent.ValueChanged, txtROIPurchasePrice.ValueChanged, txtAmortization.ValueChanged, txtInterestRate.ValueChanged, txtROIMonthlyPI.ValueChanged
        Me.chkPropertyFinancialMarkToSave.Checked = True
    End Sub

    ''' <summary>
    ''' Writes Text rather than Value, so each assignment goes through the controls' own text
    ''' parsing; with handlers already wired, each one starts the recomputation chain.
    ''' </summary>
    Private Function FillPropertyFinancialForm()

        txtAmortization.Text = propfin.PropertyFinancialsAmort
        txtInterestRate.Text = propfin.PropertyFinancialsInterestRate

        ' ROI
        txtROIPurchasePrice.Text = propfin.PropertyFinancialsROI_PurchasePrice
        txtROIClosingCostPercent.Text = propfin.PropertyFinancialsROI_ClosingCostPercent
        txtROIClosingCostDollars.Text = propfin.PropertyFinancialsROI_ClosingCostDollars
        txtROILoanAmount.Text = propfin.PropertyFinancialsROI_LoanAmount
        txtROINOI.Text = propfin.PropertyFinancialsROI_NOI
        txtROIMonthlyPI.Text = propfin.PropertyFinancialsROI_MonthlyPI

    End Function

    ''' <summary>
    ''' Fetches the cash-on-cash record for the current user and puts its inputs on screen; result
    ''' is set to True regardless of what was returned.
    ''' </summary>
    Private Function LoadPropertyFinancial() As Boolean
        Dim result As Boolean

        Dim blPropertyFinancial As New SRBusinessLogic.SRBLPropertyFinancial
        propfin = blPropertyFinancial.GetPropertyFinancial(ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eCashOnCash, FenriLio.PublicVariables.CurrentUserID)
        FillPropertyFinancialForm()
        blPropertyFinancial = Nothing

        result = True

        Return result
    End Function

    ''' <summary>
    ''' Refreshes propfin from the controls first so the saved record matches the screen, including
    ''' the current save checkbox.
    ''' </summary>
    Private Function SavePropertyFinancial() As Boolean
        Dim blPropertyFinancial As New SRBusinessLogic.SRBLPropertyFinancial

        FillPropertyFinancialObject()
        blPropertyFinancial.SavePropertyFinancial(propfin)

        blPropertyFinancial = Nothing

    End Function

    ''' <summary>
    ''' Emptying the inputs raises their change handlers, so the derived fields are recomputed from
    ''' the cleared values rather than cleared directly.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtAmortization.Text = ""
        txtInterestRate.Text = ""

        txtROIPurchasePrice.Text = ""
        txtROIClosingCostPercent.Text = ""
        txtROIClosingCostDollars.Text = ""
        txtROILoanAmount.Text = ""
        txtROINOI.Text = ""
        txtROIMonthlyPI.Text = ""
        txtROIAnnualPI.Text = ""


        ' These TI and LC properties belong to the same record but have no controls on this form;
        ' clearing them here resets them on propfin in memory, and the cleared values go out with
        ' the next save.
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
    End Sub


    ''' <summary>
    ''' Builds a one-row dataset from the current screen values, both inputs and derived results,
    ''' and hands it to the report wizard with the cash calculation report name and style.
    ''' </summary>
    Private Sub PrintPropertyFactSheet()
        Dim ds As New dsPropertyFinancials
        With ds.vw_Crystal_PropertyData
            Dim row As dsPropertyFinancials.vw_Crystal_PropertyDataRow
            Dim ReportStyle As String = "Cash Calc"
            row = .Newvw_Crystal_PropertyDataRow

            ' The row is not tied to a stored property; PropertyUC and IndividualReportUC are both
            ' set to 1 for this calculator report.
            row.PropertyUC = 1


            ' Each field is read through CDbl before going into the row, apart from amortization,
            ' which is assigned as read.
            row.PropertyFinancialsAmort = txtAmortization.Value
            row.PropertyFinancialsInterestRate = CDbl(txtInterestRate.Value)

            row.PropertyFinancialsROI_PurchasePrice = CDbl(txtROIPurchasePrice.Value)
            row.PropertyFinancialsROI_ClosingCostPercent = CDbl(txtROIClosingCostPercent.Value)
            row.PropertyFinancialsROI_ClosingCostDollars = CDbl(txtROIClosingCostDollars.Value)
            row.PropertyFinancialsROI_LoanAmount = CDbl(txtROILoanAmount.Value)
            row.PropertyFinancialsROI_NOI = CDbl(txtROINOI.Value)
            row.PropertyFinancialsROI_MonthlyPI = CDbl(txtROIMonthlyPI.Value)
            row.PropertyFinancialsAnnualPI = CDbl(txtROIAnnualPI.Value)

            row.TotalCost = CDbl(txtROITotalCost.Value)
            row.TotalCashInvestment = CDbl(txtROITotalCashInvestment1.Value)
            row.NetCashReturn = CDbl(txtROINetCashReturnYear1.Value)
            row.PrincipalReduction = CDbl(txtROIPrincipalReduction.Value)
            row.TotalCashReturn = CDbl(txtROITotalCashReturnYear1.Value)
            row.ROI = CDbl(txtROI.Value)
            row.CashOnCash = CDbl(txtCashOnCash.Value)

            row.PropertyNumberIndustrialUnits = 0

            .Addvw_Crystal_PropertyDataRow(row)

            Dim rc As New ZallaLix.clsReportCriteria
            With rc

                .reportMode = ZallaLix.clsReportCriteria.eReportMode.eCalculator
                .IndividualReportUC = 1
                .PropertyFinancialDS = ds
                .reportStyle = ReportStyle
                .ReportName = ZallaLix.clsReportCriteria.eReportNames.eCashCalc

            End With
            frmReportWizard.OpenForIndividualReport(rc, False)
        End With
    End Sub


    ''' <summary>
    ''' Printing entry point that the CalculatorView base class can call; it routes straight to the
    ''' fact-sheet report.
    ''' </summary>
    Public Overrides Sub PrintCalculator()
        Call PrintPropertyFactSheet()
    End Sub

End Class
