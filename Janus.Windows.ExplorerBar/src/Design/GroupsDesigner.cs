/*
 * A modal Windows Forms editor for an ExplorerBar's groups, items, format styles and layouts.
 * Setting ExplorerBar deep-copies the live groups and items into a tree whose node Tags hold those
 * copies. The toolbar and the property grid edit the tree, and toolbar buttons reorder it.
 * SetGroups writes the tree order back into the live Groups collection; it runs on OK, on leaving
 * the groups tab and on a layout switch. The `prev` field records which tab is active, so layout
 * switches and tab changes know whether the groups tree is current and whether the layout-manager
 * page must commit first.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar.Design
{
    public class GroupsDesigner : Form
    {
        /// <summary>
        /// Designer-created controls. The toolbar buttons are dispatched by their position in the
        /// toolbar, not by these fields.
        /// </summary>
        private TabControl tabControl1;
        private IContainer components;
        private Label label2;
        private Label label1;
        private GroupBox group;
        private Label group1;
        private PropertyGrid propertyGrid;
        private TreeView itemsView;
        private Button button2;
        private ToolBar toolBar1;
        private ToolBarButton addItem;
        private ToolBarButton removeButton;
        private ToolBarButton newGroup;
        private ToolBarButton separator;
        private ToolBarButton buttonDown;
        private ToolBarButton buttonUp;
        private ImageList images;
        private Label label3;
        private ComboBox comboBox1;
        private Label label4;
        private TabPage basic;
        private TabPage layoutManager;
        private Button button1;
        /// <summary>
        /// The page hosted on the "Manage Layouts" tab, or null. Only the Editor property assigns
        /// it, and that property disposes the page it replaces.
        /// </summary>
        private IExplorerBarEditorPage layoutManagerEditor;
        /// <summary>
        /// The tab last accepted by SetSelectedTab. While it equals layoutManager, tree write-backs
        /// and layout switches from the combo box are skipped.
        /// </summary>
        private TabPage prev;

        public ExplorerBar ExplorerBar
        {
            get
            {
                return this.explorerBar;
            }
            // A new bar rebuilds the tree from fresh copies and refills the layout list. `prev` is
            // then set to the groups tab so later tab changes treat the tree as current. Assigning
            // the same bar again does nothing.
            set
            {
                if (this.explorerBar != value)
                {
                    this.explorerBar = value;
                    this.LoadTreeView();
                    this.LoadLayouts();

                    this.prev = this.basic;
                }
            }
        }

        private ExplorerBar explorerBar = null;
        /// <summary>
        /// The "Groups" tree node. Its Tag is the cloned group collection, and its children are the
        /// group nodes that SetGroups reads in order.
        /// </summary>
        private TreeNode groups = null;

        public GroupsDesigner()
        {
            this.InitializeComponent();
            // Turned off after InitializeComponent so the fixed pixel layout is not rescaled by
            // font size.
            this.AutoScale = false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Forms Designer generated code

        /// <summary>
        /// Toolbar buttons are added in the order Add, Remove, New, separator, Up, Down.
        /// toolBar1_ButtonClick switches on that index (0 to 5), so changing this order changes
        /// which action each button runs.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(GroupsDesigner));
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.basic = new System.Windows.Forms.TabPage();
            this.label4 = new System.Windows.Forms.Label();
            this.comboBox1 = new System.Windows.Forms.ComboBox();
            this.toolBar1 = new System.Windows.Forms.ToolBar();
            this.addItem = new System.Windows.Forms.ToolBarButton();
            this.newGroup = new System.Windows.Forms.ToolBarButton();
            this.removeButton = new System.Windows.Forms.ToolBarButton();
            this.separator = new System.Windows.Forms.ToolBarButton();
            this.buttonUp = new System.Windows.Forms.ToolBarButton();
            this.buttonDown = new System.Windows.Forms.ToolBarButton();
            this.images = new System.Windows.Forms.ImageList(this.components);
            this.label3 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.group = new System.Windows.Forms.GroupBox();
            this.group1 = new System.Windows.Forms.Label();
            this.itemsView = new System.Windows.Forms.TreeView();
            this.propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.layoutManager = new System.Windows.Forms.TabPage();
            this.button1 = new System.Windows.Forms.Button();
            this.button2 = new System.Windows.Forms.Button();
            this.tabControl1.SuspendLayout();
            this.basic.SuspendLayout();
            this.group.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.tabControl1.Controls.Add(this.basic);
            this.tabControl1.Controls.Add(this.layoutManager);
            this.tabControl1.ImageList = this.images;
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(568, 360);
            this.tabControl1.TabIndex = 0;
            this.tabControl1.SelectedIndexChanged += new System.EventHandler(this.tabControl1_SelectedIndexChanged);
            // 
            // basic
            // 
            this.basic.Controls.Add(this.label4);
            this.basic.Controls.Add(this.comboBox1);
            this.basic.Controls.Add(this.toolBar1);
            this.basic.Controls.Add(this.label3);
            this.basic.Controls.Add(this.label1);
            this.basic.Controls.Add(this.label2);
            this.basic.Controls.Add(this.group);
            this.basic.Controls.Add(this.itemsView);
            this.basic.Controls.Add(this.propertyGrid);
            this.basic.ImageIndex = 9;
            this.basic.Location = new System.Drawing.Point(4, 23);
            this.basic.Name = "basic";
            this.basic.Size = new System.Drawing.Size(560, 333);
            this.basic.TabIndex = 0;
            this.basic.Text = "Groups";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.BackColor = System.Drawing.SystemColors.ControlDark;
            this.label4.ForeColor = System.Drawing.Color.White;
            this.label4.Location = new System.Drawing.Point(372, 3);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(42, 14);
            this.label4.TabIndex = 26;
            this.label4.Text = "Layout";
            // 
            // comboBox1
            // 
            this.comboBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right));
            this.comboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBox1.Location = new System.Drawing.Point(416, 0);
            this.comboBox1.Name = "comboBox1";
            this.comboBox1.Size = new System.Drawing.Size(136, 21);
            this.comboBox1.TabIndex = 25;
            this.comboBox1.SelectedValueChanged += new System.EventHandler(this.comboBox1_SelectedValueChanged);
            // 
            // toolBar1
            // 
            this.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
            this.toolBar1.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
                                                                                        this.addItem,
                                                                                        this.removeButton,
                                                                                        this.newGroup,
                                                                                        this.separator,
                                                                                        this.buttonUp,
                                                                                        this.buttonDown});
            this.toolBar1.Divider = false;
            this.toolBar1.DropDownArrows = true;
            this.toolBar1.ImageList = this.images;
            this.toolBar1.Location = new System.Drawing.Point(0, 24);
            this.toolBar1.Name = "toolBar1";
            this.toolBar1.ShowToolTips = true;
            this.toolBar1.Size = new System.Drawing.Size(560, 23);
            this.toolBar1.TabIndex = 23;
            this.toolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
            this.toolBar1.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar1_ButtonClick);
            // 
            // addItem
            // 
            this.addItem.ImageIndex = 0;
            this.addItem.Tag = "Add";
            this.addItem.Text = "Add";
            // 
            // newGroup
            // 
            this.newGroup.ImageIndex = 2;
            this.newGroup.Tag = "New";
            this.newGroup.Text = "New";
            // 
            // removeButton
            // 
            this.removeButton.ImageIndex = 1;
            this.removeButton.Tag = "Remove";
            this.removeButton.Text = "Remove";
            // 
            // separator
            // 
            this.separator.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // buttonUp
            // 
            this.buttonUp.ImageIndex = 3;
            this.buttonUp.Tag = "Up";
            // 
            // buttonDown
            // 
            this.buttonDown.ImageIndex = 4;
            this.buttonDown.Tag = "Down";
            // 
            // images
            // 
            this.images.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.images.ImageSize = new System.Drawing.Size(16, 16);
            this.images.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("images.ImageStream")));
            this.images.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // label3
            // 
            this.label3.BackColor = System.Drawing.SystemColors.ControlDark;
            this.label3.Dock = System.Windows.Forms.DockStyle.Top;
            this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.label3.ForeColor = System.Drawing.Color.White;
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(560, 24);
            this.label3.TabIndex = 24;
            this.label3.Text = "Explorer Bar Groups Editor";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.label1.Location = new System.Drawing.Point(272, 56);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(67, 14);
            this.label1.TabIndex = 15;
            this.label1.Text = "Properties:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.label2.Location = new System.Drawing.Point(8, 56);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(49, 14);
            this.label2.TabIndex = 16;
            this.label2.Text = "Groups:";
            // 
            // group
            // 
            this.group.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.group.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                                this.group1});
            this.group.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.group.Location = new System.Drawing.Point(272, 64);
            this.group.Name = "group";
            this.group.Size = new System.Drawing.Size(280, 263);
            this.group.TabIndex = 22;
            this.group.TabStop = false;
            this.group.Visible = false;
            // 
            // group1
            // 
            this.group1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.group1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.group1.Location = new System.Drawing.Point(3, 17);
            this.group1.Name = "group1";
            this.group1.Size = new System.Drawing.Size(274, 243);
            this.group1.TabIndex = 0;
            // 
            // itemsView
            // 
            this.itemsView.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)));
            this.itemsView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.itemsView.HideSelection = false;
            this.itemsView.ImageList = this.images;
            this.itemsView.Location = new System.Drawing.Point(8, 72);
            this.itemsView.Name = "itemsView";
            this.itemsView.Size = new System.Drawing.Size(256, 255);
            this.itemsView.TabIndex = 13;
            this.itemsView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.itemsView_AfterSelect);
            // 
            // propertyGrid
            // 
            this.propertyGrid.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.propertyGrid.CommandsVisibleIfAvailable = true;
            this.propertyGrid.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.propertyGrid.LargeButtons = false;
            this.propertyGrid.LineColor = System.Drawing.SystemColors.Control;
            this.propertyGrid.Location = new System.Drawing.Point(272, 72);
            this.propertyGrid.Name = "propertyGrid";
            this.propertyGrid.Size = new System.Drawing.Size(272, 255);
            this.propertyGrid.TabIndex = 14;
            this.propertyGrid.Text = "propertyGrid";
            this.propertyGrid.ToolbarVisible = false;
            this.propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
            this.propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
            this.propertyGrid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.propertyGrid_PropertyValueChanged);
            // 
            // layoutManager
            // 
            this.layoutManager.ImageIndex = 10;
            this.layoutManager.Location = new System.Drawing.Point(4, 23);
            this.layoutManager.Name = "layoutManager";
            this.layoutManager.Size = new System.Drawing.Size(560, 333);
            this.layoutManager.TabIndex = 1;
            this.layoutManager.Text = "Manage Layouts";
            // 
            // button1
            // 
            this.button1.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.button1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.button1.Location = new System.Drawing.Point(400, 376);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(72, 24);
            this.button1.TabIndex = 11;
            this.button1.Text = "OK";
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // button2
            // 
            this.button2.Anchor = (System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.button2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.button2.Location = new System.Drawing.Point(488, 376);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(72, 24);
            this.button2.TabIndex = 11;
            this.button2.Text = "Cancel";
            this.button2.Click += new System.EventHandler(this.button2_Click);
            // 
            // GroupsDesigner
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
            this.ClientSize = new System.Drawing.Size(568, 414);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.button1,
                                                                          this.tabControl1,
                                                                          this.button2});
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.Name = "GroupsDesigner";
            this.Text = "Explorer Bar Designer";
            this.Closing += new System.ComponentModel.CancelEventHandler(this.GroupsDesigner_Closing);
            this.Load += new System.EventHandler(this.GroupsDesigner_Load);
            this.tabControl1.ResumeLayout(false);
            this.basic.ResumeLayout(false);
            this.group.ResumeLayout(false);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// Builds a detached copy of the bar's groups. Each group is cloned, and each of its items
        /// is cloned and added to the group copy. Edits made through group and item nodes therefore
        /// change only these copies until SetGroups puts them back on the bar.
        /// </summary>
        private ExplorerBarGroupCollection CloneGroups()
        {
            ExplorerBarGroupCollection gs = new ExplorerBarGroupCollection(this.explorerBar);
            foreach (ExplorerBarGroup g in this.explorerBar.Groups)
            {
                ExplorerBarGroup g1 = g.Clone();
                foreach (ExplorerBarItem item in g.Items)
                {
                    ExplorerBarItem NewItem = item.Clone();
                    g1.Items.Add(NewItem);
                }
                gs.Add(g1);
            }
            return gs;
        }

        /// <summary>
        /// Rebuilds the whole tree from freshly cloned groups, so unsaved tree edits are discarded.
        /// The root holds the live bar. "Groups" holds the cloned collection. Each group node gets
        /// an "Items" child as its first node, and SetGroups relies on that position. The
        /// "Formatting Styles" node has no Tag, which makes AfterSelect disable the editing
        /// buttons. Any exception is shown in a message box and leaves the tree partly built.
        /// </summary>
        private void LoadTreeView()
        {
            try
            {
                ExplorerBarGroupCollection gs = this.CloneGroups();

                this.itemsView.Nodes.Clear();
                TreeNode root = new TreeNode("Explorer Bar", 15, 15);
                root.Tag = this.explorerBar;
                this.itemsView.Nodes.Add(root);
                groups = new TreeNode("Groups", 11, 11);
                groups.Tag = gs;
                root.Nodes.Add(groups);
                foreach (ExplorerBarGroup group in gs)
                {
                    // Labels read "(index) key", e.g. "(0) Group1". The numbers come from Index at
                    // load time and are not renumbered when nodes move.
                    TreeNode n = new TreeNode("(" + group.Index.ToString() + ") " + group.Key, 12, 12);
                    n.Tag = group;
                    groups.Nodes.Add(n);

                    TreeNode itemsNode = new TreeNode("Items", 13, 13);
                    itemsNode.Tag = group.Items;
                    n.Nodes.Add(itemsNode);
                    foreach (ExplorerBarItem item in group.Items)
                    {
                        TreeNode itemNode = new TreeNode("(" + item.Index.ToString() + ") " + item.Key, 14, 14);
                        itemNode.Tag = item;
                        itemsNode.Nodes.Add(itemNode);
                    }
                }
                TreeNode format = new TreeNode("Formatting Styles", 7, 7);
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.GroupsFormatStyle, "GroupsFormatStyle"));
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.HoverGroupFormatStyle, "HoverGroupFormatStyle"));
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.HoverItemFormatStyle, "HoverItemFormatStyle"));
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.HoverSpecialGroupFormatStyle, "HoverSpecialGroupFormatStyle"));
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.ItemsFormatStyle, "ItemsFormatStyle"));
                format.Nodes.Add(this.CreateFormatFoleNode(this.explorerBar.SpecialGroupsFormatStyle, "SpecialGroupsFormatStyle"));
                root.Nodes.Add(format);
                root.Expand();
                groups.Expand();
                format.Expand();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString());
            }
        }

        /// <summary>
        /// Creates a leaf whose Tag is the live style object, so property-grid edits on it apply to
        /// the bar immediately.
        /// </summary>
        private TreeNode CreateFormatFoleNode(ExplorerBarFormatStyle style, string name)
        {
            TreeNode n = new TreeNode(name, 8, 8);
            n.Tag = style;
            return n;
        }

        /// <summary>
        /// Sets toolbar state and the right-hand panel from the Tag type of the selected node.
        /// Null-tagged nodes disable everything. The bar and style nodes show the property grid
        /// with no add or remove. Collection nodes show the help text box in place of the grid.
        /// Group and item nodes show the grid and enable Remove. The Add caption names what will be
        /// created.
        /// </summary>
        private void itemsView_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (e.Node.Tag == null)
            {
                this.addItem.Enabled = false;
                this.newGroup.Enabled = false;
                this.removeButton.Enabled = false;
                this.propertyGrid.Visible = false;
                this.group.Visible = false;
                return;
            }
            Type type = e.Node.Tag.GetType();

            if (type == typeof(ExplorerBar) || type == typeof(ExplorerBarFormatStyle))
            {
                this.addItem.Enabled = false;
                this.newGroup.Enabled = false;
                this.removeButton.Enabled = false;
                this.propertyGrid.Visible = true;
                this.group.Visible = false;
                this.propertyGrid.SelectedObject = e.Node.Tag;
            }
            else
            {

                this.addItem.Enabled = true;
                if (type == typeof(ExplorerBarItemCollection) || type == typeof(ExplorerBarGroupCollection))
                {
                    this.newGroup.Enabled = true;
                    if (type == typeof(ExplorerBarGroupCollection))
                    {

                        this.addItem.Text = "Add Group";
                        this.group1.Text = "Use this option to add new group into the group collection.\r\nAfter a new group is added you can assign items to the group.";
                    }
                    else
                    {
                        group1.Text = "Use this option to add new item into the items collection.";
                        this.addItem.Text = "Add Item";

                    }
                    this.removeButton.Enabled = false;
                    this.propertyGrid.Visible = false;
                    this.group.Visible = true;

                }
                else
                {

                    this.newGroup.Enabled = false;
                    this.propertyGrid.Visible = true;
                    this.group.Visible = false;
                    this.group1.Text = "";
                    this.removeButton.Enabled = true;
                    if (type == typeof(ExplorerBarGroup))
                    {
                        this.addItem.Text = "Add Group";
                    }
                    else
                    {
                        this.addItem.Text = "Add Item";
                    }
                    this.propertyGrid.SelectedObject = e.Node.Tag;

                }

            }
            // Up and Down are enabled only when the node has a sibling in that direction, which
            // matches the guards in MoveUp and MoveDown.
            if (this.itemsView.SelectedNode.NextNode == null)
            {
                this.buttonDown.Enabled = false;
            }
            else
                this.buttonDown.Enabled = true;
            if (this.itemsView.SelectedNode.PrevNode == null)
            {
                this.buttonUp.Enabled = false;
            }
            else
                this.buttonUp.Enabled = true;
        }

        /// <summary>
        /// Adds the "Items" child to a new group node, keeping the invariant that a group node's
        /// first child is its items node.
        /// </summary>
        private void AddNewItemNode(TreeNode root, ExplorerBarGroup group)
        {
            TreeNode itemsNode = new TreeNode("Items", 13, 13);
            itemsNode.Tag = group.Items;
            root.Nodes.Add(itemsNode);
        }

        /// <summary>
        /// Returns prefix+index, raising index until no object in values has a Key equal to it,
        /// ignoring case. Example: with keys Group1 and group2, "Group1" and then "Group2" match,
        /// so the result is "Group3". Returns an empty string when the type has no Key property,
        /// and never looks at values in that case.
        /// </summary>
        private string GetNewKey(Type type, string prefix, int index, ArrayList values)
        {

            string key = "";
            PropertyDescriptor prop = TypeDescriptor.GetProperties(type).Find("Key", true);
            if (prop != null)
            {
                key = prefix + index;
                foreach (object obj in values)
                {
                    if (string.Compare((string)prop.GetValue(obj), key, true) == 0)
                        return this.GetNewKey(type, prefix, index + 1, values);
                }
            }
            return key;
        }

        /// <summary>
        /// Adds a group when a group or the group collection is selected, and otherwise falls
        /// through to AddNewItem. The new node's label uses the current child count as its index,
        /// e.g. with 3 groups it reads "(3) Group4" if Group1 to Group3 exist.
        /// </summary>
        private void AddNewGroup()
        {
            if (this.ExplorerBar != null && this.itemsView.SelectedNode != null)
            {
                {
                    if (this.itemsView.SelectedNode.Tag.GetType() == typeof(ExplorerBarGroup) ||
                        this.itemsView.SelectedNode.Tag.GetType() == typeof(ExplorerBarGroupCollection))
                    {

                        TreeNode itemsNode = null;
                        Type type = this.itemsView.SelectedNode.Tag.GetType();
                        ExplorerBarGroup group = new ExplorerBarGroup("Group");
                        ArrayList keys = new ArrayList(this.groups.Nodes.Count);
                        foreach (TreeNode nn in this.groups.Nodes)
                        {
                            keys.Add(nn.Tag);
                        }
                        group.Key = this.GetNewKey(typeof(ExplorerBarGroup), "Group", 1, keys);

                        itemsNode = new TreeNode("(" + this.groups.Nodes.Count + ") " + group.Key, 12, 12);
                        itemsNode.Tag = group;
                        // Points the new group at the cloned collection. Cancel later treats
                        // groups whose collection is still null as ones to remove from the live
                        // bar.
                        group.collection = (ExplorerBarGroupCollection)this.groups.Tag;
                        this.groups.Nodes.Add(itemsNode);
                        this.itemsView.SelectedNode = itemsNode;
                        AddNewItemNode(itemsNode, group);
                    }
                    else
                    {
                        AddNewItem();
                    }
                }
            }
        }

        /// <summary>
        /// Removes the selected group or item node from the tree. Selection first moves to the next
        /// sibling, or to the previous one when this is the last node, so AfterSelect updates the
        /// panels before the node goes. Other node types are left alone. The live bar is changed
        /// only when SetGroups runs.
        /// </summary>
        private void RemoveSelectedItem()
        {
            if (this.explorerBar != null && this.itemsView.SelectedNode != null)
            {
                if (this.itemsView.SelectedNode.Tag.GetType() == typeof(ExplorerBarGroup))
                {
                    TreeNode n = this.itemsView.SelectedNode;
                    if (this.itemsView.SelectedNode.NextNode == null)
                        this.itemsView.SelectedNode = this.itemsView.SelectedNode.PrevNode;
                    else
                        this.itemsView.SelectedNode = this.itemsView.SelectedNode.NextNode;
                    ExplorerBarGroup g = (ExplorerBarGroup)n.Tag;
                    this.itemsView.Nodes.Remove(n);

                }
                else if (this.itemsView.SelectedNode.Tag.GetType() == typeof(ExplorerBarItem))
                {
                    TreeNode n = this.itemsView.SelectedNode;
                    if (this.itemsView.SelectedNode.NextNode == null)
                        this.itemsView.SelectedNode = this.itemsView.SelectedNode.PrevNode;
                    else
                        this.itemsView.SelectedNode = this.itemsView.SelectedNode.NextNode;
                    ExplorerBarItem item = (ExplorerBarItem)n.Tag;
                    this.itemsView.Nodes.Remove(n);
                }
            }
        }

        /// <summary>
        /// Draws an etched separator 45 px above the bottom edge, inset 10 px on each side: a dark
        /// line with a light line one pixel below. At the 414 px client height this falls at y 369,
        /// just above the OK and Cancel buttons at y 376.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            Point p1 = new Point(this.ClientRectangle.Left + 10, this.ClientRectangle.Bottom - 45);
            Point p2 = new Point(this.ClientRectangle.Right - 10, this.ClientRectangle.Bottom - 45);

            e.Graphics.DrawLine(SystemPens.ControlDark, p1, p2);
            p1.Offset(0, 1);
            p2.Offset(0, 1);
            e.Graphics.DrawLine(SystemPens.ControlLightLight, p1, p2);
        }

        /// <summary>
        /// OK writes the tree back to the bar before closing with DialogResult.OK.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            this.SetGroups();
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Replaces the live Groups collection with the group objects in tree order. Each group's
        /// items are rebuilt from its first child node. Container controls are collected from the
        /// old groups before Clear. Afterwards, each container that a group in the new set still
        /// references gets its group field pointed at that group, and every other container is
        /// disposed.
        /// </summary>
        private void SetGroups()
        {
            ExplorerBarGroup[] gs = new ExplorerBarGroup[this.groups.Nodes.Count];
            // Selecting a group node fires AfterSelect, so the property grid stops showing
            // whatever node was selected before the rebuild.
            this.itemsView.SelectedNode = this.groups.FirstNode;
            for (int i = 0; i < this.groups.Nodes.Count; i++)
            {
                ExplorerBarGroup group = (ExplorerBarGroup)this.groups.Nodes[i].Tag;
                group.collection = null;
                TreeNode itemsNode = this.groups.Nodes[i].Nodes[0];
                this.SetItems(itemsNode, group);
                gs[i] = group;

            }
            ArrayList containers = new ArrayList();
            foreach (ExplorerBarGroup g in this.explorerBar.Groups)
            {
                if (g.ContainerControl != null)
                    containers.Add(g.ContainerControl);
            }
            this.explorerBar.Groups.Clear();
            this.explorerBar.Groups.AddRange(gs);
            {
                bool found = true;
                foreach (ExplorerBarContainerControl c in containers)
                {
                    found = true;
                    foreach (ExplorerBarGroup g in gs)
                    {
                        if (g.ContainerControl != null && g.ContainerControl.Equals(c))
                        {
                            c.group = g;
                            found = false;
                            break;
                        }

                    }
                    if (found)
                        c.Dispose();
                }
            }

        }

        /// <summary>
        /// Only acts when the node is an "Items" node. It clears each item's owner and rebuilds the
        /// group's Items from the child nodes in their current order.
        /// </summary>
        private void SetItems(TreeNode n, ExplorerBarGroup group)
        {
            if (n.Tag.GetType() == typeof(ExplorerBarItemCollection))
            {
                ExplorerBarItem[] valueItems = new ExplorerBarItem[n.Nodes.Count];
                for (int i = 0; i < n.Nodes.Count; i++)
                {
                    ExplorerBarItem item =(ExplorerBarItem) n.Nodes[i].Tag;
                    item.owner = null;
                    valueItems[i] = item;
                }
                group.Items.Clear();
                group.Items.AddRange(valueItems);
            }
        }

        /// <summary>
        /// Removes items whose owner is null from the group.
        /// </summary>
        private void RemoveUnusedItems(ExplorerBarGroup group)
        {
            foreach (ExplorerBarItem item in group.Items)
            {
                if (item.owner == null)
                    group.Items.Remove(item);
            }
        }

        /// <summary>
        /// Cancel removes groups whose collection is null from the live bar and strips items
        /// without an owner, then closes without setting DialogResult.
        /// </summary>
        private void button2_Click(object sender, EventArgs e)
        {
            foreach (TreeNode n in groups.Nodes)
            {
                ExplorerBarGroup g = (ExplorerBarGroup)n.Tag;
                if (g.collection == null)
                {
                    this.explorerBar.Groups.Remove(g);
                }
                this.RemoveUnusedItems(g);
            }
            this.Close();
        }

        /// <summary>
        /// Swaps the selected node one place up among its siblings by removing it and reinserting
        /// it. Example: a node at index 2 is reinserted at 1. The new order takes effect on the bar
        /// at the next SetGroups.
        /// </summary>
        private void MoveUp()
        {
            if (this.itemsView.SelectedNode.PrevNode != null)
            {
                TreeNode p = this.itemsView.SelectedNode.Parent;
                TreeNode n = this.itemsView.SelectedNode;
                int index = this.itemsView.SelectedNode.Index - 1;
                p.Nodes.Remove(n);
                p.Nodes.Insert(index, n);
                this.itemsView.SelectedNode = n;
            }
        }

        /// <summary>
        /// Mirror of MoveUp. A node at index 1 is reinserted at 2, and reselecting it refreshes the
        /// Up and Down buttons.
        /// </summary>
        private void MoveDown()
        {
            if (this.itemsView.SelectedNode.NextNode != null)
            {
                TreeNode p = this.itemsView.SelectedNode.Parent;
                TreeNode n = this.itemsView.SelectedNode;
                int index = this.itemsView.SelectedNode.Index + 1;
                p.Nodes.Remove(n);
                p.Nodes.Insert(index, n);
                this.itemsView.SelectedNode = n;
            }
        }

        /// <summary>
        /// Finds the "Items" node that is the selected node, its parent, or the selected group's
        /// first child. It then adds an item with a unique "ItemN" key, owned by that node's
        /// collection. The label index is the child count before adding.
        /// </summary>
        private void AddNewItem()
        {
            if (this.ExplorerBar != null && this.itemsView.SelectedNode != null)
            {
                TreeNode itemsNode = null;
                Type type = this.itemsView.SelectedNode.Tag.GetType();
                ExplorerBarItem item = new ExplorerBarItem("Item");
                TreeNode nodes = null;
                if (type == typeof(ExplorerBarGroup))
                    nodes = this.itemsView.SelectedNode.Nodes[0];
                if (type == typeof(ExplorerBarItemCollection))
                    nodes = this.itemsView.SelectedNode;
                else if (type == typeof(ExplorerBarItem))
                    nodes = this.itemsView.SelectedNode.Parent;
                ArrayList keys = new ArrayList(nodes.Nodes.Count);
                foreach (TreeNode nn in nodes.Nodes)
                {
                    keys.Add(nn.Tag);
                }
                item.owner = (ExplorerBarItemCollection)nodes.Tag;
                item.Key = this.GetNewKey(typeof(ExplorerBarItem), "Item", 1, keys);

                itemsNode = new TreeNode("(" + nodes.Nodes.Count + ") " + item.Key, 14, 14);
                itemsNode.Tag = item;
                nodes.Nodes.Add(itemsNode);
                this.itemsView.SelectedNode = itemsNode;
            }
        }

        private void propertyGrid_PropertyValueChanged(object s, PropertyValueChangedEventArgs e)
        {
            // Keeps the tree label in step with key edits. For example, setting Key to "Tasks" on
            // the node at index 2 relabels it "(2) Tasks".
            if (e.ChangedItem.PropertyDescriptor.Name == "Key")
            {
                this.itemsView.SelectedNode.Text = "(" + this.itemsView.SelectedNode.Index + ") " + e.ChangedItem.Value.ToString();
            }
        }

        /// <summary>
        /// Restores the saved size, position and window state from the current user's registry. The
        /// defaults are 538x352 at (0,0). Any error, such as a value that is not an int, is
        /// swallowed and the form keeps its designer bounds.
        /// </summary>
        private void GroupsDesigner_Load(object sender, EventArgs e)
        {
            try
            {
                Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
                    @"Software\Janus\ExplorerBar\Session\ExplorerBarGroupsDesigner");
                Rectangle bounds = Rectangle.Empty;
                bounds.Width = (int)key.GetValue("Width", 538);
                bounds.Height = (int)key.GetValue("Height", 352);
                bounds.Y = (int)key.GetValue("Top", 0);
                bounds.X = (int)key.GetValue("Left", 0);
                Rectangle rect = SystemInformation.VirtualScreen;
                // Pulls the form back inside the virtual screen horizontally. Example: on a screen
                // 1280 wide, X=1000 and width 538 give a right edge of 1538, so X becomes 742.
                if (bounds.Right > rect.Right)
                    bounds.X = rect.Right - bounds.Width;
                if (bounds.X < rect.Left)
                    bounds.X = SystemInformation.VirtualScreen.Left;
                // On vertical overflow the form is moved up by its own height, clamped to the top.
                // Example: bottom 1024, Y=800 and height 352 overflow by 128, so Y becomes 448.
                if (bounds.Y + bounds.Height > rect.Bottom)
                {
                    if (bounds.Y > rect.Bottom - bounds.Bottom)
                    {
                        bounds.Y = bounds.Y - bounds.Height;
                        if (bounds.Y < SystemInformation.VirtualScreen.Top)
                            bounds.Y = SystemInformation.VirtualScreen.Top;
                    }
                    else
                    {
                        bounds.Height = rect.Bottom - bounds.Bottom;
                    }
                }
                this.Bounds = bounds;
                this.WindowState = (FormWindowState)key.GetValue("State", FormWindowState.Normal);
            }
            catch
            {
            }
            // These grid settings are applied after the placement block so they take effect even
            // when restoring fails. Selecting the root node fires AfterSelect to set up the
            // initial panel state.
            this.propertyGrid.CommandsVisibleIfAvailable = false;
            this.propertyGrid.PropertySort = PropertySort.Alphabetical;
            this.propertyGrid.ToolbarVisible = true;
            this.itemsView.SelectedNode = this.itemsView.Nodes[0];
            this.itemsView.Nodes[0].Expand();
        }

        /// <summary>
        /// Saves the current size, position and window state for the next Load. Registry errors are
        /// ignored so closing is never blocked.
        /// </summary>
        private void GroupsDesigner_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
                    @"Software\Janus\ExplorerBar\Session\ExplorerBarGroupsDesigner");
                Rectangle rect = Rectangle.Empty;
                key.SetValue("Width", this.Width);
                key.SetValue("Height", this.Height);
                key.SetValue("Top", this.Top);
                key.SetValue("Left", this.Left);
                key.SetValue("State", (int)this.WindowState);
            }
            catch
            {
            }
        }

        private void toolBar1_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
        {
            // The switch index is the button's position in the toolbar: 0 Add, 1 Remove, 2 New, 3
            // separator, 4 Up, 5 Down. The separator and any other index do nothing. New clears
            // every child node of the selected node.
            switch (this.toolBar1.Buttons.IndexOf(e.Button))
            {
                case 0:
                    this.AddNewGroup();
                    break;
                case 1:
                    this.RemoveSelectedItem();
                    break;
                case 2:
                    this.itemsView.SelectedNode.Nodes.Clear();
                    break;
                case 4:
                    this.MoveUp();
                    break;
                case 5:
                    this.MoveDown();
                    break;
            }
        }

        /// <summary>
        /// Writes the tree back to the bar unless the layout-manager tab was the active one, then
        /// lets SetSelectedTab commit the editor and load the new tab.
        /// </summary>
        private void tabControl1_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.prev != this.layoutManager)
                SetGroups();
            this.SetSelectedTab(tabControl1.SelectedTab);
        }

        /// <summary>
        /// Setting a different page detaches the old one's SelectTab handler and disposes it. The
        /// new page is docked into the tab that is selected right now, so it must be set after the
        /// tab has switched. The page receives the bar and can send the user back to the groups tab
        /// through SelectTab.
        /// </summary>
        private IExplorerBarEditorPage Editor
        {
            get { return layoutManagerEditor; }
            set
            {
                if (layoutManagerEditor != value)
                {
                    if (layoutManagerEditor != null)
                    {
                        layoutManagerEditor.SelectTab -= new EventHandler(LayoutManager_SelectPreviousTab);
                        ((Control)layoutManagerEditor).Dispose();
                    }
                    layoutManagerEditor = value;
                    if (layoutManagerEditor != null)
                    {
                        ((Control)layoutManagerEditor).Dock = DockStyle.Fill;
                        layoutManagerEditor.ExplorerBar = explorerBar;
                        layoutManagerEditor.SelectTab += new EventHandler(LayoutManager_SelectPreviousTab);
                        tabControl1.SelectedTab.Controls.Add((Control)layoutManagerEditor);
                    }
                }

            }
        }

        /// <summary>
        /// Ignored while the layout-manager tab is active. Otherwise the tree is written back
        /// first. When the layout really changes, a pending editor must commit or the switch is
        /// abandoned. The editor is then dropped, the old layout saves its state through Update,
        /// and the tree is rebuilt for the new layout.
        /// </summary>
        private void comboBox1_SelectedValueChanged(object sender, EventArgs e)
        {
            if (this.prev == this.layoutManager)
                return;
            SetGroups();
            ExplorerBarLayout layout = (ExplorerBarLayout)this.comboBox1.SelectedValue;
            if (this.explorerBar.CurrentLayout != layout)
            {
                if (layoutManagerEditor != null)
                {
                    if (!(this.Editor.CommitChanges()))
                        return;
                }

                this.Editor = null;
                if (this.explorerBar.CurrentLayout != null)
                    this.explorerBar.CurrentLayout.Update();
                this.explorerBar.CurrentLayout = layout;
                this.ReloadTreeView();
            }
        }

        /// <summary>
        /// The handler is detached while the data source is replaced so rebinding does not switch
        /// layouts. It is reattached before the initial selection, so choosing the current layout
        /// (or entry 0, the default with a null layout) still runs the handler. The combo box binds
        /// each entry's Layout as its value and Text as its display string.
        /// </summary>
        private void LoadLayouts()
        {
            comboBox1.SelectedValueChanged -= new EventHandler(comboBox1_SelectedValueChanged);
            ArrayList layouts = new ArrayList();
            layouts.Add(new ON(null, "(Default Layout)"));
            this.LoadLayouts(layouts, this.explorerBar.Layouts, 0);
            this.comboBox1.ValueMember = "Layout";
            this.comboBox1.DisplayMember = "Text";
            this.comboBox1.DataSource = layouts;

            comboBox1.SelectedValueChanged += new EventHandler(comboBox1_SelectedValueChanged);
            if (this.explorerBar.CurrentLayout != null)
                this.comboBox1.SelectedValue = this.explorerBar.CurrentLayout;
            else
                this.comboBox1.SelectedIndex = 0;
        }

        /// <summary>
        /// Flattens the layout hierarchy depth-first, indenting three spaces per level. Example: a
        /// child at index 1 with key B under a top-level layout shows as "   (1)- [B]".
        /// </summary>
        private void LoadLayouts(ArrayList layouts, ExplorerBarLayoutCollection col, int level)
        {
            foreach (ExplorerBarLayout layout in col)
            {
                layouts.Add(new ON(layout, new string(' ', level * 3) + this.LayoutIndex(col.IndexOf(layout), layout)));
                this.LoadLayouts(layouts, layout.ChildLayouts, level + 1);
            }
        }

        private string LayoutIndex(int index, ExplorerBarLayout layout)
        {
            return "(" + index + ")- [" + layout.Key + "]";
        }

        private void BasicPage()
        {
            this.comboBox1.Visible = true;
            this.ReloadTreeView();
        }

        /// <summary>
        /// Rebuilds from fresh copies and selects the root, which fires AfterSelect to reset the
        /// buttons and the grid.
        /// </summary>
        private void ReloadTreeView()
        {
            this.LoadTreeView();
            this.itemsView.SelectedNode = this.itemsView.Nodes[0];
        }

        private void LayoutManager_SelectPreviousTab(object sender, EventArgs e)
        {
            this.tabControl1.SelectedTab = this.basic;
        }

        private TabPage GetSelectedTab()
        {
            return prev;
        }

        /// <summary>
        /// Ignores reselecting the current tab. If the hosted editor refuses to commit, the tab
        /// control is switched back to `prev`. Otherwise `prev` is updated before the switch on its
        /// Name, which matters because the Editor setter adds the page to the tab selected at that
        /// moment. The groups tab reloads the tree and layout list and leaves the editor as it is.
        /// </summary>
        private void SetSelectedTab(TabPage selectedTab)
        {
            if (prev != selectedTab)
            {

                if (Editor != null)
                {
                    if (!(Editor.CommitChanges()))
                    {
                        this.tabControl1.SelectedTab = prev;
                        return;
                    }

                }
                this.prev = selectedTab;
                switch (prev.Name)
                {
                    case "layoutManager":
                        this.Editor = new LayoutManagerPage();
                        break;
                    case "basic":
                        this.LoadTreeView();
                        this.LoadLayouts();
                        break;
                    default:
                        this.Editor = null;
                        break;
                }
            }
        }
    }
}
