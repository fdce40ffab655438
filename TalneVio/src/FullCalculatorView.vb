' Designer half of a calculator user control that declares its input controls and ties its
' lifetime to calculation state. The constructor builds the controls through InitializeComponent
' and only then calls LoadCalcs. Dispose calls SavePropertyFinancial before the designer
' components are released.
Partial Public Class FullCalculatorView
    Inherits TalneVio.CalculatorView

    ''' <summary>
    ''' Shared financial object for the property, public so other code can set or read it.
    ''' </summary>
    Public propfin As ZallaLix.clsPropertyFinancial

    ''' <summary>
    ''' The call order matters here: LoadCalcs runs only once InitializeComponent has created the
    ''' controls declared below.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadCalcs()

    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This sits outside the disposing check, so the save runs on every Dispose call, whether
        ' disposing is True or False, and before any component is released.
        SavePropertyFinancial()
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base control's own cleanup always runs last, after the save and the component
        ' cleanup.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtManagementExpensePercent As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel43 As SRCustomControls.SRLabel
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents UiGroupBox4 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtInterestRate As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel112 As SRCustomControls.SRLabel
    Public WithEvents SrLabel109 As SRCustomControls.SRLabel
    Public WithEvents SrLabel110 As SRCustomControls.SRLabel
    Friend WithEvents txtTerm As SRCustomControls.SRTextBoxNumber
    Friend WithEvents txtVacancyPercent As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtLoanAmount As SRCustomControls.SRTextBoxCurrency
    ''' <summary>
    ''' Loan amount and LTV each come as a textbox paired with a radio button.
    ''' </summary>
    Friend WithEvents optLoanAmount As SRCustomControls.SRRadioButton
    Friend WithEvents txtLTV As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents optLTV As SRCustomControls.SRRadioButton
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    ''' <summary>
    ''' Price and cap rate follow the same textbox and radio button pairing as loan amount and LTV.
    ''' </summary>
    Friend WithEvents txtPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents optPrice As SRCustomControls.SRRadioButton
    Friend WithEvents optCapRate As SRCustomControls.SRRadioButton
    Friend WithEvents txtCapRate As SRCustomControls.SRTextBoxDecimal
    Friend WithEvents txtDSCRAfterRR As SRCustomControls.SRTextBoxDecimal
    Public WithEvents SrLabel108 As SRCustomControls.SRLabel
    Public WithEvents SrLabel105 As SRCustomControls.SRLabel
    Friend WithEvents txtMonthlyPI As SRCustomControls.SRTextBoxCurrency

End Class
