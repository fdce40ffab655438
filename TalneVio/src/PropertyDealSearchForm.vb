' Holds the search state and the designer-declared controls for a form that lists results in a
' Janus GridEX grid. Two custom attribute searches each get their own search-info object, popup
' form and clicked flag, kept apart by the number in their names. The constructor builds the
' controls, and Dispose releases the component container before the base form cleans up.
Option Explicit On

Imports FenriLio
Imports SRCustomControls
Imports SRBusinessLogic
Imports Janus.Windows.GridEX
Imports ZallaLix

Partial Public Class PropertyDealSearchForm
    Inherits SRCustomControls.SRForm

    Dim profiletypeuc As Enums.eABookProfileTypes
    Dim searchMode As Integer

    ''' <summary>
    ''' WithEvents lets handlers in this class subscribe to the print document's events through
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents printdocument As New GridEXPrintDocument

    Public CustomSearch1 As New FieldValueSearchControl.clsCustomAttributeSearchInfo
    Public CustomSearch2 As New FieldValueSearchControl.clsCustomAttributeSearchInfo
    ''' <summary>
    ''' Each flag pairs with the CustomSearch object and popup form of the same number; both start
    ''' False.
    ''' </summary>
    Private Custom1Clicked As Boolean
    Private Custom2Clicked As Boolean

    ''' <summary>
    ''' Both popup forms are created eagerly with this form, one per custom search, not on first
    ''' use.
    ''' </summary>
    Private Custom1Form As New CustomFieldPropSearchForm
    Private Custom2Form As New CustomFieldPropSearchForm

    Private lastsearchtype As eSearchType

    ''' <summary>
    ''' The controls below are declared without New, so they hold Nothing until InitializeComponent
    ''' runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose; from a finalizer, disposing
        ' is False and they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not disposing is True, so the base form cleans up on both paths.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbBackground As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents gexResults As Janus.Windows.GridEX.GridEX
    Friend WithEvents cmdClear As SRCustomControls.SRButton
    Friend WithEvents cmdExit As SRCustomControls.SRButton
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdPrintResults As SRCustomControls.SRButton
    Friend WithEvents cmdRemoveDeal As SRCustomControls.SRButton
    Friend WithEvents cmdExportToExcel As SRCustomControls.SRButton
    ''' <summary>
    ''' Public text boxes can be read or filled from other classes, unlike the Friend controls,
    ''' which are limited to this assembly.
    ''' </summary>
    Public WithEvents txtStreetName As SRCustomControls.SRTextBox
    Public WithEvents txtCity As SRCustomControls.SRTextBox
    Public WithEvents txtStreetNumber As SRCustomControls.SRTextBox
    Public WithEvents txtFileAsName As SRCustomControls.SRTextBox
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents txtID As SRCustomControls.SRTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents SrLabel6 As SRCustomControls.SRLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents SrLabel41 As SRCustomControls.SRLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UiTabPage4 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents lblNote As System.Windows.Forms.Label
End Class
