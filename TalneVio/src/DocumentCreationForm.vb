''' <summary>
''' Shows a modal dialog for creating a new document linked to one record of one table, either as a
''' blank Word file, a blank Excel file or from a stored template. OpenForm stores the table and
''' record, picks Word by default, loads the template grid and then shows the form.
''' RefreshDocumentList builds the template query, fills the grid and groups it by type. The Create
''' button passes the table and record to the document function for whichever option is checked,
''' then disposes the form.
''' </summary>
Public Class DocumentCreationForm
    ''' <summary>
    ''' Set by OpenForm before the form is shown; used in the template filter and passed to every
    ''' document function.
    ''' </summary>
    Dim tableuc As FenriLio.Enums.eTables
    Dim recorduc As Long

    Public Shared Sub OpenForm(ByVal tableuc As FenriLio.Enums.eTables, ByVal recorduc As Long)
        Dim oForm As New DocumentCreationForm
        oForm.tableuc = tableuc
        oForm.recorduc = recorduc

        ' Checking Word also fires optWord_CheckedChanged, which hides the grid as well.
        oForm.optWord.Checked = True
        oForm.gexDocuments.Visible = False

        oForm.RefreshDocumentList()
        ' Must run after RefreshDocumentList, which enables the grid whenever templates exist;
        ' this disables it again because the template option is unchecked.
        oForm.UpdateTemplateListEnable()


        oForm.ShowDialog()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Dispose()
    End Sub

    Private Sub RefreshDocumentList()
        Dim SQL As String
        Dim sWhere As String
        Dim oGroup As Janus.Windows.GridEX.GridEXGroup

        ' Lists only creatable templates for this table; the enum is appended as its numeric
        ' value.
        sWhere = "DocTemplateIsCreatable=1 AND DocTemplateTableUC_FK=" & tableuc

        ' A website template in category "Letters" gets the Type "Website - Letters"; a document
        ' template with no category gets just "Document".
        SQL = New SRBusinessLogic.SRBLDocTemplate().GetDocTemplatesForUserSQL( _
                        " DocTemplateUC AS Hidden_UC, " & _
                        " CASE DocTemplateIsWebsite WHEN 1 THEN 'Website' ELSE 'Document' END + " & _
                        "CASE COALESCE (tbldoctemplatecategories.doctemplatecategoryname, '') WHEN '' THEN '' ELSE ' - ' + " & _
                        "tbldoctemplatecategories.doctemplatecategoryname END AS Type, " & _
                        "DocTemplateDescription AS Description", "DocTemplateDescription", _
                        " LEFT JOIN tblTables ON DT.DocTemplateTableUC_FK=tblTables.TableUC LEFT JOIN tblDocTemplateCategories ON DT.DocTemplateCategoryUC_FK=tblDocTemplateCategories.DocTemplateCategoryUC", _
                        sWhere, False, "")

        Call [Global].Functions.GridEx.FillGridExWithSql(gexDocuments, SQL, True, True, True, False, True, False, False, False, False)

        'Add a group so the teplates aren't displayed in one big list
        oGroup = New Janus.Windows.GridEX.GridEXGroup
        ' Depends on the "Type" alias in the query above.
        oGroup.Column = Me.gexDocuments.RootTable.Columns("Type")
        Me.gexDocuments.RootTable.Groups.Add(oGroup)

        lblCount.Text = gexDocuments.RecordCount & " Templates"

        ' With no templates, the template option cannot be chosen.
        If gexDocuments.RecordCount = 0 Then
            Me.optFromTemplate.Enabled = False
            Me.gexDocuments.Enabled = False
        Else
            Me.optFromTemplate.Enabled = True
            Me.gexDocuments.Enabled = True
        End If
    End Sub

    Private Sub cmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreate.Click

        If optWord.Checked = True Then
            Call [Global].Functions.Document.NewWordDocument(tableuc, recorduc, False)
        ElseIf optExcel.Checked = True Then
            Call [Global].Functions.Document.NewExcel(tableuc, recorduc, False)
        ElseIf optFromTemplate.Checked = True Then
            Dim sDoctemplateUC As String

            ' Appending "" turns a missing selection into an empty string, so Val returns 0.
            sDoctemplateUC = [Global].Functions.GridEx.GetSelectedCellValue(gexDocuments, "Hidden_UC", True, True) & ""

            If Val(sDoctemplateUC) = 0 Then
                [Global].MsgBoxes.StandardMissingInfo("You must select a template to create the document!")
                ' The form stays open so the user can pick a template.
                Exit Sub
            Else
                [Global].Functions.Document.NewDocumentFromTemplate(CLng(Val(sDoctemplateUC)), tableuc, CStr(recorduc), True, False, False, True, False)
            End If

        End If

        ' Skipped when no template was selected.
        Me.Dispose()
    End Sub

    Private Sub optFromTemplate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFromTemplate.CheckedChanged
        gexDocuments.Visible = True
        UpdateTemplateListEnable()
    End Sub

    Private Sub UpdateTemplateListEnable()

        If optFromTemplate.Checked = True Then
            gexDocuments.Enabled = True
        Else
            gexDocuments.Enabled = False
        End If

    End Sub

    Private Sub optExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExcel.CheckedChanged
        gexDocuments.Visible = False
    End Sub

    Private Sub optWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWord.CheckedChanged
        gexDocuments.Visible = False
    End Sub
End Class
