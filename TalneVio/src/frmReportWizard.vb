' Declares the wizard form's controls as Friend WithEvents fields, along with empty data tables
' and flags for tab, type and criteria state, and supplies a constructor and a Dispose override;
' InitializeComponent, called from the constructor, is expected to build the controls.
Imports ZallaLix
Imports SRBusinessLogic
Imports SRCustomControls

Partial Public Class frmReportWizard
    Inherits SRForm

    Friend WithEvents grdTypes As Janus.Windows.GridEX.GridEX
    Friend WithEvents SrPanel1 As SRCustomControls.SRPanel
    Friend WithEvents lblCriteria As SRCustomControls.SRLabel
    Friend WithEvents lblPrintOptions As SRCustomControls.SRLabel
    Friend WithEvents rdbDisplay As SRCustomControls.SRRadioButton
    Friend WithEvents rdbEmail As SRCustomControls.SRRadioButton
    Friend WithEvents rdbPrint As SRCustomControls.SRRadioButton
    Friend WithEvents uiPrintTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiCriteriaTab As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents uiTabReportControl As Janus.Windows.UI.Tab.UITab

    ''' <summary>
    ''' Each table is created empty at declaration, so the fields are never Nothing even before any
    ''' data is loaded into them.
    ''' </summary>
    Dim dtTypes As New DataTable
    Dim dtStatus As New DataTable
    Dim dtPhotos As New DataTable
    Dim dtSalespeople As New DataTable
    Dim dtStatusChangedTo As New DataTable
    Dim dtPropHouseTypes As New DataTable
    Dim dtMainContact As New DataTable
    Dim dtBanks As New DataTable
    Dim dtStates As New DataTable
    Dim restrictedContact As Boolean
    Dim ProgressBarValue As Integer

    Dim PreviousTab As clsReportCriteria.eReportTabs
    Dim previousrescomtype As Integer

    Dim myReportTabs As clsReportCriteria.eReportTabs
    Dim myReportCriteria As clsReportCriteria


    ''' <summary>
    ''' Starts True, unlike the other flags, which default to False.
    ''' </summary>
    Dim FirstLoad As Boolean = True
    Dim arrTabs() As String

    ''' <summary>
    ''' RC is instantiated here, whereas myReportCriteria has no initializer and stays Nothing until
    ''' assigned.
    ''' </summary>
    Dim RC As New clsReportCriteria

    Dim UserIsSalesperson As Boolean
    Dim HoldReportType As Integer
    Dim HoldReportCriteriaStored As Boolean
    Dim objABook As SRBusinessLogic.SRBLAddressBook
    Dim objReport As SRBusinessLogic.SRBLReports

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The control fields have no initializer, so the constructor calls InitializeComponent first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes components only on an explicit dispose and only if the container exists, but always
    ''' calls the base Dispose.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
