' Declares a Windows Forms startup form: its private state, two constructors, a Dispose override
' and the WithEvents fields for its panels, text boxes, labels and buttons. The second constructor
' records a caller-supplied mode string and a paid-in-full flag, which the parameterless
' constructor leaves at Nothing and False. Both constructors call InitializeComponent first. The
' two helper objects come from field initializers, so every instance has them before either
' constructor body runs. Dispose releases the designer container and then hands off to the base
' form.
Imports ZallaLix
Imports RalneTo

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only by the second constructor; a form built with the parameterless constructor keeps
    ''' Nothing here, so any comparison against it must allow for Nothing.
    ''' </summary>
    Private openMode As String
    ''' <summary>
    ''' Stays False unless the second constructor is called with True, because the optional
    ''' parameter also defaults to False.
    ''' </summary>
    Private paidInFullAttempt As Boolean
    ''' <summary>
    ''' A new clsLicense is created for each form instance by this initializer, independent of which
    ''' constructor is used.
    ''' </summary>
    Private license As New clsLicense
    ''' <summary>
    ''' Built per form instance with two fixed string arguments; as a field initializer it runs
    ''' before InitializeComponent in either constructor.
    ''' </summary>
    Private objSRDB As New ZallaLix.SYSATRALicensing("TalneVio LLC", "TalneVio")
    ''' <summary>
    ''' Designer-managed container for non-visual components; it may remain Nothing if the designer
    ''' adds none, which is why Dispose checks it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' forWhomFlag is copied into openMode and paidinfull into paidInFullAttempt only after
    ''' InitializeComponent, so the controls exist but these values are not yet set while
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New(ByVal forWhomFlag As String, Optional ByVal paidinfull As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        openMode = forWhomFlag
        paidInFullAttempt = paidinfull
    End Sub

    ''' <summary>
    ''' Managed components are released only when disposing is True, meaning the call came from
    ''' Dispose rather than finalization; the base call follows either way so the form still frees
    ''' its handle and child controls.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses, and assigning a new control
    ''' to one of these fields moves those handlers to the new instance. Friend makes the controls
    ''' reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents txtCoInitials As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents pnCompanyInfo As System.Windows.Forms.Panel
    Friend WithEvents SrLabel4 As SRCustomControls.SRLabel
    Friend WithEvents Label1 As SRCustomControls.SRLabel
    Friend WithEvents SrNoteLabel1 As SRCustomControls.SRLabelNote
    Friend WithEvents Label2 As SRCustomControls.SRLabel
    Friend WithEvents SrTitleLabel3 As SRCustomControls.SRLabelTitle
    Friend WithEvents SrLabel15 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents cmdCompanyNext As SRCustomControls.SRButton
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents pnUserInfo As System.Windows.Forms.Panel
    Friend WithEvents txtFirstName As SRCustomControls.SRTextBox
    Friend WithEvents pnWelcome As System.Windows.Forms.Panel
    Friend WithEvents txtLastName As SRCustomControls.SRTextBox
    Friend WithEvents cmdWelcomeNext As SRCustomControls.SRButton
    Friend WithEvents txtCompany As SRCustomControls.SRTextBox
    Friend WithEvents txtEmail As SRCustomControls.SRTextBox
    Friend WithEvents SrTitleLabel2 As SRCustomControls.SRLabelTitle
    Friend WithEvents SrTitleLabel1 As SRCustomControls.SRLabelTitle
    Friend WithEvents pnRegistration As System.Windows.Forms.Panel
    Friend WithEvents cmdRegister As SRCustomControls.SRButton
    Friend WithEvents txtCompanyName As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    ''' <summary>
    ''' One of the few standard Windows Forms controls here; the rest mostly use the
    ''' SRCustomControls types.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents SrTitleLabel6 As SRCustomControls.SRLabelTitle
    Friend WithEvents lblRegisterInfo As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdBuyNow As SRCustomControls.SRButton
    Friend WithEvents txtLastName1 As SRCustomControls.SRTextBox
    Friend WithEvents txtFirstName1 As SRCustomControls.SRTextBox
    Friend WithEvents pnManualActivation As System.Windows.Forms.Panel
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel17 As SRCustomControls.SRLabel
    Friend WithEvents txtActivationKey As SRCustomControls.SRTextBox
    Friend WithEvents cmdCreateManualKey As SRCustomControls.SRButton
    Friend WithEvents cmdActivateProgramManual As SRCustomControls.SRButton
    ''' <summary>
    ''' A plain TextBox rather than SRTextBox, so members specific to SRTextBox are not available on
    ''' it.
    ''' </summary>
    Friend WithEvents txtActivateEncryptedKey As System.Windows.Forms.TextBox
    Friend WithEvents SrLabelNote2 As SRCustomControls.SRLabelNote
    Friend WithEvents SrLabel9 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel16 As SRCustomControls.SRLabel
    Friend WithEvents SrLabelNote4 As SRCustomControls.SRLabelNote
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents SrLabelNote5 As SRCustomControls.SRLabelNote
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents SrLabelNote6 As SRCustomControls.SRLabelNote
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabelNote
    ''' <summary>
    ''' The license key input is split across three separate text boxes, so reading the full key
    ''' means combining all three.
    ''' </summary>
    Friend WithEvents txtLicenseKey1 As SRCustomControls.SRTextBox
    Friend WithEvents txtLicenseKey2 As SRCustomControls.SRTextBox
    Friend WithEvents txtLicenseKey3 As SRCustomControls.SRTextBox
    Friend WithEvents cmdActivateLater As SRCustomControls.SRButton
    Friend WithEvents cmdCancelManualActivation As SRCustomControls.SRButton
    Friend WithEvents SrTitleLabel5 As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdUserInfoBack As SRCustomControls.SRButton
    Friend WithEvents txtLogin As SRCustomControls.SRTextBox
    Friend WithEvents cmdManualActivationFromRegistration As SRCustomControls.SRButton
    Friend WithEvents lblLNStar As SRCustomControls.SRLabelNote
    Friend WithEvents lblFNStar As SRCustomControls.SRLabelNote
    Friend WithEvents LabelLN As SRCustomControls.SRLabel
    Friend WithEvents txtConfirmPassword As SRCustomControls.SRTextBox
    Friend WithEvents labelFN As SRCustomControls.SRLabel
    Friend WithEvents cmdCoInfoCancel As SRCustomControls.SRButton
    Friend WithEvents txtPassword As SRCustomControls.SRTextBox
    Friend WithEvents cmdCoInfoSave As SRCustomControls.SRButton
    Friend WithEvents lblCoInfoTitle2 As SRCustomControls.SRLabelNote
    Friend WithEvents lblCoInfoTitle1 As SRCustomControls.SRLabelTitle
    Friend WithEvents cmdReactivate As SRCustomControls.SRButton
    Friend WithEvents lblBottomLine As System.Windows.Forms.Label
    Friend WithEvents lblMiddlePart As SRCustomControls.SRLabelTitle
    Friend WithEvents SrLabel18 As SRCustomControls.SRLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As SRCustomControls.SRLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtFax As SRCustomControls.SRTextBox
    Friend WithEvents Label4 As SRCustomControls.SRLabel
    Friend WithEvents txtPhone As SRCustomControls.SRTextBox
    Friend WithEvents cmdDone As SRCustomControls.SRButton
    Friend WithEvents Label3 As SRCustomControls.SRLabel
    Friend WithEvents txtState As SRCustomControls.SRTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As SRCustomControls.SRLabel
    Friend WithEvents txtAddress As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents txtZip As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel5 As SRCustomControls.SRLabel
    Friend WithEvents txtCity As SRCustomControls.SRTextBox
End Class
