' Declares the controls, command-bar items and working state of a contact editing form built on
' SRForm, and supplies its constructor and disposal. The constructor runs the base form setup,
' then InitializeComponent to build the controls, then creates the address-book business object
' and a blank contact location. The fields after components hold the edit mode, unique code,
' lookup tables and loading flags as instance state. Dispose releases the components container
' before handing off to the base form.
Imports System.Data.SqlClient
Imports FenriLio
Imports System.Math

Partial Public Class ContactForm
    Inherits SRCustomControls.SRForm

    Friend WithEvents cmdDeleteActionPlanGroup As SRCustomControls.SRButton
    Friend WithEvents cmdUpdateLastVerified As SRCustomControls.SRButton
    Friend WithEvents lblLastVerified As SRCustomControls.SRLabel
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdPrintPS As SRCustomControls.SRButton
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents BackPanel As Janus.Windows.EditControls.UIGroupBox
    ''' <summary>
    ''' Created by its field initializer, so it exists as soon as the base constructor returns,
    ''' before InitializeComponent and the rest of the constructor body run.
    ''' </summary>
    Private WithEvents printdocument As Janus.Windows.GridEX.GridEXPrintDocument = New Janus.Windows.GridEX.GridEXPrintDocument
    Friend WithEvents cmdClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdExportExcel As SRCustomControls.SRButton
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents cmdSave2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintThisContact As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintAllContacts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintFaxCoverSheet As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintThisContact1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintFaxCoverSheet1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDelete2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents tabContact As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage12 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdProfileSearch As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ContactControl As ContactDataControl
    Friend WithEvents ContactDocumentControl As DocumentControl

    Private components As System.ComponentModel.IContainer

    Dim mEditMode As DataFormEditMode
    Dim mUniqueCode As Integer
    Dim mContact As ZallaLix.clsAddressBook
    Dim mContactLocation As ZallaLix.clsAddressBookLocation
    Dim objContact As SRBusinessLogic.SRBLAddressBook
    Dim mcontactFolder As ContactsFolder
    Dim mcontactSubFolder As ContactsSubFolder
    Dim FolderSubFlag As Boolean
    Dim RelatedContactsTable As DataTable
    Dim RelatedPropertiesTable As DataTable
    Dim PropertyTypesTable As DataTable
    Dim CityTable As DataTable
    Dim HouseTypesTable As DataTable
    Dim NeighborhoodTable As DataTable
    Dim mCurrentUser As String
    Dim DataLoading As Boolean
    Dim FromChooseForm As Boolean
    ''' <summary>
    ''' Shared, so the application holds one value rather than one per form, and every ContactForm
    ''' instance reads and writes that same value.
    ''' </summary>
    Public Shared UniqueCodeToReturn As Integer
    Dim loadingmaincontact As Boolean
    Dim RestrictedContacts As Boolean
    Dim RestrictedProperties As Boolean
    Dim Caller As Form
    Public ActionColDataTable As DataTable
    ''' <summary>
    ''' Also created by a field initializer, so unlike objContact it is already set while
    ''' InitializeComponent runs.
    ''' </summary>
    Dim objActionPlan As New SRBusinessLogic.SRBLAddressBookActionPlan
    Dim dontaddrow As Boolean
    Dim mWatchers As String
    Dim DisableViewOnlyMsg As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' These two objects are created only after InitializeComponent, so objContact and
        ' mContactLocation are still Nothing while the controls are being built.
        objContact = New SRBusinessLogic.SRBLAddressBook
        mContactLocation = New ZallaLix.clsAddressBookLocation
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Under the standard dispose pattern, disposing is True for an explicit Dispose call and
        ' False from finalization. The components container is released only in the first case,
        ' and only when it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form still releases its own resources even when
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
