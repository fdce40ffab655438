/*
 * Supplies design-time support for the TimeLine control and a panel for editing a
 * TimeLineFilterCondition tree. The designer's verbs open a field design dialog, retrieve fields,
 * or run a schema designer. The design dialog and field retrieval report their result through
 * IComponentChangeService so the host records the change. The panel keeps the condition tree in a
 * ScrollablePanel and mirrors the whole tree and the selected condition into a
 * FilterConditionControl. Its button handlers change the tree and then hand the same root back to
 * the ScrollablePanel; UpdateFilterState syncs the editor and the button states and raises
 * FilterChanged.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using Janus.Windows.TimeLine.Design.Designer;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// Designer for the TimeLine control.
	/// </summary>
	public class TimeLineDesigner : System.Windows.Forms.Design.ControlDesigner
	{		
		public TimeLineDesigner()
		{
		}

		/// <summary>
		/// Shows the verbs registered here in the PropertyGrid
		/// in a drop down depending upon the users selection
		/// </summary>
		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new verb collection is built on every read, and each verb is bound to one of
				// the private handlers below.
				DesignerVerb[] verbs = new DesignerVerb[] {
														new DesignerVerb("Design...", new System.EventHandler(this.OnDesign)),
														new DesignerVerb("Retrieve Data...", new System.EventHandler(this.OnRetrieveData)),
														new DesignerVerb("Design Schema...", new System.EventHandler(this.OnDesignSchema))
													};
				return new DesignerVerbCollection(verbs);				
			}
		}

		private void OnDesignSchema(object sender, System.EventArgs e)
		{
			// The control is cast straight to TimeLine, so this verb only works when the designed
			// control is one.
			new DesignerContoller().Run((TimeLine)Control);
		}

		private void OnRetrieveData(object sender, System.EventArgs e)
		{		
			if(Control is TimeLine)
			{
				TimeLine tl=(TimeLine)Control;
				// When fields already exist, the user must confirm the Yes/No warning; choosing No
				// returns before anything changes. With zero fields, retrieval runs without
				// asking.
				if(tl.Fields.Count>0)
                    if (MessageBox.Show("Brand Analytics does not support data retrieval at runtime." + "\n\nPlease use DesignMode property in your code, to run it only at design time." + "\n\nFor example:\nif(this.timeLine.DesignMode)"+"\n{"+"\n    this.timeLine.RetrieveFields();"+"\n}" + "\n\nContinue with the operation?", "Brand Analytics", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
                    return;

				tl.RetrieveFields();
				// Reports the newly retrieved fields to the design host.
				this.UpdateDesigner();
			}
		}

		private void OnDesign(object sender, System.EventArgs e)
		{						
			// Any exception from building, filling or showing the dialog is shown as full text in
			// a message box and does not reach the design host.
			try
			{
				TimeLineDesignerDialog designerDialog = new TimeLineDesignerDialog();
				designerDialog.SetFields((TimeLine)Control);
				// The dialog is shown modally after SetFields; only an OK result raises a
				// change notification.
				if(designerDialog.ShowDialog() == DialogResult.OK)
					this.UpdateDesigner();
			}
			catch(Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}

		/// <summary>
		/// Updates the designer with the changes made in the list
		/// </summary>
		private void UpdateDesigner()
		{
			
			// Nothing is reported when there is no control or no change service on its site.
			if (Control != null)
			{				

				// Retrieve the Items property
				PropertyDescriptor propItems = TypeDescriptor.GetProperties(this)["Items"];
				// The service comes from the control's Site, so the control must be sited.
				IComponentChangeService changeService = (IComponentChangeService) 
					((IComponent)Control).Site.GetService(typeof(IComponentChangeService));

				if (changeService != null)
				{
					// Call OnComponentChanged to update the selection UI if needed.
					changeService.OnComponentChanged(Control, propItems, null, ((TimeLine)Control).LayoutData);
				}
			}
		}
				
	}

    /// <summary>
    /// Editing panel: a FilterConditionControl on top, a splitter, and a panel holding four buttons
    /// above the ScrollablePanel that owns the condition tree.
    /// </summary>
    internal class TimeLineFilterEditorPanel : UserControl
    {
        private Splitter horizontalSplitter;
        private FilterConditionControl filterEditor;
        private ScrollablePanel filterGroup;
        private Panel pnlMain;
        private Button buttonMatchFormats;
        private Button buttonDeleteGroup;
        private Button buttonAddGroup;
        private Button buttonAddCondition;
        private System.ComponentModel.Container components = null;
        private EventHandler onFilterChanged;

        /// <summary>
        /// Gets or sets the filter condition used for filters definition.
        /// </summary>
        public TimeLineFilterCondition Filter
        {
            get
            {
                // Every read asks the ScrollablePanel for its current root condition, which is
                // null when no filter exists.
                return this.filterGroup.GetFilter();
            }
            set
            {
                this.filterGroup.SetFilter(value);
                // After a new tree is assigned, the editor, the buttons and FilterChanged
                // subscribers are brought up to date.
                this.UpdateFilterState(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Gets or sets the fields used for filter definition.
        /// </summary>
        public TimeLine TimeLine
        {
            get
            {
                // The panel's TimeLine is held by the ScrollablePanel rather than by a field here.
                return this.filterGroup.GetCurrentValue();
            }
            set
            {
                this.filterGroup.SetCurrentValue(value);
            }
        }

        /// <summary>
        /// Occurs when the filter changes.
        /// </summary>
        public event EventHandler FilterChanged
        {
            add
            {
                this.onFilterChanged += value;
            }
            remove
            {
                this.onFilterChanged -= value;
            }
        }

        /// <summary>
        /// Raises the <see cref="FilterChanged"/> event.
        /// </summary>
        /// <param name="e">An <see cref="EventArgs"/> instance that contains the event data.</param>
        protected virtual void OnFilterChanged(EventArgs e)
        {
            // Raising with no subscribers does nothing.
            if (this.onFilterChanged != null)
                this.onFilterChanged(this, e);
        }

        internal TimeLineFilterEditorPanel()
        {
            this.InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();

            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.filterEditor = new FilterConditionControl();
            this.horizontalSplitter = new System.Windows.Forms.Splitter();
            this.pnlMain = new System.Windows.Forms.Panel();
            this.filterGroup = new ScrollablePanel();
            this.buttonMatchFormats = new System.Windows.Forms.Button();
            this.buttonDeleteGroup = new System.Windows.Forms.Button();
            this.buttonAddGroup = new System.Windows.Forms.Button();
            this.buttonAddCondition = new System.Windows.Forms.Button();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();			
			// 
			// filterEditor
			// 
			this.filterEditor.Dock = System.Windows.Forms.DockStyle.Top;
			this.filterEditor.SetValue(null);
			this.filterEditor.ForeColor = System.Drawing.SystemColors.WindowText;
			this.filterEditor.Location = new System.Drawing.Point(1, 1);
			this.filterEditor.Name = "filterEditor";
			this.filterEditor.SetSelectedValue(null);
			this.filterEditor.Size = new System.Drawing.Size(573, 39);
			this.filterEditor.TabIndex = 0;
			this.filterEditor.Text = "TimeLineFilterEditor";
            // 
            // horizontalSplitter
            // 
            this.horizontalSplitter.Dock = System.Windows.Forms.DockStyle.Top;
            this.horizontalSplitter.Location = new System.Drawing.Point(1, 40);
            this.horizontalSplitter.Name = "horizontalSplitter";
            this.horizontalSplitter.Size = new System.Drawing.Size(573, 4);
            this.horizontalSplitter.TabIndex = 1;
            this.horizontalSplitter.TabStop = false;            		
			// 
			// pnlMain
			// 
			this.pnlMain.Controls.AddRange(new System.Windows.Forms.Control[] {
																								  this.filterGroup,
																								  this.buttonMatchFormats,
																								  this.buttonDeleteGroup,
																								  this.buttonAddGroup,
																								  this.buttonAddCondition});
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlMain.Location = new System.Drawing.Point(1, 44);
			this.pnlMain.Name = "pnlMain";
			this.pnlMain.Size = new System.Drawing.Size(573, 360);
			this.pnlMain.TabIndex = 7;
            // 
            // filterGroup
            // 
            this.filterGroup.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.filterGroup.BorderStyle = Janus.Windows.TimeLine.BorderStyle.Flat;
            this.filterGroup.SetFilter(null);
            this.filterGroup.FlatBorderColor = System.Drawing.SystemColors.ControlDark;
            this.filterGroup.Location = new System.Drawing.Point(4, 27);
            this.filterGroup.Name = "filterGroup";
            this.filterGroup.SetCurrentValue(null);
            this.filterGroup.SetSelectedFilter(null);
            this.filterGroup.Size = new System.Drawing.Size(564, 328);
            this.filterGroup.TabIndex = 11;
            this.filterGroup.Text = "TimeLineFilterGroup";
            this.filterGroup.ThemedAreas = ThemedArea.None;
            this.filterGroup.SelectedFilterChanged += new System.EventHandler(this.filterGroup_SelectionChanged);
            this.filterGroup.Changed += new System.EventHandler(this.OnConditionTextChanged);
            this.buttonMatchFormats.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
            this.buttonMatchFormats.Location = new System.Drawing.Point(376, 0);
            this.buttonMatchFormats.Name = "buttonMatchFormats";
            this.buttonMatchFormats.Size = new System.Drawing.Size(120, 24);
            this.buttonMatchFormats.TabIndex = 10;
            this.buttonMatchFormats.Text = "Match Formats";
            this.buttonMatchFormats.Click += new System.EventHandler(this.buttonMatchFormats_Click);
			// 
			// buttonDeleteGroup
			// 
			this.buttonDeleteGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
			this.buttonDeleteGroup.Location = new System.Drawing.Point(252, 0);
			this.buttonDeleteGroup.Name = "buttonDeleteGroup";
			this.buttonDeleteGroup.Size = new System.Drawing.Size(120, 24);
			this.buttonDeleteGroup.TabIndex = 8;
			this.buttonDeleteGroup.Text = "Delete Condition ";
			this.buttonDeleteGroup.Click += new System.EventHandler(this.Button3_Click);			
            // 
            // buttonAddGroup
            // 
            this.buttonAddGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
            this.buttonAddGroup.Location = new System.Drawing.Point(128, 0);
            this.buttonAddGroup.Name = "buttonAddGroup";
            this.buttonAddGroup.Size = new System.Drawing.Size(120, 24);
            this.buttonAddGroup.TabIndex = 7;
            this.buttonAddGroup.Text = "Add Condition ";
            this.buttonAddGroup.Click += new System.EventHandler(this.Button2_Click);			
            // 
            // buttonAddCondition
            // 
            this.buttonAddCondition.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
            this.buttonAddCondition.Location = new System.Drawing.Point(4, 0);
            this.buttonAddCondition.Name = "buttonAddCondition";
            this.buttonAddCondition.Size = new System.Drawing.Size(120, 24);
            this.buttonAddCondition.TabIndex = 6;
            this.buttonAddCondition.Text = "Add Condition ";
            this.buttonAddCondition.Click += new System.EventHandler(this.OnAddCondition);            
			// 
			// TimeLineFilterEditorPanel
			// 
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.pnlMain,
                                                                          this.horizontalSplitter,
                                                                          this.filterEditor});
            this.DockPadding.All = 1;
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.Name = "TimeLineFilterEditorPanel";
            this.Size = new System.Drawing.Size(575, 405);
            this.pnlMain.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private void OnConditionTextChanged(object sender, System.EventArgs e)
        {
            // Runs whenever the ScrollablePanel raises Changed.
            this.UpdateFilterState(e);
        }

        private void UpdateFilterState(EventArgs e)
        {
            // The editor always shows the root condition as it stands now, including null.
            this.filterEditor.SetValue(this.Filter);

            // buttonMatchFormats is enabled when the root has conditions or is composite, and
            // disabled when there is no root.
            if (this.Filter != null)
                buttonMatchFormats.Enabled = (!Filter.HasNoConditions()) || Filter.IsComposite;
            else
                buttonMatchFormats.Enabled = false;

            // The selection handler is called directly, with a null sender, so the
            // selection-dependent buttons follow the new tree.
            filterGroup_SelectionChanged(null, e);

            this.OnFilterChanged(e);
        }

        private void buttonMatchFormats_Click(object sender, EventArgs e)
        {
            TimeLineFilterCondition group = this.Filter;
            // The root is cleared in place and then handed back so the ScrollablePanel redraws it.
            // The button is enabled only when a root exists.
            group.Clear();
            this.filterGroup.SetFilter(group);
        }

        private void filterGroup_SelectionChanged(object sender, EventArgs e)
        {
            TimeLineFilterCondition filter=this.filterGroup.GetSelectedFilter();
            this.filterEditor.SetSelectedValue(filter);

            // With no selection only buttonAddCondition stays enabled, because OnAddCondition
            // works on the root and does not need a selection.
            if (filter == null)
            {
                buttonDeleteGroup.Enabled = false;
                buttonAddCondition.Enabled = true;
                buttonAddGroup.Enabled = false;
            }
            else
            {
                buttonDeleteGroup.Enabled = true;
                buttonAddGroup.Enabled = true;
                buttonAddCondition.Enabled = true;
            }
        }
		
		private void OnAddCondition(object sender,EventArgs e)
		{
			// The first click creates an empty root and stops. Later clicks append a new child to
			// the root and select it.
			if(this.filterGroup.GetFilter()==null)
			{
				this.filterGroup.SetFilter(new TimeLineFilterCondition());
				return;
			}
			
            TimeLineFilterCondition filterGroup = this.filterGroup.GetFilter();            
			TimeLineFilterCondition newCondition= new TimeLineFilterCondition();
			filterGroup.AddCondition(newCondition);
			// The same root object is assigned again so the ScrollablePanel shows the added child.
			this.filterGroup.SetFilter(filterGroup);
			this.filterGroup.SetSelectedFilter(newCondition);
		}
		
		private void Button2_Click(object sender, System.EventArgs e)
		{
            if (this.filterGroup.GetFilter() != null)
            {
                // The new child goes under the selected condition, not under the root. The button
                // is enabled only while a condition is selected.
                TimeLineFilterCondition selectedTreeConditionGroup = this.filterGroup.GetSelectedFilter();
                TimeLineFilterCondition newConditionGroup = new TimeLineFilterCondition();
                selectedTreeConditionGroup.AddCondition(newConditionGroup);
                this.filterGroup.SetFilter(this.filterGroup.GetFilter());
                this.filterGroup.SetSelectedFilter(newConditionGroup);
            }			
		}

		private void Button3_Click(object sender, System.EventArgs e)
		{			
            if (this.filterGroup.GetFilter() != null)
            {                
                TimeLineFilterCondition tflcg = this.filterGroup.GetSelectedFilter();
                // Deleting the root clears the whole filter. Any other condition is removed from
                // its owning collection, and the root is then reassigned to refresh the view.
                if (tflcg == this.filterGroup.GetFilter())
                {
                    this.filterGroup.SetFilter(null);
                    return;
                }

                tflcg.ownerCollection.RemoveCondition(tflcg);
                this.filterGroup.SetFilter(this.filterGroup.GetFilter());
            }
        }
    }
}
