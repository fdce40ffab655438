/*
 * A design-time form that lists ButtonBar styles and previews the chosen one on a sample ButtonBar
 * inside the dialog. Pressing OK applies the style to the ButtonBar given through the ButtonBar
 * property. OnLoad fills both image lists and the style list, and points the preview's first-group
 * items at the images. Selecting a list entry restyles only the preview. The ButtonBar property
 * must be set before OK is pressed; without it, OK closes the dialog without a DialogResult of OK.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Security.Permissions;
namespace Janus.Windows.ButtonBar.Design
{
	/// <summary>
	/// Summary description for AutoFormatDialog.
	/// </summary>
	/// 
	public class AutoFormatDialog : System.Windows.Forms.Form
	{
		/// <summary>
		/// A markup ButtonBar to hold the theme presentation
		/// </summary>
		private ButtonBar auxButtonBar;
        private System.Windows.Forms.ListBox listThemes;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Button btOk;
		private System.Windows.Forms.Button btCancel;
		/// <summary>
		/// Both image lists start empty and are filled in OnLoad; they are created with the
		/// components container, so Dispose releases them.
		/// </summary>
		private System.Windows.Forms.ImageList smallImageList;
		private System.Windows.Forms.ImageList largeImageList;
		/// <summary>
		/// The custom button bar on which we are working
		/// </summary>
		private ButtonBar attachedButtonBar = null;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Constructor
		/// </summary>
		public AutoFormatDialog()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				if(components!=null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Overridden OnLoad Method to handle ImageList accross assemblies
		/// and Set the Current Format
		/// </summary>
		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad (e);
			try
			{
				// The order of these adds sets each image's index, and that index is later matched
				// to the preview item at the same position.
				this.smallImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/CommonDialog_16.bmp"));
				this.smallImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/Office2000_16.bmp"));
				this.smallImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/Office2003_16.bmp"));
 
				this.largeImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/CommonDialog_32.bmp"));
				this.largeImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/Office2000_32.bmp"));
				this.largeImageList.Images.Add((Image)DesignHelper.LoadResource("Resources/Office2003_32.bmp"));

				// The list holds boxed ButtonBarStyle values, which the selection handlers cast
				// straight back.
				this.listThemes.Items.Add(ButtonBarStyle.CommonDialog);
				this.listThemes.Items.Add(ButtonBarStyle.Office2000);
				this.listThemes.Items.Add(ButtonBarStyle.Office2003);
				this.listThemes.Items.Add(ButtonBarStyle.OfficeXP);
				this.listThemes.Items.Add(ButtonBarStyle.OutlookExpress);
				this.listThemes.Items.Add(ButtonBarStyle.VisualStudio);                

				// Groups[0] is the "Display" group with three items, and item i gets image i in
				// both sizes; for example "Item 2" gets index 1, the second bitmap loaded.
				ButtonBarGroup group=auxButtonBar.Groups[0];
				for(int i=0;i<group.Items.Count;i++)
				{
					group.Items[i].SmallImageIndex=i;
					group.Items[i].LargeImageIndex=i;					
				}
				// Nothing is selected in the list yet, so SelectedIndexChanged has not fired; this
				// call gives the preview its starting style.
				auxButtonBar.SetButtonBarStyle(ButtonBarStyle.VisualStudio);
			}
			catch(Exception ex)
			{
				// A failure, such as a resource that does not load, skips the remaining setup
				// steps but leaves the dialog open.
				MessageBox.Show(ex.ToString());
			}
		}

		#region Windows Form Designer generated code
	
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
            ButtonBarGroup buttonBarGroup1 = new ButtonBarGroup();
            ButtonBarItem buttonBarItem1 = new ButtonBarItem();
            ButtonBarItem buttonBarItem2 = new ButtonBarItem();
            ButtonBarItem buttonBarItem3 = new ButtonBarItem();
            ButtonBarGroup buttonBarGroup2 = new ButtonBarGroup();
            this.auxButtonBar = new Janus.Windows.ButtonBar.ButtonBar();
            this.largeImageList = new System.Windows.Forms.ImageList(this.components);
            this.smallImageList = new System.Windows.Forms.ImageList(this.components);
            this.listThemes = new System.Windows.Forms.ListBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.btOk = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // auxButtonBar
            // 
            this.auxButtonBar.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            buttonBarItem1.Text = "Item 1";
            buttonBarItem1.ToolTipText = null;
            buttonBarItem2.Text = "Item 2";
            buttonBarItem2.ToolTipText = null;
            buttonBarItem3.Text = "Item 3";
            buttonBarItem3.ToolTipText = null;
            buttonBarGroup1.Items.AddRange(new Janus.Windows.ButtonBar.ButtonBarItem[] {
                                                                                            buttonBarItem1,
                                                                                            buttonBarItem2,
                                                                                            buttonBarItem3});
            buttonBarGroup1.Text = "Display";
            buttonBarGroup2.Text = "Actions";
            this.auxButtonBar.Groups.AddRange(new Janus.Windows.ButtonBar.ButtonBarGroup[] {
                                                                                                buttonBarGroup1,
                                                                                                buttonBarGroup2});
            this.auxButtonBar.LargeImageList = this.largeImageList;
            this.auxButtonBar.LargeImageSize = new System.Drawing.Size(32, 32);
            this.auxButtonBar.Location = new System.Drawing.Point(152, 24);
            this.auxButtonBar.Name = "auxButtonBar";
            this.auxButtonBar.Size = new System.Drawing.Size(128, 240);
            this.auxButtonBar.SmallImageList = this.smallImageList;
            this.auxButtonBar.TabIndex = 0;
            this.auxButtonBar.Text = "auxButtonBar";
            this.auxButtonBar.ThemedAreas = Janus.Windows.ButtonBar.ThemedArea.None;
            // 
            // largeImageList
            // 
            this.largeImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.largeImageList.ImageSize = new System.Drawing.Size(32, 32);
            this.largeImageList.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // smallImageList
            // 
            this.smallImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.smallImageList.ImageSize = new System.Drawing.Size(16, 16);
            this.smallImageList.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // listThemes
            // 
            this.listThemes.Location = new System.Drawing.Point(8, 24);
            this.listThemes.Name = "listThemes";
            this.listThemes.Size = new System.Drawing.Size(128, 238);
            this.listThemes.TabIndex = 1;
            this.listThemes.SelectedIndexChanged += new System.EventHandler(this.OnThemeSelectedIndexChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(8, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(55, 14);
            this.label1.TabIndex = 2;
            this.label1.Text = "Available:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label2.Location = new System.Drawing.Point(152, 8);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(54, 14);
            this.label2.TabIndex = 3;
            this.label2.Text = "Preview:";
            // 
            // btOk
            // 
            this.btOk.Location = new System.Drawing.Point(112, 280);
            this.btOk.Name = "btOk";
            this.btOk.Size = new System.Drawing.Size(80, 24);
            this.btOk.TabIndex = 4;
            this.btOk.Text = "OK";
            this.btOk.Click += new System.EventHandler(this.OnApply);
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(200, 280);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(80, 24);
            this.btCancel.TabIndex = 5;
            this.btCancel.Text = "Cancel";
            this.btCancel.Click += new System.EventHandler(this.OnCancel);
            // 
            // AutoFormatDialog
            // 
            this.AcceptButton = this.btOk;
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
            this.CancelButton = this.btCancel;
            this.ClientSize = new System.Drawing.Size(288, 318);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                           this.btCancel,
                                                                           this.btOk,
                                                                           this.label2,
                                                                           this.label1,
                                                                           this.listThemes,
                                                                           this.auxButtonBar});
            this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "AutoFormatDialog";
            this.Text = "AutoFormat Dialog";
            this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Changes the Current Theme
		/// </summary>
		/// <param name="sender">the Source sending the event</param>
		/// <param name="e">the EventArgs for this event</param>
		private void OnThemeSelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Only the preview changes here; the attached ButtonBar is untouched until OK.
			auxButtonBar.SetButtonBarStyle((ButtonBarStyle)listThemes.SelectedItem);
		}

		/// <summary>
		/// Returns or sets the Custom ButtonBar used in the application
		/// </summary>
		public ButtonBar ButtonBar
		{
			get
			{
				return attachedButtonBar;
			}
			set
			{
				attachedButtonBar=value;
			}
		}

		/// <summary>
		/// Handles the dialog apply button
		/// </summary>
		/// <param name="sender">the Source sending the event</param>
		/// <param name="e">the EventArgs for this event</param>
		private void OnApply(object sender, System.EventArgs e)
		{			
			if(attachedButtonBar!=null && listThemes.SelectedItem!=null)
			{
				// Callers check DialogResult after ShowDialog returns, so this must be OK for them
				// to record the change.
				DialogResult=DialogResult.OK;
				attachedButtonBar.SetButtonBarStyle((ButtonBarStyle)listThemes.SelectedItem);
			}
			Close();
		}
		
		/// <summary>
		/// Handles click in cancel button
		/// </summary>
		/// <param name="sender">the Source sending the event</param>
		/// <param name="e">the EventArgs for this event</param>
		private void OnCancel(object sender, System.EventArgs e)
		{
			Close();
		}
	}
}
