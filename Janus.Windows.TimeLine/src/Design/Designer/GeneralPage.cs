/*
 * Builds the general page of the timeline designer: a tree of the timeline's collections, format
 * styles and working-hours schema on the left, a property or collection editor on the right, and a
 * combo box for choosing the current layout. Setting the timeline rebuilds the layout list, the
 * title and the tree. Tree selection flows through AfterSelect into SelectedObject, which picks an
 * editor type and hands it to ObjectDesigner. The open editor must commit its changes before the
 * selection moves, the editor is replaced, the layout switches or the page commits. Tree nodes
 * carry their model object in Tag, and reselection matches on object reference.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace Janus.Windows.TimeLine.Design.Designer
{
    [ToolboxItem(false)]
    public class GeneralPage : System.Windows.Forms.UserControl, IPage
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label lblLayout;
        private System.Windows.Forms.ComboBox cmbLayout;
        private ImageList ilsIcons;
        private Label lblTitle;
        private Panel pnlMain;
        private Panel pnlEditor;
        private Splitter splitter1;
        private TreeView tvTree;
        private TimeLine fpvTimeLine;
        /// <summary>
        /// Model object shown in the editor; it matches the Tag of the selected tree node except
        /// while a refused commit is rolling the selection back.
        /// </summary>
        private object currentObject;
        /// <summary>
        /// Editor docked in pnlEditor, or null when nothing is selected or a working-hours schema
        /// is selected.
        /// </summary>
        private ICollectionPage objectDesigner = null;
        /// <summary>
        /// Key under which SelectTab handlers are stored in the control's Events list.
        /// </summary>
        private static object selectTabEvent = new object();

        internal GeneralPage()
        {
            this.InitializeComponent();
        }

        protected override void Dispose( bool disposing )
        {
            if( disposing )
            {
                if (components != null) 
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        #region IPage Members
        TimeLine IPage.TimeLine
        {
            get
            {
                return fpvTimeLine;
            }
            set
            {
                // Reassigning the same timeline does nothing; a different one rebuilds the combo,
                // title and tree.
                if (fpvTimeLine != value)
                {
                    fpvTimeLine = value;
                    this.RefreshAll();
                }
            }
        }

        bool IPage.CommitChanges()
        {
            // With no editor open there is nothing pending, so the page reports success.
            return objectDesigner == null ? true : objectDesigner.CommitChanges();
        }

        void IPage.Unload()
        {
            if (objectDesigner != null)
                objectDesigner.Unload();
        }

        event EventHandler IPage.SelectTab
        {
            add
            {
                // Handlers live in the Component event list keyed by selectTabEvent rather than in
                // a delegate field.
                base.Events.AddHandler(selectTabEvent, value);
            }
            remove
            {
                base.Events.RemoveHandler(selectTabEvent, value);
            }
        }
        #endregion
        
        private void RefreshComboLayout()
        {
            // The handler is detached while rebinding so that filling DataSource does not switch
            // the timeline's layout to whatever item the binding selects first.
            cmbLayout.SelectedValueChanged -= new EventHandler(cmbLayout_SelectedValueChanged);
            ArrayList synNomics = new ArrayList();
            // The first item has a null value, so choosing "<Default>" sets CurrentLayout to null.
            synNomics.Add(new TimeLineValueListItem(null, "<Default>", -1));
            this.RefillComboLayout(synNomics, fpvTimeLine.Layouts, 0);
            cmbLayout.ValueMember = "Value";
            cmbLayout.DisplayMember = "Key";
            cmbLayout.DataSource = synNomics;
            cmbLayout.SelectedValueChanged += new EventHandler(cmbLayout_SelectedValueChanged);
            // Reattaching happens first, but the handler stays idle here: with CurrentLayout L,
            // SelectedValue becomes L, and with null, SelectedIndex -1 gives a null value; either
            // way both sides of its comparison are equal.
            if (fpvTimeLine.CurrentLayout != null)
                cmbLayout.SelectedValue = fpvTimeLine.CurrentLayout;
            else
                cmbLayout.SelectedIndex = -1;
        }

        /// <summary>
        /// Appends each layout, then its children, depth first, so every child follows its parent
        /// in the list, indented by three spaces per nesting level.
        /// </summary>
        private void RefillComboLayout(ArrayList items, TimeLineLayoutCollection layouts, int nivel)
        {
            foreach (TimeLineLayout layout in layouts)
            {
                // For example, the first child of a top-level layout keyed "Summary" appears as
                // three spaces plus "Idx 0 'Summary'"; the index counts within the parent's own
                // collection.
                items.Add(new TimeLineValueListItem(layout, new string(' ', nivel * 3) + this.GetLayoutKey(layouts.IndexOf(layout), layout), -1));
                this.RefillComboLayout(items, layout.ChildLayouts, nivel + 1);
            }
        }

        private string GetLayoutKey(int index, TimeLineLayout layout)
        {
            return "Idx " + index + " '" + layout.Key + "'";
        }

        private void RefreshAll()
        {
            lblTitle.Visible = true;
            cmbLayout.Visible = true;
            this.RefreshComboLayout();
            // The title names the runtime type of the current layout, or TimeLineLayout when no
            // layout is selected.
            lblTitle.Text = "Select the appearance for the " + (fpvTimeLine.CurrentLayout != null ? fpvTimeLine.CurrentLayout.GetType().Name.ToString() : typeof(TimeLineLayout).Name) + " but its behavior are modified by the selected object in the tree";

            this.ReloadTree();
        }

        private void ReloadTree()
        {
            // Clearing the selection first makes the open editor commit and go away before its
            // nodes are rebuilt.
            this.SelectedObject = null;
            this.RefreshTreeNodes();
            // Selecting the root raises AfterSelect, which opens the editor for the timeline
            // itself.
            this.SelectTVTreeByObject(fpvTimeLine);
        }

        private void SelectTVTreeByObject(object obj)
        {
            this.SelectTVTreeByObjectAux(tvTree.Nodes, obj);
        }

        /// <summary>
        /// Depth-first search by reference; the first matching node is scrolled into view and
        /// selected, which raises AfterSelect. Returns false and changes nothing when no node
        /// matches.
        /// </summary>
        private bool SelectTVTreeByObjectAux(TreeNodeCollection nodes, object obj)
        {
            foreach (TreeNode node in nodes)
            {
                if (node.Tag == obj)
                {
                    node.EnsureVisible();
                    tvTree.SelectedNode = node;
                    return true;
                }
                else
                {
                    if (this.SelectTVTreeByObjectAux(node.Nodes, obj))
                        return true;
                }
            }
            return false;
        }

        private void RefreshTreeNodes()
        {
            tvTree.Nodes.Clear();
            tvTree.Nodes.Add(this.CreateTreeNode(fpvTimeLine));
            // Setting the width to zero and back forces the tree view through a resize after its
            // nodes are replaced.
            int width = tvTree.Width;
            tvTree.Width = 0;
            tvTree.Width = width;
        }

        /// <summary>
        /// Dispatches on the runtime type, building a node and any children, and tags the node with
        /// its object so later selection can map back to the model.
        /// </summary>
        private TreeNode CreateTreeNode(object obj)
        {
            TreeNode node = null;
            if (obj is TimeLine)
                node = this.CreateTreeTimeLine((TimeLine)obj);
            else
                if (obj is TimeLineFieldCollection)
                node = CreateTreeFieldCollection((TimeLineFieldCollection)obj);
            else
                    if (obj is TimeLineFormatConditionCollection)
                node = CreateTreeFormatConditionCollection((TimeLineFormatConditionCollection)obj);
            else
                        if (obj is TimeLineGroupCollection)
                node = CreateTreeGroupCollection((TimeLineGroupCollection)obj);
            else
                            if (obj is TimeLineFormatStyle)
                node = CreateTreeFormatStyle((TimeLineFormatStyle)obj);
            else
                                if (obj is TimeLineGroupHeaderTotalCollection)
                node = CreateTreeGroupHeaderTotalCollection((TimeLineGroupHeaderTotalCollection)obj);
            else
                                    if (obj is TimeLineStoredFilterCollection)
                node = CreateTreeStoredFilterCollection((TimeLineStoredFilterCollection)obj);
            else if (obj is WorkingHoursSchema)
                node = CreateTreeWorkingHourSchema((WorkingHoursSchema)obj);
            else if (obj is TimeLineHourRangeCollection)
                node = CreateTreeWorkingHourRangeCollection((TimeLineHourRangeCollection)obj);
            else if (obj is WorkingHourExceptionCollection)
                node = CreateTreeWorkingHourExceptionCollection((WorkingHourExceptionCollection)obj);
            node.Tag = obj;
            return node;
        }

        private TreeNode CreateTreeFormatStyle(TimeLineFormatStyle formatStyle)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, formatStyle), 7, 7);
        }

        private TreeNode CreateTreeStoredFilterCollection(TimeLineStoredFilterCollection storedFilters)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, storedFilters), 4, 4);
        }

        private TreeNode CreateTreeGroupHeaderTotalCollection(TimeLineGroupHeaderTotalCollection groupHeaderTotals)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, groupHeaderTotals), 3, 3);
        }

        /// <summary>
        /// The root node lists the child sections in the order added below; any exception during
        /// construction is shown in a message box and yields no node.
        /// </summary>
        private TreeNode CreateTreeTimeLine(TimeLine objTimeLine)
        {
            try
            {
                TreeNode document = new TreeNode(DesignerDescriptions.GetDescription(objTimeLine, fpvTimeLine), 0, 0);

                document.Nodes.Add(this.CreateTreeNode(objTimeLine.GroupHeaderTotals));
                document.Nodes.Add(this.CreateTreeNode(objTimeLine.Groups));
                document.Nodes.Add(this.CreateTreeNode(objTimeLine.Fields));
                document.Nodes.Add(this.CreateTreeNode(objTimeLine.FormatConditions));
                document.Nodes.Add(this.CreateTreeNode(objTimeLine.StoredFilters));
                document.Nodes.Add(this.CreateTreeNode(objTimeLine.WorkingHourSchema));
                // Format styles have no single collection object, so this grouping node is built
                // directly and keeps a null Tag.
                document.Nodes.Add(this.CreateTreeFormatStyles(objTimeLine));
                // Expanding the root shows its sections at once; AfterExpand leaves it alone
                // because its image index is 0.
                document.Expand ();
                return document;
            }
            catch (Exception error)
            {
                MessageBox.Show(error.ToString());
                return null;
            }
        }

        private TreeNode CreateTreeWorkingHourRangeCollection(TimeLineHourRangeCollection collection)
        {
            return new TreeNode("Working Hours Range", 8, 8);
        }

        private TreeNode CreateTreeWorkingHourExceptionCollection(WorkingHourExceptionCollection collection)
        {
            return new TreeNode("Working Hour Exceptions", 9, 9);
        }

        /// <summary>
        /// The schema node gets only sub-nodes; selecting the schema itself opens no editor (see
        /// SelectedObject).
        /// </summary>
        private TreeNode CreateTreeWorkingHourSchema(WorkingHoursSchema schema)
        {
            TreeNode node = new TreeNode("Working Hourse Schema", 10, 10);
            node.Nodes.Add(CreateTreeNode(schema.WorkingHoursRange));
            node.Nodes.Add(CreateTreeNode(schema.Exceptions));
            return node;
        }

        /// <summary>
        /// Image 5 lets tvTree_AfterExpand and tvTree_AfterCollapse swap this node between images 5
        /// and 6.
        /// </summary>
        private TreeNode CreateTreeFormatStyles(TimeLine objTimeLine)
        {
            TreeNode node = new TreeNode("Format Styles", 5, 5);
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.BackgroundFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.GroupRowsFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.ItemsFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.ItemsBarFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.LowerScaleTierFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.RowHeadersFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.SelectedFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.SelectedInactiveFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.UpperScaleTiersFormatStyle));
            node.Nodes.Add(this.CreateTreeNode(objTimeLine.WorkingTimeFormatStyle));
            return node;
        }

        private TreeNode CreateTreeFieldCollection(TimeLineFieldCollection fields)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, fields), 1, 1);
        }

        private TreeNode CreateTreeFormatConditionCollection(TimeLineFormatConditionCollection formatConditions)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, formatConditions), 2, 2);
        }

        private TreeNode CreateTreeGroupCollection(TimeLineGroupCollection groups)
        {
            return new TreeNode(DesignerDescriptions.GetDescription(fpvTimeLine, groups), 3, 3);
        }

        #region Component Designer generated code
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(GeneralPage));
            this.lblTitle = new System.Windows.Forms.Label();
            this.pnlMain = new System.Windows.Forms.Panel();
            this.pnlEditor = new System.Windows.Forms.Panel();
            this.splitter1 = new System.Windows.Forms.Splitter();
            this.tvTree = new System.Windows.Forms.TreeView();
            this.cmbLayout = new System.Windows.Forms.ComboBox();
            this.lblLayout = new System.Windows.Forms.Label();
            this.ilsIcons = new System.Windows.Forms.ImageList(this.components);
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblTitle
            // 
            this.lblTitle.BackColor = System.Drawing.SystemColors.ControlDark;
            this.lblTitle.Dock = System.Windows.Forms.DockStyle.Top;
            this.lblTitle.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTitle.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(672, 24);
            this.lblTitle.TabIndex = 3;
            this.lblTitle.Text = " Designer";
            this.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlMain
            // 
            this.pnlMain.Controls.AddRange(new System.Windows.Forms.Control[] {
                this.pnlEditor,
                this.splitter1,
                this.tvTree});
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain.DockPadding.All = 4;
            this.pnlMain.Location = new System.Drawing.Point(0, 24);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(672, 392);
            this.pnlMain.TabIndex = 4;
            // 
            // pnlEditor
            // 
            this.pnlEditor.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlEditor.Location = new System.Drawing.Point(216, 4);
            this.pnlEditor.Name = "pnlEditor";
            this.pnlEditor.Size = new System.Drawing.Size(452, 384);
            this.pnlEditor.TabIndex = 2;
            // 
            // splitter1
            // 
            this.splitter1.Location = new System.Drawing.Point(208, 4);
            this.splitter1.Name = "splitter1";
            this.splitter1.Size = new System.Drawing.Size(8, 384);
            this.splitter1.TabIndex = 1;
            this.splitter1.TabStop = false;
            // 
            // tvTree
            // 
            this.tvTree.Dock = System.Windows.Forms.DockStyle.Left;
            this.tvTree.HideSelection = false;
            this.tvTree.ImageList = this.ilsIcons;
            this.tvTree.Location = new System.Drawing.Point(4, 4);
            this.tvTree.Name = "tvTree";
            this.tvTree.Size = new System.Drawing.Size(204, 384);
            this.tvTree.TabIndex = 0;
            this.tvTree.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.tvTree_AfterExpand);
            this.tvTree.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.tvTree_AfterCollapse);
            this.tvTree.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.tvTree_AfterSelect);
            // 
            // cmbLayout
            // 
            this.cmbLayout.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
            this.cmbLayout.BackColor = System.Drawing.SystemColors.Window;
            this.cmbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbLayout.ForeColor = System.Drawing.SystemColors.WindowText;
            this.cmbLayout.Location = new System.Drawing.Point(520, 4);
            this.cmbLayout.Name = "cmbLayout";
            this.cmbLayout.Size = new System.Drawing.Size(148, 21);
            this.cmbLayout.TabIndex = 0;
            this.cmbLayout.SelectedValueChanged += new System.EventHandler(this.cmbLayout_SelectedValueChanged);
            // 
            // lblLayout
            // 
            this.lblLayout.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
            this.lblLayout.AutoSize = true;
            this.lblLayout.BackColor = System.Drawing.SystemColors.ControlDark;
            this.lblLayout.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblLayout.Location = new System.Drawing.Point(476, 6);
            this.lblLayout.Name = "lblLayout";
            this.lblLayout.Size = new System.Drawing.Size(41, 13);
            this.lblLayout.TabIndex = 0;
            this.lblLayout.Text = "Layout:";
            // 
            // ilsIcons
            // 
            this.ilsIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.ilsIcons.ImageSize = new System.Drawing.Size(16, 16);
            this.ilsIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilsIcons.ImageStream")));
            this.ilsIcons.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // GeneralPage
            // 
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                this.lblLayout,
                this.cmbLayout,
                this.pnlMain,
                this.lblTitle});
            this.Name = "GeneralPage";
            this.Size = new System.Drawing.Size(672, 416);
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// A null selection clears the editor as well.
        /// </summary>
        private void tvTree_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (tvTree.SelectedNode != null)
                this.SelectedObject = tvTree.SelectedNode.Tag;
            else
                this.SelectedObject = null;
        }

        /// <summary>
        /// Setting a new object commits the open editor, then chooses the editor kind for the new
        /// object and shows it.
        /// </summary>
        private object SelectedObject
        {
            get { return currentObject; }
            set
            {
                if (currentObject != value)
                {
                    // The open editor must commit before the selection moves; if it refuses, the
                    // tree is put back on the object it is still editing.
                    if (objectDesigner != null && !objectDesigner.CommitChanges())
                    {
                        this.SelectTVTreeByObject(currentObject);
                        return;
                    }
                    currentObject = value;
                    // Null and WorkingHoursSchema get no editor, so the editor panel is cleared.
                    if (currentObject == null || currentObject is WorkingHoursSchema)
                    {
                        this.ObjectDesigner = null;
                    }
                    else
                    {
                        // Anything that implements ICollection (fields, groups, filters and
                        // similar) gets a CollectionPage; any other object gets an ObjectDesigner.
                        if (!typeof(ICollection).IsAssignableFrom(currentObject.GetType()))
                            this.ObjectDesigner = new ObjectDesigner();
                        else
                            this.ObjectDesigner = new CollectionPage();
                    }
                    this.RefreshEditor();
                }
            }
        }

        /// <summary>
        /// Depth-first search by reference that returns the first node whose Tag is obj, or null.
        /// </summary>
        private TreeNode FindNode(TreeNodeCollection nodes, object obj)
        {
            foreach (TreeNode node in nodes)
            {
                if (node.Tag == obj)
                    return node;
                else
                {
                    TreeNode node2 = this.FindNode(node.Nodes, obj);
                    if (node2 != null)
                        return node2;
                }
            }
            return null;
        }

        /// <summary>
        /// Swapping editors detaches and disposes the old one, then docks the new one, gives it the
        /// current object, icon and site, and subscribes to its events.
        /// </summary>
        private ICollectionPage ObjectDesigner
        {
            get { return objectDesigner; }
            set
            {
                // The outgoing editor gets a chance to commit first; if it refuses, the method
                // returns before assigning, so the old editor stays and the incoming value is
                // dropped.
                if (objectDesigner != value)
                {
                    if (objectDesigner != null)
                    {
                        if (!objectDesigner.CommitChanges())
                            return;
                        this.objectDesigner.SelectedObjectChanged -= new EventHandler(objectDesigner_SelectedObjectChanged);
                        this.objectDesigner.RefreshTree -= new EventHandler(RefreshTreeNodes);
                        objectDesigner.SetSite(null);
                        ((Control)objectDesigner).Dispose();
                    }
                    objectDesigner = value;
                    if (objectDesigner != null)
                    {
                        ((Control)objectDesigner).Dock = DockStyle.Fill;
                        try
                        {
                            // The editor's icon is the selected node's image; if there is no
                            // selected node or no such image, the exception is swallowed and the
                            // icon stays unset.
                            objectDesigner.ItemImage = ilsIcons.Images[tvTree.SelectedNode.ImageIndex];
                        }
                        catch { };
                        // currentObject has already been updated by SelectedObject, so the new
                        // editor receives the newly selected object.
                        objectDesigner.SelectedObject = this.SelectedObject;
                        this.objectDesigner.SelectedObjectChanged += new EventHandler(objectDesigner_SelectedObjectChanged);
                        this.objectDesigner.RefreshTree += new EventHandler(RefreshTreeNodes);
                        // The editor gets the timeline component's site, which gives it access to
                        // design-time services.
                        if (fpvTimeLine != null)
                            this.objectDesigner.SetSite(((Component)fpvTimeLine).Site);
                    }
                    this.RefreshEditor();
                }
            }
        }

        /// <summary>
        /// Re-docks and re-feeds the editor, then places it in the editor panel; with no editor,
        /// nothing is added.
        /// </summary>
        private void RefreshEditor()
        {
            if (objectDesigner != null)
            {
                ((Control)objectDesigner).Dock = DockStyle.Fill;
                objectDesigner.SelectedObject = this.SelectedObject;
                pnlEditor.Controls.Add((Control)objectDesigner);
            }
        }

        private void objectDesigner_SelectedObjectChanged(object sender, EventArgs e)
        {
            this.RefreshEditor();
        }

        /// <summary>
        /// Rebuilds the tree when the editor reports structural changes and tries to keep the same
        /// object selected.
        /// </summary>
        private void RefreshTreeNodes(object sender, EventArgs e)
        {
            object selectedObject = currentObject;
            // Clearing first commits and closes the editor; the old object is kept in a local so
            // it can be found again after the rebuild.
            this.SelectedObject = null;
            this.RefreshTreeNodes();
            this.SelectTVTreeByObject(selectedObject);
            // If the old object is no longer in the new tree, nothing got selected and the
            // selection falls back to the timeline root.
            if (this.SelectedObject == null)
                this.SelectTVTreeByObject(fpvTimeLine);
        }

        /// <summary>
        /// Switching layout commits and closes the editor, updates the outgoing layout, makes the
        /// chosen one current, and rebuilds the tree; a refused commit aborts the switch.
        /// </summary>
        private void cmbLayout_SelectedValueChanged(object sender, EventArgs e)
        {
            if (fpvTimeLine.CurrentLayout != (TimeLineLayout)cmbLayout.SelectedValue)
            {
                if (objectDesigner != null && !this.ObjectDesigner.CommitChanges())
                    return;
                this.ObjectDesigner = null;
                
                // The outgoing layout is updated before CurrentLayout moves to the new one.
                if (fpvTimeLine.CurrentLayout != null)
                    fpvTimeLine.CurrentLayout.Update();
                
                // The "<Default>" item has a null value, so this can set CurrentLayout to null.
                fpvTimeLine.CurrentLayout = (TimeLineLayout)cmbLayout.SelectedValue;
                
                this.ReloadTree();
            }
        }

        /// <summary>
        /// Only nodes showing image 6, which AfterExpand sets on the "Format Styles" node, go back
        /// to image 5 when collapsed.
        /// </summary>
        private void tvTree_AfterCollapse(object sender, TreeViewEventArgs e)
        {
            if (e.Node.ImageIndex == 6)
            {
                e.Node.ImageIndex = 5;
                e.Node.SelectedImageIndex = 5;
            }
        }

        /// <summary>
        /// Only nodes showing image 5, which here is the "Format Styles" node, switch to image 6
        /// when expanded; both indexes are set so the icon does not change when the node is
        /// selected.
        /// </summary>
        private void tvTree_AfterExpand(object sender, TreeViewEventArgs e)
        {
            if (e.Node.ImageIndex == 5)
            {
                e.Node.ImageIndex = 6;
                e.Node.SelectedImageIndex = 6;
            }
        }
    }
}
