''' <summary>
''' Loads the financing quotes of one financing record into the quotes grid, hides the names of
''' contacts the user may not view, and shows the selected quote in bold slate blue. SelectQuote
''' allows only one selected quote at a time: it asks the user before unselecting another and raises
''' events so the host can react. SelectQuote reads grid cells by position (0 is HiddenUC, 3 is
''' Hidden1), so it depends on the column order of the query in FillControl and on FillControl
''' having run first.
''' </summary>
Public Class TransFinanceListControl


    Dim dtQuotes As New DataTable
    Dim objDealFinancingQuote As New SRBusinessLogic.SRBLDealFinancingQuote
    Public Event TransactionList_Selected(ByVal sender As Object)
    Public Event TransactionList_Unselected(ByVal sender As Object)
    Public Event TransactionListControl_Changed(ByVal sender As Object)

    Public Sub FillControl(ByVal UserIsSalesperson As Boolean, ByVal IamA As String, Optional ByVal where As String = "")

        ' A where value that is empty or not a number leaves 0, so the query then matches quotes
        ' whose financing key is 0; " 42 " gives 42.
        Dim financingUC As Long = 0
        If where IsNot Nothing Then
            Long.TryParse(where.Trim(), financingUC)
        End If

        ' The join takes the bank reference, else the banker, else the broker, with nulls treated
        ' as empty. For example, a null bank, an empty banker and broker '17' join on '17'.
        Dim sql As String = " " & _
        "SELECT DealFinancingQuoteUC As HiddenUC, " & _
        " ABookFileAs AS Lender, " & _
        " DealFinancingQuoteReceivedQuote As [Loan Amount], " & _
        " DealFinancingQuoteSelected As Hidden1, " & _
        " DealFinancingQuoteBankUC_FK As HiddenBankUC, " & _
        " tblAddressBook.ABookUniqueCode As HiddenLenderUC " & _
        " From TblDealFinancingQuote " & _
        "Left Join tblAddressBook on   tblAddressBook.ABookUniqueCode=CASE WHEN Coalesce( dealfinancingquotebankuc_fk, '')= '' THEN CASE WHEN Coalesce( dealfinancingquotebankeruc_fk, '') =''THEN Coalesce(dealfinancingquotebrokeruc_fk,'') ELSE Coalesce( dealfinancingquotebankeruc_fk, '') End ELSE Coalesce( dealfinancingquotebankuc_fk, '') END " & _
        " WHERE ISNULL(DealFinancingQuoteDeleted, 0) = 0 " & _
        " AND DealFinancingQuoteDealFinancingUC_FK = " & financingUC.ToString(System.Globalization.CultureInfo.InvariantCulture)


        ' The returned table is kept in dtQuotes, and the masking loop below edits its Lender
        ' values.
        dtQuotes = TalneVio.Global.Functions.GridEx.FillGridExWithSql(gexQuotes, sql, True, True, True, False, True, False, False, False, False)

        ' Val gives 0 for text that is not a number, so any role other than 8 keeps the Lender
        ' caption.
        If Val(IamA) = 8 Then
            gexQuotes.RootTable.Columns("Lender").Caption = "Borrower"
        Else
            gexQuotes.RootTable.Columns("Lender").Caption = "Lender"
        End If


        ''Need to work out whether the user is allowed to view the 'lender' contact
        If dtQuotes.Rows.Count > 0 Then
            Dim ObjBusinessContact As New SRBusinessLogic.SRBLAddressBook
            For x As Integer = 0 To dtQuotes.Rows.Count - 1
                ' Rows with no joined contact keep whatever name the query returned.
                If IsDBNull(dtQuotes.Rows(x).Item("HiddenLenderUC")) = False Then
                    ' HiddenLenderUC is the contact the name comes from, whether the bank, banker or
                    ' broker reference.
                    If ObjBusinessContact.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, Val(dtQuotes.Rows(x).Item("HiddenLenderUC") & ""), UserIsSalesperson) = False Then
                        dtQuotes.Rows(x).Item("Lender") = "<<Restricted Contact>>"
                    End If
                End If
            Next
        End If
        ' Rows whose Hidden1 flag is True are drawn bold in slate blue; this is the selected
        ' quote.
        Dim fc As New Janus.Windows.GridEX.GridEXFormatCondition(gexQuotes.RootTable.Columns("Hidden1"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
        fc.FormatStyle.ForeColor = Color.SlateBlue
        fc.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        gexQuotes.RootTable.FormatConditions.Add(fc)

    End Sub

    Private Sub gexQuotes_FormattingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
    End Sub

    Private Sub gexQuotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexQuotes.Click
        RaiseEvent TransactionListControl_Changed(Me)
    End Sub
    Public Function SelectQuote(ByVal quoteuc As Long) As Boolean
        Dim AnotherQuoteIsSelected As Boolean = False
        Dim selectedquoteuc As Integer
        ' The loop finds the first other row that is already selected and stores its key for
        ' UnSelectQuote.
        For x As Integer = 0 To gexQuotes.RowCount - 1
            If IsDBNull(gexQuotes.GetRows(x).Cells(3).Value) = True Then
                AnotherQuoteIsSelected = False
            Else
                AnotherQuoteIsSelected = gexQuotes.GetRow(x).Cells(3).Value
            End If

            ' The first selected row other than quoteuc itself wins.
            If AnotherQuoteIsSelected = True AndAlso CLng(gexQuotes.GetRow(x).Cells(0).Value) = quoteuc Then
                AnotherQuoteIsSelected = False
            End If
            If AnotherQuoteIsSelected = True Then
                selectedquoteuc = gexQuotes.GetRow(x).Cells(0).Value
                Exit For
            End If
        Next
        ' Answering No leaves the function with its default result, False, so nothing is selected.
        If AnotherQuoteIsSelected = True Then
            Dim objdeal As New SRBusinessLogic.SRBLDeal
            Dim ibutton As MsgBoxResult = TalneVio.Global.MsgBoxes.StandardQuestion("You cannot have two selected quotes. Would you like to unselect the other quote now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "TalneVio")
            If ibutton = MsgBoxResult.Yes Then
                UnSelectQuote(selectedquoteuc)
            ElseIf ibutton = MsgBoxResult.No Then
                Exit Function
            End If
        End If

        ' The selection is stored first, and the event is raised after it.
        objDealFinancingQuote.SelectDealFinancingQuote(quoteuc)
        RaiseEvent TransactionList_Selected(Me)
        Return True
    End Function
    ''' <summary>
    ''' Stores the unselection and raises TransactionList_Unselected; SelectQuote also calls it to
    ''' clear another quote before it selects the new one.
    ''' </summary>
    Public Sub UnSelectQuote(ByVal quoteuc As Long)
        objDealFinancingQuote.UnSelectDealFinancingQuote(quoteuc)
        RaiseEvent TransactionList_Unselected(Me)
    End Sub
End Class
