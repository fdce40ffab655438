' Lists text codes of the form <</.../>> built from fields, field qualifier chains and custom
' attributes, lets the user filter and export them, and copies the selected code to the clipboard.
' Callers go through OpenForm, which cleans the table id list into tableucs before the first
' RefreshCodeList. That order matters because every refresh reads the field. RefreshCodeList
' builds one UNION query from those ids and an optional search text, then refills gexFieldCodes.
' Quick search, search, clear and Enter in the search box all route back into it, and a list with
' no ids or several ids is grouped by a Table column.
Imports SRCustomControls
Imports ZallaLix
Imports TalneVio.Global
Imports TalneVio.Global.Functions
Public Class DocumentFieldCodeListForm

#Region " Private Vars "

    ''' <summary>
    ''' Table id list after CleanIdList has run on it. An empty value switches RefreshCodeList to
    ''' its all-tables mode. Otherwise the text is pasted as it stands inside each IN(...) clause of
    ''' the query.
    ''' </summary>
    Private tableucs As String

#End Region

#Region " New "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Creates the form, stores the cleaned id list and fills the grid before showing it, so the
    ''' first paint already holds data. With ShowModally left True the call blocks until the form
    ''' closes. With False it returns at once and the form stays open alongside its caller.
    ''' </summary>
    Public Overloads Shared Sub OpenForm(Optional ByVal tableucs As String = "", Optional ByVal ShowModally As Boolean = True)
        Dim frmNew As New DocumentFieldCodeListForm
        frmNew.tableucs = CleanIdList(tableucs)
        frmNew.RefreshCodeList()
        If ShowModally Then
            frmNew.ShowDialog()
        Else
            frmNew.Show()
        End If
    End Sub

    ' Keeps only digits, commas and spaces so the table list can go into an IN clause safely
    Private Shared Function CleanIdList(ByVal ids As String) As String
        ' A null list comes back as "", so RefreshCodeList needs only its comparison with "" to
        ' reach the all-tables mode.
        If ids Is Nothing Then Return ""
        Dim result As New System.Text.StringBuilder
        ' For example "3, 7;x" becomes "3, 7", and "abc" becomes "", which then behaves like no
        ' list at all.
        For Each ch As Char In ids
            If (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = ","c OrElse ch = " "c Then
                result.Append(ch)
            End If
        Next
        Return result.ToString()
    End Function

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmdExit.Click
        ' Disposing the form closes its window as well as releasing it, whether it was shown
        ' modally or not.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Builds ten SELECT branches joined by UNION. Five cover fields reached directly or through
    ''' chains of one to four qualifiers, and five cover custom attributes at the same depths. Each
    ''' branch gets its own filter text. The optional where text narrows every branch by the code
    ''' string itself, and the function returns True once the grid and count label are updated.
    ''' </summary>
    Private Function RefreshCodeList(Optional ByVal where As String = "") As Boolean
        Dim codeline As String
        Dim codefieldline As String
        Dim codefieldline1 As String
        Dim codefieldline2 As String
        Dim codefieldline3 As String
        Dim codecustomattributeline As String
        Dim codecustomattributeline1 As String
        Dim codecustomattributeline2 As String
        Dim codecustomattributeline3 As String
        Dim codecustomattributeline4 As String
        Dim codetabletextline As String

        ' FieldExportable=1 seeds only the five field-branch filters below. The custom attribute
        ' filters, searchText5 to searchText9, start empty. The variable is reused further down to
        ' hold the table condition.
        Dim SQLExportable As String = "FieldExportable=1"
        Dim searchText As String
        searchText = SQLFormat.AddToWhere(searchText, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)
        Dim searchText1 As String
        searchText1 = SQLFormat.AddToWhere(searchText1, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)
        Dim searchText2 As String
        searchText2 = SQLFormat.AddToWhere(searchText2, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)
        Dim searchText3 As String
        searchText3 = SQLFormat.AddToWhere(searchText3, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)
        Dim searchText4 As String
        searchText4 = SQLFormat.AddToWhere(searchText4, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)


        ' These are SQL expressions, not values. Each one is pasted both into a SELECT list and
        ' into the search filter, so a search is compared with the same code text shown in the
        ' grid. For a field coded Name the direct form yields <</Name/>>.
        codeline = "'<</' + FieldCode + '/>>'"

        ' The qualified forms put qualifier codes before the field code, outermost alias FldQly1
        ' first, each followed by " - ". A qualifier Owner on field Name gives <</Owner - Name/>>.
        codefieldline = "'<</' + fieldqualifiercode + ' - ' + fieldcode + '/>>'"
        codefieldline1 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + Fld.FieldCode + '/>>'"
        codefieldline2 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + FldQly3.FieldQualifierCode + ' - ' + Fld.FieldCode + '/>>'"
        codefieldline3 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + FldQly3.FieldQualifierCode + ' - ' + FldQly4.FieldQualifierCode + ' - ' + Fld.FieldCode + '/>>'"
        codecustomattributeline = "'<</' + '**' + CustomAttributeFieldName + '/>>'"

        codecustomattributeline1 = "'<</' + fieldqualifiercode + ' - ' + '**' + CustomAttributeFieldName + '/>>'"
        codecustomattributeline2 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + '**' + CustomAttributeFieldName + '/>>'"
        codecustomattributeline3 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + FldQly3.FieldQualifierCode + ' - ' + '**' + CustomAttributeFieldName + '/>>'"
        codecustomattributeline4 = "'<</' + FldQly1.FieldQualifierCode + ' - ' + FldQly2.FieldQualifierCode + ' - ' + FldQly3.FieldQualifierCode + ' - ' + FldQly4.FieldQualifierCode + ' - ' + '**' + CustomAttributeFieldName + '/>>'"
        Dim searchText5 As String
        Dim searchText6 As String
        Dim searchText7 As String
        Dim searchText8 As String
        Dim searchText9 As String

        ' With no id list the form covers a fixed set of tables. Rows flagged for universal access
        ' are also let in. The custom attribute branch at depth zero has no universal access flag
        ' and so gets the table condition alone.
        If tableucs = "" Then
            SQLExportable = "TableUC IN(1,2,18)"

            searchText = SQLFormat.AddToWhere(searchText, SQLExportable & " OR FieldUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText1 = SQLFormat.AddToWhere(searchText1, SQLExportable & " OR FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText2 = SQLFormat.AddToWhere(searchText2, SQLExportable & " OR FldQly2.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText3 = SQLFormat.AddToWhere(searchText3, SQLExportable & " OR FldQly3.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText4 = SQLFormat.AddToWhere(searchText4, SQLExportable & " OR FldQly4.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            'Custom Attributes

            searchText5 = SQLFormat.AddToWhere(searchText5, SQLExportable, SQLFormat.eConjuctionOperator.AndOP)
            searchText6 = SQLFormat.AddToWhere(searchText6, SQLExportable & " OR FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText7 = SQLFormat.AddToWhere(searchText7, SQLExportable & " OR FldQly2.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText8 = SQLFormat.AddToWhere(searchText8, SQLExportable & " OR FldQly3.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText9 = SQLFormat.AddToWhere(searchText9, SQLExportable & " OR FldQly4.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            ' Adds a Table column for grouping. Coalesce gives rows whose join to tblTables finds
            ' no table the heading 'Special Codes', and TableUC 2 is shown under a single combined
            ' label.
            codetabletextline = "Coalesce(CASE TableUC WHEN 2 THEN 'Property,Transaction,Quote,Bid,Lease Offer' ELSE TableDisplayName END, 'Special Codes') AS [Table], "
            Me.Text = "Field Code List - ALL"
        Else

            ' Restricts each branch by the cleaned ids. Qualified branches test the qualifying
            ' table of the outermost qualifier, FldQly1, which is the same table their LEFT JOIN
            ' to tblTables uses for the heading. Each branch still lets in its own universal
            ' access rows.
            Text = "Field Code List"
            searchText = SQLFormat.AddToWhere(searchText, "FieldTableUC_FK IN(" & tableucs & ") OR FieldUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText1 = SQLFormat.AddToWhere(searchText1, "fieldqualifierqualifyingtableuc_fk IN(" & tableucs & ") OR FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText2 = SQLFormat.AddToWhere(searchText2, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly2.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText3 = SQLFormat.AddToWhere(searchText3, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly3.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText4 = SQLFormat.AddToWhere(searchText4, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly4.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            'Custom Attributes
            searchText5 = SQLFormat.AddToWhere(searchText5, "CustomAttributeFieldTableUC_FK IN(" & tableucs & ")", SQLFormat.eConjuctionOperator.AndOP)
            searchText6 = SQLFormat.AddToWhere(searchText6, "fieldqualifierqualifyingtableuc_fk IN(" & tableucs & ") OR FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText7 = SQLFormat.AddToWhere(searchText7, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly2.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText8 = SQLFormat.AddToWhere(searchText8, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly3.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            searchText9 = SQLFormat.AddToWhere(searchText9, "FldQly1.FieldQualifierQualifyingTableUC_FK IN(" & tableucs & ") OR FldQly4.FieldQualifierUniversalAccess=1", SQLFormat.eConjuctionOperator.AndOP)
            ' A comma means more than one id, for example "4,9", so the Table column is added. A
            ' single id such as "4" leaves codetabletextline as Nothing, which concatenates as ""
            ' in the SELECT and compares equal to "" in the ORDER BY choice.
            If InStr(1, tableucs, ",") > 0 Then
                codetabletextline = "Coalesce(CASE TableUC WHEN 2 THEN 'Property,Transaction,Quote,Bid,Lease Offer' ELSE TableDisplayName END, 'Special Codes') AS [Table], "
            End If
        End If

        ' Search filters are added only for a non-empty where. An empty quick search box therefore
        ' brings back the unfiltered list.
        If where <> "" Then
            searchText = SQLFormat.AddToW(searchText, codeline, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText1 = SQLFormat.AddToW(searchText1, codefieldline, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText2 = SQLFormat.AddToW(searchText2, codefieldline1, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText3 = SQLFormat.AddToW(searchText3, codefieldline2, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText4 = SQLFormat.AddToW(searchText4, codefieldline3, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText5 = SQLFormat.AddToW(searchText5, codecustomattributeline, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText6 = SQLFormat.AddToW(searchText6, codecustomattributeline1, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText7 = SQLFormat.AddToW(searchText7, codecustomattributeline2, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText8 = SQLFormat.AddToW(searchText8, codecustomattributeline3, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)
            searchText9 = SQLFormat.AddToW(searchText9, codecustomattributeline4, where, SQLFormat.eDataType.eText, SQLFormat.eTextMatchType.Middle, SQLFormat.eConjuctionOperator.AndOP)

        End If

        ' UNION drops duplicate rows, so a code reached through several join paths shows once. The
        ' ORDER BY uses positions. With a Table column "1,2" sorts by table and then code,
        ' otherwise "1" sorts by the code alone.
        Dim sqlsearch As String

        sqlsearch = "SELECT  " & _
           codetabletextline & codeline & " AS Code FROM tblFields LEFT JOIN tblTables ON tblFields.FieldTableUC_FK=tblTables.TableUC" & IIf(searchText = "", "", " WHERE " & searchText) & _
            " UNION SELECT " & codetabletextline & codefieldline & " AS Code FROM (tblfields INNER JOIN tblfieldqualifiers ON tblfields.fieldtableuc_fk = tblfieldqualifiers.fieldqualifierqualifiedtableuc_fk) LEFT JOIN tblTables ON fieldqualifierqualifyingtableuc_fk=tblTables.TableUC" & IIf(searchText1 = "", "", " WHERE " & searchText1) & _
            " UNION SELECT " & codetabletextline & codefieldline1 & " AS Code " & _
            "FROM (tblFieldQualifiers FldQly2 INNER JOIN tblFields Fld ON FldQly2.FieldQualifierQualifiedTableUC_FK = Fld.FieldTableUC_FK " & _
            "FULL OUTER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK AND  Fld.FieldTableUC_FK = FldQly2.FieldQualifierQualifiedTableUC_FK) LEFT JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK=tblTables.TableUC" & _
                       IIf(searchText2 = "", "", " WHERE " & searchText2) & _
            " UNION SELECT " & codetabletextline & codefieldline2 & " AS Code FROM tblFieldQualifiers FldQly3 INNER JOIN tblFields Fld ON FldQly3.FieldQualifierQualifiedTableUC_FK = Fld.FieldTableUC_FK FULL OUTER JOIN tblFieldQualifiers FldQly2 ON FldQly3.FieldQualifierQualifyingTableUC_FK = FldQly2.FieldQualifierQualifiedTableUC_FK AND  Fld.FieldTableUC_FK = FldQly3.FieldQualifierQualifiedTableUC_FK FULL OUTER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK LEFT OUTER JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK = tblTables.TableUC" & IIf(searchText3 = "", "", " WHERE " & searchText3) & _
            " UNION SELECT " & codetabletextline & codefieldline3 & " AS Code FROM tblFieldQualifiers FldQly4 INNER JOIN tblFields Fld ON FldQly4.FieldQualifierQualifiedTableUC_FK = Fld.FieldTableUC_FK FULL OUTER JOIN tblFieldQualifiers FldQly3 ON FldQly4.FieldQualifierQualifyingTableUC_FK = FldQly3.FieldQualifierQualifiedTableUC_FK AND  Fld.FieldTableUC_FK = FldQly4.FieldQualifierQualifiedTableUC_FK FULL OUTER JOIN tblFieldQualifiers FldQly2 ON FldQly3.FieldQualifierQualifyingTableUC_FK = FldQly2.FieldQualifierQualifiedTableUC_FK FULL OUTER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK LEFT OUTER JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK = tblTables.TableUC" & IIf(searchText4 = "", "", " WHERE " & searchText4) & _
            " UNION SELECT " & codetabletextline & codecustomattributeline & " AS Code FROM tblCustomAttributeFieldsAndTablesAndCategories CAFTC INNER JOIN tblCustomAttributeFields ON  CAFTC.CustomAttributeFieldUC_FK = tblCustomAttributeFields.CustomAttributeFieldUC LEFT JOIN tblTables ON CAFTC.CustomAttributeFieldTableUC_FK=tblTables.TableUC" & IIf(searchText5 = "", "", " WHERE " & searchText5) & _
             " UNION SELECT " & codetabletextline & codecustomattributeline1 & " AS Code FROM tblCustomAttributeFieldsAndTablesAndCategories CAFTC INNER JOIN tblCustomAttributeFields ON CAFTC.CustomAttributeFieldUC_FK = tblCustomAttributeFields.CustomAttributeFieldUC INNER JOIN tblfieldqualifiers ON CAFTC.CustomAttributeFieldTableuc_fk = tblfieldqualifiers.fieldqualifierqualifiedtableuc_fk LEFT JOIN tblTables ON fieldqualifierqualifyingtableuc_fk=tblTables.TableUC" & IIf(searchText6 = "", "", " WHERE " & searchText6) & _
            " UNION SELECT " & codetabletextline & codecustomattributeline2 & " AS Code FROM tblFieldQualifiers FldQly2 INNER JOIN tblCustomAttributeFieldsAndTablesAndCategories CAFTC ON FldQly2.FieldQualifierQualifiedTableUC_FK = CAFTC.CustomAttributeFieldTableuc_fk INNER JOIN tblCustomAttributeFields ON CAFTC.CustomAttributeFieldUC_FK = tblCustomAttributeFields.CustomAttributeFieldUC INNER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK AND CAFTC.CustomAttributeFieldTableuc_fk = FldQly2.FieldQualifierQualifiedTableUC_FK LEFT JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK=tblTables.TableUC" & IIf(searchText7 = "", "", " WHERE " & searchText7) & _
            " UNION SELECT " & codetabletextline & codecustomattributeline3 & " AS Code FROM tblFieldQualifiers FldQly3 INNER JOIN tblCustomAttributeFieldsAndTablesAndCategories CAFTC ON FldQly3.FieldQualifierQualifiedTableUC_FK = CAFTC.CustomAttributeFieldTableuc_fk INNER JOIN tblCustomAttributeFields ON CAFTC.CustomAttributeFieldUC_FK = tblCustomAttributeFields.CustomAttributeFieldUC  INNER JOIN tblFieldQualifiers FldQly2 ON FldQly3.FieldQualifierQualifyingTableUC_FK = FldQly2.FieldQualifierQualifiedTableUC_FK AND CAFTC.CustomAttributeFieldTableuc_fk = FldQly3.FieldQualifierQualifiedTableUC_FK INNER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK LEFT JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK=tblTables.TableUC " & IIf(searchText8 = "", "", " WHERE " & searchText8) & _
            " UNION SELECT " & codetabletextline & codecustomattributeline4 & " AS Code FROM tblFieldQualifiers FldQly4 INNER JOIN tblCustomAttributeFieldsAndTablesAndCategories CAFTC ON FldQly4.FieldQualifierQualifiedTableUC_FK = CAFTC.CustomAttributeFieldTableuc_fk INNER JOIN tblCustomAttributeFields ON CAFTC.CustomAttributeFieldUC_FK = tblCustomAttributeFields.CustomAttributeFieldUC  INNER JOIN tblFieldQualifiers FldQly3 ON FldQly4.FieldQualifierQualifyingTableUC_FK = FldQly3.FieldQualifierQualifiedTableUC_FK AND CAFTC.CustomAttributeFieldTableuc_fk = FldQly4.FieldQualifierQualifiedTableUC_FK INNER JOIN tblFieldQualifiers FldQly2 ON FldQly3.FieldQualifierQualifyingTableUC_FK = FldQly2.FieldQualifierQualifiedTableUC_FK INNER JOIN tblFieldQualifiers FldQly1 ON FldQly2.FieldQualifierQualifyingTableUC_FK = FldQly1.FieldQualifierQualifiedTableUC_FK LEFT JOIN tblTables ON FldQly1.FieldQualifierQualifyingTableUC_FK=tblTables.TableUC " & IIf(searchText9 = "", "", " WHERE " & searchText9) & _
            " ORDER BY " & IIf(codetabletextline = "", "1", "1,2")

        GridEx.FillGridExWithSql(gexFieldCodes, sqlsearch, True, True, True, False, True, False, False, False, False)
        'Code grouping by table so the address heading is not repeated
        If tableucs = "" Or InStr(1, tableucs, ",") > 0 Then
            Dim ggh As New Janus.Windows.GridEX.GridEXGroup
            ggh.Column = gexFieldCodes.RootTable.Columns("Table")
            gexFieldCodes.RootTable.Groups.Add(ggh)
            gexFieldCodes.RootTable.Columns("Table").Visible = False
        End If

        ' The label notes when the count reflects a search, so users can tell a filtered list from
        ' the full one.
        If where = "" Then
            lblCount.Text = gexFieldCodes.RecordCount & " Codes"
        Else
            lblCount.Text = gexFieldCodes.RecordCount & " Codes (Filtered)"
        End If

        RefreshCodeList = True
    End Function


    ''' <summary>
    ''' Requeries the database on every change of the quick search text, using the full text typed
    ''' so far.
    ''' </summary>
    Private Sub txtQuickSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtQuickSearch.TextChanged

        RefreshCodeList(txtQuickSearch.Text)

    End Sub

    ''' <summary>
    ''' Setting the quick search text to "" raises TextChanged only if it was not already empty. The
    ''' explicit refresh covers a filter that came from txtSearch while the quick search box was
    ''' empty.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        txtQuickSearch.Text = ""
        txtSearch.Text = ""
        RefreshCodeList()

    End Sub

    ''' <summary>
    ''' An empty search box is rejected with a message here. An empty where would simply show the
    ''' unfiltered list rather than searching.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click

        If txtSearch.Text = "" Then
            MsgBoxes.StandardMissingInfo("You must enter something to search for!")
            Exit Sub
        End If

        RefreshCodeList(txtSearch.Text)

    End Sub

    Private Sub cmdExportToExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExportToExcel.Click
        ' Exports whatever the grid currently shows, so a filtered or grouped list is exported in
        ' that form.
        MicrosoftOffice._Excel.ExportGridExToExcel(Me.gexFieldCodes, "", True, "", "", False)
    End Sub

    ''' <summary>
    ''' Puts the Code cell of the first selected row on the clipboard each time the selection
    ''' changes. The Try keeps a change to an empty selection, where Item(0) has no row, from
    ''' raising to the user.
    ''' </summary>
    Private Sub gexFieldCodes_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gexFieldCodes.SelectionChanged
        Try
            Clipboard.SetDataObject(gexFieldCodes.SelectedItems.Item(0).GetRow.Cells("Code").Value)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        ' Enter, character 13, runs the same path as the search button. Nothing is passed for
        ' sender and e because cmdSearch_Click reads neither.
        If e.KeyChar = Chr(13) Then
            cmdSearch_Click(Nothing, Nothing)
        End If
    End Sub
End Class
