Public Class ValueLoanCalculatorView

    Inherits CalculatorView
    ''' <summary>
    ''' Replaced in LoadPropertyFinancial during construction by the record the business layer
    ''' returns, so this initial instance is only a placeholder until then.
    ''' </summary>
    Public propfin As New ZallaLix.clsPropertyFinancial

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadCalcs()
    End Sub

    Private Sub LoadCalcs()
        ' Handlers must be wired before the saved values are loaded, so that the computed boxes
        ' refresh as the loaded inputs arrive.
        Me.InitializeFinancialCalculations()

        Me.LoadPropertyFinancial()
        ' Loading the form and setting the default options raise events that
        ' ActivatePropertyFinancialSave handles, which ticks this box; it is cleared here so a
        ' freshly opened calculator does not count as edited.
        Me.chkPropertyFinancialMarkToSave.Checked = False
    End Sub


#Region " Global Financial Function "
    Private Sub SetupAmortDropdown()
        Me.cmbAmortization.SelectedValue = Nothing
        ' Each string becomes one row of the table, presumably in both columns, so the list offers
        ' 12, 60, 120, 240, 300 and "I/O" for interest only.
        Me.cmbAmortization.DataSource = ([Global].Functions.Data.GetDataTableFromCommaSeparatedString("12,60,120,240,300,I/O", ",", "Value", "Display"))

        'cmbAmortization.DataSource sets SelectedIndex to 0, which sets cmbAmortization.Text to "12", which activates
        'the cmbAmortization.TextChanged event, which if the property financial is being loaded will mark it to save.
        Me.cmbAmortization.ValueMember = "Value"
        Me.cmbAmortization.DisplayMember = "Display"

        ' Three characters fit every list entry, from "I/O" to "300".
        Me.cmbAmortization.maxlength = 3


        Me.cmbAmortization.TextAlignment = Janus.Windows.EditControls.TextAlignment.Far
    End Sub


    ''' <summary>
    ''' AddHandler runs after SetupAmortDropdown, so the TextChanged raised when the data source is
    ''' bound does not reach CalculatePI.
    ''' </summary>
    Private Sub InitializeFinancialCalculations()
        SetupAmortDropdown()
        AddHandler Me.txtNOIBeforeRR.ValueChanged, AddressOf txtNOIBeforeRR_ValueChanged
        ' Both buttons of each radio pair share one handler, which checks the current state
        ' instead of the sender, so it takes the same branch whichever button raised the event.
        AddHandler Me.optPrice.CheckedChanged, AddressOf optPrice_CheckedChanged
        AddHandler Me.optCapRate.CheckedChanged, AddressOf optPrice_CheckedChanged
        AddHandler Me.optLoanAmount.CheckedChanged, AddressOf optLoanAmount_CheckedChanged
        AddHandler Me.txtLoanAmount.ValueChanged, AddressOf txtLoanAmount_ValueChanged
        AddHandler Me.optLTV.CheckedChanged, AddressOf optLoanAmount_CheckedChanged
        AddHandler Me.cmbAmortization.TextChanged, AddressOf CalculatePI
        AddHandler Me.txtInterestRate.ValueChanged, AddressOf CalculatePI
        AddHandler Me.txtPrice.ValueChanged, AddressOf CalculateCAPRate
        AddHandler Me.txtCapRate.ValueChanged, AddressOf CalculatePrice
        AddHandler Me.txtLTV.ValueChanged, AddressOf CalculateLoanAmount
        ' These defaults make price and loan amount the derived values, and setting them here also
        ' applies the read-only styling through the handlers above.
        Me.optCapRate.Checked = True
        Me.optLTV.Checked = True
    End Sub

    ''' <summary>
    ''' NOI feeds cap rate, price and DSCR, so all three are refreshed; each method returns early
    ''' when its box is an input.
    ''' </summary>
    Private Sub txtNOIBeforeRR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.CalculateCAPRate(sender, e)
        Me.CalculatePrice(sender, e)
        Me.CalculateDSCR(sender, e)
    End Sub

    Private Sub CalculatePI(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.CalculateMonthlyPI(sender, e)
        Me.CalculateAnnualPI(sender, e)
        Me.CalculateDSCR(sender, e)
    End Sub

    Private Sub CalculateDSCR(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.CalculateDSCRBeforeRR(sender, e)
    End Sub

    Private Sub CalculateMonthlyPI(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skips the write when txtMonthlyPI is the control GetActiveControl returns for this form,
        ' so a box the user is in is not overwritten.
        If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtMonthlyPI Then

            Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateMonthlyPandI(Me.txtInterestRate.Value, Me.cmbAmortization.Text, Me.txtLoanAmount.Value)
            ' Val stops at the first character it cannot parse (Val("1,234") is 1), so the result
            ' is reduced to digits and the decimal point before it is compared and stored.
            temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
            ' The box is written only when the value differs, so the chain of ValueChanged
            ' handlers stops once the values settle.
            If (Val(Me.txtMonthlyPI.Value) <> Val(temp)) Then
                Me.txtMonthlyPI.Value = Val(temp)
            End If
        End If
    End Sub

    Private Sub CalculateAnnualPI(ByVal sender As Object, ByVal e As System.EventArgs)
        If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtAnnualPI Then
            Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateAnnualPandI(Me.txtMonthlyPI.Value)
            temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
            If (Val(Me.txtAnnualPI.Value) <> Val(temp)) Then
                Me.txtAnnualPI.Value = Val(temp)
            End If
        End If
    End Sub

    Private Sub CalculateDSCRBeforeRR(ByVal sender As Object, ByVal e As System.EventArgs)
        If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtDSCRBeforeRR Then
            Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateDSCRfromValues(Me.txtMonthlyPI.Value, Me.txtNOIBeforeRR.Value)
            temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
            If (Val(Me.txtDSCRBeforeRR.Value) <> Val(temp)) Then
                Me.txtDSCRBeforeRR.Value = Val(temp)
            End If
        End If
    End Sub

    Private Sub CalculateCAPRate(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When the cap rate option is selected, the cap rate is an input and is never recomputed.
        If Not Me.optCapRate.Checked Then
            If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtCapRate Then
                Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateCapRate(Me.txtPrice.Value, Me.txtNOIBeforeRR.Value)
                temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
                If (Val(Me.txtCapRate.Value) <> Val(temp)) Then
                    Me.txtCapRate.Value = Val(temp)
                End If
            End If
        End If
    End Sub


    Private Sub CalculatePrice(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.optPrice.Checked Then
            If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtPrice Then

                ' For example, with the cap rate as the input, a cap rate of 8 and NOI of 80000
                ' are passed here and the price box takes whatever figure the business layer
                ' returns.
                Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateValuePrice(Me.txtCapRate.Value, Me.txtNOIBeforeRR.Value)
                temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
                If (Val(Me.txtPrice.Value) <> Val(temp)) Then
                    Me.txtPrice.Value = Val(temp)
                End If
            End If
        End If

        ' Price feeds both LTV and loan amount, so they are refreshed even when price itself is an
        ' input; whichever of the two is typed in is left alone by its own check.
        Me.CalculateLTV(sender, e)
        Me.CalculateLoanAmount(sender, e)

    End Sub

    Private Sub CalculateLoanAmount(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not Me.optLoanAmount.Checked Then
            If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtLoanAmount Then
                Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateLoanAmount(Me.txtLTV.Value, Me.txtPrice.Value)
                temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
                If (Val(Me.txtLoanAmount.Value) <> Val(temp)) Then
                    Me.txtLoanAmount.Value = Val(temp)
                End If
            End If
        End If
    End Sub

    Private Sub CalculateLTV(ByVal sender As Object, ByVal e As System.EventArgs)

        ' LTV is derived only when the loan amount option is selected.
        If Not Me.optLTV.Checked Then
            If [Global].Functions.Misc.GetActiveControl(Me) IsNot Me.txtLTV Then
                Dim temp As String = SRBusinessLogic.SRBLFinancialCalculations.CalculateLTV(Me.txtLoanAmount.Value, Me.txtPrice.Value)
                temp = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(temp)
                If (Val(Me.txtLTV.Value) <> Val(temp)) Then
                    Me.txtLTV.Value = Val(temp)
                End If
            End If
        End If
    End Sub

    Private Sub optPrice_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The selected box becomes editable and its partner read-only, then the partner is
        ' recomputed from the new input.
        If Me.optPrice.Checked = True Then
            SetEnabled(Me.txtPrice)
            SetDisabled(Me.txtCapRate)
            Me.CalculateCAPRate(sender, e)
        ElseIf Me.optCapRate.Checked = True Then
            SetEnabled(Me.txtCapRate)
            SetDisabled(Me.txtPrice)
            Me.CalculatePrice(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' The parameter is typed Object, so ReadOnly and BackColor are resolved by late binding at run
    ''' time.
    ''' </summary>
    Private Sub SetDisabled(ByVal txt As Object)
        txt.ReadOnly = True
        txt.BackColor = Color.Gainsboro
    End Sub

    Private Sub SetEnabled(ByVal txt As Object)
        txt.ReadOnly = False
        txt.BackColor = Color.White
    End Sub

    Private Sub optLoanAmount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.optLoanAmount.Checked = True Then
            SetEnabled(Me.txtLoanAmount)
            SetDisabled(Me.txtLTV)
            Me.CalculateLTV(sender, e)

        ElseIf Me.optLTV.Checked = True Then
            SetDisabled(Me.txtLoanAmount)
            SetEnabled(Me.txtLTV)
            Me.CalculateLoanAmount(sender, e)
        End If

    End Sub


    Private Sub txtLoanAmount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.CalculatePI(sender, e)
        Me.CalculateLTV(sender, e)
    End Sub

#End Region

#Region "Load & Save PropertyFinancial "

    'This region is flawed. It should NOT grab items directly from the control but from a property financial object.
    Private Sub FillPropertyFinancialObject()

        ' Only the value of each pair that is typed in gets stored; the derived one is stored as
        ' the marker "CALCULATED", which FillPropertyFinancialForm uses to restore the option
        ' choice.
        propfin.PropertyFinancialsCalculatorType = ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eValueLoan
        propfin.PropertyFinancialsNOIBeforeRR = Me.txtNOIBeforeRR.Value

        If (Me.optPrice.Checked) Then
            propfin.PropertyFinancialsPurchasePrice = Me.txtPrice.Value
            propfin.PropertyFinancialsCapRate = "CALCULATED"

        ElseIf (Me.optCapRate.Checked) Then
            propfin.PropertyFinancialsPurchasePrice = "CALCULATED"
            propfin.PropertyFinancialsCapRate = Me.txtCapRate.Value

        End If

        If Me.optLoanAmount.Checked = True Then
            propfin.PropertyFinancialsLoanAmount = Me.txtLoanAmount.Value
            propfin.PropertyFinancialsLTV = "CALCULATED"

        ElseIf Me.optLTV.Checked = True Then
            propfin.PropertyFinancialsLoanAmount = "CALCULATED"
            propfin.PropertyFinancialsLTV = Me.txtLTV.Value
        End If

        propfin.PropertyFinancialsTerm = Me.txtTerm.Value


        ' "I/O" is stored as 0, and FillPropertyFinancialForm turns 0 back into "I/O".
        If Me.cmbAmortization.Text = "I/O" Then
            propfin.PropertyFinancialsAmort = 0
        Else
            propfin.PropertyFinancialsAmort = Me.cmbAmortization.Text
        End If


        propfin.PropertyFinancialsInterestRate = Me.txtInterestRate.Value
        propfin.MarkToSave = Me.chkPropertyFinancialMarkToSave.Checked

        ' Val of an empty key is 0, so a record with no key gets the entered stamp, while an
        ' existing one gets the modified stamp.
        If (Val(propfin.PropertyFinancialsUC)) = 0 Then
            propfin.PropertyFinancialsDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            propfin.PropertyFinancialsDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If

    End Sub

    ''' <summary>
    ''' Bound with Handles rather than AddHandler, so it is already active while
    ''' InitializeComponent, LoadPropertyFinancial and cmdClear change the boxes.
    ''' </summary>
    Private Sub ActivatePropertyFinancialSave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInterestRate.ValueChanged, txtTerm.ValueChanged, txtLoanAmount.ValueChanged, optLoanAmount.CheckedChanged, txtLTV.ValueChanged, optLTV.CheckedChanged, txtPrice.ValueChanged, optPrice.CheckedChanged, optCapRate.CheckedChanged, txtCapRate.ValueChanged, cmbAmortization.TextChanged
        Me.chkPropertyFinancialMarkToSave.Checked = True
    End Sub

    Private Function FillPropertyFinancialForm()
        Me.txtNOIBeforeRR.Text = propfin.PropertyFinancialsNOIBeforeRR

        ' If neither value holds the marker, as in a record with no saved values, the options keep
        ' the cap rate and LTV defaults and those boxes are not filled.
        If propfin.PropertyFinancialsPurchasePrice = "CALCULATED" Then
            Me.optCapRate.Checked = True
            Me.txtCapRate.Text = propfin.PropertyFinancialsCapRate
        ElseIf propfin.PropertyFinancialsCapRate = "CALCULATED" Then
            Me.optPrice.Checked = True
            Me.txtPrice.Text = propfin.PropertyFinancialsPurchasePrice
        End If


        ' The option is set before the text, so the right box is editable and the derived box is
        ' recomputed when the input arrives.
        If propfin.PropertyFinancialsLoanAmount = "CALCULATED" Then
            Me.optLTV.Checked = True
            Me.txtLTV.Text = propfin.PropertyFinancialsLTV
        ElseIf propfin.PropertyFinancialsLTV = "CALCULATED" Then
            Me.optLoanAmount.Checked = True
            Me.txtLoanAmount.Text = propfin.PropertyFinancialsLoanAmount
        End If


        Me.txtTerm.Text = propfin.PropertyFinancialsTerm

        ' Compared as the string "0" because the amortization is held as text; any other value is
        ' put straight into the dropdown text.
        If propfin.PropertyFinancialsAmort = "0" Then
            Me.cmbAmortization.Text = "I/O"
        Else
            Me.cmbAmortization.Text = propfin.PropertyFinancialsAmort
        End If

        Me.txtInterestRate.Text = propfin.PropertyFinancialsInterestRate

    End Function

    Private Function LoadPropertyFinancial() As Boolean
        Dim bl As New SRBusinessLogic.SRBLPropertyFinancial

        ' The record is looked up by this calculator's type and the current user's ID.
        propfin = bl.GetPropertyFinancial(ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eValueLoan, FenriLio.PublicVariables.CurrentUserID)
        FillPropertyFinancialForm()
        bl = Nothing
        Return True
    End Function

    Private Function SavePropertyFinancial() As Boolean
        Dim bl As New SRBusinessLogic.SRBLPropertyFinancial
        ' Form values are copied into propfin first, so the business layer receives the current
        ' screen values and the save flag.
        FillPropertyFinancialObject()
        bl.SavePropertyFinancial(propfin)
        bl = Nothing
    End Function

#End Region

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Me.txtNOIBeforeRR.Text = ""
        ' The options go back to the construction defaults before the boxes are emptied.
        Me.optCapRate.Checked = True
        Me.txtCapRate.Text = ""
        Me.txtPrice.Text = ""

        Me.optLTV.Checked = True
        Me.txtLTV.Text = ""
        Me.txtLoanAmount.Text = ""
        Me.txtTerm.Text = ""
        Me.cmbAmortization.Text = ""
        Me.txtInterestRate.Text = ""

        ' Blanks the TI and LC fields of propfin as well, although this form has no boxes for
        ' them.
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
    ''' Prints what is on screen, not the saved record, by building a one-row dataset for the report
    ''' wizard.
    ''' </summary>
    Private Sub PrintPropertyFactSheet()

        Dim ds As New dsPropertyFinancials

        With ds.vw_Crystal_PropertyData
            Dim propertyfinView As String = "Value Calc"

            Dim PropertyFinancial As dsPropertyFinancials.vw_Crystal_PropertyDataRow = .Newvw_Crystal_PropertyDataRow()

            ' PropertyUC 1 on the row matches IndividualReportUC below, which ties the criteria to
            ' this single row.
            PropertyFinancial.PropertyUC = 1
            PropertyFinancial.PropertyFinancialsNOIBeforeRR = Me.txtNOIBeforeRR.Value

            PropertyFinancial.PropertyFinancialsPurchasePrice = Me.txtPrice.Value
            PropertyFinancial.PropertyFinancialsCapRate = Me.txtCapRate.Value

            PropertyFinancial.PropertyFinancialsLoanAmount = Me.txtLoanAmount.Value
            PropertyFinancial.PropertyFinancialsLTV = Me.txtLTV.Value

            PropertyFinancial.PropertyFinancialsTerm = Me.txtTerm.Value


            ' The dropdown text is printed as shown, so interest-only prints "I/O" rather than the
            ' stored 0.
            PropertyFinancial.PropertyFinancialsAmort = Me.cmbAmortization.Text

            PropertyFinancial.PropertyFinancialsInterestRate = Me.txtInterestRate.Value

            PropertyFinancial.PropertyFinancialsMontlyPI = Me.txtMonthlyPI.Value
            PropertyFinancial.PropertyFinancialsAnnualPI = Me.txtAnnualPI.Value

            PropertyFinancial.PropertyFinancialsDSCRBeforeRR = Me.txtDSCRBeforeRR.Value

            PropertyFinancial.PropertyNumberIndustrialUnits = 0
            .Addvw_Crystal_PropertyDataRow(PropertyFinancial)

            Dim reportCriteria As New ZallaLix.clsReportCriteria

            Dim PropertyUC As Integer = 1

            reportCriteria.reportMode = ZallaLix.clsReportCriteria.eReportMode.eCalculator
            reportCriteria.IndividualReportUC = PropertyUC

            reportCriteria.PropertyFinancialDS = ds
            reportCriteria.reportStyle = propertyfinView
            reportCriteria.ReportName = ZallaLix.clsReportCriteria.eReportNames.eValueCalc

            frmReportWizard.OpenForIndividualReport(reportCriteria, False)
        End With
    End Sub

    ''' <summary>
    ''' Entry point the CalculatorView base class uses to print this calculator.
    ''' </summary>
    Public Overrides Sub PrintCalculator()
        Me.PrintPropertyFactSheet()
    End Sub
End Class
