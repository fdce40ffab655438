Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports TalneVio.Global.MsgBoxes
Imports TalneVio.Global
Imports TalneVio.Global.Constants

Public Class SRImportRollbackForm

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

#Region "Local Variables"

	Protected WithEvents objExport As New SRVB6DataImport.SRToSRDataExport

	''' <summary>
	''' These values are tab indexes and must follow the page order in tabWizard: UiTabPage3,
	''' UiTabPage1, UiTabPage5.
	''' </summary>
	Private Enum eWizardPages
		eStart = 0
		eUndoing = 1
		eFinish = 2
	End Enum

	Protected Const PROGRESSBAR_MAX As Integer = 100

	Private processing As Boolean

	Private importListFailed As Boolean
#End Region

	Public Shared Sub OpenForm()
		Dim frm As New SRImportRollbackForm
		' With tabs hidden, pages change only through SetTab.
		frm.tabWizard.ShowTabs = False
		frm.RefreshImportList()
		If frm.importListFailed Then Exit Sub

		' With nothing to undo, the form is never shown.
		If frm.gexImports.RowCount = 0 Then
			StandardInformation("There have been no imports from other copies of TalneVio!", "TalneVio")
			Exit Sub
		End If

		'///Tell the main form to display this form as a dialog form
		TalneVioApp.MainForm.DisplayDialogForm(frm)
	End Sub

	Private Sub RefreshImportList()

		Try

			Dim sql As String = "SELECT SRImportUC AS HiddenUC, SRImportDateTime AS [Date], SRImportFromComputerName AS [From Computer], SRImportUserName AS [User Name] FROM tblSRImports"

			Functions.GridEx.FillGridExWithSql(gexImports, sql, True, True, True, False, True, False, False, False, False)

			lblCount.Text = gexImports.RowCount & " Import(s)"

		Catch ex As Exception
			importListFailed = True
			HandleError(ex, "", False, False)
		End Try

	End Sub

	Public Sub StartProgressBar()

		progressBar.Minimum = 0
		' The designer sets Maximum to 50, so the percentages in ProcessingExportSet depend on
		' this reset to 100.
		progressBar.Maximum = PROGRESSBAR_MAX
		progressBar.Visible = True
		progressBar.Value = 0

	End Sub

	Public Sub EndProgressBar()

		progressBar.Value = progressBar.Maximum
		progressBar.Visible = False

	End Sub

#Region "Export Object Handlers"

	Private Sub objExport_FinishedExportSet() Handles objExport.FinishedExportSet

		EndProgressBar()

	End Sub

	Private Sub objExport_BeginningExportSet(ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExport.BeginningExportSet

		StartProgressBar()

		Me.lblExportStatusTitle.Text = StatusCaption
		Me.lblExportStatusTitle.Update()

		Application.DoEvents()

	End Sub

	Private Sub objExport_InitializedExport() Handles objExport.InitializedExport

		' While this is set, cmdExit asks before closing and cancels the undo.
		processing = True

		StartProgressBar()
		Application.DoEvents()

	End Sub

	Private Sub objExport_FinishedAllExports() Handles objExport.FinishedAllExports

		processing = False

		Me.lblExportStatusTitle.Text = ""
		Me.lblExportStatus.Text = ""
		Application.DoEvents()

		SetTab(eWizardPages.eFinish, True)

	End Sub

	Private Sub objExport_ProcessingExportSet(ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String) Handles objExport.ProcessingExportSet


		' Scales the step count to the 0-100 range that StartProgressBar sets, e.g. 3 of 12 gives
		' 25. TotalCount must be above zero.
		Me.progressBar.Value = CInt(Count / TotalCount * 100)

		Me.lblExportStatus.Text = StatusCaption
		Me.lblExportStatus.Update()
		Application.DoEvents()

	End Sub

	Private Sub objExport_ExportError(ByVal errmsg As String) Handles objExport.ExportError

		StandardError(errmsg, "TalneVio")
		Me.Dispose()

	End Sub

#End Region

#Region "Wizard Handling"

	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

		If processing Then
			' Only Yes cancels; No and Cancel both leave the undo running.
			If StandardQuestion("Are you sure you want to cancel?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Cancel?") = MsgBoxResult.Yes Then

				objExport.CancelProcessing()
				Me.Close()
				Me.Dispose()

			Else
				Exit Sub
			End If
		Else
			'You probably want to automatically close the form when the 
			'wizard has completed because it probably has completed successfully.
			Me.Close()
			Me.Dispose()
		End If

	End Sub

	Private Sub cmdUndoImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndoImport.Click
		Try
			SetTab(tabWizard.SelectedIndex + 1, True)

		Catch ex As Exception
			'Form was probably killed already
			If LCase(ex.Message) Like "*disposed*" Then
				'There's nothing we can do - the form has been killed

			Else
				HandleError(ex, "", False, False)
			End If
		End Try

	End Sub

	Private Sub SetTab(ByVal pageIndex As Integer, ByVal movingforward As Boolean)

		Dim tw As Janus.Windows.UI.Tab.UITab
		tw = Me.tabWizard

		' Re-selecting the current page returns early, so InitializeTab cannot start the undo a
		' second time.
		If tw.SelectedIndex = pageIndex Then Exit Sub

		If movingforward Then
			' Records the page we came from on the page being entered.
			tw.TabPages(pageIndex).Tag = tw.SelectedIndex
		End If

		tw.SelectedIndex = pageIndex
		tw.Refresh()

		InitializeTab()

		tw.Focus()

	End Sub

	'anything that needs to be set or done on a particular tab
	'may be set here at the time the tab opens - this function is called
	'automatically right before the tab is shown and can be used to 
	'populate list boxes, do data validation, make the tab buttons 
	'disabled/enabled depending on its completeness, etc.
	Private Function InitializeTab()

		Select Case tabWizard.SelectedIndex
			Case eWizardPages.eUndoing
				Me.cmdExit.Text = "Cancel"
				' Val turns the hidden import key into a number; an empty or non-numeric cell
				' gives 0. The column name must match the HiddenUC alias in RefreshImportList.
				objExport.UndoImportFromRealEstate2002(Val(Functions.GridEx.GetSelectedCellValue(gexImports, "HiddenUC", True, True)))
			Case eWizardPages.eFinish
				' On the last page only Finish closes the form.
				Me.cmdExit.Visible = False
        End Select

    End Function

    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Me.Close()
        Me.Dispose()
    End Sub
#End Region

End Class
