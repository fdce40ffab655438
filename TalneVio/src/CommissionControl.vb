''' <summary>
''' Shows the commission figures for one record of the bid, lease or quote tables and opens the
''' breakdown form for that record. FillCommissionControl stores the table and record codes and then
''' calls FillControls. FillControls asks the business layer for the commission and copies its
''' amounts into formatted labels and raw text boxes, or zeros when nothing comes back. The button
''' caption follows from whether a commission was found. The click handler opens the form only when
''' the stored record code is positive.
''' </summary>
Public Class CommissionControl
    Inherits DataControl

    Private CommissionTableUC As FenriLio.Enums.eTables
    Private CommissionRecordUC As Integer
    ''' <summary>
    ''' Holds the loaded commission's own code, or 0 when no commission exists for the record.
    ''' </summary>
    Private CommissionUC As Integer


    ''' <summary>
    ''' Setting this does not reload the display, so call FillControls afterwards to show the new
    ''' record.
    ''' </summary>
    Public Property RecordUniqueCode() As Integer
        Get
            Return CommissionRecordUC
        End Get
        Set(ByVal Value As Integer)
            CommissionRecordUC = Value
        End Set
    End Property

    Public Sub FillCommissionControl(ByVal TableUC As FenriLio.Enums.eTables, ByVal RecordUC As Integer)
        CommissionTableUC = TableUC
        CommissionRecordUC = RecordUC

        FillControls()
    End Sub
    ''' <summary>
    ''' Uses the stored table and record codes, so FillCommissionControl (or setting both fields)
    ''' must come first.
    ''' </summary>
    Public Sub FillControls()
        Dim dtaCommission As ZallaLix.clsCommissions
        Dim blCommission As SRBusinessLogic.SRBLCommissions

        blCommission = New SRBusinessLogic.SRBLCommissions
        dtaCommission = New ZallaLix.clsCommissions

        dtaCommission = blCommission.GetCommissions(CommissionTableUC, CommissionRecordUC)

        If Not (dtaCommission Is Nothing) Then
            CommissionUC = dtaCommission.CommissionUC

            ' Val turns text into a number, and non-numeric text becomes 0. For example, "1234.5"
            ' becomes 1234.5 and is shown as "$1,234.50".
            lblBusinessAmountValue.Text = Format(Val(dtaCommission.CommissionBusinessAmount), "$#,##0.00")
            lblFeeAmountValue.Text = Format(Val(dtaCommission.CommissionFeeDollar), "$#,##0.00")
            lblPercentValue.Text = Val(dtaCommission.CommissionFeePercent) & "%"
            lblTotalThirdPartyAmount.Text = Format(Val(dtaCommission.TotalThirdPartySplits), "$#,##0.00")
            lblBrokerTotalAmount.Text = Format(Val(dtaCommission.TotalInternalSplits), "$#,##0.00")

            ' The text boxes take the unformatted number, such as 1234.5, with no currency sign or
            ' grouping.
            txtBusinessAmount.Text = Val(dtaCommission.CommissionBusinessAmount)
            txtFeeAmount.Text = Val(dtaCommission.CommissionFeeDollar)
            txtFeePercent.Text = Val(dtaCommission.CommissionFeePercent)
            txtTotalThirdParty.Text = Val(dtaCommission.TotalThirdPartySplits)
            txtTotalInternalSplits.Text = Val(dtaCommission.TotalInternalSplits)

            cmdCommission.Text = "View Breakdown"

        Else
            CommissionUC = 0

            cmdCommission.Text = "Enter Breakdown"

            lblBusinessAmountValue.Text = Format(0, "$#,##0.00")
            lblFeeAmountValue.Text = Format(0, "$#,##0.00")
            lblPercentValue.Text = Val(0) & "%"
            lblTotalThirdPartyAmount.Text = Format(0, "$#,##0.00")
            lblBrokerTotalAmount.Text = Format(0, "$#,##0.00")

            txtBusinessAmount.Text = Val(0)
            txtFeeAmount.Text = Val(0)
            txtFeePercent.Text = Val(0)
            txtTotalThirdParty.Text = Val(0)
            txtTotalInternalSplits.Text = Val(0)
        End If
    End Sub

    Private Sub cmdCommission_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCommission.Click
        Dim frmNew As TalneVio.CommissionForm

        frmNew = New TalneVio.CommissionForm

        ' A code of zero or less means the record is unsaved. Each known table gets its own
        ' message, and any other table returns silently.
        If CommissionRecordUC <= 0 Then
            If CommissionTableUC = FenriLio.Enums.eTables.eBidTable Then
                MsgBox("You must save the bid before you can enter commission information.")
                Exit Sub
            ElseIf CommissionTableUC = FenriLio.Enums.eTables.eLeaseTable Then
                MsgBox("You must save the lease before you can enter commission information.")
                Exit Sub
            ElseIf CommissionTableUC = FenriLio.Enums.eTables.eQuoteTable Then
                MsgBox("You must save the quote before you can enter commission information.")
                Exit Sub
            End If
            Exit Sub
        End If


        'New Form
        Call CommissionForm.OpenForm(CommissionTableUC, CommissionRecordUC, Me)
    End Sub
End Class
