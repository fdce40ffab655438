Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

    Public WithEvents SrLabel25 As SRCustomControls.SRLabel
    Public WithEvents lblCustomizeFieldsForImport As SRCustomControls.SRLabel
    Public WithEvents lblExtraFieldsNote As SRCustomControls.SRLabel
    Public WithEvents SrLabel23 As SRCustomControls.SRLabel
    Public WithEvents SrLabel27 As SRCustomControls.SRLabel
    Public WithEvents SrLabel28 As SRCustomControls.SRLabel
    Public WithEvents lblPropertyTypeQuickAddNote As SRCustomControls.SRLabel
    Public WithEvents SrLabel29 As SRCustomControls.SRLabel
    Public WithEvents SrLabel30 As SRCustomControls.SRLabel
    Public WithEvents SrLabel31 As SRCustomControls.SRLabel
    Public WithEvents lblContactProPlusOptions As SRCustomControls.SRLabel
    Public WithEvents SrLabel26 As SRCustomControls.SRLabel
    Public WithEvents cmbSavedMaps As SRCustomControls.SRUIComboBox

End Class
