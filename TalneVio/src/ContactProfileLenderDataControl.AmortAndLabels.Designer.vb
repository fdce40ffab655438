Partial Class ContactProfileLenderDataControl
    Inherits TalneVio.ContactProfileDataControl

    Public WithEvents cmbPermanentMaxAmort As SRCustomControls.SRUIComboBoxNumber
    Public WithEvents SrLabel14 As System.Windows.Forms.Label
    Public WithEvents SrLabel43 As System.Windows.Forms.Label
    Public WithEvents SrLabel44 As System.Windows.Forms.Label
    Public WithEvents SrLabel45 As System.Windows.Forms.Label
    Public WithEvents SrLabel46 As System.Windows.Forms.Label
    Public WithEvents SrLabel47 As System.Windows.Forms.Label
    Public WithEvents SrLabel48 As System.Windows.Forms.Label
    Public WithEvents SrLabel42 As System.Windows.Forms.Label
    Public WithEvents SrLabel41 As System.Windows.Forms.Label
    Public WithEvents SrLabel17 As System.Windows.Forms.Label
End Class
