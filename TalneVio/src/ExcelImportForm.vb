' Holds control fields for the ExcelImportForm class, which inherits SRCustomControls.SRForm.
' Every field is a Public WithEvents SRLabel or SRTextBox, and there are no methods or other
' logic. The Imports at the top apply only to this source file, so types from SRBusinessLogic and
' ZallaLix can be named here without qualification.
#Region "*** Imports ***"

Imports SRBusinessLogic
Imports ZallaLix

#End Region

Partial Public Class ExcelImportForm
    Inherits SRCustomControls.SRForm

#Region "*** Windows Form Designer generated code ***"

    ''' <summary>
    ''' Public fields can be reached from outside the assembly, while the Friend ones cannot.
    ''' Narrowing a Public field to Friend breaks any outside code that reads it.
    ''' </summary>
    Public WithEvents SrLabel7 As SRCustomControls.SRLabel
    ''' <summary>
    ''' Because these fields are WithEvents, any method with a Handles clause naming one of them
    ''' receives that control's events. Assigning a different control to the field moves those
    ''' handlers to the new control, and assigning Nothing detaches them.
    ''' </summary>
    Public WithEvents SrLabel8 As SRCustomControls.SRLabel
    Public WithEvents lblImportedBatchCount As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    ''' <summary>
    ''' The SrLabel numbers are out of order and skip values, so the number in a name says nothing
    ''' about where that field sits in this list.
    ''' </summary>
    Public WithEvents SrLabel9 As SRCustomControls.SRLabel
    Public WithEvents txtBatchName As SRCustomControls.SRTextBox
    Public WithEvents SrLabel10 As SRCustomControls.SRLabel
    Public WithEvents lblStatus As SRCustomControls.SRLabel
    Public WithEvents SrLabel11 As SRCustomControls.SRLabel
    Public WithEvents SrLabel12 As SRCustomControls.SRLabel
    Public WithEvents SrLabel13 As SRCustomControls.SRLabel
    Public WithEvents SrLabel14 As SRCustomControls.SRLabel
    Public WithEvents SrLabel15 As SRCustomControls.SRLabel
    Public WithEvents SrLabel16 As SRCustomControls.SRLabel
    Public WithEvents SrLabel17 As SRCustomControls.SRLabel
    Public WithEvents SrLabel18 As SRCustomControls.SRLabel
    Public WithEvents SrLabel19 As SRCustomControls.SRLabel
    Public WithEvents SrLabel20 As SRCustomControls.SRLabel
    Public WithEvents SrLabel21 As SRCustomControls.SRLabel
    Public WithEvents SrLabel22 As SRCustomControls.SRLabel
    Public WithEvents txtImportedBatchNumRejected As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchDuplicateSetting As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchQuickAddSetting As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchCompletionStatus As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchSourceFile As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchTable As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchNumImported As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchUser As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchDate As SRCustomControls.SRTextBox
    Public WithEvents txtImportedBatchName As SRCustomControls.SRTextBox
    ''' <summary>
    ''' This count is held in an SRLabel, while the batch counts above are held in SRTextBox fields.
    ''' </summary>
    Public WithEvents lblImportedRecordCount As SRCustomControls.SRLabel
    ''' <summary>
    ''' Despite its lbl prefix, this field is declared as SRTextBox. Code that uses it must treat it
    ''' as a text box.
    ''' </summary>
    Public WithEvents lblFileName As SRCustomControls.SRTextBox
    ''' <summary>
    ''' Unlike lblFileName, these two lbl-prefixed fields really are SRLabel.
    ''' </summary>
    Public WithEvents lblBatchUC As SRCustomControls.SRLabel
    Public WithEvents lblImportBatchTableUC As SRCustomControls.SRLabel
    Public WithEvents SrLabel24 As SRCustomControls.SRLabel
    Public WithEvents SrLabel4 As SRCustomControls.SRLabel


#End Region

End Class
