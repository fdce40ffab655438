' Runs a multi-page import wizard that brings spreadsheet rows into the contacts, properties or
' leads tables, or lets the user view, undo or redo earlier import batches. The Next button asks
' ValidateTab for the target page and passes it to SetTab. SetTab records the page it came from,
' so Previous can return to it, then InitializeTab prepares the newly shown page. Reaching page 8
' starts the work through objExcel, whose events drive the progress bar and set the shared
' processing flag; when the work finishes, the wizard moves to page 9. The map, batch and mode
' fields (themapuc, bt, procmode) carry the user's choices from page to page.
Imports FenriLio.Functions
Imports FenriLio.Constants
Imports FenriLio.Enums
Imports ZallaLix.clsSYSATRAGlobal
Imports ZallaLix.Global
Imports FenriLio.PublicVariables
Imports TalneVio.Global
Imports TalneVio.Global.Functions

Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Opens the wizard as a modal dialog, so the call returns only after the form closes.
    ''' </summary>
    Public Shared Sub OpenForm()
        Dim objform As New ExcelImportForm
        objform.ShowDialog()

    End Sub

    ''' <summary>
    ''' While an import or undo is running, this asks for confirmation and then asks objExcel to
    ''' cancel; otherwise it closes the form by disposing it. Afterwards, if the wizard has not yet
    ''' reached the processing page (8) and a map key is held, that saved map is deleted.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If processing Then
            If StandardQuestion("Are you sure you want to cancel?", MsgBoxStyle.YesNo, "Cancel?") = MsgBoxResult.Yes Then
                canceled = True
                objExcel.CancelProcessing()
            End If
        Else
            Me.Dispose()
        End If

        If Not Me.tabWizard.SelectedIndex >= 8 And Not themapuc = 0 Then
            'We will need to delete the Map that was just saved
            Dim objEIM As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")
            objEIM.DeleteExcelImportMap(themapuc, True)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the batch count label in step with the grid, including after each refill in
    ''' RefreshImportedBatchList.
    ''' </summary>
    Private Sub gexImportedBatches_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexImportedBatches.RowCountChanged
        Me.lblImportedBatchCount.Text = gexImportedBatches.RowCount & " Imported Batch(es)"
    End Sub

    ''' <summary>
    ''' Releases the form and drops the objExcel reference so its events no longer reach this form.
    ''' </summary>
    Private Sub ExcelImportForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        Me.Dispose()
        objExcel = Nothing

    End Sub

    ''' <summary>
    ''' Raised when objExcel starts a run; it sets processing, which changes what the Exit button
    ''' does. It then resets the progress bar to zero on a fixed PROGRESSBARMAX scale rather than
    ''' TotalCount, and DoEvents lets the label and bar repaint before the work continues.
    ''' </summary>
    Private Sub objExcel_InitializedProcess(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExcel.InitializedProcess

        processing = True
        If Me.Visible Then
            Me.lblStatus.Visible = True
            Me.lblStatus.Text = StatusCaption
            Me.ProgressBar1.Visible = True
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Maximum = PROGRESSBARMAX
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Clears processing, fills and then hides the progress bar, and reports the result. On failure
    ''' the user may open the log file that objExcel passed in. Either way the wizard then moves
    ''' forward to the final page, 9.
    ''' </summary>
    Private Sub objExcel_FinishedImporting(ByVal Success As Boolean, ByVal NumRecordsImported As Integer, ByVal NumRecordsRejected As Integer, ByVal logfile As String) Handles objExcel.FinishedImporting
        processing = False

        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        Me.ProgressBar1.Visible = False
        Me.lblStatus.Visible = False
        Application.DoEvents()

        If Success Then
            Call StandardInformation("Imported " & NumRecordsImported & " records successfully to " & GetTableText(Val(GetComboSelectionValue(Me.cmbImportType))) & " table.", "Import")
        Else
            Dim msgResult As MsgBoxResult = StandardQuestion("# Records Imported: " & NumRecordsImported & vbNewLine & "# Records Rejected: " & NumRecordsRejected & vbNewLine & "Errors have occurred in the import.  Would you like to view the log file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Errors")
            If msgResult = MsgBoxResult.Yes Then
                ViewDocument(logfile, False)
            End If
        End If

        Call SetTab(9, True)

    End Sub

    ''' <summary>
    ''' For a pure undo, this is where the wizard moves to page 9. For a redo, InitializeTab calls
    ''' ImportRecords after UndoBatch, so moving to the last page is left to
    ''' objExcel_FinishedImporting.
    ''' </summary>
    Private Sub objExcel_FinishedUndoing() Handles objExcel.FinishedUndoing
        processing = False

        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        Me.ProgressBar1.Visible = False
        Me.lblStatus.Visible = False
        Application.DoEvents()

        If procmode = eProcessingMode.eUndoingBatch Then
            Call SetTab(9, True)
        End If

    End Sub

    ''' <summary>
    ''' Scales the progress to the bar's maximum. For example, Count 25 of TotalCount 100 sets the
    ''' bar to a quarter of PROGRESSBARMAX. A TotalCount of 0 is skipped to avoid dividing by zero,
    ''' and nothing is updated while the form is hidden.
    ''' </summary>
    Private Sub objExcel_ProcessedItem(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExcel.ProcessedItem
        If Me.Visible Then
            If Not TotalCount = 0 Then
                Me.ProgressBar1.Value = Count / TotalCount * ProgressBar1.Maximum
                Me.lblStatus.Text = StatusCaption
                Application.DoEvents()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the Users combo with login users and the Salesperson combo with contacts, then
    ''' preselects the current user in each. The UNION adds a blank-valued "&lt;&lt;Company
    ''' Contacts&gt;&gt;" row. Ordering by the constant first column (1 before 2) keeps that row at
    ''' the top, and the rest are sorted by display name.
    ''' </summary>
    Private Sub RefreshUsersAndSalespeopleCombo()
        'First take care of all of the salesperson and users ( [Users] combos )
        Dim strFrom As String

        ' The team settings are compared as the text "True". Only when teams are enabled and
        ' filtering is on are the users limited to address-book entries linked to one of the teams
        ' listed in MyTeams.
        If AdminSettings.TeamSettings.EnableTeams = "True" Then
            If AdminSettings.TeamSettings.FilterByTeams = "True" Then
                strFrom = "SELECT 2, UserID AS Value, ABookFileAS AS Display FROM tblUserSecurity INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode " & _
                          "INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode  " & _
                          "WHERE ABRT.TeamUC_FK IN (" & MyTeams & ") " & _
                        " UNION SELECT 1, '' AS Value, '<<Company Contacts>>' AS Display ORDER BY 1,3"
            Else
                strFrom = "SELECT 2, UserID AS Value, ABookFileAS AS Display FROM tblUserSecurity INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode" & _
                           " UNION SELECT 1, '' AS Value, '<<Company Contacts>>' AS Display ORDER BY 1,3"
            End If
        Else
            strFrom = "SELECT 2, UserID AS Value, ABookFileAS AS Display FROM tblUserSecurity INNER JOIN tblAddressBook ON tblUserSecurity.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode" & _
                       " UNION SELECT 1, '' AS Value, '<<Company Contacts>>' AS Display ORDER BY 1,3"
        End If

        FillComboboxWithSql(Me.cmbUsers, strFrom, True, False)
        SetComboSelectionValue(Me.cmbUsers, CurrentUserID)

        ' The salesperson list SQL is built by the business layer from the current user, that
        ' user's contact key and the team settings, and returns Value/Display columns for the
        ' combo.
        strFrom = New SRBusinessLogic.SRBLAddressBook().GetContactsForUserSQL(CurrentUserID, CurrentUserContactInfo.UniqueCode, AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 18, "", "", False)

        FillComboboxWithSql(Me.cmbSalesperson, strFrom, True, False)
        SetComboSelectionValue(Me.cmbSalesperson, CurrentUserContactInfo.UniqueCode)

    End Sub

    ''' <summary>
    ''' The lists are filled before the first page is shown. The radio defaults set here are the
    ''' ones ValidateTab and the import settings page later read.
    ''' </summary>
    Private Sub ExcelImportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetupImportTypeList()
        Call RefreshImportedBatchList()
        Call RefreshUsersAndSalespeopleCombo()

        ' The tab headers are hidden, so the user can move between pages only through Next and
        ' Previous, which go through SetTab.
        Me.tabWizard.ShowTabs = False
        Call SetTab(0, False)

        Me.optImportNewBatch.Checked = True
        Me.optHasColumnheaders.Checked = True

        Me.optUnmappedImportToNotes.Checked = True

        Me.optDuplicateDoNotImport.Checked = True

        Me.optQuickAddImportWithQuickAdd.Checked = True

    End Sub

    ''' <summary>
    ''' Loads the batches visible to the current user, newest first. The batch key is returned as
    ''' HiddenUC, and the source file column is reduced by the database function
    ''' udf_getfilepathfilename.
    ''' </summary>
    Private Sub RefreshImportedBatchList()
        Dim sql As String

        Dim selectstring As String = "ImportBatchUC AS HiddenUC, " & _
                                    "ImportBatchImportDateTime AS [Date], " & _
                                    "ImportBatchImportUserLogin_FK AS [User], " & _
                                    "TableDisplayName AS [Import Type], " & _
                                    "ImportBatchName AS [Batch Name], " & _
                                    "ImportBatchNumRecordsImported AS [# Imported], " & _
                                    "ImportBatchNumRecordsRejected AS [# Rejected], " & _
                                    "dbo.udf_getfilepathfilename(ImportBatchSourceFileName) AS [Source File]"

        Dim orderby As String = "ImportBatchImportDateTime DESC"

        Dim fromstr As String = "INNER JOIN tblTables ON IB.ImportBatchTableUC_FK=tblTables.TableUC"

        Dim wherestr As String
        ' When the Leads feature is off, batches imported into the Leads table are left out of the
        ' list.
        If CustomFeatures.Leads = "False" Then
            wherestr = "TableDisplayName <> 'Leads'"
        Else
            wherestr = ""
        End If

        sql = New SRBusinessLogic.SRBLImportBatch().GetImportBatchesForUserSQL(selectstring, orderby, fromstr, wherestr)
        FillGridExWithSql(Me.gexImportedBatches, sql, True, True, True, False, True, False, False, False, False)

        ' Viewing or managing batches is only offered when at least one batch exists, so page 0
        ' cannot route to the batch pages with an empty list.
        If Me.gexImportedBatches.RowCount = 0 Then
            Me.optViewManageImportedBatch.Enabled = False
        Else
            Me.optViewManageImportedBatch.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the import type choices from two comma lists that Split pairs by position: the table
    ''' enum values become Value and the names become Display. Basic software, or a disabled Leads
    ''' feature, limits the choices to Contacts and Properties.
    ''' </summary>
    Private Sub SetupImportTypeList()

        Dim SRFieldsList As String
        Dim SRIDList As String

        Dim objUS As New SRBusinessLogic.SRBLUserSecurity

        If SoftwareLevel = eSoftwareLevel.eBasic Or CustomFeatures.Leads = "False" Then
            SRFieldsList = "Contacts,Properties"
            SRIDList = eTables.eContactTable & "," & eTables.ePropertyTable
        Else
            SRFieldsList = "Contacts,Properties,Leads"
            SRIDList = eTables.eContactTable & "," & eTables.ePropertyTable & "," & eTables.eABookRelatedCriteriaTable
        End If

        Dim dt As DataTable = MakeIntoDataTable(Split(SRIDList, ","), Split(SRFieldsList, ","))

        ' The selection is cleared before the data source is swapped.
        Me.cmbImportType.SelectedValue = Nothing
        Me.cmbImportType.DataSource = dt
        Me.cmbImportType.DisplayMember = "Display"
        Me.cmbImportType.ValueMember = "Value"

    End Sub

    ''' <summary>
    ''' Does nothing when asked for the page already shown, which is how a failed ValidateTab leaves
    ''' the wizard in place. On a forward move, the page being left is stored in the target page's
    ''' Tag, so Previous returns there. For example, going from 3 straight to 5 stores 3 on page 5,
    ''' so Previous skips page 4.
    ''' </summary>
    Private Sub SetTab(ByVal pageIndex As Integer, ByVal movingforward As Boolean)

        If Me.tabWizard.SelectedIndex = pageIndex Then
            Exit Sub
        End If

        If movingforward Then
            Me.tabWizard.TabPages.Item(pageIndex).Tag = Me.tabWizard.SelectedIndex
        End If

        Me.tabWizard.SelectedIndex = pageIndex

        ' Previous is disabled on the first page and Next on the last. InitializeTab may then
        ' change both again for pages 8 and 9.
        If Me.tabWizard.SelectedIndex = 0 Then
            Me.cmdPrevious.Enabled = False
        Else
            Me.cmdPrevious.Enabled = True
        End If

        If Me.tabWizard.SelectedIndex = Me.tabWizard.TabPages.Count - 1 Then
            Me.cmdNext.Enabled = False
        Else
            Me.cmdNext.Enabled = True
        End If

        Me.tabWizard.Focus()

        Call InitializeTab(pageIndex)

    End Sub

    ''' <summary>
    ''' Runs the page-specific setup after SetTab has switched pages. Any exception is reported and
    ''' clears processing, so Exit goes back to closing the form instead of asking to cancel.
    ''' </summary>
    Private Sub InitializeTab(ByVal pageIndex As Integer)
        Try
            Select Case pageIndex
                Case 5
                    ' On the import settings page, the Next button starts the import, because
                    ' ValidateTab sends page 5 to page 8.
                    Me.cmdNext.Text = "Import..."
                Case Else
                    Me.cmdNext.Text = "Next>>"
            End Select

            Select Case pageIndex
                ' The file page shows the typed path for a new import, or the stored source file
                ' of the batch being redone.
                Case 3
                    If procmode = eProcessingMode.eImporting Then
                        Try
                            If Not txtFileName.Text = lblFileName.Text Then
                                lblFileName.Text = txtFileName.Text
                            End If
                        Catch ex As Exception
                            HandleError(ex, "", False, False)
                        End Try
                    ElseIf procmode = eProcessingMode.eRedoingBatch Then
                        Dim sourcefile As String = GetSourceFileLocation()

                        If Not sourcefile = lblFileName.Text Then
                            lblFileName.Text = sourcefile
                        End If
                    End If

                Case 4 'Mapping Screen

                Case 5 'Import Settings Screen
                    ' The table type comes from the combo for a new import, or from the loaded
                    ' batch (bt) when redoing.
                    Dim importtype As Long
                    If procmode = eProcessingMode.eImporting Then
                        importtype = Val(GetComboSelectionValue(Me.cmbImportType))
                    Else
                        importtype = CLng(bt.ImportBatchTableUC_FK)
                    End If

                    ' Leads imports are locked to "do not import duplicates". Both duplicate
                    ' choices are disabled so the user cannot change that setting.
                    If importtype = eTables.eABookRelatedCriteriaTable Then
                        'Leads cannot be run with dupilicate settings
                        Me.optDuplicateDoNotImport.Checked = True
                        Me.optDuplicateDoNotImport.Enabled = False
                        Me.optDuplicateImportAsNew.Enabled = False
                    Else
                        Me.optDuplicateDoNotImport.Enabled = True
                        Me.optDuplicateImportAsNew.Enabled = True
                    End If

                    ' Pro-level option groups are shown only for the matching table. One visible
                    ' group sits at Left 147. When property and contact groups are both shown (a
                    ' property import with an entry type field mapped), they are placed side by
                    ' side at 16 and 288.
                    If SoftwareLevel >= eSoftwareLevel.ePro Then
                        If importtype = eTables.ePropertyTable Then
                            Me.gbPropertyProPlusOptions.Visible = True
                            Me.gbPropertyProPlusOptions.Left = 147
                        Else
                            Me.gbPropertyProPlusOptions.Visible = False
                        End If

                        If importtype = eTables.eContactTable Then
                            Me.gbContactProPlusOptions.Visible = True
                            Me.lblContactProPlusOptions.Text = "Contacts should be imported as:"
                            Me.gbContactProPlusOptions.Left = 147
                        ElseIf importtype = eTables.ePropertyTable And AreContactFieldsBeingImported() Then
                            Me.lblContactProPlusOptions.Text = "Contacts (of Properties) should be:"
                            Me.gbPropertyProPlusOptions.Left = 16
                            Me.gbContactProPlusOptions.Left = 288

                            Me.gbContactProPlusOptions.Visible = True
                        Else
                            Me.gbContactProPlusOptions.Visible = False
                        End If


                    Else
                        Me.gbPropertyProPlusOptions.Visible = False
                        Me.gbContactProPlusOptions.Visible = False
                    End If

                ' The batch verification page reloads its data each time it is shown.
                Case 7 'Batch Verification Screen
                    RefreshBatch()

                ' Navigation is disabled while the work runs. A redo first undoes the old batch
                ' and then imports again.
                Case 8
                    Me.cmdPrevious.Enabled = False
                    Me.cmdNext.Enabled = False

                    Select Case procmode
                        Case eProcessingMode.eImporting
                            ImportRecords()
                        Case eProcessingMode.eRedoingBatch
                            UndoBatch()
                            ImportRecords()
                        Case eProcessingMode.eUndoingBatch
                            UndoBatch()
                    End Select

                    ' If the main window is showing the property, contact or transaction grid, its
                    ' folder is reloaded so it includes the imported or removed records.
                    If TalneVioApp.MainForm.CurrentContentView.Name = "PropertiesGridEXView" Or TalneVioApp.MainForm.CurrentContentView.Name = "ContactsGridEXView" Or TalneVioApp.MainForm.CurrentContentView.Name = "TransactionsGridEXView" Then
                        TalneVioApp.MainForm.CurrentFolder.Load()
                    End If

                ' On the final page, Previous and Exit are removed; closing is left to the
                ' remaining controls.
                Case 9
                    Me.cmdPrevious.Enabled = False
                    Me.cmdExit.Visible = False

            End Select


        Catch ex As Exception
            processing = False
            HandleError(ex, "", False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Treats contact fields as being imported when any extra field row's "TalneVio Field" contains
    ''' "entry type", ignoring case. With no match, or no rows, the function falls through and
    ''' returns False.
    ''' </summary>
    Private Function AreContactFieldsBeingImported() As Boolean

        For i As Integer = 0 To Me.dtExtraFields.Rows.Count - 1
            If LCase(dtExtraFields.Rows(i).Item("TalneVio Field")) Like "*entry type*" Then
                Return True
            End If
        Next

    End Function

    ''' <summary>
    ''' Goes back to the page number stored in the current page's Tag by SetTab. An empty Tag
    ''' becomes "", and Val turns that into 0, the first page.
    ''' </summary>
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        Dim prevnum As Integer = Val(Me.tabWizard.TabPages.Item(Me.tabWizard.SelectedIndex).Tag & "")

        Call SetTab(prevnum, False)
    End Sub

    ''' <summary>
    ''' ValidateTab returns the current page when a check fails, and SetTab then does nothing.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Call SetTab(ValidateTab(Me.tabWizard.SelectedIndex), True)
    End Sub

    ''' <summary>
    ''' Returns the tab to show next. On failed validation it returns pageIndex unchanged. When msg is
    ''' False, no warning is shown and focus is not moved.
    ''' </summary>
    Private Function ValidateTab(ByVal pageIndex As Integer, Optional ByVal msg As Boolean = True) As Integer
        ' Begins as the current page. Pages without their own case, and checks that pass without
        ' choosing a page, end with pageIndex + 1 at the bottom.
        Dim nexttabnum As Integer = pageIndex

        Select Case pageIndex
            ' Page 0 branches: a new import goes to page 1, and managing existing batches jumps to
            ' page 6.
            Case 0
                If Me.optImportNewBatch.Checked Then
                    nexttabnum = 1
                ElseIf Me.optViewManageImportedBatch.Checked Then
                    nexttabnum = 6
                Else
                    If msg Then
                        StandardWarning("You must select whether you want to import new records or view/manage batches that were already imported.", "Missing Info")
                        Me.optImportNewBatch.Focus()
                    End If
                    Return nexttabnum
                End If

            Case 1
                If Me.cmbImportType.SelectedIndex = -1 Then
                    If msg Then
                        StandardWarning("You must select import type.", "Missing Info")
                        Me.cmbImportType.Focus()
                    End If
                    Return nexttabnum
                End If

            ' Only an existing file ending in .xls (any case) is accepted, matching the Browse
            ' dialog's filter. Passing this check fixes the mode to a new import.
            Case 2
                If Me.txtFileName.Text = "" Then
                    If msg Then
                        StandardWarning("You must enter the path to the excel file.", "Missing Info")
                        Me.cmdBrowse.Focus()
                    End If
                    Return nexttabnum
                Else
                    If Not FileExists(Me.txtFileName.Text) Or Not LCase(Me.txtFileName.Text) Like "*.xls" Then
                        If msg Then
                            StandardWarning("Invalid path to excel file.  Please correct.", "Invalid Info")
                            Me.cmdBrowse.Focus()
                        End If
                        Return nexttabnum
                    End If

                    procmode = eProcessingMode.eImporting

                End If

            ' After the spreadsheet checks pass, the mapping page is skipped when the extra
            ' required fields are already satisfied: a new import goes to page 5 and a redo goes
            ' straight to page 8. Otherwise the wizard advances to page 4.
            Case 3
                If Not CheckSpreadsheetRequiredFields() Then
                    Return nexttabnum
                End If

                If CheckExtraRequiredFields() Then
                    If procmode = eProcessingMode.eImporting Then
                        nexttabnum = 5
                    ElseIf procmode = eProcessingMode.eRedoingBatch Then
                        nexttabnum = 8
                    End If
                End If

            Case 4
                If Not CheckRequiredFieldsEntered() Then
                    Return nexttabnum
                End If

            ' A batch name is required. Page 8 is then chosen directly, and showing that page
            ' starts the processing.
            Case 5
                If Me.txtBatchName.Text = "" Then
                    If msg Then
                        StandardWarning("You must enter a name for this batch of records to be imported.", "Missing Info")
                        Me.txtBatchName.Focus()
                    End If
                    Return nexttabnum
                End If
                nexttabnum = 8

            Case 7
                nexttabnum = 9

        End Select

        ' If no case moved the target, advance one page. For example, page 4 with all required
        ' fields entered goes to 5.
        If nexttabnum = pageIndex Then
            nexttabnum += 1
        End If

        'Return the next tab num to set to
        Return nexttabnum

    End Function

    ''' <summary>
    ''' If the dialog is cancelled, FileName is empty and the existing path is kept.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim ofd As New System.Windows.Forms.OpenFileDialog

        ofd.Title = "Select Excel File To Import Records"
        ofd.Filter = "Microsoft Excel Worksheet (*.xls)|*.xls"

        ofd.ShowDialog()

        If Not ofd.FileName = "" Then
            Me.txtFileName.Text = ofd.FileName
        End If

    End Sub

    ''' <summary>
    ''' The mapping grid is rebuilt only when one of the header options is the active control. A
    ''' change made from code while focus is elsewhere therefore does not trigger a rebuild.
    ''' </summary>
    Private Sub HasColumnheaders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHasColumnheaders.CheckedChanged

        Dim ctl As Object = GetActiveControl(Me)
        If ctl Is Me.optHasColumnheaders Or ctl Is Me.optNoColumnHeaders Then
            RefreshMappingGrid()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when renaming throws, for example because a DataTable already has a column
    ''' with that name. RefreshMappingGrid relies on this to find a unique name.
    ''' </summary>
    Private Function SetColName(ByVal dt As DataTable, ByVal columnnum As Integer, ByVal name As String) As Boolean
        Try
            dt.Columns(columnnum).ColumnName = name
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the preview and mapping grids from dtSpreadsheetPreview. Any loaded map is cleared
    ''' first, because the columns may have changed.
    ''' </summary>
    Private Sub RefreshMappingGrid()

        Call UnloadMapInfo()

        Dim tabletype As Long = GetImportTableType()

        ' A copy is changed, so dtSpreadsheetPreview keeps its first row for
        ' GetXLColumnHeadersDataTable below.
        Dim tempdt As DataTable = Me.dtSpreadsheetPreview.Copy

        'First set the Datatable headers for the SpreadsheetPreview grid

        If Me.optHasColumnheaders.Checked Then
            For i As Integer = 0 To tempdt.Columns.Count - 1
                ' A blank header cell is named after its spreadsheet column, shown in brackets.
                ' Repeated names get a numeric suffix: two "Phone" headers become "Phone" and
                ' "Phone (2)". The header row is then deleted from the copy.
                Dim tempname As String = CStr(IIf(tempdt.Rows.Item(0).Item(i) & "" = "", "[" & objExcel.GetExcelColNum(i + 1) & "]", tempdt.Rows.Item(0).Item(i) & ""))

                Dim j As Integer = 1
                Do
                    If SetColName(tempdt, i, tempname & IIf(j = 1, "", " (" & j & ")")) Then
                        'All Set!
                        Exit Do
                    End If
                    j += 1
                Loop

            Next
            tempdt.Rows.Item(0).Delete()
        End If

        FillGridExWithDataTable(Me.gexSpreadsheetPreview, tempdt, True, False, True, False, False, False)

        Me.gexMapFields.DataSource = Nothing

        Me.dtXLColumns = objExcel.GetXLColumnHeadersDataTable(Me.dtSpreadsheetPreview, Me.optHasColumnheaders.Checked)
        If dtXLColumns.Rows.Count = 0 Then
            'There are no columns on this file to import
            StandardError("No columns - Invalid Excel File!", "Invalid")
            Exit Sub
        End If
        ' The list of target fields depends on the chosen table type.
        Me.dtSRFields = objExcel.GetImportFieldCodeDataTable(CType(tabletype, eTables))


        ' A new import (no batch loaded) builds an editable mapping grid with the target fields as
        ' a dropdown. A redo selects and loads the map that was saved with the batch.
        If Me.bt Is Nothing Then

            dtMapFields = objExcel.GetMappingFieldGridDatatable(Me.dtXLColumns, Me.dtSRFields, Nothing)
            FillGridExWithDataTable(Me.gexMapFields, Me.dtMapFields, True, False, True, False, False, False)

            Me.gexMapFields.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            Me.gexMapFields.ColumnAutoResize = True

            FillGridExDropdown(Me.gexMapFields, Me.dtSRFields, "TalneVio Field", False, True, True, False)

            Call RefreshSavedMaps()

        Else

            Call RefreshSavedMaps()
            SetComboSelectionValue(Me.cmbSavedMaps, bt.ImportBatchExcelImportMapUC_FK)
            Call LoadMap(CLng(bt.ImportBatchExcelImportMapUC_FK))

        End If

    End Sub

    ''' <summary>
    ''' Clears the loaded map state. themapuc is what cmdExit_Click checks before deleting a map,
    ''' and themapchanged is reset to False.
    ''' </summary>
    Private Sub UnloadMapInfo()

        Me.themapuc = Nothing
        Me.themapname = ""
        Me.themapchanged = False

        Me.lblMapLoaded.Text = ""
    End Sub

    ''' <summary>
    ''' Lists only named saved maps for the current table type. The saved-maps group is disabled
    ''' when there are none.
    ''' </summary>
    Private Sub RefreshSavedMaps()

        Dim tabletype As Long = GetImportTableType()

        Dim sql As String = New SRBusinessLogic.SRBLExcelImportMap().GetExcelImportMapsForUserSQL("EIM.ExcelImportMapUC AS Value, EIM.ExcelImportMapName AS Display", _
                                                                                      "EIM.ExcelImportMapName", "", _
                                                                                      "Coalesce(ExcelImportMapName, '')<>'' AND ExcelImportMapTableUC_FK=" & tabletype)

        FillComboboxWithSql(Me.cmbSavedMaps, sql, True, False)

        If Me.cmbSavedMaps.Items.Count = 0 Then
            Me.gbSavedMaps.Enabled = False
        Else
            Me.gbSavedMaps.Enabled = True
        End If

    End Sub

End Class
