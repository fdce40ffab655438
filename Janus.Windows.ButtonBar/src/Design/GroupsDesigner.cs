/*
 * Edits a ButtonBar's groups and items in a tree of cloned objects, then writes the result back
 * into the ButtonBar. Setting ButtonBar builds the tree, and each node's Tag holds the object it
 * stands for. Selecting a node shows that object in the property grid or a help text, and sets
 * which toolbar buttons are enabled. The toolbar adds, deletes, clears and reorders tree nodes
 * only. CopyTreeToButtonBar rebuilds ButtonBar.Groups from the tree order when OK is pressed, on
 * most tab switches and on layout changes. The second tab hosts a LayoutManagerPage through
 * CurrentPanel, and the window bounds are kept in the current-user registry.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Janus.Windows.ButtonBar.Design
{
	public class GroupsDesigner : Form
	{
		#region Fields
		/// <summary>
		/// Setting a different instance rebuilds the tree from clones and refills the layout combo;
		/// setting the same instance does nothing. Load reads treeView.Nodes[0], which exists only
		/// after this setter has built the tree, so it must be set before the form is shown.
		/// </summary>
		public ButtonBar ButtonBar
		{
			get { return _buttonBar; }
			set
			{
				if (_buttonBar != value)
				{
					_buttonBar = value;
					CopyButtonBarToTree();
					UpdateCurrentLayoutPanel();
				}
			}
		}

		private ButtonBar _buttonBar = null;
		/// <summary>
		/// This is the "Groups" node: its Tag is the cloned ButtonBarGroupCollection and its
		/// children are the group nodes. New, CopyTreeToButtonBar and the Cancel handler all read
		/// it.
		/// </summary>
		private TreeNode groupsNode = null;

		#endregion

		#region Constructors
		public GroupsDesigner()
		{			
			InitializeComponent();
            this.AutoScale = false;
		}
		#endregion
		
		#region Methods
		private System.Windows.Forms.TabControl mainTab;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label PreviewLabel;
        private System.Windows.Forms.Label DescriptionLabel;
        private System.Windows.Forms.GroupBox helpGroupBox;
        private System.Windows.Forms.Label helpLabel;
        private System.Windows.Forms.PropertyGrid propertyGrid;
        private System.Windows.Forms.TreeView treeView;
        private System.Windows.Forms.Button cancelButton;
        private System.Windows.Forms.ToolBar bottomToolBar;
        private System.Windows.Forms.ToolBarButton newStuff;
        private System.Windows.Forms.ToolBarButton delete;
        private System.Windows.Forms.ToolBarButton clear;
        private System.Windows.Forms.ToolBarButton separator1;
        private System.Windows.Forms.ToolBarButton moveUp;
        private System.Windows.Forms.ToolBarButton moveDown;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.ComboBox cbLayouts;
        private System.Windows.Forms.Label layoutLabel;
        private System.Windows.Forms.TabPage propertiesTabPage;
        private System.Windows.Forms.TabPage classicIntefaceTabPage;
		private System.Windows.Forms.Button okButton;
		/// <summary>
		/// This is the editor page on the selected tab, replaced and disposed only through
		/// CurrentPanel.
		/// </summary>
		private IButtonBarEditorPage _currentPanel;
		/// <summary>
		/// This backs CurrentTab and is null until the first tab change. The tab and layout
		/// handlers compare it with the classic page to skip writing the tree back while that page
		/// is active.
		/// </summary>
		private System.Windows.Forms.TabPage previousTab = null;
        private Label label1;
		#region Private methods
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
     
		private void InitializeComponent()
		{

            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(GroupsDesigner));
            this.mainTab = new System.Windows.Forms.TabControl();
            this.propertiesTabPage = new System.Windows.Forms.TabPage();
            this.layoutLabel = new System.Windows.Forms.Label();
            this.cbLayouts = new System.Windows.Forms.ComboBox();
            this.bottomToolBar = new System.Windows.Forms.ToolBar();
            this.newStuff = new System.Windows.Forms.ToolBarButton();
            this.delete = new System.Windows.Forms.ToolBarButton();
            this.clear = new System.Windows.Forms.ToolBarButton();
            this.separator1 = new System.Windows.Forms.ToolBarButton();
            this.moveUp = new System.Windows.Forms.ToolBarButton();
            this.moveDown = new System.Windows.Forms.ToolBarButton();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.PreviewLabel = new System.Windows.Forms.Label();
            this.DescriptionLabel = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.helpGroupBox = new System.Windows.Forms.GroupBox();
            this.helpLabel = new System.Windows.Forms.Label();
            this.treeView = new System.Windows.Forms.TreeView();
            this.propertyGrid = new System.Windows.Forms.PropertyGrid();
            this.classicIntefaceTabPage = new System.Windows.Forms.TabPage();
            this.cancelButton = new System.Windows.Forms.Button();
            this.okButton = new System.Windows.Forms.Button();
            this.mainTab.SuspendLayout();
            this.propertiesTabPage.SuspendLayout();
            this.helpGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // mainTab
            // 
            this.mainTab.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                        | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right));
            this.mainTab.Controls.Add(this.propertiesTabPage);
            this.mainTab.Controls.Add(this.classicIntefaceTabPage);
            this.mainTab.ImageList = this.imageList1;
            this.mainTab.Name = "mainTab";
            this.mainTab.SelectedIndex = 0;
            this.mainTab.Size = new System.Drawing.Size(584, 360);
            this.mainTab.TabIndex = 0;
            this.mainTab.SelectedIndexChanged += new System.EventHandler(this.mainTab_SelectedIndexChanged);
            // 
            // propertiesTabPage
            // 
            this.propertiesTabPage.Controls.Add(this.layoutLabel);
            this.propertiesTabPage.Controls.Add(this.cbLayouts);
            this.propertiesTabPage.Controls.Add(this.bottomToolBar);
            this.propertiesTabPage.Controls.Add(this.PreviewLabel);
            this.propertiesTabPage.Controls.Add(this.DescriptionLabel);
            this.propertiesTabPage.Controls.Add(this.label1);
            this.propertiesTabPage.Controls.Add(this.helpGroupBox);
            this.propertiesTabPage.Controls.Add(this.treeView);
            this.propertiesTabPage.Controls.Add(this.propertyGrid);
            this.propertiesTabPage.ImageIndex = 9;
            this.propertiesTabPage.Location = new System.Drawing.Point(4, 23);
            this.propertiesTabPage.Name = "propertiesTabPage";
            this.propertiesTabPage.Size = new System.Drawing.Size(576, 333);
            this.propertiesTabPage.TabIndex = 0;
            this.propertiesTabPage.Text = "Properties Interface";
            // 
            // layoutLabel
            // 
            this.layoutLabel.AutoSize = true;
            this.layoutLabel.BackColor = System.Drawing.SystemColors.ControlDark;
            this.layoutLabel.ForeColor = System.Drawing.Color.White;
            this.layoutLabel.Location = new System.Drawing.Point(376, 3);
            this.layoutLabel.Name = "layoutLabel";
            this.layoutLabel.Size = new System.Drawing.Size(42, 14);
            this.layoutLabel.TabIndex = 26;
            this.layoutLabel.Text = "Layout:";
            // 
            // cbLayouts
            // 
            this.cbLayouts.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right));
            this.cbLayouts.BackColor = System.Drawing.SystemColors.Window;
            this.cbLayouts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbLayouts.ForeColor = System.Drawing.SystemColors.WindowText;
            this.cbLayouts.Location = new System.Drawing.Point(416, 0);
            this.cbLayouts.Name = "cbLayouts";
            this.cbLayouts.Size = new System.Drawing.Size(152, 21);
            this.cbLayouts.TabIndex = 0;
            this.cbLayouts.SelectedValueChanged += new System.EventHandler(this.cbLayouts_SelectedValueChanged);
            // 
            // bottomToolBar
            // 
            this.bottomToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
            this.bottomToolBar.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
            this.newStuff,
            this.delete,
            this.clear,
            this.separator1,
            this.moveUp,
            this.moveDown});
            this.bottomToolBar.Divider = false;
            this.bottomToolBar.DropDownArrows = true;
            this.bottomToolBar.ImageList = this.imageList1;
            this.bottomToolBar.Location = new System.Drawing.Point(0, 24);
            this.bottomToolBar.Name = "bottomToolBar";
            this.bottomToolBar.ShowToolTips = true;
            this.bottomToolBar.Size = new System.Drawing.Size(576, 23);
            this.bottomToolBar.TabIndex = 23;
            this.bottomToolBar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
            this.bottomToolBar.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.bottomToolBar_ButtonClick);
            // 
            // newStuff
            // 
            this.newStuff.ImageIndex = 0;
            this.newStuff.Tag = "New";
            this.newStuff.Text = "New";
            // 
            // delete
            // 
            this.delete.ImageIndex = 1;
            this.delete.Tag = "Delete";
            this.delete.Text = "Delete";
            // 
            // clear
            // 
            this.clear.ImageIndex = 2;
            this.clear.Tag = "Clear Items";
            this.clear.Text = "Clear Items";
            // 
            // separator1
            // 
            this.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator;
            // 
            // moveUp
            // 
            this.moveUp.ImageIndex = 3;
            this.moveUp.Tag = "Up";
            // 
            // moveDown
            // 
            this.moveDown.ImageIndex = 4;
            this.moveDown.Tag = "Down";
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // PreviewLabel
            // 
            this.PreviewLabel.BackColor = System.Drawing.SystemColors.ControlDark;
            this.PreviewLabel.Dock = System.Windows.Forms.DockStyle.Top;
            this.PreviewLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.PreviewLabel.ForeColor = System.Drawing.Color.White;
            this.PreviewLabel.Name = "PreviewLabel";
            this.PreviewLabel.Size = new System.Drawing.Size(576, 24);
            this.PreviewLabel.TabIndex = 24;
            this.PreviewLabel.Text = "Groups Manager";
            this.PreviewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // DescriptionLabel
            // 
            this.DescriptionLabel.AutoSize = true;
            this.DescriptionLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.DescriptionLabel.Location = new System.Drawing.Point(272, 56);
            this.DescriptionLabel.Name = "DescriptionLabel";
            this.DescriptionLabel.Size = new System.Drawing.Size(67, 14);
            this.DescriptionLabel.TabIndex = 15;
            this.DescriptionLabel.Text = "Description:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(8, 56);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(49, 14);
            this.label1.TabIndex = 16;
            this.label1.Text = "Groups";
            // 
            // helpGroupBox
            // 
            this.helpGroupBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                        | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right));
            this.helpGroupBox.Controls.Add(this.helpLabel);
            this.helpGroupBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.helpGroupBox.Location = new System.Drawing.Point(272, 64);
            this.helpGroupBox.Name = "helpGroupBox";
            this.helpGroupBox.Size = new System.Drawing.Size(296, 263);
            this.helpGroupBox.TabIndex = 22;
            this.helpGroupBox.TabStop = false;
            this.helpGroupBox.Visible = false;
            // 
            // helpLabel
            // 
            this.helpLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.helpLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.helpLabel.Location = new System.Drawing.Point(3, 17);
            this.helpLabel.Name = "helpLabel";
            this.helpLabel.Size = new System.Drawing.Size(290, 243);
            this.helpLabel.TabIndex = 0;
            // 
            // treeView
            // 
            this.treeView.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                        | System.Windows.Forms.AnchorStyles.Left)));
            this.treeView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.treeView.HideSelection = false;
            this.treeView.ImageList = this.imageList1;
            this.treeView.Location = new System.Drawing.Point(8, 72);
            this.treeView.Name = "treeView";
            this.treeView.Size = new System.Drawing.Size(256, 255);
            this.treeView.TabIndex = 13;
            this.treeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView_AfterSelect);
            // 
            // propertyGrid
            // 
            this.propertyGrid.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                        | System.Windows.Forms.AnchorStyles.Left) 
                        | System.Windows.Forms.AnchorStyles.Right));
            this.propertyGrid.CommandsVisibleIfAvailable = true;
            this.propertyGrid.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.propertyGrid.LargeButtons = false;
            this.propertyGrid.LineColor = System.Drawing.SystemColors.Control;
            this.propertyGrid.Location = new System.Drawing.Point(272, 72);
            this.propertyGrid.Name = "propertyGrid";
            this.propertyGrid.Size = new System.Drawing.Size(288, 255);
            this.propertyGrid.TabIndex = 14;
            this.propertyGrid.Text = "propertyGrid1";
            this.propertyGrid.ToolbarVisible = false;
            this.propertyGrid.ViewBackColor = System.Drawing.SystemColors.Window;
            this.propertyGrid.ViewForeColor = System.Drawing.SystemColors.WindowText;
            this.propertyGrid.PropertyValueChanged += new System.Windows.Forms.PropertyValueChangedEventHandler(this.propertyGrid_PropertyValueChanged);
            // 
            // classicIntefaceTabPage
            // 
            this.classicIntefaceTabPage.ImageIndex = 10;
            this.classicIntefaceTabPage.Location = new System.Drawing.Point(4, 23);
            this.classicIntefaceTabPage.Name = "classicIntefaceTabPage";
            this.classicIntefaceTabPage.Size = new System.Drawing.Size(576, 333);
            this.classicIntefaceTabPage.TabIndex = 1;
            this.classicIntefaceTabPage.Text = "Classic Interface";
            // 
            // cancelButton
            // 
            this.cancelButton.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
            this.cancelButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.cancelButton.Location = new System.Drawing.Point(504, 376);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(72, 24);
            this.cancelButton.TabIndex = 11;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.Click += new System.EventHandler(this.GroupsDesigner_Cancel);
            // 
            // okButton
            // 
            this.okButton.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
            this.okButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.okButton.Location = new System.Drawing.Point(408, 376);
            this.okButton.Name = "okButton";
            this.okButton.Size = new System.Drawing.Size(72, 24);
            this.okButton.TabIndex = 11;
            this.okButton.Text = "OK";
            this.okButton.Click += new System.EventHandler(this.okButton_Click);
            // 
            // JanusGroupsDesigner
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
            this.ClientSize = new System.Drawing.Size(584, 414);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.mainTab);
            this.Controls.Add(this.cancelButton);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "JanusGroupsDesigner";
            this.Text = "Groups Designer";
            this.Closing += new System.ComponentModel.CancelEventHandler(this.JanusGroupsDesigner_Closing);
            this.Load += new System.EventHandler(this.JanusGroupsDesigner_Load);
            this.mainTab.ResumeLayout(false);
            this.propertiesTabPage.ResumeLayout(false);
            this.helpGroupBox.ResumeLayout(false);
            this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Builds a new collection owned by _buttonBar, with a CloneGroup of each current group and
		/// a Clone of each of its items added in the same order. An empty Groups gives an empty
		/// collection.
		/// </summary>
		private ButtonBarGroupCollection CopyFromTree()
		{
			ButtonBarGroupCollection columns = new ButtonBarGroupCollection(_buttonBar);
			ButtonBarGroup col;
			ButtonBarItem c;

			foreach (ButtonBarGroup c2 in _buttonBar.Groups)
			{
				col = c2.CloneGroup();
				foreach (ButtonBarItem c3 in c2.Items)
				{
					c = c3.Clone();
					col.Items.Add(c);
				}
				columns.Add(col);
			}
			return columns;
		}
		
		/// <summary>
		/// Rebuilds the whole tree. The root is tagged with the ButtonBar itself and "Groups" with
		/// the cloned collection; each group node is labelled "(Index) Key" and has one "Items"
		/// child. The numbers passed to TreeNode are icon indices into imageList1. An exception is
		/// shown in a message box instead of being thrown, which can leave a partly built tree.
		/// </summary>
		private void CopyButtonBarToTree()
		{
			try
			{
				ButtonBarGroupCollection buttonBarGroups = CopyFromTree();

				treeView.Nodes.Clear();
				
				TreeNode buttonBarTreeNode = new TreeNode("ButtonBar", 11, 11);
				buttonBarTreeNode.Tag = _buttonBar;
				treeView.Nodes.Add(buttonBarTreeNode);

				groupsNode = new TreeNode("Groups", 12, 12);
				groupsNode.Tag = buttonBarGroups;
				buttonBarTreeNode.Nodes.Add(groupsNode);
				
				foreach (ButtonBarGroup column in buttonBarGroups)
				{
					TreeNode columnTreeNode = new TreeNode("(" + column.Index + ") " + column.Key, 13, 13);
					columnTreeNode.Tag = column;
					groupsNode.Nodes.Add(columnTreeNode);
                    
					// The Items node is always child 0 of a group node, and CopyTreeToButtonBar
					// and NewItemNode read Nodes[0] on that basis.
					TreeNode itemsTreeNode = new TreeNode("Items", 14, 14);
					itemsTreeNode.Tag = column.Items;
					columnTreeNode.Nodes.Add(itemsTreeNode);

					foreach (ButtonBarItem c in column.Items)
					{
						TreeNode itemTreeNode = new TreeNode("(" + c.Index + ") " + c.Key, 15, 15);
						itemTreeNode.Tag = c;
						itemsTreeNode.Nodes.Add(itemTreeNode);
					}
				}

				// This node has no Tag, so selecting it takes the null branch of
				// treeView_AfterSelect. Its children tag the objects returned by the ButtonBar's
				// style properties rather than clones.
				TreeNode formatStylesTreeNode = new TreeNode("Format Styles", 7, 7);
                
				formatStylesTreeNode.Nodes.Add(FormatStyleNode(_buttonBar.GroupsFormatStyle, "Groups Format Style"));
				formatStylesTreeNode.Nodes.Add(FormatStyleNode(_buttonBar.HoverGroupFormatStyle, "Hover Group Format Style"));
				formatStylesTreeNode.Nodes.Add(FormatStyleNode(_buttonBar.HoverItemFormatStyle, "Hover Item Format Style"));
				formatStylesTreeNode.Nodes.Add(FormatStyleNode(_buttonBar.ItemsFormatStyle, "Items Format Style"));
				formatStylesTreeNode.Nodes.Add(FormatStyleNode(_buttonBar.SelectedItemFormatStyle, "Selected Item Format Style"));
                
				buttonBarTreeNode.Nodes.Add(formatStylesTreeNode);

				buttonBarTreeNode.Expand();
				groupsNode.Expand();
				formatStylesTreeNode.Expand();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}

		private TreeNode FormatStyleNode(ButtonBarFormatStyle ts, string s)
		{
			TreeNode t = new TreeNode(s, 8, 8);
			t.Tag = ts;
			return t;
		}

		/// <summary>
		/// Chooses the panel and buttons from the exact runtime type of the node's Tag. Null shows
		/// nothing, ButtonBar or a format style shows the grid, a collection shows help with New
		/// and Clear, and a single group or item shows the grid with New and Delete. The exact type
		/// test means a derived type falls into the last branch.
		/// </summary>
		private void treeView_AfterSelect(object sender, TreeViewEventArgs e)
		{
			if (e.Node.Tag == null)
			{
				newStuff.Enabled = false;
				clear.Enabled = false;
				delete.Enabled = false;

				propertyGrid.Visible = false;
				helpGroupBox.Visible = false;
				return;
			}

			Type t = e.Node.Tag.GetType();
			if (t == typeof(ButtonBar) || t == typeof(ButtonBarFormatStyle))
			{
				newStuff.Enabled = false;
				clear.Enabled = false;
				delete.Enabled = false;

				propertyGrid.Visible = true;
				helpGroupBox.Visible = false;
				propertyGrid.SelectedObject = e.Node.Tag;
			}
			else
			{
				newStuff.Enabled = true;
				// The collection nodes get help text instead of the grid, and the New button's
				// caption tells whether a group or an item will be added.
				if (t == typeof(ButtonBarItemCollection) || (t == typeof(ButtonBarGroupCollection)))
				{
					clear.Enabled = true;
					if (t == typeof(ButtonBarGroupCollection))
					{
						newStuff.Text = "New Group";
						helpLabel.Text = "The groups collection cannot\n\r" +
							"contain two or more Groups\n\r" +
							"with the same key.\n\r\n\r" +
							"If you want to clear the\n\r" +
							"groups information including\n\r" +
							"items in the groups just right\n\r" +
							"click on the Groups node\n\r" +
							"and select the \"Clear Groups\"\n\r" +
							"option from the context menu\n\r" +
							"or from the toolbar above.";
					}
					else
					{
						helpLabel.Text = "The collection of items in a group\n\r" +
							"cannot contain two or more Items\n\r" +
							"with the same key.\n\r\n\r" +
							"If you want to clear the\n\r" +
							"items just right click\n\r" +
							"the Items node and select the\n\r" +
							"\"Clear Items\" options\n\r" +
							"from the context menu";
						newStuff.Text = "New Item";
					}
					delete.Enabled = false;
					propertyGrid.Visible = false;
					helpGroupBox.Visible = true;
				}
				else
				{
					clear.Enabled = false;
					propertyGrid.Visible = true;
					helpGroupBox.Visible = false;
					helpLabel.Text = "";
					delete.Enabled = true;
					if (t == typeof(ButtonBarGroup))
					{
						newStuff.Text = "New Group";
					}
					else
					{
						newStuff.Text = "New Item";
					}
					propertyGrid.SelectedObject = e.Node.Tag;
				}
			}

			// Move buttons follow the siblings: for the first of three groups PrevNode is null, so
			// Up is disabled and Down enabled.
			if (treeView.SelectedNode.NextNode == null)
			{
				moveDown.Enabled = false;
			}
			else
			{
				moveDown.Enabled = true;
			}

			if (treeView.SelectedNode.PrevNode == null)
			{
				moveUp.Enabled = false;
			}
			else
			{
				moveUp.Enabled = true;
			}
		}

		/// <summary>
		/// Gives a new group node the same shape as in CopyButtonBarToTree, an empty Items child at
		/// index 0.
		/// </summary>
		private void BuildItemsTreeNode(TreeNode gt, ButtonBarGroup column)
		{
			TreeNode itemsTreeNode = new TreeNode("Items", 14, 14);
			itemsTreeNode.Tag = column.Items;
			gt.Nodes.Add(itemsTreeNode);
		}
        
		#region Action methods
		/// <summary>
		/// With a group or the Groups node selected, this appends a group node; otherwise
		/// NewItemNode adds an item. The key comes from DesignHelper.GetTempKey with the Tags of
		/// the existing group nodes. The label uses the count before adding, so with three groups
		/// the new node reads "(3) ...", matching its position.
		/// </summary>
		private void New()
		{
			if (_buttonBar != null)
			{
				if (treeView.SelectedNode != null)
				{
					Type t = treeView.SelectedNode.Tag.GetType();

					if (t == typeof(ButtonBarGroup) || t == typeof(ButtonBarGroupCollection))
					{
						TreeNode globalTreeNode = null;

						ButtonBarGroup column = new ButtonBarGroup("NewGroup");
						ArrayList keys = new ArrayList(groupsNode.Nodes.Count);
						foreach (TreeNode tn in groupsNode.Nodes) 
						{
							keys.Add(tn.Tag);
						}
						column.Key = DesignHelper.GetTempKey(typeof(ButtonBarGroup), "Group", 1, keys);

						globalTreeNode = new TreeNode("(" + groupsNode.Nodes.Count + ") " + column.Key, 13, 13);
						globalTreeNode.Tag = column;
						column.groupCollection = (ButtonBarGroupCollection) groupsNode.Tag;
						groupsNode.Nodes.Add(globalTreeNode);
						// Selecting here runs treeView_AfterSelect before the Items child is
						// added.
						treeView.SelectedNode = globalTreeNode;
						BuildItemsTreeNode(globalTreeNode, column);
					}
					else
					{
						NewItemNode();
					}
				}
			}
		}

		/// <summary>
		/// Acts only on group or item nodes. Selection first moves to the next sibling, or to the
		/// previous one when the node is last, and then the node is removed. The ButtonBar itself
		/// changes only when CopyTreeToButtonBar rebuilds it from the tree.
		/// </summary>
		private void Delete()
		{
			if (_buttonBar != null && treeView.SelectedNode != null)
			{
				if (treeView.SelectedNode.Tag.GetType() == typeof(ButtonBarGroup))
				{
					TreeNode columnNode = treeView.SelectedNode;
					if (treeView.SelectedNode.NextNode == null)
					{
						treeView.SelectedNode = treeView.SelectedNode.PrevNode;
					}
					else
					{
						treeView.SelectedNode = treeView.SelectedNode.NextNode;
					}

					treeView.Nodes.Remove(columnNode);
				}
				else if (treeView.SelectedNode.Tag.GetType() == typeof(ButtonBarItem))
				{
					TreeNode itemNode = treeView.SelectedNode;
					if (treeView.SelectedNode.NextNode == null)
					{
						treeView.SelectedNode = treeView.SelectedNode.PrevNode;
					}
					else
					{
						treeView.SelectedNode = treeView.SelectedNode.NextNode;
					}

					treeView.Nodes.Remove(itemNode);
				}
			}
		}

		/// <summary>
		/// Draws an etched separator 45 pixels above the client bottom, inset 10 pixels on each
		/// side: a dark line, then a light line one pixel lower. With a client height of 414 these
		/// fall at y 369 and 370.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			Point start = new Point(ClientRectangle.Left + 10, ClientRectangle.Bottom - 45);
			Point end = new Point(ClientRectangle.Right - 10, ClientRectangle.Bottom - 45);
			e.Graphics.DrawLine(SystemPens.ControlDark, start, end);
			start.Offset(0, 1);
			end.Offset(0, 1);
			e.Graphics.DrawLine(SystemPens.ControlLightLight, start, end);
		}

		private void okButton_Click(object sender, EventArgs e)
		{
			// The tree is written back before DialogResult is set and the form closes.
			CopyTreeToButtonBar();

			DialogResult = DialogResult.OK;
			this.Close();
		}
        
		/// <summary>
		/// Takes the group objects from the group nodes in tree order and refills each one's items
		/// from its Items node. It records the current groups' container controls and selected
		/// index, replaces ButtonBar.Groups, and disposes each old container control not held by a
		/// kept group. For example, a group deleted in the tree has its container control disposed
		/// here.
		/// </summary>
		private void CopyTreeToButtonBar()
		{
			ButtonBarGroup[] colTable = new ButtonBarGroup[groupsNode.Nodes.Count];
   
			// Changing the selection runs treeView_AfterSelect, so the property grid moves to the
			// first group before the ButtonBar is rebuilt.
			treeView.SelectedNode = groupsNode.FirstNode;

			for (int i = 0; i < groupsNode.Nodes.Count; i++)
			{
				ButtonBarGroup col = (ButtonBarGroup) groupsNode.Nodes[i].Tag;
				TreeNode itemsTreeNode = groupsNode.Nodes[i].Nodes[0];
				CopyTreeToItems(itemsTreeNode, col);
				colTable[i] = col;
			}

			// The container controls are gathered before Groups.Clear, because afterwards the old
			// groups are no longer reachable through the ButtonBar.
			ArrayList cc = new ArrayList();
			foreach (ButtonBarGroup col in _buttonBar.Groups)
			{
				if (col.ContainerControl != null)
				{
					cc.Add(col.ContainerControl);
				}
			}

			// If no group was selected, the first group is reselected.
			int oldSelectedIndex = 0;
			if (_buttonBar.SelectedGroup != null)
			{
				oldSelectedIndex = _buttonBar.SelectedGroup.Index;
			}

			_buttonBar.Groups.Clear();
			_buttonBar.Groups.AddRange(colTable);

			//Disposing unmarked controls
			bool dispose = true;
			foreach (ButtonBarContainerControl bbcc in cc)
			{
				dispose = true;
				foreach (ButtonBarGroup col in colTable)
				{
					if (col.ContainerControl != null)
					{
						if (col.ContainerControl.Equals(bbcc))
						{
							dispose = false;
							break;
						}
					}
				}

				if (dispose == true)
				{
					bbcc.Dispose();
				}
			}

			// Reselection is by the old position, not by the group object, and any exception from
			// the lookup is ignored so the copy still completes.
			try
			{
				_buttonBar.SelectedGroup = _buttonBar.Groups[oldSelectedIndex];
			}
			catch {}
		}

		/// <summary>
		/// Acts only when the node's Tag is exactly a ButtonBarItemCollection. Each item's
		/// collection field is set to null before the group's Items are cleared and refilled in the
		/// tree's order.
		/// </summary>
		private void CopyTreeToItems(TreeNode tn, ButtonBarGroup col)
		{
			if (tn.Tag.GetType() == typeof(ButtonBarItemCollection))
			{
				ButtonBarItem[] itemTable = new ButtonBarItem[tn.Nodes.Count];
				for (int i = 0; i < tn.Nodes.Count; i++)
				{
					ButtonBarItem item = (ButtonBarItem) tn.Nodes[i].Tag;
					item.collection = null;
					itemTable[i] = item;
				}

				col.Items.Clear();
				col.Items.AddRange(itemTable);
			}
		}

		/// <summary>
		/// Removes from a group's Items every item whose collection field is null.
		/// </summary>
		private void RemoveItemsFromDeletedGroups(ButtonBarGroup buttonBarGroup)
		{
			foreach (ButtonBarItem i in buttonBarGroup.Items)
			{
				if (i.collection == null)
				{
					buttonBarGroup.Items.Remove(i);
				}
			}
		}

		/// <summary>
		/// For each group node, a group with a null groupCollection is removed from
		/// ButtonBar.Groups, and items with a null collection are stripped from it. The form then
		/// closes without setting DialogResult here.
		/// </summary>
		private void GroupsDesigner_Cancel(object sender, EventArgs e)
		{
			ButtonBarGroup buttonBarGroup;

			foreach (TreeNode tn in groupsNode.Nodes)
			{
				buttonBarGroup = (ButtonBarGroup) tn.Tag;
				if (buttonBarGroup.groupCollection == null)
				{
					_buttonBar.Groups.Remove(buttonBarGroup);
				}

				//for Items
				RemoveItemsFromDeletedGroups(buttonBarGroup);
			}

            
			this.Close();
		}
        
		/// <summary>
		/// Removes the selected node and inserts it one place earlier under the same parent, then
		/// reselects it; a node at index 2 goes to 1. Only the tree order changes until
		/// CopyTreeToButtonBar runs.
		/// </summary>
		private void MoveUp()
		{
			if (treeView.SelectedNode.PrevNode != null)
			{
				TreeNode parent = treeView.SelectedNode.Parent;
				TreeNode cur = treeView.SelectedNode;
				int index = treeView.SelectedNode.Index - 1;
				parent.Nodes.Remove(cur);
				parent.Nodes.Insert(index, cur);
				treeView.SelectedNode = cur;
			}
		}

		/// <summary>
		/// The target index is taken before removal. With the node at index 0 of 3, removal leaves
		/// 2 nodes and inserting at 1 puts it after its former next sibling.
		/// </summary>
		private void MoveDown()
		{
			if (treeView.SelectedNode.NextNode != null)
			{
				TreeNode parent = treeView.SelectedNode.Parent;
				TreeNode cur = treeView.SelectedNode;
				int index = treeView.SelectedNode.Index + 1;
				parent.Nodes.Remove(cur);
				parent.Nodes.Insert(index, cur);
				treeView.SelectedNode = cur;
			}
		}

		/// <summary>
		/// Finds the Items node from the selection: a group's child 0, the Items node itself, or an
		/// item's parent. The new item is tagged with that node's collection, keyed by
		/// DesignHelper.GetTempKey from the sibling Tags, and labelled with the count before it is
		/// added.
		/// </summary>
		private void NewItemNode()
		{
			if (_buttonBar != null && treeView.SelectedNode != null)
			{
				TreeNode globalNewNode = null;

				Type t = treeView.SelectedNode.Tag.GetType();

				ButtonBarItem item = new ButtonBarItem("NewItem");
				TreeNode currNode = null;

				if (t == typeof(ButtonBarGroup))
				{
					currNode = treeView.SelectedNode.Nodes[0];
				}
               
				if (t == typeof(ButtonBarItemCollection))
				{
					currNode = treeView.SelectedNode;
				}
				else if (t == typeof(ButtonBarItem))
				{
					currNode = treeView.SelectedNode.Parent;
				}
				ArrayList keys = new ArrayList(currNode.Nodes.Count);
				foreach (TreeNode tn in currNode.Nodes) 
				{
					keys.Add(tn.Tag);
				}
				item.collection = (ButtonBarItemCollection) currNode.Tag;
				item.Key = DesignHelper.GetTempKey(typeof(ButtonBarItem), "Item", 1, keys);

				globalNewNode = new TreeNode("(" + currNode.Nodes.Count + ") " + item.Key, 15, 15);
				globalNewNode.Tag = item;
				currNode.Nodes.Add(globalNewNode);

				treeView.SelectedNode = globalNewNode;

			}
		}

		/// <summary>
		/// Only a change to a property named Text relabels the node, as "(position) new text";
		/// other edits leave the label as it is.
		/// </summary>
		private void propertyGrid_PropertyValueChanged(object sender, PropertyValueChangedEventArgs e)
		{
			if (e.ChangedItem.PropertyDescriptor.Name == "Text")
			{
				treeView.SelectedNode.Text = "(" + treeView.SelectedNode.Index + ") " + e.ChangedItem.Value.ToString();
			}
		}
		#endregion

		#region Events
		/// <summary>
		/// Restores the saved bounds, defaulting to 538 by 352 at 0,0, and fits them to the virtual
		/// screen. For a screen bottom of 1080 with Y 900 and height 352, the bottom 1252
		/// overflows; 900 is greater than 1080 - 1252, so Y becomes 548. Any failure while reading
		/// or casting is ignored and keeps what was applied so far.
		/// </summary>
		private void JanusGroupsDesigner_Load(object sender, System.EventArgs e)
		{
			//Get size from registry
			try
			{
                RegistryKey hkcu = Registry.CurrentUser.CreateSubKey(@"Software\ButtonBar Group Designer");
				Rectangle bounds = Rectangle.Empty;

				bounds.Width = (int) hkcu.GetValue("Width", 538);
				bounds.Height = (int) hkcu.GetValue("Height", 352);
				bounds.Y = (int) hkcu.GetValue("Top", 0);
				bounds.X = (int) hkcu.GetValue("Left", 0);

				Rectangle wa = SystemInformation.VirtualScreen;
				if (bounds.Right > wa.Right)
				{
					bounds.X = bounds.Right - bounds.Width;
				}
				if (bounds.X < wa.Left)
				{
					bounds.X = SystemInformation.VirtualScreen.Left;
				}
				if (bounds.Y + bounds.Height > wa.Bottom)
				{
					if (bounds.Y > wa.Bottom - bounds.Bottom)
					{
						bounds.Y = bounds.Y - bounds.Height;
						if (bounds.Y < SystemInformation.VirtualScreen.Top)
						{
							bounds.Y = SystemInformation.VirtualScreen.Top;
						}
					}
					else
					{
						bounds.Height = wa.Bottom - bounds.Bottom;
					}
				}
				Bounds = bounds;
				WindowState = (FormWindowState) hkcu.GetValue("WindowState", FormWindowState.Normal);
			}
			catch
			{}
			
		    // These settings differ from those in InitializeComponent and replace them on load.
		    propertyGrid.CommandsVisibleIfAvailable = false;
			propertyGrid.PropertySort = PropertySort.Alphabetical;
            propertyGrid.ToolbarVisible = true;

			// Selecting the root runs treeView_AfterSelect, which shows the ButtonBar in the
			// property grid.
			treeView.SelectedNode = treeView.Nodes[0];
			treeView.Nodes[0].Expand();
		}
       
		/// <summary>
		/// Both OK and Cancel call Close, so the size, position and state are saved under the same
		/// key either way, and errors are ignored.
		/// </summary>
		private void JanusGroupsDesigner_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			//save size to registry
			try
			{
				RegistryKey hkcu = Registry.CurrentUser.CreateSubKey(@"Software\ButtonBar Group Designer");

				hkcu.SetValue("Width",  Width);
				hkcu.SetValue("Height", Height);
				hkcu.SetValue("Top", Top);
				hkcu.SetValue("Left", Left);
				hkcu.SetValue("WindowState", WindowState);
			}
			catch 
			{} 
		}

		/// <summary>
		/// Dispatches on the button's position, which follows the AddRange order in
		/// InitializeComponent: New, Delete, Clear, separator, Up, Down. Reordering those buttons
		/// needs these cases changed too. Clear empties only the selected node's children in the
		/// tree.
		/// </summary>
		private void bottomToolBar_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			int index = bottomToolBar.Buttons.IndexOf(e.Button);

			switch (index)
			{
				case 0:
					New();
					break;
				case 1:
					Delete();
					break;
				case 2:
					treeView.SelectedNode.Nodes.Clear();
					break;
				case 3:
					return;
				case 4:
					MoveUp();
					break;
				case 5:
					MoveDown();
					break;
				default:
					return;
			}
		}

		private void mainTab_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// previousTab still holds the tab being left here, because CurrentTab updates it only
			// after this check.
			if (previousTab != classicIntefaceTabPage)
			{
				CopyTreeToButtonBar();
			}
			CurrentTab = mainTab.SelectedTab;
		}
        
		#endregion
		#region Properties
		/// <summary>
		/// The old panel's SelectTab handler is removed and the panel disposed. The new one is
		/// docked, given the ButtonBar, hooked and added to mainTab.SelectedTab, so it must be set
		/// while its target tab is selected.
		/// </summary>
		private IButtonBarEditorPage CurrentPanel
		{
			get { return _currentPanel; }
			set
			{
				if (_currentPanel != value)
				{
					if (_currentPanel != null)
					{
						_currentPanel.SelectTab -= new EventHandler(GotoProperties);
						_currentPanel.Dispose();
					}

					_currentPanel = value;
					if (_currentPanel != null)
					{
						_currentPanel.Dock = DockStyle.Fill;
						_currentPanel.ButtonBar = _buttonBar;
						_currentPanel.SelectTab += new EventHandler(GotoProperties);
						mainTab.SelectedTab.Controls.Add((Control)_currentPanel);
					}
				}
			}
		}
		#region Layout
		/// <summary>
		/// While the classic page is active this does nothing. Otherwise it writes the tree back,
		/// and if the chosen layout differs it lets the current panel veto the change through
		/// CommitChanges. It then drops the panel, calls Update on the old layout, switches
		/// CurrentLayout and rebuilds the tree. The "(None)" entry has a null value.
		/// </summary>
		private void cbLayouts_SelectedValueChanged(object sender, System.EventArgs e)
		{
			if (previousTab == classicIntefaceTabPage)
			{
				return;
			}

			CopyTreeToButtonBar();

			if (_buttonBar.CurrentLayout != (ButtonBarLayout)cbLayouts.SelectedValue)
			{
				if (_currentPanel != null && !this.CurrentPanel.CommitChanges())
				{
					return;
				}
				CurrentPanel = null;

				if (_buttonBar.CurrentLayout != null)
				{
					_buttonBar.CurrentLayout.Update();
				}

				_buttonBar.CurrentLayout = (ButtonBarLayout)cbLayouts.SelectedValue;
				RefreshTree();
			}
		}

		/// <summary>
		/// Updates the combo box used to display the current layout of the buttonbar
		/// </summary>
		private void UpdateCurrentLayoutPanel()
		{
			// The handler is detached while DataSource is replaced, then reattached before the
			// selection is set, so that last assignment can run cbLayouts_SelectedValueChanged.
			cbLayouts.SelectedValueChanged -= new EventHandler(this.cbLayouts_SelectedValueChanged);
           
			ArrayList layouts = new ArrayList();
			layouts.Add(new ON(null, "(None)"));
			BuildLayoutsTree(layouts, _buttonBar.Layouts, 0);

			cbLayouts.ValueMember = "BBobj";
			cbLayouts.DisplayMember = "Display";
			cbLayouts.DataSource = layouts;

			cbLayouts.SelectedValueChanged += new EventHandler(this.cbLayouts_SelectedValueChanged);

			if (_buttonBar.CurrentLayout != null)
			{
				cbLayouts.SelectedValue = _buttonBar.CurrentLayout;
			}
			else
			{
				cbLayouts.SelectedIndex = 0;
			}
		}

		/// <summary>
		/// Adds layouts depth first, each parent before its children, indented three spaces per
		/// level. A layout at index 1 of a child collection reads "   (1) Key=...", with the index
		/// taken within its own collection.
		/// </summary>
		private void BuildLayoutsTree(ArrayList layouts, ButtonBarLayoutCollection layoutsCaca, int nivel)
		{
			foreach(ButtonBarLayout layout in layoutsCaca)
			{
				layouts.Add(new ON(layout, new string(' ',nivel*3) + LayoutString(layoutsCaca.IndexOf(layout), layout)));
				BuildLayoutsTree(layouts, layout.ChildLayouts, nivel+1);
			}
		}

		private string LayoutString(int i, ButtonBarLayout ds)
		{
			return "("+ i + ") Key=\"" + ds.Key + "\"";
		}

		private void ShowLayouts()
		{
			cbLayouts.Visible = true;
			RefreshTree();
		}

		/// <summary>
		/// Rebuilds the tree and selects the root node, which refreshes the property grid through
		/// treeView_AfterSelect.
		/// </summary>
		private void RefreshTree()
		{
			CopyButtonBarToTree();
			treeView.SelectedNode = treeView.Nodes[0];
		}
		#endregion
		/// <summary>
		/// This handles the hosted panel's SelectTab event. Changing SelectedTab raises
		/// SelectedIndexChanged, which runs the usual tab-switch path.
		/// </summary>
		private void GotoProperties(object sender, System.EventArgs e)
		{
			mainTab.SelectedTab = propertiesTabPage;
		}
		/// <summary>
		/// If the current panel refuses CommitChanges, the previous tab is reselected and nothing
		/// else changes. Otherwise the switch on Name creates a LayoutManagerPage for the classic
		/// page, or rebuilds the tree and layout combo for the properties page.
		/// </summary>
		private TabPage CurrentTab
		{
			get { return previousTab; }
			set
			{
				if (previousTab != value)
				{
					if (_currentPanel != null && !_currentPanel.CommitChanges())
					{
						mainTab.SelectedTab = previousTab;
						return;
					}
					previousTab = value;

					switch (previousTab.Name)
					{
						case "classicIntefaceTabPage":
							CurrentPanel = new LayoutManagerPage();
							break;
                       
						case "propertiesTabPage":
							CopyButtonBarToTree();
							UpdateCurrentLayoutPanel();
							break;

						default:
							CurrentPanel = null;
							break;
					}
				}
			}
		}
		#endregion
		#endregion
	}
}
