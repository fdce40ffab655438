Partial Class DocumentsGridEXView
    Inherits GridEXView

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows.Forms Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows.Forms Form Designer
    'It can be modified using the Windows.Forms Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DocumentsGridEXView))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.tempDataSet = New TalneVioDataSet
        Me.images = New System.Windows.Forms.ImageList(Me.components)
        Me.ImportDocument = New Janus.Windows.UI.CommandBars.UICommand("ImportDocument")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ImportDocument2 = New Janus.Windows.UI.CommandBars.UICommand("ImportDocument")
        Me.ImportDocument3 = New Janus.Windows.UI.CommandBars.UICommand("ImportDocument")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.OpenDoc1 = New Janus.Windows.UI.CommandBars.UICommand("cmdOpenDoc")
        Me.EmailDocument1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailDoc")
        Me.cmdPrintDoc1 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintDoc")
        Me.cmdDeleteDoc1 = New Janus.Windows.UI.CommandBars.UICommand("cmdDeleteDoc")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdEmailDoc = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailDoc")
        Me.EmailDocument2 = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailDoc")
        Me.cmdOpenDoc = New Janus.Windows.UI.CommandBars.UICommand("cmdOpenDoc")
        Me.cmdOpenDoc1 = New Janus.Windows.UI.CommandBars.UICommand("cmdOpenDoc")
        Me.cmdPrintDoc = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintDoc")
        Me.cmdPrintDoc2 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintDoc")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.ImportDocument1 = New Janus.Windows.UI.CommandBars.UICommand("ImportDocument")
        Me.cmdEmailDoc1 = New Janus.Windows.UI.CommandBars.UICommand("cmdEmailDoc")
        Me.cmdOpenDoc2 = New Janus.Windows.UI.CommandBars.UICommand("cmdOpenDoc")
        Me.cmdPrintDoc3 = New Janus.Windows.UI.CommandBars.UICommand("cmdPrintDoc")
        Me.cmdMassDocuments = New Janus.Windows.UI.CommandBars.UICommand("cmdMassDocuments")
        Me.cmdCurrentView2 = New Janus.Windows.UI.CommandBars.UICommand("cmdCurrentView")
        Me.cmdShowFields2 = New Janus.Windows.UI.CommandBars.UICommand("cmdShowFields")
        Me.cmdSort2 = New Janus.Windows.UI.CommandBars.UICommand("cmdSort")
        Me.cmdGroupBy2 = New Janus.Windows.UI.CommandBars.UICommand("cmdGroupBy")
        Me.cmdFormatView2 = New Janus.Windows.UI.CommandBars.UICommand("cmdFormatView")
        Me.cmdAutomaticFormatting2 = New Janus.Windows.UI.CommandBars.UICommand("cmdAutomaticFormatting")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.cmdViewSummary2 = New Janus.Windows.UI.CommandBars.UICommand("cmdViewSummary")
        Me.cmdAlignLeft2 = New Janus.Windows.UI.CommandBars.UICommand("cmdAlignLeft")
        Me.cmdAlignRight2 = New Janus.Windows.UI.CommandBars.UICommand("cmdAlignRight")
        Me.cmdAlignCenter2 = New Janus.Windows.UI.CommandBars.UICommand("cmdAlignCenter")
        Me.cmdMassDocuments1 = New Janus.Windows.UI.CommandBars.UICommand("cmdMassDocuments")
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdColumnAlignment
        '
        Me.cmdColumnAlignment.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAlignLeft2, Me.cmdAlignRight2, Me.cmdAlignCenter2})
        '
        'cmdFieldChooser
        '
        Me.cmdFieldChooser.Image = CType(resources.GetObject("cmdFieldChooser.Image"), System.Drawing.Image)
        '
        'cmdGroupByBox
        '
        Me.cmdGroupByBox.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdGroupByBox.Image = CType(resources.GetObject("cmdGroupByBox.Image"), System.Drawing.Image)
        '
        'tbMainMenu
        '
        Me.tbMainMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMainMenu.Name = "tbMainMenu"
        Me.tbMainMenu.Size = New System.Drawing.Size(560, 24)
        '
        'tbStandard
        '
        Me.tbStandard.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Separator5, Me.ImportDocument1, Me.cmdEmailDoc1, Me.cmdOpenDoc2, Me.cmdPrintDoc3, Me.cmdMassDocuments1})
        Me.tbStandard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStandard.Name = "tbStandard"
        Me.tbStandard.Size = New System.Drawing.Size(450, 26)
        '
        'cmdCurrentView
        '
        Me.cmdCurrentView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdShowFields2, Me.cmdSort2, Me.cmdGroupBy2, Me.cmdFormatView2, Me.cmdAutomaticFormatting2, Me.Separator6, Me.cmdViewSummary2})
        '
        'cmdView
        '
        Me.cmdView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdCurrentView2})
        '
        'commandManager
        '
        Me.commandManager.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.ImportDocument, Me.cmdEmailDoc, Me.cmdOpenDoc, Me.cmdPrintDoc, Me.cmdMassDocuments})
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.GridEX, True)
        '
        'cmHeader
        '
        Me.cmHeader.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Separator3, Me.ImportDocument2, Me.cmdOpenDoc1, Me.cmdPrintDoc2, Me.EmailDocument2})
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEX.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.DataMember = "usp_GetDocuments"
        Me.GridEX.DataSource = Me.tempDataSet
        Me.GridEX.DelayEditionOnClick = True
        Me.GridEX.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.ExternalImageList = Me.images
        Me.GridEX.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.GridEX.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX.FrozenColumns = -1
        Me.GridEX.GroupByBoxVisible = False
        Me.GridEX.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2003
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        GridEXLayout1.DataMember = "usp_GetDocuments"
        GridEXLayout1.DataSource = Me.tempDataSet
        GridEXLayout1.Description = "Document List"
        GridEXLayout1.IsCurrentLayout = True
        GridEXLayout1.Key = "DocumentsList"
        GridEXLayout1.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.FormatStyles.Style0.BackgroundImage", CType(resources.GetObject("resource"), System.Drawing.Bitmap))})
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Caption>usp_GetDocuments</Caption><Columns Collection=""true""><Column0 ID=""Icon""><AllowDrag>False</AllowDrag><AllowRemove>False</AllowRemove><AllowSize>False</AllowSize><AllowSort>False</AllowSort><Bound>False</Bound><ColumnType>Image</ColumnType><EditType>NoEdit</EditType><ImageIndex>0</ImageIndex><Key>Icon</Key><Position>0</Position><ShowInFieldChooser>False</ShowInFieldChooser><Width>20</Width></Column0>" & _
            "<Column1 ID=""DocumentUC""><DataMember>DocumentUC</DataMember><Key>DocumentUC</Key><Position>1</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column1>" & _
            "<Column2 ID=""DocumentTableUC_FK""><DataMember>DocumentTableUC_FK</DataMember><Key>DocumentTableUC_FK</Key><Position>2</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column2>" & _
            "<Column3 ID=""DocumentRecordUC_FK""><DataMember>DocumentRecordUC_FK</DataMember><Key>DocumentRecordUC_FK</Key><Position>3</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column3>" & _
            "<Column4 ID=""DocumentType""><DataMember>DocumentType</DataMember><Key>DocumentType</Key><Position>4</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column4>" & _
            "<Column5 ID=""DocumentPath""><DataMember>DocumentPath</DataMember><Key>DocumentPath</Key><Position>5</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible><Width>255</Width></Column5>" & _
            "<Column6 ID=""DocumentDescription""><Caption>Description</Caption><DataMember>DocumentDescription</DataMember><Key>DocumentDescription</Key><Position>6</Position><Width>163</Width></Column6>" & _
            "<Column7 ID=""DocumentIsWebsite""><ColumnType>CheckBox</ColumnType><DataMember>DocumentIsWebsite</DataMember><EditType>CheckBox</EditType><Key>DocumentIsWebsite</Key><Position>7</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column7>" & _
            "<Column8 ID=""DocumentIsLinkToComputer""><ColumnType>CheckBox</ColumnType><DataMember>DocumentIsLinkToComputer</DataMember><EditType>CheckBox</EditType><Key>DocumentIsLinkToComputer</Key><Position>8</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column8>" & _
            "<Column9 ID=""DocumentLinkUC_FK""><DataMember>DocumentLinkUC_FK</DataMember><Key>DocumentLinkUC_FK</Key><Position>9</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column9>" & _
            "<Column10 ID=""DocumentDeleted""><ColumnType>CheckBox</ColumnType><DataMember>DocumentDeleted</DataMember><EditType>CheckBox</EditType><Key>DocumentDeleted</Key><Position>10</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column10>" & _
            "<Column11 ID=""DocumentDateTimeEntered""><Caption>Date Created</Caption><DataMember>DocumentDateTimeEntered</DataMember><DefaultGroupFormatString>d</DefaultGroupFormatString><EditType>CalendarCombo</EditType><FormatString>d</FormatString><Key>DocumentDateTimeEntered</Key><Position>11</Position></Column11>" & _
            "<Column12 ID=""DocSize""><Bound>False</Bound><Caption>Size</Caption><EditType>NoEdit</EditType><Key>DocSize</Key><Position>12</Position><CompareTarget>Text</CompareTarget></Column12>" & _
            "<Column13 ID=""DocumentWhoEnteredUserLogin_FK""><Caption>Created By</Caption><DataMember>DocumentWhoEnteredUserLogin_FK</DataMember><Key>DocumentWhoEnteredUserLogin_FK</Key><Position>13</Position></Column13>" & _
            "<Column14 ID=""DocumentDateTimeModified""><DataMember>DocumentDateTimeModified</DataMember><DefaultGroupFormatString>d</DefaultGroupFormatString><EditType>CalendarCombo</EditType><FormatString>d</FormatString><Key>DocumentDateTimeModified</Key><Position>14</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column14>" & _
            "<Column15 ID=""DocumentWhoModifiedUserLogin_FK""><DataMember>DocumentWhoModifiedUserLogin_FK</DataMember><Key>DocumentWhoModifiedUserLogin_FK</Key><Position>15</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column15>" & _
            "<Column16 ID=""DocumentSensitivityUC""><DataMember>DocumentSensitivityUC</DataMember><Key>DocumentSensitivityUC</Key><Position>16</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column16>" & _
            "<Column17 ID=""DocumentRelatedContact""><Caption>Related To...</Caption><ColumnType>Link</ColumnType><DataMember>DocumentRelatedItem</DataMember><Key>DocumentRelatedContact</Key><Position>17</Position><Width>240</Width></Column17>" & _
            "<Column18 ID=""DocExt""><DataMember>DocExt</DataMember><EditType>NoEdit</EditType><Key>DocExt</Key><Position>18</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column18>" & _
            "<Column19 ID=""DocumentLocationChosenByUser""><Caption>DocumentLocationChosenByUser</Caption><ColumnType>CheckBox</ColumnType><DataMember>DocumentLocationChosenByUser</DataMember><EditType>CheckBox</EditType><Key>DocumentLocationChosenByUser</Key><Position>19</Position><Visible>False</Visible></Column19></Columns>" & _
            "<GroupCondition ID="""" /><Key>usp_GetDocuments</Key><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>17</ColIndex></SortKey0></SortKeys></RootTable>" & _
            "<FormatStyles Collection=""true""><Style0 ID=""FormatStyle1""><BackgroundImage Reference=""GridEXLayoutData.FormatStyles.Style0.BackgroundImage"" /><Key>FormatStyle1</Key></Style0></FormatStyles>" & _
            "<RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsFormatStyle</PredefinedStyle></RowWithErrorsFormatStyle><LinkFormatStyle><PredefinedStyle>LinkFormatStyle</PredefinedStyle></LinkFormatStyle><CardCaptionFormatStyle><PredefinedStyle>CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle>" & _
            "<GroupByBoxFormatStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></GroupByBoxFormatStyle><GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</PredefinedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><PredefinedStyle>GroupRowFormatStyle</PredefinedStyle></GroupRowFormatStyle>" & _
            "<HeaderFormatStyle><PredefinedStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><PreviewRowFormatStyle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyle><RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyle>" & _
            "<SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</PredefinedStyle></SelectedFormatStyle><SelectedInactiveFormatStyle><PredefinedStyle>SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle>" & _
            "<GroupRowVisualStyle>Outlook2003</GroupRowVisualStyle><WatermarkImage /><BorderStyle>None</BorderStyle><Font>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualStyle><AllowDelete>True</AllowDelete><AllowEdit>False</AllowEdit><FocusStyle>Solid</FocusStyle><FrozenColumns>-1</FrozenColumns><GroupByBoxVisible>False</GroupByBoxVisible><HideSelection>HighlightInactive</HideSelection><SelectionMode>MultipleSelection</SelectionMode><DelayEditionOnClick>True</DelayEditionOnClick></GridEXLayoutData>"
        GridEXLayout1.Tag = ""
        Me.GridEX.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout1})
        Me.GridEX.Name = "GridEX"
        '
        'TopRebar1
        '
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(560, 50)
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
        Me.images.ImageStream = CType(resources.GetObject("images.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.images.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImportDocument
        '
        Me.ImportDocument.Key = "ImportDocument"
        Me.ImportDocument.Name = "ImportDocument"
        Me.ImportDocument.Text = "Import Doc"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'ImportDocument2
        '
        Me.ImportDocument2.Key = "ImportDocument"
        Me.ImportDocument2.Name = "ImportDocument2"
        '
        'ImportDocument3
        '
        Me.ImportDocument3.Key = "ImportDocument"
        Me.ImportDocument3.Name = "ImportDocument3"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'OpenDoc1
        '
        Me.OpenDoc1.Key = "cmdOpenDoc"
        Me.OpenDoc1.Name = "OpenDoc1"
        '
        'EmailDocument1
        '
        Me.EmailDocument1.Key = "cmdEmailDoc"
        Me.EmailDocument1.Name = "EmailDocument1"
        '
        'cmdPrintDoc1
        '
        Me.cmdPrintDoc1.Key = "cmdPrintDoc"
        Me.cmdPrintDoc1.Name = "cmdPrintDoc1"
        '
        'cmdDeleteDoc1
        '
        Me.cmdDeleteDoc1.Key = "cmdDeleteDoc"
        Me.cmdDeleteDoc1.Name = "cmdDeleteDoc1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'cmdEmailDoc
        '
        Me.cmdEmailDoc.Key = "cmdEmailDoc"
        Me.cmdEmailDoc.Name = "cmdEmailDoc"
        Me.cmdEmailDoc.Text = "Email Doc"
        '
        'EmailDocument2
        '
        Me.EmailDocument2.Key = "cmdEmailDoc"
        Me.EmailDocument2.Name = "EmailDocument2"
        '
        'cmdOpenDoc
        '
        Me.cmdOpenDoc.Key = "cmdOpenDoc"
        Me.cmdOpenDoc.Name = "cmdOpenDoc"
        Me.cmdOpenDoc.Text = "View Doc"
        '
        'cmdOpenDoc1
        '
        Me.cmdOpenDoc1.Key = "cmdOpenDoc"
        Me.cmdOpenDoc1.Name = "cmdOpenDoc1"
        '
        'cmdPrintDoc
        '
        Me.cmdPrintDoc.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdPrintDoc.Image = CType(resources.GetObject("cmdPrintDoc.Image"), System.Drawing.Image)
        Me.cmdPrintDoc.Key = "cmdPrintDoc"
        Me.cmdPrintDoc.Name = "cmdPrintDoc"
        Me.cmdPrintDoc.Text = "Print Doc"
        '
        'cmdPrintDoc2
        '
        Me.cmdPrintDoc2.Key = "cmdPrintDoc"
        Me.cmdPrintDoc2.Name = "cmdPrintDoc2"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'ImportDocument1
        '
        Me.ImportDocument1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.ImportDocument1.Image = CType(resources.GetObject("ImportDocument1.Image"), System.Drawing.Image)
        Me.ImportDocument1.Key = "ImportDocument"
        Me.ImportDocument1.Name = "ImportDocument1"
        '
        'cmdEmailDoc1
        '
        Me.cmdEmailDoc1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdEmailDoc1.Image = CType(resources.GetObject("cmdEmailDoc1.Image"), System.Drawing.Image)
        Me.cmdEmailDoc1.Key = "cmdEmailDoc"
        Me.cmdEmailDoc1.Name = "cmdEmailDoc1"
        Me.cmdEmailDoc1.Text = "Email Doc"
        '
        'cmdOpenDoc2
        '
        Me.cmdOpenDoc2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdOpenDoc2.Image = CType(resources.GetObject("cmdOpenDoc2.Image"), System.Drawing.Image)
        Me.cmdOpenDoc2.Key = "cmdOpenDoc"
        Me.cmdOpenDoc2.Name = "cmdOpenDoc2"
        Me.cmdOpenDoc2.Text = "View Doc"
        '
        'cmdPrintDoc3
        '
        Me.cmdPrintDoc3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdPrintDoc3.Key = "cmdPrintDoc"
        Me.cmdPrintDoc3.Name = "cmdPrintDoc3"
        Me.cmdPrintDoc3.Text = "Print Doc"
        '
        'cmdMassDocuments
        '
        Me.cmdMassDocuments.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdMassDocuments.Key = "cmdMassDocuments"
        Me.cmdMassDocuments.Name = "cmdMassDocuments"
        Me.cmdMassDocuments.Text = "Mass Doc"
        '
        'cmdCurrentView2
        '
        Me.cmdCurrentView2.Key = "cmdCurrentView"
        Me.cmdCurrentView2.Name = "cmdCurrentView2"
        '
        'cmdShowFields2
        '
        Me.cmdShowFields2.Key = "cmdShowFields"
        Me.cmdShowFields2.Name = "cmdShowFields2"
        '
        'cmdSort2
        '
        Me.cmdSort2.Key = "cmdSort"
        Me.cmdSort2.Name = "cmdSort2"
        '
        'cmdGroupBy2
        '
        Me.cmdGroupBy2.Key = "cmdGroupBy"
        Me.cmdGroupBy2.Name = "cmdGroupBy2"
        '
        'cmdFormatView2
        '
        Me.cmdFormatView2.Key = "cmdFormatView"
        Me.cmdFormatView2.Name = "cmdFormatView2"
        '
        'cmdAutomaticFormatting2
        '
        Me.cmdAutomaticFormatting2.Key = "cmdAutomaticFormatting"
        Me.cmdAutomaticFormatting2.Name = "cmdAutomaticFormatting2"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'cmdViewSummary2
        '
        Me.cmdViewSummary2.Key = "cmdViewSummary"
        Me.cmdViewSummary2.Name = "cmdViewSummary2"
        '
        'cmdAlignLeft2
        '
        Me.cmdAlignLeft2.Key = "cmdAlignLeft"
        Me.cmdAlignLeft2.Name = "cmdAlignLeft2"
        '
        'cmdAlignRight2
        '
        Me.cmdAlignRight2.Key = "cmdAlignRight"
        Me.cmdAlignRight2.Name = "cmdAlignRight2"
        '
        'cmdAlignCenter2
        '
        Me.cmdAlignCenter2.Key = "cmdAlignCenter"
        Me.cmdAlignCenter2.Name = "cmdAlignCenter2"
        '
        'cmdMassDocuments1
        '
        Me.cmdMassDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.cmdMassDocuments1.Image = CType(resources.GetObject("cmdMassDocuments1.Image"), System.Drawing.Image)
        Me.cmdMassDocuments1.Key = "cmdMassDocuments"
        Me.cmdMassDocuments1.Name = "cmdMassDocuments1"
        Me.cmdMassDocuments1.Text = "Mass Doc"
        '
        'DocumentsGridEXView
        '
        Me.Name = "DocumentsGridEXView"
        Me.Size = New System.Drawing.Size(640, 288)
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents images As System.Windows.Forms.ImageList
    Friend WithEvents tempDataSet As TalneVioDataSet
    Friend WithEvents ImportDocument As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImportDocument2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImportDocument3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EmailDocument1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents EmailDocument2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents OpenDoc1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailDoc As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOpenDoc As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOpenDoc1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintDoc As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintDoc1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintDoc2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdDeleteDoc1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImportDocument1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdEmailDoc1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdOpenDoc2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrintDoc3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMassDocuments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCurrentView2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdShowFields2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSort2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdGroupBy2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormatView2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAutomaticFormatting2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdViewSummary2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignLeft2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignRight2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignCenter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdMassDocuments1 As Janus.Windows.UI.CommandBars.UICommand

End Class
