/*
 * A fixed-size, top-most dialog with four docked panels that shows product, licence and
 * registration details. The a(TimeLine) overload reads three values from a LocalMachine registry
 * key into labels and asks the control for its licence info. It then keeps either the licence
 * panel or the registration panel, shrinks the window by the hidden panel's height and shows
 * itself modally. The a(string) overload skips the registry and licence lookup and shows caller
 * text without blocking. OnLoad fills the version label on either path, and OK closes the form.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Resources;

namespace Janus.Windows.TimeLine.Design
{
	internal class JNSD : Form
	{
		private System.Windows.Forms.Panel panelProductName;
		private System.Windows.Forms.Label productNameTextLabel;
		private System.Windows.Forms.Label productNameLabel;
		private System.Windows.Forms.PictureBox pictureBoxLogo;
		private System.Windows.Forms.Label licenseInfoLabel;
		private System.Windows.Forms.Label licenseInfoTextLabel;
		private System.Windows.Forms.Label licenseIdentifierLabel;
		private System.Windows.Forms.Label licenseIdLabel;
		private System.Windows.Forms.Label registeredForLabel;
		private System.Windows.Forms.Label registeredOnLabel;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Button okButton;
		private System.Windows.Forms.Label registeredForTextLabel;
		private System.Windows.Forms.Label registeredOnTextLabel;
		private System.Windows.Forms.Label buyNowTextLabel;
		/// <summary>
		/// panelLicenseInfo docks at the top under the product header, and panelBottomLic fills the
		/// space between it and the bottom panel, so after either is hidden and the height reduced,
		/// the remaining panels close the gap.
		/// </summary>
		private System.Windows.Forms.Panel panelLicenseInfo;
		private System.Windows.Forms.Panel panelBottomLic;
		private System.Windows.Forms.Panel panelBuyNow;

		/// <summary>
		/// Each call subtracts a panel height from the current client size, so either overload
		/// should run once per new instance; a second call would shrink the window again.
		/// </summary>
		internal void a(TimeLine timeLine)
		{
			RegistryKey key;
			try
			{
  // A failure while opening or reading the key is swallowed, so the labels keep their designer
  // values. A missing key returns null and makes GetValue throw, which lands here too.
  key = Registry.LocalMachine.OpenSubKey(
    b.a("ᒼᓘᓏᓝᓠᓊᓛᓎᓅᒳᓊᓗᓞᓜᒉᒼᓢᓜᓝᓎᓖᓜᓅᓀᓒᓗᓍᓘᓠᓜᒉᒯᓘᓛᓖᓜᒉᒬᓘᓗᓝᓛᓘᓕᓜᒉᒯᓘᓛᒉᒗᒷᓎᓝᓅᒽᓒᓖᓎᒵᓒᓗᓎᒉᓟᒛ"));
				// If a stored value is not a string the cast throws, and the labels after it keep
				// their designer values.
				licenseIdentifierLabel.Text = (string) key.GetValue
    (b.a("ᒾᓜᓎᓛᒷᓊᓖᓎ"),b.a(""));
				label2.Text = (string) key.GetValue
    (b.a("ᒬᓘᓖᓙᓊᓗᓢ"),b.a(""));
				label3.Text = (string) key.GetValue(
    b.a("ᒹᓛᓘᓍᓞᓌᓝᒴᓎᓢ"),b.a(""));
			}
			catch{}
			// A null result hides the licence panel and shows the registration panel. The client
			// area shrinks by the hidden panel's height, so 288 becomes 213 with the designer size
			// of 75.
			TimeLineLicenseProvider.LicenseParser licenseInfo = timeLine.GetLicenseInfo();
			if(licenseInfo==null)
			{
				panelLicenseInfo.Visible = false;
				panelBottomLic.Visible = true;
				Size clientSize = base.ClientSize;
				clientSize.Height -= 
    this.panelLicenseInfo.Height;
				base.ClientSize =  clientSize;
			}
			else
			{
				// Here the registration panel is hidden instead, and its designer height of 95 is
				// taken off, so 288 becomes 193.
				panelLicenseInfo.Visible = true;
				licenseInfoLabel.Text = licenseInfo.ExpiredText;
				panelBottomLic.Visible = false;
				Size clientSize = base.ClientSize;
				clientSize.Height -= panelBottomLic.Height;
				base.ClientSize =  clientSize;
			}
			// Blocks until the form closes, which the OK button or the Enter key does, since
			// okButton is also the AcceptButton.
			ShowDialog();
		}
		/// <summary>
		/// Shows the window with caller-supplied text in the licence panel. This always hides the
		/// registration panel, the same way as the non-null path above.
		/// </summary>
		internal void a(string text)
		{
			panelLicenseInfo.Visible = true;
			licenseInfoLabel.Text = text;
			panelBottomLic.Visible = false;
			Size clientSize = base.ClientSize;
			clientSize.Height -= panelBottomLic.Height;
			base.ClientSize =  clientSize;
			// Shown without blocking, so the program that made the control goes on running while
			// the licence notice stays on screen.
			Show();
		}
		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			// The version text is set at load time, so both dialog paths display it.
			buyNowTextLabel.Text = TimeLine.GetTimeLineVersion();
		}
		
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		internal JNSD()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

	
		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void  InitializeComponent()
		{
			ResourceManager resources = new System.Resources.ResourceManager(typeof(JNSD));
			this.panelProductName = new System.Windows.Forms.Panel();
			this.productNameTextLabel = new System.Windows.Forms.Label();
			this.productNameLabel = new System.Windows.Forms.Label();
			this.pictureBoxLogo = new System.Windows.Forms.PictureBox();
			this.panelLicenseInfo = new System.Windows.Forms.Panel();
			this.licenseInfoTextLabel = new System.Windows.Forms.Label();
			this.licenseInfoLabel = new System.Windows.Forms.Label();
			this.panelBuyNow = new System.Windows.Forms.Panel();
			this.registeredForTextLabel = new System.Windows.Forms.Label();
			this.registeredOnTextLabel = new System.Windows.Forms.Label();
			this.buyNowTextLabel = new System.Windows.Forms.Label();
			this.okButton = new System.Windows.Forms.Button();
			this.panelBottomLic = new System.Windows.Forms.Panel();
			this.licenseIdentifierLabel = new System.Windows.Forms.Label();
			this.licenseIdLabel = new System.Windows.Forms.Label();
			this.registeredForLabel = new System.Windows.Forms.Label();
			this.registeredOnLabel = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label1 = new System.Windows.Forms.Label();
			this.panelProductName.SuspendLayout();
			this.panelLicenseInfo.SuspendLayout();
			this.panelBuyNow.SuspendLayout();
			this.panelBottomLic.SuspendLayout();
			this.SuspendLayout();
			// 
			// panelProductName
			// 
			this.panelProductName.Controls.AddRange(new System.Windows.Forms.Control[] {
																							this.productNameTextLabel,
																							this.productNameLabel,
																							this.pictureBoxLogo});
			this.panelProductName.Dock = System.Windows.Forms.DockStyle.Top;
			this.panelProductName.Name = b.a("ᓙᓊᓗᓎᓕᒚ");
			this.panelProductName.Size = new System.Drawing.Size(326, 44);
			this.panelProductName.TabIndex = 28;
			// 
			// productNameTextLabel
			// 
			this.productNameTextLabel.Font = new System.Drawing.Font(b.a("ᒿᓎᓛᓍᓊᓗᓊ"), 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.productNameTextLabel.Location = new System.Drawing.Point(182, 18);
			this.productNameTextLabel.Name = b.a("ᓕᓊᓋᓎᓕᒛ");
			this.productNameTextLabel.Size = new System.Drawing.Size(142, 20);
			this.productNameTextLabel.TabIndex = 5;
			this.productNameTextLabel.Text = b.a("ᓏᓘᓛᒉᒶᓒᓌᓛᓘᓜᓘᓏᓝᒉᒗᒷᒮᒽ");
			this.productNameTextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// productNameLabel
			// 
			this.productNameLabel.Font = new System.Drawing.Font(b.a("ᒿᓎᓛᓍᓊᓗᓊ"), 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.productNameLabel.Location = new System.Drawing.Point(82, 3);
			this.productNameLabel.Name = b.a("ᓕᓊᓋᓎᓕᒚ");
			this.productNameLabel.Size = new System.Drawing.Size(270, 20);
			this.productNameLabel.TabIndex = 4;
			this.productNameLabel.Text = b.a("ᒳᓊᓗᓞᓜᒉᒽᓒᓖᓎᒵᓒᓗᓎᒉᒬᓘᓗᓝᓛᓘᓕᒉᓟᒛᒉᒉ");
			this.productNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// pictureBoxLogo
			// 
			this.pictureBoxLogo.Image = ((System.Drawing.Bitmap)(resources.GetObject(b.a("ᓙᓒᓌᓝᓞᓛᓎᒫᓘᓡᒚᒗᒲᓖᓊᓐᓎ"))));
			this.pictureBoxLogo.Location = new System.Drawing.Point(109, 39);
			this.pictureBoxLogo.Name = b.a("ᓙᓒᓌᓝᓞᓛᓎᒫᓘᓡᒚ");
			this.pictureBoxLogo.Size = new System.Drawing.Size(215, 3);
			this.pictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pictureBoxLogo.TabIndex = 3;
			this.pictureBoxLogo.TabStop = false;
			// 
			// panelLicenseInfo
			// 
			this.panelLicenseInfo.Controls.AddRange(new System.Windows.Forms.Control[] {
																							this.licenseInfoTextLabel,
																							this.licenseInfoLabel});
			this.panelLicenseInfo.Dock = System.Windows.Forms.DockStyle.Top;
			this.panelLicenseInfo.Location = new System.Drawing.Point(0, 44);
			this.panelLicenseInfo.Name = b.a("ᓙᓊᓗᓎᓕᒽᓛᓒᓊᓕ");
			this.panelLicenseInfo.Size = new System.Drawing.Size(326, 75);
			this.panelLicenseInfo.TabIndex = 29;
			// 
			// licenseInfoTextLabel
			// 
			this.licenseInfoTextLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.licenseInfoTextLabel.Location = new System.Drawing.Point(3, 9);
			this.licenseInfoTextLabel.Name = b.a("ᓕᓊᓋᓎᓕᒜ");
			this.licenseInfoTextLabel.Size = new System.Drawing.Size(230, 20);
			this.licenseInfoTextLabel.TabIndex = 10;
			this.licenseInfoTextLabel.Text = b.a("ᒽᓛᓒᓊᓕᒉᒿᓎᓛᓜᓒᓘᓗ");
			this.licenseInfoTextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// licenseInfoLabel
			// 
			this.licenseInfoLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.licenseInfoLabel.ForeColor = System.Drawing.SystemColors.HotTrack;
			this.licenseInfoLabel.Location = new System.Drawing.Point(5, 36);
			this.licenseInfoLabel.Name = b.a("ᓕᓋᓕᒾᓜᓎᓐᓎᒭᓊᓢᓜ");
			this.licenseInfoLabel.Size = new System.Drawing.Size(311, 35);
			this.licenseInfoLabel.TabIndex = 9;
			this.licenseInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// panelBuyNow
			// 
			this.panelBuyNow.Controls.AddRange(new System.Windows.Forms.Control[] {
																					   this.registeredForTextLabel,
																					   this.registeredOnTextLabel,
																					   this.buyNowTextLabel,
																					   this.okButton});
			this.panelBuyNow.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelBuyNow.Location = new System.Drawing.Point(0, 214);
			this.panelBuyNow.Name = b.a("ᓙᓊᓗᓎᓕᒿᓎᓛᓜᓒᓘᓗ");
			this.panelBuyNow.Size = new System.Drawing.Size(326, 74);
			this.panelBuyNow.TabIndex = 30;
			// 
			// registeredForTextLabel
			// 
			this.registeredForTextLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.registeredForTextLabel.Location = new System.Drawing.Point(88, 20);
			this.registeredForTextLabel.Name = b.a("ᓕᓋᓕᒬᓘᓙᓢᓒᓐᓑᓝ");
			this.registeredForTextLabel.Size = new System.Drawing.Size(230, 16);
			this.registeredForTextLabel.TabIndex = 34;
			this.registeredForTextLabel.Text = b.a("ᒬᓘᓙᓢᓛᓒᓐᓑᓝᒉᔒᒉᒚᒢᒢᒡᒖᒛᒙᒙᒝᒉᒳᓊᓗᓞᓜᒉᒼᓢᓜᓝᓎᓖᓜ");
			// 
			// registeredOnTextLabel
			// 
			this.registeredOnTextLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.registeredOnTextLabel.Location = new System.Drawing.Point(6, 4);
			this.registeredOnTextLabel.Name = b.a("ᓕᓊᓋᓎᓕᒠ");
			this.registeredOnTextLabel.Size = new System.Drawing.Size(58, 16);
			this.registeredOnTextLabel.TabIndex = 32;
			this.registeredOnTextLabel.Text = b.a("ᒿᓎᓛᓜᓒᓘᓗᒣ");
			// 
			// buyNowTextLabel
			// 
			this.buyNowTextLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.buyNowTextLabel.Location = new System.Drawing.Point(88, 4);
			this.buyNowTextLabel.Name = b.a("ᓕᓋᓕᒿᓎᓛᓜᓒᓘᓗ");
			this.buyNowTextLabel.Size = new System.Drawing.Size(230, 16);
			this.buyNowTextLabel.TabIndex = 33;
			// 
			// okButton
			// 
			this.okButton.BackColor = System.Drawing.SystemColors.Control;
			this.okButton.Location = new System.Drawing.Point(123, 44);
			this.okButton.Name = b.a("ᓋᓞᓝᓝᓘᓗᒚ");
			this.okButton.Size = new System.Drawing.Size(80, 24);
			this.okButton.TabIndex = 0;
			this.okButton.Text = b.a("ᒏᒸᒴ");
			this.okButton.Click += new System.EventHandler(this.okButton_Click);
			// 
			// panelBottomLic
			// 
			this.panelBottomLic.Controls.AddRange(new System.Windows.Forms.Control[] {
																						  this.licenseIdentifierLabel,
																						  this.licenseIdLabel,
																						  this.registeredForLabel,
																						  this.registeredOnLabel,
																						  this.label2,
																						  this.label3,
																						  this.label1});
			this.panelBottomLic.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelBottomLic.Location = new System.Drawing.Point(0, 119);
			this.panelBottomLic.Name = b.a("ᓙᓊᓗᓎᓕᒻᓎᓐᓒᓜᓝᓎᓛᓎᓍ");
			this.panelBottomLic.Size = new System.Drawing.Size(326, 95);
			this.panelBottomLic.TabIndex = 31;
			// 
			// licenseIdentifierLabel
			// 
			this.licenseIdentifierLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.licenseIdentifierLabel.Location = new System.Drawing.Point(92, 28);
			this.licenseIdentifierLabel.Name = b.a("ᓕᓋᓕᒾᓜᓎᓛ");
			this.licenseIdentifierLabel.Size = new System.Drawing.Size(230, 16);
			this.licenseIdentifierLabel.TabIndex = 38;
			// 
			// licenseIdLabel
			// 
			this.licenseIdLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.licenseIdLabel.Location = new System.Drawing.Point(6, 28);
			this.licenseIdLabel.Name = b.a("ᓕᓊᓋᓎᓕᒝ");
			this.licenseIdLabel.Size = new System.Drawing.Size(38, 14);
			this.licenseIdLabel.TabIndex = 35;
			this.licenseIdLabel.Text = b.a("ᒾᓜᓎᓛᒣ");
			// 
			// registeredForLabel
			// 
			this.registeredForLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.registeredForLabel.Location = new System.Drawing.Point(6, 51);
			this.registeredForLabel.Name = b.a("ᓕᓊᓋᓎᓕᒞ");
			this.registeredForLabel.Size = new System.Drawing.Size(66, 14);
			this.registeredForLabel.TabIndex = 33;
			this.registeredForLabel.Text = b.a("ᒬᓘᓖᓙᓊᓗᓢᒣ");
			// 
			// registeredOnLabel
			// 
			this.registeredOnLabel.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.registeredOnLabel.Location = new System.Drawing.Point(6, 74);
			this.registeredOnLabel.Name = b.a("ᓕᓊᓋᓎᓕᒟ");
			this.registeredOnLabel.Size = new System.Drawing.Size(78, 14);
			this.registeredOnLabel.TabIndex = 34;
			this.registeredOnLabel.Text = b.a("ᒹᓛᓘᓍᓞᓌᓝᒉᒴᓎᓢᒣ");
			// 
			// label2
			// 
			this.label2.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label2.Location = new System.Drawing.Point(92, 51);
			this.label2.Name = b.a("ᓕᓋᓕᒬᓘᓖᓙᓊᓗᓢ");
			this.label2.Size = new System.Drawing.Size(230, 16);
			this.label2.TabIndex = 37;
			// 
			// label3
			// 
			this.label3.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label3.Location = new System.Drawing.Point(92, 74);
			this.label3.Name = b.a("ᓕᓋᓕᒹᓛᓘᓍᓞᓌᓝᒴᓎᓢ");
			this.label3.Size = new System.Drawing.Size(230, 16);
			this.label3.TabIndex = 36;
			// 
			// label1
			// 
			this.label1.Font = new System.Drawing.Font(b.a("ᒽᓊᓑᓘᓖᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(6, 6);
			this.label1.Name = b.a("ᓕᓊᓋᓎᓕᒢ");
			this.label1.Size = new System.Drawing.Size(166, 14);
			this.label1.TabIndex = 32;
			this.label1.Text = b.a("ᒽᓑᓒᓜᒉᒹᓛᓘᓍᓞᓌᓝᒉᓒᓜᒉᒵᓒᓌᓎᓗᓜᓎᓍᒉᒽᓘᒣ");
			// 
			// JNSD
			// 
			this.AcceptButton = this.okButton;
			this.AutoScaleBaseSize = new System.Drawing.Size(6, 14);
			this.BackColor = System.Drawing.SystemColors.Window;
			this.ClientSize = new System.Drawing.Size(326, 288);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.panelBottomLic,
																		  this.panelBuyNow,
																		  this.panelLicenseInfo,
																		  this.panelProductName});
			this.Font = new System.Drawing.Font(b.a("ᒿᓎᓛᓍᓊᓗᓊ"), 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = b.a("ᒪᓋᓘᓞᓝᒫᓘᓡ");
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = b.a("ᒳᓊᓗᓞᓜᒉᒼᓢᓜᓝᓎᓖᓜ");
			this.TopMost = true;
			this.panelProductName.ResumeLayout(false);
			this.panelLicenseInfo.ResumeLayout(false);
			this.panelBuyNow.ResumeLayout(false);
			this.panelBottomLic.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Run on its own, the form keeps the designer client size of 326x288 with both panels
		/// visible, since neither a overload runs.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new JNSD());
		}

		private void okButton_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
	}
}
