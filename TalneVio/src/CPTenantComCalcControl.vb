''' <summary>
''' Shows a tenant's commercial cost extras (taxes, insurance, CAM, miscellaneous), sums them into a
''' total, and adds that total to the net rent "from" and "to" values to display gross rent for
''' each. LoadCalcControl must be called first. It stores the profile calculation object, wires the
''' recalculation handlers, fills the fields and then wires change tracking. Each tracked edit sets
''' DataChangedFlag and raises ChangedItems. LoadCalcObject later copies the edited values and the
''' flag back into the same object.
''' </summary>
Public Class CPTenantComCalcControl

#Region " Events "

    Public Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Vars and Object Setup "
    Private DataChangedFlag As Boolean
    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcTenantCommercial
    Private myCaller As Object
#End Region

#Region " MyBase Events "
#End Region

#Region " Properties "
#End Region

#Region " Methods "

#Region " MyBase Methods "
#End Region

    Public Sub LoadCalcControl(ByRef CallerForm As Object, ByVal ProfileCalc As ZallaLix.clsAddressBookProfileCalcTenantCommercial, ByVal NetRentPerSqFtFrom As String, ByVal NetRentPerSqFtTo As String, ByVal GrossRentPerSqFtFrom As String, ByVal GrossRentPerSqFtTo As String)
        Me.ProfileCalc = ProfileCalc
        myCaller = CallerForm

        ' The recalculation handlers are attached before any text is set, so filling the fields
        ' below recomputes the total and both gross values right away.
        AddHandler txtTaxes.ValueChanged, AddressOf Me.CalculateTotalExtras
        AddHandler txtInsurance.ValueChanged, AddressOf Me.CalculateTotalExtras
        AddHandler txtCAM.ValueChanged, AddressOf Me.CalculateTotalExtras
        AddHandler txtMiscellaneous.ValueChanged, AddressOf Me.CalculateTotalExtras

        AddHandler txtNetRentPerSqFtFrom.ValueChanged, AddressOf Me.CalculateGrossRentPerSqFtFrom
        AddHandler txtNetRentPerSqFtTo.ValueChanged, AddressOf Me.CalculateGrossRentPerSqFtTo

        txtNetRentPerSqFtFrom.Text = NetRentPerSqFtFrom
        txtNetRentPerSqFtTo.Text = NetRentPerSqFtTo

        With Me.ProfileCalc
            txtTaxes.Text = .Taxes
            txtInsurance.Text = .Insurance
            txtCAM.Text = .CAM
            txtMiscellaneous.Text = .Miscellaneous
            txtTotalExtras.Text = .TotalExtras
        End With


        ' Change tracking is attached only after loading, so filling the fields does not itself
        ' count as a user change.
        AddHandler Me.txtTaxes.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtInsurance.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtCAM.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtMiscellaneous.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtNetRentPerSqFtFrom.ValueChanged, AddressOf DataChanged
        AddHandler Me.txtNetRentPerSqFtTo.ValueChanged, AddressOf DataChanged
        DataChangedFlag = False

        ' The recomputed gross is compared with the value passed in, and a difference marks the
        ' data changed so it gets saved. For example, net 10 plus extras 5 gives 15; if 12 was
        ' passed, the flag is set. Val treats an empty string as 0.
        If Val(txtGrossRentPerSqFtFrom.Value & "") <> Val(GrossRentPerSqFtFrom) Then
            DataChanged(Nothing, Nothing)
        End If
        If Val(txtGrossRentPerSqFtTo.Value & "") <> Val(GrossRentPerSqFtTo) Then
            DataChanged(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Depends on LoadCalcControl having set ProfileCalc. MarkToSave takes the current change flag.
    ''' </summary>
    Public Sub LoadCalcObject()
        With Me.ProfileCalc
            .MarkToSave = DataChangedFlag

            .Taxes = txtTaxes.Value
            .Insurance = txtInsurance.Value
            .CAM = txtCAM.Value
            .Miscellaneous = txtMiscellaneous.Value
            .TotalExtras = txtTotalExtras.Value
        End With
    End Sub

    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        DataChangedFlag = True
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Lets the caller read or reset the change flag, for example after saving.
    ''' </summary>
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal Value As Boolean)
            DataChangedFlag = Value
        End Set
    End Property

    Private Sub CalculateTotalExtras(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Appending "" turns Nothing into an empty string, which Val reads as 0. For example, 2 +
        ' 1.5 + blank + 0.5 gives 4.
        Dim TotalExtras As Double = Val(txtTaxes.Value & "") + Val(txtInsurance.Value & "") + Val(txtCAM.Value & "") + Val(txtMiscellaneous.Value & "")
        ' A zero total is shown as blank rather than 0.
        txtTotalExtras.Value = IIf(TotalExtras = 0, "", TotalExtras)
        ' Both gross values depend on the total, so both are recomputed whenever any extra
        ' changes.
        CalculateGrossRentPerSqFtFrom(sender, e)
        CalculateGrossRentPerSqFtTo(sender, e)

    End Sub


    Private Sub CalculateGrossRentPerSqFtFrom(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Gross "from" is total extras plus net rent "from". A blank total counts as 0.
        Dim IntermediateCalc As Double = Val(txtTotalExtras.Value & "")
        txtGrossRentPerSqFtFrom.Value = IntermediateCalc + Val(txtNetRentPerSqFtFrom.Value & "")

    End Sub

    Private Sub CalculateGrossRentPerSqFtTo(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim IntermediateCalc As Double = Val(txtTotalExtras.Value & "")
        txtGrossRentPerSqFtTo.Value = IntermediateCalc + Val(txtNetRentPerSqFtTo.Value & "")

    End Sub

    Private Sub txtNetRentPerSqFtFrom_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNetRentPerSqFtFrom.Validating
        ' Cancelling keeps focus in the field until the from/to pair passes the range check.
        If Not [Global].MsgBoxes.IsValidNumericRangeFrom(txtNetRentPerSqFtFrom.Value, txtNetRentPerSqFtTo.Value, "Net Rent Per Sq Ft") Then
            e.Cancel = True
        End If

    End Sub

    Private Sub txtNetRentPerSqFtTo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNetRentPerSqFtTo.Validating
        If Not [Global].MsgBoxes.IsValidNumericRangeTo(txtNetRentPerSqFtFrom.Value, txtNetRentPerSqFtTo.Value, "Net Rent Per Sq Ft") Then
            e.Cancel = True
        End If
    End Sub
End Class
