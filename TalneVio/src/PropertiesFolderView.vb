''' <summary>
''' FolderViewCollection keeps FolderView entries in the list inherited from CollectionBase. Entries
''' are added through Add and read back typed through a read-only default Item, which casts each
''' stored object to FolderView. FolderView is a settings holder naming a view, its content view
''' type and its layout. It also holds reading and search pane locations, which start Off until set.
''' </summary>
Public Class FolderViewCollection
	Inherits CollectionBase

	Public Sub Add(ByVal view As FolderView)
		List.Add(view)
	End Sub

	'Allow the view collection to only be changed by this class
	Default Public ReadOnly Property Item(ByVal index As Integer) As FolderView
		Get
			' An index outside the list makes the underlying list throw
			' ArgumentOutOfRangeException.
			Return CType(List.Item(index), FolderView)
		End Get
	End Property

	Public Function Contains(ByVal view As FolderView) As Boolean
		' FolderView does not override Equals, so this matches only the same instance, not an
		' equal-looking view.
		Return List.Contains(view)
	End Function
End Class


Public Class FolderView

	Private mViewName As String
	Private mContentViewType As ContentViewType
	Private mLayoutName As String

	Private mReadingPaneLocation As ReadingPaneLocation
	Private mSearchPaneLocation As SearchPaneLocation

	''' <summary>
	''' Both pane locations start Off; callers change them through the properties below.
	''' </summary>
	Public Sub New(ByVal viewName As String, ByVal contentViewType As ContentViewType, ByVal layoutName As String)
		mViewName = viewName
		mContentViewType = contentViewType
		mLayoutName = layoutName
		mReadingPaneLocation = ReadingPaneLocation.Off
		mSearchPaneLocation = SearchPaneLocation.Off
	End Sub

	Public Property ViewName() As String
		Get
			Return mViewName
		End Get
		Set(ByVal Value As String)
			mViewName = Value
		End Set
	End Property

	Public Property ContentViewType() As ContentViewType
		Get
			Return mContentViewType
		End Get
		Set(ByVal Value As ContentViewType)
			mContentViewType = Value
		End Set
	End Property

	Public Property LayoutName() As String
		Get
			Return mLayoutName
		End Get
		Set(ByVal Value As String)
			mLayoutName = Value
		End Set
	End Property

	Public Property ReadingPaneLocation() As ReadingPaneLocation
		Get
			Return mReadingPaneLocation
		End Get
		Set(ByVal Value As ReadingPaneLocation)
			mReadingPaneLocation = Value
		End Set
	End Property

	Public Property SearchPaneLocation() As SearchPaneLocation
		Get
			Return Me.mSearchPaneLocation
		End Get
		Set(ByVal Value As SearchPaneLocation)
			mSearchPaneLocation = Value
		End Set
	End Property

End Class
