' Shows a modal list of document and website templates flagged as main company documents, so the
' user can view or print one. OpenForm creates the form and fills the grid through
' RefreshDocumentList. It opens the dialog only if at least one row came back; otherwise it
' disposes the form and tells the user. The View and Print buttons and a double-click read the
' hidden unique code of the selected row and pass it to the document helpers. Selection changes
' enable the buttons, and Print stays off for websites.
Imports SRCustomControls
Imports SRBusinessLogic
Imports TalneVio.Global
Imports Janus.Windows.GridEX

Public Class DocumentCompanyMainForm

	''' <summary>
	''' Fills the form before showing it, so an empty template list never opens an empty dialog.
	''' </summary>
	Public Shared Sub OpenForm()
		Dim obj As DocumentCompanyMainForm = New DocumentCompanyMainForm
		Dim count As Long

		' set up the allowed list from the store
		count = obj.RefreshDocumentList()

		' if no doc templates are avail
		If count = 0 Then
			obj.Dispose()
			obj = Nothing
			MsgBoxes.StandardInformation("No main company documents have been set up!", "TalneVio")
			Exit Sub
		End If

		obj.ShowDialog()

	End Sub

	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		' Disposing the form ends the modal dialog started by ShowDialog in OpenForm.
		Me.Dispose()
	End Sub

	Private Function RefreshDocumentList() As Long

		Dim strsql As String
		Dim BusLogic As New SRBusinessLogic.SRBLDocTemplate
		Dim grp As GridEXGroup

		strsql = BusLogic.GetDocTemplatesForUserSQL(" DocTemplateUC AS Hidden_UC, DocTemplateIsWebsite AS Hidden_IsWebsite, " & _
			" CASE DocTemplateIsWebsite WHEN 1 THEN 'Website' ELSE 'Document' END + " & _
			"CASE COALESCE (tbldoctemplatecategories.doctemplatecategoryname, '') " & _
			"WHEN '' THEN '' " & _
			"ELSE ' - ' + tbldoctemplatecategories.doctemplatecategoryname END AS Type, " & _
			"DocTemplateDescription AS Description, DocTemplatePath AS Location, tbldoctemplatecategories.doctemplatecategoryname AS Hidden", _
			" DocTemplateIsWebsite, tbldoctemplatecategories.doctemplatecategoryname, doctemplatedescription", _
			"LEFT JOIN tblDocTemplateCategories ON DT.doctemplatecategoryuc_fk = tbldoctemplatecategories.doctemplatecategoryuc", _
			"DocTemplateIsMainCompanyDoc = 1", False, "")

		' Type joins Website or Document with " - category" when the category name is non-empty.
		' For example, a document in category Policies shows "Document - Policies", and one with
		' no category shows just "Document". COALESCE makes a missing category from the LEFT JOIN
		' behave like an empty name. Deleted templates are excluded, and documents (IsWebsite 0)
		' sort before websites.
		strsql = "SELECT DocTemplateUC AS Hidden_UC, DocTemplateIsWebsite AS Hidden_IsWebsite, " & _
			" CASE DocTemplateIsWebsite WHEN 1 THEN 'Website' ELSE 'Document' END + " & _
			"CASE COALESCE (tbldoctemplatecategories.doctemplatecategoryname, '') " & _
			"WHEN '' THEN '' " & _
			"ELSE ' - ' + tbldoctemplatecategories.doctemplatecategoryname END AS Type, " & _
			"DocTemplateDescription AS Description, DocTemplatePath AS Location FROM dbo.tblDocTemplates" & _
			" LEFT JOIN tblDocTemplateCategories ON tblDocTemplates.doctemplatecategoryuc_fk = tbldoctemplatecategories.doctemplatecategoryuc" & _
			" WHERE NOT DocTemplateDeleted=1 AND DocTemplateIsMainCompanyDoc = 1 ORDER BY DocTemplateIsWebsite, tbldoctemplatecategories.doctemplatecategoryname, doctemplatedescription"

		Functions.GridEx.FillGridExWithSql(gexDocuments, strsql, True, True, True, True, True, False, False, False, False)

        ' Grouping by Type and then hiding that column shows the type only as group headers. This
        ' has to follow the fill, because the columns come from the query.
        grp = New GridEXGroup
        grp.Column = Me.gexDocuments.RootTable.Columns("Type")
        Me.gexDocuments.RootTable.Groups.Add(grp)
        Me.gexDocuments.RootTable.Columns("Type").Visible = False

		' OpenForm checks this count for zero to decide whether to show the form.
		RefreshDocumentList = Me.gexDocuments.RecordCount

	End Function


	Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click

		Dim lDocTemplateUC As Long

		' Appending "" turns a null cell into an empty string and Val turns that into 0, so having
		' no selection ends the handler here.
		lDocTemplateUC = Val(Functions.GridEx.GetSelectedCellValue(Me.gexDocuments, "Hidden_UC", True, True) & "")

		If lDocTemplateUC = 0 Then Exit Sub

		Functions.Document.ViewDocTemplateFromUC(lDocTemplateUC, False)

	End Sub

	Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

		Dim lDocTemplateUC As Long

		lDocTemplateUC = Val(Functions.GridEx.GetSelectedCellValue(Me.gexDocuments, "Hidden_UC", True, True) & "")

		If lDocTemplateUC = 0 Then Exit Sub

		Functions.Document.PrintDocTemplateFromUC(lDocTemplateUC)

	End Sub

	Private Sub gexDocuments_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDocuments.RowCountChanged
		lblCount.Text = gexDocuments.RecordCount & " Documents"
	End Sub

	Private Sub gexDocuments_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDocuments.SelectionChanged
		Dim HasSelectedItem As Boolean
		Dim lDocTemplateUC As Long
		Dim cIsWebsite As String
		Dim bPrintable As Boolean

		lDocTemplateUC = Val(Functions.GridEx.GetSelectedCellValue(Me.gexDocuments, "Hidden_UC", True, True) & "")
		If lDocTemplateUC = 0 Then
			HasSelectedItem = False

		Else
			HasSelectedItem = True
			' An empty IsWebsite value leaves the template printable; otherwise CBool of the cell
			' text decides.
			cIsWebsite = Functions.GridEx.GetSelectedCellValue(Me.gexDocuments, "Hidden_IsWebsite", True, True) & ""

			bPrintable = True
			If cIsWebsite = "" Then
			ElseIf CBool(cIsWebsite) Then
				' only websites are not printable
				bPrintable = False
			End If

			cmdPrint.Enabled = bPrintable
		End If

		cmdView.Enabled = HasSelectedItem
		' Print needs both a selection and a non-website template; with no selection bPrintable
		' keeps its default of False.
		cmdPrint.Enabled = HasSelectedItem And bPrintable

	End Sub

	Private Sub gexDocuments_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles gexDocuments.FormattingRow

	End Sub

	Private Sub gexDocuments_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDocuments.DoubleClick
		' Double-click reuses the View handler, passing Nothing for the sender and event
		' arguments, which that handler does not read.
		cmdView_Click(Nothing, Nothing)
	End Sub
End Class
