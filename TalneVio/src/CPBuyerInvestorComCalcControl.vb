#Region " Imports "
Imports ZallaLix
#End Region

Public Class CPBuyerInvestorComCalcControl
    Inherits System.Windows.Forms.UserControl

#Region " Class Wide Variables "
    Public Event ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs)

    Private DataChangedFlag As Boolean
    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorCommercial
    Private myCaller As Object
#End Region

#Region " Load Data "
    Public Sub LoadCalcControl(ByRef CallerForm As Object, ByVal ProfileCalc As ZallaLix.clsAddressBookProfileCalcBuyerInvestorCommercial, ByVal PriceMax As String)
        'Store the calc object
        Me.ProfileCalc = ProfileCalc
        myCaller = CallerForm
        '***********************************************************
        'Load the SRTextBoxes to this calc object
        With Me.ProfileCalc
            ' A stored LTV of zero or blank falls back to 75 percent.
            If Val(.MaxLTV) = 0 Then
                txtMaxLTV.Text = 75
            Else
                txtMaxLTV.Text = .MaxLTV
            End If
            txtDownPayment.Text = .AvailableDownPayment
            txtMaxPurchasePrice.Text = .MaxPurchasePrice
        End With
        '***********************************************************
        AddHandler txtDownPayment.ValueChanged, AddressOf DataChanged
        AddHandler txtMaxLTV.ValueChanged, AddressOf DataChanged

        DataChangedFlag = False

        'If ther are no calcs values run the data change on the result price
        'so that the calculated commission can be an apples to apples to the
        'commission in the price search calc
        If (Math.Round(Val(txtMaxPurchasePrice.Value & "")) <> Math.Round(Val(PriceMax))) Then
            ' Recalculating here marks the profile to save and raises ChangedItems.
            DataChanged(Nothing, Nothing)
        End If

    End Sub
#End Region

#Region " Save Data "
    ''' <summary>
    ''' Copies the edited figures back into the profile; MarkToSave follows whether anything
    ''' changed.
    ''' </summary>
    Public Sub LoadCalcObject()
        With ProfileCalc
            'If any of these controls are changed through calcs then mark the
            'AddressBookDetail object as dirty to cause a save when requested
            .MarkToSave = DataChangedFlag
            '*****************************************************************
            .AvailableDownPayment = txtDownPayment.Value
            .MaxLTV = txtMaxLTV.Value
            .MaxPurchasePrice = txtMaxPurchasePrice.Value
        End With
    End Sub
#End Region

#Region " Calculate Bottom Line List Price "
    Private Sub DataChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'Run the data change
        CalculateMaxPurchasePrice()
        'Mark it as changed
        DataChangedFlag = True

        'Raise the changed event
        RaiseEvent ChangedItems(Me, Nothing)
    End Sub
    Public Property DidDataChange() As Boolean
        Get
            Return DataChangedFlag
        End Get
        Set(ByVal value As Boolean)
            DataChangedFlag = value
        End Set
    End Property

    Private Sub CalculateMaxPurchasePrice()
        ' A zero or blank down payment or LTV, or an LTV of 100 or more, clears the result instead of computing it.
        If (Val(txtDownPayment.Value) <> 0) And (Val(txtMaxLTV.Value) <> 0) And (Val(txtMaxLTV.Value) < 100) Then
            ' Max price is the down payment divided by the share the loan does not cover, so
            ' 25,000 down at 75 LTV gives 25,000 / 25 * 100 = 100,000.
            txtMaxPurchasePrice.Text = Val(txtDownPayment.Value) / (100 - Val(txtMaxLTV.Value)) * 100
        Else
            txtMaxPurchasePrice.Text = ""
        End If


    End Sub


#End Region

End Class
