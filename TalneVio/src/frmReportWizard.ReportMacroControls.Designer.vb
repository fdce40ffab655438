Partial Class frmReportWizard
    Inherits SRCustomControls.SRForm

    Friend WithEvents cmdCheckAllUsers As SRCustomControls.SRButton
    Friend WithEvents cmdUncheckAllUsers As SRCustomControls.SRButton
    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents lblReportCriteria As SRCustomControls.SRLabel
    Friend WithEvents pnlReportCriteria As SRCustomControls.SRPanel
    Friend WithEvents SrLabel22 As SRCustomControls.SRLabel
    Friend WithEvents txtReportCriteria As SRCustomControls.SRTextBox
    Friend WithEvents cmbReportCriteria As SRCustomControls.SRUIComboBox
    Friend WithEvents cmdDeleteMacro As SRCustomControls.SRButton
    Friend WithEvents cmdLoadMacro As SRCustomControls.SRButton
End Class
