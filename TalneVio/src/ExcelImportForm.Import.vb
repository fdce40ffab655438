' Loads a preview of the chosen Excel file, checks that the column mapping covers the fields each
' table needs, offers to save that mapping as a named map, and hands everything to
' objExcel.ImportFromExcel, either as a new import or as a re-run of an earlier batch. Setting
' lblFileName triggers the preview load and the mapping grid refresh. ImportRecords collects the
' option-button choices through the Get*Setting functions and passes them with dtMapFields and
' dtExtraFields. RefreshBatch loads bt, which ImportRecords reads in redo mode. themapname,
' themapuc and themapchanged track the loaded map; CheckSpreadsheetRequiredFields can change
' themapuc, the value ImportRecords passes along.
Imports FenriLio
Imports FenriLio.Enums

Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    Private Sub RefreshSpreadsheetPreview()
        Try
            ' The grid is detached before the reload, so if reading the file throws, the grid
            ' shows nothing rather than the previous file's rows.
            Me.gexSpreadsheetPreview.DataSource = Nothing
            Me.dtSpreadsheetPreview = objExcel.GetXLDataPreviewDataTable(Me.lblFileName.Text)
            ' An empty sheet stops here, before RefreshMappingGrid, so the mapping grid is not
            ' rebuilt for a file with no rows.
            If dtSpreadsheetPreview.Rows.Count = 0 Then
                TalneVio.Global.MsgBoxes.StandardError("No records - Invalid Excel File!", "Invalid")
                Exit Sub
            End If
            RefreshMappingGrid()
        Catch ex As Runtime.InteropServices.COMException
            ' Only this exact Excel message is treated as a wrong password; any other COMException
            ' goes to the generic handler below.
            If ex.Message = "The password you supplied is not correct. Verify that the CAPS LOCK key is off and be sure to use the correct capitalization." Then
                TalneVio.Global.MsgBoxes.StandardError("The password you entered is invalid.  Please reselect the file", "TalneVio")
                Me.txtFileName.Text = ""
                ' Clearing the label raises lblFileName_TextChanged, but that handler skips empty
                ' text, so no second preview load is started.
                Me.lblFileName.Text = ""
                Me.SetTab(2, False)
            Else
                TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try
    End Sub

    Private Sub lblFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFileName.TextChanged
        ' Empty text occurs when RefreshSpreadsheetPreview clears the file after a wrong password,
        ' and it must not trigger another load.
        If Not Me.lblFileName.Text = "" Then
            RefreshSpreadsheetPreview()
        End If
    End Sub

    Private Sub gexMapFields_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexMapFields.EditingCell
        ' Cancelling the edit makes the source column read-only, so only the target side of each
        ' mapping row can be changed.
        If e.Column.Caption = "Excel Column Name" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ImportRecords()

        '---First, set the table
        Dim TableUC As Long
        ' If procmode is neither mode, TableUC keeps its default of 0.
        If procmode = eProcessingMode.eImporting Then
            TableUC = GetImportTableType()
        ElseIf procmode = eProcessingMode.eRedoingBatch Then
            TableUC = CLng(bt.ImportBatchTableUC_FK)
            ' A Leads batch is re-run into the contact table; whether the records are leads is
            ' passed separately by the lead flag in the call below, taken from
            ' txtImportedBatchTable, which RefreshBatch filled through GetTableText.
            If TableUC = Enums.eTables.eLeadsTable Then
                TableUC = Enums.eTables.eContactTable
            End If
        End If

        Dim specificUserID As String
        specificUserID = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbUsers)

        Dim thecreateduserid As String
        ' For contacts, the creating user is the user chosen in cmbUsers, or the current user when
        ' nothing is selected (empty string). Every other table always uses the current user.
        If TableUC = Enums.eTables.eContactTable Then
            thecreateduserid = specificUserID
            If thecreateduserid = "" Then
                thecreateduserid = FenriLio.PublicVariables.CurrentUserID
            End If
        Else
            thecreateduserid = FenriLio.PublicVariables.CurrentUserID
        End If

        If procmode = eProcessingMode.eImporting Then
            ' The two calls differ only in the lead flag. Here it comes from cmbImportType
            ' matching eLeadsTable; in redo mode it comes from the batch's table text. Val turns
            ' an empty or non-numeric salesperson selection into 0.
            Me.objExcel.ImportFromExcel(TableUC, GetDupSetting(), GetQuickAddSetting(), GetUnmappedFieldsSetting(), Me.optHasColumnheaders.Checked, Me.txtBatchName.Text, thecreateduserid, Me.lblFileName.Text, Me.dtMapFields, FenriLio.PublicVariables.locations.Logs, FenriLio.PublicVariables.locations.SourceFiles, Me.dtExtraFields, IIf(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbImportType) = Enums.eTables.eLeadsTable, True, False), Me.optContactPrivate.Checked, specificUserID, GetPropertyTypeBlankSetting(), GetPropertyTypeUnmatchedSetting(), Me.optPropertyPrivate.Checked, Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbSalesperson)), themapuc, ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation)
        ElseIf procmode = eProcessingMode.eRedoingBatch Then
            Me.objExcel.ImportFromExcel(TableUC, GetDupSetting(), GetQuickAddSetting(), GetUnmappedFieldsSetting(), Me.optHasColumnheaders.Checked, Me.txtBatchName.Text, thecreateduserid, Me.lblFileName.Text, Me.dtMapFields, FenriLio.PublicVariables.locations.Logs, FenriLio.PublicVariables.locations.SourceFiles, Me.dtExtraFields, IIf(Me.txtImportedBatchTable.Text = "Leads", True, False), Me.optContactPrivate.Checked, specificUserID, GetPropertyTypeBlankSetting(), GetPropertyTypeUnmatchedSetting(), Me.optPropertyPrivate.Checked, Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(Me.cmbSalesperson)), themapuc, ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation)
        End If
    End Sub

    ''' <summary>
    ''' When neither option is checked, the function ends without a Return and yields the enum's
    ''' default value. The other option readers below behave the same way when nothing matches.
    ''' </summary>
    Private Function GetDupSetting() As SRBusinessLogic.SRBLExcel.eDuplicateSetting
        If Me.optDuplicateDoNotImport.Checked Then
            Return SRBusinessLogic.SRBLExcel.eDuplicateSetting.eDoNotImport
        ElseIf Me.optDuplicateImportAsNew.Checked Then
            Return SRBusinessLogic.SRBLExcel.eDuplicateSetting.eImportAsNew
        End If
    End Function

    Private Function GetQuickAddSetting() As SRBusinessLogic.SRBLExcel.eQuickAddSetting
        If Me.optQuickAddDoNotImport.Checked Then
            Return SRBusinessLogic.SRBLExcel.eQuickAddSetting.eDoNotImport
        ElseIf Me.optQuickAddImportWithoutQuickAdd.Checked Then
            Return SRBusinessLogic.SRBLExcel.eQuickAddSetting.eImportWithoutQuickAdd
        ElseIf Me.optQuickAddImportWithQuickAdd.Checked Then
            Return SRBusinessLogic.SRBLExcel.eQuickAddSetting.eImportWithQuickAdd
        End If
    End Function

    Private Function GetPropertyTypeBlankSetting() As SRBusinessLogic.SRBLExcel.ePropertyTypeBlankSetting
        ' While the property-type group is disabled, its option buttons are ignored and
        ' eUseDefault is returned regardless of which one is checked.
        If Me.gbPropertyTypeOptions.Enabled Then
            If Me.optPropertyTypeBlanksUseDefault.Checked Then
                Return SRBusinessLogic.SRBLExcel.ePropertyTypeBlankSetting.eUseDefault
            ElseIf Me.optPropertyTypeBlanksDoNotImport.Checked Then
                Return SRBusinessLogic.SRBLExcel.ePropertyTypeBlankSetting.eDoNotImport
            End If
        Else
            Return SRBusinessLogic.SRBLExcel.ePropertyTypeBlankSetting.eUseDefault
        End If
    End Function

    Private Function GetPropertyTypeUnmatchedSetting() As SRBusinessLogic.SRBLExcel.ePropertyTypeUnmatchedSetting
        ' Follows the same rule as GetPropertyTypeBlankSetting: a disabled group always gives
        ' eUseDefault.
        If Me.gbPropertyTypeOptions.Enabled Then
            If Me.optPropertyTypeUnmatchedUseDefault.Checked Then
                Return SRBusinessLogic.SRBLExcel.ePropertyTypeUnmatchedSetting.eUseDefault
            ElseIf Me.optPropertyTypeUnmatchedDoNotImport.Checked Then
                Return SRBusinessLogic.SRBLExcel.ePropertyTypeUnmatchedSetting.eDoNotImport
            ElseIf Me.optPropertyTypeUnmatchedQuickAdd.Checked Then
                Return SRBusinessLogic.SRBLExcel.ePropertyTypeUnmatchedSetting.eImportWithQuickAdd
            End If
        Else
            Return SRBusinessLogic.SRBLExcel.ePropertyTypeUnmatchedSetting.eUseDefault
        End If
    End Function

    Private Function GetUnmappedFieldsSetting() As SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting
        If Me.optUnmappedImportToNotes.Checked Then
            Return SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting.eImportToNotes
        ElseIf Me.optUnmappedImportAsCustomFields.Checked Then
            Return SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting.eImportAsCustomFields
        ElseIf Me.optUnmappedDoNotImport.Checked Then
            Return SRBusinessLogic.SRBLExcel.eUnmappedFieldsSetting.eDoNotImport
        End If
    End Function

    ''' <summary>
    ''' Reads the HiddenUC key of the selected batch row, where Val gives 0 for an empty cell, loads
    ''' that batch into bt, and fills the read-only batch fields. It also copies the name into
    ''' txtBatchName, so a redo reuses the batch name.
    ''' </summary>
    Private Sub RefreshBatch()
        Dim r As Long
        Dim oBatch As New SRBusinessLogic.SRBLImportBatch
        With Me.gexImportedBatches
            r = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(Me.gexImportedBatches, "HiddenUC", True, True))
        End With
        Me.bt = oBatch.GetImportBatch(r)
        Me.lblBatchUC.Text = Me.bt.ImportBatchUC
        Me.lblImportBatchTableUC.Text = Me.bt.ImportBatchTableUC_FK
        Me.txtImportedBatchName.Text = Me.bt.ImportBatchName
        Me.txtBatchName.Text = Me.bt.ImportBatchName
        Me.txtImportedBatchDate.Text = Me.bt.ImportBatchImportDateTime
        Me.txtImportedBatchUser.Text = Me.bt.ImportBatchImportUserLogin_FK
        Me.txtImportedBatchNumImported.Text = Me.bt.ImportBatchNumRecordsImported
        Me.txtImportedBatchNumRejected.Text = Me.bt.ImportBatchNumRecordsRejected
        ' Tag keeps the full source path, while Text shows only the file name with its extension.
        Me.txtImportedBatchSourceFile.Tag = Me.bt.ImportBatchSourceFileName
        Me.txtImportedBatchSourceFile.Text = FenriLio.Functions.Document.GetDocumentNameWExtFromPath(Me.bt.ImportBatchSourceFileName)
        ' The stored settings are numeric; Val converts them before the Get*Text helpers map them
        ' back to labels.
        Me.txtImportedBatchQuickAddSetting.Text = GetQuickAddSettingText(Val(Me.bt.ImportBatchQuickAddSetting))
        Me.txtImportedBatchDuplicateSetting.Text = GetDuplicateSettingText(Val(Me.bt.ImportBatchDuplicateSetting))
        Me.txtImportedBatchCompletionStatus.Text = GetCompletionStatusText(Val(Me.bt.ImportBatchCompletionStatus))
        Me.txtImportedBatchTable.Text = GetTableText(Val(Me.bt.ImportBatchTableUC_FK))
        ' Only contact and property batches refill the imported-records grid. For any other table,
        ' such as Leads, the grid keeps whatever it showed before.
        Select Case Val(Me.bt.ImportBatchTableUC_FK)
            Case Enums.eTables.eContactTable
                TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexBatchImportedRecords, "SELECT AbookFileAs AS [File As], AbookFirstName AS [First Name], ABookLastName AS [Last Name], ABookCorpTitle AS Title, ABookCompanyName AS Company " & "FROM tblAddressBook WHERE ABookImportBatchUC_FK=" & r & " ORDER BY AbookFileAs", True, True, True, False, True, False, False, False, False)
            Case Enums.eTables.ePropertyTable
                ' Coalesce turns a null street number or name into an empty string, so one missing
                ' part does not make the whole Address null. For example, a null number with "Main
                ' St" gives " Main St".
                TalneVio.Global.Functions.GridEx.FillGridExWithSql(Me.gexBatchImportedRecords, "SELECT PropertyUC AS ID, PropertyFileAsName AS [File As], Coalesce(PropertyStreetNumber, '') + ' ' + Coalesce(PropertyStreetName, '') AS Address, PropertyCity AS City, PropertyState AS State, PropertyZip AS Zip " & "FROM tblProperty WHERE PropertyImportBatchUC_FK=" & r & " ORDER BY PropertyFileAsName", True, True, True, False, True, False, False, False, False)

        End Select
    End Sub

    ''' <summary>
    ''' Converts a stored setting number into its label. A value that matches no case returns
    ''' Nothing; the other label helpers below work the same way.
    ''' </summary>
    Private Function GetQuickAddSettingText(ByVal i As Integer) As String
        Select Case i
            Case SRBusinessLogic.SRBLExcel.eQuickAddSetting.eDoNotImport
                Return "Do Not Import"
            Case SRBusinessLogic.SRBLExcel.eQuickAddSetting.eImportWithoutQuickAdd
                Return "Import Without Quick Add"
            Case SRBusinessLogic.SRBLExcel.eQuickAddSetting.eImportWithQuickAdd
                Return "Import With Quick Add"
        End Select
    End Function

    Private Function GetDuplicateSettingText(ByVal i As Integer) As String
        Select Case i
            Case SRBusinessLogic.SRBLExcel.eDuplicateSetting.eDoNotImport
                Return "Do Not Import"
            Case SRBusinessLogic.SRBLExcel.eDuplicateSetting.eImportAsNew
                Return "Import As New"
        End Select
    End Function

    Private Function GetCompletionStatusText(ByVal i As Integer) As String
        Select Case i
            Case SRBusinessLogic.SRBLExcel.eBatchImportStatus.eImportComplete
                Return "Complete"
            Case SRBusinessLogic.SRBLExcel.eBatchImportStatus.eImportIncomplete
                Return "Incomplete"
        End Select
    End Function

    Private Function GetTableText(ByVal i As Integer) As String
        Select Case i
            Case Enums.eTables.ePropertyTable
                Return "Property"
            Case Enums.eTables.eContactTable
                Return "Contacts"
            Case Enums.eTables.eLeadsTable
                Return "Leads"
        End Select
    End Function

    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        ' Disposing the form closes it directly.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Returns False only when the required mapping is missing. When the mapping is complete, it
    ''' returns True and may first save the mapping as a map. Contacts need at least one of First
    ''' Name, Last Name, Company Name or File As Name. Properties need Address, File As Name, or
    ''' both Street Name and Street Number.
    ''' </summary>
    Private Function CheckSpreadsheetRequiredFields() As Boolean
        Dim fieldsOk As Boolean
        Dim TableUC As Integer = GetImportTableType()
        fieldsOk = True
        Select Case TableUC
            Case Enums.eTables.eContactTable
                If TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "First Name", -1, False, False) = False And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "Last Name", -1, False, False) = False And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "Company Name", -1, False, False) = False And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "File As Name", -1, False, False) = False Then
                    TalneVio.Global.MsgBoxes.StandardWarning("You must map at least one of the following fields: First Name, Last Name, Company Name, or File As Name.", "Required Fields Check")
                    fieldsOk = False
                End If
            Case Enums.eTables.ePropertyTable
                'Property Address
                If Not (TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "Street Name", -1, False, False) And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "Street Number", -1, False, False)) And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "Address", -1, False, False) = False And TalneVio.Global.Functions.GridEx.FindInGridex(Me.gexMapFields, "TalneVio Field", "File As Name", -1, False, False) = False Then
                    TalneVio.Global.MsgBoxes.StandardWarning("You must map at least one of the following fields: Address, File As Name, or Street Number AND Street Name.", "Required Fields Check")
                    fieldsOk = False
                End If
        End Select
        If fieldsOk Then
            'at this point we know the required fields have been added
            Dim m As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")
            Dim r As Long
            Dim themapname As String
            Dim dr As MsgBoxResult
            Dim msgtext As String
            ' With no map loaded, the user is asked whether to save a new one, and the suggested
            ' name is the file name without its extension. Answering No still falls through to
            ' SaveMap with an empty name.
            If Me.themapname = "" Then
                dr = MsgBox("Would you like to save this map for future use?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save map?")
                If dr = MsgBoxResult.Yes Then
                    themapname = FenriLio.Functions.Document.GetDocumentNameWOExtFromPath(Me.lblFileName.Text)
                    ' The loop ends only through Exit Do: either on a name that is not in use, or
                    ' on an empty or cancelled input, which leaves the name empty.
                    Do Until False
                        themapname = Trim(InputBox(msgtext & "Please enter a name for the map:", "Name Map", themapname))
                        If themapname <> "" Then
                            If MapNameExists(themapname) = True Then
                                ' A name that is already taken is offered again with a numbered
                                ' suffix and a notice. For example, "Leads" becomes "Leads-1", and
                                ' the user can accept it or edit it.
                                msgtext = "The map name you entered exists!" & vbCrLf
                                themapname = GetUniqueMapName(themapname)
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                End If
            ElseIf Not (Me.themapname = "") And (Me.themapchanged) Then
                dr = MsgBox("Would you like to save changes to the map '" & Me.themapname & "'?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save changes?")
                If dr = MsgBoxResult.Yes Then
                    dr = MsgBox("Would you like to replace the current version of map '" & Me.themapname & "' with the new map?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Overwrite map?")
                    If dr = MsgBoxResult.Yes Then
                        themapname = Me.themapname
                    Else
                        themapname = GetUniqueMapName(Me.themapname)
                        Do Until False
                            themapname = Trim(InputBox(msgtext & "Please enter a name for the map:", "Name Map", themapname))
                            If themapname <> "" Then
                                If MapNameExists(themapname) = True Then
                                    msgtext = "The map name you entered exists!" & vbCrLf
                                    themapname = GetUniqueMapName(themapname)
                                Else
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                        ' Resetting the key makes the copy a new map instead of replacing the
                        ' loaded one.
                        Me.themapuc = 0
                    End If
                    Me.themapchanged = False
                Else
                    ' Declining to save the changes detaches the loaded map completely, so the
                    ' mapping is then saved with an empty name and the loaded-map label is
                    ' cleared.
                    Me.themapuc = 0
                    Me.themapchanged = False
                    Me.themapname = ""
                    themapname = ""
                End If
            Else
                ' A loaded map with no changes needs no save, so the function returns True here.
                Return fieldsOk
            End If

            ' Only the overwrite path keeps the same name. It deletes the old record and resets
            ' the key, so SaveMap stores a fresh record whose new key r replaces themapuc.
            If Not (Me.themapname = "") And (themapname = Me.themapname) Then
                m.DeleteExcelImportMap(Me.themapuc, False)
                Me.themapuc = 0
            End If
            r = Me.SaveMap(Me.themapuc, Me.dtMapFields, Me.GetImportTableType, themapname)
            Me.RefreshSavedMaps()
            ' The saved map is selected in the refreshed combo by its new key.
            TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(Me.cmbSavedMaps, CStr(r))
            Me.themapname = themapname
            If Me.themapname = "" Then
                Me.lblMapLoaded.Text = ""
            Else
                Me.lblMapLoaded.Text = "('" & Me.themapname & "' is loaded.)"
            End If
            Me.themapuc = r
        End If
        Return fieldsOk
    End Function

    ''' <summary>
    ''' Looks for a map with this name among the user's maps for the current import table type.
    ''' Apostrophes are escaped before the name goes into the SQL. Because the table type is part of
    ''' the filter, the same name under a different table is not a clash.
    ''' </summary>
    Private Function MapNameExists(ByVal mapname As String) As Boolean
        Dim sql As String
        Dim rm As New SRBusinessLogic.SRBLExcelImportMap
        Dim uc As Long = GetImportTableType()
        sql = rm.GetExcelImportMapsForUserSQL("ExcelImportMapUC", "", "", "ExcelImportMapName='" & FenriLio.Functions.SQLFormat.Apostrophe(mapname) & "' AND ExcelImportMapTableUC_FK=" & uc)
        Dim result As String
        result = TalneVio.Global.Functions.Data.GetDataFromSql(sql)
        ' An empty or non-numeric result gives Val 0, which counts as no match.
        If Val(result) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Adds -1, -2 and so on to the original name until MapNameExists finds no match. For example,
    ''' if "Q1" and "Q1-1" exist, it returns "Q1-2". The suffix always replaces the previous one
    ''' instead of piling up, and an empty name returns Nothing.
    ''' </summary>
    Private Function GetUniqueMapName(ByVal mapname As String) As String
        If Not mapname = "" Then
            Dim c As Integer
            GetUniqueMapName = mapname
            Do While MapNameExists(GetUniqueMapName)
                c = c + 1
                GetUniqueMapName = mapname & "-" & c
            Loop
        End If
    End Function

End Class
