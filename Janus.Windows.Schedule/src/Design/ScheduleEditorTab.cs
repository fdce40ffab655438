/*
 * Shows a designer tab with two panes: on the left, a Schedule laid out as a tree of its fields,
 * format conditions, owners, stored filters, working hours and styles; on the right, an editor
 * page for the selected node. A combo switches the schedule's current layout. Assigning the
 * Schedule fills the layouts combo, rebuilds the tree and selects the root. Each node's Tag holds
 * the object it stands for, and all lookups compare Tags by reference. Selection changes go
 * through SetSelectedItem, which lets the current page commit before it is replaced; pages report
 * back through their SelectedObjectChanged and RefreshTree events.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule.Design
{
	[ToolboxItem(false)]
    internal class ScheduleEditorTab : System.Windows.Forms.UserControl, IDesignerTab
	{
        // Events.
        static object EVENT_SELECTTAB = new object();
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label layoutsLabel;
        private System.Windows.Forms.ComboBox layoutsCombo;
        private System.Windows.Forms.ImageList iconsList;
        private System.Windows.Forms.ImageList treeImages;
        private System.Windows.Forms.Label headerCaption;
        private System.Windows.Forms.Panel containerPanel;
        private System.Windows.Forms.Panel editorContainer;
        private System.Windows.Forms.Splitter splitter;
        private System.Windows.Forms.TreeView tree;
        /// <summary>
        /// Set only through IDesignerTab.Schedule; the layout, tree and combo code dereference it
        /// without null checks.
        /// </summary>
        private Schedule schedule;
        /// <summary>
        /// The Tag of the selected tree node, which is the object handed to the editor page.
        /// </summary>
        private object selectedItem;
        /// <summary>
        /// The page is also a Control hosted in editorContainer; this tab disposes it when it is
        /// replaced.
        /// </summary>
        private IDesignerEditorPage currentEditor;
        internal ScheduleEditorTab()
		{
			InitializeComponent();
	}

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
		
        Schedule IDesignerTab.Schedule {
            get { return schedule; }
            set {
                // The comparison is by reference, so assigning the same schedule again does not
                // reload the view.
                if (schedule != value) {
                    schedule = value;
                    LoadSchedule();
                }
            }
        }
        /// <summary>
        /// Returns false when the page refuses to commit, and true when no page is open.
        /// </summary>
        bool IDesignerTab.CommitChanges() {
            if (currentEditor != null)
                return currentEditor.CommitChanges();
            return true;
        }
        void IDesignerTab.Unload()        {
            if (currentEditor != null)
                currentEditor.Unload();
        }
        /// <summary>
        /// The handler is detached while DataSource is bound, so binding cannot switch the layout.
        /// It is reattached before the current layout is selected; that selection then matches
        /// schedule.CurrentLayout, so the handler does nothing. When CurrentLayout is null,
        /// SelectedIndex -1 gives a null value, which also matches.
        /// </summary>
        private void FillLayouts() {
            layoutsCombo.SelectedValueChanged -= new EventHandler(LayoutsComboSelectedValueChanged);
            ArrayList  layoutItems = new ArrayList();
            // The first entry carries a null value, so picking it sets CurrentLayout to null.
            layoutItems.Add(new ON(null, "(none)"));
            AddLayouts(layoutItems, schedule.Layouts, 0);
            layoutsCombo.ValueMember = "Value";
            layoutsCombo.DisplayMember = "Text";
            layoutsCombo.DataSource = layoutItems;
            layoutsCombo.SelectedValueChanged += new EventHandler(LayoutsComboSelectedValueChanged);
            if (schedule.CurrentLayout != null)
                layoutsCombo.SelectedValue = schedule.CurrentLayout;
            else
                layoutsCombo.SelectedIndex = -1;
        }
        /// <summary>
        /// Flattens the layout hierarchy depth-first, indenting three spaces per level. For
        /// example, top-level layout "A" at index 0 becomes "#0 - A ", and its first child "B"
        /// becomes "   #0 - B ".
        /// </summary>
        private void AddLayouts(ArrayList layoutItems, ScheduleLayoutCollection layouts, int level) {
            foreach (ScheduleLayout layout in layouts) {
                // IndexOf gives the position within the layout's own collection, so numbering
                // restarts at 0 in each child list.
                layoutItems.Add(new ON(layout, new string(' ', level * 3) + GetLayoutText(layouts.IndexOf(layout), layout)));
                AddLayouts(layoutItems, layout.ChildLayouts, level + 1);
            }
        }
        private string GetLayoutText(int index, ScheduleLayout layout) {
            return "#" + index + " - " + layout.Key + " ";
        }
        private void LoadSchedule() {
            this.layoutsLabel.Visible = true;
            this.layoutsCombo.Visible = true;
            FillLayouts();
            this.headerCaption.Text = "&Schedule";
            ResetView();
        }
        /// <summary>
        /// Clears the selection first, which commits and drops the open page, then rebuilds the
        /// tree. Selecting the root raises AfterSelect, which opens the schedule's page. If the
        /// commit is refused, the previous selectedItem is kept.
        /// </summary>
        private void ResetView() {
            SetSelectedItem(null);
            BuildTree();
            SelectNode(schedule);
        }
        private void SelectNode(object value) {
            SelectNode(tree.Nodes, value);
        }
        /// <summary>
        /// Searches depth-first for the first node whose Tag is the same reference. It returns
        /// false when nothing matches, so callers can fall back to another node.
        /// </summary>
        private bool SelectNode(TreeNodeCollection nodes, object value) {
            foreach (TreeNode node in nodes) {
                if (node.Tag == value) {
                    node.EnsureVisible();
                    tree.SelectedNode = node;
                    return true;
                }
                if (SelectNode(node.Nodes, value))
                    return true;
            }
            return false;
        }
        /// <summary>
        /// Width is set to 0 and then restored, which leaves the size unchanged but puts the
        /// control through a resize after the rebuild.
        /// </summary>
        private void BuildTree() {
            tree.Nodes.Clear();
            tree.Nodes.Add(CreateNode(schedule));
            int width = tree.Width;
            tree.Width = 0;
            tree.Width = width;
        }
        /// <summary>
        /// Dispatches on runtime type. The value must be one of the listed types for a node to be
        /// built; the Tag set afterwards is what selection uses to map a node back to its object.
        /// </summary>
        private TreeNode CreateNode(object value) {
            TreeNode node = null;
            if (value is Schedule)
                node = CreateScheduleNode((Schedule)value);
            else if (value is ScheduleFieldCollection)
                node = CreateFieldsNode((ScheduleFieldCollection)value);
            else if (value is ScheduleFormatConditionCollection)
                node = CreateFormatConditionsNode((ScheduleFormatConditionCollection)value);
            else if (value is ScheduleAppointmentOwnerCollection)
                node = CreateOwnersNode((ScheduleAppointmentOwnerCollection)value);
            else if (value is ScheduleFormatStyle)
                node = CreateStyleNode((ScheduleFormatStyle)value);
            else if (value is ScheduleStoredFilterCollection)
                node = CreateStoredFiltersNode((ScheduleStoredFilterCollection)value);
            else if (value is WorkingHoursSchema)
                node = CreateWorkingHoursNode((WorkingHoursSchema)value);
            else if (value is ScheduleHourRangeCollection)
                node = CreateHourRangesNode((ScheduleHourRangeCollection)value);
            else if (value is WorkingHourExceptionCollection)
                node = CreateExceptionsNode((WorkingHourExceptionCollection)value);
            node.Tag = value;
            return node;
        }
        private TreeNode CreateStyleNode(ScheduleFormatStyle value) {
            // The image index chooses an icon from treeImages; each node kind uses its own index.
            TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 5, 5);
            return node;
        }
        private TreeNode CreateStoredFiltersNode(ScheduleStoredFilterCollection value) {
            TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 7, 7);
            return node;
        }
        private TreeNode CreateOwnersNode(ScheduleAppointmentOwnerCollection value) {
            TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 6, 6);
            return node;
        }
        /// <summary>
        /// Child nodes are added in a fixed order. Any exception while building them is shown in a
        /// message box and yields a null node.
        /// </summary>
        private TreeNode CreateScheduleNode(Schedule value) {
            try {
                TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 0, 0);
                node.Nodes.Add(CreateNode(value.Fields));
                node.Nodes.Add(CreateNode(value.FormatConditions));
                node.Nodes.Add(CreateNode(value.Owners));
                node.Nodes.Add(CreateNode(value.StoredFilters));
                node.Nodes.Add(CreateNode(value.WorkingHourSchema));
                node.Nodes.Add(CreateStylesNode(value));
                node.Expand();
                node.Expand();
                return node;
            } catch (Exception ex) {
                MessageBox.Show(ex.ToString());
                return null;
            }
        }
        private TreeNode CreateStylesNode(Schedule value) {
            // This node is built directly rather than through CreateNode, so its Tag stays null.
            // Selecting it clears the editor. Index 3 is the only one swapped with 4 on expand and
            // collapse.
            TreeNode node = new TreeNode("Styles", 3, 3);
            node.Nodes.Add(CreateNode(value.AllDayAreaBackgroundStyle));
            node.Nodes.Add(CreateNode(value.AlternatingHourBackgroundStyle));
            node.Nodes.Add(CreateNode(value.AlternatingMonthDaysFormatStyle));
            node.Nodes.Add(CreateNode(value.AlternatingWorkingHourBackgroundStyle));
            node.Nodes.Add(CreateNode(value.AppointmentsFormatStyle));
            node.Nodes.Add(CreateNode(value.HeadersFormatStyle));
            node.Nodes.Add(CreateNode(value.HourBackgroundStyle));
            node.Nodes.Add(CreateNode(value.MonthDaysFormatStyle));
            node.Nodes.Add(CreateNode(value.SelectedFormatStyle));
            node.Nodes.Add(CreateNode(value.SelectedInactiveFormatStyle));
            node.Nodes.Add(CreateNode(value.WeekDaysBackgroundStyle));
            node.Nodes.Add(CreateNode(value.WorkingHourBackgroundStyle));
            return node;
        }
        private TreeNode CreateHourRangesNode(ScheduleHourRangeCollection value) {
            TreeNode node = new TreeNode("Working Hour Ranges", 8, 8);
            return node;
        }
        private TreeNode CreateExceptionsNode(WorkingHourExceptionCollection value) {
            TreeNode node = new TreeNode("Exceptions", 9, 9);
            return node;
        }
        private TreeNode CreateWorkingHoursNode(WorkingHoursSchema value) {
            // The WorkingHoursSchema tagged on this node gets no editor page; only its two child
            // collections are edited.
            TreeNode node = new TreeNode("Working Hours Schema", 10, 10);
            node.Nodes.Add(CreateNode(value.WorkingHoursRange));
            node.Nodes.Add(CreateNode(value.Exceptions));
            return node;
        }
        private TreeNode CreateFieldsNode(ScheduleFieldCollection value) {
            TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 1, 1);
            return node;
        }
        private TreeNode CreateFormatConditionsNode(ScheduleFormatConditionCollection value) {
            TreeNode node = new TreeNode(Utilities.GetDesignerName(schedule, value), 2, 2);
            return node;
        }
        /// <summary>
        /// Lays out the tree docked left, a splitter, and the editor container filling the
        /// remaining space. It also wires up the tree and combo handlers.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ScheduleEditorTab));
            this.iconsList = new System.Windows.Forms.ImageList(this.components);
            this.headerCaption = new System.Windows.Forms.Label();
            this.containerPanel = new System.Windows.Forms.Panel();
            this.editorContainer = new System.Windows.Forms.Panel();
            this.splitter = new System.Windows.Forms.Splitter();
            this.tree = new System.Windows.Forms.TreeView();
            this.treeImages = new System.Windows.Forms.ImageList(this.components);
            this.layoutsCombo = new System.Windows.Forms.ComboBox();
            this.layoutsLabel = new System.Windows.Forms.Label();
            this.containerPanel.SuspendLayout();
            this.SuspendLayout();
            this.iconsList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.iconsList.ImageSize = new System.Drawing.Size(16, 16);
            this.iconsList.ImageStream = ((System.Windows.Forms.ImageListStreamer) (resources.GetObject("_iconsList.ImageStream")));
            this.iconsList.TransparentColor = System.Drawing.Color.Transparent;
            this.headerCaption.BackColor = System.Drawing.SystemColors.ControlDark;
            this.headerCaption.Dock = System.Windows.Forms.DockStyle.Top;
            this.headerCaption.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte) (0)));
            this.headerCaption.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.headerCaption.Name = "_headerCaption";
            this.headerCaption.Size = new System.Drawing.Size(672, 24);
            this.headerCaption.TabIndex = 3;
            this.headerCaption.Text = "(no schedule selected)";
            this.headerCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.containerPanel.Controls.AddRange(new System.Windows.Forms.Control[3] {this.editorContainer, this.splitter, this.tree});
            this.containerPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.containerPanel.DockPadding.All = 4;
            this.containerPanel.Location = new System.Drawing.Point(0, 24);
            this.containerPanel.Name = "_containerPanel";
            this.containerPanel.Size = new System.Drawing.Size(672, 392);
            this.containerPanel.TabIndex = 4;
            this.editorContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.editorContainer.Location = new System.Drawing.Point(216, 4);
            this.editorContainer.Name = "_editorContainer";
            this.editorContainer.Size = new System.Drawing.Size(452, 384);
            this.editorContainer.TabIndex = 2;
            this.splitter.Location = new System.Drawing.Point(208, 4);
            this.splitter.Name = "_splitter";
            this.splitter.Size = new System.Drawing.Size(8, 384);
            this.splitter.TabIndex = 1;
            this.splitter.TabStop = false;
            this.tree.Dock = System.Windows.Forms.DockStyle.Left;
            this.tree.HideSelection = false;
            this.tree.ImageList = this.treeImages;
            this.tree.Location = new System.Drawing.Point(4, 4);
            this.tree.Name = "_tree";
            this.tree.Size = new System.Drawing.Size(204, 384);
            this.tree.TabIndex = 0;
            this.tree.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.TreeAfterExpand);
            this.tree.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.TreeAfterCollapse);
            this.tree.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.TreeAfterSelect);
            this.treeImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.treeImages.ImageSize = new System.Drawing.Size(16, 16);
            this.treeImages.ImageStream = ((System.Windows.Forms.ImageListStreamer) (resources.GetObject("_treeImages.ImageStream")));
            this.treeImages.TransparentColor = System.Drawing.Color.Transparent;
            this.layoutsCombo.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.layoutsCombo.BackColor = System.Drawing.SystemColors.Window;
            this.layoutsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.layoutsCombo.ForeColor = System.Drawing.SystemColors.WindowText;
            this.layoutsCombo.Location = new System.Drawing.Point(520, 4);
            this.layoutsCombo.Name = "_cmbLayouts";
            this.layoutsCombo.Size = new System.Drawing.Size(148, 21);
            this.layoutsCombo.TabIndex = 0;
            this.layoutsCombo.SelectedValueChanged += new System.EventHandler(this.LayoutsComboSelectedValueChanged);
            this.layoutsLabel.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.layoutsLabel.AutoSize = true;
            this.layoutsLabel.BackColor = System.Drawing.SystemColors.ControlDark;
            this.layoutsLabel.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.layoutsLabel.Location = new System.Drawing.Point(476, 6);
            this.layoutsLabel.Name = "_lblLayouts";
            this.layoutsLabel.Size = new System.Drawing.Size(41, 13);
            this.layoutsLabel.TabIndex = 0;
            this.layoutsLabel.Text = "&Layouts:";
            this.Controls.AddRange(new System.Windows.Forms.Control[4] {this.layoutsLabel, this.layoutsCombo, this.containerPanel, this.headerCaption});
            this.Name = "ScheduleEditor";
            this.Size = new System.Drawing.Size(672, 416);
            this.containerPanel.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        /// <summary>
        /// A null SelectedNode clears the editor.
        /// </summary>
        private void TreeAfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e) {
            if (tree.SelectedNode != null)
                SetSelectedItem(tree.SelectedNode.Tag);
            else
                SetSelectedItem(null);
        }

        private object SelectedItem {
            get { return selectedItem; }
        }
        /// <summary>
        /// Chooses the page type from the selected object. Null or a WorkingHoursSchema gets no
        /// page, anything implementing ICollection gets a CollectionEditorPage, and any other
        /// object gets an ObjectEditorPage. For example, a Fields node opens a collection page and
        /// a style node opens an object page. If the open page refuses to commit, the selection is
        /// left unchanged.
        /// </summary>
        private void SetSelectedItem(object value) {
            if (selectedItem != value) {
                if ((currentEditor != null) && !currentEditor.CommitChanges())
                    return;
                selectedItem = value;
                if ((selectedItem == null) || (selectedItem is WorkingHoursSchema))
                    SetCurrentEditor(null);
                else if (!typeof(ICollection).IsAssignableFrom(selectedItem.GetType()))
                    SetCurrentEditor(new ObjectEditorPage());
                else
                    SetCurrentEditor(new CollectionEditorPage());
                ShowEditor();
            }
        }
        /// <summary>
        /// Returns the first node, depth-first, whose Tag is the same reference as value, or null
        /// if there is none.
        /// </summary>
        private TreeNode FindNode(TreeNodeCollection nodes, object value) {
            foreach (TreeNode node in nodes) {
                if (node.Tag == value)
                    return node;
                TreeNode retValue = FindNode(node.Nodes, value);
                if (retValue != null)
                    return retValue;
            }
            return null;
        }
        private IDesignerEditorPage CurrentEditor {
            get {
                return currentEditor;
            }
        }

        /// <summary>
        /// Before the old page is disposed, it must commit and have its handlers detached, so
        /// events from a dead control never reach this tab. The new page is docked, then given the
        /// selected node's icon, the selected object and the event hooks.
        /// </summary>
        private void SetCurrentEditor(IDesignerEditorPage value) {
            if (currentEditor != value) {
                if (currentEditor != null) {
                    if (!currentEditor.CommitChanges())
                        return;
                    currentEditor.SelectedObjectChanged -= new EventHandler(EditorSelectedObjectChanged);
                    currentEditor.RefreshTree -= new EventHandler(EditorRefreshTree);
                    ((Control)currentEditor).Dispose();
                }
                currentEditor = value;
                if (currentEditor != null) {
                    ((Control)currentEditor).Dock = DockStyle.Fill;
                    try {
                        // SelectedNode may be null or its index may be out of range; the exception
                        // is swallowed and ItemImage stays unset.
                        currentEditor.ItemImage = treeImages.Images[tree.SelectedNode.ImageIndex];
                    } catch {
                        ;
                    }
                    currentEditor.SelectedObject = SelectedItem;
                    currentEditor.SelectedObjectChanged += new EventHandler(EditorSelectedObjectChanged);
                    currentEditor.RefreshTree += new EventHandler(EditorRefreshTree);
                }
                ShowEditor();
            }
        }
        /// <summary>
        /// Reassigns SelectedItem each time before hosting the page in editorContainer.
        /// </summary>
        private void ShowEditor() {
            if (currentEditor != null) {
                ((Control)currentEditor).Dock = DockStyle.Fill;
                currentEditor.SelectedObject = SelectedItem;
                editorContainer.Controls.Add((Control)currentEditor);
            }
        }

        /// <summary>
        /// Reapplies this tab's selected item to the page and shows it again.
        /// </summary>
        private void EditorSelectedObjectChanged(object sender, System.EventArgs e) {
            ShowEditor();
        }

        /// <summary>
        /// Remembers the selected object, drops the page and rebuilds the tree, then reselects the
        /// same object by reference. If the object is no longer in the tree, no node matches,
        /// selectedItem stays null and the root is selected instead.
        /// </summary>
        private void EditorRefreshTree(object sender, System.EventArgs e) {
            object value = selectedItem;
            SetSelectedItem(null);
            BuildTree();
            SelectNode(value);
            if (selectedItem == null)
                SelectNode(schedule);
        }

        /// <summary>
        /// The "(none)" entry casts to a null layout. The outgoing layout's Update() runs before
        /// CurrentLayout changes, and then the view is reset for the new layout. A refused commit
        /// leaves the current layout in place.
        /// </summary>
        private void LayoutsComboSelectedValueChanged(object sender, System.EventArgs e) {
            if (schedule.CurrentLayout != (ScheduleLayout)layoutsCombo.SelectedValue) {
                if ((currentEditor != null) && (!CurrentEditor.CommitChanges()))
                    return;
                SetCurrentEditor(null);
                if (schedule.CurrentLayout != null)
                    schedule.CurrentLayout.Update();
                schedule.CurrentLayout = (ScheduleLayout)layoutsCombo.SelectedValue;
                ResetView();
            }
        }

        /// <summary>
        /// Restores index 3 when a node that was switched to 4 on expand is collapsed.
        /// </summary>
        private void TreeAfterCollapse(object sender, System.Windows.Forms.TreeViewEventArgs e) {
            if (e.Node.ImageIndex == 4) {
                e.Node.ImageIndex = 3;
                e.Node.SelectedImageIndex = 3;
            }
        }

        /// <summary>
        /// Only nodes created with index 3, the Styles node, change icon when expanded.
        /// </summary>
        private void TreeAfterExpand(object sender, System.Windows.Forms.TreeViewEventArgs e) {
            if (e.Node.ImageIndex == 3) {
                e.Node.ImageIndex = 4;
                e.Node.SelectedImageIndex = 4;
            }
        }
        /// <summary>
        /// Handlers are kept in the component's Events list under EVENT_SELECTTAB.
        /// </summary>
        event EventHandler IDesignerTab.SelectTab {
            add { Events.AddHandler(EVENT_SELECTTAB, value); }
            remove { Events.RemoveHandler(EVENT_SELECTTAB, value); }
        }
    }
}
