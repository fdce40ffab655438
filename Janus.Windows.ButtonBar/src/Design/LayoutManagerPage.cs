/*
 * Shows a button bar's layouts as a tree and lets the user create, copy, delete, apply, load and
 * save them, with the selected layout editable in a property grid. Assigning the bar through the
 * editor-page interface calls RefreshTree, which builds nodes recursively with CreateNode and
 * stores each layout in its node's Tag. Selection changes update the property grid and, through
 * UpdateButtons, which buttons are enabled. Each editing handler changes the bar's layout
 * collections directly, then rebuilds the tree and reselects a node through SelectLayout and
 * FindNode. Applying a layout makes it the bar's CurrentLayout and raises the SelectTab event.
 */
namespace Janus.Windows.ButtonBar.Design
{
  using System;
  using System.ComponentModel;
  using System.Drawing;
  using System.IO;
  using System.Resources;
  using System.Windows.Forms;
  using Janus.Windows.ButtonBar.Internal;
  using System.Xml.Serialization;

  internal class LayoutManagerPage : UserControl, IButtonBarEditorPage
  {
    #region  Designer-Generated Code 
    private ImageList imageList;
    private SaveFileDialog saveFileDialog;
    private ToolBar toolBar;
    private ToolBarButton loadButton;
    private ToolBarButton saveButton;
    private OpenFileDialog openFileDialog;
    private TreeView layoutTree;
    private Splitter splitter;
    private Panel panel;
    private Button newChildButton;
    private PropertyGrid propertyGrid;
    private Button deleteButton;
    private Button saveCurrentButton;
    private Button copyButton;
    private Button newLayoutButton;
    private Button useLayoutButton;
    private IContainer components;
    internal LayoutManagerPage()
    {
      InitializeComponent();
    }
    protected override void Dispose(bool disposing)
    {
      if (disposing && this.components != null)
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
      this.components = new Container();
      ResourceManager resources = new ResourceManager(typeof(Janus.Windows.ButtonBar.Design.LayoutManagerPage));
      this.imageList = new ImageList(this.components);
      this.saveFileDialog = new SaveFileDialog();
      this.toolBar = new ToolBar();
      this.loadButton = new ToolBarButton();
      this.saveButton = new ToolBarButton();
      this.openFileDialog = new OpenFileDialog();
      this.layoutTree = new TreeView();
      this.splitter = new Splitter();
      this.panel = new Panel();
      this.newChildButton = new Button();
      this.propertyGrid = new PropertyGrid();
      this.deleteButton = new Button();
      this.saveCurrentButton = new Button();
      this.copyButton = new Button();
      this.newLayoutButton = new Button();
      this.useLayoutButton = new Button();
      this.panel.SuspendLayout();
      SuspendLayout();
      this.imageList.ColorDepth = ColorDepth.Depth8Bit;
      this.imageList.ImageSize = new Size(16, 16);
      this.imageList.ImageStream = (ImageListStreamer)resources.GetObject("cs.ImageStream");
      this.imageList.TransparentColor = Color.Transparent;
      this.saveFileDialog.CreatePrompt = true;
      this.saveFileDialog.DefaultExt = "xml";
      this.saveFileDialog.Filter = "XML Files|*.xml|All files|*.*";
      this.saveFileDialog.Title = "Save as";
      this.toolBar.Appearance = ToolBarAppearance.Flat;
      this.toolBar.Buttons.AddRange(new ToolBarButton[] { loadButton, saveButton });
      this.toolBar.Divider = false;
      this.toolBar.DropDownArrows = true;
      this.toolBar.ImageList = this.imageList;
      this.toolBar.Location = new Point(2, 2);
      this.toolBar.Name = "toolBar1";
      this.toolBar.ShowToolTips = true;
      this.toolBar.Size = new Size(645, 23);
      this.toolBar.TabIndex = 13;
      this.toolBar.TextAlign = ToolBarTextAlign.Right;
      this.toolBar.Wrappable = false;
      this.toolBar.ButtonClick += new ToolBarButtonClickEventHandler(this.ToolBar_ButtonClick);
      this.loadButton.ImageIndex = 0;
      this.loadButton.Text = "Load layouts...";
      this.saveButton.ImageIndex = 1;
      this.saveButton.Text = "Save layouts...";
      this.openFileDialog.AddExtension = false;
      this.openFileDialog.Filter = "XML Files|*.xml|All files|*.*";
      this.layoutTree.BorderStyle = BorderStyle.None;
      this.layoutTree.Dock = DockStyle.Left;
      this.layoutTree.FullRowSelect = true;
      this.layoutTree.HideSelection = false;
      this.layoutTree.ImageList = this.imageList;
      this.layoutTree.Location = new Point(2, 25);
      this.layoutTree.Name = "treeView1";
      this.layoutTree.Size = new Size(272, 290);
      this.layoutTree.TabIndex = 14;
      this.layoutTree.DoubleClick += new EventHandler(this.LayoutTree_DoubleClick);
      this.layoutTree.AfterSelect += new TreeViewEventHandler(this.LayoutTree_AfterSelect);
      this.splitter.Location = new Point(274, 25);
      this.splitter.Name = "splitter1";
      this.splitter.Size = new Size(4, 290);
      this.splitter.TabIndex = 23;
      this.splitter.TabStop = false;
      this.panel.Controls.AddRange(new Control[] {
                                                newChildButton,
                                                propertyGrid,
                                                deleteButton,
                                                saveCurrentButton,
                                                copyButton,
                                                newLayoutButton,
                                                useLayoutButton});
      this.panel.Dock = DockStyle.Fill;
      this.panel.Location = new Point(278, 25);
      this.panel.Name = "panel1";
      this.panel.Size = new Size(369, 290);
      this.panel.TabIndex = 24;
      this.newChildButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.newChildButton.FlatStyle = FlatStyle.Flat;
      this.newChildButton.Location = new Point(240, 60);
      this.newChildButton.Name = "newErrorButton";
      this.newChildButton.Size = new Size(124, 24);
      this.newChildButton.TabIndex = 29;
      this.newChildButton.Text = "NewError";
      this.newChildButton.TextAlign = ContentAlignment.MiddleLeft;
      this.newChildButton.Click += new EventHandler(this.NewChildButton_Click);
      this.propertyGrid.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
      this.propertyGrid.CommandsVisibleIfAvailable = true;
      this.propertyGrid.HelpVisible = false;
      this.propertyGrid.LargeButtons = false;
      this.propertyGrid.LineColor = SystemColors.ControlLight;
      this.propertyGrid.Location = new Point(2, 2);
      this.propertyGrid.Name = "propertyGrid1";
      this.propertyGrid.PropertySort = PropertySort.Alphabetical;
      this.propertyGrid.Size = new Size(233, 287);
      this.propertyGrid.TabIndex = 28;
      this.propertyGrid.Text = "propertyGrid1";
      this.propertyGrid.ToolbarVisible = false;
      this.propertyGrid.ViewBackColor = SystemColors.Window;
      this.propertyGrid.ViewForeColor = SystemColors.WindowText;
      this.deleteButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.deleteButton.FlatStyle = FlatStyle.Flat;
      this.deleteButton.Location = new Point(240, 112);
      this.deleteButton.Name = "newFolderButton";
      this.deleteButton.Size = new Size(124, 24);
      this.deleteButton.TabIndex = 26;
      this.deleteButton.Text = "Delete Layout";
      this.deleteButton.TextAlign = ContentAlignment.MiddleLeft;
      this.deleteButton.Click += new EventHandler(this.DeleteButton_Click);
      this.saveCurrentButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.saveCurrentButton.Enabled = false;
      this.saveCurrentButton.FlatStyle = FlatStyle.Flat;
      this.saveCurrentButton.Location = new Point(240, 8);
      this.saveCurrentButton.Name = "newRootButton";
      this.saveCurrentButton.Size = new Size(124, 24);
      this.saveCurrentButton.TabIndex = 25;
      this.saveCurrentButton.Text = "NewRoot Layout";
      this.saveCurrentButton.TextAlign = ContentAlignment.MiddleLeft;
      this.saveCurrentButton.Click += new EventHandler(this.SaveCurrentButton_Click);
      this.copyButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.copyButton.FlatStyle = FlatStyle.Flat;
      this.copyButton.Location = new Point(240, 86);
      this.copyButton.Name = "copyButton";
      this.copyButton.Size = new Size(124, 24);
      this.copyButton.TabIndex = 24;
      this.copyButton.Text = "Copy Layout...";
      this.copyButton.TextAlign = ContentAlignment.MiddleLeft;
      this.copyButton.Click += new EventHandler(this.CopyButton_Click);
      this.newLayoutButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.newLayoutButton.FlatStyle = FlatStyle.Flat;
      this.newLayoutButton.Location = new Point(240, 34);
      this.newLayoutButton.Name = "newLayoutButton";
      this.newLayoutButton.Size = new Size(124, 24);
      this.newLayoutButton.TabIndex = 23;
      this.newLayoutButton.Text = "New Layout...";
      this.newLayoutButton.TextAlign = ContentAlignment.MiddleLeft;
      this.newLayoutButton.Click += new EventHandler(this.NewLayoutButton_Click);
      this.useLayoutButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
      this.useLayoutButton.FlatStyle = FlatStyle.Flat;
      this.useLayoutButton.Location = new Point(240, 138);
      this.useLayoutButton.Name = "useLayoutButton";
      this.useLayoutButton.Size = new Size(124, 24);
      this.useLayoutButton.TabIndex = 27;
      this.useLayoutButton.Text = "UseLayout";
      this.useLayoutButton.TextAlign = ContentAlignment.MiddleLeft;
      this.useLayoutButton.Click += new EventHandler(this.UseLayoutButton_Click);
      this.Controls.AddRange(new Control[] { panel, splitter, layoutTree, toolBar });
      this.DockPadding.All = 2;
      this.Font = new Font("Verdana", 8.25f, FontStyle.Regular, GraphicsUnit.Point, ((System.Byte)(0)));
      this.Name = "ButtonBarLayoutUI";
      Size = new Size(649, 317);
      this.panel.ResumeLayout(false);
      ResumeLayout(false);
    }
    #endregion
    private ButtonBar buttonBar;
    /// <summary>
    /// The tree is rebuilt only when a different bar instance is assigned, so assigning the same
    /// bar again keeps the current tree and selection.
    /// </summary>
    ButtonBar IButtonBarEditorPage.ButtonBar
    {
      get
      {
        return this.buttonBar;
      }
      set
      {
        if (value != this.buttonBar)
        {
          buttonBar = value;
          RefreshTree();
        }
      }
    }
    /// <summary>
    /// Every handler writes straight into the bar's layout collections, so nothing is pending here
    /// and success is always reported.
    /// </summary>
    bool IButtonBarEditorPage.CommitChanges()
    {
      return true;
    }
    /// <summary>
    /// The tree is cleared and rebuilt from scratch, so callers must reselect a node afterwards if
    /// they need one other than the default.
    /// </summary>
    private void RefreshTree()
    {
      layoutTree.Nodes.Clear();
      ButtonBarLayout layout = buttonBar.CurrentLayout;
      // With no current layout, the object returned by GetLayout is shown as an extra top-level
      // node using image 3. It is selected, and saveCurrentButton is enabled so it can be stored
      // under a key.
      if (layout == null)
      {
        layout = buttonBar.GetLayout();
        TreeNode node = CreateNode(layout);
        node.ImageIndex = 3;
        node.SelectedImageIndex = 3;

        this.layoutTree.Nodes.Add(node);
        this.saveCurrentButton.Enabled = true;
        this.layoutTree.SelectedNode = node;
      }
      else
      {
        this.saveCurrentButton.Enabled = false;
      }
      // Saved top-level layouts follow, each with its whole child subtree.
      foreach (ButtonBarLayout child in this.buttonBar.Layouts)
      {
        this.layoutTree.Nodes.Add(this.CreateNode(child));
      }
      if (this.buttonBar.CurrentLayout != null)
      {
        SelectLayout(this.buttonBar.CurrentLayout);
      }
      layoutTree.Focus();
      this.UpdateButtons();
    }
    /// <summary>
    /// Node text is the layout's index in its parent collection, a dash, a space and its key. For
    /// example, a layout keyed "Dark" at index 2 shows as "2- Dark". A layout with no parent
    /// collection shows "&lt;ROOT&gt;". Image 2 marks an ordinary layout and image 3 the current
    /// one. Children are added recursively and each node is expanded.
    /// </summary>
    private TreeNode CreateNode(ButtonBarLayout layout)
    {
      string text = "";
      TreeNode node;
      if (layout.ParentCollection == null)
      {
        text = "<ROOT>";
      }
      else
      {
        text = layout.ParentCollection.IndexOf(layout) + "-" + " " + layout.Key;
      }

      node = new TreeNode(text, 2, 2);
      if (layout.IsCurrentLayout)
      {
        node.SelectedImageIndex = 3;
        node.ImageIndex = 3;
      }
      node.Tag = layout;
      foreach (ButtonBarLayout child in layout.ChildLayouts)
      {
        node.Nodes.Add(this.CreateNode(child));
      }
      node.Expand();
      return node;
    }
    /// <summary>
    /// Only a layout that sits in a parent collection is removed. For a parentless node the tree is
    /// just rebuilt.
    /// </summary>
    private void DeleteButton_Click(object sender, EventArgs e)
    {
      if (this.layoutTree.SelectedNode != null)
      {
        TreeNode node = layoutTree.SelectedNode;
        ButtonBarLayout layout = (ButtonBarLayout)node.Tag;
        if (layout.ParentCollection != null)
        {
          layout.ParentCollection.Remove(layout);
        }
        this.RefreshTree();
        this.UpdateButtons();
      }
    }
    /// <summary>
    /// The layout from GetLayout is added to the top-level collection before its key is set. If
    /// setting the key throws, the first free "LayoutN" key is used instead, and the new layout
    /// becomes current.
    /// </summary>
    private void SaveCurrentButton_Click(object sender, EventArgs e)
    {
      SetKeyForm dialog = new SetKeyForm();
      dialog.Key = "";

      if (dialog.ShowDialog() == DialogResult.OK)
      {
        ButtonBarLayout layout = this.buttonBar.GetLayout();
        this.buttonBar.Layouts.Add(layout);


        try
        {
          layout.Key = dialog.Key;
        }
        catch
        {
          int number = 1;
          // For example, if Layout1 and Layout2 exist, the loop stops at 3 and the key becomes
          // "Layout3".
          while (this.buttonBar.Layouts.Contains("Layout" + number))
          {
            number++;
          }
          layout.Key = "Layout" + number;
        }
        this.buttonBar.CurrentLayout = layout;
        this.RefreshTree();
      }
      dialog.Dispose();
    }
    /// <summary>
    /// Delete behaves like the delete button.
    /// </summary>
    private void LayoutTree_KeyDown(object sender, KeyEventArgs e)
    {
      if (e.KeyCode == Keys.Delete)
      {
        this.DeleteButton_Click(null, EventArgs.Empty);
      }
    }
    /// <summary>
    /// If the selected layout is current, Update is called on it before it is cloned. The copy is
    /// keyed "Copy of X". If that key is already taken in the same collection, the first free
    /// number is appended: "Copy of X1", then "Copy of X2". The copy becomes current, and any
    /// exception is shown in a message box.
    /// </summary>
    private void CopyButton_Click(object sender, EventArgs e)
    {
      try
      {
        TreeNode node = layoutTree.SelectedNode;
        if (node != null)
        {
          ButtonBarLayout layout = (ButtonBarLayout)node.Tag;
          if (layout == this.buttonBar.CurrentLayout)
          {
            layout.Update();
          }
          ButtonBarLayout copy = (ButtonBarLayout)layout.Clone();
          copy.Key = "Copy of " + layout.Key;
          if (layout.ParentCollection.Contains(copy.Key))
          {
            int number = 1;
            while (layout.ParentCollection.Contains(copy.Key + number))
            {
              number++;
            }
            copy.Key = copy.Key + number;
          }
          layout.ParentCollection.Add(copy);
          this.buttonBar.CurrentLayout = copy;
          this.RefreshTree();
        }
      }
      catch (Exception ex)
      {
        MessageBox.Show(ex.ToString());
      }
    }
    /// <summary>
    /// A parentless node only raises SelectTab. Otherwise, when there is no current layout the user
    /// must confirm before the change. When there is one, it is updated first. The chosen layout
    /// then becomes current and SelectTab is raised.
    /// </summary>
    private void UseLayoutButton_Click(object sender, EventArgs e)
    {
      try
      {
        TreeNode node = layoutTree.SelectedNode;
        if (node != null)
        {
          ButtonBarLayout layout = (ButtonBarLayout)node.Tag;
          if (layout.ParentCollection == null)
          {
            OnSelectTab(EventArgs.Empty);
          }
          else
          {
            if (this.buttonBar.CurrentLayout == null)
            {
              if (MessageBox.Show("The CurrentLayout properties had been modified\nbut they had never beeen applied.\nDo you really want to change ?", "Janus ButtonBar",
                MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) == DialogResult.Cancel)
                return;
            }
            else
            {
              this.buttonBar.CurrentLayout.Update();
            }
            this.buttonBar.CurrentLayout = layout;
            OnSelectTab(EventArgs.Empty);
          }
        }
      }
      catch (Exception ex)
      {
        MessageBox.Show(ex.ToString());
      }
    }
    /// <summary>
    /// Double-clicking applies the layout only when the Use button is enabled, which means a node
    /// is selected.
    /// </summary>
    private void LayoutTree_DoubleClick(object sender, EventArgs e)
    {
      if (this.useLayoutButton.Enabled)
        UseLayoutButton_Click(this.useLayoutButton, EventArgs.Empty);
    }
    /// <summary>
    /// Loading passes the chosen file's stream to the bar and rebuilds the tree. Saving writes all
    /// layouts to the stream and closes it.
    /// </summary>
    private void ToolBar_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
    {
      if (e.Button == this.loadButton)
      {
        if (this.openFileDialog.ShowDialog(this) == DialogResult.OK)
        {
          Stream stream = this.openFileDialog.OpenFile();
          this.buttonBar.LoadLayoutFile(stream);
          this.RefreshTree();
        }
      }
      else if (e.Button == this.saveButton)
      {
        if (this.saveFileDialog.ShowDialog(this) == DialogResult.OK)
        {
          Stream stream = this.saveFileDialog.OpenFile();
          this.buttonBar.SaveLayoutFile(stream);
          stream.Close();
        }
      }
    }
    /// <summary>
    /// The key uses the first free number among top-level layouts only, for example "Layout1" when
    /// the collection is empty.
    /// </summary>
    private void NewLayoutButton_Click(object sender, EventArgs e)
    {
      ButtonBarLayout layout = new ButtonBarLayout();
      int number = 1;
      while (this.buttonBar.Layouts.Contains("Layout" + number))
      {
        number++;
      }
      layout.Key = "Layout" + number;
      this.buttonBar.Layouts.Add(layout);
      this.RefreshTree();
      this.SelectLayout(layout);
    }

    /// <summary>
    /// This is the key for the SelectTab handler in the control's shared Events list.
    /// </summary>
    private static object SelectTabEvent = new object();
    event EventHandler IButtonBarEditorPage.SelectTab
    {
      add
      {
        base.Events.AddHandler(SelectTabEvent, value);
      }
      remove
      {
        base.Events.RemoveHandler(SelectTabEvent, value);
      }
    }
    private void OnSelectTab(EventArgs e)
    {
      EventHandler handler = base.Events[SelectTabEvent] as EventHandler;

      if (handler != null)
      {
        handler(this, e);
      }
    }

    /// <summary>
    /// The grid shows the selected layout only when it has a parent collection. A parentless node
    /// clears the grid.
    /// </summary>
    private void LayoutTree_AfterSelect(object sender, TreeViewEventArgs e)
    {
      if (layoutTree.SelectedNode == null || ((ButtonBarLayout)layoutTree.SelectedNode.Tag).ParentCollection == null)
      {
        propertyGrid.SelectedObject = null;
      }
      else
      {
        propertyGrid.SelectedObject = layoutTree.SelectedNode.Tag;
      }
      this.UpdateButtons();
    }
    private void UpdateButtons()
    {
      bool hasSelection = (this.layoutTree.SelectedNode != null);
      this.copyButton.Enabled = hasSelection;
      this.useLayoutButton.Enabled = hasSelection;
      // Delete is enabled on the same condition that DeleteButton_Click uses to actually remove a
      // layout.
      this.deleteButton.Enabled = (hasSelection && ((ButtonBarLayout)layoutTree.SelectedNode.Tag).ParentCollection != null);
      this.newChildButton.Enabled = hasSelection;

    }
    /// <summary>
    /// Free numbers are checked only among the selected parent's children, so the same "LayoutN"
    /// key can also appear under another parent or at the top level.
    /// </summary>
    private void NewChildButton_Click(object sender, EventArgs e)
    {
      if (this.layoutTree.SelectedNode != null)
      {
        ButtonBarLayout
          parent = (ButtonBarLayout)layoutTree.SelectedNode.Tag,
          layout = new ButtonBarLayout();
        int number = 1;
        while (parent.ChildLayouts.Contains("Layout" + number))
        {
          number++;
        }
        layout.Key = "Layout" + number;
        parent.ChildLayouts.Add(layout);
        this.RefreshTree();
        this.SelectLayout(layout);
      }
    }
    private void SelectLayout(ButtonBarLayout layout)
    {
      TreeNode node = FindNode(layoutTree.Nodes, layout);
      layoutTree.SelectedNode = node;
    }
    /// <summary>
    /// This is a depth-first search that matches by reference. It returns null if the layout is not
    /// in the tree, and SelectLayout then clears the selection.
    /// </summary>
    private TreeNode FindNode(TreeNodeCollection nodes, ButtonBarLayout layout)
    {
      foreach (TreeNode node in nodes)
      {
        if ((ButtonBarLayout)node.Tag == layout)
        {
          return node;
        }
        TreeNode found = this.FindNode(node.Nodes, layout);
        if (found != null)
        {
          return found;
        }
      }
      return null;
    }
  }
}
