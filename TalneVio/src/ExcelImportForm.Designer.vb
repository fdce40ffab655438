Partial Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdImportedBatchUndo As SRCustomControls.SRButton
    Friend WithEvents gexExtraFields As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdImportedBatchViewSourceFile As SRCustomControls.SRButton
    Public WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents optNoColumnHeaders As SRCustomControls.SRRadioButton
    Friend WithEvents optHasColumnheaders As SRCustomControls.SRRadioButton
    Public WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents optUnmappedImportToNotes As SRCustomControls.SRRadioButton
    Friend WithEvents optUnmappedImportAsCustomFields As SRCustomControls.SRRadioButton
    Friend WithEvents optUnmappedDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents cmdImportedBatchRedo As SRCustomControls.SRButton
    Friend WithEvents gbContactProPlusOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optContactPublic As SRCustomControls.SRRadioButton
    Friend WithEvents optContactPrivate As SRCustomControls.SRRadioButton
    Friend WithEvents cmbUsers As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents UiGroupBox6 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gbPropertyTypeOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents UiGroupBox7 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optPropertyTypeBlanksUseDefault As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyTypeBlanksDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyTypeUnmatchedDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyTypeUnmatchedUseDefault As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyTypeUnmatchedQuickAdd As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyPublic As SRCustomControls.SRRadioButton
    Friend WithEvents optPropertyPrivate As SRCustomControls.SRRadioButton
    Friend WithEvents gbPropertyProPlusOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmbSalesperson As SRCustomControls.SRUIComboBox
    Private WithEvents objExcel As New SRBusinessLogic.SRBLExcel()
    Friend WithEvents tabWizard As Janus.Windows.UI.Tab.UITab
    Friend WithEvents optViewManageImportedBatch As SRCustomControls.SRRadioButton
    Friend WithEvents optImportNewBatch As SRCustomControls.SRRadioButton
    Public WithEvents cmbImportType As SRCustomControls.SRUIComboBox
    Public WithEvents txtFileName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents gexMapFields As Janus.Windows.GridEX.GridEX
    Friend WithEvents gbSavedMaps As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdRemoveMap As SRCustomControls.SRButton
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexImportedBatches As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiGroupBox5 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexBatchImportedRecords As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage8 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents gexSpreadsheetPreview As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage9 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
    Friend WithEvents optDuplicateImportAsNew As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage7 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optDuplicateDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents optQuickAddImportWithoutQuickAdd As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage10 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optQuickAddDoNotImport As SRCustomControls.SRRadioButton
    Friend WithEvents optQuickAddImportWithQuickAdd As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiTabPage6 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents cmdBrowse As SRCustomControls.SRButton
    Friend WithEvents cmdViewExcelImportLog As SRCustomControls.SRButton
    Friend WithEvents lblMapLoaded As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents cmdLoadMap As SRCustomControls.SRButton

    Private dtMapFields As DataTable
    Private dtXLColumns As DataTable
    Private dtSRFields As DataTable
    Private dtSpreadsheetPreview As DataTable
    Private dtExtraFields As DataTable

    Const PROGRESSBARMAX As Integer = 100
    Private processing As Boolean
    Private canceled As Boolean
    Private bt As ZallaLix.clsImportBatch
    Private themapuc As Long
    Private themapname As String
    Private themapchanged As Boolean
    Private procmode As eProcessingMode

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
