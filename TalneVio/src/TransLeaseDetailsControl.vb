' Holds the declarations of a Windows Forms user control: three public events it can raise to
' subscribers, private state fields, the constructor, disposal and the control fields declared
' WithEvents. Two business-logic objects and a DataTable are created as field initializers, so
' they already exist when the constructor body runs.
Imports SRBusinessLogic
Imports System.Data.SqlClient
Imports TalneVio.Utilities
Imports TalneVio.Constants
Imports FenriLio.GlobalSection

Partial Public Class TransLeaseDetailsControl
    Inherits System.Windows.Forms.UserControl
#Region "Declarations"

    ''' <summary>
    ''' Declared with named delegate types, so each handler must match its delegate's signature.
    ''' </summary>
    Public Event TransLeaseMonthlyRent_Changed As TransLeaseMonthlyRent_ChangedEventHandler
    Public Event TransLeaseDetailControlData_Changed As TransLeaseDetailControlData_ChangedEventHandler
    Public Event TransLeaseNotesSave_Click As TransLeaseNotesSave_ClickEventHandler

    Private initializationDone As Boolean
    Private mDealLeasingOfferInfo As New ZallaLix.clsDealLeasingOffer
    Private objDealLeasingOffer As New SRBLDealLeasingOffer
    Private NoteUC As Long
    Private offeruc As Long
    ''' <summary>
    ''' Unlike the fields around it, no instance is created here, so it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private objABook As SRBusinessLogic.SRBLAddressBook
    Private valueChanged As Boolean
    ''' <summary>
    ''' Starts as an empty table with no columns or rows.
    ''' </summary>
    Private dtHistory As New DataTable
    Private mIAmAType As Integer
    Private mIAmDirectOrBroker As Integer
    Private LeasingUC As Long

#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New must come first; the field initializers run after it, and then
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is disposed only when disposing is True, meaning an explicit
    ''' Dispose call rather than finalization; the base call runs in both cases so the UserControl
    ''' can release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses; assigning a new
    ''' object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtMonthlyRent As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents gexQuoteDocs As Janus.Windows.GridEX.GridEX
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents SrLabel8 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel13 As SRCustomControls.SRLabel
    Friend WithEvents gexBankDocs As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrLabel54 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel2 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel10 As SRCustomControls.SRLabel
    Friend WithEvents txtTenantLastPriceDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtMyLastPriceDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents txtTenantLastPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtMyLastPrice As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtAnnualEscalation As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents txtAnnualRent As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents SrLabel11 As SRCustomControls.SRLabel
    Friend WithEvents txtEndDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents SrLabel12 As SRCustomControls.SRLabel
    Friend WithEvents txtDepositRequired As SRCustomControls.SRTextBoxCurrency
    Friend WithEvents UiTabPage7 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel3 As SRCustomControls.SRLabel
    Friend WithEvents SrLabel14 As SRCustomControls.SRLabel
    Friend WithEvents txtStartDate As Janus.Windows.CalendarCombo.CalendarCombo
    Friend WithEvents cmdOfferNoteSave As SRCustomControls.SRButton
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdOfferNoteNew As SRCustomControls.SRButton
    Friend WithEvents cmdOfferNoteDelete As SRCustomControls.SRButton
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage

    Friend WithEvents UiTabPage5 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
