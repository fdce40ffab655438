' Runs a modal setup screen for document templates, main company documents and websites: a
' filterable grid lists stored templates, and an edit panel below it loads, validates and saves a
' single template. Picking a grid row copies that record into the panel through the shared
' doctemplate field. Saving copies the panel back into a template object and hands it to the
' business-logic class. The caption of the More/Less button records whether the form is expanded,
' and several methods read it to decide whether to resize. Combo values, the team code and the
' Include Deleted box together shape the SQL that fills the grid.
Imports ZallaLix
Imports SRBusinessLogic

Public Class DocumentTemplatesSetupForm
    Inherits SRCustomControls.SRForm
    ''' <summary>
    ''' The filter values are 0, 1 and 2 in declaration order. The cmbTypes combo stores them as
    ''' strings, and RefreshDocTemplateList converts them back with Val before comparing.
    ''' </summary>
    Private Enum eDocTypes
        eAllDocuments
        eMainDocsAndWebs
        eDocumentTemplates
    End Enum

    ''' <summary>
    ''' Form heights used by ExpandContract. The small height shows only the list area, and the
    ''' large height also shows the edit panel.
    ''' </summary>
    Private Const smallheight As Integer = 264
    Private Const largeheight As Integer = 484

    ''' <summary>
    ''' Template being edited or saved. LoadDocTemplate and SaveDocTemplate clear it after use, so
    ''' FillDocTemplateObject creates a fresh instance when it is Nothing.
    ''' </summary>
    Private doctemplate As clsDocTemplate
    ''' <summary>
    ''' Team code passed to GetDocTemplatesForUserSQL to limit which templates the grid shows. It is
    ''' empty unless the caller supplies one.
    ''' </summary>
    Private teamucs As String
    Private isinaddnewmode As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The team code is set before the explicit refresh, so the first list the user sees already
    ''' uses it. If the refresh returns rows, the form opens expanded so the edit panel is visible
    ''' before ShowDialog blocks.
    ''' </summary>
    Public Shared Sub OpenForm(Optional ByVal teamucs As String = "")
        Dim ths As New DocumentTemplatesSetupForm
        ths.InitializeControls()
        ths.teamucs = teamucs
        ths.RefreshDocTemplateList()
        If ths.gexDocTemplates.RecordCount > 0 And ths.cmdMoreLess.Text = "More..." Then
            ths.ExpandContract()
        End If
        ths.ShowDialog()
    End Sub

    ''' <summary>
    ''' The combos must be filled before anything reads their values, so this runs before the first
    ''' list refresh. Selecting value 0 on cmbTypes starts the list at All Documents, which adds no
    ''' type filter.
    ''' </summary>
    Private Sub InitializeControls()
        SetupScreenList(Me.cmbChooseTable)
        SetupScreenList(Me.cmbTable)
        SetupTypeList(Me.cmbTypes)
        [Global].Functions.ComboBox.SetComboSelectionValue(Me.cmbTypes, 0)
        RefreshCategoryList()
        RefreshSystemTypeList()

        'make description and file name text boxes only accept valid characters
        Me.txtBaseFileNameToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        Me.txtDescription.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        Me.txtDescriptionToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        Me.txtDirectoryToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
    End Sub

    Private Sub RefreshCategoryList()
        ' The trailing flags for the category and system type fills differ, so the two combos are
        ' not set up the same way by the helper.
        [Global].Functions.ComboBox.FillComboboxWithSql(Me.cmbCategory, "SELECT DocTemplateCategoryUC AS Value, DocTemplateCategoryName AS Display FROM tblDocTemplateCategories ORDER BY DocTemplateCategoryName", True, False)
    End Sub

    Private Sub RefreshSystemTypeList()
        [Global].Functions.ComboBox.FillComboboxWithSql(Me.cmbSystemType, "SELECT DocumentSystemTypeUC AS Value, DocumentSystemTypeDescription AS Display FROM tblDocumentSystemTypes ORDER BY DocumentSystemTypeDescription", True, True)
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click, cmdExit2.Click
        Dispose()
    End Sub

    ''' <summary>
    ''' Builds a WHERE fragment from the type combo and the table combo, joined with AND by
    ''' AddToWhere, then fills the grid. The grid has hidden Deleted and UC columns that later
    ''' handlers read from the selected row. For example, choosing Document Templates with table
    ''' value 5 gives DocTemplateIsCreatable=1 AND DocTemplateTableUC_FK=5. All Documents (0) adds
    ''' no condition.
    ''' </summary>
    Public Sub RefreshDocTemplateList()
        Dim b As New SRBLDocTemplate

        Dim sFilter As String

        Select Case CLng(Val([Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbTypes)))
            Case eDocTypes.eDocumentTemplates
                sFilter = FenriLio.Functions.SQLFormat.AddToWhere(sFilter, "DocTemplateIsCreatable=1", FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
            Case eDocTypes.eMainDocsAndWebs
                sFilter = FenriLio.Functions.SQLFormat.AddToWhere(sFilter, "DocTemplateIsMainCompanyDoc=1", FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
        End Select

        ' Renames the Deal table to Transaction for display, matching the caption used in the
        ' screen combo.
        Dim extraFields As String = _
            ", CASE WHEN tblTables.tabledisplayname='Deal' THEN " _
            & "'Transaction' ELSE " _
            & "tblTables.tabledisplayname END AS [Table]"

        ' Val of an empty selection gives 0, which means no table filter and also turns on
        ' grouping by Type below.
        Dim TableUC As Long = Val([Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbChooseTable))
        If TableUC <> 0 Then
            sFilter = FenriLio.Functions.SQLFormat.AddToWhere(sFilter, "DocTemplateTableUC_FK=" & TableUC, FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
        End If

        ' The Type column joins Website or Document with the category name when one exists, for
        ' example Document - Letters. With no category it is just Document. The joins let the
        ' query reach the table and category names through the DT alias.
        Dim sSQL As String = b.GetDocTemplatesForUserSQL( _
            " DocTemplateDeleted AS Hidden_Deleted, DocTemplateUC AS Hidden_UC,  " _
            & "CASE DocTemplateIsWebsite WHEN 1 THEN 'Website' " _
            & "ELSE 'Document' " _
            & "END + CASE COALESCE (tbldoctemplatecategories.doctemplatecategoryname, '') " _
            & "WHEN '' THEN '' ELSE ' - ' + tbldoctemplatecategories.doctemplatecategoryname END AS Type" _
            & ", DocTemplateDescription AS Description" _
            & ", DocTemplateCreateDirectory AS [Directory To Save]" _
            & ", DocTemplateCreateFileName AS [File Name To Save]" _
            & ", DocTemplatePath AS Location" _
            & ", DocTemplateIsMainCompanyDoc AS [Main Company Doc]" _
            & ", DocTemplateIsCreatable AS [Creatable Template]" _
            & extraFields, "DocTemplateDescription", "LEFT JOIN tblTables" & _
            " ON DT.DocTemplateTableUC_FK" & "=tblTables.TableUC " & _
            "LEFT JOIN tblDocTemplateCategories " & _
            "ON DT.DocTemplateCategoryUC_FK" & "=" & _
            "tblDocTemplateCategories.DocTemplateCategoryUC", sFilter, _
            Me.chkIncludeDeleted.Checked, Me.teamucs)
        [Global].Functions.GridEx.FillGridExWithSql(Me.gexDocTemplates, sSQL, True, True, True, False, True, False, False, False, False)

        'Add the grouping column
        If TableUC = 0 Then
            ' Grouping uses the Type column even though that column is hidden below. The rows are
            ' still grouped under its values.
            Dim grp As New Janus.Windows.GridEX.GridEXGroup
            grp.Column = Me.gexDocTemplates.RootTable.Columns("Type")
            Me.gexDocTemplates.RootTable.Groups.Add(grp)
        End If

        'turn red if any are deleted
        Dim rd As New Janus.Windows.GridEX.GridEXFormatCondition(Me.gexDocTemplates.RootTable.Columns("Hidden_Deleted"), _
                                                                 Janus.Windows.GridEX.ConditionOperator.Equal, True)
        rd.FormatStyle.ForeColor = Color.Red
        Me.gexDocTemplates.RootTable.FormatConditions.Add(rd)

        Me.gexDocTemplates.RootTable.Columns("Type").Visible = False

        Me.lblCount.Text = Me.gexDocTemplates.RecordCount & " Templates"

        ' With no rows the edit panel has nothing to show, so the form is collapsed and the
        ' row-dependent buttons are disabled. Otherwise they are enabled again.
        If Me.gexDocTemplates.RecordCount = 0 Then
            If Me.cmdMoreLess.Text = "Less..." Then Me.ExpandContract()
            Me.cmdMoreLess.Enabled = False
            Me.cmdViewEdit.Enabled = False
            Me.cmdDelete.Enabled = False
        Else
            Me.cmdMoreLess.Enabled = True
            Me.cmdViewEdit.Enabled = True
            Me.cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub cmdViewFieldCodeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewFieldCodeList.Click
        DocumentFieldCodeListForm.OpenForm("", True)
    End Sub

    Private Sub optDocumentWebsite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDocument.CheckedChanged, optWebsite.CheckedChanged

        ' Website entries take their path from the web address box and cannot be creatable, so
        ' that box is cleared and locked. Switching back to Document only unlocks it.
        If Me.optDocument.Checked Then
            Me.gbDocumentInfo.Visible = True
            Me.gbWebsiteInfo.Visible = False
            Me.chkMainCompanyDoc.Text = "Main Company Document"

            Me.chkCreatableTemplate.Enabled = True
        ElseIf Me.optWebsite.Checked Then
            Me.gbDocumentInfo.Visible = False
            Me.gbWebsiteInfo.Visible = True
            Me.chkMainCompanyDoc.Text = "Main Company Website"

            Me.chkCreatableTemplate.Enabled = False
            Me.chkCreatableTemplate.Checked = False
        End If

    End Sub

    Private Sub SetupTypeList(ByVal cmb As SRCustomControls.SRUIComboBox)
        ' Display and value lists are split on commas and paired by position, so both strings must
        ' keep the same count and order.
        Dim display As String = "All Documents,Main Company Docs/Webs,Document Templates"
        Dim value As String = CInt(eDocTypes.eAllDocuments) _
            & "," & CInt(eDocTypes.eMainDocsAndWebs) _
            & "," & CInt(eDocTypes.eDocumentTemplates)

        Dim dt As DataTable = FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split(value, ","), Split(display, ","))
        ' The selection is cleared before rebinding so the old value is not carried into the new
        ' data source.
        cmb.SelectedValue = Nothing
        cmb.DataSource = dt
        cmb.DisplayMember = "Display"
        cmb.ValueMember = "Value"
    End Sub

    Private Sub SetupScreenList(ByVal cmb As SRCustomControls.SRUIComboBox)
        Dim display As String
        Dim value As String

        ' Basic software level offers only Contacts and Properties. Other levels add four more
        ' entries, and the display and value lists each hold six items.
        If clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
            display = "Contacts,Properties"
            value = CInt(FenriLio.Enums.eTables.eContactTable) _
                & "," & CInt(FenriLio.Enums.eTables.ePropertyTable)
        Else
            display = "Contacts,Properties,Transactions,Quote,Bid,Lease Offer"
            value = CInt(FenriLio.Enums.eTables.eContactTable) _
                & "," & CInt(FenriLio.Enums.eTables.ePropertyTable) _
                & "," & CInt(FenriLio.Enums.eTables.eDealTable) _
                & "," & CInt(FenriLio.Enums.eTables.ePropertyCompRentalTable) _
                & "," & CInt(FenriLio.Enums.eTables.ePropertyCompSaleTable) _
                & "," & CInt(FenriLio.Enums.eTables.ePropertyCompSaleTable)
        End If

        Dim dt As DataTable = FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split(value, ","), Split(display, ","))
        cmb.SelectedValue = Nothing
        cmb.DataSource = dt
        cmb.DisplayMember = "Display"
        cmb.ValueMember = "Value"
    End Sub

    ''' <summary>
    ''' Copies every panel control into doctemplate for saving. The UC label decides between a new
    ''' record (UC 0) and an update: a new record stamps the entered time and user, and an update
    ''' stamps the modified time and user.
    ''' </summary>
    Private Sub FillDocTemplateObject()
        If doctemplate Is Nothing Then doctemplate = New clsDocTemplate
        doctemplate.DocTemplateUC = Val(Me.lblDocTemplateUC.Text)
        doctemplate.DocTemplateCategoryUC_FK = [Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbCategory)
        doctemplate.DocTemplateTableUC_FK = [Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbTable)
        If Me.optWebsite.Checked Then
            doctemplate.DocTemplateIsWebsite = True
            doctemplate.DocTemplatePath = Me.txtWebAddress.Text
        Else
            doctemplate.DocTemplateIsWebsite = False
            doctemplate.DocTemplatePath = Me.txtWebAddress.Text
        End If
        doctemplate.DocTemplateDescription = Me.txtDescription.Text
        doctemplate.DocTemplateIsMainCompanyDoc = Me.chkMainCompanyDoc.Checked
        doctemplate.DocTemplateIsCreatable = Me.chkCreatableTemplate.Checked
        doctemplate.DocTemplateCreateDirectory = Me.txtDirectoryToSave.Text
        doctemplate.DocTemplateCreateFileName = Me.txtBaseFileNameToSave.Text
        doctemplate.DocTemplateCreateDescription = Me.txtDescriptionToSave.Text
        doctemplate.DocTemplateCreateAllowMoreThanOneCopy = Me.chkAllowMoreThanOne.Checked
        doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy = Me.chkWarnIfOneExists.Checked
        doctemplate.DocTemplateCreateUseCodes = Me.chkUseCodes.Checked
        doctemplate.DocTemplateCreateNotesToUser = Me.txtNotesToUser.Text
        doctemplate.DocTemplateCreateMergedLabelDocument = Me.chkMergedLabelDocument.Checked

        If Val(Me.lblDocTemplateUC.Text) = 0 Then
            doctemplate.DocTemplateDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            doctemplate.DocTemplateDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If

        'system related fields
        doctemplate.DocTemplateSystemType_FK = Val([Global].Functions.ComboBox.GetComboSelectionValue(Me.cmbSystemType))
    End Sub

    ''' <summary>
    ''' Pushes doctemplate into the panel controls. It assumes doctemplate is set, which
    ''' LoadDocTemplate and SetAddNewMode both ensure first. Each flag is checked for an empty value
    ''' first, and an empty value becomes unchecked (or the Document option) instead of going to
    ''' CType. Setting the UC label also fires its TextChanged handler, which locks or unlocks the
    ''' document type group.
    ''' </summary>
    Private Function FillDocTemplateForm()
        'show the current doc template

        Me.lblDocTemplateUC.Text = doctemplate.DocTemplateUC
        [Global].Functions.ComboBox.SetComboSelectionValue(Me.cmbCategory, doctemplate.DocTemplateCategoryUC_FK)
        [Global].Functions.ComboBox.SetComboSelectionValue(Me.cmbTable, doctemplate.DocTemplateTableUC_FK)
        [Global].Functions.ComboBox.SetComboSelectionValue(Me.cmbSystemType, doctemplate.DocTemplateSystemType_FK)
        Me.txtDescription.Text = doctemplate.DocTemplateDescription
        If doctemplate.DocTemplateIsWebsite = "" Then
            Me.optDocument.Checked = True
        Else
            Me.optWebsite.Checked = CType(doctemplate.DocTemplateIsWebsite, Boolean)
            Me.optDocument.Checked = (Not Me.optWebsite.Checked)
            Me.txtWebAddress.Text = doctemplate.DocTemplatePath
        End If
        If doctemplate.DocTemplateIsMainCompanyDoc = "" Then
            Me.chkMainCompanyDoc.Checked = False
        Else
            Me.chkMainCompanyDoc.Checked = CType(doctemplate.DocTemplateIsMainCompanyDoc, Boolean)
        End If
        If doctemplate.DocTemplateIsCreatable = "" Then
            Me.chkCreatableTemplate.Checked = False
        Else
            Me.chkCreatableTemplate.Checked = CType(doctemplate.DocTemplateIsCreatable, Boolean)
        End If
        Me.txtDirectoryToSave.Text = doctemplate.DocTemplateCreateDirectory
        Me.txtBaseFileNameToSave.Text = doctemplate.DocTemplateCreateFileName
        Me.txtDescriptionToSave.Text = doctemplate.DocTemplateCreateDescription
        If doctemplate.DocTemplateCreateAllowMoreThanOneCopy = "" Then
            Me.chkAllowMoreThanOne.Checked = False
        Else
            Me.chkAllowMoreThanOne.Checked = CType(doctemplate.DocTemplateCreateAllowMoreThanOneCopy, Boolean)
        End If
        If doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy = "" Then
            Me.chkWarnIfOneExists.Checked = False
        Else
            Me.chkWarnIfOneExists.Checked = CType(doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy, Boolean)
        End If
        If doctemplate.DocTemplateCreateUseCodes = "" Then
            Me.chkUseCodes.Checked = False
        Else
            Me.chkUseCodes.Checked = CType(doctemplate.DocTemplateCreateUseCodes, Boolean)
        End If
        If doctemplate.DocTemplateCreateMergedLabelDocument = "" Then
            Me.chkMergedLabelDocument.Checked = False
        Else
            Me.chkMergedLabelDocument.Checked = CType(doctemplate.DocTemplateCreateMergedLabelDocument, Boolean)
        End If
        Me.txtNotesToUser.Text = doctemplate.DocTemplateCreateNotesToUser

    End Function

    ''' <summary>
    ''' A code of 0 loads a blank template, which clears the panel when nothing is selected. The
    ''' field is reset to Nothing afterwards, so a later save builds its object from the controls
    ''' alone. It always returns True.
    ''' </summary>
    Private Function LoadDocTemplate(ByVal UniqueCode As Long) As Boolean
        Dim dtmp As New SRBLDocTemplate
        If UniqueCode = 0 Then
            doctemplate = New clsDocTemplate
        Else
            doctemplate = dtmp.GetDocTemplate(UniqueCode)
        End If
        FillDocTemplateForm()
        dtmp = Nothing
        doctemplate = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Returns True only after a save. Each failed check shows a message, focuses the control and
    ''' leaves through Exit Function, which returns the Boolean default False, so cmdSave_Click
    ''' keeps the current mode.
    ''' </summary>
    Private Function SaveDocTemplate() As Boolean
        Dim dtmp As New SRBLDocTemplate
        If Me.txtDescription.Text = "" Then
            [Global].MsgBoxes.StandardMissingInfo("You must enter a description of the document!")
            Me.txtDescription.Focus()
            Exit Function
        End If
        ' A typed category that is not in the list passes this check, because the Leave handler
        ' for the combo inserts it as a new category.
        If me.cmbcategory.SelectedIndex = -1 And Me.cmbcategory.Text = "" Then
            [Global].MsgBoxes.StandardMissingInfo("You must select/enter the category of the document!")
            Me.cmbcategory.Focus()
            Exit Function
        End If

        ' The extra checks match the controls that chkCreatableTemplate enables: a creatable
        ' document needs a screen, a save directory and a base file name.
        If Me.optDocument.Checked = True And Me.chkCreatableTemplate.Checked Then
            If Me.cmbtable.SelectedIndex = -1 Then
                [Global].MsgBoxes.StandardMissingInfo("You must enter a screen that templates can be created from!")
                Me.cmbtable.Focus()
                Exit Function
            End If
            If Me.txtDirectoryToSave.Text = "" Then
                [Global].MsgBoxes.StandardMissingInfo("You must enter a directory to save newly created documents!")
                Me.txtDirectoryToSave.Focus()
                Exit Function
            End If
            If Me.txtBaseFileNameToSave.Text = "" Then
                [Global].MsgBoxes.StandardMissingInfo("You must enter the base file name to save newly created documents!")
                Me.txtBaseFileNameToSave.Focus()
                Exit Function
            End If
        ElseIf Me.optWebsite.Checked = True Then
            If Me.txtWebAddress.Text = "" Then
                [Global].MsgBoxes.StandardMissingInfo("You must enter the web address!")
                Me.txtWebAddress.Focus()
                Exit Function
            End If
        End If

        FillDocTemplateObject()
        dtmp.SaveDocTemplate(doctemplate)
        ' The label shows the code held by the object after the save call. A nonzero code locks
        ' the document type group through the label's TextChanged handler.
        Me.lblDocTemplateUC.Text = doctemplate.DocTemplateUC

        [Global].MsgBoxes.Save()
        dtmp = Nothing
        doctemplate = Nothing
        Return True
    End Function

    Private Sub cmdImportNewDocuments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportNewDocuments.Click
        DocumentTemplatesWizardForm.OpenForm(Me)
    End Sub

    Private Sub cmbChooseTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChooseTable.SelectedIndexChanged
        UpdateList()
    End Sub

    Private Sub UpdateList()
        Me.RefreshDocTemplateList()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveDocTemplate() Then
            SetAddNewMode(False)
            UpdateList()
        End If
    End Sub

    Private Sub cmdMoreLess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreLess.Click
        ExpandContract()
    End Sub

    ''' <summary>
    ''' The button caption is the only record of the expanded state: More... means collapsed. The
    ''' caption must change together with the height, or later checks of the caption would resize
    ''' the wrong way.
    ''' </summary>
    Private Sub ExpandContract()
        If Me.cmdMoreLess.Text = "More..." Then
            Me.Height = DocumentTemplatesSetupForm.largeheight
            Me.cmdMoreLess.Text = "Less..."
        Else
            Me.Height = DocumentTemplatesSetupForm.smallheight
            Me.cmdMoreLess.Text = "More..."
        End If
        [Global].Functions.Display.CenterForm(Me)
    End Sub

    ''' <summary>
    ''' The Delete button's caption, set here from the row's deleted flag, is what
    ''' DeleteRecoverDocTemplate reads to choose between delete and recover. An empty value, as when
    ''' no row is selected, counts as not deleted.
    ''' </summary>
    Private Sub gexDocTemplates_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDocTemplates.SelectionChanged
        Dim sStatus As String = [Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Hidden_Deleted", True, True) & ""
        If sStatus = "" OrElse Not CType(sStatus, Boolean) Then
            Me.cmdDelete.Text = "Delete"
        Else
            Me.cmdDelete.Text = "Recover"
        End If

        Dim sUC As String = [Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Hidden_UC", True, True) & ""
        ' No selection gives UC 0, which loads a blank template and then disables the panel and
        ' the row buttons.
        LoadDocTemplate(Val(sUC))

        If Val(sUC) = 0 Then
            Me.cmdViewEdit.Enabled = False
            Me.cmdDelete.Enabled = False
            Me.gbTemplateInfo.Enabled = False
        Else
            Me.cmdViewEdit.Enabled = True
            Me.cmdDelete.Enabled = True
            Me.gbTemplateInfo.Enabled = True
        End If
    End Sub

    Private Sub chkIncludeDeleted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeDeleted.CheckedChanged
        RefreshDocTemplateList()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        DeleteRecoverDocTemplate()
    End Sub

    ''' <summary>
    ''' Delete marks the record through DeleteDocTemplateFake after a Yes/No question naming the
    ''' description. Recover runs without asking. Either path refreshes the grid on success, which
    ''' reapplies the red format and the button captions.
    ''' </summary>
    Private Sub DeleteRecoverDocTemplate()
        Dim answer As MsgBoxResult
        Dim delsel As Boolean
        If Me.cmdDelete.Text = "Delete" Then
            delsel = True
        Else
            delsel = False
        End If
        If delsel Then
            answer = [Global].MsgBoxes.StandardQuestion( _
                "Are you sure you want to delete '" & _
                [Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Description", True, True) & "'? ", _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, "TalneVio")
            If answer = MsgBoxResult.Yes Then
                Dim dat As New SRBLDocTemplate
                If dat.DeleteDocTemplateFake(Val([Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Hidden_UC", True, True) & "")) Then
                    Me.RefreshDocTemplateList()
                Else
                    [Global].MsgBoxes.StandardError("Error deleting Template!", "Could not delete")
                End If
                dat = Nothing
            End If
        Else
            Dim dat As New SRBLDocTemplate
            If dat.RecoverDocTemplate(Val([Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Hidden_UC", True, True) & "")) Then
                Me.RefreshDocTemplateList()
            Else
                [Global].MsgBoxes.StandardError("Error recovering Template!", "Could not delete")
            End If
            dat = Nothing
        End If
    End Sub

    Private Sub cmdViewEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewEdit.Click
        Dim id As Long = Val([Global].Functions.GridEx.GetSelectedCellValue(Me.gexDocTemplates, "Hidden_UC", True, True) & "")
        ' A UC of 0 means no usable row is selected, so nothing is opened.
        If id <> 0 Then [Global].Functions.Document.ViewDocTemplateFromUC(id, True)
    End Sub

    Private Sub lblDocTemplateUC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDocTemplateUC.Click

    End Sub

    ''' <summary>
    ''' The document or website choice can be changed only while the record has no code, that is,
    ''' before its first save.
    ''' </summary>
    Private Sub lblDocTemplateUC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDocTemplateUC.TextChanged
        If Val(Me.lblDocTemplateUC.Text) = 0 Then
            Me.gbDocType.Enabled = True
        Else
            Me.gbDocType.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the panel into a new website entry. SetAddNewMode creates the object with website and
    ''' main-company flags set, and FillDocTemplateForm then shows those values.
    ''' </summary>
    Private Sub cmdImportNewWebsites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportNewWebsites.Click
        SetAddNewMode(True, False)
        FillDocTemplateForm()
    End Sub

    ''' <summary>
    ''' Add-new mode hides the list and moves the template panel to the top (Top 8), collapsing the
    ''' form if it is expanded. Leaving that mode restores the title, the list and Top 228, and
    ''' expands the form again only if rows exist.
    ''' </summary>
    Private Sub SetAddNewMode(ByVal ForAddNew As Boolean, Optional ByVal IsDocument As Boolean = True)
        If ForAddNew Then
            doctemplate = New clsDocTemplate
            If IsDocument Then
                Me.Text = "New Document Template"
                doctemplate.DocTemplateIsWebsite = False

            Else
                Me.Text = "New Website"
                doctemplate.DocTemplateIsWebsite = True
                doctemplate.DocTemplateIsMainCompanyDoc = True
            End If

            If Me.cmdMoreLess.Text = "Less..." Then Me.ExpandContract()
            Me.gbTemplateInfo.Top = 8
            Me.cmdViewFieldCodeList.Visible = False
            Me.gbDocTemplateList.Visible = False
        Else
            Me.Text = "Customize Document Templates And Main Company Documents And Websites"
            If Me.cmdMoreLess.Text = "More..." And Me.gexDocTemplates.RecordCount > 0 Then Me.ExpandContract()
            Me.gbTemplateInfo.Top = 228
            Me.cmdViewFieldCodeList.Visible = True
            Me.gbDocTemplateList.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' These controls hold only creation settings, so they are usable only when the template is
    ''' creatable. SaveDocTemplate validates the same fields only in that case.
    ''' </summary>
    Private Sub chkCreatableTemplate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCreatableTemplate.CheckedChanged
        If Me.chkCreatableTemplate.Checked = True Then
            Me.cmbTable.Enabled = True
            Me.lblTable.Enabled = True
            Me.gbNewCreatedDocuments.Enabled = True
            Me.gbOptions.Enabled = True
            Me.gbNotes.Enabled = True
        Else
            Me.cmbTable.Enabled = False
            Me.lblTable.Enabled = False
            Me.gbNewCreatedDocuments.Enabled = False
            Me.gbOptions.Enabled = False
            Me.gbNotes.Enabled = False
        End If
    End Sub

    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' When the typed text matches no list item, it is proper-cased and trimmed (for example "legal
    ''' forms " becomes "Legal Forms") and inserted as a new category under the next unique code,
    ''' with apostrophes escaped. The list is then refilled and the text put back. If the insert
    ''' fails, the text is cleared, so the category check in SaveDocTemplate stops the save.
    ''' </summary>
    Private Sub cmbCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.Leave
        Dim tst As String
        Dim sd As SYSATRABase
        Dim sCat As String
        Dim sVal As String
        If cmbCategory.SelectedItem Is Nothing Then
            cmbCategory.Text = Trim(StrConv(cmbCategory.Text, VbStrConv.ProperCase))
            If cmbCategory.Text <> "" Then
                tst = cmbCategory.Text
                'insert new template category
                sd = New SYSATRABase("TalneVio LLC", "TalneVio")
                sCat = "DocTemplateCategoryUC,DocTemplateCategoryName"
                sVal = sd.GetNextUniqueCode("tblDocTemplateCategories", "DocTemplateCategoryUC", "", 0, False) & "," & "'" & FenriLio.Functions.SQLFormat.Apostrophe(cmbCategory.Text) & "'"
                If [Global].Functions.Data.QuickAdd("tblDocTemplateCategories", sCat, sVal) Then
                    RefreshCategoryList()
                    cmbCategory.Text = tst
                Else
                    cmbCategory.Text = ""
                End If
                sd = Nothing
            End If
        End If
    End Sub

    Private Sub cmbTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTypes.SelectedIndexChanged
        Dim selectedDocType As String

        selectedDocType = [Global].Functions.ComboBox.GetComboSelectionValue(cmbTypes)

        ' The table filter applies only to Document Templates. For other types the table combo is
        ' disabled and its selection cleared, so RefreshDocTemplateList sees 0 and applies no
        ' table filter.
        If selectedDocType = eDocTypes.eDocumentTemplates Then
            Me.cmbChooseTable.Enabled = True
        Else
            Me.cmbChooseTable.Enabled = False
            Me.cmbChooseTable.SelectedIndex = -1
        End If
        UpdateList()
    End Sub

    Private Sub txtBaseFileNameToSave_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBaseFileNameToSave.TextChanged
        ' Filters only while the user is typing in this box, so text loaded from a record by
        ' FillDocTemplateForm is left as it is. Characters not allowed in file names are removed,
        ' for example Report?1 becomes Report1. The cursor position is saved before the text
        ' changes and put back afterwards.
        If [Global].Functions.Misc.GetActiveControl(Me) Is txtBaseFileNameToSave Then

            Dim s As String = [Global].Functions.Misc.RemoveCharactersFromString(Me.txtBaseFileNameToSave.Text, "/\:*?""<>|")
            If s <> Me.txtBaseFileNameToSave.Text Then
                Dim lCursor As Long

                lCursor = Me.txtBaseFileNameToSave.SelectionStart
                Me.txtBaseFileNameToSave.Text = s
                Me.txtBaseFileNameToSave.SelectionStart = lCursor
            End If
        End If
    End Sub

    Private Sub txtDirectoryToSave_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDirectoryToSave.TextChanged
        If [Global].Functions.Misc.GetActiveControl(Me) Is txtDirectoryToSave Then

            ' Same filtering as the file name box, except slashes and backslashes are kept because
            ' a directory path needs them.
            Dim s As String = [Global].Functions.Misc.RemoveCharactersFromString(Me.txtDirectoryToSave.Text, ":*?""<>|")
            If s <> Me.txtDirectoryToSave.Text Then
                Dim lCursor As Long

                lCursor = Me.txtDirectoryToSave.SelectionStart
                Me.txtDirectoryToSave.Text = s
                Me.txtDirectoryToSave.SelectionStart = lCursor
            End If
        End If
    End Sub

End Class
