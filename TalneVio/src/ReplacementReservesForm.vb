' Shows a dialog that computes a replacement reserve as the sum of two sections, TI and LC. Each
' section is entered as whole dollars, as dollars per square foot times square feet, or as dollars
' per unit times units. OpenForm loads the stored values from a property financial object into the
' controls. ValueChanged handlers then recompute each section's product total and the grand total
' in txtTotalRR. Saving checks the selected mode of each section, writes the controls back to the
' object, copies the total into the caller's currency box and marks the caller for saving. Closing
' or Exit while Save is enabled asks the user to save first.
Option Strict Off
Option Explicit On

Imports SRBusinessLogic
Imports TalneVio.[Global]
Imports TalneVio.[Global].Functions

Public Class ReplacementReservesForm
    'Variables
    Private caller As Object
    ''' <summary>
    ''' Read by FillPropertyFinancialForm when the dialog opens and written by
    ''' FillPropertyFinancialObject on a successful save.
    ''' </summary>
    Private propfin As ZallaLix.clsPropertyFinancial
    ''' <summary>
    ''' The caller's text box that receives txtTotalRR's text on save, and whose value OpenForm
    ''' compares with the computed total.
    ''' </summary>
    Private txtcallerreplacementreserve As SRCustomControls.SRTextBoxCurrency

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters here: FillPropertyFinancialForm reads both caller and propfin, so those fields
    ''' must be assigned first. Filling the controls fires the calculation handlers, so txtTotalRR
    ''' already holds the recomputed total when the Save state is decided below.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Object, ByVal propfin As ZallaLix.clsPropertyFinancial, ByVal txtreplacementreserve As SRCustomControls.SRTextBoxCurrency)
        Dim newpropfincalc As New ReplacementReservesForm
        newpropfincalc.InitializeControls()

        newpropfincalc.caller = caller
        newpropfincalc.propfin = propfin
        newpropfincalc.txtcallerreplacementreserve = txtreplacementreserve
        newpropfincalc.FillPropertyFinancialForm()

        'If the replacement reserve value has been added after it was calculated then we must disable the save button so that the calculated value is not override.
        'So we will first check if the two values are the same.
        If Val(newpropfincalc.txtcallerreplacementreserve.Value) <> Val(newpropfincalc.txtTotalRR.Value & "") And Val(newpropfincalc.txtTotalRR.Value & "") <> 0 Then
            newpropfincalc.cmdSave.Enabled = True
        Else
            newpropfincalc.cmdSave.Enabled = False
        End If

        ' Hands the dialog to the main form's dialog host. All further work happens in this form's
        ' event handlers.
        TalneVioApp.MainForm.DisplayDialogForm(newpropfincalc)
    End Sub


#Region " Private functions "

    'Utility function
    Private Sub InitializeControls()
        ' Checking and then unchecking fires the CheckedChanged handlers twice. This runs the
        ' frame enable and disable logic before any data is loaded, and leaves this option
        ' unchecked until FillPropertyFinancialForm picks the real mode.
        optTIWholeDollars.Checked = True
        optTIWholeDollars.Checked = False

        optLCWholeDollars.Checked = True
        optLCWholeDollars.Checked = False
    End Sub

    ''' <summary>
    ''' Copies the dialog back into propfin. The mode is stored as the enum's numeric value
    ''' converted to a string, which FillPropertyFinancialForm later reads back with Val. If no
    ''' option in a section is checked, that section's stored mode is left as it was.
    ''' </summary>
    Private Sub FillPropertyFinancialObject()
        'TI
        If optTIWholeDollars.Checked = True Then
            propfin.PropertyFinancialsTITypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eWholeDollars)
        ElseIf optTIDollarsPerSqFt.Checked = True Then
            propfin.PropertyFinancialsTITypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerSqFt)
        ElseIf optTIDollarsPerUnit.Checked = True Then
            propfin.PropertyFinancialsTITypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerUnit)
        End If

        ' All five TI inputs are stored whatever mode is selected, so figures typed in an inactive
        ' mode are kept too.
        propfin.PropertyFinancialsTIDollars = txtTIWholeDollars.Value
        propfin.PropertyFinancialsTIDollarsPerSqFt = txtTIDollarsPerSqFt.Value
        propfin.PropertyFinancialsTISqFt = txtTISqFt.Value
        propfin.PropertyFinancialsTIDollarsPerUnit = txtTIDollarsPerUnit.Value
        propfin.PropertyFinancialsTIUnits = txtTIUnits.Value

        'LC
        If optLCWholeDollars.Checked = True Then
            propfin.PropertyFinancialsLCTypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eWholeDollars)
        ElseIf optLCDollarsPerSqFt.Checked = True Then
            propfin.PropertyFinancialsLCTypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerSqFt)
        ElseIf optLCDollarsPerUnit.Checked = True Then
            propfin.PropertyFinancialsLCTypeSelected = CStr(FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerUnit)
        End If

        propfin.PropertyFinancialsLCDollars = txtLCWholeDollars.Value
        propfin.PropertyFinancialsLCDollarsPerSqFt = txtLCDollarsPerSqFt.Value
        propfin.PropertyFinancialsLCSqFt = txtLCSqFt.Value
        propfin.PropertyFinancialsLCDollarsPerUnit = txtLCDollarsPerUnit.Value
        propfin.PropertyFinancialsLCUnits = txtLCUnits.Value

        ' Val of the total is used as a condition, so any nonzero total is copied into the
        ' caller's box as formatted text. A zero total leaves the caller's value untouched.
        If Val(txtTotalRR.Value & "") Then
            txtcallerreplacementreserve.Value = txtTotalRR.Text
        End If
    End Sub

    ''' <summary>
    ''' The options are set before the text boxes are filled. Setting the values fires the total
    ''' calculations, and CalculateRR reads the checked option, so the order makes the totals follow
    ''' the stored mode.
    ''' </summary>
    Private Function FillPropertyFinancialForm()
        'LC
        Select Case Val(propfin.PropertyFinancialsLCTypeSelected)
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eWholeDollars
                optLCWholeDollars.Checked = True
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerSqFt
                optLCDollarsPerSqFt.Checked = True
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerUnit
                optLCDollarsPerUnit.Checked = True
            ' Used when the stored mode matches no enum member. The mode is inferred from the
            ' data: whole dollars if that amount is nonzero, otherwise a square-foot pair with
            ' both values nonzero, otherwise a unit pair with both nonzero. Example: dollars 0,
            ' 1200 sq ft at 2.5 selects per square foot. If none of these apply, no option is
            ' checked.
            Case Else
                If Val(propfin.PropertyFinancialsLCDollars) Then
                    optLCWholeDollars.Checked = True
                ElseIf Val(propfin.PropertyFinancialsLCSqFt) <> 0 And _
                        Val(propfin.PropertyFinancialsLCDollarsPerSqFt) <> 0 Then
                    optLCDollarsPerSqFt.Checked = True
                ElseIf Val(propfin.PropertyFinancialsLCUnits) <> 0 And _
                        Val(propfin.PropertyFinancialsLCDollarsPerUnit) <> 0 Then
                    optLCDollarsPerUnit.Checked = True
                End If
        End Select

        'fill in form details from stored prop fin object
        txtLCWholeDollars.Value = propfin.PropertyFinancialsLCDollars
        txtLCDollarsPerSqFt.Value = propfin.PropertyFinancialsLCDollarsPerSqFt

        txtLCDollarsPerUnit.Value = propfin.PropertyFinancialsLCDollarsPerUnit


        'if property does not have # sq ft, makes rental property # sq ft the default
        If Val(propfin.PropertyFinancialsLCSqFt & "") = 0 Then

            ' Only a PropertyForm caller supplies a default. For any other caller the square-foot
            ' box keeps whatever it already held.
            If TypeOf caller Is PropertyForm Then
                txtLCSqFt.Value = CType(caller, PropertyForm).txtNumSqFt.Value
            End If

        Else

            txtLCSqFt.Value = propfin.PropertyFinancialsLCSqFt

        End If

        'if property does not have # units, makes rental property # units the default
        If Val(propfin.PropertyFinancialsLCUnits & "") = 0 Then

            If TypeOf caller Is PropertyForm Then
                txtLCUnits.Value = CType(caller, PropertyForm).txtNumUnits.Value
            End If

        Else

            txtLCUnits.Value = propfin.PropertyFinancialsLCUnits

        End If


        'TI
        Select Case Val(propfin.PropertyFinancialsTITypeSelected)
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eWholeDollars
                optTIWholeDollars.Checked = True
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerSqFt
                optTIDollarsPerSqFt.Checked = True
            Case FenriLio.Enums.eReplacementReserveTypeSelected.eDollarsPerUnit
                optTIDollarsPerUnit.Checked = True
            ' The same inference as the LC section: a nonzero whole-dollar amount wins, then a
            ' complete square-foot pair, then a complete unit pair.
            Case Else
                If Val(propfin.PropertyFinancialsTIDollars) Then
                    optTIWholeDollars.Checked = True
                ElseIf Val(propfin.PropertyFinancialsTISqFt) <> 0 And _
                       Val(propfin.PropertyFinancialsTIDollarsPerSqFt) <> 0 Then
                    optTIDollarsPerSqFt.Checked = True
                ElseIf Val(propfin.PropertyFinancialsTIUnits) <> 0 And _
                       Val(propfin.PropertyFinancialsTIDollarsPerUnit) <> 0 Then
                    optTIDollarsPerUnit.Checked = True
                End If
        End Select

        'fill in form details from stored prop fin object
        txtTIWholeDollars.Value = propfin.PropertyFinancialsTIDollars
        txtTIDollarsPerSqFt.Value = propfin.PropertyFinancialsTIDollarsPerSqFt

        txtTIDollarsPerUnit.Value = propfin.PropertyFinancialsTIDollarsPerUnit

        'if property does not have # sq ft, makes rental property # sq ft the default
        If Val(propfin.PropertyFinancialsTISqFt & "") = 0 Then

            If TypeOf caller Is PropertyForm Then
                txtTISqFt.Value = CType(caller, PropertyForm).txtNumSqFt.Value
            End If

        Else

            txtTISqFt.Value = propfin.PropertyFinancialsTISqFt

        End If

        'if property does not have # units, makes rental property # units the default
        If Val(propfin.PropertyFinancialsTIUnits & "") = 0 Then

            If TypeOf caller Is PropertyForm Then
                txtTIUnits.Value = CType(caller, PropertyForm).txtNumUnits.Value
            End If

        Else

            txtTIUnits.Value = propfin.PropertyFinancialsTIUnits

        End If

    End Function

#End Region


#Region " Events and Window Functions "


    ''' <summary>
    ''' The parameter is untyped and Option Strict is Off, so the enabled property is resolved
    ''' late-bound on whatever control is passed.
    ''' </summary>
    Private Sub SetDisabled(ByVal txt)
        txt.enabled = False
    End Sub

    Private Sub SetEnabled(ByVal txt)
        txt.enabled = True
    End Sub

    ''' <summary>
    ''' Runs for every TI option change and recomputes all three frames at once. Each frame, its
    ''' rate box and its total box are enabled only while that frame's option is checked. The
    ''' enabled total box can also be typed in directly.
    ''' </summary>
    Private Sub optTIWholeDollars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTIWholeDollars.CheckedChanged, optTIDollarsPerSqFt.CheckedChanged, optTIDollarsPerUnit.CheckedChanged
        If optTIWholeDollars.Checked = True Then
            frameTIWholeDollars.Enabled = True
            SetEnabled(txtTIWholeDollars)
        Else
            frameTIWholeDollars.Enabled = False
            SetDisabled(txtTIWholeDollars)
        End If
        If optTIDollarsPerSqFt.Checked = True Then
            frameTIDollarsPerSqFt.Enabled = True
            SetEnabled(txtTIDollarsPerSqFt)
            SetEnabled(txtTITotalSqFtDollars)
        Else
            frameTIDollarsPerSqFt.Enabled = False
            SetDisabled(txtTIDollarsPerSqFt)
            SetDisabled(txtTITotalSqFtDollars)
        End If
        If optTIDollarsPerUnit.Checked = True Then
            frameTIDollarsPerUnit.Enabled = True
            SetEnabled(txtTIDollarsPerUnit)
            SetEnabled(txtTITotalUnitDollars)
        Else
            frameTIDollarsPerUnit.Enabled = False
            SetDisabled(txtTIDollarsPerUnit)
            SetDisabled(txtTITotalUnitDollars)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the TI handler for the LC options.
    ''' </summary>
    Private Sub optLCWholeDollars_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLCWholeDollars.CheckedChanged, optLCDollarsPerSqFt.CheckedChanged, optLCDollarsPerUnit.CheckedChanged
        If optLCWholeDollars.Checked = True Then
            frameLCWholeDollars.Enabled = True
            SetEnabled(txtLCWholeDollars)
        Else
            frameLCWholeDollars.Enabled = False
            SetDisabled(txtLCWholeDollars)
        End If
        If optLCDollarsPerSqFt.Checked = True Then
            frameLCDollarsPerSqFt.Enabled = True
            SetEnabled(txtLCDollarsPerSqFt)
            SetEnabled(txtLCTotalSqFtDollars)
        Else
            frameLCDollarsPerSqFt.Enabled = False
            SetDisabled(txtLCDollarsPerSqFt)
            SetDisabled(txtLCTotalSqFtDollars)
        End If
        If optLCDollarsPerUnit.Checked = True Then
            frameLCDollarsPerUnit.Enabled = True
            SetEnabled(txtLCDollarsPerUnit)
            SetEnabled(txtLCTotalUnitDollars)
        Else
            frameLCDollarsPerUnit.Enabled = False
            SetDisabled(txtLCDollarsPerUnit)
            SetDisabled(txtLCTotalUnitDollars)
        End If
    End Sub

    ''' <summary>
    ''' Enabling Save serves as the unsaved-changes flag that the Closing and Exit handlers test
    ''' before prompting.
    ''' </summary>
    Private Sub Activate_Save(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTIWholeDollars.ValueChanged, txtTIDollarsPerSqFt.ValueChanged, txtTISqFt.ValueChanged, txtTIDollarsPerUnit.ValueChanged, txtTIUnits.ValueChanged, _
                                                                                           txtLCWholeDollars.ValueChanged, txtLCDollarsPerSqFt.ValueChanged, txtLCSqFt.ValueChanged, txtLCDollarsPerUnit.ValueChanged, txtLCUnits.ValueChanged, _
                                                                                           optTIWholeDollars.CheckedChanged, optTIDollarsPerSqFt.CheckedChanged, _
                                                                                           optLCWholeDollars.CheckedChanged, optLCDollarsPerSqFt.CheckedChanged
        cmdSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True only after validation passes. Each Exit Function leaves the default False. Only
    ''' the checked mode of each section is validated, TI before LC, so focus goes to the first
    ''' missing value found. A section with no option checked is not validated.
    ''' </summary>
    Private Function SaveReplacementReservesToPropertyForm() As Boolean
        'TI
        If optTIWholeDollars.Checked = True Then
            If Val(txtTIWholeDollars.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount!")
                txtTIWholeDollars.Focus()
                Exit Function
            End If
        ElseIf optTIDollarsPerSqFt.Checked = True Then
            If Val(txtTIDollarsPerSqFt.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount per square foot!")
                txtTIDollarsPerSqFt.Focus()
                Exit Function
            ElseIf Val(txtTISqFt.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the number of square feet!")
                txtTISqFt.Focus()
                Exit Function
            End If
        ElseIf optTIDollarsPerUnit.Checked = True Then
            If Val(txtTIDollarsPerUnit.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount per unit!")
                txtTIDollarsPerUnit.Focus()
                Exit Function
            ElseIf Val(txtTIUnits.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the number of units!")
                txtTIUnits.Focus()
                Exit Function
            End If
        End If

        'LC
        If optLCWholeDollars.Checked = True Then
            If Val(txtLCWholeDollars.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount!")
                txtLCWholeDollars.Focus()
                Exit Function
            End If
        ElseIf optLCDollarsPerSqFt.Checked = True Then
            If Val(txtLCDollarsPerSqFt.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount per square foot!")
                txtLCDollarsPerSqFt.Focus()
                Exit Function
            ElseIf Val(txtLCSqFt.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the number of square feet!")
                txtLCSqFt.Focus()
                Exit Function
            End If
        ElseIf optLCDollarsPerUnit.Checked = True Then
            If Val(txtLCDollarsPerUnit.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the dollar amount per unit!")
                txtLCDollarsPerUnit.Focus()
                Exit Function
            ElseIf Val(txtLCUnits.Value & "") = 0 Then
                MsgBoxes.MissingInfo("the number of units!")
                txtLCUnits.Focus()
                Exit Function
            End If
        End If

        'We now know that a replacement reserves calculation was performed, so lets make a proporty financial object contain these results.
        FillPropertyFinancialObject()

        ' Marks the caller so its own save picks up the changed financial object. Any other caller
        ' type gets only the total copied into its box.
        If TypeOf caller Is PropertyForm Then
            CType(caller, PropertyForm).chkPropertyFinancialMarkToSave.Checked = True
            CType(caller, PropertyForm).cmdSave.Enabled = True
        ElseIf TypeOf caller Is TransactionForm Then
            CType(caller, TransactionForm).chkPropertyFinancialMarkToSave.Checked = True
            CType(caller, TransactionForm).cmdSaveFake.Enabled = True
        End If

        SaveReplacementReservesToPropertyForm = True

        ' Disabling Save before cmdSave_Click calls Close keeps the Closing handler from asking to
        ' save a second time.
        cmdSave.Enabled = False

    End Function

    ''' <summary>
    ''' Yes saves, and a failed validation cancels the close so the user can fill the field that got
    ''' focus. No closes without writing anything, and Cancel keeps the dialog open.
    ''' </summary>
    Private Sub ReplacementReservesForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim answer As DialogResult

        If cmdSave.Enabled = True Then
            answer = MsgBoxes.WouldYouLikeToSave()
            Select Case answer
                Case DialogResult.Yes 'save
                    If SaveReplacementReservesToPropertyForm() = False Then e.Cancel = True
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ' Calculations
    Private Sub CalculateRR(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTIWholeDollars.CheckedChanged, optTIDollarsPerSqFt.CheckedChanged, optTIDollarsPerUnit.CheckedChanged, txtTIWholeDollars.ValueChanged, txtTITotalSqFtDollars.ValueChanged, txtTITotalUnitDollars.ValueChanged, _
                                                                                         optLCWholeDollars.CheckedChanged, optLCDollarsPerSqFt.CheckedChanged, optLCDollarsPerUnit.CheckedChanged, txtLCWholeDollars.ValueChanged, txtLCTotalSqFtDollars.ValueChanged, txtLCTotalUnitDollars.ValueChanged
        ' If the user is typing in the total itself, recalculation is skipped so the typed total
        ' is not overwritten.
        If Misc.GetActiveControl(Me) Is Me.txtTotalRR Then Exit Sub

        Dim tirr As String
        Dim lcrr As String
        Dim totalrr As String

        ' tirr and lcrr take the active mode's amount, and stay unassigned when no option in a
        ' section is checked. Example: TI per square foot with a total of 2500 plus LC whole
        ' dollars of 1500 gives a total of 4000.
        If optTIWholeDollars.Checked = True Then
            tirr = txtTIWholeDollars.Value
        ElseIf optTIDollarsPerSqFt.Checked = True Then
            tirr = txtTITotalSqFtDollars.Value
        ElseIf optTIDollarsPerUnit.Checked = True Then
            tirr = txtTITotalUnitDollars.Value
        End If

        If optLCWholeDollars.Checked = True Then
            lcrr = txtLCWholeDollars.Value
        ElseIf optLCDollarsPerSqFt.Checked = True Then
            lcrr = txtLCTotalSqFtDollars.Value
        ElseIf optLCDollarsPerUnit.Checked = True Then
            lcrr = txtLCTotalUnitDollars.Value

        End If

        totalrr = SRBLFinancialCalculations.CalculateAddition(tirr, lcrr)
        ' Removes any character that is not a digit or decimal point, so Val below reads the sum
        ' as a number.
        totalrr = TalneVio.[Global].Functions.DataFormat.GetOnlyNumbersAndDecimal(totalrr)

        ' Writes only when the numeric value changes, which avoids firing txtTotalRR's
        ' ValueChanged again for the same amount.
        If Val(txtTotalRR.Value) <> Val(totalrr) Then txtTotalRR.Value = Val(totalrr)

    End Sub

    ''' <summary>
    ''' Recomputes the square-foot total whenever the rate or the area changes. Writing that total
    ''' fires CalculateRR, so the grand total follows. Example: 2.50 per sq ft times 1000 sq ft
    ''' gives 2500.
    ''' </summary>
    Private Sub CalculateTITotalSqFtDollars(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTIDollarsPerSqFt.ValueChanged, txtTISqFt.ValueChanged
        ' Skipped while the total box has focus, so a total typed directly stays as entered until
        ' the rate or area is edited again.
        If Misc.GetActiveControl(Me) Is Me.txtTITotalSqFtDollars Then Exit Sub

        Dim totaldollars As String
        totaldollars = SRBLFinancialCalculations.CalculateMultiplication(txtTIDollarsPerSqFt.Value, txtTISqFt.Value)
        totaldollars = TalneVio.[Global].Functions.DataFormat.GetOnlyNumbersAndDecimal(totaldollars)
        If Val(txtTITotalSqFtDollars.Value) <> Val(totaldollars) Then txtTITotalSqFtDollars.Value = Val(totaldollars)
    End Sub

    ''' <summary>
    ''' Same chain for LC: rate times square feet goes into the LC square-foot total, whose change
    ''' then updates the grand total.
    ''' </summary>
    Private Sub CalculateLCTotalSqFtDollars(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLCDollarsPerSqFt.ValueChanged, txtLCSqFt.ValueChanged
        If Misc.GetActiveControl(Me) Is Me.txtLCTotalSqFtDollars Then Exit Sub

        Dim totaldollars As String
        totaldollars = SRBLFinancialCalculations.CalculateMultiplication(txtLCDollarsPerSqFt.Value, txtLCSqFt.Value)

        totaldollars = TalneVio.[Global].Functions.DataFormat.GetOnlyNumbersAndDecimal(totaldollars)
        If Val(txtLCTotalSqFtDollars.Value) <> Val(totaldollars) Then txtLCTotalSqFtDollars.Value = Val(totaldollars)
    End Sub

    ''' <summary>
    ''' Dollars per unit times units goes into the TI unit total. Example: 300 per unit times 10
    ''' units gives 3000.
    ''' </summary>
    Private Sub CalculateTITotalUnitDollars(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTIDollarsPerUnit.ValueChanged, txtTIUnits.ValueChanged
        If Misc.GetActiveControl(Me) Is Me.txtTITotalUnitDollars Then Exit Sub

        Dim totaldollars As String
        totaldollars = SRBLFinancialCalculations.CalculateMultiplication(txtTIDollarsPerUnit.Value, txtTIUnits.Value)
        totaldollars = TalneVio.[Global].Functions.DataFormat.GetOnlyNumbersAndDecimal(totaldollars)

        If Val(txtTITotalUnitDollars.Value) <> Val(totaldollars) Then txtTITotalUnitDollars.Value = Val(totaldollars)
    End Sub

    ''' <summary>
    ''' LC counterpart of the unit total calculation, guarded the same way against overwriting a
    ''' total the user is typing.
    ''' </summary>
    Private Sub CalculateLCTotalUnitDollars(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLCDollarsPerUnit.ValueChanged, txtLCUnits.ValueChanged
        If Misc.GetActiveControl(Me) Is Me.txtLCTotalUnitDollars Then Exit Sub

        Dim totaldollars As String
        totaldollars = SRBLFinancialCalculations.CalculateMultiplication(txtLCDollarsPerUnit.Value, txtLCUnits.Value)
        totaldollars = TalneVio.[Global].Functions.DataFormat.GetOnlyNumbersAndDecimal(totaldollars)

        If Val(txtLCTotalUnitDollars.Value) <> Val(totaldollars) Then txtLCTotalUnitDollars.Value = Val(totaldollars)
    End Sub


    ''' <summary>
    ''' Closes only when validation passes. Save was just disabled by a successful save, so the
    ''' Closing handler does not prompt again.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveReplacementReservesToPropertyForm() Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Uses the same prompt as the Closing handler but decides whether to close itself. A local
    ''' cancel flag stands in for the event's Cancel property.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Dim answer As DialogResult
        Dim cancel As Boolean
        If cmdSave.Enabled = True Then
            answer = MsgBoxes.WouldYouLikeToSave()
            Select Case answer
                Case DialogResult.Yes 'save
                    If SaveReplacementReservesToPropertyForm() = False Then cancel = True
                Case DialogResult.Cancel
                    cancel = True
            End Select
        End If
        If cancel = False Then
            ' Clears the unsaved flag before Close, so the Closing handler does not prompt the
            ' user a second time after they answered No.
            cmdSave.Enabled = False
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

#End Region

End Class
