' Lets an administrator choose, for each of eight deal events, the status a deal is moved to
' automatically. OpenForm loads the stored admin settings into Admin, fills each combo from
' tblStatus with the stored value selected, then shows the form as a dialog. Any selection change
' turns Save on, and that Enabled state is the form's only record of unsaved changes. Saving
' copies all eight combo values back into Admin, writes the whole object and reloads the global
' copy of the settings. The Close button and the form's Closing event both ask about saving while
' Save is on.
Imports ZallaLix
Imports System.ComponentModel

''' <summary>
''' The administrator's automatic deal statuses: the status a brokerage, financing or leasing deal
''' is set to when a bid, quote or offer is received or selected, or its income is entered. A
''' blank choice leaves the status alone.
''' </summary>
Public Class frmAutoStatus

    ''' <summary>
    ''' Replaced by the loaded settings in InitializeControls; SaveSettings writes only its
    ''' deal-status fields before passing the whole object back, so the other settings return as
    ''' loaded.
    ''' </summary>
    Private Admin As New clsAdmin

    ''' <summary>
    ''' Value is the StatusUC code that is stored in the settings and Display is the text shown;
    ''' StatusOrder sets the list order.
    ''' </summary>
    Friend Const BrokerageStatuses As String = "SELECT StatusUC as Value, StatusDescription as Display FROM tblStatus WHERE StatusType = 'BrokerageDeal' ORDER BY StatusOrder"
    Friend Const FinancingStatuses As String = "SELECT StatusUC as Value, StatusDescription as Display FROM tblStatus WHERE StatusType = 'FinancingDeal' ORDER BY StatusOrder"
    Friend Const LeasingStatuses As String = "SELECT StatusUC as Value, StatusDescription as Display FROM tblStatus WHERE StatusType = 'LeasingDeal' ORDER BY StatusOrder"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Shared Sub OpenForm()
        Dim f As New frmAutoStatus
        f.InitializeControls()
        ' After InitializeControls, because filling the combos raises the change events that turn
        ' Save on.
        f.cmdSave.Enabled = False
        TalneVioApp.MainForm.DisplayDialogForm(f)
    End Sub

    Private Sub InitializeControls()
        Dim SRBLAdmin As New SRBusinessLogic.SRBLAdmin
        Admin = SRBLAdmin.GetAdminSettings

        With Admin.DealStatusAndApprovalSettings
            FillStatusCombo(cmbBrokerageBidReceived, BrokerageStatuses, .BrokerageAutoStatusBidReceived)
            FillStatusCombo(cmbBrokerageBidSelected, BrokerageStatuses, .BrokerageAutoStatusBidSelected)
            FillStatusCombo(cmbBrokerageBidIncome, BrokerageStatuses, .BrokerageAutoStatusBidIncome)
            FillStatusCombo(cmbFinancingQuoteReceived, FinancingStatuses, .FinancingAutoStatusQuoteReceived)
            FillStatusCombo(cmbFinancingQuoteSelected, FinancingStatuses, .FinancingAutoStatusQuoteSelected)
            FillStatusCombo(cmbFinancingQuoteIncome, FinancingStatuses, .FinancingAutoStatusQuoteIncome)
            FillStatusCombo(cmbLeasingOfferReceived, LeasingStatuses, .LeasingAutoStatusOfferReceived)
            FillStatusCombo(cmbLeasingOfferSelected, LeasingStatuses, .LeasingAutoStatusOfferSelected)
        End With
    End Sub

    ''' <summary>
    ''' The statuses of one deal kind, with a blank first entry, and the stored one selected.
    ''' </summary>
    Private Sub FillStatusCombo(ByVal combo As SRCustomControls.SRUIComboBox, ByVal sql As String, ByVal selected As String)
        [Global].Functions.ComboBox.FillComboboxWithSql(combo, sql, False, True)
        ' Appending "" turns a Nothing setting into "", so a null or empty stored status leaves
        ' the combo on its blank entry instead of looking up a value.
        If selected & "" <> "" Then [Global].Functions.ComboBox.SetComboSelectionValue(combo, selected)
    End Sub

    Private Sub Activate_Save(ByVal sender As Object, ByVal e As EventArgs) _
    Handles cmbBrokerageBidReceived.SelectedIndexChanged, cmbBrokerageBidSelected.SelectedIndexChanged, _
    cmbBrokerageBidIncome.SelectedIndexChanged, cmbFinancingQuoteReceived.SelectedIndexChanged, _
    cmbFinancingQuoteSelected.SelectedIndexChanged, cmbFinancingQuoteIncome.SelectedIndexChanged, _
    cmbLeasingOfferReceived.SelectedIndexChanged, cmbLeasingOfferSelected.SelectedIndexChanged
        ' Save's Enabled flag doubles as the dirty flag checked by cmdClose_Click and
        ' frmAutoStatus_Closing.
        cmdSave.Enabled = True
    End Sub

    Private Function SaveSettings() As Boolean
        Dim SRBLAdmin As New SRBusinessLogic.SRBLAdmin

        With Admin.DealStatusAndApprovalSettings
            .BrokerageAutoStatusBidReceived = [Global].Functions.ComboBox.GetComboSelectionValue(cmbBrokerageBidReceived)
            .BrokerageAutoStatusBidSelected = [Global].Functions.ComboBox.GetComboSelectionValue(cmbBrokerageBidSelected)
            .BrokerageAutoStatusBidIncome = [Global].Functions.ComboBox.GetComboSelectionValue(cmbBrokerageBidIncome)
            .FinancingAutoStatusQuoteReceived = [Global].Functions.ComboBox.GetComboSelectionValue(cmbFinancingQuoteReceived)
            .FinancingAutoStatusQuoteSelected = [Global].Functions.ComboBox.GetComboSelectionValue(cmbFinancingQuoteSelected)
            .FinancingAutoStatusQuoteIncome = [Global].Functions.ComboBox.GetComboSelectionValue(cmbFinancingQuoteIncome)
            .LeasingAutoStatusOfferReceived = [Global].Functions.ComboBox.GetComboSelectionValue(cmbLeasingOfferReceived)
            .LeasingAutoStatusOfferSelected = [Global].Functions.ComboBox.GetComboSelectionValue(cmbLeasingOfferSelected)
        End With

        ' The result is kept but the global settings are reloaded either way, so they match what
        ' the store holds even when the update fails.
        Dim success As Boolean = SRBLAdmin.UpdateAdminSettings(Admin)

        Global.ZallaLix.Global.PublicVariables.AdminSettings = SRBLAdmin.GetAdminSettings
        Return success
    End Function

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        ' On a failed save the form stays open with Save still on, so the edits are kept.
        If SaveSettings() Then
            Me.cmdSave.Enabled = False
            ' Save is turned off first so the Closing handler raised by Me.Close does not ask
            ' about saving a second time.
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        If Me.cmdSave.Enabled Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    ' A failed save returns without closing, as Cancel does.
                    If Not SaveSettings() Then Exit Sub
                Case DialogResult.No
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' Closing on No leaves Admin edited only in memory; the stored settings are unchanged.
        Me.cmdSave.Enabled = False
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Covers closes that bypass cmdClose, such as the title bar; setting e.Cancel keeps the form
    ''' open after Cancel or a failed save.
    ''' </summary>
    Private Sub frmAutoStatus_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Me.cmdSave.Enabled Then
            Select Case TalneVio.Global.MsgBoxes.WouldYouLikeToSave()
                Case DialogResult.Yes
                    If Not SaveSettings() Then e.Cancel = True
                Case DialogResult.No
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub frmAutoStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TalneVio.Global.Functions.Display.CenterForm(Me)
    End Sub

End Class
