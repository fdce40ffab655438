' Collects the settings for a document template (source screen, category, system type, description
' and how new documents are named and saved), checks them and hands them to SRBLDocTemplate for
' saving. InitializeControls must run first to fill the three combo boxes and set the text boxes'
' lost-focus format. SaveDocTemplate validates the fields, has FillDocTemplateObject copy them
' into the doctemplate field, saves it, then shows the saved key in lblDocTemplateUC. That label
' is the record key: zero or blank means a new template. Leave and TextChanged handlers default
' the save fields, add typed-in categories to the table and strip characters from names as the
' user types.
Imports System.Windows.Forms
Imports TalneVio.Global.PublicVariables
Imports TalneVio.Global
Imports ZallaLix
Imports SRBusinessLogic
Imports System.Data
Imports Microsoft.VisualBasic

Partial Public Class DocumentTemplateSetupControl
    Inherits TalneVio.DataControl

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Properties  "

    ''' <summary>
    ''' Built from the controls only during SaveDocTemplate and set back to Nothing afterward, so
    ''' each save fills a new object.
    ''' </summary>
    Private doctemplate As clsDocTemplate
#End Region

#Region " Methods  "

    Public Sub InitializeControls()
        SetupScreenList(cmbTable)
        RefreshCategoryList()
        RefreshSystemTypeList()
        txtBaseFileNameToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        txtDescription.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        txtDescriptionToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
        txtDirectoryToSave.fmt = SRCustomControls.SRTextBox.eLostFocusFormat.eNone
    End Sub

    Private Sub RefreshCategoryList()
        ' Values are the category keys, so GetComboSelectionValue later returns a
        ' DocTemplateCategoryUC. The list is reloaded after cmbCategory_Leave adds a category.
        Call TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbCategory, "SELECT DocTemplateCategoryUC AS Value, DocTemplateCategoryName AS Display FROM tblDocTemplateCategories ORDER BY DocTemplateCategoryName", True, False)
    End Sub
    Private Sub RefreshSystemTypeList()
        Call TalneVio.Global.Functions.ComboBox.FillComboboxWithSql(cmbSystemType, "SELECT DocumentSystemTypeUC AS Value, DocumentSystemTypeDescription AS Display FROM tblDocumentSystemTypes ORDER BY DocumentSystemTypeDescription", True, True)
    End Sub

    Private Sub SetupScreenList(ByVal cmb As SRCustomControls.SRUIComboBox)
        ' The display and value lists are paired by position, so "Quote" maps to 10. Both must
        ' keep the same count and order.
        Dim display As String = "Contacts,Properties,Transactions,Quote,Bid,Lease Offer"
        Dim value As String = 1 & "," & 2 & "," & 3 & "," & 10 & "," & 11 & "," & 12   'use numbers from system on tblsystemscreenlist
        Dim dt As DataTable = FenriLio.Functions.DataTableHelper.MakeIntoDataTable(Split(value, ","), Split(display, ","))
        cmb.SelectedValue = Nothing
        cmb.DataSource = dt
        cmb.DisplayMember = "Display"
        cmb.ValueMember = "Value"
    End Sub


    Private Sub txtDescription_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.Leave
        ' Each save field copies the description only while it is still blank, so text the user
        ' typed there is kept.
        If txtDescriptionToSave.Text = "" Then txtDescriptionToSave.Text = txtDescription.Text
        If txtDirectoryToSave.Text = "" Then txtDirectoryToSave.Text = txtDescription.Text
        If txtBaseFileNameToSave.Text = "" Then txtBaseFileNameToSave.Text = txtDescription.Text
    End Sub

    Public Function SaveDocTemplate() As Boolean
        Dim bl As New SRBusinessLogic.SRBLDocTemplate

        ' Checks run in screen order. The first missing item shows its message, takes focus and
        ' ends the save before anything is written.
        If cmbTable.SelectedIndex = -1 Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter a screen that templates can be created from!")
            cmbTable.Focus()
            Return False
        End If
        If txtDescription.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter a description of the document!")
            txtDescription.Focus()
            Return False
        End If
        ' Either a selected item or typed text is enough. When the combo loses focus, typed text
        ' is added as a new category by cmbCategory_Leave.
        If cmbCategory.SelectedIndex = -1 And cmbCategory.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must select/enter the category of the document!")
            cmbCategory.Focus()
            Return False
        End If
        If txtDirectoryToSave.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter a directory to save newly created documents!")
            txtDirectoryToSave.Focus()
            Return False
        End If
        If txtBaseFileNameToSave.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter the base file name to save newly created documents!")
            txtBaseFileNameToSave.Focus()
            Return False
        End If
        If txtDescriptionToSave.Text = "" Then
            TalneVio.Global.MsgBoxes.StandardMissingInfo("You must enter the description to save newly created documents!")
            txtDescriptionToSave.Focus()
            Return False
        End If

        FillDocTemplateObject()
        bl.SaveDocTemplate(doctemplate)
        ' FillDocTemplateObject reads the key from this label, so showing the saved key here makes
        ' a later save take the modified branch instead of the entered branch.
        lblDocTemplateUC.Text = doctemplate.DocTemplateUC

        bl = Nothing
        doctemplate = Nothing

        Return True
    End Function
    Private Sub FillDocTemplateObject()
        If doctemplate Is Nothing Then doctemplate = New clsDocTemplate
        ' Val gives 0 for blank or non-numeric text, so "" gives 0 and "42" gives 42.
        doctemplate.DocTemplateUC = Val(lblDocTemplateUC.Text)
        doctemplate.DocTemplateCategoryUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbCategory)
        doctemplate.DocTemplateTableUC_FK = TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbTable)
        ' The template path is saved as typed and is not among the checks in SaveDocTemplate.
        doctemplate.DocTemplatePath = txtLocation.Text
        doctemplate.DocTemplateDescription = txtDescription.Text
        doctemplate.DocTemplateIsCreatable = True
        doctemplate.DocTemplateCreateDirectory = txtDirectoryToSave.Text
        doctemplate.DocTemplateCreateFileName = txtBaseFileNameToSave.Text
        doctemplate.DocTemplateCreateDescription = txtDescriptionToSave.Text
        doctemplate.DocTemplateCreateAllowMoreThanOneCopy = chkAllowMoreThanOne.Checked
        doctemplate.DocTemplateCreateWarnIfAlreadyOneCopy = chkWarnIfOneExists.Checked
        doctemplate.DocTemplateCreateUseCodes = chkUseCodes.Checked
        doctemplate.DocTemplateCreateMergedLabelDocument = chkMergedLabelDocument.Checked
        doctemplate.DocTemplateCreateNotesToUser = txtNotesToUser.Text
        ' New records (key 0) get the entered date and user, and existing ones get the modified
        ' pair. The other pair is left unset on this object.
        If Val(lblDocTemplateUC.Text) = 0 Then
            doctemplate.DocTemplateDateTimeEntered = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        Else
            doctemplate.DocTemplateDateTimeModified = FenriLio.Functions.Dates.GetNow("")
            doctemplate.DocTemplateWhoModifiedUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
        End If
        ' Val turns the selected value into a number, so a blank or non-numeric selection gives 0.
        doctemplate.DocTemplateSystemType_FK = Val(TalneVio.Global.Functions.ComboBox.GetComboSelectionValue(cmbSystemType))
    End Sub

    Private Sub cmbCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCategory.Leave
        Dim templateglobal As String
        ' No selected item means the text matches no list entry. The text is trimmed and
        ' proper-cased, so "  legal forms" becomes "Legal Forms".
        If cmbCategory.SelectedItem Is Nothing Then
            cmbCategory.Text = Trim(StrConv(cmbCategory.Text, VbStrConv.ProperCase))
            If cmbCategory.Text <> "" Then
                Dim holder As String = cmbCategory.Text
                Dim savesql As String
                Dim data As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
                savesql = "DocTemplateCategoryUC,DocTemplateCategoryName"
                ' The new key comes from GetNextUniqueCode on the category key column. The row is
                ' written with the key as a bare value and the name passed through
                ' SQLFormat.Apostrophe and wrapped in single quotes.
                Dim uniquecode As String = data.GetNextUniqueCode("tblDocTemplateCategories", "DocTemplateCategoryUC", "", 0, False)
                templateglobal = uniquecode & ",'" & FenriLio.Functions.SQLFormat.Apostrophe(cmbCategory.Text) & "'"
                Dim added As Boolean = TalneVio.Global.Functions.Data.QuickAdd("tblDocTemplateCategories", savesql, templateglobal)
                If added = True Then
                    RefreshCategoryList()
                    ' Refreshing rebinds the list, so the typed name kept in holder is put back.
                    ' If the insert fails, the text is cleared, which makes SaveDocTemplate ask
                    ' for a category again.
                    cmbCategory.Text = holder
                Else
                    cmbCategory.Text = ""
                End If
                data = Nothing
            End If
        End If
    End Sub

    Private Sub cmbSystemType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSystemType.SelectedIndexChanged
        ' Choosing the type shown as "Setup" ticks three options. Other types leave the boxes as
        ' they are, and nothing here clears them.
        If cmbSystemType.Text = "Setup" Then
            chkAllowMoreThanOne.Checked = True
            chkWarnIfOneExists.Checked = True
            chkUseCodes.Checked = True
        End If
    End Sub

    Private Sub txtBaseFileNameToSave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseFileNameToSave.TextChanged
        ' Cleaning runs only while this box is the active control.
        If TalneVio.Global.Functions.Misc.GetActiveControl(Me) Is txtBaseFileNameToSave Then
            ' Slashes are removed too, so the base name cannot point into a subfolder.
            Dim strClean As String = TalneVio.Global.Functions.Misc.RemoveCharactersFromString(txtBaseFileNameToSave.Text, "/\:*?""<>|")
            If strClean <> txtBaseFileNameToSave.Text Then
                ' Setting Text raises TextChanged again. That pass finds nothing to strip and
                ' stops, and the saved caret position is then restored.
                Dim n As Long = txtBaseFileNameToSave.SelectionStart
                txtBaseFileNameToSave.Text = strClean
                txtBaseFileNameToSave.SelectionStart = n
            End If
        End If
    End Sub

    Private Sub txtDirectoryToSave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectoryToSave.TextChanged
        If TalneVio.Global.Functions.Misc.GetActiveControl(Me) Is txtDirectoryToSave Then
            ' Unlike the file name, slashes are kept here so the value can name nested folders,
            ' while the colon is still removed.
            Dim strClean As String = TalneVio.Global.Functions.Misc.RemoveCharactersFromString(txtDirectoryToSave.Text, ":*?""<>|")
            If strClean <> txtDirectoryToSave.Text Then
                Dim n As Long = txtDirectoryToSave.SelectionStart
                txtDirectoryToSave.Text = strClean
                txtDirectoryToSave.SelectionStart = n
            End If
        End If
    End Sub
#End Region


End Class
