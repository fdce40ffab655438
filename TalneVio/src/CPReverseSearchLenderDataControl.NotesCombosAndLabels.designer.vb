Partial Public Class CPReverseSearchLenderDataControl
    Inherits CPReverseSearchDataControl

#Region " Windows Form Designer generated code "
    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Public WithEvents cmbNonConformingDocs As SRCustomControls.SRUIComboBox
    Public WithEvents cmbShortTermAmort As SRCustomControls.SRUIComboBoxNumber
    Public WithEvents cmbConformingDocs As SRCustomControls.SRUIComboBox
    Public WithEvents cmbPermanentAmort As SRCustomControls.SRUIComboBoxNumber
    Public WithEvents SrLabel14 As SRCustomControls.SRLabel
    Public WithEvents SrLabel43 As SRCustomControls.SRLabel
    Public WithEvents SrLabel46 As SRCustomControls.SRLabel
    Public WithEvents SrLabel48 As SRCustomControls.SRLabel
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel

#End Region

End Class
