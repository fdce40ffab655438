/*
 * Modal editor for one Schedule, with tabs that each host a freshly created IDesignerTab control.
 * Worker stores the schedule, builds the control for the selected tab and shows the dialog. Each
 * tab switch first asks the current control to commit and reverts the selection if it refuses.
 * Closing commits unless cancelled, and the window's size, position and state are written to the
 * current user's registry on close and read back on load.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using System.Data;
using Janus.Windows.Schedule;

namespace Janus.Windows.Schedule.Design
{
	[ToolboxItem( false )]
	internal class ScheduleEditorDialog : Form
	{
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.TabControl tabs;
		private System.Windows.Forms.TabPage oper;
		private System.Windows.Forms.TabPage sort;
		private System.Windows.Forms.Button OK;
		private System.Windows.Forms.Button Cancel;
		private System.Windows.Forms.ImageList images;
		private Schedule _context;
		private System.Windows.Forms.TabPage predefSortOperations;
		/// <summary>
		/// The tab control hosted in the selected page. This dialog disposes it when it is
		/// replaced.
		/// </summary>
		private IDesignerTab _currentControl;

		internal ScheduleEditorDialog()
		{
			InitializeComponent();

			AutoScale = false;
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing && components != null )
				components.Dispose();

			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager( typeof( ScheduleEditorDialog ) );
			this.panel1 = new System.Windows.Forms.Panel();
			this.Cancel = new System.Windows.Forms.Button();
			this.OK = new System.Windows.Forms.Button();
			this.tabs = new System.Windows.Forms.TabControl();
			this.oper = new System.Windows.Forms.TabPage();
			this.sort = new System.Windows.Forms.TabPage();
			this.images = new System.Windows.Forms.ImageList( this.components );
			this.panel1.SuspendLayout();
			this.tabs.SuspendLayout();
			this.SuspendLayout();
			// 
			// panel1
			// 
			this.panel1.Controls.AddRange( new Control[] {this.Cancel,this.OK} );
			this.panel1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panel1.Location = new System.Drawing.Point( 4, 350 );
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size( 640, 44 );
			this.panel1.TabIndex = 2;
			// 
			// OK
			// 
			this.OK.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.OK.DialogResult = DialogResult.OK;
			this.OK.Location = new System.Drawing.Point( 456, 12 );
			this.OK.Name = "OK";
			this.OK.Size = new System.Drawing.Size( 80, 24 );
			this.OK.TabIndex = 0;
			this.OK.Text = "OK";
			this.OK.Click += new EventHandler( this.OK_Click );
			// 
			// Cancel
			// 
			this.Cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			this.Cancel.DialogResult = DialogResult.Cancel;
			this.Cancel.Location = new System.Drawing.Point( 544, 12 );
			this.Cancel.Name = "Cancel";
			this.Cancel.Size = new System.Drawing.Size( 80, 24 );
			this.Cancel.TabIndex = 1;
			this.Cancel.Text = "Cancel";
			this.Cancel.Click += new EventHandler( this.Cancel_Click );
			// 
			// tabs
			// 
			this.tabs.Controls.AddRange( new Control[] {this.oper,this.sort} );
			this.tabs.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabs.ImageList = this.images;
			this.tabs.Location = new System.Drawing.Point( 4, 4 );
			this.tabs.Multiline = true;
			this.tabs.Name = "tabs";
			this.tabs.SelectedIndex = 0;
			this.tabs.Size = new System.Drawing.Size( 640, 346 );
			this.tabs.TabIndex = 3;
			this.tabs.SelectedIndexChanged += new EventHandler( this.tabs_SelectedIndexChanged );
			// 
			// oper
			// 
			this.oper.ImageIndex = 0;
			this.oper.Location = new System.Drawing.Point( 4, 23 );
			this.oper.Name = "oper";
			this.oper.Size = new System.Drawing.Size( 632, 319 );
			this.oper.TabIndex = 0;
			this.oper.Text = "Field Properties";
			// 
			// sort
			// 
			this.sort.ImageIndex = 1;
			this.sort.Location = new System.Drawing.Point( 4, 23 );
			this.sort.Name = "sort";
			this.sort.Size = new System.Drawing.Size( 632, 319 );
			this.sort.TabIndex = 1;
			this.sort.Text = "Sorting";
			this.sort.Visible = false;
			// 
			// images
			// 
			this.images.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.images.ImageSize = new System.Drawing.Size( 16, 16 );
			this.images.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject( "images.ImageStream" )));
			this.images.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// ScheduleEditorDialog
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size( 5, 14 );
			this.CancelButton = this.Cancel;
			this.ClientSize = new System.Drawing.Size( 648, 398 );
			this.Controls.AddRange( new Control[] {this.tabs,this.panel1} );
			this.DockPadding.All = 4;
			this.Font = new System.Drawing.Font( "Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0 );
			this.Name = "ScheduleEditorDialog";
			this.panel1.ResumeLayout( false );
			this.tabs.ResumeLayout( false );
			this.ResumeLayout( false );
		}
		#endregion


		#region Worker

		internal void Worker( Schedule context )
		{
			if ( context == null )
				throw new ArgumentNullException();

			_context = context;
			Text = "Editor: " + context.Name;

			// predefSortOperations starts null, so this first assignment always differs and
			// creates the control for the initially selected page.
			CurrentTab = tabs.SelectedTab;

			ShowDialog();
		}

		#endregion

		#region Tab Handling

		private TabPage CurrentTab
		{
			get
			{
				// Returns the last accepted page, which can lag behind tabs.SelectedTab while a
				// switch is being rejected.
				return predefSortOperations;
			}
			set
			{
				if ( predefSortOperations != value )
				{
					if ( _currentControl != null && !_currentControl.CommitChanges() )
					{
						// Setting SelectedTab back fires SelectedIndexChanged again. That call
						// finds the stored page unchanged and does nothing.
						tabs.SelectedTab = predefSortOperations;
						return;
					}

					predefSortOperations = (TabPage)value;

					// Pages are matched by Name, and any unlisted page gets no control. The
					// previous control is still disposed.
					switch ( predefSortOperations.Name )
					{
						case "oper":
						{
							CurrentControl = new ScheduleEditorTab();
							break;
						}

						case "sort":
						{
							CurrentControl = new SortingTab();
							break;
						}

						default:
						{
							CurrentControl = null;

							break;
						}
					}
				}	
			}
		}

		private void tabs_SelectedIndexChanged( object sender, EventArgs e )
		{
			CurrentTab = tabs.SelectedTab;
		}

		private IDesignerTab CurrentControl
		{
			get
			{
				return _currentControl;
			}
			set
			{
				// Reassigning the same instance does nothing, so it is not disposed and re-added.
				if ( _currentControl != value )
				{
					if ( _currentControl != null )
					{
						// The handler is detached before Dispose so the old control cannot switch
						// tabs afterwards.
						_currentControl.SelectTab -= new EventHandler( OnSelectTab );
						_currentControl.Dispose();
					}

					_currentControl = value;

					if ( _currentControl != null )
					{
						_currentControl.Dock = System.Windows.Forms.DockStyle.Fill;
						// The schedule is assigned before the control is added to
						// tabs.SelectedTab, which by now is the newly accepted page.
						_currentControl.Schedule = _context;
						_currentControl.SelectTab += new EventHandler( OnSelectTab );
						( (TabPage)tabs.SelectedTab ).Controls.Add( (Control)_currentControl );
					}
				}
			}
		}

		private void OnSelectTab( object sender, EventArgs e )
		{
			// Moves to the field page, which passes through CurrentTab and so commits the current
			// control first.
			tabs.SelectedTab = oper;
		}

		// Button handlers

		private void Cancel_Click( object sender, EventArgs e )
		{
			Close();
		}

		protected override void OnClosing( CancelEventArgs e )
		{
			base.OnClosing( e );

			// Cancel skips the commit. Otherwise a refused commit keeps the dialog open, but the
			// layout below is still saved.
			if ( DialogResult != DialogResult.Cancel && _currentControl != null && !_currentControl.CommitChanges() )
			{
				e.Cancel = true;
			}

			// Save the window layout

			try
			{
				// CreateSubKey opens the key or creates it. Any registry failure is ignored and
				// the layout is not saved.
				Microsoft.Win32.RegistryKey reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey( @"Software\Janus.Windows.Administration" );

				reg.SetValue( "Width", Width );
				reg.SetValue( "Height", Height );
				reg.SetValue( "Top", Top );
				reg.SetValue( "Left", Left );
				reg.SetValue( "WindowState", (int)WindowState );
			}
			catch
			{
			}
		}

		protected override void OnLoad( EventArgs e )
		{
			base.OnLoad( e );

			// Restore Layout

			try
			{
				Microsoft.Win32.RegistryKey reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey( @"Software\Janus.Windows.Administration" );

				Rectangle bounds = Rectangle.Empty;

				// Missing values fall back to the form's current bounds.
				bounds.Width = (int)reg.GetValue( "Width", Width );
				bounds.Height = (int)reg.GetValue( "Height", Height );
				bounds.Y = (int)reg.GetValue( "Top", Top );
				bounds.X = (int)reg.GetValue( "Left", Left );

				Rectangle screen = SystemInformation.VirtualScreen;

				// Example: with the screen's right edge at 1920, X 1800 and width 648, the right
				// edge is 2448, so X becomes 1272.
				if ( bounds.Right > screen.Right )
				{
					bounds.X = screen.Right - bounds.Width;
				}

				if ( bounds.X < screen.Left )
				{
					bounds.X = SystemInformation.VirtualScreen.Left;
				}

				// Example: with the screen's bottom at 1080, Y 900 and height 398, the bottom is
				// 1298. Y then exceeds 1080 - 1298, so the window moves up to Y 502.
				if ( bounds.Y + bounds.Height > screen.Bottom )
				{
					if ( bounds.Y > screen.Bottom - bounds.Bottom )
					{
						bounds.Y = bounds.Y - bounds.Height;

						if ( bounds.Y < SystemInformation.VirtualScreen.Top )
							bounds.Y = SystemInformation.VirtualScreen.Top;
					}
					else
					{
						bounds.Height = screen.Bottom - bounds.Bottom;
					}
				}

				Bounds = bounds;

				// The state is applied after Bounds, so the restored bounds are set before the
				// window is maximized or minimized.
				WindowState = (FormWindowState)reg.GetValue( "WindowState", FormWindowState.Normal );
			}
			catch
			{
			}
		}

		private void OK_Click( object sender, EventArgs e )
		{
			// The OK button's DialogResult is OK, so OnClosing commits the current tab.
			Close();
		}
		#endregion
	}
}
