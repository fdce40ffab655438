' Supports the Excel import wizard's later steps: it collects any extra values the mapping leaves
' uncovered, lets the user view, undo or redo an earlier import batch, and saves, loads and
' removes field maps. CheckExtraRequiredFields reads the mapping grid gexMapFields and builds
' gexExtraFields from dtExtraFields, and CheckRequiredFieldsEntered then checks that table. Undo
' and Redo set procmode before moving the wizard with SetTab, and GetImportTableType reads
' procmode to choose where the table type comes from. The map handlers share themapuc, themapname
' and themapchanged, which record the loaded map and whether the grid was edited since.
Imports FenriLio.PublicVariables
Imports FenriLio.Functions.Document

Imports SRCustomControls

Imports TalneVio.Global.Functions
Imports TalneVio.Global.Functions.GridEx
Imports TalneVio.Global.Functions.ComboBox
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global.Constants


Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    ''' <summary>
    ''' Stored in procmode. GetImportTableType reads the table type from the import-type combo when
    ''' importing and from lblImportBatchTableUC when redoing.
    ''' </summary>
    Private Enum eProcessingMode
        eImporting = 1
        eRedoingBatch = 2
        eUndoingBatch = 3
    End Enum

    ''' <summary>
    ''' Page indices passed to SetTab, numbered in the order the wizard pages are declared here.
    ''' </summary>
    Private Enum eWizardPages
        eStart = 0
        eSelectImportType = 1
        eSelectExcelFile = 2
        eMapFields = 3
        eImportRequiredFields = 4
        eBatchInfo = 5
        eImportedBatchesList = 6
        eImportedBatchInfo = 7
        eProcessing = 8
        eFinish = 9
    End Enum

    ''' <summary>
    ''' Builds a comma list of fields the user must supply by hand, with a parallel comma list of
    ''' True/False flags in the same order for GetRequiredFieldsDataTable. Returns True only when
    ''' that list is empty. Otherwise it returns False after making sure gexExtraFields holds one
    ''' row per listed field.
    ''' </summary>
    Private Function CheckExtraRequiredFields() As Boolean

        Dim sFields As String
        Dim sFieldArray() As String
        Dim ReturnVal As Boolean
        Dim z As Integer
        Dim fc As Janus.Windows.GridEX.GridEXFormatCondition
        Dim sMissingFields As Boolean
        Dim sTypeNames As String


        ' Resets the note and the property-type options so nothing from an earlier import type
        ' stays on screen.
        lblExtraFieldsNote.Text = ""
        gbPropertyTypeOptions.Visible = False
        gbPropertyTypeOptions.Enabled = False
        lblPropertyTypeQuickAddNote.Visible = False

        Select Case GetImportTableType()
            Case FenriLio.Enums.eTables.ePropertyTable

                ' When Property Type is mapped to a column, the per-row property-type options are
                ' shown. Otherwise the single value entered in the extra fields grid applies to
                ' the whole batch.
                If FindInGridex(gexMapFields, "TalneVio Field", "Property Type", -1, False, False) = True Then

                    gbPropertyTypeOptions.Visible = True
                    gbPropertyTypeOptions.Enabled = True
                    lblPropertyTypeQuickAddNote.Visible = True
                Else


                    lblExtraFieldsNote.Text = "Note: The value you selected for 'Property Type' above will be applied to all properties that are imported in this batch."

                End If

                '** Ask for the property type and for the required fields
                '   of the first three contacts
                sFields = "Property Type"

                ' Property Type is added whether or not it is mapped, so a property import always
                ' returns False here. It is the only field given the flag "True".
                sTypeNames = "True"

                ' Example: if 'Contact 1 - First Name' is mapped but not its entry type, sFields
                ' becomes "Property Type,Contact 1 - Role Description,Contact 1 - Entry Type 1 -
                ' Type" and sTypeNames becomes "True,False,False".
                If FindInGridex(gexMapFields, "TalneVio Field", "Contact 1 -*", -1, False, True) Then
                    If FindInGridex(gexMapFields, "TalneVio Field", "Contact 1 - Entry Type 1 - Type", -1, False, False) = False Then
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 1 - Role Description"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 1 - Entry Type 1 - Type"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                    End If
                End If

                If FindInGridex(gexMapFields, "TalneVio Field", "Contact 2 -*", -1, False, True) Then
                    If FindInGridex(gexMapFields, "TalneVio Field", "Contact 2 - Entry Type 1 - Type", -1, False, False) = False Then
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 2 - Role Description"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 2 - Entry Type 1 - Type"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                    End If
                End If

                If FindInGridex(gexMapFields, "TalneVio Field", "Contact 3 -*", -1, False, True) Then
                    If FindInGridex(gexMapFields, "TalneVio Field", "Contact 3 - Entry Type 1 - Type", -1, False, False) = False Then
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 3 - Role Description"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                        sFields = sFields & IIf(sFields = "", "", ",") & "Contact 3 - Entry Type 1 - Type"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                    End If
                End If

                ' Main Contact gets only an entry type row and, unlike Contacts 1 to 3, no role
                ' description row.
                If FindInGridex(gexMapFields, "TalneVio Field", "Main Contact -*", -1, False, True) Then
                    If FindInGridex(gexMapFields, "TalneVio Field", "Main Contact - Entry Type 1 - Type", -1, False, False) = False Then
                        sFields = sFields & IIf(sFields = "", "", ",") & "Main Contact - Entry Type 1 - Type"
                        sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                    End If
                End If

            ' Here sFields starts as Nothing, and VB treats Nothing = "" as True, so no leading
            ' comma is added. If the entry type is mapped, or the table is neither type, sFields
            ' stays Nothing and the function returns True.
            Case FenriLio.Enums.eTables.eContactTable
                If FindInGridex(gexMapFields, "TalneVio Field", "Entry Type 1 - Type", -1, False, False) = False Then

                    lblExtraFieldsNote.Text = "Note: The value you selected for 'Entry Type' above will be applied to all contacts that are imported in this batch."

                    sFields = sFields & IIf(sFields = "", "", ",") & "Entry Type 1 - Type"
                    sTypeNames = sTypeNames & IIf(sTypeNames = "", "", ",") & "False"
                End If
        End Select

        '** Verify that all of the missing fields are filled in 
        If sFields = "" Then
            ReturnVal = True

            ' CheckRequiredFieldsEntered reads dtExtraFields.Rows, so it depends on this function
            ' having returned False.
            dtExtraFields = Nothing
        Else
            sFieldArray = Split(sFields, ",")

            '** Verify that all of those fields are in the extra fields gridex
            If sFieldArray.Length = gexExtraFields.RowCount Then
                For z = LBound(sFieldArray) To UBound(sFieldArray)

                    If FindInGridex(gexExtraFields, "TalneVio Field", sFieldArray(z), -1, False, False) = False Then
                        sMissingFields = True
                        Exit For
                    End If
                Next
            Else
                sMissingFields = True
            End If


            If sMissingFields = True Then
                ' Rebuilding replaces the table, so any values already entered in gexExtraFields
                ' are dropped.
                dtExtraFields = objExcel.GetRequiredFieldsDataTable(sFields, sTypeNames)


                '****
                '**** THERE WAS A PROBLEM WITH THIS GRIDEX AS DEFINED IN THE VISUAL STUDIO DESIGN PROPERTIES WINDOW
                '**** EVEN THOUGH IT IS THE SAME AS THE OTHERS.
                '**** THE PROPERTY gexExtraFields.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic; 
                '**** WAS NOT ACCEPTED AND THE FILTERING ROW WAS THEREFORE NOT SHOWING UP.
                '**** EVERYTHING ELSE ABOUT THIS GRIDEX SEEMED SAME AS OTHER.
                '**** I TRIED MANY THINGS 
                '**** variously changing the direct .filtermode property to say filtermode.none 
                '**** or setting the filtering fields to invisible.
                '**** And that made no difference, the filtering row stayed missing.
                '**** I THEN DELETED AND RE-ADDED THE GRIDEX AND RAN THE FORM IN DEBUG MODE STEP BY STEP.
                '**** HENCE THE CODE BELOW WAS ADDED TO RENAME THE COLUMN WITH THE OTHER COLUMN NAME
                '**** THAT HAS APPEARED IN OUR SYSTEM IN PLACE OF 'HIDDEN_REQUIRED'.
                '**** USING THE FILL GRIDEX FUNCTION SOMETIMES MAKES IT A COLUMN CALLED 'REQUIRED' 
                '**** AND SINCE WE WERE NOT SEEING 'HIDDEN_REQUIRED' AND I DID NOT WANT TO CHANGE THE BEHAVIOUR OF 
                '**** THE FUNCTION FOR THIS, I AM JUST GOING TO RENAME IT POST-CREATION AND EVERYHTING IS FINE.
                '****
                dtExtraFields.Columns("Required").ColumnName = "Hidden_Required"


                ' The Hidden_Required rename must come before this fill, because the format
                ' condition and CheckRequiredFieldsEntered both use that column name.
                FillGridExWithDataTable(gexExtraFields, dtExtraFields, True, False, True, False, False, False)

                gexExtraFields.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

                ' Widens the Value column to four times its filled width so longer entries fit.
                gexExtraFields.RootTable.Columns("Value").Width = gexExtraFields.RootTable.Columns("Value").Width * 4

                ' Rows whose Hidden_Required value is True are drawn in red.
                fc = New Janus.Windows.GridEX.GridEXFormatCondition(gexExtraFields.RootTable.Columns.Item("Hidden_Required"), Janus.Windows.GridEX.ConditionOperator.Equal, True)
                fc.FormatStyle.ForeColor = Color.Red

                Me.gexExtraFields.RootTable.FormatConditions.Add(fc)

                gexExtraFields.SelectedItems.Clear()

            End If

        End If


        ' ReturnVal is set only in the empty-list branch, so the function also returns False when
        ' the existing grid was kept.
        Return ReturnVal

    End Function

    Private Sub gexBatchImportedRecords_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexBatchImportedRecords.RowCountChanged
        ' Example: 25 rows give "25 Imported Master Records".
        lblImportedRecordCount.Text = gexBatchImportedRecords.RowCount & " Imported Master Records"
    End Sub

    Private Sub cmdImportedBatchViewSourceFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportedBatchViewSourceFile.Click
        Dim sSourceFile As String


        ' If GetSourceFileLocation finds nothing, it returns an unset string and the warning below
        ' is shown.
        sSourceFile = GetSourceFileLocation()

        If FileExists(sSourceFile) = True Then

            ViewDocument(sSourceFile, False)

        Else

            StandardWarning("No source file available for this import.", "No Source File")

        End If



    End Sub


    ''' <summary>
    ''' Text equal to Tag means only a file name was stored, so the file is looked for in the
    ''' SourceFiles folder. A Tag that differs is taken as a full path and returned without checking
    ''' that it exists.
    ''' </summary>
    Private Function GetSourceFileLocation() As String
        Dim sFile As String


        ' Tag is an Object, so this is a late-bound comparison against the text box contents.
        If txtImportedBatchSourceFile.Text = txtImportedBatchSourceFile.Tag Then
            '** If it's in the source files dir then who cares
            If FileExists(FenriLio.PublicVariables.locations.SourceFiles & "\" & txtImportedBatchSourceFile.Text) = True Then
                sFile = FenriLio.PublicVariables.locations.SourceFiles & "\" & txtImportedBatchSourceFile.Text
            End If

        Else
            '** Full path, use it.
            sFile = txtImportedBatchSourceFile.Tag
        End If

        Return sFile
    End Function

    Private Sub cmdViewExcelImportLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewExcelImportLog.Click

        ' Log names are built from the source file name. The ".import.log" form is tried first,
        ' then ".import.log.txt".
        If FileExists(FenriLio.PublicVariables.locations.Logs & "\" & txtImportedBatchSourceFile.Text & ".import.log") = True Then

            ViewDocument(FenriLio.PublicVariables.locations.Logs & "\" & txtImportedBatchSourceFile.Text & ".import.log", False)

        ElseIf FileExists(FenriLio.PublicVariables.locations.Logs & "\" & txtImportedBatchSourceFile.Text & ".import.log.txt") = True Then

            ViewDocument(FenriLio.PublicVariables.locations.Logs & "\" & txtImportedBatchSourceFile.Text & ".import.log.txt", False)

        Else

            StandardWarning("No log file available for this import.", "No Log File")

        End If


    End Sub

    Private Sub cmdImportedBatchUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportedBatchUndo.Click
        Dim z As MsgBoxResult

        '** Confirmation Message
        z = StandardQuestion("Undoing the import will cause all records that were imported to be deleted.  Are you sure you want to undo this batch?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Undo?")

        ' Only Yes continues. No and Cancel both leave the batch as it is.
        If z = MsgBoxResult.Yes Then

            ' procmode is set before SetTab so the processing page runs in undo mode.
            procmode = eProcessingMode.eUndoingBatch

            SetTab(eWizardPages.eProcessing, True)
        End If


    End Sub

    ''' <summary>
    ''' The Value column's editor and value list belong to the column rather than the row, so they
    ''' are rebuilt on every edit to match the field named in the selected row.
    ''' </summary>
    Private Sub gexExtraFields_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles gexExtraFields.EditingCell
        Dim sFieldDesc As String

        ' Cancelling stops edits to the field-name column, but the Value editor is still prepared
        ' for the selected row.
        If e.Column.Caption = "TalneVio Field" Then e.Cancel = True

        sFieldDesc = GridEx.GetSelectedCellValue(gexExtraFields, "TalneVio Field", True, True)

        If sFieldDesc = "Property Type" Then
            FillGridExValueList(gexExtraFields, "SELECT PropertyClassificationType AS Value, PropertyClassificationType AS Display FROM tblPropertyClassification ORDER BY PropertyClassificationType", "Value", True)

            gexExtraFields.RootTable.Columns("Value").EditType = Janus.Windows.GridEX.EditType.Combo

        ElseIf GridEx.GetSelectedCellValue(gexExtraFields, "TalneVio Field", True, True) Like "*Entry Type 1 - Type*" Then
            ' Entry types store their UC as the value and show the description. Property types use
            ' the same text for both.
            FillGridExValueList(gexExtraFields, "SELECT ABookEntryTypeUC AS Value, ABookEntryTypeDescription AS Display FROM tblABookEntryType", "Value", True)

            gexExtraFields.RootTable.Columns("Value").EditType = Janus.Windows.GridEX.EditType.Combo
        Else
            gexExtraFields.RootTable.Columns("Value").EditType = Janus.Windows.GridEX.EditType.TextBox

            ' Clears any list left from an earlier row so that old choices do not appear for
            ' free-text fields.
            If gexExtraFields.RootTable.Columns("Value").ValueList IsNot Nothing Then
                gexExtraFields.RootTable.Columns("Value").ValueList.Clear()
            End If

        End If

    End Sub

    Private Sub cmdImportedBatchRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportedBatchRedo.Click
        Dim z As MsgBoxResult

        '** Confirmation Message
        z = StandardQuestion("Redoing the import will cause all records that were imported to be deleted and then the fields must be re-mapped and re-imported from the original source excel file.  Are you sure you want to redo this batch?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Redo?")

        If z = MsgBoxResult.Yes Then

            ' Redo goes back to the mapping page instead of processing. In this mode
            ' GetImportTableType reads the table from lblImportBatchTableUC.
            procmode = eProcessingMode.eRedoingBatch

            SetTab(eWizardPages.eMapFields, True)

        End If


    End Sub

    Private Sub UndoBatch()
        Dim muc As Long
        Dim oMap As ZallaLix.SYSATRAExcelImportMap

        ' muc is the map recorded on the batch being undone.
        muc = Val(bt.ImportBatchExcelImportMapUC_FK)

        objExcel.UndoImportBatch(lblBatchUC.Text, CurrentUserID)

        '** Delete the map if it was created only for this import 
        '   mitigates junk map creation
        If themapuc <> muc Then
            oMap = New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")

            oMap.DeleteExcelImportMap(muc, True)
        End If

    End Sub


    ''' <summary>
    ''' Returns the table UC for the current mode. In undo mode neither case applies, so it returns
    ''' 0.
    ''' </summary>
    Private Function GetImportTableType() As Long

        Dim lret As Long

        Select Case procmode
            Case eProcessingMode.eImporting
                lret = Val(GetComboSelectionValue(cmbImportType))
            Case eProcessingMode.eRedoingBatch
                lret = Val(lblImportBatchTableUC.Text)
        End Select

        '** Bandaid for changing to _Main tables 
        '   until full conversion and optimization
        '   and enforcing of relationship 1-* contacts to addresses and 1-1 entryoutput to contacts
        '   is done
        If lret = FenriLio.Enums.eTables.eContactTable Then
            lret = FenriLio.Enums.eTables.eContactTable
        End If

        Return lret

    End Function

    Private Sub cmbImportType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbImportType.SelectedIndexChanged
        ' Clears the chosen file name so that a file picked for another import type is not carried
        ' over.
        lblFileName.Text = ""
    End Sub

    Private Function CheckRequiredFieldsEntered() As Boolean
        Dim lret As Boolean
        Dim i As Integer

        ' Commits any pending grid edit into dtExtraFields before its rows are read.
        gexExtraFields.UpdateData()

        For i = 0 To dtExtraFields.Rows.Count - 1
            '** Check for required fields
            If CBool(dtExtraFields.Rows(i).Item("Hidden_Required")) = True Then
                ' Appending "" turns DBNull or Nothing into an empty string. Only the first
                ' missing required value is reported, and the function then returns False.
                If dtExtraFields.Rows(i).Item("Value") & "" = "" Then
                    StandardWarning("You must enter a value for '" & dtExtraFields.Rows(i).Item("TalneVio Field") & "'.", "Missing Info")
                    Exit Function
                End If
            End If
        Next

        lret = True

        Return lret

    End Function

    Private Sub cmbUsers_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbUsers.SelectedValueChanged
        ' With no user selected, the contact is forced to public and the private option is
        ' disabled.
        If (cmbUsers.SelectedValue & "") = "" Then
            optContactPublic.Checked = True
            optContactPrivate.Enabled = False
        Else
            optContactPrivate.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Creates a new map when mapuc is 0, otherwise loads that map and overwrites its name, time,
    ''' user and table. It adds one entry for each grid row that has both a field and a column,
    ''' saves, and returns the saved map's UC.
    ''' </summary>
    Private Function SaveMap(ByVal mapuc As Long, ByVal mappingdt As DataTable, ByVal tableuc As Long, ByVal name As String) As Long
        Dim oMapDA As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")
        Dim oMap As ZallaLix.clsExcelImportMap
        Dim oEn As ZallaLix.clsExcelImportMapEntry
        Dim i As Integer

        If mapuc = 0 Then
            oMap = New ZallaLix.clsExcelImportMap
        Else
            oMap = oMapDA.GetExcelImportMap(mapuc)
        End If

        oMap.ExcelImportMapName = name
        oMap.ExcelImportMapDateTime = FenriLio.Functions.Dates.GetNow("")
        oMap.ExcelImportMapUserLogin_FK = CurrentUserID
        oMap.ExcelImportMapTableUC_FK = tableuc

        For i = 0 To mappingdt.Rows.Count - 1
            ' Rows missing either side are skipped. For example, an Excel column left unmapped
            ' produces no entry.
            If mappingdt.Rows(i).Item("TalneVio Field") & "" <> "" And mappingdt.Rows(i).Item("Excel Column Name") & "" <> "" Then
                oEn = New ZallaLix.clsExcelImportMapEntry
                oEn.ExcelImportMapExcelSRFieldName = mappingdt.Rows(i).Item("TalneVio Field") & ""
                oEn.ExcelImportMapExcelColumnName = mappingdt.Rows(i).Item("Excel Column Name") & ""
                oMap.MapEntryCollection.Add(oEn)
            End If
        Next

        oMapDA.SaveExcelImportMap(oMap)

        SaveMap = oMap.ExcelImportMapUC
        ' The saved map now matches the grid, so the unsaved-changes flag is cleared.
        themapchanged = False
    End Function

    Private Sub cmdRemoveMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveMap.Click
        Dim z As MsgBoxResult
        Dim muc As Long

        z = MsgBox("Are you sure you want to remove this map?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Remove?")
        If z = MsgBoxResult.Yes Then
            Dim omap As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")

            muc = Val(GetComboSelectionValue(cmbSavedMaps) & "")

            omap.DeleteExcelImportMap(muc, False)

            ' If the removed map is the one loaded, the loaded-map state and label are cleared so
            ' nothing refers to it afterwards.
            If muc = themapuc Then
                themapuc = 0
                themapname = ""
                lblMapLoaded.Text = ""
            End If

            ' Reloads the saved-map combo so the removed map no longer appears.
            RefreshSavedMaps()
        End If
    End Sub

    Private Sub cmdLoadMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadMap.Click
        LoadMap(Val(GetComboSelectionValue(cmbSavedMaps)))
    End Sub

    Private Sub LoadMap(ByVal mapuc As Long)
        Dim mapping As ZallaLix.clsExcelImportMap

        ' When mapuc is 0, mapping stays Nothing, the grid is built from the columns alone, and
        ' themapuc and the label are left unchanged.
        If mapuc <> 0 Then
            Dim omap As New ZallaLix.SYSATRAExcelImportMap("TalneVio LLC", "TalneVio")

            mapping = omap.GetExcelImportMap(mapuc)

            themapuc = mapuc
            themapname = mapping.ExcelImportMapName

            If themapname = "" Then
                lblMapLoaded.Text = ""
            Else
                lblMapLoaded.Text = "('" & themapname & "' is loaded.)"
            End If
        End If

        ' Combines the Excel columns, the system fields and the map (if any) into the table that
        ' backs the mapping grid.
        dtMapFields = objExcel.GetMappingFieldGridDatatable(dtXLColumns, dtSRFields, mapping)

        FillGridExWithDataTable(gexMapFields, dtMapFields, True, False, True, False, False, False)
        gexMapFields.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        gexMapFields.ColumnAutoResize = True

        ' Gives the field column a dropdown of system fields, so mappings are picked from
        ' dtSRFields.
        FillGridExDropdown(gexMapFields, dtSRFields, "TalneVio Field", False, True, True, False)

        ' Set last, after filling the grid, so the grid starts out as not edited.
        themapchanged = False
    End Sub

    Private Sub cmbSavedMaps_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSavedMaps.SelectedValueChanged
        Dim muc As Long

        ' A selection value of 0 means no saved map, and both buttons stay disabled.
        muc = Val(GetComboSelectionValue(cmbSavedMaps))

        If muc = 0 Then
            cmdRemoveMap.Enabled = False
            cmdLoadMap.Enabled = False
        Else
            cmdRemoveMap.Enabled = True
            cmdLoadMap.Enabled = True
        End If
    End Sub

    Private Sub gexMapFields_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles gexMapFields.CellUpdated
        ' Any cell edit marks the map as changed. LoadMap and SaveMap clear the flag again.
        themapchanged = True
    End Sub

End Class
