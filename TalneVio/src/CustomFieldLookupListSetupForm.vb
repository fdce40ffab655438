' Edits one named lookup list and its ordered items, stored in
' tblCustomAttributeFieldLookupListData. Callers enter through OpenFormNew or OpenFormEdit. Each
' loads or saves the list header, puts its UC in lblLookupListUC, fills the grid with
' RefreshLookupList and then shows the form modally. The label's text is the state that every item
' query shares, so it must be set before the grid is filled or edited. Each add, edit, delete and
' move is written straight to the database with SQL, and the grid is then updated in place,
' refetched or refilled.
Imports TalneVio.[Global]

Public Class CustomFieldLookupListSetupForm


#Region " Public Shared Functions "
    ''' <summary>
    ''' If no name is passed, the user is prompted for one. A name that is blank after trimming
    ''' skips everything and returns Nothing without opening the form. Otherwise the header is saved
    ''' before the dialog opens, and its UC is read back from the same object for the label. Once
    ''' the dialog closes, that UC is returned.
    ''' </summary>
    Public Shared Function OpenFormNew(Optional ByVal fieldname As String = "") As String
        Dim lookuplist As New ZallaLix.clsCustomAttributeFieldLookupList
        If fieldname = "" Then fieldname = Trim(InputBox("Please enter a name for the new lookup list:" & vbNewLine & "(Can not be blank)", "Enter Name"))
        If fieldname <> "" Then
            'Attempt to generate a unique name
            fieldname = GetUniqueLookupName(fieldname)
            lookuplist.CustomAttributeFieldLookupListName = fieldname

            Dim SetupForm As New CustomFieldLookupListSetupForm
            SetupForm.SaveCustomAttributeFieldLookupList(lookuplist)
            SetupForm.lblLookupListUC.Text = lookuplist.CustomAttributeFieldLookupListUC
            SetupForm.txtListName.Text = fieldname
            SetupForm.RefreshLookupList()
            SetupForm.ShowDialog()
            OpenFormNew = lookuplist.CustomAttributeFieldLookupListUC
            lookuplist = Nothing
        End If
    End Function

    ''' <summary>
    ''' The aliases Hidden_UC and Hidden_Order are the column keys that ConfirmOrder, the move
    ''' buttons and the grid events read and write. Renaming them here breaks all of those.
    ''' </summary>
    Private Sub RefreshLookupList()
        Dim sSQL As String
        sSQL = "SELECT CustomAttributeFieldLookupListDataUC AS Hidden_UC, CustomAttributeFieldLookupListDataOrder AS Hidden_Order, " & _
            " CustomAttributeFieldLookupListDataName AS [List Items] "
        sSQL = sSQL & " FROM tblCustomAttributeFieldLookupListData WHERE CustomAttributeFieldLookupListUC_FK=" & lblLookupListUC.Text & _
            " ORDER BY CustomAttributeFieldLookupListDataOrder"
        Functions.GridEx.FillGridExWithSql(gexListItems, sSQL, True, True, True, False, True, False, False, False, True)
        gexListItems.SelectedItems.Clear()
        gexListItems.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        gexListItems.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        ' Renumbering runs after every fill, so a gap left by a delete is closed the next time the
        ' list is refreshed.
        ConfirmOrder()
    End Sub

    ''' <summary>
    ''' Walks the rows in displayed order and rewrites any order value that isn't its position plus
    ''' one. For example, stored orders 1, 3, 4 become 1, 2, 3. An empty order cell reads as 0
    ''' through Val, so it is rewritten too.
    ''' </summary>
    Private Sub ConfirmOrder()
        'Check to see that the ordering is working properly
        If gexListItems.RowCount > 0 Then
            Dim i As Integer
            Dim sUC As String
            Dim sSQL As String
            For i = 0 To gexListItems.RowCount - 1
                If Val(gexListItems.GetRow(i).Cells("Hidden_Order").Text) <> i + 1 Then
                    sUC = gexListItems.GetRow(i).Cells("Hidden_UC").Text
                    sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataOrder=" & CStr(i + 1) & " WHERE CustomAttributeFieldLookupListDataUC=" & sUC
                    Functions.Data.ExecuteSql(sSQL)
                    ' The grid cell is updated along with the database, so both agree without a
                    ' refetch.
                    gexListItems.GetRow(i).Cells("Hidden_Order").Text = CStr(i + 1)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the business logic call returns. A failure there surfaces as an exception
    ''' to the caller, not as False.
    ''' </summary>
    Private Function SaveCustomAttributeFieldLookupList(ByVal lookuplist As ZallaLix.clsCustomAttributeFieldLookupList) As Boolean
        Dim blCustomAttributeFieldLookupList As New SRBusinessLogic.SRBLCustomAttributeFieldLookupList

        Call blCustomAttributeFieldLookupList.SaveCustomAttributeFieldLookupList(lookuplist)
        blCustomAttributeFieldLookupList = Nothing
        SaveCustomAttributeFieldLookupList = True
    End Function

    ''' <summary>
    ''' Unlike OpenFormNew, nothing is returned, and the list must already exist under the given UC.
    ''' </summary>
    Public Shared Sub OpenFormEdit(ByVal lookuplistuc As Long)
        Dim SetupForm As New CustomFieldLookupListSetupForm
        SetupForm.LoadCustomAttributeFieldLookupList(lookuplistuc)
        SetupForm.RefreshLookupList()
        SetupForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the name box and the UC label from the stored header. The label must be set before
    ''' RefreshLookupList runs, because its query filters on it.
    ''' </summary>
    Private Function LoadCustomAttributeFieldLookupList(ByVal lookuplistuc As Long) As Boolean
        Dim blCustomAttributeFieldLookupList As New SRBusinessLogic.SRBLCustomAttributeFieldLookupList
        Dim lookuplist As ZallaLix.clsCustomAttributeFieldLookupList

        lookuplist = blCustomAttributeFieldLookupList.GetCustomAttributeFieldLookupList(lookuplistuc)
        txtListName.Text = lookuplist.CustomAttributeFieldLookupListName
        lblLookupListUC.Text = lookuplist.CustomAttributeFieldLookupListUC
        blCustomAttributeFieldLookupList = Nothing
        lookuplist = Nothing

        LoadCustomAttributeFieldLookupList = True
    End Function

    ''' <summary>
    ''' i starts as Nothing, so Val gives 0 and the first try is the bare name. Later tries append
    ''' "-1", "-2" and so on until no stored list has that name. Because a list's own row matches
    ''' too, renaming a list to its current name yields a suffixed name.
    ''' </summary>
    Private Shared Function GetUniqueLookupName(ByVal fieldname As String) As String
        Dim sSQL As String
        Dim newname As String
        Dim dt As DataTable
        Dim i As String
        Do
            newname = fieldname & IIf(Val(i) = 0, "", "-" & i)
            sSQL = "SELECT * FROM tblCustomAttributeFieldLookupLists WHERE CustomAttributeFieldLookupListName='" & Functions.SQLFormat.Apostrophe(newname) & "'"
            dt = Functions.Data.GetDataTable(sSQL, False)
            i = CStr(Val(i) + 1)
        Loop Until dt.Rows.Count = 0
        Return newname
    End Function

#End Region

#Region " Control Events "

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Disposing closes the modal dialog, which returns control to OpenFormNew or OpenFormEdit.
        Me.Dispose()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim ans As MsgBoxResult
        Dim indexUC As Long
        Dim sSQL As String = Functions.GridEx.GetSelectedCellValue(gexListItems, "Hidden_UC", False, True)
        ' Val turns an empty or missing UC into 0, which means there is no saved record to delete,
        ' so nothing happens.
        indexUC = Val(sSQL)
        If indexUC = 0 Then Exit Sub
        ans = MsgBoxes.Delete()
        If ans <> MsgBoxResult.Yes Then Exit Sub
        sSQL = "DELETE FROM tblCustomAttributeFieldLookupListData WHERE CustomAttributeFieldLookupListDataUC=" & indexUC
        Functions.Data.ExecuteSql(sSQL)
        ' The row is removed from the grid's data as well as from the database, so the grid
        ' matches without a full refill. The remaining orders keep their gap until the next
        ' refresh.
        Functions.GridEx.GetSelectedRow(gexListItems, False).DataRow.delete()
        gexListItems.Refetch()
    End Sub

    Private Sub cmdRenameLookupList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRenameLookupList.Click
        Dim newname As String = Trim(InputBox("Please enter a name for the new lookup list:" & vbNewLine & "(Can not be blank)", "Enter Name", txtListName.Text))
        If newname = "" Then Exit Sub
        ' The new object carries only the existing UC and the new name, and it is saved through
        ' the same business logic used for creation.
        Dim lookuplist As New ZallaLix.clsCustomAttributeFieldLookupList
        lookuplist.CustomAttributeFieldLookupListUC = lblLookupListUC.Text
        'Attempt to generate a unique name
        lookuplist.CustomAttributeFieldLookupListName = GetUniqueLookupName(newname)
        If SaveCustomAttributeFieldLookupList(lookuplist) Then
            txtListName.Text = lookuplist.CustomAttributeFieldLookupListName
        End If
    End Sub

    Private Sub gexListItems_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gexListItems.SelectionChanged
        ' Returns early when the grid is empty or not yet built, because row type and position
        ' can't be read then.
        If gexListItems.RowCount = 0 Or gexListItems.RootTable.Columns.Count = 0 Then Exit Sub
        If Functions.GridEx.GetSelectedRowType(gexListItems) = Janus.Windows.GridEX.RowType.Record Then
            cmdRemove.Visible = True
            ' The first row can't move up and the last can't move down. Any row that isn't a
            ' record, such as the new-item row, hides Remove and disables both moves.
            cmdMoveUp.Enabled = IIf((gexListItems.Row = 0), False, True)
            cmdMoveDown.Enabled = IIf((gexListItems.Row = gexListItems.RowCount - 1), False, True)
        Else
            cmdRemove.Visible = False
            cmdMoveUp.Enabled = False
            cmdMoveDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Swaps order values with the row above. For example, with the selected item at index 2 (order
    ''' 3), the item at index 1 gets order 3 and the selected item gets order 2. The list is then
    ''' refilled from the database.
    ''' </summary>
    Private Sub cmdMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveUp.Click
        Dim row1num As String
        Dim row2num As String
        Dim row1UC As String
        Dim row2UC As String
        Dim newindexUC As Long
        Dim sSQL As String

        row2UC = Functions.GridEx.GetSelectedCellValue(gexListItems, "Hidden_UC", True, True)
        row1num = gexListItems.Row
        row1UC = gexListItems.GetRow(gexListItems.Row - 1).Cells("Hidden_UC").Text
        row2num = gexListItems.Row - 1
        row1num = row1num + 1
        row2num = row2num + 1
        sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataOrder=" & row1num & " WHERE CustomAttributeFieldLookupListDataUC=" & row1UC
        Functions.Data.ExecuteSql(sSQL)
        sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataOrder=" & row2num & " WHERE CustomAttributeFieldLookupListDataUC=" & row2UC
        Functions.Data.ExecuteSql(sSQL)
        RefreshLookupList()
        ' The refill resets the selection, so the moved item is found again by its UC and
        ' reselected. That keeps repeated clicks moving the same item.
        newindexUC = Functions.GridEx.FindInGridexGetIndex(gexListItems, "Hidden_UC", row2UC, -1, False)
        If newindexUC <> -1 Then gexListItems.Row = newindexUC
    End Sub

    ''' <summary>
    ''' Mirrors cmdMoveUp with the row below. With the selection at index 2, the item at index 3
    ''' gets order 3 and the selected item gets order 4.
    ''' </summary>
    Private Sub cmdMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveDown.Click
        Dim row1num As String
        Dim row2num As String
        Dim row1UC As String
        Dim row2UC As String
        Dim newindexUC As Long
        Dim sSQL As String

        row2UC = Functions.GridEx.GetSelectedCellValue(gexListItems, "Hidden_UC", True, True)
        row1num = gexListItems.Row
        row1UC = gexListItems.GetRow(gexListItems.Row + 1).Cells("Hidden_UC").Text
        row2num = gexListItems.Row + 1
        row1num = row1num + 1
        row2num = row2num + 1
        sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataOrder=" & row1num & " WHERE CustomAttributeFieldLookupListDataUC=" & row1UC
        Functions.Data.ExecuteSql(sSQL)
        sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataOrder=" & row2num & " WHERE CustomAttributeFieldLookupListDataUC=" & row2UC
        Functions.Data.ExecuteSql(sSQL)
        RefreshLookupList()
        newindexUC = Functions.GridEx.FindInGridexGetIndex(gexListItems, "Hidden_UC", row2UC, -1, False)
        If newindexUC <> -1 Then gexListItems.Row = newindexUC
    End Sub

    ''' <summary>
    ''' Runs before the grid commits a new row. The typed text is checked against the grid first,
    ''' and a duplicate clears the cell, puts focus back on the List Items column and cancels the
    ''' add.
    ''' </summary>
    Private Sub gexListItems_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gexListItems.AddingRecord
        Dim sListItemValue As String = Functions.GridEx.GetSelectedCellValue(gexListItems, "List Items", True, True)
        Dim sListItemUC As Long
        Dim NextListItemOrder As Long
        Dim sSQL As String

        If Functions.GridEx.FindInGridex(gexListItems, "List Items", sListItemValue, Functions.GridEx.GetSelectedCellRowNum(gexListItems), False, False) = True Then
            MsgBoxes.DuplicateInfo("The list item '" & sListItemValue & "' already exists in the table.  Please correct.")
            Functions.GridEx.SetSelectedCellValue(gexListItems, "List Items", "", True, False)
            gexListItems.Col = gexListItems.RootTable.Columns("List Items").Index
            e.Cancel = True

        Else
            ' The UC comes from the whole table, while the order is limited to this list's items
            ' by the FK filter, so the new item goes to the end of this list.
            sListItemUC = Functions.Data.GetNextUniqueCode("tblCustomAttributeFieldLookupListData", "CustomAttributeFieldLookupListDataUC", "")
            NextListItemOrder = Functions.Data.GetNextUniqueCode("tblCustomAttributeFieldLookupListData", "CustomAttributeFieldLookupListDataOrder", "CustomAttributeFieldLookupListUC_FK=" & lblLookupListUC.Text)
            sSQL = "INSERT INTO tblCustomAttributeFieldLookupListData(CustomAttributeFieldLookupListDataUC,CustomAttributeFieldLookupListUC_FK,CustomAttributeFieldLookupListDataName,CustomAttributeFieldLookupListDataOrder) " & _
                    "VALUES(" & CStr(sListItemUC) & "," & lblLookupListUC.Text & ",'" & Functions.SQLFormat.Apostrophe(sListItemValue) & "'," & CStr(NextListItemOrder) & ")"
            Functions.Data.ExecuteSql(sSQL)
            ' The generated UC and order are copied into the new row's hidden cells, so later
            ' edits, removals and moves on that row find the inserted record.
            Functions.GridEx.SetSelectedCellValue(gexListItems, "Hidden_UC", CStr(sListItemUC), True, False)
            Functions.GridEx.SetSelectedCellValue(gexListItems, "Hidden_Order", CStr(NextListItemOrder), True, False)

        End If

    End Sub

    ''' <summary>
    ''' e.Value &amp; "" turns Nothing into "" before comparing. An unchanged value writes nothing,
    ''' and a blank or duplicate value restores the old text and cancels.
    ''' </summary>
    Private Sub gexListItems_UpdatingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.UpdatingCellEventArgs) Handles gexListItems.UpdatingCell
        If e.Value & "" = e.InitialValue & "" Then
            e.Value = e.InitialValue
        ElseIf e.Value & "" = "" Then
            MsgBoxes.MissingInfo("a value")
            e.Value = e.InitialValue
            e.Cancel = True
        Else
            Dim sSQL As String
            If Functions.GridEx.FindInGridex(gexListItems, e.Column.Key, e.Value & "", Functions.GridEx.GetSelectedCellRowNum(gexListItems), False, False) = True Then
                MsgBoxes.DuplicateInfo("The list item '" & e.Value & "' already exists in the table.  Please correct.")
                e.Value = e.InitialValue
                e.Cancel = True
            Else
                ' Only existing records are updated here, because the new-item row is inserted by
                ' gexListItems_AddingRecord instead.
                If Functions.GridEx.GetSelectedRowType(gexListItems) = Janus.Windows.GridEX.RowType.Record Then
                    sSQL = "UPDATE tblCustomAttributeFieldLookupListData SET CustomAttributeFieldLookupListDataName='" & _
                    Functions.SQLFormat.Apostrophe(e.Value) & "' WHERE CustomAttributeFieldLookupListDataUC=" & Functions.GridEx.GetSelectedCellValue(gexListItems, "Hidden_UC", True, True)
                    Functions.Data.ExecuteSql(sSQL)
                End If
            End If
        End If
    End Sub

    Private Sub gexListItems_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexListItems.RowCountChanged
        If gexListItems.DataSource Is Nothing Then
            lblCount.Text = ""
        Else
            lblCount.Text = gexListItems.RowCount & " Item(s)"
            ' SelectionChanged exits early on an empty grid, so the move buttons are switched off
            ' here instead.
            If gexListItems.RowCount = 0 Then
                cmdMoveUp.Enabled = False
                cmdMoveDown.Enabled = False
            End If
        End If
    End Sub


#End Region


End Class
