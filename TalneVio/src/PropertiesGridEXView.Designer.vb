Partial Class PropertiesGridEXView
    Inherits TalneVio.GridEXView

    'Control overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents images As System.Windows.Forms.ImageList
    Friend WithEvents tempDataSet As TalneVioDataSet

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.
    'Do not modify it using the Control Editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PropertiesGridEXView))
        Me.tempDataSet = New TalneVioDataSet
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbMainMenu
        '
        Me.tbMainMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMainMenu.Name = "tbMainMenu"
        Me.tbMainMenu.Size = New System.Drawing.Size(560, 24)
        '
        'tbStandard
        '
        Me.tbStandard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStandard.Name = "tbStandard"
        '
        'TopRebar1
        '
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(560, 50)
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX.CardCaptionPrefix = "Property:"
        Me.GridEX.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.DataMember = "usp_GetPropertyList_ByClassification"
        Me.GridEX.DataSource = Me.tempDataSet
        Me.GridEX.DelayEditionOnClick = True
        Me.GridEX.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.GridEX.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX.FrozenColumns = -1
        Me.GridEX.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2003
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        GridEXLayout2.DataMember = "usp_GetPropertyList_ByClassification"
        GridEXLayout2.DataSource = Me.tempDataSet
        GridEXLayout2.Description = "List View"
        GridEXLayout2.Key = "ByGroup"
        GridEXLayout2.LayoutString = "<GridEXLayoutData Incremental=""true""><RootTable><Columns Collection=""true""><Col" & _
            "umn0 ID=""Icon"" /><Column1 ID=""PropertyUC"" /><Column2 ID=""PropertyFileAsName"" /><" & _
            "Column3 ID=""PropertyDescription"" /><Column4 ID=""PropertyDateTimeEntered"" /><Colu" & _
            "mn5 ID=""PropertyStreetNumber"" /><Column6 ID=""PropertyUnitNumber""><Position>6</P" & _
            "osition></Column6><Column7 ID=""PropertyStreetName""><Position>7</Position></Colu" & _
            "mn7><Column8 ID=""PropertyCity"" /><Column9 ID=""PropertyState"" /><Column10 ID=""Pr" & _
            "opertyZip"" /><Column11 ID=""PropertyCounty"" /><Column12 ID=""PropertyLocation"" /><" & _
            "Column13 ID=""Neighborhood"" /><Column14 ID=""BoroughDescription"" /><Column15 ID=""B" & _
            "uildingCodeDescription"" /><Column16 ID=""MainContact"" /><Column17 ID=""PropertyCl" & _
            "assificationType"" /></Columns></RootTable></GridEXLayoutData>"
        GridEXLayout3.DataMember = "usp_GetPropertyList_ByClassification"
        GridEXLayout3.DataSource = Me.tempDataSet
        GridEXLayout3.Description = "Address Cards"
        GridEXLayout3.Key = "AddressCards"
        GridEXLayout3.LayoutString = "<GridEXLayoutData Incremental=""true""><RootTable><Caption>Properties</Caption><Co" & _
            "lumns Collection=""true""><Column0 ID=""Icon""><DefaultGroupPrefix>:</DefaultGroup" & _
            "Prefix><CardIcon>True</CardIcon><Visible>False</Visible></Column0><Column1 ID=""P" & _
            "ropertyUC"" /><Column2 ID=""PropertyFileAsName"" /><Column3 ID=""PropertyDescriptio" & _
            "n"" /><Column4 ID=""PropertyStreetNumber"" /><Column5 ID=""PropertyStreetName"" /><C" & _
            "olumn6 ID=""PropertyUnitNumber"" /><Column7 ID=""PropertyCity"" /><Column8 ID=""Prop" & _
            "ertyState"" /><Column9 ID=""PropertyZip"" /><Column10 ID=""PropertyCounty"" /><Column" & _
            "11 ID=""PropertyLocation"" /><Column12 ID=""Neighborhood"" /><Column13 ID=""BoroughD" & _
            "escription"" /><Column14 ID=""BuildingCodeDescription"" /><Column15 ID=""MainContac" & _
            "t"" /><Column16 ID=""PropertyClassificationType"" /><Column17 ID=""PropertyDateTime" & _
            "Entered"" /></Columns><Key>Contacts</Key></RootTable><GroupRowVisualStyle UseDefau" & _
            "lt=""true"" /><Font>Tahoma, 8.25pt</Font><View>CardView</View></GridEXLayoutData>"
        GridEXLayout1.ChildLayouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout2, GridEXLayout3})
        GridEXLayout1.DataMember = "usp_GetPropertyList_ByClassification"
        GridEXLayout1.DataSource = Me.tempDataSet
        GridEXLayout1.IsCurrentLayout = True
        GridEXLayout1.Key = "Properties"
        GridEXLayout1.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column0.Image", CType(resources.GetObject("resource"), System.Drawing.Bitmap))})
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Caption>usp_GetPropertyList_ByClassification</Capt" & _
            "ion><Columns Collection=""true""><Column0 ID=""Icon""><AllowDrag>False</AllowDrag>" & _
            "<AllowGroup>False</AllowGroup><AllowRemove>False</AllowRemove><AllowSize>False</" & _
            "AllowSize><AllowSort>False</AllowSort><Bound>False</Bound><ColumnType>Image</Col" & _
            "umnType><DefaultGroupPrefix /><EditType>NoEdit</EditType><Image Reference=""GridE" & _
            "XLayoutData.RootTable.Columns.Column0.Image"" /><Key>Icon</Key><Position>0</Posit" & _
            "ion><ShowInFieldChooser>False</ShowInFieldChooser><Width>25</Width></Column0><Co" & _
            "lumn1 ID=""PropertyUC""><Caption>ID</Caption><TypeNameEmptyStringValue>NULL</Type" & _
            "NameEmptyStringValue><EmptyStringValue /><DataMember>PropertyUC</DataMember><Key>" & _
            "PropertyUC</Key><Position>1</Position><Width>50</Width></Column1><Column2 ID=""P" & _
            "ropertyFileAsName""><Caption>Property Name</Caption><DataMember>PropertyFileAsNam" & _
            "e</DataMember><Key>PropertyFileAsName</Key><Position>2</Position></Column2><Colu" & _
            "mn3 ID=""PropertyDescription""><Caption>Description</Caption><DataMember>PropertyD" & _
            "escription</DataMember><Key>PropertyDescription</Key><Position>3</Position></Col" & _
            "umn3><Column4 ID=""PropertyDateTimeEntered""><Caption>Date Entered</Caption><Data" & _
            "Member>PropertyDateTimeEntered</DataMember><FormatString>d</FormatString><Key>Pro" & _
            "pertyDateTimeEntered</Key><Position>4</Position></Column4><Column5 ID=""PropertyS" & _
            "treetNumber""><Caption>Street Number</Caption><DataMember>PropertyStreetNumber</Da" & _
            "taMember><Key>PropertyStreetNumber</Key><Position>5</Position></Column5><Column6 " & _
            "ID=""PropertyStreetName""><Caption>Street Name</Caption><DataMember>PropertyStreet" & _
            "Name</DataMember><Key>PropertyStreetName</Key><Position>6</Position></Column6><Co" & _
            "lumn7 ID=""PropertyUnitNumber""><Caption>Unit Number</Caption><DataMember>Property" & _
            "UnitNumber</DataMember><Key>PropertyUnitNumber</Key><Position>7</Position></Colum" & _
            "n7><Column8 ID=""PropertyCity""><Caption>City</Caption><DataMember>PropertyCity</D" & _
            "ataMember><Key>PropertyCity</Key><Position>8</Position></Column8><Column9 ID=""Pr" & _
            "opertyState""><Caption>State</Caption><DataMember>PropertyState</DataMember><Key>Pr" & _
            "opertyState</Key><Position>9</Position></Column9><Column10 ID=""PropertyZip""><Cap" & _
            "tion>Zip</Caption><DataMember>PropertyZip</DataMember><Key>PropertyZip</Key><Posit" & _
            "ion>10</Position></Column10><Column11 ID=""PropertyCounty""><Caption>County</Capti" & _
            "on><DataMember>PropertyCounty</DataMember><Key>PropertyCounty</Key><Position>11</P" & _
            "osition></Column11><Column12 ID=""PropertyLocation""><Caption>Location</Caption><D" & _
            "ataMember>PropertyLocation</DataMember><Key>PropertyLocation</Key><Position>12</Po" & _
            "sition></Column12><Column13 ID=""Neighborhood""><Caption>Neighborhood</Caption><Dat" & _
            "aMember>Neighborhood</DataMember><Key>Neighborhood</Key><Position>13</Position></C" & _
            "olumn13><Column14 ID=""BoroughDescription""><Caption>Borough Description</Caption>" & _
            "<DataMember>BoroughDescription</DataMember><Key>BoroughDescription</Key><Position>" & _
            "14</Position></Column14><Column15 ID=""BuildingCodeDescription""><Caption>Building" & _
            " Code Description</Caption><DataMember>BuildingCodeDescription</DataMember><Key>Bu" & _
            "ildingCodeDescription</Key><Position>15</Position></Column15><Column16 ID=""MainC" & _
            "ontact""><Caption>Main Contact</Caption><DataMember>MainContact</DataMember><Key>Ma" & _
            "inContact</Key><Position>16</Position></Column16><Column17 ID=""PropertyClassifica" & _
            "tionType""><Caption>Classification Type</Caption><DataMember>PropertyClassificatio" & _
            "nType</DataMember><Key>PropertyClassificationType</Key><Position>17</Position></Co" & _
            "lumn17></Columns><GroupCondition ID="""" /><Key>usp_GetPropertyList_ByClassificati" & _
            "on</Key></RootTable><RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsForma" & _
            "tStyle</PredefinedStyle></RowWithErrorsFormatStyle><LinkFormatStyle><PredefinedSt" & _
            "yle>LinkFormatStyle</PredefinedStyle></LinkFormatStyle><CardCaptionFormatStyle><P" & _
            "redefinedStyle>CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle><" & _
            "GroupByBoxFormatStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></G" & _
            "roupByBoxFormatStyle><GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFo" & _
            "rmatStyle</PredefinedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><Prede" & _
            "finedStyle>GroupRowFormatStyle</PredefinedStyle></GroupRowFormatStyle><HeaderForm" & _
            "atStyle><PredefinedStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><" & _
            "PreviewRowFormatStyle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></P" & _
            "reviewRowFormatStyle><RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedS" & _
            "tyle></RowFormatStyle><SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</" & _
            "PredefinedStyle></SelectedFormatStyle><SelectedInactiveFormatStyle><PredefinedSty" & _
            "le>SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle><Gr" & _
            "oupRowVisualStyle>Outlook2003</GroupRowVisualStyle><WatermarkImage /><BorderStyle" & _
            ">None</BorderStyle><Font>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualSty" & _
            "le><AllowDelete>True</AllowDelete><AllowEdit>False</AllowEdit><CardCaptionPrefix>P" & _
            "roperty:</CardCaptionPrefix><FocusStyle>Solid</FocusStyle><FrozenColumns>-1</Froz" & _
            "enColumns><GridLines>Horizontal</GridLines><HideSelection>HighlightInactive</HideS" & _
            "election><SelectionMode>MultipleSelection</SelectionMode><DelayEditionOnClick>True" & _
            "</DelayEditionOnClick></GridEXLayoutData>"
        GridEXLayout1.Tag = "NOSHOW"
        Me.GridEX.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout1})
        Me.GridEX.Name = "GridEX"
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.GridEX, True)
        Me.cmdFieldChooser.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'tempDataSet
        '
        Me.tempDataSet.DataSetName = "TalneVioDataSet"
        Me.tempDataSet.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'PropertiesGridEXView
        '
        Me.Name = "PropertiesGridEXView"
        Me.Size = New System.Drawing.Size(648, 288)
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
