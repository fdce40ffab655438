Imports SRCustomControls
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
Imports Janus.Windows.CalendarCombo



Partial Public Class frmReportWizard
    Inherits SRCustomControls.SRForm

    Friend WithEvents grdTransactionType As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents uiReportTypeTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents rdbShortReport As SRCustomControls.SRRadioButton
    Friend WithEvents rdbLongReport As SRCustomControls.SRRadioButton
    Friend WithEvents cmdCheckAllType As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAllType As SRCustomControls.SRButton
    Friend WithEvents lblReportFormat As SRCustomControls.SRLabel
    Friend WithEvents frameTransactionType As SRCustomControls.SRPanel
    Friend WithEvents chkFinancing As SRCustomControls.SRCheckBox
    Friend WithEvents chkBrokerage As SRCustomControls.SRCheckBox
    Friend WithEvents chkLeasing As SRCustomControls.SRCheckBox
    Friend WithEvents lblType As SRCustomControls.SRLabel
    Friend WithEvents lblTransactionTypes As SRCustomControls.SRLabel
    Friend WithEvents rdbSaveSimple As SRCustomControls.SRRadioButton
    Friend WithEvents rdbSaveComputer As SRCustomControls.SRRadioButton
    Friend WithEvents progressBar As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents grdPhotos As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents rdbPropResidReport As SRCustomControls.SRRadioButton
    Friend WithEvents rdbPropertyListReport As SRCustomControls.SRRadioButton
    Friend WithEvents cmdUncheckAllPhotos As SRCustomControls.SRButton
    Friend WithEvents lblStatus As SRCustomControls.SRLabel
    Friend WithEvents cmdCheckAllStatus As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAllStatus As SRCustomControls.SRButton
    Friend WithEvents grdStatus As Janus.Windows.GridEX.GridEX
    Friend WithEvents status As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents salespeople As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdCheckAllSalespeople As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAllSalespeople As SRCustomControls.SRButton
    Friend WithEvents lblSalespeople As SRCustomControls.SRLabel
    Friend WithEvents MainContact As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents grdSalespeople As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdPrevious As SRCustomControls.SRButton
    Friend WithEvents cmdNext As SRCustomControls.SRButton
    Friend WithEvents cmdFinish As SRCustomControls.SRButton
    Friend WithEvents grdHouseTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdUncheckAllHouseTypes As SRCustomControls.SRButton
    Friend WithEvents cmdCheckAllHouseTypes As SRCustomControls.SRButton
    Friend WithEvents lblHouseTypes As SRCustomControls.SRLabel
    Friend WithEvents lblStatusTo As SRCustomControls.SRLabel
    Friend WithEvents lblStatusFrom As SRCustomControls.SRLabel
    Friend WithEvents cmbStatusChangedDateTo As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmbStatusChangedDateFrom As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmdCheckAllStatusChangedTo As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAllStatusChangedTo As SRCustomControls.SRButton
    Friend WithEvents grdstatusChangedTo As Janus.Windows.GridEX.GridEX
    Friend WithEvents lblStatusChangedTo As SRCustomControls.SRLabel
    Friend WithEvents SrLabel7 As SRCustomControls.SRLabel
    Friend WithEvents grpStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatusCommentForProp As SRCustomControls.SRLabel
    Friend WithEvents grdMainContact As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdCheckAllMainContact As SRCustomControls.SRButton
End Class
