<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DuplicateContact
    Inherits SRCustomControls.SRForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents SrLabel1 As SRCustomControls.SRLabel
    Friend WithEvents cmdProcess As SRCustomControls.SRButton
    Friend WithEvents gxDupContacts As Janus.Windows.GridEX.GridEX
    Friend WithEvents ContactControl1 As ContactDataControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.SrLabel1 = New SRCustomControls.SRLabel()
        Me.cmdProcess = New SRCustomControls.SRButton()
        Me.gxDupContacts = New Janus.Windows.GridEX.GridEX()
        Me.ContactControl1 = New TalneVio.ContactDataControl()
        CType(Me.gxDupContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SrLabel1
        '
        Me.SrLabel1.BackColor = System.Drawing.Color.Transparent
        Me.SrLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SrLabel1.ForeColor = System.Drawing.Color.Black
        Me.SrLabel1.Location = New System.Drawing.Point(24, 392)
        Me.SrLabel1.Name = "SrLabel1"
        Me.SrLabel1.Size = New System.Drawing.Size(296, 23)
        Me.SrLabel1.TabIndex = 2
        Me.SrLabel1.Text = "Click on cell to copy data and paste above"
        '
        'cmdProcess
        '
        Me.cmdProcess.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcess.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdProcess.Location = New System.Drawing.Point(504, 392)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(106, 25)
        Me.cmdProcess.TabIndex = 86
        Me.cmdProcess.Text = "Process"
        '
        'gxDupContacts
        '
        Me.gxDupContacts.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.gxDupContacts.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.gxDupContacts.CardCaptionPrefix = "Contacts:"
        Me.gxDupContacts.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gxDupContacts.DelayEditionOnClick = True
        Me.gxDupContacts.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.gxDupContacts.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.gxDupContacts.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.gxDupContacts.FrozenColumns = -1
        Me.gxDupContacts.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.gxDupContacts.GroupByBoxVisible = False
        Me.gxDupContacts.GroupRowVisualStyle = Janus.Windows.GridEX.GroupRowVisualStyle.Outlook2003
        Me.gxDupContacts.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        GridEXLayout1.IsCurrentLayout = True
        GridEXLayout1.Key = "Contacts"
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><AllowGroup>False</AllowGroup><Columns Collection=""" & _
            "true""><Column0 ID=""Icon""><AllowGroup>False</AllowGroup><AllowRemove>False</Allo" & _
            "wRemove><AllowSize>False</AllowSize><AllowSort>False</AllowSort><Bound>False</Bo" & _
            "und><CardIcon>True</CardIcon><ColumnType>Image</ColumnType><EditType>NoEdit</Edi" & _
            "tType><ImageIndex>0</ImageIndex><Key>Icon</Key><Position>0</Position><ShowInFiel" & _
            "dChooser>False</ShowInFieldChooser><Width>24</Width><Tag>Icon</Tag></Column0><Co" & _
            "lumn1 ID=""ABookSalutation""><Caption>Title</Caption><DataMember>ABookSalutation<" & _
            "/DataMember><Key>ABookSalutation</Key><Position>1</Position></Column1><Column2 I" & _
            "D=""ABookFirstName""><Caption>First Name</Caption><DataMember>ABookFirstName</Dat" & _
            "aMember><Key>ABookFirstName</Key><Position>2</Position></Column2><Column3 ID=""AB" & _
            "ookLastName""><Caption>Last Name</Caption><DataMember>ABookLastName</DataMember><" & _
            "Key>ABookLastName</Key><Position>3</Position></Column3><Column4 ID=""ABookSuffix""" & _
            "><Caption>Suffix</Caption><DataMember>ABookSuffix</DataMember><Key>ABookSuffix</K" & _
            "ey><Position>4</Position></Column4><Column5 ID=""ABookFileAs""><Caption>File As</C" & _
            "aption><DataMember>ABookFileAs</DataMember><Key>ABookFileAs</Key><Position>5</Pos" & _
            "ition></Column5><Column6 ID=""ABookCompanyName""><Caption>Company</Caption><DataMe" & _
            "mber>ABookCompanyName</DataMember><Key>ABookCompanyName</Key><Position>6</Positio" & _
            "n></Column6><Column7 ID=""ABookEntryTypeDescription""><Caption>Type</Caption><Data" & _
            "Member>ABookEntryTypeDescription</DataMember><Key>ABookEntryTypeDescription</Key>" & _
            "<Position>7</Position></Column7><Column8 ID=""ABookLocationTypeDescription""><Capt" & _
            "ion>Location Type</Caption><DataMember>ABookLocationTypeDescription</DataMember><" & _
            "Key>ABookLocationTypeDescription</Key><Position>8</Position></Column8><Column9 ID" & _
            "=""ABookLocationAddress1""><Caption>Address 1</Caption><DataMember>ABookLocationAd" & _
            "dress1</DataMember><Key>ABookLocationAddress1</Key><Position>9</Position></Column" & _
            "9><Column10 ID=""ABookLocationAddress2""><Caption>Address 2</Caption><DataMember>A" & _
            "BookLocationAddress2</DataMember><Key>ABookLocationAddress2</Key><Position>10</Pos" & _
            "ition></Column10><Column11 ID=""ABookLocationCity""><Caption>City</Caption><DataMe" & _
            "mber>ABookLocationCity</DataMember><Key>ABookLocationCity</Key><Position>11</Posi" & _
            "tion></Column11><Column12 ID=""ABookLocationState""><Caption>State</Caption><DataMe" & _
            "mber>ABookLocationState</DataMember><Key>ABookLocationState</Key><Position>12</Pos" & _
            "ition></Column12><Column13 ID=""ZipCode""><Caption>Zip Code</Caption><DataMember>A" & _
            "BookLocationZipCode</DataMember><Key>ZipCode</Key><Position>13</Position></Column" & _
            "13><Column14 ID=""PhoneAssistant""><Caption>Phone Assistant</Caption><DataMember>P" & _
            "honeAssistant</DataMember><Key>PhoneAssistant</Key><Position>14</Position></Colum" & _
            "n14><Column15 ID=""PhoneCallback""><Caption>Callback Phone</Caption><DataMember>Ph" & _
            "oneCallback</DataMember><Key>PhoneCallback</Key><Position>15</Position></Column15" & _
            "><Column16 ID=""PhoneCar""><Caption>Car Phone</Caption><DataMember>PhoneCar</DataM" & _
            "ember><Key>PhoneCar</Key><Position>16</Position></Column16><Column17 ID=""PhoneCo" & _
            "mpany""><Caption>Company Phone</Caption><DataMember>PhoneCompany</DataMember><Key>" & _
            "PhoneCompany</Key><Position>17</Position></Column17><Column18 ID=""PhonePrimary""><" & _
            "Caption>Direct Phone</Caption><DataMember>PhonePrimary</DataMember><Key>PhonePrim" & _
            "ary</Key><Position>18</Position></Column18><Column19 ID=""PhoneBusinessFax""><Capt" & _
            "ion>Fax</Caption><DataMember>PhoneBusinessFax</DataMember><Key>PhoneBusinessFax</" & _
            "Key><Position>19</Position></Column19><Column20 ID=""PhoneHome""><Caption>Home Phon" & _
            "e</Caption><DataMember>PhoneHome</DataMember><Key>PhoneHome</Key><Position>20</Po" & _
            "sition></Column20><Column21 ID=""PhoneHome2""><Caption>Home Phone 2</Caption><Data" & _
            "Member>PhoneHome2</DataMember><Key>PhoneHome2</Key><Position>21</Position></Colum" & _
            "n21><Column22 ID=""PhoneHomeFax""><Caption>Home Fax</Caption><DataMember>PhoneHome" & _
            "Fax</DataMember><Key>PhoneHomeFax</Key><Position>22</Position></Column22><Column2" & _
            "3 ID=""PhoneISDN""><Caption>ISDN</Caption><DataMember>PhoneISDN</DataMember><Key>Ph" & _
            "oneISDN</Key><Position>23</Position></Column23><Column24 ID=""PhoneMobile""><Captio" & _
            "n>Mobile Phone</Caption><DataMember>PhoneMobile</DataMember><Key>PhoneMobile</Key>" & _
            "<Position>24</Position></Column24><Column25 ID=""PhoneOther""><Caption>Other Phone<" & _
            "/Caption><DataMember>PhoneOther</DataMember><Key>PhoneOther</Key><Position>25</Pos" & _
            "ition></Column25><Column26 ID=""PhoneOtherFax""><Caption>Other Fax</Caption><DataMe" & _
            "mber>PhoneOtherFax</DataMember><Key>PhoneOtherFax</Key><Position>26</Position></Co" & _
            "lumn26><Column27 ID=""PhonePager""><Caption>Pager</Caption><DataMember>PhonePager</" & _
            "DataMember><Key>PhonePager</Key><Position>27</Position></Column27><Column28 ID=""P" & _
            "honeRadio""><Caption>Radio</Caption><DataMember>PhoneRadio</DataMember><Key>PhoneRa" & _
            "dio</Key><Position>28</Position></Column28><Column29 ID=""PhoneTelex""><Caption>Tel" & _
            "ex</Caption><DataMember>PhoneTelex</DataMember><Key>PhoneTelex</Key><Position>29</" & _
            "Position></Column29><Column30 ID=""PhoneTTYTDD""><Caption>TTY TDD</Caption><DataMem" & _
            "ber>PhoneTTYTDD</DataMember><Key>PhoneTTYTDD</Key><Position>30</Position></Column3" & _
            "0><Column31 ID=""PhoneBusiness1""><Caption>Work Phone</Caption><DataMember>PhoneBus" & _
            "iness1</DataMember><DefaultGroupPrefix>Work Phone:</DefaultGroupPrefix><Key>PhoneB" & _
            "usiness1</Key><Position>31</Position></Column31><Column32 ID=""PhoneBusiness2""><C" & _
            "aption>Work Phone 2</Caption><DataMember>PhoneBusiness2</DataMember><Key>PhoneBusi" & _
            "ness2</Key><Position>32</Position></Column32><Column33 ID=""ABookUniqueCode""><Allo" & _
            "wGroup>False</AllowGroup><DataMember>ABookUniqueCode</DataMember><Key>ABookUnique" & _
            "Code</Key><Position>33</Position><ShowInFieldChooser>False</ShowInFieldChooser><V" & _
            "isible>False</Visible></Column33><Column34 ID=""ABookDetailUniqueCode""><AllowGrou" & _
            "p>False</AllowGroup><DataMember>ABookDetailUniqueCode</DataMember><Key>ABookDetai" & _
            "lUniqueCode</Key><Position>34</Position><ShowInFieldChooser>False</ShowInFieldCho" & _
            "oser><Visible>False</Visible></Column34><Column35 ID=""ABookLocationCode""><AllowG" & _
            "roup>False</AllowGroup><DataMember>ABookLocationCode</DataMember><Key>ABookLocati" & _
            "onCode</Key><Position>35</Position><ShowInFieldChooser>False</ShowInFieldChooser>" & _
            "<Visible>False</Visible></Column35><Column36 ID=""StatusDescription""><Caption>Sta" & _
            "tus</Caption><DataMember>StatusDescription</DataMember><Key>StatusDescription</Ke" & _
            "y><Position>36</Position></Column36><Column37 ID=""ABookEntityTypeUC_FK""><Caption" & _
            ">Entity Type</Caption><DataMember>ABookEntityTypeUC_FK</DataMember><Key>ABookEnti" & _
            "tyTypeUC_FK</Key><Position>37</Position><ShowInFieldChooser>False</ShowInFieldCho" & _
            "oser><Visible>False</Visible></Column37></Columns><GroupCondition ID="""" /></Root" & _
            "Table><RowWithErrorsFormatStyle><PredefinedStyle>RowWithErrorsFormatStyle</Predef" & _
            "inedStyle></RowWithErrorsFormatStyle><LinkFormatStyle><PredefinedStyle>LinkFormat" & _
            "Style</PredefinedStyle></LinkFormatStyle><CardCaptionFormatStyle><PredefinedStyle" & _
            ">CardCaptionFormatStyle</PredefinedStyle></CardCaptionFormatStyle><GroupByBoxForma" & _
            "tStyle><PredefinedStyle>GroupByBoxFormatStyle</PredefinedStyle></GroupByBoxFormatS" & _
            "tyle><GroupByBoxInfoFormatStyle><PredefinedStyle>GroupByBoxInfoFormatStyle</Predef" & _
            "inedStyle></GroupByBoxInfoFormatStyle><GroupRowFormatStyle><PredefinedStyle>GroupR" & _
            "owFormatStyle</PredefinedStyle></GroupRowFormatStyle><HeaderFormatStyle><Predefine" & _
            "dStyle>HeaderFormatStyle</PredefinedStyle></HeaderFormatStyle><PreviewRowFormatSty" & _
            "le><PredefinedStyle>PreviewRowFormatStyle</PredefinedStyle></PreviewRowFormatStyle" & _
            "><RowFormatStyle><PredefinedStyle>RowFormatStyle</PredefinedStyle></RowFormatStyle" & _
            "><SelectedFormatStyle><PredefinedStyle>SelectedFormatStyle</PredefinedStyle></Sele" & _
            "ctedFormatStyle><SelectedInactiveFormatStyle><PredefinedStyle>SelectedInactiveForm" & _
            "atStyle</PredefinedStyle></SelectedInactiveFormatStyle><GroupRowVisualStyle>Outlo" & _
            "ok2003</GroupRowVisualStyle><WatermarkImage /><BorderStyle>None</BorderStyle><Fon" & _
            "t>Verdana, 8.25pt</Font><VisualStyle>Office2003</VisualStyle><AllowEdit>False</Al" & _
            "lowEdit><CardCaptionPrefix>Contacts:</CardCaptionPrefix><FocusStyle>Solid</FocusS" & _
            "tyle><FrozenColumns>-1</FrozenColumns><GridLines>Horizontal</GridLines><GroupByBo" & _
            "xVisible>False</GroupByBoxVisible><HideSelection>HighlightInactive</HideSelection" & _
            "><DelayEditionOnClick>True</DelayEditionOnClick></GridEXLayoutData>"
        GridEXLayout1.Tag = "NOSHOW"
        Me.gxDupContacts.Layouts.AddRange(New Janus.Windows.GridEX.GridEXLayout() {GridEXLayout1})
        Me.gxDupContacts.Location = New System.Drawing.Point(0, 432)
        Me.gxDupContacts.Name = "gxDupContacts"
        Me.gxDupContacts.Size = New System.Drawing.Size(624, 120)
        Me.gxDupContacts.TabIndex = 1
        Me.gxDupContacts.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'ContactControl1
        '
        Me.ContactControl1.AllowEdit = True
        Me.ContactControl1.BackColor = System.Drawing.SystemColors.Control
        Me.ContactControl1.DataSource = Nothing
        Me.ContactControl1.DidAddressDataChange = False
        Me.ContactControl1.DidDataChange = False
        Me.ContactControl1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContactControl1.IsAddNew = False
        Me.ContactControl1.Location = New System.Drawing.Point(2, 0)
        Me.ContactControl1.Name = "ContactControl1"
        Me.ContactControl1.RefreshLists = True
        Me.ContactControl1.Size = New System.Drawing.Size(620, 376)
        Me.ContactControl1.TabIndex = 88
        Me.ContactControl1.UseTabBackground = False
        '
        'DuplicateContact
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(624, 550)
        Me.Controls.Add(Me.ContactControl1)
        Me.Controls.Add(Me.cmdProcess)
        Me.Controls.Add(Me.gxDupContacts)
        Me.Controls.Add(Me.SrLabel1)
        Me.Name = "DuplicateContact"
        Me.Text = "Duplicate Contact Process"
        CType(Me.gxDupContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
