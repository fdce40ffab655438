''' <summary>
''' What a folder offers in the main window: quick search, more than one view, new items.
''' </summary>
<Flags()> _
Public Enum FolderFeatures
    None = 0
    QuickSearch = 1
    MultipleViews = 2
    NewItem = 4
    All = QuickSearch Or MultipleViews Or NewItem
End Enum

''' <summary>
''' When the main window loads a folder it shows: Once (the first time it is shown; later loads
''' come from the folder's own refreshes), Always (each time it is shown) or Never.
''' </summary>
Public Enum FolderLoadMode
    Once = 0
    Always = 1
    Never = 2
End Enum

''' <summary>
''' The child folders of a folder, found by their type.
''' </summary>
Public Class ApplicationFolderCollection
    Inherits CollectionBase

    Public Sub Add(ByVal folder As ApplicationFolder)
        List.Add(folder)
    End Sub

    ''' <summary>
    ''' The first child of the given type, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal folderType As System.Type) As ApplicationFolder
        Get
            For Each folder As ApplicationFolder In List
                If folder.GetType Is folderType Then Return folder
            Next
            Return Nothing
        End Get
    End Property
End Class

''' <summary>
''' Base of the main window's folders. A folder holds its data (DataProvider), the content view
''' control that shows it (made from GetTypeOfView for the current view), the preview control
''' of its reading pane (GetPreviewControlType) and its child folders. Derived folders fill
''' DataProvider in Load.
''' </summary>
Public Class ApplicationFolder

#Region "Member Variables"
    Protected mFolderName As String
    Protected mFolderEntryType As String
    Protected mFolderAddName As String
    Protected mFolderEntity As String
    Protected mSupportedFeatures As FolderFeatures = FolderFeatures.None
    Protected mLoadMode As FolderLoadMode = FolderLoadMode.Once
    Protected mContentViewControl As ContentViewControl

    Private mImageIndex As Integer = -1
    Private mDataProvider As TalneVioDataSet
    Private mCurrentView As FolderView
    Private mPreviewControl As Control
    Private mFolders As New ApplicationFolderCollection
#End Region

#Region "Properties"
    Public Property FolderName() As String
        Get
            Return mFolderName
        End Get
        Set(ByVal Value As String)
            mFolderName = Value
        End Set
    End Property

    Public Property FolderEntity() As String
        Get
            Return mFolderEntity
        End Get
        Set(ByVal Value As String)
            mFolderEntity = Value
        End Set
    End Property

    Public ReadOnly Property FolderEntryType() As String
        Get
            Return mFolderEntryType
        End Get
    End Property

    Public ReadOnly Property SupportedFeatures() As FolderFeatures
        Get
            Return mSupportedFeatures
        End Get
    End Property

    Public ReadOnly Property LoadMode() As FolderLoadMode
        Get
            Return mLoadMode
        End Get
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return mImageIndex
        End Get
        Set(ByVal Value As Integer)
            mImageIndex = Value
        End Set
    End Property

    Public Property DataProvider() As TalneVioDataSet
        Get
            Return mDataProvider
        End Get
        Set(ByVal Value As TalneVioDataSet)
            mDataProvider = Value
        End Set
    End Property

    ''' <summary>
    ''' The view control showing this folder, Nothing until the folder is first loaded.
    ''' </summary>
    Public ReadOnly Property ContentViewControl() As ContentViewControl
        Get
            Return mContentViewControl
        End Get
    End Property

    Public ReadOnly Property CurrentContentView() As ContentViewControl
        Get
            Return mContentViewControl
        End Get
    End Property

    ''' <summary>
    ''' The view the folder shows: the one saved for this folder in the layout file, else one
    ''' of the first kind of view the folder maps.
    ''' </summary>
    Public ReadOnly Property CurrentView() As FolderView
        Get
            If mCurrentView Is Nothing Then
                For Each viewType As ContentViewType In [Enum].GetValues(GetType(ContentViewType))
                    If GetTypeOfView(viewType) IsNot Nothing Then
                        mCurrentView = New FolderView(mFolderName, viewType, "")
                        Exit For
                    End If
                Next
                If mCurrentView IsNot Nothing AndAlso TalneVioApp.ab IsNot Nothing AndAlso mFolderName IsNot Nothing Then
                    Dim saved As ConfigDataSet.FolderViewsRow = TalneVioApp.ConfigDataSet.FolderViews.FindByFolderName(mFolderName)
                    If saved IsNot Nothing Then
                        mCurrentView.ViewName = saved.ViewName
                        mCurrentView.LayoutName = saved.LayoutName
                    End If
                End If
            End If
            Return mCurrentView
        End Get
    End Property

    ''' <summary>
    ''' The reading pane control of this folder (made once from GetPreviewControlType), or
    ''' Nothing for a folder without one.
    ''' </summary>
    Public ReadOnly Property PreviewControl() As Control
        Get
            If mPreviewControl Is Nothing AndAlso GetPreviewControlType IsNot Nothing Then
                mPreviewControl = CType(Activator.CreateInstance(GetPreviewControlType), Control)
            End If
            Return mPreviewControl
        End Get
    End Property

    Public ReadOnly Property Folders() As ApplicationFolderCollection
        Get
            Return mFolders
        End Get
    End Property
#End Region

#Region "Overridable Methods and Properties"
    ''' <summary>
    ''' The view control type for a kind of view; Nothing when the folder has no such view.
    ''' </summary>
    Protected Overridable Function GetTypeOfView(ByVal viewType As ContentViewType) As System.Type
        Return Nothing
    End Function

    Protected Overridable ReadOnly Property GetPreviewControlType() As System.Type
        Get
            Return Nothing
        End Get
    End Property

    Public Overridable Sub Load()
    End Sub

    Public Overridable Sub AddNew()
    End Sub
#End Region

#Region "Methods"
    Protected Sub AddChildFolder(ByVal folder As ApplicationFolder)
        mFolders.Add(folder)
    End Sub

    ''' <summary>
    ''' Makes the view control for a kind of view. When the control defines views of its own (the
    ''' grid layouts), the folder's current view becomes the one named by the saved layout, else
    ''' the first.
    ''' </summary>
    Protected Function CreateContentViewControl(ByVal viewType As ContentViewType) As ContentViewControl
        Dim viewControlType As System.Type = GetTypeOfView(viewType)
        If viewControlType Is Nothing Then Return Nothing

        Dim view As ContentViewControl = CType(Activator.CreateInstance(viewControlType), ContentViewControl)
        Dim defined() As FolderView = view.GetDefinedViews()
        If defined IsNot Nothing AndAlso defined.Length > 0 Then
            Dim chosen As FolderView = defined(0)
            For Each candidate As FolderView In defined
                If candidate.LayoutName = CurrentView.LayoutName Then
                    chosen = candidate
                    Exit For
                End If
            Next
            mCurrentView = chosen
        End If
        Return view
    End Function

    ''' <summary>
    ''' Writes the current view of this folder and of every child folder into the layout file's
    ''' FolderViews table.
    ''' </summary>
    Public Sub SaveViewSettings(ByVal folderViews As ConfigDataSet.FolderViewsDataTable)
        If mCurrentView IsNot Nothing AndAlso mFolderName IsNot Nothing Then
            Dim row As ConfigDataSet.FolderViewsRow = folderViews.FindByFolderName(mFolderName)
            If row Is Nothing Then
                row = CType(folderViews.NewRow, ConfigDataSet.FolderViewsRow)
                row.FolderName = mFolderName
                folderViews.Rows.Add(row)
            End If
            row.ViewName = mCurrentView.ViewName
            row.LayoutName = mCurrentView.LayoutName
        End If
        If mContentViewControl IsNot Nothing Then mContentViewControl.SaveSettings()

        For Each child As ApplicationFolder In mFolders
            child.SaveViewSettings(folderViews)
        Next
    End Sub
#End Region

End Class
