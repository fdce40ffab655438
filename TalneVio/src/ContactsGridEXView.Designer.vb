Partial Class ContactsGridEXView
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


    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim Contacts_Layout_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim ByGroup As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXLayoutData_Contacts_AddressCards As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ContactsGridEXView))
        Me.tempDataSet = New TalneVioDataSet
        Me.images = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdGroupByBox
        '
        Me.cmdGroupByBox.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'TopRebar1
        '
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(528, 50)
        '
        'commandManager
        '
        Me.commandManager.EditContextMenu.SetUseJanusEditMenu(Me.GridEX, True)
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX.CardCaptionPrefix = "Contacts:"
        Me.GridEX.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.DataMember = "usp_GetABookAllInfo_ByEntryType"
        Me.GridEX.DataSource = Me.tempDataSet
        Me.GridEX.DelayEditionOnClick = True
        Me.GridEX.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX.ExternalImageList = Me.images
        Me.GridEX.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.GridEX.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX.FrozenColumns = -1
        Me.GridEX.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2003
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        ByGroup.Description = "List View"
        ByGroup.Key = "ByGroup"
        ByGroup.LayoutString = "<GridEXLayoutData Incremental=""true""></GridEXLayoutData>"
        GridEXLayoutData_Contacts_AddressCards.Description = "Address Cards"
        GridEXLayoutData_Contacts_AddressCards.Key = "AddressCards"
        GridEXLayoutData_Contacts_AddressCards.LayoutString = "<GridEXLayoutData Incremental=""true""><RootTable><Caption>Contacts</Caption><Columns Collection=""true"">" & _
            "<Column0 ID=""Icon""><Visible>False</Visible></Column0><Column1 ID=""ABookSalutation""><Visible>False</Visible></Column1>" & _
            "<Column2 ID=""ABookFirstName""><Visible>False</Visible></Column2><Column3 ID=""ABookLastName""><Visible>False</Visible></Column3>" & _
            "<Column4 ID=""ABookSuffix""><Visible>False</Visible></Column4>" & _
            "<Column5 ID=""ABookFileAs""><CardCaption>True</CardCaption><Visible>False</Visible><Width>150</Width></Column5>" & _
            "<Column6 ID=""ABookCorpTitle"" /><Column7 ID=""ABookCompanyName"" /><Column8 ID=""ABookEntryTypeDescription"" />" & _
            "<Column9 ID=""ABookLocationTypeDescription"" /><Column10 ID=""ABookLocationAddress1"" /><Column11 ID=""ABookLocationAddress2"" />" & _
            "<Column12 ID=""ABookLocationCity"" /><Column13 ID=""ABookLocationState"" /><Column14 ID=""ZipCode"" /><Column15 ID=""PhoneAssistant"" />" & _
            "<Column16 ID=""PhoneBusiness1""><Position>16</Position></Column16><Column17 ID=""PhoneBusiness2""><Position>17</Position></Column17>" & _
            "<Column18 ID=""PhoneBusinessFax""><Position>18</Position></Column18><Column19 ID=""PhoneCallback""><Position>19</Position></Column19>" & _
            "<Column20 ID=""PhoneCar""><Position>20</Position></Column20><Column21 ID=""PhoneCompany""><Position>21</Position></Column21>" & _
            "<Column22 ID=""PhoneHome""><Position>22</Position></Column22><Column23 ID=""PhoneHome2""><Position>23</Position></Column23>" & _
            "<Column24 ID=""PhoneHomeFax""><Position>24</Position></Column24><Column25 ID=""PhoneISDN""><Position>25</Position></Column25>" & _
            "<Column26 ID=""PhoneMobile""><Position>26</Position></Column26><Column27 ID=""PhoneOther""><Position>27</Position></Column27>" & _
            "<Column28 ID=""PhoneOtherFax""><Position>28</Position></Column28><Column29 ID=""PhonePager""><Position>29</Position></Column29>" & _
            "<Column30 ID=""PhonePrimary""><Position>30</Position></Column30><Column31 ID=""PhoneRadio""><Position>31</Position></Column31>" & _
            "<Column32 ID=""PhoneTelex""><Position>32</Position></Column32><Column33 ID=""PhoneTTYTDD""><Position>33</Position></Column33>" & _
            "<Column34 ID=""Email1"" /><Column35 ID=""Email2"" /><Column36 ID=""Email3"" /><Column37 ID=""ABookUniqueCode"" />" & _
            "<Column38 ID=""StatusDescription"" /><Column39 ID=""ABookEntityTypeUC_FK"" /></Columns><Key>Contacts</Key></RootTable>" & _
            "<GroupRowVisualStyle UseDefault=""true"" /><View>CardView</View></GridEXLayoutData>"
        Contacts_Layout_0.ChildLayouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {ByGroup, GridEXLayoutData_Contacts_AddressCards})
        Contacts_Layout_0.DataMember = "usp_GetABookAllInfo_ByEntryType"
        Contacts_Layout_0.DataSource = Me.tempDataSet
        Contacts_Layout_0.IsCurrentLayout = True
        Contacts_Layout_0.Key = "Contacts"
        Contacts_Layout_0.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column0.Image", CType(resources.GetObject("resource"), System.Drawing.Bitmap))})
        Contacts_Layout_0.LayoutString = "<GridEXLayoutData><RootTable><Caption>usp_GetABookAllInfo_ByEntryType</Caption>" & _
            "<Columns Collection=""true""><Column0 ID=""Icon""><AllowGroup>False</AllowGroup><AllowRemove>False</AllowRemove>" & _
            "<AllowSize>False</AllowSize><AllowSort>False</AllowSort><Bound>False</Bound><CardIcon>True</CardIcon>" & _
            "<ColumnType>Image</ColumnType><DefaultGroupPrefix>:</DefaultGroupPrefix><EditType>NoEdit</EditType>" & _
            "<ImageIndex>0</ImageIndex><Image Reference=""GridEXLayoutData.RootTable.Columns.Column0.Image"" />" & _
            "<Key>Icon</Key><Position>0</Position><ShowInFieldChooser>False</ShowInFieldChooser><Width>24</Width><Tag>Icon</Tag></Column0>" & _
            "<Column1 ID=""ABookSalutation""><Caption>Salutation</Caption><DataMember>ABookSalutation</DataMember><Key>ABookSalutation</Key><Position>1</Position></Column1>" & _
            "<Column2 ID=""ABookFirstName""><Caption>First Name</Caption><DataMember>ABookFirstName</DataMember><Key>ABookFirstName</Key><Position>2</Position></Column2>" & _
            "<Column3 ID=""ABookLastName""><Caption>Last Name</Caption><DataMember>ABookLastName</DataMember><Key>ABookLastName</Key><Position>3</Position></Column3>" & _
            "<Column4 ID=""ABookSuffix""><Caption>Suffix</Caption><DataMember>ABookSuffix</DataMember><Key>ABookSuffix</Key><Position>4</Position></Column4>" & _
            "<Column5 ID=""ABookFileAs""><Caption>File As</Caption><DataMember>ABookFileAs</DataMember><Key>ABookFileAs</Key><Position>5</Position></Column5>" & _
            "<Column6 ID=""ABookCorpTitle""><Caption>Title</Caption><DataMember>ABookCorpTitle</DataMember><Key>ABookCorpTitle</Key><Position>6</Position></Column6>" & _
            "<Column7 ID=""ABookCompanyName""><Caption>Company</Caption><DataMember>ABookCompanyName</DataMember><Key>ABookCompanyName</Key><Position>7</Position></Column7>" & _
            "<Column8 ID=""ABookEntryTypeDescription""><Caption>Type</Caption><DataMember>ABookEntryTypeDescription</DataMember><EditType>NoEdit</EditType><Key>ABookEntryTypeDescription</Key><Position>8</Position></Column8>" & _
            "<Column9 ID=""ABookLocationTypeDescription""><Caption>Location Type</Caption><DataMember>ABookLocationTypeDescription</DataMember><Key>ABookLocationTypeDescription</Key><Position>9</Position></Column9>" & _
            "<Column10 ID=""ABookLocationAddress1""><Caption>Address 1</Caption><DataMember>ABookLocationAddress1</DataMember><Key>ABookLocationAddress1</Key><Position>10</Position></Column10>" & _
            "<Column11 ID=""ABookLocationAddress2""><Caption>Address 2</Caption><DataMember>ABookLocationAddress2</DataMember><Key>ABookLocationAddress2</Key><Position>11</Position></Column11>" & _
            "<Column12 ID=""ABookLocationCity""><Caption>City</Caption><DataMember>ABookLocationCity</DataMember><Key>ABookLocationCity</Key><Position>12</Position></Column12>" & _
            "<Column13 ID=""ABookLocationState""><Caption>State</Caption><DataMember>ABookLocationState</DataMember><Key>ABookLocationState</Key><Position>13</Position></Column13>" & _
            "<Column14 ID=""ZipCode""><Caption>Zip Code</Caption><DataMember>ABookLocationZipCode</DataMember><Key>ZipCode</Key><Position>14</Position></Column14>" & _
            "<Column15 ID=""PhoneAssistant""><Caption>Phone Assistant</Caption><DataMember>PhoneAssistant</DataMember><Key>PhoneAssistant</Key><Position>15</Position></Column15>" & _
            "<Column16 ID=""PhoneCallback""><Caption>Callback Phone</Caption><DataMember>PhoneCallback</DataMember><Key>PhoneCallback</Key><Position>16</Position></Column16>" & _
            "<Column17 ID=""PhoneCar""><Caption>Car Phone</Caption><DataMember>PhoneCar</DataMember><Key>PhoneCar</Key><Position>17</Position></Column17>" & _
            "<Column18 ID=""PhoneCompany""><Caption>Company Phone</Caption><DataMember>PhoneCompany</DataMember><Key>PhoneCompany</Key><Position>18</Position></Column18>" & _
            "<Column19 ID=""PhonePrimary""><Caption>Direct Phone</Caption><DataMember>PhonePrimary</DataMember><Key>PhonePrimary</Key><Position>19</Position></Column19>" & _
            "<Column20 ID=""PhoneBusinessFax""><Caption>Fax</Caption><DataMember>PhoneBusinessFax</DataMember><Key>PhoneBusinessFax</Key><Position>20</Position></Column20>" & _
            "<Column21 ID=""PhoneHome""><Caption>Home Phone</Caption><DataMember>PhoneHome</DataMember><Key>PhoneHome</Key><Position>21</Position></Column21>" & _
            "<Column22 ID=""PhoneHome2""><Caption>Home Phone 2</Caption><DataMember>PhoneHome2</DataMember><Key>PhoneHome2</Key><Position>22</Position></Column22>" & _
            "<Column23 ID=""PhoneHomeFax""><Caption>Home Fax</Caption><DataMember>PhoneHomeFax</DataMember><Key>PhoneHomeFax</Key><Position>23</Position></Column23>" & _
            "<Column24 ID=""PhoneISDN""><Caption>ISDN</Caption><DataMember>PhoneISDN</DataMember><Key>PhoneISDN</Key><Position>24</Position></Column24>" & _
            "<Column25 ID=""PhoneMobile""><Caption>Mobile Phone</Caption><DataMember>PhoneMobile</DataMember><Key>PhoneMobile</Key><Position>25</Position></Column25>" & _
            "<Column26 ID=""PhoneOther""><Caption>Other Phone</Caption><DataMember>PhoneOther</DataMember><Key>PhoneOther</Key><Position>26</Position></Column26>" & _
            "<Column27 ID=""PhoneOtherFax""><Caption>Other Fax</Caption><DataMember>PhoneOtherFax</DataMember><Key>PhoneOtherFax</Key><Position>27</Position></Column27>" & _
            "<Column28 ID=""PhonePager""><Caption>Pager</Caption><DataMember>PhonePager</DataMember><Key>PhonePager</Key><Position>28</Position></Column28>" & _
            "<Column29 ID=""PhoneRadio""><Caption>Radio</Caption><DataMember>PhoneRadio</DataMember><Key>PhoneRadio</Key><Position>29</Position></Column29>" & _
            "<Column30 ID=""PhoneTelex""><Caption>Telex</Caption><DataMember>PhoneTelex</DataMember><Key>PhoneTelex</Key><Position>30</Position></Column30>" & _
            "<Column31 ID=""PhoneTTYTDD""><Caption>TTY TDD</Caption><DataMember>PhoneTTYTDD</DataMember><Key>PhoneTTYTDD</Key><Position>31</Position></Column31>" & _
            "<Column32 ID=""PhoneBusiness1""><Caption>Work Phone</Caption><DataMember>PhoneBusiness1</DataMember><Key>PhoneBusiness1</Key><Position>32</Position></Column32>" & _
            "<Column33 ID=""PhoneBusiness2""><Caption>Work Phone 2</Caption><DataMember>PhoneBusiness2</DataMember><Key>PhoneBusiness2</Key><Position>33</Position></Column33>" & _
            "<Column34 ID=""Email1""><Caption>Email 1</Caption><DataMember>Email1</DataMember><Key>Email1</Key><Position>34</Position></Column34>" & _
            "<Column35 ID=""Email2""><Caption>Email 2</Caption><DataMember>Email2</DataMember><Key>Email2</Key><Position>35</Position></Column35>" & _
            "<Column36 ID=""Email3""><Caption>Email 3</Caption><DataMember>Email3</DataMember><Key>Email3</Key><Position>36</Position></Column36>" & _
            "<Column37 ID=""ABookUniqueCode""><AllowGroup>False</AllowGroup><TypeNameEmptyStringValue>NULL</TypeNameEmptyStringValue><EmptyStringValue /><DataMember>ABookUniqueCode</DataMember><Key>ABookUniqueCode</Key><Position>37</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column37>" & _
            "<Column38 ID=""StatusDescription""><Caption>Status</Caption><DataMember>StatusDescription</DataMember><Key>StatusDescription</Key><Position>38</Position></Column38>" & _
            "<Column39 ID=""ABookEntityTypeUC_FK""><Caption>ABookEntityTypeUC_FK</Caption><DataMember>ABookEntityTypeUC_FK</DataMember><Key>ABookEntityTypeUC_FK</Key><Position>39</Position><ShowInFieldChooser>False</ShowInFieldChooser><Visible>False</Visible></Column39>" & _
            "</Columns><GroupCondition ID="""" /><Key>usp_GetABookAllInfo_ByEntryType</Key></RootTable>" & _
            "<RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsFormatStyle</PredefinedStyle></RowWithErrorsFormatStyle>" & _
            "<LinkFormatStyle><PredefinedStyle>LinkFormatStyle</PredefinedStyle></LinkFormatStyle>" & _
            "<CardCaptionFormatStyle><PredefinedStyle>CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle>" & _
            "<GroupByBoxFormatStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></GroupByBoxFormatStyle>" & _
            "<GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</PredefinedStyle></GroupByBoxInfoFormatStyle>" & _
            "<GroupRowFormatStyle><PredefinedStyle>GroupRowFormatStyle</PredefinedStyle></GroupRowFormatStyle>" & _
            "<HeaderFormatStyle><PredefinedStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle>" & _
            "<PreviewRowFormatStyle><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyle>" & _
            "<RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyle>" & _
            "<SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</PredefinedStyle></SelectedFormatStyle>" & _
            "<SelectedInactiveFormatStyle><PredefinedStyle>SelectedInactiveFormatStyle</PredefinedStyle></SelectedInactiveFormatStyle>" & _
            "<GroupRowVisualStyle>Outlook2003</GroupRowVisualStyle><WatermarkImage /><BorderStyle>None</BorderStyle><Font>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualStyle>" & _
            "<AllowDelete>True</AllowDelete><AllowEdit>False</AllowEdit><CardCaptionPrefix>Contacts:</CardCaptionPrefix><FocusStyle>Solid</FocusStyle><FrozenColumns>-1</FrozenColumns>" & _
            "<GridLines>Horizontal</GridLines><HideSelection>HighlightInactive</HideSelection><SelectionMode>MultipleSelection</SelectionMode><DelayEditionOnClick>True</DelayEditionOnClick></GridEXLayoutData>"
        Contacts_Layout_0.Tag = "NOSHOW"
        Me.GridEX.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {Contacts_Layout_0})
        Me.GridEX.Name = "GridEX"
        Me.GridEX.Size = New System.Drawing.Size(528, 238)
        '
        'tbStandard
        '
        Me.tbStandard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStandard.Name = "tbStandard"
        '
        'tbMainMenu
        '
        Me.tbMainMenu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbMainMenu.Name = "tbMainMenu"
        Me.tbMainMenu.Size = New System.Drawing.Size(528, 24)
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
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(96, 240)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 1
        ' 
        'ContactsGridEXView
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ContactsGridEXView"
        Me.Size = New System.Drawing.Size(528, 288)
        Me.Controls.SetChildIndex(Me.TopRebar1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.GridEX, 0)
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.commandManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMainMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tempDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents images As System.Windows.Forms.ImageList
    Friend WithEvents tempDataSet As TalneVioDataSet
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
