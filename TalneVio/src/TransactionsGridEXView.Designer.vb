Partial Class TransactionsGridEXView
    Inherits TalneVio.GridEXView

    Friend WithEvents tempDataSet As TalneVioDataSet

    Friend WithEvents images As System.Windows.Forms.ImageList

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Transactions_Layout_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim TransactionsByStatus_Group_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim DateEnteredByMonth_Group_Layout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TransactionsGridEXView))
        Me.tempDataSet = New TalneVioDataSet
        Me.images = New System.Windows.Forms.ImageList(Me.components)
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
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.GridEX.BorderStyle = Janus.Windows.GridEX.BorderStyle.Sunken
        Me.GridEX.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.DataMember = "usp_GetDealsByType"
        Me.GridEX.DataSource = Me.tempDataSet
        Me.GridEX.DelayEditionOnClick = True
        Me.GridEX.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.ExternalImageList = Me.images
        Me.GridEX.Font = New System.Drawing.Font("Verdana", 8.25!)
        TransactionsByStatus_Group_Layout.Description = "All Transactions"
        TransactionsByStatus_Group_Layout.Key = "ByGroup"
        TransactionsByStatus_Group_Layout.LayoutString = "<GridEXLayoutData Incremental=""true""></GridEXLayoutData>"
        DateEnteredByMonth_Group_Layout.Description = "My Transactions"
        DateEnteredByMonth_Group_Layout.Key = "AddressCards"
        DateEnteredByMonth_Group_Layout.LayoutString = "<GridEXLayoutData Incremental=""true""><RootTable><Caption>Transactions</Caption><C" & _
            "olumns Collection=""true""><Column0 ID=""Icon""><CardIcon>True</CardIcon><Visible>" & _
            "False</Visible></Column0><Column1 ID=""DealUC"" /><Column2 ID=""FileNumber"" /><Col" & _
            "umn3 ID=""DealName"" /><Column4 ID=""PropertyName"" /><Column5 ID=""Status""><Posit" & _
            "ion>5</Position></Column5><Column6 ID=""MainContact"" /></Columns><Key>Contacts</" & _
            "Key><SortKeys UseDefault=""true"" /></RootTable><Font>Tahoma, 8.25pt</Font><CardCa" & _
            "ptionPrefix>Transaction:</CardCaptionPrefix><View>CardView</View></GridEXLayoutDa" & _
            "ta>"
        Transactions_Layout_0.ChildLayouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {TransactionsByStatus_Group_Layout, DateEnteredByMonth_Group_Layout})
        Transactions_Layout_0.DataMember = "usp_GetDealsByType"
        Transactions_Layout_0.DataSource = Me.tempDataSet
        Transactions_Layout_0.IsCurrentLayout = True
        Transactions_Layout_0.Key = "Transactions"
        Transactions_Layout_0.LayoutString = "<GridEXLayoutData><RootTable><Caption>usp_GetDealsByType</Caption><Columns Collection=""true"">" & _
            "<Column0 ID=""Icon""><AllowGroup>False</AllowGroup><AllowRemove>False</AllowRemove><AllowSize>False</AllowSize><AllowSort>False</AllowSort><Bound>False</Bound><ColumnType>Image</ColumnType><DefaultGroupPrefix /><EditType>NoEdit</EditType><ImageIndex>0</ImageIndex><Key>Icon</Key><Position>0</Position><ShowInFieldChooser>False</ShowInFieldChooser><Width>25</Width></Column0>" & _
            "<Column1 ID=""DealUC""><TypeNameEmptyStringValue>NULL</TypeNameEmptyStringValue><EmptyStringValue /><DataMember>DealUC</DataMember><Key>DealUC</Key><Position>1</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column1>" & _
            "<Column2 ID=""FileNumber""><Caption>File Number</Caption><DataMember>FileNumber</DataMember><Key>FileNumber</Key><Position>2</Position><CompareTarget>Text</CompareTarget></Column2>" & _
            "<Column3 ID=""DealName""><Caption>Transaction Name</Caption><DataMember>DealName</DataMember><Key>DealName</Key><Position>3</Position></Column3>" & _
            "<Column4 ID=""PropertyName""><Caption>Property Name</Caption><DataMember>PropertyName</DataMember><Key>PropertyName</Key><Position>4</Position></Column4>" & _
            "<Column5 ID=""DealType""><Caption>Deal Type</Caption><DataMember>DealType</DataMember><Key>DealType</Key><Position>5</Position></Column5>" & _
            "<Column6 ID=""Date Entered""><Caption>Date Entered</Caption><DataMember>Date Entered</DataMember><FormatString>d</FormatString><Key>Date Entered</Key><Position>6</Position></Column6>" & _
            "<Column7 ID=""MainContact""><Caption>Main Contact</Caption><DataMember>MainContact</DataMember><Key>MainContact</Key><Position>7</Position></Column7>" & _
            "<Column8 ID=""Status""><Caption>Status</Caption><DataMember>Status</DataMember><EditType>NoEdit</EditType><Key>Status</Key><Position>8</Position></Column8>" & _
            "<Column9 ID=""PropertyUC""><DataMember>PropertyUC</DataMember><Key>PropertyUC</Key><Position>9</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column9>" & _
            "<Column10 ID=""PropertyFileAsName""><Caption>Property Name</Caption><DataMember>PropertyFileAsName</DataMember><Key>PropertyFileAsName</Key><Position>10</Position><Visible>False</Visible></Column10>" & _
            "<Column11 ID=""Address""><Caption>Address</Caption><DataMember>Address</DataMember><Key>Address</Key><Position>11</Position></Column11>" & _
            "<Column12 ID=""PropertyCity""><Caption>City</Caption><DataMember>PropertyCity</DataMember><Key>PropertyCity</Key><Position>12</Position></Column12>" & _
            "<Column13 ID=""PropertyState""><Caption>State</Caption><DataMember>PropertyState</DataMember><Key>PropertyState</Key><Position>13</Position></Column13>" & _
            "<Column14 ID=""PropertyZip""><Caption>Zip Code</Caption><DataMember>PropertyZip</DataMember><Key>PropertyZip</Key><Position>14</Position></Column14>" & _
            "<Column15 ID=""PropertyLocation""><Caption>Location</Caption><DataMember>PropertyLocation</DataMember><Key>PropertyLocation</Key><Position>15</Position></Column15>" & _
            "<Column16 ID=""Neighborhood""><Caption>Neighborhood</Caption><DataMember>Neighborhood</DataMember><Key>Neighborhood</Key><Position>16</Position></Column16>" & _
            "<Column17 ID=""PropertyClassificationType""><Caption>Property Classification</Caption><DataMember>PropertyClassificationType</DataMember><Key>PropertyClassificationType</Key><Position>17</Position></Column17>" & _
            "<Column18 ID=""Listing Price""><Caption>Listing Price</Caption><DataMember>Listing Price</DataMember><EditType>NoEdit</EditType><FormatString>$#,##0.00;($#,##0.00)</FormatString><Key>Listing Price</Key><Position>18</Position></Column18>" & _
            "<Column19 ID=""DealFinancingLoanAmount""><Caption>Loan Amount</Caption><DataMember>DealFinancingLoanAmount</DataMember><EditType>NoEdit</EditType><FormatString>$#,##0.00;($#,##0.00)</FormatString><Key>DealFinancingLoanAmount</Key><Position>19</Position></Column19></Columns>" & _
            "<GroupCondition ID="""" /><Key>usp_GetDealsByType</Key><SortKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>17</ColIndex><SortOrder>Descending</SortOrder></SortKey0></SortKeys></RootTable>" & _
            "<RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsFormatStyle</PredefinedStyle></RowWithErrorsFormatStyle><LinkFormatStyle><PredefinedStyle>LinkFormatStyle</PredefinedStyle></LinkFormatStyle>" & _
            "<CardCaptionFormatStyle><PredefinedStyle>CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle><GroupByBoxFormatStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></GroupByBoxFormatStyle>" & _
            "<GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</PredefinedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><PredefinedStyle>GroupRowFormatStyle</PredefinedStyle></GroupRowFormatStyle>" & _
            "<HeaderFormatStyle><PredefinedStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><PreviewRowFormatStyle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyle>" & _
            "<RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyle><SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</PredefinedStyle></SelectedFormatStyle>" & _
            "<SelectedInactiveFormatStyle><PredefinedStyle>SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle><WatermarkImage /><Font>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualStyle>" & _
            "<AllowDelete>True</AllowDelete><AllowEdit>False</AllowEdit><SelectionMode>MultipleSelection</SelectionMode><DelayEditionOnClick>True</DelayEditionOnClick></GridEXLayoutData>"
        Transactions_Layout_0.Tag = "NOSHOW"
        Me.GridEX.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {Transactions_Layout_0})
        Me.GridEX.Name = "GridEX"
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.GridEX, True)
        '
        'cmdFieldChooser
        '
        Me.cmdFieldChooser.Checked = Janus.Windows.UI.InheritableBoolean.True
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
        'TransactionsGridEXView
        '
        Me.Name = "TransactionsGridEXView"
        Me.Size = New System.Drawing.Size(568, 288)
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
