' Lists address-book contacts in a grid view and fills a contact preview pane beside it. Load
' fetches contacts into a new dataset only at the Basic software level; at other levels it keeps
' whatever DataProvider the folder already holds. It then either creates the content view or
' rebinds the existing one, keeping the selected row by its ABookUniqueCode. It ends by hooking
' the view's grid and the pane's code box, so UpdateContactInfo runs when either changes.
' UpdateContactInfo reads the code from the pane, skips repeats through mLastABookUniqueCode, and
' fills the pane's activity, notes, entity type and company fields.
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.TabbedMdi

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Imports FenriLio
Imports ZallaLix

Public Class ContactsSubFolder
	Inherits ApplicationFolder

	''' <summary>
	''' Assigned in Load from the current view. Because it is WithEvents, each assignment moves the
	''' SelectionChanged handler to that grid.
	''' </summary>
	Private WithEvents ContactsGridex As GridEX
	' The reading pane's contact code: the pane shows a contact as it is bound (the first one too).
	Private WithEvents ContactsPreviewCode As TextBox

	''' <summary>
	''' The entry type stored here is passed to GetContacts in Load and to ContactForm in AddNew.
	''' </summary>
	Public Sub New(ByVal pFolderName As String, ByVal pFolderEntryType As String)
		MyBase.New()
			Me.mFolderName = pFolderName
			Me.mFolderEntryType = pFolderEntryType

			Me.mFolderEntity = "Contact"
			Me.mFolderAddName = "Contacts"
			Me.mSupportedFeatures = FolderFeatures.All
		Me.ImageIndex = 28
	End Sub

	Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
		Select Case viewType
			Case ContentViewType.GridView
				Return GetType(ContactsGridEXView)
			Case Else
				Return MyBase.GetTypeOfView(viewType)
		End Select
	End Function

	Public Overrides Sub AddNew()
		Dim frmContact As New ContactForm
		frmContact.Edit(Me, 0, False, "", "", Me.mFolderEntryType)
	End Sub

	Public Overrides Sub Load()

		Dim ucSelected As Long

		Dim hideProgress As Boolean

		' True only when this call turned the bar on, so a bar already shown by a caller is left
		' running at the end.
		hideProgress = Not TalneVioApp.MainForm.ProgressBarIsOn
		If hideProgress Then TalneVioApp.MainForm.ShowProgressBar(100)

		If clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then
			Dim Dal As SRBusinessLogic.SRBLAddressBook

			Dal = New SRBusinessLogic.SRBLAddressBook
			DataProvider = New TalneVioDataSet

			TalneVioApp.MainForm.UpdateProgressBar(15)

			DataProvider.Merge(Dal.GetContacts(MyBase.mFolderEntryType, FenriLio.PublicVariables.IdsForMyContactsLists, ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
			True, False))
		End If


		TalneVioApp.MainForm.UpdateProgressBar(15)

		' On the first load the view is created and bound to the DataProvider if one exists. Later
		' loads rebind the existing view instead.
		If mContentViewControl Is Nothing Then
			'Create the new Content View that will be used by the IApplicationFolder when it was created
			'user has the option of changing the view to another view like PreviewView
			Me.CreateContentViewControl()
		Else
			Dim oView As ContactsGridEXView = mContentViewControl
			Dim dGridEx As GridEX = oView.GridEX
			' The selected code is read before RefreshGrid rebuilds the rows, which would lose the
			' selection. Val turns the cell text into a number: "1234" gives 1234, while an empty
			' or non-numeric cell gives 0, which skips the restore below.
			Dim selectedCell As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(dGridEx, "ABookUniqueCode", True, True)
			oView.GridEX = dGridEx
			ucSelected = Val(selectedCell)

			mContentViewControl.DataProvider = DataProvider
			Me.mContentViewControl.RefreshGrid()

			TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()

			' Reselects the same contact by its code once the refreshed rows are shown.
			If ucSelected <> 0 Then

				oView = mContentViewControl
				dGridEx = oView.GridEX
				Global.TalneVio.Global.Functions.GridEx.SetGridExSelection(dGridEx, "ABookUniqueCode", ucSelected)

				oView.GridEX = dGridEx

			End If
		End If

		TalneVioApp.MainForm.UpdateProgressBar(15)
		' If no view exists (CurrentView was Nothing), the grid field keeps its earlier value.
		If Not mContentViewControl Is Nothing Then Me.ContactsGridex = CType(mContentViewControl, ContactsGridEXView).GridEX
		' This runs even when no view exists. It assumes PreviewControl is a ContactDataControl
		' and hooks its code box's TextChanged to UpdateContactInfo.
		Me.ContactsPreviewCode = CType(Me.PreviewControl, ContactDataControl).txtHoldUniqueCode

		If hideProgress Then TalneVioApp.MainForm.HideProgressBar()

	End Sub

	''' <summary>
	''' With no CurrentView nothing is created and mContentViewControl stays Nothing. Settings are
	''' loaded before the data is bound.
	''' </summary>
	Protected Overloads Sub CreateContentViewControl()
		If Not IsNothing(Me.CurrentView) Then
			mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
			' Load its settings
			mContentViewControl.LoadSettings()
			If Me.DataProvider IsNot Nothing Then
				mContentViewControl.DataProvider = Me.DataProvider
			End If
		End If
	End Sub

	Protected Overrides ReadOnly Property GetPreviewControlType() As System.Type
		Get
			Return GetType(ContactDataControl)
		End Get
	End Property

	''' <summary>
	''' Code of the contact last shown in the pane. It starts at 0, so events whose pane code is 0
	''' are skipped until another contact has been shown.
	''' </summary>
	Dim mLastABookUniqueCode As Long

	''' <summary>
	''' Both events end here. The code is read from the pane's text box, not the grid, so the pane
	''' must already hold the selected contact's code.
	''' </summary>
	Protected Sub UpdateContactInfo(ByVal sender As Object, ByVal e As EventArgs) Handles ContactsGridex.SelectionChanged, ContactsPreviewCode.TextChanged
		Try
			Dim ucSelected As Long

			ucSelected = Val(CType(Me.PreviewControl, ContactDataControl).txtHoldUniqueCode.Text)
			' The full name, phones and e-mail shown follow the selected contact (the pane's binding shows
			' them as it ends).
			If sender Is ContactsGridex AndAlso ucSelected <> 0 Then CType(Me.PreviewControl, ContactDataControl).RefreshLists = True
			' This test comes after RefreshLists is set, so reselecting the same contact in the
			' grid still sets the flag but repeats no queries.
			If ucSelected = mLastABookUniqueCode Then
				Exit Sub
			Else
				'show latest contact activity
				CType(Me.PreviewControl, ContactDataControl).lblActivity.Text = _
				TalneVio.Global.Functions.Data.GetDataFromSql("SELECT dbo.udf_GetLatestABookActivity(ABookUniqueCode, " & ZallaLix.Global.PublicVariables.CurrentUserContactInfo.UniqueCode & ") LatestActivity FROM tblAddressBook WHERE ABookUniqueCode=" & ucSelected)
			End If

			Dim dal As New SRBusinessLogic.SRBLAddressBook

			'Ge the notes for the selected contact
			Dim notes As String
			' Notes are fetched from the address-book layer by the same code and replace the
			' pane's notes text.
			notes = dal.GetABookNotes(ucSelected)
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtNotes.Text = notes

			Dim eobj As Long

			eobj = TalneVio.Global.Functions.Contact.GetContactEntityTypeUC(ucSelected)

			' The type set here may be replaced by the company row's ABookEntityTypeUC_FK below.
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbABookEntityType.SelectedValue = eobj
			' Only type 2 or eEntity load company details. For any other type the company fields
			' stay empty.
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityCode.Text = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityDescription.Text = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbMainContact.SelectedValue = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbMainContact.Text = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtMainContactPhone.Text = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtMainContactEmail.Text = ""
			CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityTollFree.Text = ""
			If eobj = 2 Or TalneVio.Global.Functions.Contact.GetContactEntityTypeUC(ucSelected) = TalneVio.Global.Enums.eABookEntityTypes.eEntity Then
				Dim dt1 As DataTable
				dt1 = New DataTable
				dt1 = dal.GetABookCompanEntityInfo(ucSelected)
				' With no company row, the company fields stay empty.
				If dt1.Rows.Count > 0 Then
					' Appending "" turns a DBNull column into an empty string, so a missing value
					' clears the field instead of throwing.
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbABookEntityType.SelectedValue = dt1.Rows.Item(0)("ABookEntityTypeUC_FK") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityCode.Text = dt1.Rows.Item(0)("ABookCompanyEntityCode") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityDescription.Text = dt1.Rows.Item(0)("ABookCompanyEntityDescription") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbMainContact.SelectedValue = dt1.Rows.Item(0)("ABookMainContactUC_FK") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).cmbMainContact.Text = dt1.Rows.Item(0)("MainContactFileAsName") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtMainContactPhone.Text = dt1.Rows.Item(0)("MainContactMainPhone") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtMainContactEmail.Text = dt1.Rows.Item(0)("MainContactMainEmail") & ""
					CType(Me.PreviewControl, Global.TalneVio.ContactDataControl).txtCompanyEntityTollFree.Text = dt1.Rows.Item(0)("ABookCompanyEntityTollFreeNumber") & ""
				End If
			End If

			' This is stored only when every step succeeds. An exception skips it, so the next
			' event for the same contact tries again.
			mLastABookUniqueCode = ucSelected

		Catch ex As Exception
			' Errors go to HandleError and the handler returns, so a failed lookup leaves the pane
			' partly filled.
			TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
		End Try

	End Sub
End Class
