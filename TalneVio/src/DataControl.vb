' Base user control that holds a DataSet and a few mode flags for derived data-entry controls.
' Each property setter stores the new value and calls an empty overridable hook, which derived
' controls override to react. DataSource, AllowEdit, IsAddNew and UseTabBackground call their hook
' only when the value actually changes. AddBinding binds a child control to whatever DataSource
' holds at call time, so DataSource should be set first.
Imports Janus.Windows.UI.CommandBars

Public Class DataControl

    Dim mDataSource As DataSet
    Dim mAllowEdit As Boolean = True
    ''' <summary>
    ''' Starts as True without OnRefreshLists being called.
    ''' </summary>
    Dim mRefreshLists As Boolean = True
    Dim mIsAddNew As Boolean
    Dim mUseTabBackground As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Overridable ReadOnly Property PreferredSize() As System.Drawing.Size
        Get
            Return Me.Size
        End Get
    End Property
    Public Property DataSource() As DataSet
        Get
            Return mDataSource
        End Get
        Set(ByVal Value As DataSet)
            ' Reference comparison, so assigning the same DataSet again does not re-run
            ' OnDataSourceChanged.
            If mDataSource IsNot Value Then
                mDataSource = Value
                OnDataSourceChanged()
            End If
        End Set
    End Property
    Protected Overridable Sub OnDataSourceChanged()
    End Sub
    Public Property AllowEdit() As Boolean
        Get
            Return mAllowEdit
        End Get
        Set(ByVal Value As Boolean)
            If mAllowEdit <> Value Then
                mAllowEdit = Value
                OnAllowEditChanged()
            End If
        End Set
    End Property
    Protected Overridable Sub OnAllowEditChanged()
    End Sub
    Public Property RefreshLists() As Boolean
        Get
            Return mRefreshLists
        End Get
        Set(ByVal Value As Boolean)
            ' No change check here: every assignment of True calls OnRefreshLists, even if it was
            ' already True, while False only stores the flag.
            mRefreshLists = Value
            If (mRefreshLists = True) Then
                OnRefreshLists()
            End If
        End Set
    End Property
    Protected Overridable Sub OnRefreshLists()
    End Sub
    Protected Sub AddBinding(ByVal control As Control, ByVal propertyName As String, ByVal dataMember As String)
        ' Clearing first stops repeated calls from adding a second binding for the same property,
        ' which Add would reject.
        control.DataBindings.Clear()
        ' Don't set the controls enable property, unless we have a valid data binding
        If IsNothing(mDataSource) Then
            ' Without a DataSource the control stays unbound and disabled.
            control.Enabled = False
        Else
            control.Enabled = True
            control.DataBindings.Add(propertyName, mDataSource, dataMember)
        End If
    End Sub
    Public Property IsAddNew() As Boolean
        Get
            Return mIsAddNew
        End Get
        Set(ByVal Value As Boolean)
            If mIsAddNew <> Value Then
                mIsAddNew = Value
                OnIsAddNewChanged()
            End If
        End Set
    End Property
    Protected Overridable Sub OnIsAddNewChanged()
    End Sub
	Public Property UseTabBackground() As Boolean
		Get
			Return mUseTabBackground
		End Get
		Set(ByVal Value As Boolean)
			If mUseTabBackground <> Value Then
				mUseTabBackground = Value
				OnUseTabBackgroundChanged()
			End If
		End Set
	End Property

	Protected Overridable Sub OnUseTabBackgroundChanged()
	End Sub
End Class
