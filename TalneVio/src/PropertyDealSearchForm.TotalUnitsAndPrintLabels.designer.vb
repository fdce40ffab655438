Option Strict Off
Option Explicit On

Imports SRCustomControls
Partial Class PropertyDealSearchForm
	Inherits SRCustomControls.SRForm
#Region "Windows Form Designer generated code "
	Friend WithEvents cmdPrintLabels As SRCustomControls.SRButton
	Friend WithEvents Label25 As System.Windows.Forms.Label
	Friend WithEvents txtTotalUnitsTo As SRCustomControls.SRTextBoxNumber
	Friend WithEvents txtTotalUnitsFrom As SRCustomControls.SRTextBoxNumber
	Friend WithEvents Label26 As System.Windows.Forms.Label
#End Region
End Class
