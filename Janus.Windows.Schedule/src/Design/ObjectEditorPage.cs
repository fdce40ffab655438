/*
 * Shows the selected object in a property grid and, when that object is a Schedule, adds a
 * two-button toolbar for resetting it or re-reading its field list. The host sets SelectedObject,
 * and its setter calls UpdateDisplay to rebind the grid and rebuild the toolbar. Button clicks are
 * routed by tag to Reset or RetrieveFields on the Schedule, then raise RefreshTree so the host can
 * redraw its tree. Handlers for both events are kept in the inherited Events list under static
 * keys.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using System.ComponentModel.Design;
using Janus.Windows.Schedule;

namespace Janus.Windows.Schedule.Design
{
	/// <summary>
	/// Property panel for the object handed in through IDesignerEditorPage.SelectedObject. Toolbar buttons exist
	/// only while that object is a Schedule.
	/// </summary>
	[ToolboxItem( false )]
	internal class ObjectEditorPage : UserControl, IDesignerEditorPage
	{
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ToolBar toolbar;
		private System.Windows.Forms.PropertyGrid grid;
		private System.Windows.Forms.ImageList images;
		private object _context;
		private ToolbarOptions _toolbarOptions = ToolbarOptions.None;

		internal ObjectEditorPage()
		{
			InitializeComponent();

			// Runs after InitializeComponent, so it overrides the true value set there and hides
			// the grid's command links.
			grid.CommandsVisibleIfAvailable = false;
		}

		protected override void Dispose( bool disposing )
		{
			if ( disposing && components != null )
				components.Dispose();

			base.Dispose( disposing );
		}

		#region Component Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager( typeof( ObjectEditorPage ) );
			this.toolbar = new System.Windows.Forms.ToolBar();
			this.images = new System.Windows.Forms.ImageList( this.components );
			this.grid = new System.Windows.Forms.PropertyGrid();
			this.SuspendLayout();
			// 
			// toolbar
			// 
			this.toolbar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat;
			this.toolbar.DropDownArrows = true;
			this.toolbar.ImageList = this.images;
			this.toolbar.Name = "toolbar";
			this.toolbar.ShowToolTips = true;
			this.toolbar.Size = new System.Drawing.Size( 456, 25 );
			this.toolbar.TabIndex = 0;
			this.toolbar.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right;
			this.toolbar.ButtonClick += new ToolBarButtonClickEventHandler( this.toolbar_ButtonClick );
			// 
			// images
			// 
			this.images.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.images.ImageSize = new System.Drawing.Size( 16, 16 );
			this.images.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject( "images.ImageStream" )));
			this.images.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// grid
			// 
			this.grid.CommandsVisibleIfAvailable = true;
			this.grid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grid.LargeButtons = false;
			this.grid.LineColor = System.Drawing.SystemColors.Control;
			this.grid.Location = new System.Drawing.Point( 0, 25 );
			this.grid.Name = "grid";
			this.grid.PropertySort = System.Windows.Forms.PropertySort.Alphabetical;
			this.grid.Size = new System.Drawing.Size( 456, 367 );
			this.grid.TabIndex = 1;
			this.grid.Text = "Property Grid";
			this.grid.ToolbarVisible = false;
			this.grid.ViewBackColor = System.Drawing.SystemColors.Window;
			this.grid.ViewForeColor = System.Drawing.SystemColors.WindowText;
			// 
			// ObjectEditorPage
			// 
			this.Controls.AddRange(new Control[]{this.grid,this.toolbar});
			this.Name = "ObjectEditorPage";
			this.Size = new System.Drawing.Size( 456, 392 );
			this.ResumeLayout( false );
		}
		#endregion


		#region IDesignerEditorPage

		// Members

		object IDesignerEditorPage.SelectedObject
		{
			get
			{
				return _context;
			}
			set
			{
				_context = value;
				// Each assignment rebinds the grid and rebuilds the toolbar at once, even when the
				// same object is assigned again.
				UpdateDisplay();
			}
		}

		bool IDesignerEditorPage.CommitChanges()
		{
			return true;
		}

		void IDesignerEditorPage.SetSite( ISite site )
		{
		}

		void IDesignerEditorPage.Unload()
		{
		}

		// Interfaces

		Image IDesignerEditorPage.ItemImage
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		bool IDesignerEditorPage.Support( ToolbarOptions option )
		{
			// True when option shares any bit with _toolbarOptions, which only gets its value at
			// its initializer in this class.
			return ( _toolbarOptions & option ) != 0;
		}

		// Event handlers

		private void toolbar_ButtonClick( object sender, ToolBarButtonClickEventArgs e )
		{
			// The tags come from UpdateDisplay, which creates buttons only when _context is a
			// Schedule, so the casts below hold while those buttons exist.
			switch ( (string)e.Button.Tag )
			{
				case "refresh":
				{
					// The default button is No (Button2), so pressing Enter does not reset
					// anything, and any answer other than Yes stops here.
					if ( MessageBox.Show(
						"This procedure will retrieve the latest properties of the currently selected object from its data source (such as the database)." +
						" The properties will then be refreshed for the next time you inspect this object, and cached information (such as" +
						" the last pack or the total record count) will be cleared. To continue, click 'Yes'.",
						"Refresh...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2 ) != DialogResult.Yes )
						break;

					( (Schedule)_context ).Reset();
					// Listeners on RefreshTree redraw from the reset object.
					OnRefreshTree();

					break;
				}

				case "advanced":
				{
					AdvancedProperties( (Schedule)_context );
					break;
				}
			}
		}

		// Helpers

		private void AdvancedProperties( Schedule context )
		{
			// The prompt is shown only when the schedule already has fields. With zero fields, the
			// list is retrieved without asking.
			if ( context.Fields.Count > 0 && MessageBox.Show(
				"This process will recreate the list of properties for this schedule" +
				" by enumerating the properties in the database instead of using cached information. You may find missing properties or properties" +
				" that exist in the database but do not exist in the schedule. To continue, click 'Yes'.",
				"Retrieve...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2 ) == DialogResult.No )
				return;

			context.RetrieveFields();
			OnRefreshTree();
		}

		// Events

		private void OnRefreshTree()
		{
			OnRefreshTree( EventArgs.Empty );
		}

		// Members

		event EventHandler IDesignerEditorPage.SelectedObjectChanged
		{
			add
			{
				// Handlers are stored in the component's Events list under static key objects, so
				// no delegate field is needed per event.
				Events.AddHandler( EventSelectedObjectChanged, value );
			}
			remove
			{
				Events.RemoveHandler( EventSelectedObjectChanged, value );
			}
		}

		event EventHandler IDesignerEditorPage.RefreshTree
		{
			add
			{
				Events.AddHandler( EventRefreshTree, value );
			}
			remove
			{
				Events.RemoveHandler( EventRefreshTree, value );
			}
		}

		// Helpers

		private void OnRefreshTree( EventArgs e )
		{
			// The list holds the combined delegate for the key, or null when nobody subscribed.
			EventHandler handler = Events[EventRefreshTree] as EventHandler;
			if ( handler != null )
				handler( this, e );
		}

		private void UpdateDisplay()
		{
			grid.SelectedObject = _context;
			// The toolbar is hidden and emptied first, so any non-Schedule object, including null,
			// ends with no buttons.
			toolbar.Visible = false;
			toolbar.Buttons.Clear();

			if ( _context is Schedule )
			{
				ToolBarButton[] buttons = new ToolBarButton[2];
				buttons[0] = new ToolBarButton( "Refresh (this object)" );
				buttons[0].Tag = "refresh";
				// Indexes into the images list loaded from the resource stream in
				// InitializeComponent.
				buttons[0].ImageIndex = 2;
				buttons[1] = new ToolBarButton( "Advanced (this object)" );
				buttons[1].Tag = "advanced";
				buttons[1].ImageIndex = 1;

				toolbar.Buttons.AddRange( buttons );
				toolbar.Visible = true;
			}
		}

		/// <summary>
		/// These objects serve only as identity keys into Events and are shared by all instances.
		/// </summary>
		private static object EventSelectedObjectChanged = new object();
		private static object EventRefreshTree = new object();

		#endregion
	}
}
