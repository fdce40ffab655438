' This is a wizard dialog that imports rent roll rows from an .xls workbook into the rent roll
' grid of the form that opened it. The user picks a file, and entering the mapping page copies its
' path into lblFileName. That label's TextChanged event loads a preview and builds a grid that
' pairs each spreadsheet column with a visible rent roll column. Next runs ValidateTab and then
' SetTab, and reaching the processing page runs ImportRecords, which hands the mapping to
' SRBLExcel. That object's events drive the progress bar and the processing flag, and its
' FinishedImporting event moves the wizard to the finish page.
Imports TalneVio.Global
Imports TalneVio.Global.Functions
Imports System.Windows.Forms
Imports ZallaLix
Imports ZallaLix.Global
Imports FenriLio
Imports SRBusinessLogic
Partial Public Class RentRollImportForm
    Inherits SRCustomControls.SRForm


    ''' <summary>
    ''' Built by RefreshMappingGrid and bound to gexMapFields, then passed to the import as the
    ''' column mapping.
    ''' </summary>
    Private dtMapFields As DataTable
    ''' <summary>
    ''' One row per spreadsheet column, built from the unrenamed preview table together with the
    ''' header-row option.
    ''' </summary>
    Private dtXLColumns As DataTable
    ''' <summary>
    ''' The rent roll fields a column can map to, used both to build the mapping and as the dropdown
    ''' list for the TalneVio Field column.
    ''' </summary>
    Private dtSRFields As DataTable
    ''' <summary>
    ''' The raw preview as read from the workbook; RefreshMappingGrid renames and trims only a copy,
    ''' so toggling the header option can be redone from the same source.
    ''' </summary>
    Private dtSpreadsheetPreview As DataTable
    ''' <summary>
    ''' The progress bar runs from 0 to 100, so ProcessedItem shows a percentage.
    ''' </summary>
    Private Const PROGRESSBARMAX As Integer = 100
    ''' <summary>
    ''' Set by InitializedProcess and cleared by FinishedImporting or by an error in InitializeTab;
    ''' cmdExit uses it to choose between asking to cancel and closing.
    ''' </summary>
    Private processing As Boolean
    Private canceled As Boolean
    Private tenantdt As DataTable
    Private gexrentroll As Janus.Windows.GridEX.GridEX
    Private caller As Form

    ''' <summary>
    ''' Sets the grid, the caller and the tenant table before ShowDialog, so they are in place when
    ''' Load and every later handler run.
    ''' </summary>
    Public Shared Sub OpenForm(ByVal caller As Form, ByVal gexrentroll As Janus.Windows.GridEX.GridEX, ByVal tenantdt As DataTable)
        Dim f As New RentRollImportForm
        f.gexrentroll = gexrentroll
        f.caller = caller
        f.tenantdt = tenantdt
        f.ShowDialog()
    End Sub


    ''' <summary>
    ''' While an import runs, Exit asks before cancelling and leaves the form open until the import
    ''' finishes; otherwise it closes the form at once.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If processing Then
            Dim result As MsgBoxResult = MsgBoxes.StandardQuestion("Are you sure you want to cancel?", MsgBoxStyle.YesNo, "Cancel?")
            If result = MsgBoxResult.Yes Then
                canceled = True
                objExcel.CancelProcessing()
            End If
        Else
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Its InitializedProcess, ProcessedItem and FinishedImporting events are handled below, and
    ''' they carry the wizard through the processing page.
    ''' </summary>
    Private WithEvents objExcel As New SRBusinessLogic.SRBLExcel

    Private Sub RentRollImportForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose()
        objExcel = Nothing
    End Sub

    ''' <summary>
    ''' The processing flag is set even when the form is hidden; DoEvents repaints the label and bar
    ''' while the import keeps the UI thread busy.
    ''' </summary>
    Private Sub objExcel_InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExcel.InitializedProcess
        processing = True
        If Me.Visible Then
            lblStatus.Visible = True
            lblStatus.Text = StatusCaption
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = PROGRESSBARMAX
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Hides the progress UI and reports the counts; on failure it offers to open the log file path
    ''' passed in by the import.
    ''' </summary>
    Private Sub objExcel_FinishedImporting(ByVal Success As Boolean, ByVal NumRecordsImported As Integer, ByVal NumRecordsRejected As Integer, ByVal logfile As String) Handles objExcel.FinishedImporting
        processing = False
        ProgressBar1.Value = ProgressBar1.Maximum
        ProgressBar1.Visible = False
        lblStatus.Visible = False
        Application.DoEvents()

        If Success Then
            MsgBoxes.StandardInformation("Imported " & NumRecordsImported & " records successfully to the rent roll.", "Import")
        Else
            Dim result As MsgBoxResult = MsgBoxes.StandardQuestion("# Records Imported: " & NumRecordsImported & vbNewLine & _
                                        "# Records Rejected: " & NumRecordsRejected & vbNewLine & _
                                        "Errors have occurred in the import.  Would you like to view the log file?", _
                                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                                        "Errors")

            If result = MsgBoxResult.Yes Then
                FenriLio.Functions.Document.ViewDocument(logfile, False)
            End If
        End If
        ' Moving forward records the processing page in the finish page's Tag.
        SetTab(eWizardPages.eFinish, True)
    End Sub

    Private Sub objExcel_ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExcel.ProcessedItem
        ' When TotalCount is 0, Count / TotalCount would be NaN or infinite and CInt would throw,
        ' so the bar is left as it is.
        If Me.Visible AndAlso TotalCount <> 0 Then
            ' For example, Count 37 of TotalCount 148 gives 0.25 * 100 = 25.
            ProgressBar1.Value = CInt((Count / TotalCount) * ProgressBar1.Maximum)
            lblStatus.Text = StatusCaption
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The values must match the order of the tab pages, because SetTab and ValidateTab use them as
    ''' page indexes.
    ''' </summary>
    Private Enum eWizardPages
        eSelectExcelFile
        eMapFields
        eProcessing
        eFinish
    End Enum

    ''' <summary>
    ''' If the tab control already shows page 0, SetTab returns at once and the button states come
    ''' from the designer.
    ''' </summary>
    Private Sub RentRollImportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabWizard.ShowTabs = False
        SetTab(0, False)
        ' The CheckedChanged handler refreshes only when an option button has focus, so this line
        ' does not touch the preview, which is still empty.
        optHasColumnheaders.Checked = True
        optUnmappedImportToNotes.Checked = True
    End Sub

    ''' <summary>
    ''' Moving forward stores the page we came from in the target page's Tag, and cmdPrevious
    ''' follows that Tag back. Moving backward leaves Tags alone, so the back chain stays intact.
    ''' Nothing is re-initialized when pageIndex is already selected, which is how a failed ValidateTab
    ''' keeps the user on the same page.
    ''' </summary>
    Private Sub SetTab(ByVal pageIndex As Integer, ByVal movingforward As Boolean)
        If tabWizard.SelectedIndex = pageIndex Then Return
        If movingforward Then
            ' For example, going from page 1 to page 2 stores 1 in page 2's Tag, and Previous on
            ' page 2 returns to page 1.
            tabWizard.TabPages.Item(pageIndex).Tag = tabWizard.SelectedIndex
        End If

        tabWizard.SelectedIndex = pageIndex
        If tabWizard.SelectedIndex = 0 Then
            cmdPrevious.Enabled = False
        Else
            cmdPrevious.Enabled = True
        End If

        If tabWizard.SelectedIndex = tabWizard.TabPages.Count - 1 Then
            cmdNext.Enabled = False
        Else
            cmdNext.Enabled = True
        End If

        tabWizard.Focus()
        ' Runs after the selection change, so InitializeTab sees the new page.
        InitializeTab(pageIndex)

    End Sub

    ''' <summary>
    ''' Sets the Next caption for the page and runs the page's entry work. For the processing page,
    ''' that work is the whole import.
    ''' </summary>
    Private Sub InitializeTab(ByVal pageIndex As Integer)
        Try
            Select Case pageIndex
                Case eWizardPages.eMapFields
                    cmdNext.Text = "Import..."
                Case Else
                    cmdNext.Text = "Next>>"
            End Select

            Select Case pageIndex
                Case eWizardPages.eMapFields
                    Try
                        ' The label is updated only when the path differs, so going back and
                        ' returning with the same file keeps the user's mappings; a new path
                        ' reloads the preview through lblFileName_TextChanged.
                        If txtFileName.Text <> lblFileName.Text Then
                            lblFileName.Text = txtFileName.Text
                        End If
                    Catch exCOM As System.Runtime.InteropServices.COMException
                        MsgBox("Invalid password")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case eWizardPages.eProcessing
                    ' Both buttons stay disabled while the import runs, and FinishedImporting
                    ' later moves to the finish page.
                    cmdPrevious.Enabled = False
                    cmdNext.Enabled = False
                    ImportRecords()
                    Exit Sub
                Case eWizardPages.eFinish
                    cmdPrevious.Enabled = False
                    'set cmdfinish as default exit button
                    cmdExit.Visible = False
            End Select

        Catch ex As Exception
            ' Clears the flag so that Exit closes the form instead of asking about a cancel.
            processing = False
            HandleError(ex, "", False, False)
        End Try

    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        ' A page never reached by moving forward has no Tag, so Val("") gives 0 and Previous
        ' returns to the first page.
        SetTab(Val(tabWizard.TabPages.Item(tabWizard.SelectedIndex).Tag & ""), False)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' If validation fails, ValidateTab returns the current index and SetTab returns early, so
        ' the page stays as it is.
        SetTab(ValidateTab(tabWizard.SelectedIndex), True)
    End Sub

    ''' <summary>
    ''' Returns pageIndex unchanged when validation fails and pageIndex + 1 otherwise, so page order must match
    ''' eWizardPages.
    ''' </summary>
    Private Function ValidateTab(ByVal pageIndex As Integer, Optional ByVal msg As Boolean = True) As Integer
        Dim retval As Integer = pageIndex
        Select Case pageIndex
            Case eWizardPages.eSelectExcelFile
                If txtFileName.Text = "" Then
                    If msg Then
                        MsgBoxes.StandardWarning("You must enter the path to the excel file.", "Missing Info")
                        cmdBrowse.Focus()
                    End If
                    Return retval
                ElseIf Not FenriLio.Functions.Document.FileExists(txtFileName.Text) = True Or Not LCase(txtFileName.Text) Like "*.xls" Then
                    If msg Then
                        MsgBoxes.StandardWarning("Invalid path to excel file.  Please correct.", "Invalid Info")
                        cmdBrowse.Focus()
                    End If
                    Return retval
                End If
            Case eWizardPages.eMapFields
                ' CheckSpreadsheetRequiredFields shows its own warnings, whatever the msg argument
                ' is.
                If Not CheckSpreadsheetRequiredFields() Then
                    Return retval
                End If
        End Select

        ' Every failing path has already returned, so reaching this line always advances; for
        ' example, from eMapFields (1) it moves to eProcessing (2), which starts the import.
        If retval = pageIndex Then retval = pageIndex + 1

        Return retval
    End Function


    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim dialog1 As New OpenFileDialog()
        dialog1.Title = "Select Excel File To Import Records"
        dialog1.Filter = "Microsoft Excel Worksheet (*.xls)|*.xls"
        dialog1.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the current path is kept.
        If Not dialog1.FileName = "" Then
            txtFileName.Text = dialog1.FileName
        End If
    End Sub


    Private Sub HasColumnheaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHasColumnheaders.CheckedChanged
        ' Reacting only when one of the option buttons is the active control keeps programmatic
        ' changes, such as the one in Load, from rebuilding the grids.
        Dim ctl As Object = GetActiveControl(Me)
        If ctl Is optHasColumnheaders Or ctl Is Me.optNoColumnHeaders Then
            RefreshMappingGrid()
        End If
    End Sub

    ''' <summary>
    ''' Returns False instead of throwing when the rename fails, for example when another column
    ''' already has that name; RefreshMappingGrid relies on this to try suffixed names.
    ''' </summary>
    Private Function SetColName(ByVal dt As DataTable, ByVal columnnum As Integer, ByVal name As String) As Boolean
        Try
            dt.Columns(columnnum).ColumnName = name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub RefreshMappingGrid()
        Dim i As Integer
        Dim j As Integer
        Dim tempdt As DataTable
        tempdt = dtSpreadsheetPreview.Copy
        ' With headers, the first row's values become column names; a blank cell gets the
        ' bracketed value GetExcelColNum returns for its 1-based position.
        If optHasColumnheaders.Checked Then
            For i = 0 To tempdt.Columns.Count - 1
                Dim origname As String = CStr(IIf(tempdt.Rows(0).Item(i) & "" = "", _
                                                 "[" & objExcel.GetExcelColNum(i + 1) & "]", _
                                                 tempdt.Rows(0).Item(i) & ""))
                ' Tries the plain name and then numbered suffixes until one is free, so two
                ' columns headed "Rent" become "Rent" and "Rent (2)".
                For j = 1 To Integer.MaxValue
                    If SetColName(tempdt, i, origname & IIf(j = 1, "", " (" & CStr(j) & ")")) Then
                        Exit For
                    End If
                Next
            Next
            ' Removes the header row from the copy only, so the preview shows data rows alone.
            tempdt.Rows(0).Delete()
        End If
        FillGridExWithDataTable(gexSpreadsheetPreview, tempdt, True, False, True, False, False, False)
        ' Unbinds the old mapping before it is replaced.
        gexMapFields.DataSource = Nothing
        dtXLColumns = objExcel.GetXLColumnHeadersDataTable(dtSpreadsheetPreview, optHasColumnheaders.Checked)
        If dtXLColumns.Rows.Count = 0 Then
            MsgBoxes.StandardError("No columns - Invalid Excel File!", "Invalid")
            Exit Sub
        End If
        dtSRFields = GetGridExFields()
        dtMapFields = objExcel.GetMappingFieldGridDatatable(dtXLColumns, dtSRFields, Nothing)
        FillGridExWithDataTable(gexMapFields, dtMapFields, True, False, True, False, False, False)
        gexMapFields.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexMapFields.ColumnAutoResize = True
        ' Turns the TalneVio Field column into a dropdown of the target fields.
        FillGridExDropdown(gexMapFields, dtSRFields, "TalneVio Field", False, True, True, False)
    End Sub

    Private Sub RefreshSpreadsheetPreview()
        Try
            gexSpreadsheetPreview.DataSource = Nothing
            ' Any change of file rebuilds the mapping grid from scratch, so earlier mapping
            ' choices are lost.
            dtSpreadsheetPreview = objExcel.GetXLDataPreviewDataTable(lblFileName.Text)
            If dtSpreadsheetPreview.Rows.Count = 0 Then
                MsgBoxes.StandardError("No records - Invalid Excel File!", "Invalid")
                Exit Sub
            End If
            RefreshMappingGrid()
        Catch exCOM As System.Runtime.InteropServices.COMException
            ' A COM error while reading the workbook is reported as a wrong password. Both names
            ' are cleared, and the user is sent back to the first page; the cleared label does not
            ' trigger a reload.
            MsgBoxes.StandardError("The password you entered is invalid.  Please reselect the file", "TalneVio")
            txtFileName.Text = ""
            lblFileName.Text = ""
            SetTab(eWizardPages.eSelectExcelFile, False)
        Catch ex As Exception
            HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub lblFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileName.TextChanged
        ' An empty label is skipped, which covers the clearing done after a failed load.
        If lblFileName.Text <> "" Then
            RefreshSpreadsheetPreview()
        End If
    End Sub

    Private Sub gexMapFields_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexMapFields.EditingCell
        ' Only the TalneVio Field column may be edited.
        If e.Column.Caption = "Excel Column Name" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ImportRecords()
        Dim SRBLAddressBook As New SRBusinessLogic.SRBLAddressBook
        Dim lastRecord As Long

        ' RecInserted is False unless the import call sets it, and only then are contacts reloaded
        ' below.
        lastRecord = gexrentroll.RowCount
        Dim RecInserted As Boolean


        objExcel.ImportRentRollFromExcelIntoDataTable(gexrentroll.DataSource, GetUnmappedFieldsSetting, optHasColumnheaders.Checked, lblFileName.Text, dtMapFields, locations.Logs, tenantdt, RecInserted, CurrentUserID, IdsForAllContactsLists, _
        CurrentUserContactInfo.UniqueCode, AdminSettings.TeamSettings, MyTeams)
        ' Refetch makes the grid show the rows the import added to its data source.
        gexrentroll.Refetch()

        If RecInserted Then  'added to database

            ' The import may have added tenant contacts, so the Tenant column's value list is
            ' rebuilt from the address book query, with the same user and team scope that was
            ' passed to the import.
            Dim sql As String = SRBLAddressBook.GetContactsForUserSQL(IdsForAllContactsLists, CurrentUserContactInfo.UniqueCode, AdminSettings.TeamSettings, MyTeams, _
                "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0L, 0L, "", "", False)

            FillGridExValueList(gexrentroll, sql, "Tenant", True)

            gexrentroll.Refresh()
            'refresh screen
            If TypeOf caller Is PropertyForm Then
                CType(caller, PropertyForm).RefreshAllContactCombos()
                CType(caller, PropertyForm).gexRentRoll.Refresh()
            ElseIf TypeOf caller Is RentRollForm Then
                CType(caller, RentRollForm).RefreshContactList()
                CType(caller, RentRollForm).gexRentRoll.Refresh()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Converts the two option buttons into the import's setting for spreadsheet columns that have
    ''' no mapping.
    ''' </summary>
    Private Function GetUnmappedFieldsSetting() As SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting
        If optUnmappedImportToNotes.Checked Then
            Return SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting.eImportToNotes
        ElseIf optUnmappedDoNotImport.Checked Then
            Return SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting.eDoNotImport
        End If
    End Function


    ''' <summary>
    ''' Turns a table value into its display word; any value not listed gives Nothing.
    ''' </summary>
    Private Function GetTableText(ByVal i As Integer) As String
        Select Case i
            Case FenriLio.Enums.eTables.ePropertyTable
                Return "Property"
            Case FenriLio.Enums.eTables.eContactTable
                Return "Contacts"
            Case FenriLio.Enums.eTables.eDealTable
                Return "Deals"
        End Select
    End Function

    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the mapped captions "Unit No" and "Unit Type" in the TalneVio Field column, checking
    ''' them in that order, so only the first missing one is reported.
    ''' </summary>
    Private Function CheckSpreadsheetRequiredFields() As Boolean
        'must have unit no, unit type
        CheckSpreadsheetRequiredFields = True
        If Not FindInGridex(gexMapFields, "TalneVio Field", "Unit No", -1, False, False) Then
            MsgBoxes.StandardWarning("You must map the Unit No Field.", "Required Fields Check")
            Return False
        ElseIf Not FindInGridex(gexMapFields, "TalneVio Field", "Unit Type", -1, False, False) Then
            MsgBoxes.StandardWarning("You must map the Unit Type Field.", "Required Fields Check")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only visible columns with a non-blank caption can be mapped. Value holds the column key and
    ''' both Display and Code hold the caption, so the dropdown shows captions and stores keys.
    ''' </summary>
    Private Function GetGridExFields() As DataTable
        Dim i As Integer
        Dim newRow As DataRow
        Dim dt As New DataTable
        'add new columns
        dt.Columns.Add("Value")
        dt.Columns.Add("Display")
        dt.Columns.Add("Code")
        For i = 0 To gexrentroll.RootTable.Columns.Count - 1
            If gexrentroll.RootTable.Columns(i).Visible And Trim(gexrentroll.RootTable.Columns(i).Caption) <> "" Then
                newRow = dt.NewRow()
                newRow.Item("Value") = gexrentroll.RootTable.Columns(i).Key
                newRow.Item("Display") = gexrentroll.RootTable.Columns(i).Caption
                newRow.Item("Code") = gexrentroll.RootTable.Columns(i).Caption
                dt.Rows.Add(newRow)
            End If
        Next
        Return dt
    End Function
End Class
