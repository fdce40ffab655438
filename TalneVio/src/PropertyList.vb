' Shows a list of properties or transactions in a grid, in one of four modes: plain search
' results, unapproved transactions, a package's properties, or archived transactions. Shared
' OpenForm either reuses the window already registered for a contact code or creates one. It then
' stores the mode flags and a copy of the data, and SetupGrid lays out the columns for that mode.
' The button, double-click and context-menu handlers read those same flags to decide which hidden
' key column to read and which form to open. Row removals delete the row from the bound table and
' relabel the count as user-customized, which printing reports in the page header.
Imports Crystal = CrystalDecisions.Shared
Imports CReports = CrystalDecisions.CrystalReports.Engine
Public Class PropertyList
    Inherits SRCustomControls.SRForm

#Region "Member Variables"
    ''' <summary>
    ''' Print document for the grid; its PrintPage handler fills in the page-number footer for each
    ''' page.
    ''' </summary>
    Private WithEvents printdocument As New Janus.Windows.GridEX.GridEXPrintDocument

    ''' <summary>
    ''' Header context menu built in SetupGrid; its command keys are the strings tested in
    ''' cm_CommandClick.
    ''' </summary>
    Private WithEvents cm As Janus.Windows.UI.CommandBars.UIContextMenu
    ''' <summary>
    ''' Private copy of the caller's table (see OpenForm), so row deletions here never reach the
    ''' caller's data.
    ''' </summary>
    Private PropertyDataTable As DataTable
    ''' <summary>
    ''' Contact the list was opened for; a value above zero shows the import-to-transaction button,
    ''' and that handler adds this contact to deals.
    ''' </summary>
    Private ContactUC As Long
    Private profilecaption As String
    ''' <summary>
    ''' Mouse position of the last right-click on a column header, kept so the Remove Column command
    ''' can find which column was clicked.
    ''' </summary>
    Private cmY As Long
    Private cmX As Long
    ''' <summary>
    ''' The mode flags below are checked in this order throughout the form: unapproved first, then
    ''' Package, then Archive, otherwise plain search results.
    ''' </summary>
    Private unapproved As Boolean
    Private Archive As Boolean
    Private Package As Boolean
    Private Packageuc As Long
    ''' <summary>
    ''' Describes how the current rows came about, for the printed header; removing a row switches
    ''' it to eUserCustomized.
    ''' </summary>
    Private resulttype As eResultType
    Private profiletype As Global.FenriLio.Enums.eABookProfileTypes
    Private Enum eResultType
        eAll = 1
        eSearched = 2
        eUserCustomized = 3
    End Enum
    ''' <summary>
    ''' Key under which the main form registers this window, set to the contact code at creation and
    ''' used again to unregister it on closing.
    ''' </summary>
    Private mUniqueCode As Integer
    Public ReadOnly Property UniqueCode() As Integer
        Get
            Return mUniqueCode
        End Get
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The import button's handler has no Handles clause, so it is connected here once per
        ' instance.
        AddHandler cmdImportToTransaction.Click, AddressOf cmdImportToTransaction_Click
    End Sub

    Public Shared Overloads Sub OpenForm(ByRef PropertyDataTable As DataTable, _
                                         ByVal ContactUC As Long, _
                                         ByVal profilecaption As String, _
                                         ByVal profiletype As Global.FenriLio.Enums.eABookProfileTypes, _
                                         Optional ByVal unapproved As Boolean = False, _
                                         Optional ByVal archive As Boolean = False, _
                                         Optional ByVal package As Boolean = False, _
                                         Optional ByVal packageuc As Long = 0)
        Dim f As PropertyList
        ' CheckIfOpen looks up an existing PropertyList for this contact code; if one is found, it
        ' is restored and reused rather than a second window being opened.
        If TalneVioApp.MainForm.CheckIfOpen(ContactUC, f, "PropertyList") Then
            If f.WindowState = FormWindowState.Minimized Then f.WindowState = FormWindowState.Normal
            f.BringToFront()
            f.Show()
        Else
            f = New PropertyList
            ' The key is set before the form is registered, so AddToArray and RemoveFromArray see
            ' the same code.
            f.mUniqueCode = ContactUC
            TalneVioApp.MainForm.AddToArray(f)
            ' The caption is set only when the form is created: special modes use the given
            ' caption, while search results append the contact's file-as name to the designer
            ' text.
            If unapproved Or package Or archive Then
                f.Text = profilecaption
            Else
                f.Text += " - " & TalneVio.Global.Functions.Contact.GetContactFileAsName(ContactUC)
            End If
        End If
        ' The settings from here down are applied to both new and reused windows, so a reused
        ' window takes the new mode, data and buttons before its grid is rebuilt.
        f.unapproved = unapproved
        f.Archive = archive
        f.Package = package
        f.Packageuc = packageuc
        ' Copy detaches the grid from the caller's table, even though the parameter is ByRef.
        f.PropertyDataTable = PropertyDataTable.Copy
        f.ContactUC = ContactUC
        f.profiletype = profiletype
        If f.ContactUC > 0 Then
            f.cmdImportToTransaction.Visible = True
            f.cmdImportToTransaction.BringToFront()
        End If
        If f.Archive Then
            f.cmdUnarchiveTrans.Visible = True
            f.cmdUnarchiveTrans.BringToFront()
        End If
        If f.Package Then
            f.cmdAddNew.Visible = True
            f.cmdAddNew.BringToFront()
        End If
        f.profilecaption = profilecaption
        ' SetupGrid must run after the flags and table are assigned, because it reads both.
        f.SetupGrid()
        f.resulttype = eResultType.eAll
        f.Show()
        f.Focus()
    End Sub

    Private Sub PropertyList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Unregisters this window so the next OpenForm call for the same contact creates a fresh
        ' one.
        TalneVioApp.MainForm.RemoveFromArray(mUniqueCode, Me)
    End Sub

    Private Sub SetupGrid()

        'Make ContextMenu
        cm = TalneVio.Global.Functions.Dropdown.MakeIntoContextMenu(FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split("Remove Column,Add Columns", ","), Split("Remove Column,Add Columns", ",")), "Value", "Display")
        ' Binds the copied table to the grid, and then column-specific layout follows, depending
        ' on the mode.
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(gexResults, PropertyDataTable, True, True, True, False, False, False)

        gexResults.AutoSizeColumns(gexResults.RootTable)
        ' Plain search-results mode: shows numeric rounding on the Baths and Rooms columns and
        ' hides many detail columns that the user can bring back through Add Columns.
        If unapproved = False And Package = False And Archive = False Then
            gexResults.RootTable.Columns("Baths").FormatString = "N1"
            gexResults.RootTable.Columns("Rooms").FormatString = "N1"
            gexResults.RootTable.Columns("Description").Visible = False
            gexResults.RootTable.Columns("Unit Number").Visible = False
            gexResults.RootTable.Columns("County").Visible = False
            gexResults.RootTable.Columns("Location").Visible = False
            gexResults.RootTable.Columns("Floors").Visible = False
            gexResults.RootTable.Columns("Bedrooms").Visible = False
            gexResults.RootTable.Columns("Baths").Visible = False
            gexResults.RootTable.Columns("Rooms").Visible = False
            gexResults.RootTable.Columns("Layout").Visible = False
            gexResults.RootTable.Columns("Lot Size").Visible = False
            gexResults.RootTable.Columns("Building Size").Visible = False
            gexResults.RootTable.Columns("Number Buildings").Visible = False
            gexResults.RootTable.Columns("Comm. Units").Visible = False
            gexResults.RootTable.Columns("Res. Units").Visible = False
            gexResults.RootTable.Columns("Ret. Units").Visible = False
            gexResults.RootTable.Columns("Entity Name").Visible = False
            gexResults.RootTable.Columns("Borough").Visible = False
            gexResults.RootTable.Columns("Bldg. Code").Visible = False
            gexResults.RootTable.Columns("HouseType").Visible = False

            ' Rows whose Hidden_Exported value equals 1 are drawn in gray italics; earlier
            ' conditions are cleared first so that rebuilding the grid does not stack duplicates.
            gexResults.RootTable.FormatConditions.Clear()
            Dim fCond As Janus.Windows.GridEX.GridEXFormatCondition
            fCond = New Janus.Windows.GridEX.GridEXFormatCondition(gexResults.RootTable.Columns("Hidden_Exported"), Janus.Windows.GridEX.ConditionOperator.Equal, 1)
            fCond.FormatStyle.ForeColor = Color.Gray
            fCond.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
            gexResults.RootTable.FormatConditions.Add(fCond)
        ElseIf Package Then
            gexResults.RootTable.Columns("Property Name").Width = 225
            gexResults.RootTable.Columns("Address").Width = 225
            gexResults.RootTable.Columns("City").Width = 100
            gexResults.RootTable.Columns("Zip").Width = 75
            gexResults.RootTable.Columns("Property Type").Width = 150
        ElseIf Archive And ZallaLix.clsSYSATRAGlobal.SoftwareLevel = Global.FenriLio.Enums.eSoftwareLevel.eBasic Then
            gexResults.RootTable.Columns("File Number").Visible = False

        End If

    End Sub

    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        If Package Then
            ' For a package, the property is first removed in the database using the value of the
            ' selected row's first cell; if that fails, the handler stops and the grid row stays.
            If RemovePropertyFromPackage(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, 0, True, True))) = False Then Exit Sub
        End If
        If gexResults.SelectedItems.Count <> 0 Then
            Dim row As Janus.Windows.GridEX.GridEXRow = TalneVio.Global.Functions.GridEx.GetSelectedRow(gexResults, False)
            ' Delete only marks the row; AcceptChanges then removes it from the table so that the
            ' refetched grid and RecordCount no longer include it.
            CType(row.DataRow, DataRowView).Row.Delete()
            CType(gexResults.DataSource, DataTable).AcceptChanges()
            gexResults.Refetch()
            If unapproved Then
                Me.lblCount.Text = gexResults.RecordCount & " Transaction(s) [User - Customized]"
            ElseIf Package Then
                Me.lblCount.Text = gexResults.RecordCount & " Property(ies) in this Package"

            Else
                ' The count label turns blue with a "User - Customized" suffix, and resulttype
                ' changes, so the printout reports that the list was edited.
                Me.lblCount.Text = gexResults.RecordCount & " Property(ies) [User - Customized]"
            End If
            lblCount.ForeColor = Color.Blue

            resulttype = eResultType.eUserCustomized

        End If
    End Sub

    ''' <summary>
    ''' Resets the count text to black in the mode's own wording, and disables the action buttons
    ''' when the grid is empty so they never act on a missing selection.
    ''' </summary>
    Private Sub gexResults_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.RowCountChanged
        If unapproved Then
            Me.lblCount.Text = gexResults.RecordCount & " Transactions"
        ElseIf Package Then
            Me.lblCount.Text = gexResults.RecordCount & " Property(ies) in this Package"
        Else
            Me.lblCount.Text = gexResults.RecordCount & " Property(ies) Found"
        End If
        lblCount.ForeColor = Color.Black

        If gexResults.RecordCount = 0 Then
            cmdPrintResults.Enabled = False
            cmdExportToExcel.Enabled = False
            cmdImportToTransaction.Enabled = False
            cmdUnarchiveTrans.Enabled = False
            cmdRemoveProperty.Enabled = False
        Else
            cmdPrintResults.Enabled = True
            cmdExportToExcel.Enabled = True
            cmdImportToTransaction.Enabled = True
            cmdUnarchiveTrans.Enabled = True
            cmdRemoveProperty.Enabled = True
        End If


    End Sub

    Private Sub cmdPrintResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintResults.Click
        Dim pform As New frmPrintPreview

        gexResults.AutoSizeColumns()

        printdocument.GridEX = gexResults


        ' Unapproved and package lists are titled by their caption; other modes use a generic
        ' search-results title.
        If unapproved Or Package Then
            printdocument.DocumentName = profilecaption
        Else
            printdocument.DocumentName = "Search Results"
        End If

        printdocument.PageFooterLeft = "Printed By: " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.FileAs
        printdocument.PageFooterRight = FenriLio.Functions.Dates.GetNow("")

        ' Maps resulttype to the header wording; for example, 12 rows in eAll mode give a second
        ' header line of "12 Record(s) (ALL)".
        Dim resultstext As String
        Select Case resulttype
            Case eResultType.eAll
                resultstext = "ALL"
            Case eResultType.eSearched
                resultstext = "Matching Criteria"
            Case eResultType.eUserCustomized
                resultstext = "Results Customized By User"
        End Select


        If unapproved Or Package Then

            ' vbCr and vbLf split the header into two lines: the caption, then the record count.
            printdocument.PageHeaderCenter = profilecaption & vbCr & vbLf & gexResults.RecordCount & " Record(s) (" & resultstext & ")"


        Else

            printdocument.PageHeaderCenter = "Search Results - " & profilecaption & vbCr & vbLf & gexResults.RecordCount & " Record(s) (" & resultstext & ")"

        End If

        printdocument.PageHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        printdocument.PageHeaderFormatStyle.FontSize = 14

        printdocument.DefaultPageSettings.Landscape = True
        printdocument.RepeatHeaders = True
        printdocument.FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns
        printdocument.RepeatHeaders = True
        pform.Show(printdocument, TalneVioApp.MainForm, True)


    End Sub

    Private Sub printdocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printdocument.PrintPage
        With printdocument
            ' Page and TotalPages are read while each page prints, so every page gets its own
            ' "Page n of m" footer.
            .PageFooterCenter = "Page " & .Page & " of " & .TotalPages
        End With
    End Sub

    Private Sub gexResults_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gexResults.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu opens only for right-clicks on a column header, and the click point is
            ' saved for the Remove Column lookup.
            If gexResults.HitTest(e.X, e.Y) = Janus.Windows.GridEX.GridArea.ColumnHeader Then
                cmX = e.X
                cmY = e.Y
                cm.Show(gexResults)
            End If
        End If
    End Sub


    Private Sub cm_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cm.CommandClick
        If e.Command.Key = "Remove Column" Then
            ' Finds the column under the saved right-click position and hides it; the data itself
            ' stays in the table.
            Dim c As Janus.Windows.GridEX.GridEXColumn = gexResults.RootTable.ChildTables.GridEX.ColumnFromPoint(cmX, cmY)
            c.Visible = False
        ElseIf e.Command.Key = "Add Columns" Then
            Dim f As New frmShowFields
            ' The field chooser is given the grid, so it can show the columns that were hidden.
            f.ShowDialog(Me.gexResults, Me)

        End If
    End Sub

    ''' <summary>
    ''' The contact the list was searched for becomes a related contact of the transactions of the
    ''' selected property; the first of them is opened.
    ''' </summary>
    Private Sub cmdImportToTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Appending "" turns a missing cell value into an empty string, which Val turns into 0;
        ' that case exits on the next check.
        Dim propertyuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Code", True, True) & "")
        Dim deals As ZallaLix.clsDealCollection
        Dim contactucs As New ArrayList
        If propertyuc = 0 Then Exit Sub
        deals = New SRBusinessLogic.SRBLDeal().GetDealCollection(propertyuc)
        If deals Is Nothing OrElse deals.Count = 0 Then
            MsgBoxes.StandardInformation("This property has no transaction to import into.")
            Exit Sub
        End If
        contactucs.Add(ContactUC)
        ' The same one-item contact list is imported into every deal of the property, but only the
        ' first deal is then opened.
        For i As Integer = 0 To deals.Count - 1
            TransactionForm.ImportContactsToDeal(CLng(Val(deals(i).DealUC & "")), contactucs)
        Next
        TransactionForm.OpenForm(CLng(Val(deals(0).DealUC & "")), False)
    End Sub

    Private Sub cmdExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportToExcel.Click
        ' Exports the grid as it is currently shown, including any rows the user removed.
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(gexResults, "", True, "", "", False)

    End Sub

    ''' <summary>
    ''' The key column read depends on the mode: unapproved rows open a deal from Hidden1, package
    ''' rows open a property from Hidden, archive rows depend on the software level, and search
    ''' results open a property from Code.
    ''' </summary>
    Private Sub gexResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexResults.DoubleClick
        If unapproved Then
            Dim dealuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden1", True, True) & "")
            If dealuc <> 0 Then
                TransactionForm.OpenForm(dealuc, False)
            End If
        ElseIf Package Then
            Dim propertyuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden", True, True) & "")
            If propertyuc <> 0 Then
                PropertyForm.OpenForm(propertyuc)
            End If
        ElseIf Archive Then
            ' At the basic level, archived rows open their property; at other levels they open the
            ' deal itself.
            If ZallaLix.clsSYSATRAGlobal.SoftwareLevel = Global.FenriLio.Enums.eSoftwareLevel.eBasic Then
                Dim propertyuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_PropertyUC", True, True) & "")
                If propertyuc <> 0 Then
                    PropertyForm.OpenForm(propertyuc)
                End If
            Else
                Dim dealuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_DealUC", True, True) & "")
                If dealuc <> 0 Then
                    TransactionForm.OpenForm(dealuc, False)
                End If
            End If

        Else
            Dim propertyuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Code", True, True) & "")
            If propertyuc <> 0 Then
                PropertyForm.OpenForm(propertyuc)
            End If
        End If


    End Sub

    Private Sub cmdUnarchiveTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnarchiveTrans.Click
        Dim db As New SRBusinessLogic.SRBLDeal
        If gexResults.SelectedItems.Count <> 0 Then
            Dim row As Janus.Windows.GridEX.GridEXRow = TalneVio.Global.Functions.GridEx.GetSelectedRow(gexResults, False)
            ' The deal code and deal type both come from hidden columns of the selected row, and a
            ' missing value becomes 0 through Val.
            Dim dealuc As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_DealUC", True, True) & "")
            Dim dealtype As FenriLio.Enums.eDealTypes = CInt(Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexResults, "Hidden_DealType", True, True) & ""))
            ' The grid row is removed only after the database unarchive succeeds, so a failed call
            ' leaves the list unchanged.
            If db.UnArchiveDeal(dealuc, dealtype) = True Then
                CType(row.DataRow, DataRowView).Row.Delete()

                CType(gexResults.DataSource, DataTable).AcceptChanges()
                gexResults.Refetch()
                Me.lblCount.Text = gexResults.RecordCount & " Transaction(s)"
                ' If the main window is showing a transactions folder, that folder is reloaded so
                ' the restored deal appears there, and then this list is brought back to the
                ' front.
                If TypeOf TalneVioApp.MainForm.CurrentFolder Is TransactionsFolder Or TypeOf TalneVioApp.MainForm.CurrentFolder Is TransactionsSubFolder Then
                    TalneVioApp.MainForm.CurrentFolder.Load()
                    Me.BringToFront()
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the database removal succeeds; otherwise the function ends without a
    ''' Return and yields the default False, which stops the caller.
    ''' </summary>
    Private Function RemovePropertyFromPackage(ByVal propuc As Long) As Boolean
        Dim db As New SRBusinessLogic.SRBLProperty
        If db.RemovePropertyFromPackage(propuc) = True Then
            Return True
        End If
    End Function

    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        ' The wizard is given the package code and this form, so new properties are created inside
        ' the current package.
        NewPropertyWizardForm.OpenNewForm(Packageuc, Me, "")

    End Sub

    ''' <summary>
    ''' Reloads the package's properties from the database and rebuilds the grid; unlike OpenForm,
    ''' the freshly loaded table is bound directly rather than copied.
    ''' </summary>
    Public Sub RefreshList()
        Dim db As New SRBusinessLogic.SRBLProperty

        PropertyDataTable = db.GetPropertiesInPackage(Packageuc)
        SetupGrid()

    End Sub
End Class
