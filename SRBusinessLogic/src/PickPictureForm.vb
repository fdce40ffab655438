' Lets the user pick a picture file and returns its full path, or an empty string when nothing is
' picked. OpenForm queries tblDocuments either for company logos or for photos tied to a property
' and to that property's deals. When a logo name matches, or exactly one logo exists, it returns
' that path without showing any window. Otherwise it binds the rows through
' FillGridExWithDataTable and shows the form modally, or goes straight to a file dialog when the
' grid is empty. The photopath field first holds the base folder, then select, cancel or browse
' overwrite it with the result that OpenForm reads back.
Option Explicit On

Imports Janus.Windows.GridEX

Public Class PickPictureForm
    Inherits SRCustomControls.SRForm

	Dim tableuc As Long
	Dim recorduc As Long
	''' <summary>
	''' Holds the base folder for stored relative paths until a button handler replaces it with the
	''' chosen full path or an empty string.
	''' </summary>
	Private photopath As String

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Stored paths are joined to photopath unless the row is flagged as a link to the computer or
	''' as a location chosen by the user.
	''' </summary>
	Public Shared Function OpenForm(ByVal tableuc As Long, ByVal recorduc As Long, ByVal caption As String, ByVal photopath As String, ByVal isCompanyLogo As Boolean, ByVal picname As String) As String
		Dim sqlstr As String
		Dim dt As DataTable
		Dim frm As PickPictureForm
        Dim documentPath As String

		If isCompanyLogo = True Then
			' A named logo is looked up first; the name goes through Apostrophe before being
			' placed inside the quoted SQL literal.
			If picname <> "" Then
				dt = SRBusinessLogic.[Global].Functions.Misc.GetDataTable("SELECT DocumentPath AS HiddenDocumentPath, DocumentIsLinkToComputer AS HiddenDocumentIsLinkToComputer, DocumentLocationChosenByUser AS HiddenDocumentLocationChosenByUser FROM tblDocuments WHERE DocumentUseType_FK=3 AND DocumentTableUC_FK= " & CStr(FenriLio.Enums.eTables.eLogosTable) & " AND DocumentRecordUC_FK=0 AND DocumentDeleted=0 AND DocumentDescription='" & FenriLio.Functions.SQLFormat.Apostrophe(picname) & "'")
				If dt.Rows.Count > 0 Then
					documentPath = CStr(dt.Rows(0)("HiddenDocumentPath"))
                    ' Appending "" turns a DBNull flag into an empty string before parsing; for
                    ' example, with both flags false, "logos\a.png" and photopath "C:\Pics" yield
                    ' "C:\Pics\logos\a.png".
                    If Not SRBusinessLogic.[Global].Functions.Misc.GetBooleanFromString(dt.Rows(0)("HiddenDocumentIsLinkToComputer") & "") And Not SRBusinessLogic.[Global].Functions.Misc.GetBooleanFromString(dt.Rows(0)("HiddenDocumentLocationChosenByUser") & "") Then
						documentPath = photopath & "\" & documentPath
					End If
					Return documentPath
				End If
			End If
			' Columns aliased with a Hidden prefix are bound but hidden by
			' FillGridExWithDataTable, so only Description, Date Created and Created By show.
			sqlstr = "SELECT DocumentUC AS Hidden, DocumentIsLinkToComputer as HiddenDocumentIsLinkToComputer, DocumentLocationChosenByUser AS HiddenDocumentLocationChosenByUser, DocumentPath as HiddenDocumentPath, DocumentDescription AS Description, DocumentDateTimeEntered AS [Date Created], DocumentWhoEnteredUserLogin_FK AS [Created By] FROM tblDocuments WHERE DocumentUseType_FK=3 AND DocumentTableUC_FK= " & CStr(FenriLio.Enums.eTables.eLogosTable) & " AND DocumentRecordUC_FK=0 AND DocumentDeleted=0"
		ElseIf tableuc = FenriLio.Enums.eTables.ePropertyTable Then
            ' Finds photos attached to the property itself or to any undeleted deal whose
            ' PropertyUC_FK is the property; ISNULL keeps the property's own rows, which join no
            ' deal, and DISTINCT drops repeated rows.
            sqlstr = "SELECT distinct DocumentUC AS Hidden, DocumentIsLinkToComputer as HiddenDocumentIsLinkToComputer, " & _
                               " DocumentLocationChosenByUser AS HiddenDocumentLocationChosenByUser, DocumentPath as HiddenDocumentPath, " & _
                               " DocumentDescription AS Description, DocumentDateTimeEntered AS [Date Created], " & _
                               "DocumentWhoEnteredUserLogin_FK AS [Created By], dbo.udf_GetFilePathExtension(DocumentPath) as HiddenDocExt, " & _
" dbo.udf_GetDocumentRelation(Doc.DocumentRecordUC_FK, Doc.DocumentTableUC_FK) AS [Related To] " & _
" FROM tblDocuments as Doc " & _
" LEFT JOIN  tblDeal On Doc.DocumentRecordUC_FK = dealuc AND Doc.DocumentTableUC_FK=3 " & _
 " WHERE ((DocumentTableUC_FK= " & CStr(FenriLio.Enums.eTables.ePropertyTable) & " AND DocumentRecordUC_FK= " & recorduc & ") " & _
" OR  (documentTableUC_FK =  " & CStr(FenriLio.Enums.eTables.eDealTable) & " AND tblDeal.PropertyUC_FK = " & recorduc & ")) AND DocumentType = " & CStr(FenriLio.Enums.eDocumentTypes.ePhoto) & _
" AND DocumentDeleted = 0 AND ISNULL(tblDeal.Deleted,0)=0 "
            End If

		' If tableuc matched neither branch, sqlstr is Nothing, which VB compares equal to "", so
		' no query runs and the grid stays empty.
		If sqlstr <> "" Then
			dt = SRBusinessLogic.[Global].Functions.Misc.GetDataTable(sqlstr)
			' With exactly one logo there is nothing to choose, so its path is returned without
			' opening the form.
			If (isCompanyLogo And dt.Rows.Count = 1) Then ' Special case.
				documentPath = CStr(dt.Rows(0)("HiddenDocumentPath") & "")
                If Not SRBusinessLogic.[Global].Functions.Misc.GetBooleanFromString(dt.Rows(0)("HiddenDocumentIsLinkToComputer") & "") And Not SRBusinessLogic.[Global].Functions.Misc.GetBooleanFromString(dt.Rows(0)("HiddenDocumentLocationChosenByUser") & "") Then
					documentPath = photopath & "\" & documentPath
				End If
				Return documentPath
			End If
		End If

		frm = New PickPictureForm
		frm.photopath = photopath
		frm.tableuc = tableuc
		frm.recorduc = recorduc
		If sqlstr <> "" Then
			FillGridExWithDataTable(frm.gexList, dt)
			frm.lblCount.Text = CStr(frm.gexList.RowCount) & " Items"
		End If
		' An empty grid skips the list and opens the file dialog, which closes the form whether or
		' not a file was chosen.
		If frm.gexList.RowCount = 0 Then
			frm.Browse(True)
		Else
			frm.Text = caption
			frm.ShowDialog()
		End If
        ' photopath is a plain string field, so it can still be read after the handlers have
        ' closed and disposed the form.
        Return frm.photopath
	End Function

	Public Shared Function FillGridExWithDataTable(ByRef gridex As Janus.Windows.GridEX.GridEX, ByVal dt As DataTable, Optional ByVal ShowHeaders As Boolean = True, Optional ByVal groupbyboxvisible As Boolean = False, Optional ByVal autosizecolumns As Boolean = True, Optional ByVal Editable As Boolean = False, Optional ByVal HideGridlines As Boolean = False, Optional ByVal columnAutoResize As Boolean = False)

		If Editable = True Then
			gridex.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
			gridex.EditMode = Janus.Windows.GridEX.EditMode.EditOn
		Else
			gridex.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
			gridex.EditMode = Janus.Windows.GridEX.EditMode.EditOff
		End If
		gridex.HideSelection = Janus.Windows.GridEX.HideSelection.Habitual

		gridex.SetDataBinding(dt, "")
		' RetrieveStructure builds the columns from the bound table, so it must run before the
		' loop that hides columns.
		gridex.RetrieveStructure()

		Dim i As Integer
		For i = 0 To gridex.RootTable.Columns.Count - 1
			' Matching is case-insensitive on the caption, e.g. "HiddenDocumentPath" is hidden
			' while "Description" stays visible.
			If LCase(gridex.RootTable.Columns(i).Caption) Like "hidden*" Then
				gridex.RootTable.Columns(i).Visible = False
				gridex.RootTable.Columns(i).ShowInFieldChooser = False
			End If
		Next

		If autosizecolumns = True Then
			gridex.AutoSizeColumns()
		End If

		If columnAutoResize = True Then
			gridex.ColumnAutoResize = True
		End If

		If ShowHeaders = True Then
			gridex.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
		Else
			gridex.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
		End If

		gridex.GroupByBoxVisible = groupbyboxvisible

		If HideGridlines = True Then
			gridex.GridLines = GridLines.None
		Else
			gridex.GridLines = GridLines.Both
		End If
	End Function

	Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
		Dim row As Janus.Windows.GridEX.GridEXSelectedItem
		Dim picked As Boolean = False
		' Only the first selected record row counts; group or other non-record rows are skipped.
		For Each row In gexList.SelectedItems
			If row.RowType = Janus.Windows.GridEX.RowType.Record Then
				picked = True
				' The flag cells hold the bound Boolean as text, which CBool reads back.
				If CBool(row.GetRow.Cells("HiddenDocumentIsLinkToComputer").Text) Or CBool(row.GetRow.Cells("HiddenDocumentLocationChosenByUser").Text) Then
					photopath = (row.GetRow.Cells("HiddenDocumentPath").Text)
				Else
					photopath = photopath & "\" & (row.GetRow.Cells("HiddenDocumentPath").Text)
				End If
				Exit For
			End If
		Next
		' No record row selected gives an empty result, the same as cancelling.
		If Not picked Then
			photopath = ""
		End If
		Me.Close()
		Me.Dispose()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		photopath = ""
		Me.Close()
		Me.Dispose()
	End Sub

	''' <summary>
	''' Returns the first column of the first selected row, the DocumentUC aliased as Hidden in both
	''' queries, or 0 when nothing is selected.
	''' </summary>
	Private Function GetListSelectedUC() As Long
		Dim row As Janus.Windows.GridEX.GridEXSelectedItem
		For Each row In gexList.SelectedItems
			GetListSelectedUC = CLng(row.GetRow.Cells(0).Text)
			Exit For
		Next
	End Function

	''' <summary>
	''' Shows the selected picture, resolving its path the same way as cmdSelect_Click; any load
	''' error is swallowed and the previous preview stays.
	''' </summary>
	Private Sub updatePreviewPicture()
		Try
			Dim row As GridEXSelectedItem
			Dim newImage As Image
			Dim oldImage As Image
			For Each row In gexList.SelectedItems
				If row.RowType = Janus.Windows.GridEX.RowType.Record Then
					If CBool(row.GetRow.Cells("HiddenDocumentIsLinkToComputer").Text) Or CBool(row.GetRow.Cells("HiddenDocumentLocationChosenByUser").Text) Then
						newImage = Image.FromFile(row.GetRow.Cells("HiddenDocumentPath").Text)
					Else
						newImage = Image.FromFile(photopath & "\" & (row.GetRow.Cells("HiddenDocumentPath").Text))
					End If
					' The new image is assigned before the old one is disposed, so the control
					' never holds a disposed image.
					oldImage = picturePreview.Image
					picturePreview.Image = newImage
					If oldImage IsNot Nothing Then
						oldImage.Dispose()
					End If
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub

	Private Sub gexList_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gexList.SelectionChanged
		updatePreviewPicture()
	End Sub

	Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
		Browse(False)
	End Sub

	''' <summary>
	''' With alwayscloseafterbrowse True the form closes even when the dialog is cancelled, leaving
	''' photopath empty.
	''' </summary>
	Private Sub Browse(ByVal alwayscloseafterbrowse As Boolean)
		Dim openDialog As System.Windows.Forms.OpenFileDialog

		openDialog = New System.Windows.Forms.OpenFileDialog
		openDialog.Title = "Select Photo"
        openDialog.Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Photo")
		openDialog.Multiselect = False
		openDialog.ShowDialog()

		' A cancelled dialog leaves FileName empty, so from the Browse button the list simply
		' stays open.
		If openDialog.FileName <> "" Or alwayscloseafterbrowse = True Then
			photopath = openDialog.FileName
			Me.Close()
			Me.Dispose()
		End If

		openDialog.Dispose()
		openDialog = Nothing
	End Sub

End Class
