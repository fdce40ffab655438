' Reports and bounds edits in the investor profile panel. SetupDropdowns loads the investment
' types from the lookup table. LoadChangeEventHandlers sends the change events of every field
' declared here through Changed_Items into a single ChangedItems event, which the profile
' collection control subscribes to right after it creates this panel. Each From/To range is
' checked in the Validating event of both of its ends, and the Load handler sets upper limits on
' the percentage and room-count fields. LoadChangeEventHandlers needs every field already created,
' because AddHandler on a field that is Nothing throws.
Partial Public Class ContactProfileInvestorDataControl
    Inherits TalneVio.ContactProfileDataControl

    Public WithEvents cmbInvestmentType As SRCustomControls.SRUIComboBox
    Friend WithEvents txtMinCashOnCash As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtUnitsTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtUnitsFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNumFamiliesTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtNumFamiliesFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtBathsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBathsFrom As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtBedsFrom As SRCustomControls.SRTextBoxDecimal
    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Friend WithEvents cmdNeighborhoods As SRCustomControls.SRButton
    Friend WithEvents cmdCities As SRCustomControls.SRButton
    Friend WithEvents cmdPropertyTypes As SRCustomControls.SRButton
    Friend WithEvents cmdStates As SRCustomControls.SRButton
    Friend WithEvents cmdStylesOfHome As SRCustomControls.SRButton
    Friend WithEvents txtSqFtTo As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtSqFtFrom As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txt1031Amount As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txt1031Date As SRCustomControls.SRTextBoxDate
    Friend WithEvents chkNeeds1031 As SRCustomControls.SRCheckBox
    Friend WithEvents txtPriceFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPriceTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPricePerSqFtFrom As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtPricePerSqFtTo As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtMinCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtMinIRR As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtAmountToInvest As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtGRMTo As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtGRMFrom As SRCustomControls.SRTextBoxDecimal

    ''' <summary>
    ''' Fills the investment type list from the lookup table: the stored value is the type's UC and
    ''' the shown text is its name, sorted by name.
    ''' </summary>
    Private Sub SetupDropdowns()

        ' The list is read from the table each time this runs, so it holds the table's rows as of
        ' that call.
        TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(Me.cmbInvestmentType, "SELECT LookupInvestmentTypeUC AS Value, LookupInvestmentTypeName AS Display FROM tblLookupInvestmentType ORDER BY LookupInvestmentTypeName", True, False)

    End Sub

    ''' <summary>
    ''' Set once by LoadChangeEventHandlers. No code here resets it, so it stays True for the
    ''' control's lifetime.
    ''' </summary>
    Private mbChangeHandlersLoaded As Boolean

    ''' <summary>
    ''' Every editable field must be wired here, or edits to it never raise ChangedItems. Only the
    ''' first call adds the handlers, so every change is reported once.
    ''' </summary>
    Private Sub LoadChangeEventHandlers()
        If mbChangeHandlersLoaded Then Exit Sub
        ' The flag is set before any AddHandler call. If one of those calls throws, later calls
        ' still skip, and the fields after the failing one stay unwired.
        mbChangeHandlersLoaded = True

        ' The 1031 group reports through three event kinds: the checkbox through CheckedChanged,
        ' and the date and amount boxes through ValueChanged.
        AddHandler Me.chkNeeds1031.CheckedChanged, AddressOf Changed_Items
        AddHandler Me.txt1031Date.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txt1031Amount.ValueChanged, AddressOf Changed_Items

        ' Both ends of every range are wired, so editing either end is reported. The same pairs
        ' are also checked in the Validating handlers below.
        AddHandler Me.txtPriceFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtPriceTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtGRMFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtGRMTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtPricePerSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtPricePerSqFtTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtSqFtFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtSqFtTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtBedsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtBedsTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtBathsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtBathsTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtNumFamiliesFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtNumFamiliesTo.ValueChanged, AddressOf Changed_Items

        AddHandler Me.txtUnitsFrom.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtUnitsTo.ValueChanged, AddressOf Changed_Items

        ' The single-value criteria have no Validating handler in this file. Cap rate, IRR and
        ' cash-on-cash are bounded only by the maxnum set at load.
        AddHandler Me.txtMinCapRate.ValueChanged, AddressOf Changed_Items
        AddHandler Me.cmbInvestmentType.SelectedIndexChanged, AddressOf Changed_Items
        AddHandler Me.txtMinCashOnCash.ValueChanged, AddressOf Changed_Items

        ' TextChanged fires on each edit of the text, so typing a note raises ChangedItems once
        ' per keystroke.
        AddHandler Me.txtNotes.TextChanged, AddressOf Changed_Items

        ' Clicking any of these buttons is reported as a change on its own.
        AddHandler Me.cmdStates.Click, AddressOf Changed_Items
        AddHandler Me.cmdCities.Click, AddressOf Changed_Items
        AddHandler Me.cmdNeighborhoods.Click, AddressOf Changed_Items
        AddHandler Me.cmdPropertyTypes.Click, AddressOf Changed_Items
        AddHandler Me.cmdStylesOfHome.Click, AddressOf Changed_Items

        ' Wiring order does not matter, since every source runs the same handler.
        AddHandler Me.txtMinIRR.ValueChanged, AddressOf Changed_Items
        AddHandler Me.txtAmountToInvest.ValueChanged, AddressOf Changed_Items

    End Sub

    ''' <summary>
    ''' Listeners get this control as sender, never the field that changed, and e is always Nothing,
    ''' so they cannot tell which field was edited.
    ''' </summary>
    Public Delegate Sub ChangedItemsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The collection control ignores these events while it is filling this panel, because its
    ''' mLoading flag is set then.
    ''' </summary>
    Public Event ChangedItems As ChangedItemsEventHandler

    ''' <summary>
    ''' One handler serves every field. Its sender and e parameters fit the standard event shape,
    ''' which lets CheckedChanged, TextChanged, SelectedIndexChanged and Click all point at it.
    ''' </summary>
    Private Sub Changed_Items(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Each From/To pair is checked from both sides so a range stays valid whichever end is edited.
    ''' Cancelling keeps focus in the field until the pair is consistent. The label argument names
    ''' the range.
    ''' </summary>
    Private Sub txtPriceFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPriceFrom.Validating
        ' The From handler calls the From variant and the To handler calls the To variant. Both
        ' pass the two values in From, To order, and only the check's result decides whether focus
        ' may leave.
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtPriceFrom.Value, Me.txtPriceTo.Value, "Price") Then e.Cancel = True
    End Sub
    Private Sub txtPriceTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPriceTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtPriceFrom.Value, Me.txtPriceTo.Value, "Price") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The GRM ends are decimal boxes, checked with the same From/To pattern as price.
    ''' </summary>
    Private Sub txtGRMFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGRMFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtGRMFrom.Value, Me.txtGRMTo.Value, "GRM") Then e.Cancel = True
    End Sub
    Private Sub txtGRMTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGRMTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtGRMFrom.Value, Me.txtGRMTo.Value, "GRM") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The price per square foot ends are currency boxes.
    ''' </summary>
    Private Sub txtPricePerSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPricePerSqFtFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtPricePerSqFtFrom.Value, Me.txtPricePerSqFtTo.Value, "Price Per Sq Ft") Then e.Cancel = True
    End Sub
    Private Sub txtPricePerSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPricePerSqFtTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtPricePerSqFtFrom.Value, Me.txtPricePerSqFtTo.Value, "Price Per Sq Ft") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The square-footage ends are whole-number boxes.
    ''' </summary>
    Private Sub txtSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSqFtFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtSqFtFrom.Value, Me.txtSqFtTo.Value, "SqFt") Then e.Cancel = True
    End Sub
    Private Sub txtSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSqFtTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtSqFtFrom.Value, Me.txtSqFtTo.Value, "SqFt") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The unit-count ends are whole-number boxes.
    ''' </summary>
    Private Sub txtUnitsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUnitsFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtUnitsFrom.Value, Me.txtUnitsTo.Value, "Units") Then e.Cancel = True
    End Sub
    Private Sub txtUnitsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUnitsTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtUnitsFrom.Value, Me.txtUnitsTo.Value, "Units") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The bedroom ends are decimal boxes capped at 999 in Load.
    ''' </summary>
    Private Sub txtBedsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBedsFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtBedsFrom.Value, Me.txtBedsTo.Value, "Bedrooms") Then e.Cancel = True
    End Sub
    Private Sub txtBedsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBedsTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtBedsFrom.Value, Me.txtBedsTo.Value, "Bedrooms") Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' The bathroom ends are decimal boxes capped at 999 in Load.
    ''' </summary>
    Private Sub txtBathsFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBathsFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtBathsFrom.Value, Me.txtBathsTo.Value, "Bathrooms") Then e.Cancel = True
    End Sub
    Private Sub txtBathsTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBathsTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtBathsFrom.Value, Me.txtBathsTo.Value, "Bathrooms") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The family-count ends are whole-number boxes and have no cap set here.
    ''' </summary>
    Private Sub txtNumFamiliesFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumFamiliesFrom.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeFrom(Me.txtNumFamiliesFrom.Value, Me.txtNumFamiliesTo.Value, "# Families") Then e.Cancel = True
    End Sub
    Private Sub txtNumFamiliesTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumFamiliesTo.Validating
        If Not TalneVio.Global.MsgBoxes.IsValidNumericRangeTo(Me.txtNumFamiliesFrom.Value, Me.txtNumFamiliesTo.Value, "# Families") Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Cash-on-cash, cap rate and IRR are capped at 100. Bed and bath counts are capped at 999. The
    ''' other numeric fields keep their own default limits.
    ''' </summary>
    Private Sub ContactProfileInvestorDataControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both ends of each bed and bath range get the same cap, so neither end can pass a limit
        ' that the other cannot reach.
        txtMinCashOnCash.maxnum = 100
        txtBedsFrom.maxnum = 999
        txtBedsTo.maxnum = 999
        txtBathsFrom.maxnum = 999
        txtBathsTo.maxnum = 999
        txtMinCapRate.maxnum = 100
        txtMinIRR.maxnum = 100
    End Sub


End Class
