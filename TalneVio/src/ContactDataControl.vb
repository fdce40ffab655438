' Declares the fields and lifecycle members of a contact-editing control derived from DataControl.
' Its constructor builds the designer controls, and its Dispose releases the designer component
' container before the base cleanup. The fields hold contact and location objects, phone and
' address collections, context menus, public change events and loading or changed flags that the
' class's members share.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.EditControls
Imports SRCustomControls.MyCustomMessageBoxControl
Imports ZallaLix
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports FenriLio
Imports RalneTo


Partial Public Class ContactDataControl
    Inherits DataControl

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields stay Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so the managed component
        ' container is left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths, after this class's own components are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This container may be Nothing if no designer component was added, which is why Dispose
    ''' checks it before disposing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents lets any method with a Handles clause for these controls bind to them
    ''' automatically.
    ''' </summary>
    Friend WithEvents txtHoldUniqueCode As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtHoldSalutation As System.Windows.Forms.TextBox
    Friend WithEvents txtHoldFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtHoldLastName As System.Windows.Forms.TextBox
    Friend WithEvents txtHoldSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtHoldMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents BasePanel As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents btnPhone1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblMainPhone As SRCustomControls.SRLabel
    Friend WithEvents cmbMainPhone As SRCustomControls.SRUIComboBox
    Friend WithEvents lblPhone5 As SRCustomControls.SRLabel
    Friend WithEvents btnPhone5 As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblPhone4 As SRCustomControls.SRLabel
    Friend WithEvents btnPhone4 As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblPhone3 As SRCustomControls.SRLabel


    '----------------------------Private Declarations------------------------------
    '*****************************************************************************
    '*******************
    '******** GLOBAL MODULE-LEVEL VARIABLES ********

    Private myContact As clsAddressBook
    Private myContactLocation As clsAddressBookLocation

    ''' <summary>
    ''' These ArrayLists are untyped, so each item comes back as Object and must be cast to its
    ''' control or value type.
    ''' </summary>
    Private PhoneHoldCollection As ArrayList
    Private TextPhoneCollection As ArrayList
    Private ButtonPhoneCollection As ArrayList
    Private LabelPhoneCollection As ArrayList
    Private contextMenuArray As ArrayList
    Private PhoneLabelNames As ArrayList
    Private AddressLabelNames As ArrayList
    Private AddressHoldCollection As ArrayList


    Private contextMenu1 As UIContextMenu
    Private contextMenu2 As UIContextMenu
    Private contextMenu3 As UIContextMenu
    Private contextMenu4 As UIContextMenu
    Private contextMenu5 As UIContextMenu
    Private contextMenuEmail As UIContextMenu
    Private contextMenuAddress As UIContextMenu
    Public RelatedEntryTypes As DataTable
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached.
    ''' </summary>
    Public Event ChangedItems As ChangedItemsEventHandler
    Public Event ChangedCompanyEntityMainContact As ChangedCompanyEntityMainContactEventHandler
    Public Event ChangedEntityType As ChangedEntityTypeEventHandler
    Public Event ChangedEntryTypes As ChangedEntryTypesEventHandler
    Public Event ChangedFileAsName As ChangedFileAsNameEventHandler

    Private CurrentEmail As String
    Private CurrentEmailNum As Integer
    ''' <summary>
    ''' Until they are assigned, these flags start as False, and the string fields and OwnerForm
    ''' start as Nothing.
    ''' </summary>
    Private DataChangedFlag As Boolean
    Private AddressDataChangedFlag As Boolean
    Private DataLoadingFlag As Boolean
    Private mCurrentUser As String
    Private mCurrentLocType As String
    Private phoneLoadingFlag As Boolean
    Private ContactIsLead As Boolean
    Public OwnerForm As ContactForm
End Class
