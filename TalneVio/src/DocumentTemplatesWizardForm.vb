' Runs a wizard on a tab control whose tabs are hidden. It offers three routes: importing a
' company document, importing a Word or Excel file as a template, or creating a template. The Next
' button drives navigation: ValidateTab checks the current page and on some pages saves data,
' SetTab enables and selects only the target page, and DeterminePanel shows the panels for the
' chosen route. The file-picking handlers copy the chosen file into the doc templates location
' under a name that doesn't clash with existing files, and put that bare name into a location text
' box that the save steps read later. When the tab-change handler sets the Next caption to
' "Finish", the next click completes the wizard and disposes the form.
Imports TalneVio.Global
Imports EllaVik

Public Class DocumentTemplatesWizardForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Record filled by FillDocObject for the imported company document. SaveDocument sets it back
    ''' to Nothing after saving, so the next save starts from a new instance.
    ''' </summary>
    Private doctemplate As ZallaLix.clsDocTemplate
    ''' <summary>
    ''' Form that opened the wizard; it is set only when OpenForm receives a non-null caller.
    ''' </summary>
    Private Caller As Windows.Forms.Form
    ''' <summary>
    ''' When True, the document-import route shows "Finish" on the second page (index 1) instead of
    ''' the third.
    ''' </summary>
    Private CallerMainDocuments As Boolean

    ''' <summary>
    ''' Shows the wizard modally. After it closes, tells a calling DocumentTemplatesSetupForm to
    ''' reload its template list so newly saved templates appear there.
    ''' </summary>
    Public Shared Sub OpenForm(Optional ByVal Caller As Windows.Forms.Form = Nothing)
        Dim wizardForm As New DocumentTemplatesWizardForm
        ' Both embedded setup controls are initialized before the form's own controls, and all of
        ' them before the dialog is shown.
        wizardForm.DocumentTemplateSetupControl1.InitializeControls()
        wizardForm.DocumentTemplateSetupControl2.InitializeControls()
        wizardForm.InitializeControls()
        If Not Caller Is Nothing Then wizardForm.Caller = Caller

        ' ShowDialog blocks until the wizard disposes itself, so the refresh below runs only after
        ' any saves made in the wizard.
        wizardForm.ShowDialog()

        If (Not wizardForm.Caller Is Nothing) AndAlso TypeOf Caller Is DocumentTemplatesSetupForm Then
            CType(Caller, DocumentTemplatesSetupForm).RefreshDocTemplateList()
        End If

    End Sub

    Private Sub InitializeControls()
        RefreshCategoryList()
        ' With tabs hidden, the user can move between pages only through the Next button, which
        ' validates first.
        Me.tabTemplates.ShowTabs = False
    End Sub

    Private Sub RefreshCategoryList()
        ' Category codes become the combo values and category names the displayed text, sorted by
        ' name.
        Functions.ComboBox.FillComboboxWithSql(Me.cmbCategory, "SELECT DocTemplateCategoryUC AS Value, DocTemplateCategoryName AS Display FROM tblDocTemplateCategories ORDER BY DocTemplateCategoryName", True, False)
    End Sub

    ''' <summary>
    ''' Lets the user pick any document type, copies it into the templates directory and records the
    ''' resulting file name for the company-document save.
    ''' </summary>
    Private Sub cmdFindDocumentLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindDocumentLocation.Click
        Dim file As String
        Dim newfile As String
        Dim filepath As String
        Dim filetype As String
        Dim i As Integer
        Dim filenum As Integer

        Dim frmCDlg As New OpenFileDialog 'make a new Common Dialog
        With frmCDlg 'this tells what to put in buttons like OPEN
            .Title = "Select A Document To Import As A Company Document" 'Give the window a Title
            .Filter = FenriLio.Functions.Document.GetFileTypeFilterString("All")
            .ShowDialog()

            'Tells what to do depending on button clicked
            If Not (.FileName = "") Then
                ' Reached only when the dialog returned a file name; cancelling leaves FileName
                ' empty and the handler does nothing.
                file = .FileName

                filepath = FenriLio.Functions.Document.GetDirFromFullPath(file)

                'Documents automatically get saved to the standard documents dir
                newfile = TalneVio.Global.Functions.Document.GetFileNameFromFullPath(file)

                ' A file already inside the templates directory keeps its name. Any other file
                ' gets a numeric suffix if needed so that no existing template is overwritten.
                If FenriLio.PublicVariables.locations.DocTemplates <> filepath Then
                    ' Splits at the first dot. For "Report.v2.DOC", i is 7, filetype becomes
                    ' "v2.doc" and newfile "Report". With no dot, i is Len+1, so filetype is empty
                    ' and newfile is the whole name.
                    i = InStr(newfile, ".")
                    If i = 0 Then i = Len(newfile) + 1
                    filetype = Mid(newfile, i + 1, Len(newfile) - i + 1)
                    filetype = LCase(filetype)
                    newfile = Mid(newfile, 1, i - 1)

                    filenum = 0
                    ' Tries the plain name first, then -1, -2 and so on. If Letter.doc and
                    ' Letter-1.doc exist, filenum ends at 2 and the name becomes "Letter-2.doc".
                    Do While FenriLio.Functions.Document.FileExists(FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)) = True
                        filenum = filenum + 1
                    Loop
                    newfile = newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)
                End If

                Dim destinationfile As String = FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile

                ' When the picked file already is the destination, no copy is made.
                If file <> destinationfile Then FenriLio.Functions.Document.CopyFile(file, destinationfile, False)

                ' Only the file name is kept, not the path; FillDocObject later copies it into
                ' DocTemplatePath.
                txtLocation.Text = newfile
                Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' The same button either advances a page or, once its caption is "Finish", completes the route
    ''' whose panels are visible.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If cmdNext.Text = "Next>>" Then
            ' Advances exactly one page, and only when ValidateTab passes. Validation on pages 1
            ' and 2 may save records as a side effect.
            If ValidateTab(Me.tabTemplates.SelectedIndex) Then SetTab(Me.tabTemplates.SelectedIndex + 1)
        Else
            ' Which finish branch runs depends on the panel visibility set by DeterminePanel for
            ' the chosen route.
            If Me.pnlImportDoc2.Visible Then
                If Me.chkShowMainDocs.Checked Then
                    ' The wizard is disposed before the main documents form opens.
                    Me.Dispose()
                    DocumentCompanyMainForm.OpenForm()
                End If
            ElseIf Me.pnlImportTemplate2.Visible Then
                If Me.chkOpenTemplate.Checked Then
                    ' Reads the template code that the setup control shows after saving. Val turns
                    ' empty or non-numeric text into 0, and then no template is opened.
                    Dim uc As Long = CType(Val(Me.DocumentTemplateSetupControl1.lblDocTemplateUC.Text), Long)
                    If uc <> 0 Then
                        TalneVio.Global.Functions.Document.ViewDocTemplateFromUC(uc, True)
                    End If
                End If
                If Me.chkShowFieldCodeList.Checked Then
                    Me.Dispose()
                    DocumentFieldCodeListForm.OpenForm("", True)
                End If
            ElseIf Me.tabTemplates.SelectedTab.Name = "UiTabPage5" Then
                ' On the create-template final page, the template is saved here. A failed save
                ' returns early and keeps the wizard open.
                If Not Me.DocumentTemplateSetupControl2.SaveDocTemplate Then Exit Sub
            End If
            ' Every other finishing path closes the wizard without further checks.
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same copy-and-rename steps as cmdFindDocumentLocation, but limited to .doc and .xls files.
    ''' The name goes to the first setup control, and the wizard moves to page index 2.
    ''' </summary>
    Private Sub cmdOpenTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenTemplate.Click
        Dim file As String
        Dim newfile As String
        Dim filepath As String
        Dim filetype As String
        Dim i As Integer
        Dim filenum As Integer

        Dim frmCDlg As New OpenFileDialog 'make a new Common Dialog
        With frmCDlg 'this tells what to put in buttons like OPEN
            .Title = "Select Excel Or Word Document To Import As Template" 'Give the window a Title
            .Filter = "All Document Files (*.doc;*.xls)|*.doc;*.xls|Microsoft Word Document (*.doc)|*.doc|Microsoft Excel Worksheet (*.xls)|*.xls"
            .ShowDialog()

            'Tells what to do depending on button clicked
            If Not (.FileName = "") Then
                file = .FileName

                filepath = FenriLio.Functions.Document.GetDirFromFullPath(file)

                'Documents automatically get saved to the standard documents dir
                newfile = TalneVio.Global.Functions.Document.GetFileNameFromFullPath(file)

                If FenriLio.PublicVariables.locations.DocTemplates <> filepath Then
                    i = InStr(newfile, ".")
                    If i = 0 Then i = Len(newfile) + 1
                    filetype = Mid(newfile, i + 1, Len(newfile) - i + 1)
                    filetype = LCase(filetype)
                    newfile = Mid(newfile, 1, i - 1)

                    filenum = 0
                    Do While FenriLio.Functions.Document.FileExists(FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)) = True
                        filenum = filenum + 1
                    Loop
                    newfile = newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)
                End If

                Dim destinationfile As String = FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile

                If file <> destinationfile Then FenriLio.Functions.Document.CopyFile(file, destinationfile, False)

                Me.DocumentTemplateSetupControl1.txtLocation.Text = newfile
                ' Moves straight to page index 2 without calling ValidateTab for the current page.
                SetTab(eTabPages.eTab3)
                Exit Sub
            End If
        End With
    End Sub

    Private Sub cmdFieldCodeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFieldCodeList.Click
        DocumentFieldCodeListForm.OpenForm("", True)
    End Sub

    ''' <summary>
    ''' Same copy-and-rename steps again for the create-from-existing-document path. The copy is
    ''' then opened for editing, and its name goes to the second setup control.
    ''' </summary>
    Private Sub cmdFindDocument2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindDocument2.Click
        Dim file As String
        Dim newfile As String
        Dim filepath As String
        Dim filetype As String
        Dim i As Integer
        Dim filenum As Integer

        Dim frmCDlg As New OpenFileDialog 'make a new Common Dialog
        With frmCDlg 'this tells what to put in buttons like OPEN
            .Title = "Select Excel Or Word Document To Import As Template" 'Give the window a Title
            .Filter = "All Document Files (*.doc;*.xls)|*.doc;*.xls|Microsoft Word Document (*.doc)|*.doc|Microsoft Excel Worksheet (*.xls)|*.xls"
            .ShowDialog()

            'Tells what to do depending on button clicked
            If Not (.FileName = "") Then
                file = .FileName

                filepath = FenriLio.Functions.Document.GetDirFromFullPath(file)

                'Documents automatically get saved to the standard documents dir
                newfile = TalneVio.Global.Functions.Document.GetFileNameFromFullPath(file)

                If FenriLio.PublicVariables.locations.DocTemplates <> filepath Then
                    i = InStr(newfile, ".")
                    If i = 0 Then i = Len(newfile) + 1
                    filetype = Mid(newfile, i + 1, Len(newfile) - i + 1)
                    filetype = LCase(filetype)
                    newfile = Mid(newfile, 1, i - 1)

                    filenum = 0
                    Do While FenriLio.Functions.Document.FileExists(FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)) = True
                        filenum = filenum + 1
                    Loop
                    newfile = newfile & IIf(filenum = 0, "", "-" & filenum) & IIf(filetype = "", "", "." & filetype)
                End If

                Dim destinationfile As String = FenriLio.PublicVariables.locations.DocTemplates & "\" & newfile

                If file <> destinationfile Then FenriLio.Functions.Document.CopyFile(file, destinationfile, False)

                ' Opens the copy in the templates directory, not the source file, so edits land in
                ' the stored template.
                FenriLio.Functions.Document.ViewDocument(destinationfile, False)

                Me.DocumentTemplateSetupControl2.txtLocation.Text = newfile
                ' Jumps to page index 3, where the second setup control saves the template on
                ' Finish.
                SetTab(eTabPages.eTab4)
                Exit Sub
            End If
        End With
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' A category typed rather than picked from the list is inserted as a new category row when the
    ''' combo loses focus.
    ''' </summary>
    Private Sub cmbCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.Leave
        If Me.cmbCategory.SelectedItem Is Nothing Then
            ' Normalizes the typed name, e.g. "  sales forms " becomes "Sales Forms"; an all-blank
            ' entry ends up empty and nothing is inserted.
            Me.cmbCategory.Text = Trim(StrConv(Me.cmbCategory.Text, vbProperCase))
            If Me.cmbCategory.Text <> "" Then
                'Save the object with the current values
                Dim categoryName As String = Me.cmbCategory.Text
                With New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
                    Dim Flds As String = "DocTemplateCategoryUC,DocTemplateCategoryName"
                    ' Builds the values list as the next unique category code followed by the name
                    ' in quotes, with apostrophes passed through the SQL helper.
                    Dim vals As String = .GetNextUniqueCode("tblDocTemplateCategories", "DocTemplateCategoryUC", "", 0, False) & ",'" & FenriLio.Functions.SQLFormat.Apostrophe(Me.cmbCategory.Text) & "'"
                    If Functions.Data.QuickAdd("tblDocTemplateCategories", Flds, vals) Then
                        Me.RefreshCategoryList()
                        ' Reloading the list clears the text, so the typed name is put back
                        ' afterwards.
                        Me.cmbCategory.Text = categoryName
                    Else
                        ' A failed insert clears the text, so SaveDocument's category check will
                        ' then stop the save.
                        Me.cmbCategory.Text = ""
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking "open template" reveals the field-code-list option; unchecking it does not hide the
    ''' option again.
    ''' </summary>
    Private Sub chkOpenTemplate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenTemplate.CheckedChanged
        If Me.chkOpenTemplate.Checked Then
            Me.chkShowFieldCodeList.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's current values into doctemplate, creating it first if SaveDocument cleared
    ''' it.
    ''' </summary>
    Private Sub FillDocObject()
        If doctemplate Is Nothing Then
            doctemplate = New ZallaLix.clsDocTemplate
        End If

        ' A label value of 0 or empty text gives code 0, meaning a record not yet saved.
        doctemplate.DocTemplateUC = Val(Me.lblDocTemplateUC.Text)

        doctemplate.DocTemplateCategoryUC_FK = Functions.ComboBox.GetComboSelectionValue(Me.cmbCategory)

        doctemplate.DocTemplatePath = Me.txtLocation.Text
        doctemplate.DocTemplateDescription = Me.txtDescription.Text
        ' Records saved through this form are always marked as main company documents.
        doctemplate.DocTemplateIsMainCompanyDoc = True

        ' A zero code stamps the entered date and user; a nonzero code stamps the modified date
        ' and user instead.
        If Val(Me.lblDocTemplateUC.Text) = 0 Then
            doctemplate.DocTemplateDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            doctemplate.DocTemplateDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If
    End Sub

    Private Sub cmdSaveDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveDoc.Click
    End Sub


    ''' <summary>
    ''' Checks the location, then the description, then the category, focusing the first missing
    ''' input. When a check fails, nothing is returned explicitly, so the function gives False and
    ''' ValidateTab stays on the page.
    ''' </summary>
    Private Function SaveDocument() As Boolean
        Dim doctemp As New SRBusinessLogic.SRBLDocTemplate

        If Me.txtLocation.Text = "" Then
            MsgBoxes.StandardMissingInfo("You must choose a document to import!")
            Me.cmdFindDocumentLocation.Focus()
        ElseIf Me.txtDescription.Text = "" Then
            MsgBoxes.StandardMissingInfo("You must enter a description of the document!")
            Me.txtDescription.Focus()
        ElseIf Me.cmbCategory.SelectedIndex = -1 And Me.cmbCategory.Text = "" Then
            MsgBoxes.StandardMissingInfo("You must select/enter the category of the document!")
            Me.cmbCategory.Focus()
        Else
            FillDocObject()
            doctemp.SaveDocTemplate(doctemplate)
            ' Shows the record's code in the label, so a later save with a nonzero code goes
            ' through the modified branch of FillDocObject.
            Me.lblDocTemplateUC.Text = doctemplate.DocTemplateUC

            doctemp = Nothing
            ' Releasing doctemplate makes FillDocObject build a fresh object on the next save.
            doctemplate = Nothing

            Return True
        End If
    End Function

    ''' <summary>
    ''' pageIndex is the current tab index. Any Exit Function returns False, and True is returned only
    ''' when every check for that page passes.
    ''' </summary>
    Private Function ValidateTab(ByVal pageIndex As Integer, Optional ByVal msg As Boolean = True) As Boolean
        ' Holds the file name returned by the new-document call; an empty result is treated as
        ' failure.
        Dim sMsg As String
        Select Case pageIndex
            Case 0
                If Me.optImportDoc.Checked = False And Me.optImportTemplate.Checked = False And Me.optCreateTemplate.Checked = False Then
                    MsgBoxes.StandardMissingInfo("You must choose one of the options before clicking next.")
                    Exit Function
                End If
            Case 1
                If Me.pnlImportDoc.Visible Then
                    ' On the import-document route, leaving page 1 saves the company document.
                    If Not SaveDocument() Then Exit Function
                ElseIf Me.pnlImportTemplateA.Visible Then
                    If Me.DocumentTemplateSetupControl1.txtLocation.Text = "" Then
                        MsgBoxes.StandardMissingInfo("You must choose a document to import as a template.")
                        Me.cmdOpenTemplate.Focus()
                        Exit Function
                    End If
                ElseIf Me.pnlCreateTemplate.Visible Then
                    If Me.optNewDoc.Checked = False And Me.optExistingDoc.Checked = False Then
                        MsgBoxes.StandardMissingInfo("You must choose one of the options before clicking next.")
                        Exit Function
                    End If
                End If
            Case 2
                If Me.pnlImportTemplate.Visible Then
                    ' On the import-template route, leaving page 2 saves through the first setup
                    ' control.
                    If Not Me.DocumentTemplateSetupControl1.SaveDocTemplate Then Exit Function
                ElseIf Me.pnlCreateTemplate2.Visible Then
                    If Me.optWord.Checked = False And Me.optExcel.Checked = False Then
                        MsgBoxes.StandardMissingInfo("You must choose one of the options before clicking next.")
                        Exit Function
                    Else
                        If Me.optWord.Checked Then
                            sMsg = TalneVio.Global.Functions.Document.NewWordDocument(FenriLio.Enums.eTables.eDocTemplatesTable, 0, True)
                        ElseIf Me.optExcel.Checked Then
                            sMsg = TalneVio.Global.Functions.Document.NewExcel(FenriLio.Enums.eTables.eDocTemplatesTable, 0, True)
                        End If
                        ' Written before the empty check, so a failed creation also clears the
                        ' second setup control's location.
                        Me.DocumentTemplateSetupControl2.txtLocation.Text = sMsg
                        If sMsg = "" Then Exit Function
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Names the zero-based tab indexes: eTab3 is index 2 and eTab4 is index 3.
    ''' </summary>
    Private Enum eTabPages
        eTab1 = 0
        eTab2 = 1
        eTab3 = 2
        eTab4 = 3
        eTab5 = 4
        eTab6 = 5
    End Enum

    ''' <summary>
    ''' Makes pageIndex the only enabled page and selects it. Selecting the current page again does
    ''' nothing unless refresh is True, and in that case the panels are not re-evaluated either.
    ''' </summary>
    Private Sub SetTab(ByVal pageIndex As Integer, Optional ByVal refresh As Boolean = False)
        ' Any failing statement below is skipped and the remaining steps still run.
        On Error Resume Next
        If Me.tabTemplates.SelectedIndex = pageIndex And Not refresh Then
            Exit Sub
        Else
            ' Disabling every other page keeps the user from reaching a page that has not been
            ' validated.
            For i As Integer = 0 To Me.tabTemplates.TabPages.Count - 1
                If i = pageIndex Then
                    Me.tabTemplates.TabPages.Item(i).Enabled = True
                Else
                    Me.tabTemplates.TabPages.Item(i).Enabled = False
                End If
            Next
        End If
        Me.tabTemplates.SelectedIndex = pageIndex
        ' Panel visibility is recomputed after every page change, because the options chosen on
        ' earlier pages decide what later pages show.
        DeterminePanel()
        Me.tabTemplates.Focus()
    End Sub

    ''' <summary>
    ''' Each page holds panels for all routes; the first-page option decides which set is visible,
    ''' and the panels named with 2 belong to the later pages.
    ''' </summary>
    Private Sub DeterminePanel()
        If Me.optImportDoc.Checked = True Then
            Me.pnlImportDoc.Visible = True
            Me.pnlImportTemplateA.Visible = False
            Me.pnlImportTemplate.Visible = False
            Me.pnlCreateTemplate.Visible = False

            Me.pnlImportDoc2.Visible = True
            Me.pnlImportTemplate2.Visible = False
            Me.pnlCreateTemplate2.Visible = False
            Me.pnlCreateTemplateFromDocument.Visible = False
            Me.pnlCreateNewDoc.Visible = False
        ElseIf Me.optImportTemplate.Checked = True Then
            Me.pnlImportDoc.Visible = False
            Me.pnlImportTemplateA.Visible = True
            Me.pnlImportTemplate.Visible = True
            Me.pnlCreateTemplate.Visible = False

            Me.pnlImportDoc2.Visible = False
            Me.pnlImportTemplate2.Visible = True
            Me.pnlCreateTemplate2.Visible = False
            Me.pnlCreateTemplateFromDocument.Visible = False
            Me.pnlCreateNewDoc.Visible = False
        ElseIf Me.optCreateTemplate.Checked = True Then
            Me.pnlImportDoc.Visible = False
            Me.pnlImportTemplateA.Visible = False
            Me.pnlImportTemplate.Visible = False
            Me.pnlCreateTemplate.Visible = True

            Me.pnlImportDoc2.Visible = False
            Me.pnlImportTemplate2.Visible = False

            ' For the create route, the second-level option picks the new-document or
            ' from-document panel. When neither is checked yet, those panels keep their previous
            ' visibility.
            If Me.optNewDoc.Checked Then
                Me.pnlCreateTemplate2.Visible = True
                Me.pnlCreateTemplateFromDocument.Visible = False
                Me.pnlCreateNewDoc.Visible = True
            ElseIf Me.optExistingDoc.Checked Then
                Me.pnlCreateTemplateFromDocument.Visible = True
                Me.pnlCreateTemplate2.Visible = False
                Me.pnlCreateNewDoc.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only ever changes the Next caption to "Finish", never back. Once it has changed, the next
    ''' cmdNext click takes the finishing branch.
    ''' </summary>
    Private Sub tabTemplates_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabTemplates.SelectedTabChanged
        If Me.tabTemplates.SelectedTab.Name = "UiTabPage2" Then
            If Me.optImportDoc.Checked Then
                If Me.CallerMainDocuments Then
                    Me.cmdNext.Text = "Finish"
                End If
            End If
        ElseIf Me.tabTemplates.SelectedTab.Name = "UiTabPage3" Then
            ' The document-import route ends on the third page (index 2) unless it already ended
            ' on the second.
            If Me.optImportDoc.Checked Then
                Me.cmdNext.Text = "Finish"
            End If
        ElseIf Me.tabTemplates.SelectedTab.Name = "UiTabPage4" Then
            ' The template-import route ends on the page where the first setup control saves.
            If Me.optImportTemplate.Checked Then
                Me.cmdNext.Text = "Finish"
            End If
        ElseIf Me.tabTemplates.SelectedTab.Name = "UiTabPage5" Then
            ' The fifth page is the last page for every route that reaches it.
            Me.cmdNext.Text = "Finish"
        End If
    End Sub

End Class
