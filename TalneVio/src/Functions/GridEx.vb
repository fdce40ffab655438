' Shared helpers that bind query results or prepared DataTables to Janus GridEX grids, then read,
' search, check and format their rows. SQL text goes through Data.GetDataTable or
' Data.GetDataTableSpecial into a DataTable. That table is bound with SetDataBinding,
' RetrieveStructure builds the grid's columns, and every column whose caption starts with "hidden"
' is hidden. Value-list and drop-down helpers read source columns named exactly "Value" and
' "Display". They address grid columns by key, so a grid must be filled before they run. The row
' scanners walk indexes 0 to RowCount-1 through GetRow. The selected-cell helpers all find their
' row through GetSelectedRow, and no state is kept between calls.
Imports TalneVio.Global.Functions

Namespace [Global].Functions
Public Class GridEx

#Region "Functions"
    ''' <summary>
    ''' Runs the query, binds the result read-only and applies the hidden-column and header rules,
    ''' returning the bound DataTable so the caller can keep working with the same rows the grid
    ''' shows.
    ''' </summary>
    Public Shared Function FillGridExWithSql(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal sql As String, _
            Optional ByVal ShowHeaders As Boolean = True, Optional ByVal ClearHeadersIfEOF As Boolean = True, _
            Optional ByVal ClearItemsIfEOF As Boolean = True, Optional ByVal groupbyboxvisible As Boolean = False, _
            Optional ByVal columnautoresize As Boolean = True, Optional ByVal addcolumnmarktosave As Boolean = False, _
            Optional ByVal autosizecolumns As Boolean = False, Optional ByVal ifonedisplaydontshowheader As Boolean = False, Optional ByVal fillschema As Boolean = False) As DataTable

        Dim dt As DataTable
        dt = Data.GetDataTable(sql, fillschema)
        ' The name starts with "Hidden", so the caption loop below hides this Boolean column; rows
        ' already in the table get DBNull in it, not False.
        If addcolumnmarktosave Then dt.Columns.Add("Hidden_MarkToSave", Type.GetType("System.Boolean"))
        With gridex
            .DataChanged = False
            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            .HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
            ' RetrieveStructure rebuilds RootTable's columns from the newly bound table, so the
            ' column loop below has to run after it to see the current columns.
            .SetDataBinding(dt, "")
            .RetrieveStructure()
            Dim ctr As Integer
            Dim count As Integer
            For ctr = 0 To .RootTable.Columns.Count - 1
                ' Captions are lower-cased before the Like test, so "Hidden_Id", "HIDDENCODE" and
                ' "hiddenx" are all hidden and kept out of the field chooser; count tallies only
                ' the columns left visible.
                If LCase(.RootTable.Columns(ctr).Caption) Like "hidden*" Then
                    .RootTable.Columns(ctr).Visible = False
                    .RootTable.Columns(ctr).ShowInFieldChooser = False
                Else
                    count += 1
                End If
            Next
            ' These flags only switch features on; with False the grid keeps whatever
            ' ColumnAutoResize setting it already had.
            If columnautoresize = True Then .ColumnAutoResize = True
            If autosizecolumns = True Then .AutoSizeColumns()
            If ShowHeaders = True Then
                ' Example: with ShowHeaders and ifonedisplaydontshowheader both True, a table of
                ' Hidden_Id and Name leaves count 1, so headers are turned off; Name and Code give
                ' count 2, so headers show.
                If ifonedisplaydontshowheader And count <= 1 Then .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Else .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            End If
            .GroupByBoxVisible = groupbyboxvisible
        End With
        Return dt
    End Function


    ''' <summary>
    ''' Same steps as FillGridExWithSql, but the table comes from Data.GetDataTableSpecial built
    ''' from field names, captions and a from/where clause, and here the grid is bound before
    ''' DataChanged and AllowEdit are reset.
    ''' </summary>
    Public Shared Function FillGridExWithSqlSpecial(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal fieldnames As String, ByVal fieldcaptions As String, ByVal fromwhere As String, Optional ByVal ShowHeaders As Boolean = True, Optional ByVal ClearHeadersIfEOF As Boolean = True, Optional ByVal ClearItemsIfEOF As Boolean = True, Optional ByVal groupbyboxvisible As Boolean = False, Optional ByVal columnautoresize As Boolean = True, Optional ByVal addcolumnmarktosave As Boolean = False, Optional ByVal autosizecolumns As Boolean = False, Optional ByVal ifonedisplaydontshowheader As Boolean = False, Optional ByVal fillschema As Boolean = False) As DataTable
        Dim dt As DataTable
        dt = Data.GetDataTableSpecial(fieldnames, fieldcaptions, fromwhere, fillschema)
        If addcolumnmarktosave Then dt.Columns.Add("Hidden_MarkToSave", Type.GetType("System.Boolean"))
        With gridex
            .SetDataBinding(dt, "")
            .RetrieveStructure()
            .DataChanged = False
            .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            .HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
            Dim ctr As Integer
            Dim count As Integer
            ' Same hidden-caption rule and visible-column count as in FillGridExWithSql, feeding
            ' the header decision below.
            For ctr = 0 To .RootTable.Columns.Count - 1
                If LCase(.RootTable.Columns(ctr).Caption) Like "hidden*" Then
                    .RootTable.Columns(ctr).Visible = False
                    .RootTable.Columns(ctr).ShowInFieldChooser = False
                Else
                    count += 1
                End If
            Next
            If columnautoresize = True Then .ColumnAutoResize = True
            If autosizecolumns = True Then .AutoSizeColumns()
            If ShowHeaders = True Then
                If ifonedisplaydontshowheader And count <= 1 Then .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Else .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            End If
            .GroupByBoxVisible = groupbyboxvisible
        End With
        Return dt
    End Function

    ''' <summary>
    ''' Adds up one column over all grid rows. Each cell is joined with "" so DBNull reads as text,
    ''' stripped by DataFormat.GetOnlyNumbersAndDecimal, then read by Val, which stops at the first
    ''' character that is not part of a number.
    ''' </summary>
    Public Shared Function GetGridExColumnTotal(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As String) As String
        Dim total As String
        ' With no rows the loop is skipped and total is returned without ever being assigned.
        If gex.RowCount <> 0 Then

            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                total += Val(DataFormat.GetOnlyNumbersAndDecimal(gex.GetRow(ctr).Cells(columnkey).Value & ""))
            Next
        End If
        Return total
    End Function

    ''' <summary>
    ''' Loads the list rows from SQL and hands them to FillGridExValueListWithDataTable with no
    ''' blank entry; the query must return columns named Value and Display.
    ''' </summary>
    Public Shared Function FillGridExValueList(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal sql As String, ByVal columnname As String, Optional ByVal IsCombo As Boolean = False) As Janus.Windows.GridEX.GridEXValueListItemCollection
        Dim dt As DataTable
        dt = Data.GetDataTable(sql, False)
        FillGridExValueList = FillGridExValueListWithDataTable(gridex, dt, columnname, IsCombo, False)
    End Function

    Public Shared Function FillGridExValueListWithDataTable(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, ByVal columnname As String, Optional ByVal IsCombo As Boolean = False, Optional ByVal addblankrecord As Boolean = False) As Janus.Windows.GridEX.GridEXValueListItemCollection
        ' The blank row goes into the caller's own DataTable, so that table keeps it after this
        ' call; its Value and Display are DBNull, giving an empty choice.
        If addblankrecord Then dt.Rows.Add(dt.NewRow)
        Dim dv As DataView
        dv = New DataView(dt)
        With gridex.RootTable.Columns(columnname)
            .HasValueList = True
            ' A combo accepts typed text that is not in the list (LimitToList False); the
            ' drop-down list accepts only listed entries.
            If IsCombo Then
                .EditType = Janus.Windows.GridEX.EditType.Combo
                .LimitToList = False
            Else
                .EditType = Janus.Windows.GridEX.EditType.DropDownList
                .LimitToList = True
            End If
            ' Each list item stores the row's "Value" in the cell and shows its "Display"; the
            ' populated collection is returned so the caller can add further items.
            .ValueList.PopulateValueList(dv, "Value", "Display")
            FillGridExValueListWithDataTable = .ValueList
        End With
    End Function

    ''' <summary>
    ''' Same as FillGridExValueListWithDataTable, except the DataView is narrowed by a RowFilter
    ''' expression before the list is populated.
    ''' </summary>
    Public Shared Function FillGridExValueListWithDataView(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, ByVal filter As String, ByVal columnname As String, Optional ByVal IsCombo As Boolean = False, Optional ByVal addblankrecord As Boolean = False) As Janus.Windows.GridEX.GridEXValueListItemCollection
        If addblankrecord Then dt.Rows.Add(dt.NewRow)
        Dim dv As DataView
        dv = New DataView(dt)
        ' The blank row is added before filtering, so it must pass the filter too; with filter
        ' "Group = 3" the blank row's DBNull Group does not match and the empty choice is dropped.
        dv.RowFilter = filter
        With gridex.RootTable.Columns(columnname)
            .HasValueList = True
            If IsCombo Then
                .EditType = Janus.Windows.GridEX.EditType.Combo
                .LimitToList = False
            Else
                .EditType = Janus.Windows.GridEX.EditType.DropDownList
                .LimitToList = True
            End If
            .ValueList.PopulateValueList(dv, "Value", "Display")
            FillGridExValueListWithDataView = .ValueList
        End With
    End Function

    ''' <summary>
    ''' Convenience overload: runs the SQL and passes the table to the DataTable overload of
    ''' FillGridExDropdown, which does all the work.
    ''' </summary>
    Public Shared Function FillGridExDropdown(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal sql As String, ByVal columnname As String, Optional ByVal ShowHeaders As Boolean = True, Optional ByVal ClearHeadersIfEOF As Boolean = True, Optional ByVal ClearItemsIfEOF As Boolean = True, Optional ByVal DisplayVisible As Boolean = False) As Janus.Windows.GridEX.GridEXDropDown

        Return TalneVio.Global.Functions.GridEx.FillGridExDropdown(gridex, Data.GetDataTable(sql, False), columnname, ShowHeaders, ClearHeadersIfEOF, ClearItemsIfEOF, DisplayVisible)
    End Function

    ''' <summary>
    ''' Returns True at the first row, other than excluderownum, whose cell matches. With wildcard,
    ''' value is a VB Like pattern ("ab*" matches "abc"); otherwise the texts must be equal after
    ''' LCase. The default excluderownum of -1 excludes no row, since indexes start at 0.
    ''' </summary>
    Public Shared Function FindInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String, ByVal value As String, _
            Optional ByVal excluderownum As Integer = -1, Optional ByVal SelectIfFound As Boolean = False, _
            Optional ByVal wildcard As Boolean = False) As Boolean
        Dim ctr As Integer
        If gex.RowCount <> 0 Then

            For ctr = 0 To gex.RowCount - 1
                If ctr <> excluderownum Then
                    If wildcard Then
                        If gex.GetRow(ctr).Cells(columnname).Value & "" Like value Then
                            FindInGridex = True
                            Exit For
                        End If
                    Else
                        If LCase(gex.GetRow(ctr).Cells(columnname).Value & "") = LCase(value) Then
                            FindInGridex = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        ' Exit For leaves ctr on the matching row's index, so that row replaces the current
        ' selection; when nothing matched the function is False and the selection is left alone.
        If FindInGridex And SelectIfFound Then
            gex.SelectedItems.Clear()
            gex.SelectedItems.Add(ctr)
        End If
    End Function

    ''' <summary>
    ''' Same matching rules as FindInGridex, but returns the index of the first matching row, for
    ''' example 2 when only row 2 matches, and -1 when none match or the grid is empty.
    ''' </summary>
    Public Shared Function FindInGridexGetIndex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String, ByVal value As String, _
            Optional ByVal excluderownum As Integer = -1, _
            Optional ByVal wildcard As Boolean = False) As Long
        FindInGridexGetIndex = -1
        Dim ctr As Integer
        If gex.RowCount <> 0 Then

            For ctr = 0 To gex.RowCount - 1
                If ctr <> excluderownum Then
                    If wildcard Then
                        If gex.GetRow(ctr).Cells(columnname).Value & "" Like value Then
                            FindInGridexGetIndex = ctr
                            Exit For
                        End If
                    Else
                        If LCase(gex.GetRow(ctr).Cells(columnname).Value & "") = LCase(value) Then
                            FindInGridexGetIndex = ctr
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Binds a table the caller already built. Editable sets AllowEdit and EditMode together, and
    ''' GridLines is set to None or Both on each call. Unlike the SQL fillers, headers follow
    ''' ShowHeaders alone and AutoSizeColumns defaults to True.
    ''' </summary>
    Public Shared Function FillGridExWithDataTable(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, _
            Optional ByVal ShowHeaders As Boolean = True, _
            Optional ByVal groupbyboxvisible As Boolean = False, _
            Optional ByVal autosizecolumns As Boolean = True, _
            Optional ByVal Editable As Boolean = False, _
            Optional ByVal HideGridlines As Boolean = False, _
            Optional ByVal columnAutoResize As Boolean = False) As DataTable


        With gridex
            .DataChanged = False
            If Editable = True Then
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                .EditMode = Janus.Windows.GridEX.EditMode.EditOn
            Else
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                .EditMode = Janus.Windows.GridEX.EditMode.EditOff
            End If
            .HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
            ' Binding comes before RetrieveStructure so the hidden-caption loop below sees this
            ' table's columns.
            .SetDataBinding(dt, "")
            .RetrieveStructure()
            Dim ctr As Integer
            For ctr = 0 To .RootTable.Columns.Count - 1
                If LCase(.RootTable.Columns(ctr).Caption) Like "hidden*" Then
                    .RootTable.Columns(ctr).Visible = False
                    .RootTable.Columns(ctr).ShowInFieldChooser = False
                End If
            Next
            If autosizecolumns = True Then .AutoSizeColumns()
            If columnAutoResize = True Then .ColumnAutoResize = True

            If ShowHeaders = True Then .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Else .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            .GroupByBoxVisible = groupbyboxvisible
            If HideGridlines = True Then
                .GridLines = Janus.Windows.GridEX.GridLines.None
            Else
                .GridLines = Janus.Windows.GridEX.GridLines.Both
            End If
        End With
        Return dt
    End Function

    ''' <summary>
    ''' True only when every row's cell is neither DBNull nor False, so an unset check box counts as
    ''' unchecked; an empty grid gives True. OrElse tests DBNull first so a null is never compared
    ''' with False.
    ''' </summary>
    Public Shared Function AreAllCheckedInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String) As Boolean
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                If IsDBNull(gex.GetRow(ctr).Cells(columnname).Value) OrElse gex.GetRow(ctr).Cells(columnname).Value = False Then AreAllCheckedInGridex = False : Exit Function
            Next
        End If
        AreAllCheckedInGridex = True
    End Function

    ''' <summary>
    ''' Joins the ColumnNameToGet values of rows whose check column is True, comma-separated.
    ''' Example: rows with ids 5, 7, 9 where 5 and 9 are checked give "5,9"; DBNull check cells are
    ''' skipped by the AndAlso.
    ''' </summary>
    Public Shared Function GetGridExSelectedItemString(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal ColumnNameToGet As String, ByVal CheckedColumnName As String) As String
        Dim values As String = ""
        Dim ctr As Integer
        If gex.RowCount <> 0 Then
            For ctr = 0 To gex.RowCount - 1
                If Not IsDBNull(gex.GetRow(ctr).Cells(CheckedColumnName).Value) AndAlso gex.GetRow(ctr).Cells(CheckedColumnName).Value = True Then
                    values = IIf(values = "", gex.GetRow(ctr).Cells(ColumnNameToGet).Value, values & "," & gex.GetRow(ctr).Cells(ColumnNameToGet).Value)
                End If
            Next
        End If
        Return values
    End Function

    ''' <summary>
    ''' Counts checked rows and returns True as soon as the count passes maxNumberOfChecked.
    ''' Example: with a maximum of 2, the third checked row makes it return True without reading
    ''' further rows.
    ''' </summary>
    Public Shared Function CheckNumberOfCheckedInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal ColumnNameToGet As String, ByVal CheckedColumnName As String, ByVal maxNumberOfChecked As Integer) As Boolean
        Dim values As String = ""
        Dim ctr As Integer
        Dim numberChecked As Integer
        If gex.RowCount <> 0 Then
            For ctr = 0 To gex.RowCount - 1
                If Not IsDBNull(gex.GetRow(ctr).Cells(CheckedColumnName).Value) AndAlso gex.GetRow(ctr).Cells(CheckedColumnName).Value = True Then numberChecked += 1
                If numberChecked > maxNumberOfChecked Then Return True
            Next
        End If
        Return False
    End Function

    Public Shared Function RecheckValuesInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal CheckedColumn As String, ByVal CheckedItemString As String, ByVal CheckedItemStringColumn As String)
        ' Wrapping the list in commas makes each entry match whole: ",5,12," contains ",12," but
        ' not ",1,", even though "1" appears inside "12".
        CheckedItemString = "," & CheckedItemString & ","
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            ' Every row is written, so rows whose key is not in the list are set to False and
            ' earlier checks are cleared.
            For ctr = 0 To gex.RowCount - 1
                If InStr(CheckedItemString, "," & gex.GetRow(ctr).Cells(CheckedItemStringColumn).Value & ",") > 0 Then
                    gex.GetRow(ctr).Cells(CheckedColumn).Value = True
                Else
                    gex.GetRow(ctr).Cells(CheckedColumn).Value = False
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Moves the keyed RootTable column to the given display position; the key must already exist
    ''' among the grid's columns.
    ''' </summary>
    Public Shared Function SetGridexColPosition(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As String, ByVal position As Integer) As String
        gex.RootTable.Columns(columnkey).Position = position
        Return True
    End Function

    ''' <summary>
    ''' Returns False at the first row whose cell equals True; an empty grid gives True.
    ''' </summary>
    Public Shared Function AreAllUnCheckedInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String) As Boolean
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                If gex.GetRow(ctr).Cells(columnname).Value = True Then AreAllUnCheckedInGridex = False : Exit Function
            Next
        End If
        AreAllUnCheckedInGridex = True
    End Function

    ''' <summary>
    ''' Builds a drop-down from a table with Value and Display columns and attaches it to the named
    ''' grid column. Cells store Value; the Value column is hidden inside the drop-down, and Display
    ''' is shown only when DisplayVisible is True.
    ''' </summary>
    Public Shared Function FillGridExDropdown(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, ByVal columnname As String, Optional ByVal ShowHeaders As Boolean = True, _
            Optional ByVal ClearHeadersIfEOF As Boolean = True, Optional ByVal ClearItemsIfEOF As Boolean = True, Optional ByVal DisplayVisible As Boolean = False) As Janus.Windows.GridEX.GridEXDropDown

        Dim dd As Janus.Windows.GridEX.GridEXDropDown
        ' Each call adds a further drop-down to gridex.DropDowns instead of reusing one.
        dd = gridex.DropDowns.Add
        With dd
            .SetDataBinding(dt, "")
            .ValueMember = "Value"
            .DisplayMember = "Display"
            ' The drop-down's own columns exist only after RetrieveStructure, so the "Value" and
            ' "Display" lookups must come after it.
            .RetrieveStructure()
            .Columns("Value").Visible = False
            .Columns("Display").Visible = DisplayVisible
        End With
        With gridex
            .RootTable.Columns(columnname).EditType = Janus.Windows.GridEX.EditType.DropDown
            .RootTable.Columns(columnname).DropDown = dd
        End With
        dd.AutoSizeColumns()
        If ShowHeaders = True Then
            dd.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Else
            dd.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        End If
        Return dd
    End Function

    ''' <summary>
    ''' Makes the row whose cell equals value, compared after LCase, the current row and scrolls it
    ''' into view. The loop never stops early, so when several rows match the last one wins; with no
    ''' match the current row stays as it was.
    ''' </summary>
    Public Shared Sub SetGridExSelection(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As String, ByVal value As String)
        Dim tempPosition As Integer = -1
        Dim ctr As Integer
        For ctr = 0 To gex.RowCount - 1
            If LCase(gex.GetRow(ctr).Cells(columnkey).Value & "") = LCase(value) Then
                tempPosition = gex.GetRow(ctr).Position
            End If
        Next
        If tempPosition <> -1 Then
            gex.Row = tempPosition
            gex.EnsureVisible(tempPosition)
        End If
    End Sub

    ''' <summary>
    ''' Same scan as FindInGridexGetIndex, but returns the matching row's Position property instead
    ''' of the loop index, or -1 when no row matches.
    ''' </summary>
    Public Shared Function FindInGridexGetPosition(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String, ByVal value As String, _
           Optional ByVal excluderownum As Integer = -1, _
           Optional ByVal wildcard As Boolean = False) As Long
        FindInGridexGetPosition = -1
        Dim ctr As Integer
        If gex.RowCount <> 0 Then

            For ctr = 0 To gex.RowCount - 1
                If ctr <> excluderownum Then
                    If wildcard Then
                        If gex.GetRow(ctr).Cells(columnname).Value & "" Like value Then
                            FindInGridexGetPosition = gex.GetRow(ctr).Position
                            Exit For
                        End If
                    Else
                        If LCase(gex.GetRow(ctr).Cells(columnname).Value & "") = LCase(value) Then
                            FindInGridexGetPosition = gex.GetRow(ctr).Position
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Function

    '******************
    ' GridEx Functions
    '-------------------
    Public Shared Function GetCommaSeparatedStringFromGridex(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal columnName As String, Optional ByVal onlychecked As Boolean = False, Optional ByVal checkedcolumnname As String = "", Optional ByVal delimiter As String = ",") As String
        ' Joins the trimmed column values with delimiter, only from rows whose checked column is
        ' true when onlychecked is set. Example: " A " and "B" with "|" give "A|B". The delimiter
        ' is added only once values is non-empty, so leading rows that trim to "" add nothing.
        Dim values As String = ""
        Dim ctr As Integer
        If gex.RowCount <> 0 Then
            For ctr = 0 To gex.RowCount - 1
                If onlychecked Then
                    If gex.GetRow(ctr).Cells(checkedcolumnname).Value Then values = values & IIf(values = "", "", delimiter) & Trim(gex.GetRow(ctr).Cells(columnName).Value)
                Else
                    values = values & IIf(values = "", "", delimiter) & Trim(gex.GetRow(ctr).Cells(columnName).Value)
                End If
            Next
        End If
        Return values
    End Function

    ''' <summary>
    ''' Sets the column True on every row, wrapping each write in BeginEdit/EndEdit so each row's
    ''' change is ended one row at a time.
    ''' </summary>
    Public Shared Sub CheckAllInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String)
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                gex.GetRow(ctr).BeginEdit()
                gex.GetRow(ctr).Cells(columnname).Value = True
                gex.GetRow(ctr).EndEdit()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the column True on rows whose id appears in the comma list and leaves other rows
    ''' untouched. Example: idlist "3,14" becomes ",3,14,"; id 4 fails the pattern "*,4,*" while 14
    ''' matches "*,14,*".
    ''' </summary>
    Public Shared Sub CheckSelectedInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal idcolumnname As String, ByVal columnname As String, ByVal idlist As String)
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                If "," & idlist & "," Like "*," & gex.GetRow(ctr).Cells(idcolumnname).Value & ",*" Then
                    gex.GetRow(ctr).BeginEdit()
                    gex.GetRow(ctr).Cells(columnname).Value = True
                    gex.GetRow(ctr).EndEdit()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of CheckAllInGridex, writing False to every row, each inside its own
    ''' BeginEdit/EndEdit.
    ''' </summary>
    Public Shared Sub UnCheckAllInGridex(ByRef gex As Janus.Windows.GridEX.GridEX, ByVal columnname As String)
        If gex.RowCount <> 0 Then
            Dim ctr As Integer
            For ctr = 0 To gex.RowCount - 1
                gex.GetRow(ctr).BeginEdit()
                gex.GetRow(ctr).Cells(columnname).Value = False
                gex.GetRow(ctr).EndEdit()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Example: with RowCount 5, current row 4 gives 5, which is not below 5, so -1 is returned;
    ''' current row 2 gives 3.
    ''' </summary>
    Public Shared Function GetPositionOfNextRecordInGridex(ByVal gridex As Janus.Windows.GridEX.GridEX) As Long
        GetPositionOfNextRecordInGridex = gridex.Row + 1

        If GetPositionOfNextRecordInGridex >= gridex.RowCount Then GetPositionOfNextRecordInGridex = -1
    End Function

    ''' <summary>
    ''' Current row 0 gives -1; no current row (Row -1) gives -2, which is also turned into -1.
    ''' </summary>
    Public Shared Function GetPositionOfPreviousRecordInGridex(ByVal gridex As Janus.Windows.GridEX.GridEX) As Long
        GetPositionOfPreviousRecordInGridex = gridex.Row - 1

        If GetPositionOfPreviousRecordInGridex < 0 Then GetPositionOfPreviousRecordInGridex = -1
    End Function
    ''' <summary>
    ''' The row the selection helpers work on: with fromSelection True the row of the first
    ''' selected item (the current row when nothing is selected), else the current row. Nothing
    ''' when the grid has no such row.
    ''' </summary>
    Public Shared Function GetSelectedRow(ByVal gex As Janus.Windows.GridEX.GridEX, Optional ByVal fromSelection As Boolean = False) As Janus.Windows.GridEX.GridEXRow
        ' fromSelection defaults to False here, while the cell helpers below pass their own
        ' default of True.
        If fromSelection AndAlso gex.SelectedItems.Count > 0 Then
            Return gex.SelectedItems(0).GetRow()
        End If
        Return gex.GetRow()
    End Function

    ''' <summary>
    ''' The selected row's cell in the column: its shown text when displayText is True, else its
    ''' value (for a list column the key behind the text). "" when there is no record row or no
    ''' value.
    ''' </summary>
    Public Shared Function GetSelectedCellValue(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As Object, Optional ByVal fromSelection As Boolean = True, Optional ByVal displayText As Boolean = True) As String
        ' columnkey is taken as Object, so the caller can pass whatever key or index the row's
        ' Cells collection accepts.
        Dim row As Janus.Windows.GridEX.GridEXRow = GetSelectedRow(gex, fromSelection)
        If row Is Nothing OrElse row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then Return ""
        If displayText Then
            Return row.Cells(columnkey).Text & ""
        Else
            Return row.Cells(columnkey).Value & ""
        End If
    End Function

    ''' <summary>
    ''' Writes a value into the selected row's cell in the column; with updateData True the grid's
    ''' pending edit is committed to its data source at once.
    ''' </summary>
    Public Shared Sub SetSelectedCellValue(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As String, ByVal value As Object, Optional ByVal fromSelection As Boolean = True, Optional ByVal updateData As Boolean = False)
        Dim row As Janus.Windows.GridEX.GridEXRow = GetSelectedRow(gex, fromSelection)
        ' Only group headers are turned away; a new-record row can still receive the value.
        If row Is Nothing OrElse row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then Exit Sub
        row.Cells(columnkey).Value = value
        If updateData Then gex.UpdateData()
    End Sub

    ''' <summary>
    ''' The type of the current row (record, group header or new record). A grid without a
    ''' current row reads as a group header, so callers take no record action on it.
    ''' </summary>
    Public Shared Function GetSelectedRowType(ByVal gex As Janus.Windows.GridEX.GridEX) As Janus.Windows.GridEX.RowType
        Dim row As Janus.Windows.GridEX.GridEXRow = gex.GetRow()
        If row Is Nothing Then Return Janus.Windows.GridEX.RowType.GroupHeader
        Return row.RowType
    End Function

    ''' <summary>
    ''' The position of the current row, -1 when there is none.
    ''' </summary>
    Public Shared Function GetSelectedCellRowNum(ByVal gex As Janus.Windows.GridEX.GridEX) As Integer
        Return gex.Row
    End Function

    ''' <summary>
    ''' Shows the selected row's cell in the column in bold, or plain again when bold is False.
    ''' </summary>
    Public Shared Sub SetSelectedCellBold(ByVal gex As Janus.Windows.GridEX.GridEX, ByVal columnkey As String, ByVal fromSelection As Boolean, ByVal bold As Boolean)
        Dim row As Janus.Windows.GridEX.GridEXRow = GetSelectedRow(gex, fromSelection)
        If row Is Nothing OrElse row.RowType = Janus.Windows.GridEX.RowType.GroupHeader Then Exit Sub
        ' A new format style is built on each call and replaces the cell's previous style, so any
        ' other formatting set earlier on that cell is dropped as well.
        Dim style As New Janus.Windows.GridEX.GridEXFormatStyle
        style.FontBold = IIf(bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False)
        row.Cells(columnkey).FormatStyle = style
    End Sub
#End Region

End Class
End Namespace
