Imports ZallaLix
Imports FenriLio

''' <summary>
''' Folder that lists documents. It supports quick search and new items (a new Word or Excel
''' document) and always reloads.
''' </summary>
Public Class DocumentsFolder
	Inherits TalneVio.ApplicationFolder
	Private Const cFolderName As String = "Documents"
	Private Const cFolderEntity As String = "Document"
	Private userstring As String

	Public Sub New()
		Me.mSupportedFeatures = FolderFeatures.QuickSearch Or FolderFeatures.NewItem
		Me.FolderName = cFolderName
		Me.FolderEntity = cFolderEntity
		Me.ImageIndex = 41
		Me.mLoadMode = FolderLoadMode.Always
	End Sub

	Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
		Select Case viewType
			Case ContentViewType.GridView
				Return GetType(DocumentsGridEXView)
			Case Else
				Return MyBase.GetTypeOfView(viewType)
		End Select
	End Function

	Public Overrides Sub AddNew()
		Dim frm As New frmChooseFileType


		Dim filetype As String
		' Only "WORD" and "EXCEL" start a new document. Any other result creates nothing.
		filetype = frmChooseFileType.OpenChooseFileType
		If filetype = 
		 "WORD" Then

			' eTables.eNotSpecified and 0 create the document without linking it to any record.
			TalneVio.Global.Functions.Document.NewWordDocument(FenriLio.Enums.eTables.eNotSpecified, 0, False)
		ElseIf filetype = "EXCEL" Then
			TalneVio.Global.Functions.Document.NewExcel(FenriLio.Enums.eTables.eNotSpecified, 0, False)
		End If

	End Sub

	Public Overrides Sub Load()
		Dim Dal As SRBusinessLogic.SRBLDocuments
		Dim oSecurity As SRBusinessLogic.SRBLUserSecurity

		Dim hideProgress As Boolean

		'If the ProgressBar is already being shown then we don't turn it off at the end
		hideProgress = Not TalneVioApp.MainForm.ProgressBarIsOn
		If hideProgress Then TalneVioApp.MainForm.ShowProgressBar(100)

		Dal = New SRBusinessLogic.SRBLDocuments

		DataProvider = New TalneVioDataSet

		oSecurity = New SRBusinessLogic.SRBLUserSecurity

		TalneVioApp.MainForm.UpdateProgressBar(15)

		If mContentViewControl Is Nothing Then
			'Create the new Content View that will be used by the IApplicationFolder when it was created
			'user has the option of changing the view to another view like PreviewView
			Me.CreateContentViewControl()
			ListDocuments()
		Else
			' Unlike the property and contact folders, the previous selection is not restored
			' after a refresh.
			mContentViewControl.DataProvider = DataProvider
			ListDocuments()
			Me.mContentViewControl.RefreshGrid()
			TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()
		End If

		If hideProgress Then TalneVioApp.MainForm.HideProgressBar()


	End Sub

	''' <summary>
	''' At the Basic level, or when the documents are not loaded by a search, the folder lists the
	''' user's documents as its view loads them (the view rebinds to the folder's rows only then);
	''' otherwise the list stays empty until a search.
	''' </summary>
	Private Sub ListDocuments()
		If clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Or Not FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.LoadDocumentsGridBySearch) Then
			CType(mContentViewControl, DocumentsGridEXView).LoadDocuments()
			DataProvider = mContentViewControl.DataProvider
		End If
	End Sub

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

End Class
