Partial Public Class ContactProfileLenderDataControl
    Inherits TalneVio.ContactProfileDataControl

    Public WithEvents txtNotes As SRCustomControls.SRTextBox
    Public WithEvents cmbNonConformingDocs As SRCustomControls.SRUIComboBox
    Public WithEvents cmbShortTermMaxAmort As SRCustomControls.SRUIComboBoxNumber
    Public WithEvents cmbConformingDocs As SRCustomControls.SRUIComboBox
End Class
