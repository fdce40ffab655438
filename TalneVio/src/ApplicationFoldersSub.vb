' Defines the folder classes behind the application's folder tree: transaction and property
' subfolders for one entry type, a top-level transactions folder, a to-do folder, and a root that
' builds the tree. Each Load follows the same path: it shows the progress bar only if it was not
' already on, fetches a list from the business-logic layer into a new TalneVioDataSet, and then
' either creates the content view control or rebinds and refreshes the existing one. The
' transaction and property loads also try to keep the selected row by its key column. The property
' subfolder also listens to its grid's selection changes to fill the preview control.
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrintingPermission
Imports FenriLio
Imports FenriLio.PublicVariables
Imports SRBusinessLogic
Imports ZallaLix.clsSYSATRAGlobal
Imports ZallaLix.Global
Imports ZallaLix.Global.PublicVariables
Imports TalneVio.Global.Functions
Imports ControlLayer
Imports SRVB6DataImport


''' <summary>
''' A transactions folder limited to one entry type. The entry type is kept as text and converted
''' with CInt in Load, so it must be numeric text.
''' </summary>
Public Class TransactionsSubFolder
    Inherits ApplicationFolder
#Region "Overridden Methods and Properties"
    Public Sub New(ByVal pFolderName As String, ByVal pFolderEntryType As String)

        mFolderName = pFolderName
        mFolderEntryType = pFolderEntryType
        mFolderAddName = "Transactions"
        mFolderEntity = "Transaction"
        ' Unlike TransactionsFolder, which offers only NewItem, a subfolder enables every folder
        ' feature.
        mSupportedFeatures = FolderFeatures.All
        ImageIndex = 46
    End Sub
    ''' <summary>
    ''' Only the grid view maps to a concrete control type here. Any other view type is resolved by
    ''' the base class.
    ''' </summary>
    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewtype
            Case ContentViewType.GridView
                Return GetType(TransactionsGridEXView)

        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function
    ''' <summary>
    ''' Builds the approval flag, fetches the deal list for this entry type and binds it to the
    ''' view, keeping the selected deal where it can.
    ''' </summary>
    Public Overrides Sub Load()
        Dim progressWasOn As Boolean

        ' The earlier state is recorded so that a caller who already owns the progress bar keeps
        ' it; the bar is hidden at the end only if this method showed it.
        progressWasOn = TalneVioApp.MainForm.ProgressBarIsOn
        If Not progressWasOn Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If

        Dim DealData As SRBusinessLogic.SRBLDeal = New SRBusinessLogic.SRBLDeal
        Dim objSec As SRBusinessLogic.SRBLUserSecurity = New SRBusinessLogic.SRBLUserSecurity

        Dim canApproveFolder As Boolean
        ' Above Basic with HideUnapprovedDeals equal to the string "True", the flag is true
        ' only when the user can approve and showUnapproved is on. For example, a user who can
        ' approve but has showUnapproved off gets False. In every other case it is true.
        If SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            If AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                canApproveFolder = TalneVioApp.CanApprove
                If canApproveFolder = True Then
                    If MainForm.showUnapproved Then
                        canApproveFolder = True
                    Else
                        canApproveFolder = False
                    End If
                End If
            Else
                canApproveFolder = True
            End If
        Else
            canApproveFolder = True
        End If

        TalneVioApp.MainForm.UpdateProgressBar(15)
        ' A fresh dataset is created on every load, so rows from the previous load are not carried
        ' into the merge.
        DataProvider = New TalneVioDataSet
        DataProvider.Merge(DealData.GetDealListByType(CInt(mFolderEntryType), FenriLio.PublicVariables.UcsForAllPropsDealsLists, AdminSettings.TeamSettings, MyTeams, FenriLio.PublicVariables.IdsForAllContactsLists, False, TalneVioApp.CanViewPrivateProperties, canApproveFolder, 0))


        TalneVioApp.MainForm.UpdateProgressBar(15)
        ' On the first load the view control is created and picks up DataProvider itself. On later
        ' loads the existing control is rebound instead.
        If mContentViewControl Is Nothing Then
            CreateContentViewControl()
        Else
            Dim activeView As TransactionsGridEXView
            Dim gridSelValue As String
            Dim selDeal As Long
            activeView = mContentViewControl
            ' The selected DealUC is read before the grid is rebound, so that the same deal can be
            ' selected again afterwards. Val turns "123" into 123, while empty or non-numeric text
            ' gives 0, which skips reselection.
            gridSelValue = GridEx.GetSelectedCellValue(activeView.GridEX, "DealUC", True, True)
            selDeal = Val(gridSelValue)

            mContentViewControl.DataProvider = DataProvider
            mContentViewControl.RefreshGrid()

            ' The folder view is shown before the selection is restored, so SetGridExSelection
            ' acts on the refreshed grid.
            TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()
            If selDeal <> 0 Then
                activeView = mContentViewControl
                GridEx.SetGridExSelection(activeView.GridEX, "DealUC", selDeal)
            End If
        End If

        If Not progressWasOn Then
            TalneVioApp.MainForm.HideProgressBar()
        End If

    End Sub
    ''' <summary>
    ''' Creates the control only when CurrentView is set. Otherwise mContentViewControl stays
    ''' Nothing, and the next Load takes the create branch again.
    ''' </summary>
    Protected Overloads Sub CreateContentViewControl()


        If Not IsNothing(CurrentView) Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
            ' DataProvider is Nothing if this runs before any Load. In that case the control is
            ' left unbound until Load assigns data.
            If Not DataProvider Is Nothing Then mContentViewControl.DataProvider = DataProvider
        End If
    End Sub
    Public Overrides Sub AddNew()
        ' Opens the new-item wizard with an empty entry type, whereas PropertiesSubFolder passes
        ' its own entry type.
        NewPropertyWizardForm.OpenNewForm(0, Nothing, "")
    End Sub
    Protected Overrides ReadOnly Property GetPreviewControlType() As System.Type
        Get
            Return GetType(TransactionDataControl)
        End Get
    End Property

#End Region

End Class
''' <summary>
''' The top-level transactions folder. Its Load, approval rule and selection handling match
''' TransactionsSubFolder, but it offers only the NewItem feature and sets no image index.
''' </summary>
Public Class TransactionsFolder
    Inherits ApplicationFolder
#Region "Constants"

    Private Const cFolderEntity As String = "Transaction"
    Private Const cFolderName As String = "Transactions"
#End Region

    Public Sub New()
        MyBase.New()
        ' Name and entity come from the constants. mFolderEntryType is not assigned here, so Load
        ' converts whatever value the base class holds.
        mFolderName = cFolderName
        mFolderEntity = cFolderEntity
        mSupportedFeatures = FolderFeatures.NewItem
    End Sub

#Region "Overridden Methods and Properties"
    Protected Overrides Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Select Case viewtype
            Case ContentViewType.GridView
                Return GetType(TransactionsGridEXView)


        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function
    Public Overrides Sub Load()
        Dim progressWasOn As Boolean

        progressWasOn = TalneVioApp.MainForm.ProgressBarIsOn

        If Not progressWasOn Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If

        Dim DealData As SRBusinessLogic.SRBLDeal = New SRBusinessLogic.SRBLDeal
        Dim objSec As SRBusinessLogic.SRBLUserSecurity = New SRBusinessLogic.SRBLUserSecurity

        Dim canApproveFolder As Boolean
        ' Same approval rule as TransactionsSubFolder: above Basic with HideUnapprovedDeals set to
        ' "True", the flag is true only for a user who can approve while showUnapproved is on;
        ' otherwise it is true.
        If SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            If AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                canApproveFolder = TalneVioApp.CanApprove
                If canApproveFolder = True Then
                    If MainForm.showUnapproved Then
                        canApproveFolder = True
                    Else
                        canApproveFolder = False
                    End If
                End If
            Else
                canApproveFolder = True
            End If
        Else
            canApproveFolder = True
        End If

        TalneVioApp.MainForm.UpdateProgressBar(15)
        DataProvider = New TalneVioDataSet
        ' The list call takes the same arguments as in TransactionsSubFolder, including the
        ' numeric entry type and the approval flag just computed.
        DataProvider.Merge(DealData.GetDealListByType(CInt(mFolderEntryType), FenriLio.PublicVariables.UcsForAllPropsDealsLists, AdminSettings.TeamSettings, MyTeams, FenriLio.PublicVariables.IdsForAllContactsLists, False, TalneVioApp.CanViewPrivateProperties, canApproveFolder, 0))


        TalneVioApp.MainForm.UpdateProgressBar(15)
        If mContentViewControl Is Nothing Then
            CreateContentViewControl()
        Else
            Dim activeView As TransactionsGridEXView
            Dim gridSelValue As String
            Dim selDeal As Long
            activeView = mContentViewControl
            ' DealUC is captured before the rebinding so the deal can be reselected. Val returns 0
            ' for no selection, and 0 skips the reselect below.
            gridSelValue = GridEx.GetSelectedCellValue(activeView.GridEX, "DealUC", True, True)
            selDeal = Val(gridSelValue)

            mContentViewControl.DataProvider = DataProvider
            mContentViewControl.RefreshGrid()

            TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()
            If selDeal <> 0 Then
                activeView = mContentViewControl
                GridEx.SetGridExSelection(activeView.GridEX, "DealUC", selDeal)
            End If
        End If

        If Not progressWasOn Then
            TalneVioApp.MainForm.HideProgressBar()
        End If

    End Sub
    Public Overrides Sub AddNew()
        NewPropertyWizardForm.OpenNewForm(0, Nothing, "")
    End Sub

    ''' <summary>
    ''' Same guard as the other folders: without a CurrentView no control is made, and DataProvider
    ''' is attached only if a load has already produced it.
    ''' </summary>
    Protected Overloads Sub CreateContentViewControl()
        If Not IsNothing(CurrentView) Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
            If Not DataProvider Is Nothing Then mContentViewControl.DataProvider = DataProvider
        End If
    End Sub
    Protected Overrides ReadOnly Property GetPreviewControlType() As System.Type
        Get
            Return GetType(TransactionDataControl)
        End Get
    End Property
#End Region

End Class
''' <summary>
''' The to-do folder. It allows multiple views and new items, and its Load fetches to-dos rather
''' than deals.
''' </summary>
Public Class ToDoFolder
    Inherits TalneVio.ApplicationFolder
#Region "Constants"

    Private Const cFolderName As String = "To Do"
    Private Const cFolderEntity As String = "To Do"
#End Region


#Region "Constructors"

    Public Sub New()
        MyBase.New()
        ' The features are combined as bit flags, so both MultipleViews and NewItem are enabled.
        mSupportedFeatures = FolderFeatures.MultipleViews Or FolderFeatures.NewItem
        FolderName = cFolderName
        FolderEntity = cFolderEntity
        ImageIndex = 37
        ' This folder uses FolderLoadMode.Always, unlike RootFolder, which uses Never.
        mLoadMode = FolderLoadMode.Always

    End Sub

#End Region

#Region "Overridden Methods and Properties"

    'Provide the  view types 
    '
    Protected Overrides Function GetTypeOfView(ByVal viewType As TalneVio.ContentViewType) As System.Type
        Select Case viewType
            Case TalneVio.ContentViewType.GridView
                Return GetType(TalneVio.ToDoGridEXView)
        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function
    Public Overrides Sub AddNew()
        Dim nextForm As New ToDoForm
        nextForm.OpenForNew(Me, 0, 0, False)
    End Sub

    Public Overrides Sub Load()
        Dim progressWasOn As Boolean

        progressWasOn = TalneVioApp.MainForm.ProgressBarIsOn

        If Not progressWasOn Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If

        Dim todoData As SRBusinessLogic.SRBLToDos = New SRBusinessLogic.SRBLToDos
        DataProvider = New TalneVioDataSet

        ' Only the current user's to-dos are requested.
        DataProvider.Merge(CType(todoData.GetToDoList(FenriLio.PublicVariables.CurrentUserID, False, False, False, False), DataSet))

        TalneVioApp.MainForm.UpdateProgressBar(15)

        ' Unlike the transaction and property folders, a reload here does not capture or restore
        ' the selected row.
        If mContentViewControl Is Nothing Then
            CreateContentViewControl()
        Else
            mContentViewControl.DataProvider = DataProvider
            mContentViewControl.RefreshGrid()

            TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()
        End If


        If Not progressWasOn Then
            TalneVioApp.MainForm.HideProgressBar()
        End If
    End Sub
    Protected Overloads Sub CreateContentViewControl()
        If Not IsNothing(CurrentView) Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
            If Not DataProvider Is Nothing Then mContentViewControl.DataProvider = DataProvider
        End If
    End Sub


#End Region



End Class
''' <summary>
''' The root of the folder tree. It offers no features, is never loaded itself, and in its
''' constructor adds seven top-level child folders.
''' </summary>
Public Class RootFolder
    Inherits ApplicationFolder

#Region "Constants"

    Private Const cFolderName As String = "Root"

#End Region


#Region "Constructors"

    Public Sub New()

        MyBase.New()
        mFolderName = cFolderName
        mSupportedFeatures = FolderFeatures.None
        mLoadMode = FolderLoadMode.Never

        'Add the main application folders 
        AddChildFolder(New ContactsFolder)
        ' The children are added in this order. Each folder type is added once, so each typed
        ' property below can look up its child by type alone.
        AddChildFolder(New CalendarFolder)
        AddChildFolder(New PropertiesFolder)
        AddChildFolder(New ToDoFolder)
        AddChildFolder(New DocumentsFolder)
        AddChildFolder(New CalculatorFolder)
        AddChildFolder(New TransactionsFolder)

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Looks up the child in Folders by its runtime type and casts it back to ContactsFolder. The
    ''' properties below follow the same pattern for the other children.
    ''' </summary>
    Public ReadOnly Property ContactsFolder() As ContactsFolder
        Get
            Return CType(Folders(GetType(ContactsFolder)), ContactsFolder)
        End Get
    End Property

    Public ReadOnly Property CalendarFolder() As CalendarFolder
        Get
            Return CType(Folders(GetType(CalendarFolder)), CalendarFolder)
        End Get
    End Property

    Public ReadOnly Property PropertiesFolder() As PropertiesFolder
        Get
            Return CType(Folders(GetType(PropertiesFolder)), PropertiesFolder)
        End Get
    End Property

    Public ReadOnly Property TransactionsFolder() As TransactionsFolder
        Get
            Return CType(Folders(GetType(TransactionsFolder)), TransactionsFolder)
        End Get
    End Property

    Public ReadOnly Property ToDoFolder() As ToDoFolder
        Get
            Return CType(Folders(GetType(ToDoFolder)), ToDoFolder)
        End Get
    End Property

    Public ReadOnly Property DocumentsFolder() As DocumentsFolder
        Get
            Return CType(Folders(GetType(DocumentsFolder)), DocumentsFolder)
        End Get
    End Property

    Public ReadOnly Property CalculatorFolder() As CalculatorFolder
        Get
            Return CType(Folders(GetType(CalculatorFolder)), CalculatorFolder)
        End Get
    End Property

#End Region

End Class
''' <summary>
''' A properties folder limited to one property class, given as numeric text. It also keeps the
''' preview control in step with the grid's selection.
''' </summary>
Public Class PropertiesSubFolder
    Inherits ApplicationFolder

#Region "Constructors"

    Public Sub New(ByVal pFolderName As String, ByVal pFolderEntryType As String)
        ' The base constructor is called before any fields are set, so the values below take
        ' effect after the base class's own setup.
        MyBase.New()


        mFolderName = pFolderName
        mFolderEntryType = pFolderEntryType
        mFolderAddName = "Properties"
        mFolderEntity = "Property"
        mSupportedFeatures = FolderFeatures.All
        ImageIndex = 34

    End Sub

#End Region



#Region "Overridden Methods and Properties"
    'Provide the  view types 

    Protected Overrides Function GetTypeOfView(ByVal viewType As TalneVio.ContentViewType) As System.Type
        Select Case viewType
            Case TalneVio.ContentViewType.GridView
                Return GetType(TalneVio.PropertiesGridEXView)

        End Select

        Return MyBase.GetTypeOfView(viewType)
    End Function

    Public Overrides Sub Load()
        Dim progressWasOn As Boolean

        progressWasOn = TalneVioApp.MainForm.ProgressBarIsOn

        If Not progressWasOn Then
            TalneVioApp.MainForm.ShowProgressBar(100)
        End If

        ' Only propData is used for fetching in this method.
        Dim propData As SRBusinessLogic.SRBLProperty = New SRBusinessLogic.SRBLProperty

        Dim objSec As SRBusinessLogic.SRBLUserSecurity = New SRBusinessLogic.SRBLUserSecurity
        Dim canApproveFolder As Boolean
        canApproveFolder = TalneVioApp.CanApprove
        ' Above Basic with HideUnapprovedDeals equal to "True", the flag follows
        ' showUnapproved alone. In all other cases it is true.
        If SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            If AdminSettings.DealStatusAndApprovalSettings.HideUnapprovedDeals = "True" Then
                If MainForm.showUnapproved Then
                    canApproveFolder = True
                Else
                    canApproveFolder = False
                End If
            Else
                canApproveFolder = True
            End If
        Else
            canApproveFolder = True
        End If

        Dim showUnitsOnMainScreen As Boolean
        ' The admin setting is read before the fetch and passed in, so it decides whether unit
        ' rows are part of the list.
        showUnitsOnMainScreen = AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen

        TalneVioApp.MainForm.UpdateProgressBar(15)
        DataProvider = New TalneVioDataSet
        TalneVioApp.MainForm.UpdateProgressBar(15)


        ' The argument order differs from the deal call: the False flag comes before
        ' IdsForAllContactsLists here, so the two calls cannot be aligned by position.
        DataProvider.Merge(propData.GetPropertyListByClass(CInt(mFolderEntryType), UcsForAllPropsDealsLists, AdminSettings.TeamSettings, MyTeams, False, FenriLio.PublicVariables.IdsForAllContactsLists, TalneVioApp.CanViewPrivateProperties, canApproveFolder, showUnitsOnMainScreen, 0))


        TalneVioApp.MainForm.UpdateProgressBar(15)
        If mContentViewControl Is Nothing Then

            'Show list


            CreateContentViewControl()
        Else


            Dim activeView As PropertiesGridEXView
            Dim gridSelValue As String
            Dim selProperty As Long
            activeView = mContentViewControl
            ' PropertyUC of the selected row is saved before rebinding. For example, a selected
            ' "42" gives 42 and is selected again after the refresh, while no selection gives 0
            ' and is skipped.
            gridSelValue = GridEx.GetSelectedCellValue(activeView.GridEX, "PropertyUC", True, True)
            selProperty = Val(gridSelValue)

            mContentViewControl.DataProvider = DataProvider
            mContentViewControl.RefreshGrid()
            TalneVioApp.ab.AppMainForm.ShowCurrentFolderView()

            If selProperty <> 0 Then
                activeView = mContentViewControl
                GridEx.SetGridExSelection(activeView.GridEX, "PropertyUC", selProperty)
            End If

        End If

        ' PropertiesGridex is declared WithEvents, so assigning it after every load attaches
        ' UpdatePropertyInfo to the current grid's SelectionChanged. The cast expects the grid
        ' view type returned by GetTypeOfView.
        If Not mContentViewControl Is Nothing Then PropertiesGridex = CType(mContentViewControl, PropertiesGridEXView).GridEX

        If Not progressWasOn Then
            TalneVioApp.MainForm.HideProgressBar()
        End If
    End Sub
    Protected Overloads Sub CreateContentViewControl()

        If Not IsNothing(CurrentView) Then
            mContentViewControl = CreateContentViewControl(CurrentView.ContentViewType)
            mContentViewControl.LoadSettings()
            If Not DataProvider Is Nothing Then mContentViewControl.DataProvider = DataProvider
        End If
    End Sub

    Public Overrides Sub AddNew()
        ' The new-property wizard opens with this folder's class, so the new item starts in the
        ' class being viewed.
        NewPropertyWizardForm.OpenNewForm(0, Nothing, mFolderEntryType)
    End Sub
    Protected Overrides ReadOnly Property GetPreviewControlType() As System.Type
        Get
            Return GetType(PropertyDataControl)
        End Get
    End Property



    ''' <summary>
    ''' Reassigned in Load; because of WithEvents, the handler moves to whichever grid is assigned.
    ''' </summary>
    Private WithEvents PropertiesGridex As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' The property key last shown in the preview. It starts at 0 and is used to skip reloading the
    ''' same property.
    ''' </summary>
    Private propertyUC As Long
    ''' <summary>
    ''' Fills the preview's detail text boxes when the grid selection changes. The key is read from
    ''' the preview control's txtPropertyUC text, not from the grid.
    ''' </summary>
    Protected Sub UpdatePropertyInfo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesGridex.SelectionChanged
        Try
            Dim selectedProperty As Long
            ' Val gives 0 for empty text. While propertyUC is still 0, such a selection exits at
            ' the next line without fetching.
            selectedProperty = Val(CType(PreviewControl, PropertyDataControl).txtPropertyUC.Text)
            If selectedProperty = propertyUC Then Exit Sub
            Dim propData As SRBusinessLogic.SRBLProperty = New SRBusinessLogic.SRBLProperty
            Dim propDetailTable As DataTable
            propDetailTable = New DataTable
            propDetailTable = propData.GetPropertyDataControlInfo(selectedProperty)
            ' Only the first row is used. With no rows the text boxes keep their previous values,
            ' but propertyUC is still updated below.
            If propDetailTable.Rows.Count > 0 Then
                ' Appending "" turns a DBNull column into an empty string, so a missing value
                ' clears the box without throwing.
                CType(PreviewControl, PropertyDataControl).txtBlock.Text = propDetailTable.Rows(0)("PropertyBlock") & ""
                CType(PreviewControl, PropertyDataControl).txtLot.Text = propDetailTable.Rows(0)("PropertyLot") & ""

                CType(PreviewControl, PropertyDataControl).txtNumSqFt.Text = propDetailTable.Rows(0)("PropertySqFeet") & ""
                CType(PreviewControl, PropertyDataControl).txtNumBeds.Text = propDetailTable.Rows(0)("PropertyNumberBeds") & ""
                CType(PreviewControl, PropertyDataControl).txtNumFloors.Text = propDetailTable.Rows(0)("PropertyNumberFloors") & ""
                CType(PreviewControl, PropertyDataControl).txtNumBaths.Text = propDetailTable.Rows(0)("PropertyNumberBaths") & ""
                CType(PreviewControl, PropertyDataControl).txtNumRooms.Text = propDetailTable.Rows(0)("PropertyNumberRooms") & ""
                CType(PreviewControl, PropertyDataControl).txtRoomLayout.Text = propDetailTable.Rows(0)("PropertyRoomLayout") & ""

                CType(PreviewControl, PropertyDataControl).txtLotSize.Text = propDetailTable.Rows(0)("PropertyLotSize") & ""
                CType(PreviewControl, PropertyDataControl).txtBuildingSize.Text = propDetailTable.Rows(0)("PropertyBuildingSize") & ""

                CType(PreviewControl, PropertyDataControl).txtNumBuildings.Text = propDetailTable.Rows(0)("PropertyNumberBuildings") & ""
                CType(PreviewControl, PropertyDataControl).txtNumUnits.Text = propDetailTable.Rows(0)("PropertyNumberTotalUnits") & ""


            End If
            ' The key is recorded only after a successful fetch, so a repeat selection of the same
            ' property does not query again.
            propertyUC = selectedProperty
        Catch ex As Exception
            ' Any exception goes to the shared handler. propertyUC is then left unchanged, so the
            ' next selection change tries the same property again.
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try

    End Sub
#End Region

End Class
