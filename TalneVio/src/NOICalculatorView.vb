' Runs a net operating income calculator form. Income, vacancy, management expense, other expense
' and replacement reserve fields feed a chain of ValueChanged handlers that work out vacancy
' dollars or percent, effective gross income, management dollars or percent, total expenses, and
' NOI before and after reserves. Each value is computed by SRBLFinancialCalculations. A derived
' field is skipped while it is the active control, so what the user types there stands, and it is
' written only when its value differs. The user's saved NOI record goes into propfin and the
' fields at construction, and the shown values can be sent to a one-row report.
Imports System
Public Class NOICalculatorView
    Inherits CalculatorView

    ''' <summary>
    ''' Shared by loading, saving, Clear and the replacement reserve form. It is replaced by
    ''' LoadPropertyFinancial and refilled by FillPropertyFinancialObject before each save.
    ''' </summary>
    Public propfin As ZallaLix.clsPropertyFinancial

#Region "Initialize"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it wires and fills the designer's controls.
        LoadCalcs()
    End Sub

    Private Sub LoadCalcs()
        InitializeFinancialCalculations()
        LoadPropertyFinancial()
        ' Cleared last because writing the loaded values into the fields may raise ValueChanged
        ' and reach ActivatePropertyFinancialSave. A freshly loaded record then starts unmarked.
        chkPropertyFinancialMarkToSave.Checked = False
    End Sub

    ''' <summary>
    ''' Wired before loading so the loaded values can flow through the chain. A field change goes to
    ''' its derived field, and that field's own ValueChanged carries the change further down, ending
    ''' at the two NOI fields.
    ''' </summary>
    Private Sub InitializeFinancialCalculations()
        AddHandler txtRentalIncome.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtOtherIncome.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtVacancyPercent.ValueChanged, AddressOf CalculateVacancyDollars
        AddHandler txtVacancyDollars.ValueChanged, AddressOf CalculateVacancyPercent
        AddHandler txtEffectiveGrossIncome.ValueChanged, AddressOf txtEffectiveGrossIncome_ValueChanged
        AddHandler txtManagementExpensePercent.ValueChanged, AddressOf CalculateManagementExpenseDollars
        AddHandler txtManagementExpenseDollars.ValueChanged, AddressOf txtManagementExpenseDollars_ValueChanged
        AddHandler txtOtherExpenses.ValueChanged, AddressOf CalculateTotalExpenses
        AddHandler txtReplacementReserve.ValueChanged, AddressOf CalculateTotalExpenses
        AddHandler txtTotalReserveAndExpenses.ValueChanged, AddressOf txtTotalReserveAndExpenses_ValueChanged
    End Sub

#End Region

#Region "Financial Calculation Methods"

    ''' <summary>
    ''' txt is untyped, so ReadOnly and BackColor are bound at run time. FillPropertyFinancialObject
    ''' later reads ReadOnly to tell calculated totals from typed ones.
    ''' </summary>
    Private Sub SetDisabled(ByVal txt)
        txt.ReadOnly = True
        txt.BackColor = Color.Gainsboro
    End Sub
    Private Sub SetEnabled(ByVal txt)
        txt.ReadOnly = False
        txt.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Handles rental income, other income and vacancy percent. It turns the percent into dollars
    ''' from both incomes, unless the user is typing in the dollars field.
    ''' </summary>
    Private Sub CalculateVacancyDollars(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtVacancyDollars Then
        Else
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateVacancyDollars(txtVacancyPercent.Value, txtRentalIncome.Value, txtOtherIncome.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            ' A field that already holds the result is not reassigned, so a value that has settled
            ' ends the run of handlers instead of raising them again.
            If Val(txtVacancyDollars.Value) = Val(str) Then
            Else
                txtVacancyDollars.Value = Val(str)
            End If
        End If
        ' Called even when the dollars step was skipped. A percent written back by
        ' CalculateVacancyPercent still refreshes effective gross income.
        CalculateEffectiveGrossIncome(sender, e)
    End Sub

    Private Sub CalculateVacancyPercent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) IsNot txtVacancyDollars Then
        Else
            ' The percent written here raises that field's ValueChanged and reaches
            ' CalculateVacancyDollars. That method skips its own step, since dollars is still
            ' active, but recomputes effective gross income.
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateVacancyPercent(txtVacancyDollars.Value, txtRentalIncome.Value, txtOtherIncome.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtVacancyPercent.Value) = Val(str) Then
            Else
                txtVacancyPercent.Value = Val(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives effective gross income from the two incomes less vacancy dollars. Its ValueChanged
    ''' then drives management expense dollars and NOI.
    ''' </summary>
    Private Sub CalculateEffectiveGrossIncome(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtEffectiveGrossIncome Then
        Else
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateEffectiveGrossIncome(txtVacancyDollars.Value, txtRentalIncome.Value, txtOtherIncome.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtEffectiveGrossIncome.Value) = Val(str) Then
            Else
                ' A result of zero means there are no income figures to derive from, since Val
                ' reads an empty string as 0. The field is then left editable so a total can be
                ' typed straight in. Any nonzero result locks it and turns it gray.
                If Val(str) = 0 Then
                    SetEnabled(txtEffectiveGrossIncome)
                Else
                    SetDisabled(txtEffectiveGrossIncome)
                End If
                txtEffectiveGrossIncome.Value = Val(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the management percent into dollars from effective gross income, unless the dollars
    ''' field is active. It then refreshes NOI either way.
    ''' </summary>
    Private Sub CalculateManagementExpenseDollars(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtManagementExpenseDollars Then
        Else
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateManagementExpenseDollars(txtManagementExpensePercent.Value, txtEffectiveGrossIncome.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtManagementExpenseDollars.Value) = Val(str) Then
            Else
                txtManagementExpenseDollars.Value = Val(str)
            End If
        End If
        CalculateNOI(sender, e)
    End Sub

    Private Sub CalculateManagementExpensePercent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        ' The percent is worked back from the dollars only while they are typed: dollars that follow the percent (after an income
        ' or price change) leave the percent as given, rather than turning it into the percent of their whole-dollar rounding.
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) IsNot txtManagementExpenseDollars Then
        Else
            ' The new percent raises ValueChanged into CalculateManagementExpenseDollars. That
            ' method does not overwrite the dollars being typed, but still recomputes NOI.
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateManagementExpensePercent(txtManagementExpenseDollars.Value, txtEffectiveGrossIncome.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtManagementExpensePercent.Value) = Val(str) Then
            Else
                txtManagementExpensePercent.Value = Val(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typed or derived management dollars update the percent first, then the expense total.
    ''' </summary>
    Private Sub txtManagementExpenseDollars_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalculateManagementExpensePercent(sender, e)
        CalculateTotalExpenses(sender, e)
    End Sub

    ''' <summary>
    ''' Sums management dollars, other expenses and the replacement reserve. As with effective gross
    ''' income, a zero total leaves the field open for direct entry, and any other total locks it.
    ''' </summary>
    Private Sub CalculateTotalExpenses(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtTotalReserveAndExpenses Then
        Else
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateTotalExpenses(txtManagementExpenseDollars.Value, txtOtherExpenses.Value, txtReplacementReserve.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtTotalReserveAndExpenses.Value) = Val(str) Then
            Else
                If Val(str) = 0 Then
                    SetEnabled(txtTotalReserveAndExpenses)
                Else
                    SetDisabled(txtTotalReserveAndExpenses)
                End If
                txtTotalReserveAndExpenses.Value = Val(str)
            End If
        End If
    End Sub

    Private Sub CalculateNOIWithRR(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtNOIAfterRR Then
        Else
            ' NOI after reserves is computed from effective gross income and the total, which
            ' already includes the reserve.
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateNOIwithRR(txtEffectiveGrossIncome.Value, txtTotalReserveAndExpenses.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtNOIAfterRR.Value) = Val(str) Then
            Else
                txtNOIAfterRR.Value = Val(str)
            End If
        End If
    End Sub

    Private Sub CalculateNOIWithoutRR(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim str As String
        If TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is txtNOIBeforeRR Then
        Else
            ' The reserve is passed as well, so the business logic can leave it out of the
            ' before-reserves figure.
            str = SRBusinessLogic.SRBLFinancialCalculations.CalculateNOIwithoutRR(txtEffectiveGrossIncome.Value, txtTotalReserveAndExpenses.Value, txtReplacementReserve.Value)
            str = Global.FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(str)
            If Val(txtNOIBeforeRR.Value) = Val(str) Then
            Else
                txtNOIBeforeRR.Value = Val(str)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both NOI figures depend only on effective gross income, the expense total and the reserve.
    ''' They are refreshed together whenever one of these moves.
    ''' </summary>
    Private Sub CalculateNOI(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalculateNOIWithRR(sender, e)
        CalculateNOIWithoutRR(sender, e)
    End Sub


    Private Sub txtEffectiveGrossIncome_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalculateManagementExpenseDollars(sender, e)
        CalculateNOI(sender, e)
    End Sub

    Private Sub txtTotalReserveAndExpenses_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CalculateNOI(sender, e)
    End Sub

    ''' <summary>
    ''' Hands the dialog the shared propfin and the reserve field it may write to.
    ''' </summary>
    Private Sub cmdReplacementReserve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReplacementReserve.Click
        ReplacementReservesForm.OpenForm(Me, propfin, txtReplacementReserve)
    End Sub
#End Region

#Region "Load Calculator Data"

    ''' <summary>
    ''' Copies the form into propfin for SavePropertyFinancial. All component fields are copied, but
    ''' the two totals are stored as the marker "CALCULATED" when they were derived.
    ''' </summary>
    Private Sub FillPropertyFinancialObject()

        propfin.PropertyFinancialsCalculatorType = ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eNOI
        propfin.PropertyFinancialsRentalIncome = txtRentalIncome.Value
        propfin.PropertyFinancialsOtherIncome = txtOtherIncome.Value
        propfin.PropertyFinancialsVacancyPercent = txtVacancyPercent.Value
        propfin.PropertyFinancialsVacancyDollars = txtVacancyDollars.Value
        ' A read-only field holds a derived value. Example: with incomes entered, effective gross
        ' income is locked and saved as "CALCULATED". With empty incomes and 50000 typed, it stays
        ' editable and 50000 is saved.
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

        propfin.MarkToSave = chkPropertyFinancialMarkToSave.Checked

        ' Val turns an empty or zero key into 0, so the record is treated as new and gets entry
        ' stamps. Otherwise it gets modification stamps.
        If Val(propfin.PropertyFinancialsUC) = 0 Then
            propfin.PropertyFinancialsDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            propfin.PropertyFinancialsDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            propfin.PropertyFinancialsWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If

    End Sub

    ''' <summary>
    ''' Any of the ten editable or derived input fields marks the record for saving. The two NOI
    ''' outputs do not.
    ''' </summary>
    Private Sub ActivatePropertyFinancialSave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtManagementExpensePercent.ValueChanged, txtVacancyPercent.ValueChanged, txtVacancyDollars.ValueChanged, txtReplacementReserve.ValueChanged, txtManagementExpenseDollars.ValueChanged, txtEffectiveGrossIncome.ValueChanged, txtTotalReserveAndExpenses.ValueChanged, txtOtherExpenses.ValueChanged, txtOtherIncome.ValueChanged, txtRentalIncome.ValueChanged
        chkPropertyFinancialMarkToSave.Checked = True
    End Sub

    ''' <summary>
    ''' Reverses the "CALCULATED" marker. A marked total has its components restored so the handlers
    ''' can derive it again. A stored total is written alone, and its components are left as they
    ''' are.
    ''' </summary>
    Private Function FillPropertyFinancialForm()

        If propfin.PropertyFinancialsEffectiveGrossIncome = "CALCULATED" Then
            txtRentalIncome.Text = propfin.PropertyFinancialsRentalIncome
            txtOtherIncome.Text = propfin.PropertyFinancialsOtherIncome
            txtVacancyPercent.Text = propfin.PropertyFinancialsVacancyPercent
            txtVacancyDollars.Text = propfin.PropertyFinancialsVacancyDollars
        Else
            txtEffectiveGrossIncome.Text = propfin.PropertyFinancialsEffectiveGrossIncome
        End If

        If propfin.PropertyFinancialsTotalExpenses = "CALCULATED" Then
            txtManagementExpensePercent.Text = propfin.PropertyFinancialsManagementExpensePercent
            txtManagementExpenseDollars.Text = propfin.PropertyFinancialsManagementExpenseDollars
            txtOtherExpenses.Text = propfin.PropertyFinancialsOtherExpenses
            txtReplacementReserve.Text = propfin.PropertyFinancialsReserveExpenses

        Else
            txtTotalReserveAndExpenses.Text = propfin.PropertyFinancialsTotalExpenses
        End If
        ' NOI values are restored as saved, whichever path filled the totals.
        txtNOIAfterRR.Text = propfin.PropertyFinancialsNOIAfterRR
        txtNOIBeforeRR.Text = propfin.PropertyFinancialsNOIBeforeRR

    End Function

#End Region

#Region "Save/Retrieve data"

    ''' <summary>
    ''' Fetches the NOI calculator record for the current user, then fills the form from it. It
    ''' returns True regardless of what was found.
    ''' </summary>
    Private Function LoadPropertyFinancial() As Boolean
        Dim blPropfin As New SRBusinessLogic.SRBLPropertyFinancial
        propfin = blPropfin.GetPropertyFinancial(ZallaLix.SYSATRAPropertyFinancial.eCalculatorType.eNOI, FenriLio.PublicVariables.CurrentUserID)
        FillPropertyFinancialForm()
        blPropfin = Nothing
        Return True
    End Function

    Private Function SavePropertyFinancial() As Boolean
        Dim blPropfin As New SRBusinessLogic.SRBLPropertyFinancial
        ' The object is filled first so the save sees the current field values and user stamps.
        FillPropertyFinancialObject()
        blPropfin.SavePropertyFinancial(propfin)
        blPropfin = Nothing
    End Function

#End Region

    ''' <summary>
    ''' Blanks all twelve fields, then resets the TI and LC values held on propfin, which this view
    ''' neither shows nor edits. Other propfin values keep their last copied state until the next
    ''' fill.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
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

#Region "Printing"
    ''' <summary>
    ''' Builds a one-row dataset from the values on screen, not from propfin. A calculated total is
    ''' therefore printed as its number rather than the "CALCULATED" marker.
    ''' </summary>
    Private Sub PrintPropertyFactSheet()
        ' Create a new data set and get data
        Dim dsPropertyFinancials As New dsPropertyFinancials
        Dim row As dsPropertyFinancials.vw_Crystal_PropertyDataRow

        With dsPropertyFinancials.vw_Crystal_PropertyData
            row = .Newvw_Crystal_PropertyDataRow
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
            row.PropertyNumberIndustrialUnits = 0
            .Addvw_Crystal_PropertyDataRow(row)
        End With

        ' Set report criteria with appropriate data
        Dim criteria As New ZallaLix.clsReportCriteria

        ' Calculator mode hands the report the in-memory dataset through PropertyFinancialDS, not
        ' a stored property.
        criteria.reportMode = ZallaLix.clsReportCriteria.eReportMode.eCalculator
        criteria.IndividualReportUC = 1
        criteria.PropertyFinancialDS = dsPropertyFinancials

        criteria.reportStyle = "NOI Calc"
        criteria.ReportName = ZallaLix.clsReportCriteria.eReportNames.eNOICalc

        frmReportWizard.OpenForIndividualReport(criteria, False)
    End Sub

    ''' <summary>
    ''' Entry point the CalculatorView base calls to print this calculator.
    ''' </summary>
    Public Overrides Sub PrintCalculator()
        PrintPropertyFactSheet()
    End Sub
#End Region

End Class
