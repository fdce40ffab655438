' Base user control for content panes. It keeps a data set and a folder view, and calls an
' overridable hook whenever either reference is replaced. Its many overridable members do nothing
' or return fixed defaults until a subclass overrides them. Capability flags such as CanEdit,
' CanDelete, Printable and CanExportToExcel default to False, so callers that check them first
' take no action on this base. CurrentItemChanged is raised only through OnCurrentItemChanged,
' which a subclass calls when its selection moves.
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports SRCustomControls

Public Class ContentViewControl
    Inherits System.Windows.Forms.UserControl

    Private mDataProvider As TalneVioDataSet
    Private mFolderView As FolderView

    Public Event CurrentItemChanged As EventHandler

    Property FolderView() As FolderView
        Get
            Return mFolderView
        End Get
        Set(ByVal value As FolderView)
            ' Compares by reference, so assigning the same view again skips OnFolderViewChanged,
            ' while assigning Nothing over a set view still runs it.
            If Not mFolderView Is value Then
                mFolderView = value
                OnFolderViewChanged()
            End If
        End Set
    End Property

    Property DataProvider() As TalneVioDataSet
        Get
            Return mDataProvider
        End Get
        Set(ByVal Value As TalneVioDataSet)
            ' Same reference check as FolderView: the hook runs only when a different object,
            ' including Nothing, replaces the current one.
            If Not mDataProvider Is Value Then
                mDataProvider = Value
                OnDataProviderChanged()
            End If
        End Set
    End Property

    Protected Overridable Sub OnDataProviderChanged()
    End Sub

    Overridable Sub SaveSettings()
    End Sub
    Overridable Sub LoadSettings()
    End Sub

    ''' <summary>
    ''' Empty by default, so any status text shown from it stays blank unless a subclass overrides
    ''' it.
    ''' </summary>
    Overridable ReadOnly Property StatusBarInfo() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Default reports success without doing any work.
    ''' </summary>
    Overridable Function UpdateChanges() As Boolean
        Return True
    End Function

    ReadOnly Property DataSource() As TalneVioDataSet
        Get
            ' Both branches yield mDataProvider's value, so DataSource always equals DataProvider.
            If Not mDataProvider Is Nothing Then
                Return mDataProvider
            Else
                Return Nothing
            End If
        End Get
    End Property

    Protected Overridable Sub OnFolderViewChanged()
    End Sub

    Overridable Function GetDefinedViews() As FolderView()
        ' Returns Nothing rather than an empty array, so callers must check before iterating.
        Return Nothing
    End Function
    Overridable ReadOnly Property ItemCount() As Integer
        Get
            ' Default is -1, which cannot be confused with a real count of zero or more.
            Return -1
        End Get
    End Property
    Overridable ReadOnly Property Printable() As Boolean
      Get
         Return False
      End Get
   End Property
   Overridable Sub PrintPreview(ByVal ownerForm As Form, ByVal entity As String)
   End Sub

   ''' <summary>
   ''' With no Return statement, this default yields Nothing.
   ''' </summary>
   Overridable Function GetPrintDoc() As System.Drawing.Printing.PrintDocument
   End Function

   Protected Overridable Sub OnCurrentItemChanged(ByVal e As EventArgs)
      RaiseEvent CurrentItemChanged(Me, e)
    End Sub

    Overridable ReadOnly Property CurrentItem() As Object
        Get
            Return Nothing
        End Get
    End Property
    Overridable ReadOnly Property CanDelete() As Boolean
        Get
            Return False
        End Get
    End Property
    Overridable ReadOnly Property CanEdit() As Boolean
        Get
            Return False
        End Get
    End Property
    Overridable ReadOnly Property IsRecord() As Boolean
        Get
            Return False
        End Get
    End Property

   Overridable ReadOnly Property CanPrintFaxCoverSheet() As Boolean
        Get
         Return False
      End Get
   End Property

   Overridable ReadOnly Property CanExportToExcel() As Boolean
      Get
         Return False
      End Get
   End Property

   ''' <summary>
   ''' With no Return statement, this default yields False.
   ''' </summary>
   Overridable Function Delete() As Boolean
    End Function
    Overridable Sub Edit()
    End Sub

   Overridable Sub EMail()
   End Sub

   Overridable Sub PrintFaxCoverSheet()
   End Sub

   Overridable Sub PrintCalculator()
   End Sub

   Overridable Sub ExportViewToExcel()
   End Sub

   Overridable Sub OpenSetup()
   End Sub

    ''' <summary>
    ''' Every parameter is ByRef, so an override may replace the caller's text boxes or search type
    ''' string.
    ''' </summary>
    Overridable Sub Search(ByRef strSearch1 As SRTextBox, ByRef strSearch2 As SRTextBox, ByRef strSearch3 As SRTextBox, ByRef strSearch4 As SRTextBox, ByRef strSearch5 As SRTextBox, ByRef strSearch6 As SRTextBox, ByRef SearchType As String)
    End Sub

    Overridable Sub ResetGrid(Optional ByVal ClearSearch As Boolean = False)
    End Sub

    Overridable Sub RefreshGrid()
    End Sub

    Overridable Sub RefreshListPaneMode()
    End Sub
    Overridable Sub RefreshViewPaneMode(Optional ByVal LayoutKey As String = "")
    End Sub

    ''' <summary>
    ''' Nothing by default, so callers must handle a control that has no command manager.
    ''' </summary>
    Overridable ReadOnly Property ControlCommandManager() As Janus.Windows.UI.CommandBars.UICommandManager
        Get
            Return Nothing
        End Get
    End Property

End Class
