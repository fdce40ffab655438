Partial Class ToDoGridEXView
    Inherits TalneVio.GridEXView

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents images As System.Windows.Forms.ImageList
    Friend WithEvents tempDataSet As SRBusinessLogic.TalneVioDataSet

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ToDoGridEXView_All_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ToDoGridEXView_Current_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ToDoGridEXView_Overdue_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ToDoGridEXView_Completed_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ToDoGridEXView_Resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ToDoGridEXView))
        Me.tempDataSet = New SRBusinessLogic.TalneVioDataSet
        Me.images = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.DataMember = "usp_GetToDoList_ByUser"
        Me.GridEX.DataSource = Me.tempDataSet
        Me.GridEX.DelayEditionOnClick = True
        Me.GridEX.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.EmptyRows = True
        Me.GridEX.ExternalImageList = Me.images
        Me.GridEX.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.GridEX.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX.FrozenColumns = -1
        Me.GridEX.GroupByBoxVisible = False
        Me.GridEX.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2003
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        ToDoGridEXView_Current_Layout.DataMember = "usp_GetToDoList_ByUser"
        ToDoGridEXView_Current_Layout.DataSource = Me.tempDataSet
        ToDoGridEXView_Current_Layout.Description = "Current"
        ToDoGridEXView_Current_Layout.Key = "Current"
        ToDoGridEXView_Current_Layout.LayoutString = "<GridEXLayoutData></GridEXLayoutData>"
        ToDoGridEXView_Overdue_Layout.DataMember = "usp_GetToDoList_ByUser"
        ToDoGridEXView_Overdue_Layout.DataSource = Me.tempDataSet
        ToDoGridEXView_Overdue_Layout.Description = "Overdue"
        ToDoGridEXView_Overdue_Layout.Key = "Overdue"
        ToDoGridEXView_Overdue_Layout.LayoutString = "<GridEXLayoutData Incremental=""true""></GridEXLayoutData>"
        ToDoGridEXView_Completed_Layout.DataMember = "usp_GetToDoList_ByUser"
        ToDoGridEXView_Completed_Layout.DataSource = Me.tempDataSet
        ToDoGridEXView_Completed_Layout.Description = "Completed"
        ToDoGridEXView_Completed_Layout.Key = "Completed"
        ToDoGridEXView_Completed_Layout.LayoutString = "<GridEXLayoutData Incremental=""true""></GridEXLayoutData>"
        ToDoGridEXView_All_Layout.ChildLayouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {ToDoGridEXView_Current_Layout, ToDoGridEXView_Overdue_Layout, ToDoGridEXView_Completed_Layout})
        ToDoGridEXView_All_Layout.DataMember = "usp_GetToDoList_ByUser"
        ToDoGridEXView_All_Layout.DataSource = Me.tempDataSet
        ToDoGridEXView_All_Layout.Description = "All"
        ToDoGridEXView_All_Layout.IsCurrentLayout = True
        ToDoGridEXView_All_Layout.Key = "All"
        ToDoGridEXView_All_Layout.LayoutString = "<GridEXLayoutData><RootTable><Caption>usp_GetToDoList_ByUser</Caption><Columns Collection=""true""><Column0 ID=""Icon""><AllowDrag>False</AllowDrag><AllowRemove>False</AllowRemove><AllowSize>False</AllowSize><Bound>False</Bound><ColumnType>Image</ColumnType><EditType>NoEdit</EditType><ImageIndex>0</ImageIndex><Key>Icon</Key><Position>0</Position><ShowInFieldChooser>False</ShowInFieldChooser><Width>20</Width></Column0><Column1 ID=""ToDoItemUC""><TypeNameEmptyStringValue>NULL</TypeNameEmptyStringValue><EmptyStringValue /><DataMember>ToDoItemUC</DataMember><EditType>NoEdit</EditType><Key>ToDoItemUC</Key><Position>1</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column1><Column2 ID=""Completed""><Caption>Completed</Caption><TypeNameEmptyStringValue>NULL</TypeNameEmptyStringValue><EmptyStringValue /><ColumnType>CheckBox</ColumnType><DataMember>Completed</DataMember><EditType>CheckBox</EditType><Key>Completed</Key><Position>2</Position></Column2><Column3 ID=""DueDateTime""><Caption>Due Date</Caption><DataMember>DueDateTime</DataMember><DefaultGroupFormatString>d</DefaultGroupFormatString><EditType>CalendarCombo</EditType><FormatString>d</FormatString><Key>DueDateTime</Key><Position>3</Position></Column3><Column4 ID=""Subject""><Caption>Subject</Caption><DataMember>Subject</DataMember><Key>Subject</Key><Position>4</Position></Column4><Column5 ID=""Notes""><Caption>Notes</Caption><DataMember>Notes</DataMember><EditType>NoEdit</EditType><Key>Notes</Key><Position>5</Position><Width>140</Width></Column5><Column6 ID=""WhoEntered""><DataMember>WhoEntered</DataMember><EditType>NoEdit</EditType><Key>WhoEntered</Key><Position>6</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column6><Column7 ID=""WhoModified""><DataMember>WhoModified</DataMember><EditType>NoEdit</EditType><Key>WhoModified</Key><Position>7</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column7><Column8 ID=""DateTimeEntered""><DataMember>DateTimeEntered</DataMember><DefaultGroupFormatString>d</DefaultGroupFormatString><EditType>NoEdit</EditType><FormatString>d</FormatString><Key>DateTimeEntered</Key><Position>8</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column8><Column9 ID=""DateTimeModified""><DataMember>DateTimeModified</DataMember><DefaultGroupFormatString>d</DefaultGroupFormatString><EditType>NoEdit</EditType><FormatString>d</FormatString><Key>DateTimeModified</Key><Position>9</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column9><Column10 ID=""AppointmentCategory""><Caption>Category</Caption><DataMember>AppointmentCategory</DataMember><EditType>NoEdit</EditType><Key>AppointmentCategory</Key><Position>10</Position></Column10><Column11 ID=""Priority""><Caption>Priority</Caption><DataMember>Priority</DataMember><EditType>NoEdit</EditType><Key>Priority</Key><Position>11</Position></Column11></Columns><FormatConditions Collection=""true""><Condition0 ID=""CompletedStrikeOut""><ColIndex>2</ColIndex><FormatStyle><Font>Verdana, 8.25pt, style=Strikeout</Font></FormatStyle><Value1>True</Value1><Key>CompletedStrikeOut</Key></Condition0><Condition1 ID=""HighPriorityRed""><ColIndex>11</ColIndex><FormatStyle><ForeColor>Red</ForeColor><Font>Verdana, 8.25pt</Font></FormatStyle><Value1>High</Value1><Key>HighPriorityRed</Key></Condition1></FormatConditions><GroupCondition ID="""" /><Key>usp_GetToDoList_ByUser</Key><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>10</ColIndex></SortKey0></SortKeys><TotalRowFormatStyle><Appearance>Sunken</Appearance></TotalRowFormatStyle></RootTable><RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsFormatStyle</PredefinedStyle></RowWithErrorsFormatStyle><LinkFormatStyle><PredefinedStyle>LinkFormatStyle</PredefinedStyle></LinkFormatStyle><CardCaptionFormatStyle><PredefinedStyle>CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle><GroupByBoxFormatStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></GroupByBoxFormatStyle><GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</PredefinedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><PredefinedStyle>GroupRowFormatStyle</PredefinedStyle></GroupRowFormatStyle><HeaderFormatStyle><PredefinedStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><PreviewRowFormatStyle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyle><RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyle><SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</PredefinedStyle></SelectedFormatStyle><SelectedInactiveFormatStyle><PredefinedStyle>SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle><GroupRowVisualStyle>Outlook2003</GroupRowVisualStyle><WatermarkImage /><BorderStyle>None</BorderStyle><Font>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualStyle><AllowDelete>True</AllowDelete><EmptyRows>True</EmptyRows><FocusStyle>Solid</FocusStyle><FrozenColumns>-1</FrozenColumns><GroupByBoxVisible>False</GroupByBoxVisible><HideSelection>HighlightInactive</HideSelection><SelectionMode>MultipleSelection</SelectionMode><DelayEditionOnClick>True</DelayEditionOnClick></GridEXLayoutData>"
        ToDoGridEXView_All_Layout.Tag = ""
        Me.GridEX.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {ToDoGridEXView_All_Layout})
        Me.GridEX.Name = "GridEX"
        Me.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.GridEX, True)
        Me.cmdGroupByBox.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'TopRebar1
        '
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(560, 50)
        '
        'tbMainMenu
        '
        Me.tbMainMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMainMenu.Name = "tbMainMenu"
        '
        'tbStandard
        '
        Me.tbStandard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStandard.Name = "tbStandard"
        '
        'tempDataSet
        '
        Me.tempDataSet.DataSetName = "TalneVioDataSet"
        Me.tempDataSet.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'images
        '
        Me.images.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.images.ImageSize = New System.Drawing.Size(16, 16)
        Me.images.ImageStream = CType(ToDoGridEXView_Resources.GetObject("images.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.images.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToDoGridEXView
        '
        Me.Name = "ToDoGridEXView"
        Me.Size = New System.Drawing.Size(640, 288)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
