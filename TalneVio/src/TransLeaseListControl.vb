' Lists the leasing offers of one deal in a Janus GridEX and lets the host select or unselect an
' offer. FillControl queries the deal's non-deleted offers, hides tenant names the user may not
' view, and highlights the selected row through the Hidden1 column. SelectOffer reads that same
' flag from the grid rows to find an offer that is already selected, so FillControl must run
' first. SelectOffer and UnSelectOffer store their changes through one shared offer object and
' raise events so the host can react.
Imports SRBusinessLogic

Public Class TransLeaseListControl

#Region " Events "

    ''' <summary>
    ''' Raised on any click in the offers grid, passing this control as the sender.
    ''' </summary>
    Public Event TransLeaseListControl_Changed(ByVal sender As Object)
    Private Sub gexoffers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexOffers.Click
        RaiseEvent TransLeaseListControl_Changed(Me)
    End Sub

    ''' <summary>
    ''' Raised after SelectOffer stores a selection, while Unselected follows UnSelectOffer,
    ''' including the unselect SelectOffer performs when the user agrees to replace an existing
    ''' selection.
    ''' </summary>
    Public Event TransLeaseListOffer_Selected(ByVal sender As Object)
    Public Event TransLeaseListOffer_Unselected(ByVal sender As Object)



#End Region

    ''' <summary>
    ''' where must hold the deal key text, since it is appended directly after the foreign key
    ''' comparison. isResidential chooses between monthly rent and annual rent per square foot for
    ''' the third column.
    ''' </summary>
    Public Sub FillControl(ByVal UserIsSalesperson As Boolean, Optional ByVal where As String = "", Optional ByVal isResidential As Boolean = False)
        Dim tblTemp As New DataTable
        Dim sql As String
        Dim selectedFormat As Janus.Windows.GridEX.GridEXFormatCondition
        Dim selectValue As String

        If isResidential Then
            selectValue = " DealLeasingOfferPriceMonthly as [Monthly Rent], "
        Else
            selectValue = " DealLeasingOfferAnnualPSF as [Annual Rent Sq/Ft], "
        End If
        sql = " SELECT DealLeasingOfferUC As HiddenUC, " & _
              " ABookFileAs AS Tenant, " & selectValue & _
              " DealLeasingOfferSelected As Hidden1, " & _
              " DealLeasingOfferOnBehalfOfUC_FK AS [HiddenTenant] " & _
              " From tblDealLeasingOffer LEFT JOIN tblAddressBook on DealLeasingOfferOnBehalfOfUC_FK = tblAddressBook.AbookUniqueCode " & _
              " WHERE ISNULL(DealLeasingOfferDeleted, 0) = 0 " & _
              " AND DealLeasingOfferDealLeasingUC_FK = " & where

        tblTemp = [Global].Functions.GridEx.FillGridExWithSql(gexOffers, sql, True, True, True, False, True, False, False, False, False)

        ' Tenant names are replaced by a placeholder when the contact check fails, and rows with
        ' no tenant key are left unchanged. Val turns a non-numeric key into 0.
        If tblTemp.Rows.Count > 0 Then
            Dim i As Integer
            Dim objAddressBook As New SRBLAddressBook
            For i = 0 To tblTemp.Rows.Count - 1
                If Not IsDBNull(tblTemp.Rows(i).Item("HiddenTenant")) AndAlso Not objAddressBook.CanUserViewContact(Global.FenriLio.PublicVariables.IdsForAllContactsLists, _
                                                                                    CInt(Val(tblTemp.Rows(i).Item("HiddenTenant") & _
                                                                                    "")), UserIsSalesperson) Then
                    tblTemp.Rows(i).Item("Tenant") = "<<Restricted Contact>>"
                End If
            Next
        End If
        ' Rows whose Hidden1 flag equals True are drawn in bold slate blue, marking the selected
        ' offer.
        selectedFormat = New Janus.Windows.GridEX.GridEXFormatCondition(gexOffers.RootTable.Columns("Hidden1"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
        selectedFormat.FormatStyle.ForeColor = Color.SlateBlue
        selectedFormat.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        gexOffers.RootTable.FormatConditions.Add(selectedFormat)
    End Sub
    ''' <summary>
    ''' Shared by SelectOffer and UnSelectOffer to store selection changes.
    ''' </summary>
    Private objDealLeasingOffer As New SRBLDealLeasingOffer

    Public Function SelectOffer(ByVal offeruc As Long) As Boolean
        Dim DealLeasingOfferSelected As Boolean = False
        Dim i As Integer
        Dim selectedDLOuc As Integer
        ' Scans the grid for the first row flagged as selected and treats a null flag as
        ' unselected. Cells(0) is read as the offer key, which relies on HiddenUC being the first
        ' column of FillControl's query.
        If gexOffers.RowCount = 0 Then
        Else
            For i = 0 To gexOffers.RowCount - 1
                If IsDBNull(gexOffers.GetRows()(i).Cells("Hidden1").Value) Then
                    DealLeasingOfferSelected = False
                Else
                    DealLeasingOfferSelected = CBool(gexOffers.GetRow(i).Cells("Hidden1").Value)
                End If
                If DealLeasingOfferSelected Then
                    selectedDLOuc = CInt(gexOffers.GetRow(i).Cells(0).Value)
                    Exit For
                End If
            Next
        End If
        ' For example, if another offer is flagged and the user answers Yes, that offer is
        ' unselected first, then offeruc is selected and True is returned. Answering No leaves the
        ' function returning its default False with nothing stored.
        If DealLeasingOfferSelected Then

            Dim objDeal As New SRBLDeal
            Dim rtn As MsgBoxResult = [Global].MsgBoxes.StandardQuestion("You cannot have two selected offers. " & _
                                    "Would you like to unselect the other offer now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TalneVio")
            If rtn = MsgBoxResult.Yes Then
                UnSelectOffer(selectedDLOuc)
            ElseIf rtn = MsgBoxResult.No Then
                Exit Function
            End If
        End If
        objDealLeasingOffer.SelectDealLeasingOffer(offeruc)
        RaiseEvent TransLeaseListOffer_Selected(Me)
        Return True
    End Function

    ''' <summary>
    ''' Stores the unselect for offeruc and notifies the host, and the grid is not refreshed here.
    ''' </summary>
    Public Sub UnSelectOffer(ByVal offeruc As Long)
        objDealLeasingOffer.UnSelectDealLeasingOffer(offeruc)
        RaiseEvent TransLeaseListOffer_Unselected(Me)
    End Sub
End Class
