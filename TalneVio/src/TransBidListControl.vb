' Lists the non-deleted bids of one deal brokerage record in a grid and lets the host mark one bid
' as selected. FillControl loads each bid's key, selected flag, amount and date, keeps the key and
' flag in hidden columns, and shows selected rows in bold. SelectBid reads those loaded rows to
' find a bid that is already selected, so FillControl must run first. The selection itself is
' stored through the business-logic bid object, and events tell the host about each change.
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Data.OleDb

Public Class TransBidListControl
    Private objDealBrokerageBid As New SRBusinessLogic.SRBLDealBrokerageBid
    Public Event TransBidListControl_Unselected(ByVal sender As Object)
    Public Event TransBidListControl_Selected(ByVal sender As Object)
    Public Event TransBidListControl_Changed(ByVal sender As Object)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub FillControl(ByVal UserIsSalesperson As Boolean, ByVal where As String)
        Dim dealBrokerageUC As Long
        ' If the text is not a number, TryParse leaves the key at 0, so "abc" queries bids for key
        ' 0 instead of failing.
        Long.TryParse(where, dealBrokerageUC)
        Dim strSQL As String = "SELECT DealBrokerageBidUC AS Hidden_DealBrokerageBidUC, " & _
            " DealBrokerageBidSelect AS [Hidden_Select], " & _
            " DealBrokerageBidPrice AS [Amount Bid], " & _
            " DealBrokerageBidDate AS [Date Bid] " & _
            " FROM tblDealBrokerageBid " & _
            " WHERE ISNULL(DealBrokerageBidDeleted, 0) = 0 " & _
            " AND DealBrokerageBidDealBrokerageUC_FK = " & dealBrokerageUC.ToString()
        Global.TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexBids, strSQL, True, True, True, False, True, False, False, False, False)
        ' Rows whose hidden Selected flag equals True get slate blue, bold text.
        Dim fcSelected As New Janus.Windows.GridEX.GridEXFormatCondition(Me.gexBids.RootTable.Columns("Hidden_Select"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
        fcSelected.FormatStyle.ForeColor = Color.SlateBlue
        fcSelected.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        Me.gexBids.RootTable.FormatConditions.Add(fcSelected)
    End Sub
    Private Sub gexBids_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexBids.Click
        RaiseEvent TransBidListControl_Changed(Me)
    End Sub
    Public Function SelectBid(ByVal biduc As Long) As Boolean
        Dim ComponentBidAlreadySelectedBidUC As Integer
        Dim ComponentBidAlreadySelected As Boolean = False
        If Me.gexBids.RowCount <> 0 Then
            For intLoop As Integer = 0 To Me.gexBids.RowCount - 1
                ' By the order of the SELECT, cell 1 is the hidden Selected flag and cell 0 is the
                ' bid key. A null flag counts as not selected, and the scan stops at the first
                ' selected row.
                If IsDBNull(Me.gexBids.GetRows()(intLoop).Cells(1).Value) Then
                    ComponentBidAlreadySelected = False
                Else
                    ComponentBidAlreadySelected = CBool(Me.gexBids.GetRow(intLoop).Cells(1).Value)
                End If
                If ComponentBidAlreadySelected Then
                    ComponentBidAlreadySelectedBidUC = CInt(Me.gexBids.GetRow(intLoop).Cells(0).Value)
                    Exit For
                End If
            Next
        End If
        ' The scan does not skip biduc, so choosing the bid that is already selected still
        ' prompts.
        If ComponentBidAlreadySelected Then
            Dim bllDeal As New SRBusinessLogic.SRBLDeal
            Dim res As MsgBoxResult = Global.TalneVio.Global.MsgBoxes.StandardQuestion("You cannot have two selected bids. Would you like to unselect the other bid now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "TalneVio")
            If res = MsgBoxResult.Yes Then
                UnSelectBid(ComponentBidAlreadySelectedBidUC)
            ElseIf res = MsgBoxResult.No Then
                ' Answering No leaves both bids unchanged and returns the default False.
                Exit Function
            End If
        End If
        ' On Yes, the Unselected event fires before Selected.
        objDealBrokerageBid.SelectDealBrokerageBid(biduc)
        RaiseEvent TransBidListControl_Selected(Me)
        Return True
    End Function
    Public Sub UnSelectBid(ByVal biduc As Long)
        objDealBrokerageBid.UnSelectDealBrokerageBid(biduc)
        RaiseEvent TransBidListControl_Unselected(Me)
    End Sub


End Class
