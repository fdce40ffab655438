Imports SRCustomControls
Imports SRBusinessLogic
Imports FenriLio
Imports System.Management
Imports Janus
Imports Janus.Windows.GridEX

Partial Class frmReportWizard
    Inherits SRCustomControls.SRForm

    Friend WithEvents cmdUnCheckAllMainContact As SRCustomControls.SRButton
    Friend WithEvents frameCommissions As SRCustomControls.SRPanel
    Friend WithEvents optWithoutCommissions As SRCustomControls.SRRadioButton
    Friend WithEvents optWithCommissions As SRCustomControls.SRRadioButton
    Friend WithEvents framePropertyType As SRCustomControls.SRPanel
    Friend WithEvents frameSalespeopleOption As System.Windows.Forms.Panel
    Friend WithEvents optSalespeopleBoth As SRCustomControls.SRRadioButton
    Friend WithEvents optSalespeopleInDealCommis As SRCustomControls.SRRadioButton
    Friend WithEvents optSalespeopleOnDeal As SRCustomControls.SRRadioButton
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents pnlShortLongFormat As SRCustomControls.SRPanel
    Friend WithEvents Banks As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents cmdCheckAllBanks As SRCustomControls.SRButton
    Friend WithEvents cmdUnCheckAllBanks As SRCustomControls.SRButton
    Friend WithEvents grdStates As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdBanks As Janus.Windows.GridEX.GridEX
    Friend WithEvents frameExpectedClosingDate As SRCustomControls.SRPanel
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents cmbExpectedClosingDateTo As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents ckExpectedClosingDate As SRCustomControls.SRCheckBox
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents cmbExpectedClosingDateFrom As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtCities As SRCustomControls.SRTextBox
    Friend WithEvents cmdUnCheckAllSates As SRCustomControls.SRButton
    Friend WithEvents cmdCheckAllSates As SRCustomControls.SRButton
    Friend WithEvents cmbSort3 As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbSort2 As SRCustomControls.SRUIComboBox
    Friend WithEvents cmbSort1 As SRCustomControls.SRUIComboBox
    Friend WithEvents lblSortOptions As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel21 As SRCustomControls.SRLabel
    Friend WithEvents optDesc1 As SRCustomControls.SRRadioButton
    Friend WithEvents optAsc1 As SRCustomControls.SRRadioButton
    Friend WithEvents optDesc2 As SRCustomControls.SRRadioButton
    Friend WithEvents optAsc2 As SRCustomControls.SRRadioButton
    Friend WithEvents optDesc3 As SRCustomControls.SRRadioButton
    Friend WithEvents optAsc3 As SRCustomControls.SRRadioButton
    Friend WithEvents UiSortingTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents chkSeparateSheets As SRCustomControls.SRCheckBox
    Friend WithEvents lblSort3 As SRCustomControls.SRLabel
    Friend WithEvents lblSort2 As SRCustomControls.SRLabel
    Friend WithEvents lblSort1 As SRCustomControls.SRLabel
    Friend WithEvents lblSort4 As SRCustomControls.SRLabel
    Friend WithEvents cmbCurrentStatusChangedDateFrom As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmbCurrentStatusChangedDateTo As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents lblChooseSalespeople As SRCustomControls.SRLabel
    Friend WithEvents lblCurrentStatusFrom As SRCustomControls.SRLabel
    Friend WithEvents lblCurrentStatusTo As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SrLabel19 As SRCustomControls.SRLabel
    Friend WithEvents grdUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents optOthersContacts As SRCustomControls.SRRadioButton
    Friend WithEvents optMyContacts As SRCustomControls.SRRadioButton
    Friend WithEvents optAllContacts As SRCustomControls.SRRadioButton
    Friend WithEvents lblUsers As SRCustomControls.SRLabel
End Class
