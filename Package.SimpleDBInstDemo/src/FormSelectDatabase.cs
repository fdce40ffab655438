/*
 * Collects the SQL Server connection and target database for a package run, loading initial values
 * from a PackageExecutor and writing the user's choices back into that same object. The
 * constructor fills the controls from the executor. In upgrade mode it also hides the make/upgrade
 * choice and shifts the lower controls up. Synchronize then keeps enabled and visible states in
 * line with the radio buttons after every change. The drop-down handlers fill the server and
 * database lists through the nested Utils class, which uses ODBC browsing and SqlClient queries
 * against master. GetDialogDetails copies the connection fields into the executor before More
 * Info, Advanced and Run use them.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.Text;
using System.Data.SqlClient;


namespace Package.SimpleDBInstDemo {
	#region Form

	/// <summary>
	/// This dialog is shown once at the start of the Install or Upgrade process. It gets the 
	/// user to select the database and displays further options.
	/// </summary>
	internal class FormSelectDatabase : Form {
		#region member Variables
		private System.Windows.Forms.Button buttonOK;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.GroupBox groupBoxSelectDatabase;
		private System.Windows.Forms.RadioButton radioButtonMakeDatabase;
		private System.Windows.Forms.RadioButton radioButtonUpgradeDatabase;
		private System.Windows.Forms.ComboBox comboBoxDatabase;
		private System.Windows.Forms.Label labelDatabase;
		private System.Windows.Forms.TextBox textBoxNewDatabaseName;
		private System.Windows.Forms.TextBox textBoxPassword;
		private System.Windows.Forms.TextBox textBoxUserName;
		private System.Windows.Forms.Label labelPassword;
		private System.Windows.Forms.Label labelUserName;
		private System.Windows.Forms.RadioButton radioButtonSQLServerAuthentication;
		private System.Windows.Forms.RadioButton radioButtonWindowsAuthentication;
		private System.Windows.Forms.ComboBox comboBoxServer;
		private System.Windows.Forms.Label labelServer;
		private System.Windows.Forms.Button buttonMoreInfo;
		private System.Windows.Forms.Panel panelAuthentication;
		private System.Windows.Forms.Panel panelDatabase;
		private System.Windows.Forms.Button buttonDatabaseProperties;
		private System.Windows.Forms.TextBox textBoxInformation;
		/// <summary>
		/// Settings object that is changed in place. The constructor reads it, GetDialogDetails and
		/// the Run and Advanced handlers write to it, and the Advanced handler also reads its
		/// DatabaseProperties back.
		/// </summary>
		private PackageExecutor m_PackageExecutor = null;
		#endregion


		#region Constructor
		public FormSelectDatabase(PackageExecutor packageExecutor)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			m_PackageExecutor = packageExecutor;

			textBoxNewDatabaseName.Enabled = true;
			// The new-name box is laid over the database combo at the same size and position, so
			// Synchronize can swap which of the two is visible without moving anything.
			textBoxNewDatabaseName.Size = comboBoxDatabase.Size;
			textBoxNewDatabaseName.Location = comboBoxDatabase.Location;

			// initialize dialog fields
			comboBoxServer.Text = m_PackageExecutor.ServerName;
			textBoxUserName.Text = m_PackageExecutor.UserName;
			textBoxPassword.Text = m_PackageExecutor.Password;
			textBoxUserName.Enabled = !m_PackageExecutor.IntegratedSecurity;
			radioButtonSQLServerAuthentication.Checked = !m_PackageExecutor.IntegratedSecurity;
			radioButtonWindowsAuthentication.Checked = m_PackageExecutor.IntegratedSecurity;
			if (!m_PackageExecutor.MakeDatabase)
			{
				radioButtonUpgradeDatabase.Checked = true;
				comboBoxDatabase.Text = m_PackageExecutor.DatabaseName;
				// With the designer layout, the combo is at Y 232 and the panel at Y 176, so the
				// offset is 56. The label moves from 236 to 180, the group box shrinks from 272 to
				// 216, and OK and Cancel rise from 376 to 320. The whole form loses the 56 pixels
				// the hidden panel took.
				int vOffset = comboBoxDatabase.Location.Y - panelDatabase.Location.Y;
				panelDatabase.Visible = false;
				labelDatabase.Location = new Point(labelDatabase.Location.X, labelDatabase.Location.Y - vOffset);
				comboBoxDatabase.Location = new Point(comboBoxDatabase.Location.X, comboBoxDatabase.Location.Y - vOffset);
				textBoxNewDatabaseName.Location = new Point(textBoxNewDatabaseName.Location.X, textBoxNewDatabaseName.Location.Y - vOffset);
				groupBoxSelectDatabase.Size = new Size(groupBoxSelectDatabase.Size.Width, groupBoxSelectDatabase.Size.Height - vOffset);
				buttonOK.Location = new Point(buttonOK.Location.X, buttonOK.Location.Y - vOffset);
				buttonCancel.Location = new Point(buttonCancel.Location.X, buttonCancel.Location.Y - vOffset);
				this.Size = new Size(this.Size.Width, this.Size.Height - vOffset);
			}
			else
			{
				radioButtonMakeDatabase.Checked = true;
				textBoxNewDatabaseName.Text = m_PackageExecutor.DatabaseName;
			}
			// Advanced is only shown when the dialog opens in make mode; in upgrade mode it stays
			// hidden even though its panel is hidden as well.
			buttonDatabaseProperties.Visible = m_PackageExecutor.MakeDatabase;

			// Called explicitly because when integrated security is on, neither authentication
			// radio changes from its designer state, so no CheckedChanged fires and the password
			// box and labels would keep their designer enabled state.
			this.Synchronize();
		}
		#endregion


		#region Private Methods
		#region Dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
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
		#endregion

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof (FormSelectDatabase));
			buttonOK = new System.Windows.Forms.Button();
			buttonCancel = new System.Windows.Forms.Button();
			groupBoxSelectDatabase = new System.Windows.Forms.GroupBox();
			panelDatabase = new System.Windows.Forms.Panel();
			radioButtonUpgradeDatabase = new System.Windows.Forms.RadioButton();
			radioButtonMakeDatabase = new System.Windows.Forms.RadioButton();
			buttonDatabaseProperties = new System.Windows.Forms.Button();
			panelAuthentication = new System.Windows.Forms.Panel();
			radioButtonWindowsAuthentication = new System.Windows.Forms.RadioButton();
			radioButtonSQLServerAuthentication = new System.Windows.Forms.RadioButton();
			labelPassword = new System.Windows.Forms.Label();
			labelUserName = new System.Windows.Forms.Label();
			textBoxPassword = new System.Windows.Forms.TextBox();
			textBoxUserName = new System.Windows.Forms.TextBox();
			textBoxNewDatabaseName = new System.Windows.Forms.TextBox();
			labelDatabase = new System.Windows.Forms.Label();
			comboBoxDatabase = new System.Windows.Forms.ComboBox();
			labelServer = new System.Windows.Forms.Label();
			comboBoxServer = new System.Windows.Forms.ComboBox();
			textBoxInformation = new System.Windows.Forms.TextBox();
			buttonMoreInfo = new System.Windows.Forms.Button();
			groupBoxSelectDatabase.SuspendLayout();
			panelDatabase.SuspendLayout();
			panelAuthentication.SuspendLayout();
			SuspendLayout();
			// 
			// buttonOK
			// 
			buttonOK.Location = new System.Drawing.Point(132, 376);
			buttonOK.Name = "buttonOK";
			buttonOK.Size = new System.Drawing.Size(80, 23);
			buttonOK.TabIndex = 0;
			buttonOK.Text = "&Run";
			buttonOK.Click += new System.EventHandler(buttonOK_Click);
			// 
			// buttonCancel
			// 
			buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			buttonCancel.Location = new System.Drawing.Point(220, 376);
			buttonCancel.Name = "buttonCancel";
			buttonCancel.Size = new System.Drawing.Size(80, 23);
			buttonCancel.TabIndex = 1;
			buttonCancel.Text = "&Cancel";
			buttonCancel.Click += new System.EventHandler(buttonCancel_Click);
			// 
			// groupBoxSelectDatabase
			// 
			groupBoxSelectDatabase.Controls.Add(panelDatabase);
			groupBoxSelectDatabase.Controls.Add(panelAuthentication);
			groupBoxSelectDatabase.Controls.Add(labelPassword);
			groupBoxSelectDatabase.Controls.Add(labelUserName);
			groupBoxSelectDatabase.Controls.Add(textBoxPassword);
			groupBoxSelectDatabase.Controls.Add(textBoxUserName);
			groupBoxSelectDatabase.Controls.Add(textBoxNewDatabaseName);
			groupBoxSelectDatabase.Controls.Add(labelDatabase);
			groupBoxSelectDatabase.Controls.Add(comboBoxDatabase);
			groupBoxSelectDatabase.Controls.Add(labelServer);
			groupBoxSelectDatabase.Controls.Add(comboBoxServer);
			groupBoxSelectDatabase.Location = new System.Drawing.Point(16, 92);
			groupBoxSelectDatabase.Name = "groupBoxSelectDatabase";
			groupBoxSelectDatabase.Size = new System.Drawing.Size(284, 272);
			groupBoxSelectDatabase.TabIndex = 3;
			groupBoxSelectDatabase.TabStop = false;
			groupBoxSelectDatabase.Text = "Select Database";
			// 
			// panelDatabase
			// 
			panelDatabase.Controls.Add(radioButtonUpgradeDatabase);
			panelDatabase.Controls.Add(radioButtonMakeDatabase);
			panelDatabase.Controls.Add(buttonDatabaseProperties);
			panelDatabase.Location = new Point(40, 176);
			panelDatabase.Name = "panelDatabase";
			panelDatabase.Size = new System.Drawing.Size(232, 48);
			panelDatabase.TabIndex = 4;
			// 
			// radioButtonUpgradeDatabase
			// 
			radioButtonUpgradeDatabase.Checked = true;
			radioButtonUpgradeDatabase.Location = new System.Drawing.Point(12, 4);
			radioButtonUpgradeDatabase.Name = "radioButtonUpgradeDatabase";
			radioButtonUpgradeDatabase.Size = new System.Drawing.Size(172, 16);
			radioButtonUpgradeDatabase.TabIndex = 0;
			radioButtonUpgradeDatabase.TabStop = true;
			radioButtonUpgradeDatabase.Text = "Up&grade an existing database";
			radioButtonUpgradeDatabase.CheckedChanged += new EventHandler(radioButtonUpgradeDatabase_CheckedChanged);
			// 
			// radioButtonMakeDatabase
			// 
			radioButtonMakeDatabase.Location = new System.Drawing.Point(12, 28);
			radioButtonMakeDatabase.Name = "radioButtonMakeDatabase";
			radioButtonMakeDatabase.Size = new System.Drawing.Size(112, 16);
			radioButtonMakeDatabase.TabIndex = 1;
			radioButtonMakeDatabase.Text = "&Make a database";
			radioButtonMakeDatabase.CheckedChanged += new EventHandler(radioButtonMakeDatabase_CheckedChanged);
			// 
			// buttonDatabaseProperties
			// 
			buttonDatabaseProperties.Location = new System.Drawing.Point(147, 25);
			buttonDatabaseProperties.Name = "buttonDatabaseProperties";
			buttonDatabaseProperties.Size = new System.Drawing.Size(80, 23);
			buttonDatabaseProperties.TabIndex = 3;
			buttonDatabaseProperties.Text = "Ad&vanced...";
			buttonDatabaseProperties.Click += new System.EventHandler(buttonDatabaseProperties_Click);
			// 
			// panelAuthentication
			// 
			panelAuthentication.Controls.Add(radioButtonWindowsAuthentication);
			panelAuthentication.Controls.Add(radioButtonSQLServerAuthentication);
			panelAuthentication.Location = new System.Drawing.Point(84, 60);
			panelAuthentication.Name = "panelAuthentication";
			panelAuthentication.Size = new System.Drawing.Size(190, 48);
			panelAuthentication.TabIndex = 1;
			// 
			// radioButtonWindowsAuthentication
			// 
			radioButtonWindowsAuthentication.Checked = true;
			radioButtonWindowsAuthentication.Location = new System.Drawing.Point(12, 4);
			radioButtonWindowsAuthentication.Name = "radioButtonWindowsAuthentication";
			radioButtonWindowsAuthentication.Size = new System.Drawing.Size(172, 16);
			radioButtonWindowsAuthentication.TabIndex = 0;
			radioButtonWindowsAuthentication.TabStop = true;
			radioButtonWindowsAuthentication.Text = "&Windows authentication";
			radioButtonWindowsAuthentication.CheckedChanged += new EventHandler(radioButtonWindowsAuthentication_CheckedChanged);
			// 
			// radioButtonSQLServerAuthentication
			// 
			radioButtonSQLServerAuthentication.Location = new System.Drawing.Point(12, 28);
			radioButtonSQLServerAuthentication.Name = "radioButtonSQLServerAuthentication";
			radioButtonSQLServerAuthentication.Size = new System.Drawing.Size(172, 16);
			radioButtonSQLServerAuthentication.TabIndex = 1;
			radioButtonSQLServerAuthentication.Text = "SQL Server &authentication";
			radioButtonSQLServerAuthentication.CheckedChanged += new EventHandler(radioButtonSQLServerAuthentication_CheckedChanged);
			// 
			// labelPassword
			// 
			labelPassword.ForeColor = SystemColors.ControlText;
			labelPassword.Location = new System.Drawing.Point(16, 152);
			labelPassword.Name = "labelPassword";
			labelPassword.Size = new System.Drawing.Size(64, 16);
			labelPassword.TabIndex = 3;
			labelPassword.Text = "&Password";
			// 
			// labelUserName
			// 
			labelUserName.ForeColor = SystemColors.ControlText;
			labelUserName.Location = new System.Drawing.Point(16, 120);
			labelUserName.Name = "labelUserName";
			labelUserName.Size = new System.Drawing.Size(64, 16);
			labelUserName.TabIndex = 2;
			labelUserName.Text = "&User name";
			// 
			// textBoxPassword
			// 
			textBoxPassword.Location = new System.Drawing.Point(100, 144);
			textBoxPassword.Name = "textBoxPassword";
			textBoxPassword.PasswordChar = '*';
			textBoxPassword.Size = new System.Drawing.Size(168, 21);
			textBoxPassword.TabIndex = 3;
			textBoxPassword.Text = "";
			// 
			// textBoxUserName
			// 
			textBoxUserName.Location = new System.Drawing.Point(100, 116);
			textBoxUserName.Name = "textBoxUserName";
			textBoxUserName.Size = new System.Drawing.Size(168, 21);
			textBoxUserName.TabIndex = 2;
			textBoxUserName.Text = "";
			// 
			// textBoxNewDatabaseName
			// 
			textBoxNewDatabaseName.Enabled = false;
			textBoxNewDatabaseName.Location = new Point(8, 188);
			textBoxNewDatabaseName.Name = "textBoxNewDatabaseName";
			textBoxNewDatabaseName.Size = new Size(16, 21);
			textBoxNewDatabaseName.TabIndex = 5;
			textBoxNewDatabaseName.Text = "";
			textBoxNewDatabaseName.Visible = false;
			// 
			// labelDatabase
			// 
			labelDatabase.Location = new System.Drawing.Point(16, 236);
			labelDatabase.Name = "labelDatabase";
			labelDatabase.Size = new System.Drawing.Size(64, 16);
			labelDatabase.TabIndex = 5;
			labelDatabase.Text = "&Database";
			// 
			// comboBoxDatabase
			// 
			comboBoxDatabase.Location = new System.Drawing.Point(100, 232);
			comboBoxDatabase.Name = "comboBoxDatabase";
			comboBoxDatabase.Size = new System.Drawing.Size(168, 21);
			comboBoxDatabase.TabIndex = 5;
			comboBoxDatabase.DropDown += new System.EventHandler(comboBoxDatabase_DropDown);
			// 
			// labelServer
			// 
			labelServer.Location = new System.Drawing.Point(16, 36);
			labelServer.Name = "labelServer";
			labelServer.Size = new System.Drawing.Size(64, 16);
			labelServer.TabIndex = 0;
			labelServer.Text = "&Server";
			// 
			// comboBoxServer
			// 
			comboBoxServer.Location = new System.Drawing.Point(96, 32);
			comboBoxServer.Name = "comboBoxServer";
			comboBoxServer.Size = new System.Drawing.Size(168, 21);
			comboBoxServer.TabIndex = 0;
			comboBoxServer.Text = "(local)";
			comboBoxServer.DropDown += new System.EventHandler(comboBoxServer_DropDown);
			// 
			// textBoxInformation
			// 
			textBoxInformation.BackColor = SystemColors.Control;
			textBoxInformation.BorderStyle = BorderStyle.None;
			textBoxInformation.Location = new System.Drawing.Point(16, 12);
			textBoxInformation.Multiline = true;
			textBoxInformation.Name = "textBoxInformation";
			textBoxInformation.ReadOnly = true;
			textBoxInformation.Size = new System.Drawing.Size(284, 48);
			textBoxInformation.TabIndex = 12;
			textBoxInformation.TabStop = false;
			textBoxInformation.Text = "This executable will upgrade an existing database or create a new database. Please" +
				" choose the server and database you would like to upgrade or create.";
			// 
			// buttonMoreInfo
			// 
			buttonMoreInfo.Location = new Point(220, 64);
			buttonMoreInfo.Name = "buttonMoreInfo";
			buttonMoreInfo.Size = new Size(80, 23);
			buttonMoreInfo.TabIndex = 2;
			buttonMoreInfo.Text = "More &Info...";
			buttonMoreInfo.Click += new EventHandler(buttonMoreInfo_Click);
			// 
			// FormSelectDatabase
			// 
			AcceptButton = buttonOK;
			AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			CancelButton = buttonCancel;
			ClientSize = new System.Drawing.Size(314, 408);
			Controls.Add(buttonMoreInfo);
			Controls.Add(textBoxInformation);
			Controls.Add(buttonCancel);
			Controls.Add(buttonOK);
			Controls.Add(groupBoxSelectDatabase);
			Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			MaximizeBox = false;
			MinimizeBox = false;
			Name = "FormSelectDatabase";
			StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			Text = "Run Package";
			groupBoxSelectDatabase.ResumeLayout(false);
			panelDatabase.ResumeLayout(false);
			panelAuthentication.ResumeLayout(false);
			ResumeLayout(false);

		}
		#endregion

		#region Dialog Events
		private void radioButtonSQLServerAuthentication_CheckedChanged(object sender, EventArgs e)
		{
			this.Synchronize();
		}
		#endregion

		#region Dialog Utils
		/// <summary>
		/// Derives every dependent control state from the radio buttons alone, so repeated calls
		/// are harmless. For example, choosing SQL Server authentication enables both credential
		/// boxes and their labels, and choosing Make hides the combo, shows the new-name box and
		/// enables Advanced.
		/// </summary>
		private void Synchronize()
		{
			// Later code treats a disabled user-name box as integrated security, so this line is
			// what ties that state to the Windows radio.
			bool integratedSecurity = radioButtonWindowsAuthentication.Checked;
			textBoxUserName.Enabled = !integratedSecurity;
			textBoxPassword.Enabled = !integratedSecurity;
			labelUserName.Enabled = !integratedSecurity;
			labelPassword.Enabled = !integratedSecurity;

			bool makeDatabase = radioButtonMakeDatabase.Checked;
			textBoxNewDatabaseName.Visible = makeDatabase;
			comboBoxDatabase.Visible = !makeDatabase;
			buttonDatabaseProperties.Enabled = makeDatabase;

			if (radioButtonUpgradeDatabase.Checked)
				textBoxInformation.Text = "This executable will upgrade an existing database. Please choose the server and database you would like to upgrade.";
			else
				textBoxInformation.Text = "This executable will create a new database. Please choose the server and database you would like to create.";
		}
		#endregion

		#region Dialog Events
		/// <summary>
		/// Each radio handler only re-runs Synchronize. Switching a pair raises CheckedChanged on
		/// both buttons, so Synchronize runs twice per switch with the same result.
		/// </summary>
		private void radioButtonWindowsAuthentication_CheckedChanged(object sender, EventArgs e)
		{
			this.Synchronize();
		}

		#region comboBoxDatabase_DropDown
		/// <summary>
		/// Handles the drop down event of the comboBoxDatabase object. Gets the list of 
		/// databases on the specified server. Databases are added to the combobox.
		/// </summary>
		private void comboBoxDatabase_DropDown(object sender, EventArgs e)
		{
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				// Cleared before querying so names from a previously chosen server never remain;
				// if the query throws, the list stays empty.
				comboBoxDatabase.Items.Clear();
				string serverName = comboBoxServer.Text;
				String userName = textBoxUserName.Text;
				String password = textBoxPassword.Text;
				// Reads integrated security from the enabled state that Synchronize set, rather
				// than from the radio button directly.
				bool integratedSecurity = !textBoxUserName.Enabled;
				String[] databases = Utils.GetDatabases(serverName, integratedSecurity, userName, password);
				foreach (String databaseName in databases)
				{
					comboBoxDatabase.Items.Add(databaseName);
				}
			}
			catch (Exception ex)
			{
				PackageUtils.ShowMsg(ex);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}
		#endregion

		#region buttonOK_Click
		/// <summary>
		/// Handles the click event of the buttonOK object. Gets the values of the dialog
		/// elements and sets the appropriate properties on the package executor.
		/// </summary>
		/// <param name="sender">The sender.</param>
		/// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
		private void buttonOK_Click(object sender, EventArgs e)
		{
			string databaseName;
			if (radioButtonMakeDatabase.Checked) {
				databaseName = textBoxNewDatabaseName.Text;
			} else {
				databaseName = comboBoxDatabase.Text;
			}

			// Only the exact empty string is rejected; a name made of spaces passes through to the
			// confirmation.
			if (databaseName == string.Empty)
			{
				MessageBox.Show("Please enter a database name", PackageUtils.GetPackageName(), MessageBoxButtons.OK, MessageBoxIcon.Warning);
				return;
			}
			
			DialogResult result = DialogResult.Abort;

			// ask the user to confirm the installation or upgrade
			if (radioButtonMakeDatabase.Checked) {
				// Button2 makes No the default, so pressing Enter on the confirmation does not
				// start the install.
				result = System.Windows.Forms.MessageBox.Show(string.Format("You are about to install database '{0}'. Are your sure you want to continue?", databaseName), PackageUtils.GetPackageName(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
			} else {
				result = System.Windows.Forms.MessageBox.Show(string.Format("You are about to upgrade database '{0}'. Are your sure you want to continue?", databaseName), PackageUtils.GetPackageName(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

			}

			if (result == DialogResult.Yes) {
				// GetDialogDetails does not set the database name, so the name chosen above is
				// assigned separately before the dialog closes with OK.
				GetDialogDetails();
				m_PackageExecutor.DatabaseName = databaseName;
				DialogResult = DialogResult.OK;
				Close();
			}
		}
		#endregion

		#region buttonCancel_Click
		/// <summary>
		/// Handles the Click event of the ButtonCancel object. Closes the form with
		/// a 'Cancel' status.
		/// </summary>
		private void buttonCancel_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}
		#endregion

		#region comboBoxServer_DropDown
		/// <summary>
		/// Handles the drop down event of the comboBoxServer object. Populates the combobox
		/// with a list of available database servers. (local) is the default selection.
		/// </summary>
		private void comboBoxServer_DropDown(object sender, EventArgs e)
		{
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				// Servers are only enumerated on the first drop-down that finds the list empty. A
				// failed or empty browse adds nothing, so the next drop-down tries again.
				if (comboBoxServer.Items.Count == 0)
				{
					//Get the list of SQL servers and add them to the combo
					String[] sqlServerArray = Utils.GetAvailableServers();
					if (sqlServerArray != null && sqlServerArray.Length != 0)
					{
						foreach (string item in sqlServerArray)
							comboBoxServer.Items.Add(item);

						//Ensure that (local) server is default
						int iLocalIndex = comboBoxServer.FindStringExact("(local)");
						// When "(local)" is among the results it becomes the selection, replacing
						// whatever was typed.
						if (iLocalIndex >= 0)
							comboBoxServer.Text = (String)comboBoxServer.Items[iLocalIndex];
					}
				}
			}
			catch (Exception ex)
			{
				PackageUtils.ShowMsg(ex);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}
		#endregion

		#region radioButtonUpgradeDatabase_CheckedChanged
		private void radioButtonUpgradeDatabase_CheckedChanged(object sender, EventArgs e)
		{
			this.Synchronize();
		}
		#endregion

		#region radioButtonMakeDatabase_CheckedChanged
		private void radioButtonMakeDatabase_CheckedChanged(object sender, EventArgs e)
		{
			this.Synchronize();
		}
		#endregion

		private void buttonMoreInfo_Click(object sender, EventArgs e)
		{
			// Pushes the current edits into the executor first so the information form shows what
			// is on screen, not the startup values.
			GetDialogDetails();
			using (FormAbout form = new FormAbout(m_PackageExecutor))
				form.ShowDialog();
		}

		private void GetDialogDetails() {
			m_PackageExecutor.ServerName = comboBoxServer.Text;
			m_PackageExecutor.UserName = textBoxUserName.Text;
			m_PackageExecutor.Password = textBoxPassword.Text;
			m_PackageExecutor.IntegratedSecurity = !textBoxUserName.Enabled;
			m_PackageExecutor.MakeDatabase = radioButtonMakeDatabase.Checked;
			// Quiet is reset to false on every call, whichever button triggered it.
			m_PackageExecutor.Quiet = false;
		}

		protected override bool ProcessDialogKey(Keys keyData)
		{
			// Escape closes the dialog with Cancel, the same as the Cancel button.
			if (keyData == Keys.Escape)
			{
				this.DialogResult = DialogResult.Cancel;
				this.Close();
				return true;
			}
			else
				return base.ProcessDialogKey(keyData);
		}

		private void buttonDatabaseProperties_Click(object sender, EventArgs e)
		{
			// Edits go into this separate copy, so the executor's properties change only if the
			// properties form returns OK.
			DatabaseProperties databaseProperties = new DatabaseProperties();

			GetDialogDetails();
			databaseProperties.Collate = m_PackageExecutor.DatabaseProperties.Collate;
			databaseProperties.DatabaseLocation = m_PackageExecutor.DatabaseProperties.DatabaseLocation;
			databaseProperties.DatabaseSize = m_PackageExecutor.DatabaseProperties.DatabaseSize;
			databaseProperties.LogLocation = m_PackageExecutor.DatabaseProperties.LogLocation;
			databaseProperties.RecoveryMode = m_PackageExecutor.DatabaseProperties.RecoveryMode;
			databaseProperties.CompatibilityLevel = m_PackageExecutor.DatabaseProperties.CompatibilityLevel;

			try {
				// Folder expansion talks to the chosen server with the current credentials. If it
				// throws, a message is shown and the properties form never opens.
				EnvironmentFolders environmentFolders = new EnvironmentFolders(comboBoxServer.Text, !textBoxUserName.Enabled, textBoxUserName.Text, textBoxPassword.Text);
				databaseProperties.DatabaseLocation = environmentFolders.ExpandFolder(databaseProperties.DatabaseLocation);
				databaseProperties.LogLocation = environmentFolders.ExpandFolder(databaseProperties.LogLocation);
			} catch (Exception exc) {
				PackageUtils.ShowMsg(exc);
				return;
			}

			// The collations come from the executor's connection values that GetDialogDetails just
			// refreshed, so that call must stay before this one. GetCollations yields null rather
			// than throwing when the query fails.
			using (FormDatabaseProperties form = new FormDatabaseProperties(databaseProperties, Utils.GetCollations(m_PackageExecutor.ServerName, m_PackageExecutor.IntegratedSecurity, m_PackageExecutor.UserName, m_PackageExecutor.Password))) {
				if (form.ShowDialog() == DialogResult.OK) {
					m_PackageExecutor.DatabaseProperties.Collate = databaseProperties.Collate;
					m_PackageExecutor.DatabaseProperties.DatabaseLocation = databaseProperties.DatabaseLocation;
					m_PackageExecutor.DatabaseProperties.DatabaseSize = databaseProperties.DatabaseSize;
					m_PackageExecutor.DatabaseProperties.LogLocation = databaseProperties.LogLocation;
					m_PackageExecutor.DatabaseProperties.RecoveryMode = databaseProperties.RecoveryMode;
					m_PackageExecutor.DatabaseProperties.CompatibilityLevel = databaseProperties.CompatibilityLevel;
				}
			}
		}

		#endregion

		#region Class Utils
		private class Utils {
			/// <summary>
			/// Standard ODBC return codes; SQL_NEED_DATA means the browse returned a list of
			/// attributes still required, which is where the server names appear.
			/// </summary>
			const int SQL_NEED_DATA = 99;
			const int SQL_SUCCESS = 0;

			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLAllocConnect(Int32 hEnv, ref Int32 phdbc);
			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLAllocEnv(ref Int32 phenv);
			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLBrowseConnect(Int32 hdbc, string inConnectionString, Int16 stringLength1, System.Text.StringBuilder outConnectionString, Int16 stringLength2, ref Int16 stringLengt2hPtr);
			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLDisconnect(Int32 hdbc);
			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLFreeEnv(Int32 henv);
			[System.Runtime.InteropServices.DllImport("odbc32.dll", SetLastError = true)]
			static extern Int16 SQLFreeConnect(Int32 hdbc);

			public static string[] GetAvailableServers() {
				string[] serverArray = null;
				Int16 returnCode;
				Int32 envHandle = 0;
				Int32 odbcHandle = 0;

				// The environment handle is allocated first and the connection handle from it.
				// Both are released in reverse order at the end, whether or not the browse
				// succeeded.
				SQLAllocEnv(ref envHandle);

				SQLAllocConnect(envHandle, ref odbcHandle);

				String connectString = "DRIVER=SQL Server";
				System.Text.StringBuilder outListSqlServers = new System.Text.StringBuilder(10000);
				Int16 stringLength2Ptr = 0;
				// Browsing with only the driver named makes the driver report the attributes it
				// still needs, including the servers it can see. The buffer holds up to 10000
				// characters.
				returnCode = SQLBrowseConnect(odbcHandle, connectString, (Int16)connectString.Length, outListSqlServers, (Int16)(outListSqlServers.Capacity + 1), ref stringLength2Ptr);
				if (returnCode == SQL_SUCCESS || returnCode == SQL_NEED_DATA) {
					// try getting server names
					string resultServers = outListSqlServers.ToString();
					// Finds the server list case-insensitively. For a result containing
					// Server={A,B}, startIndex points just past the brace, endIndex at the closing
					// brace, and the split yields A and B.
					int startIndex = resultServers.ToLower().IndexOf("server={") + 8; // 8 is length of "server={"
					int endIndex = resultServers.IndexOf('}', startIndex);
					resultServers = resultServers.Substring(startIndex, endIndex - startIndex);
					serverArray = resultServers.Split(',');
				}

				SQLDisconnect(odbcHandle);

				SQLFreeConnect(odbcHandle);

				SQLFreeEnv(envHandle);

				// Null when the browse returned neither success nor need-data;
				// comboBoxServer_DropDown checks for this.
				return serverArray;
			}

			public static string[] GetDatabases(string serverName, bool integratedSecurity, string userName, string password) {
				// Load the databases into a DataTable and return the table.
				SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder();
				// The connection targets master because the database list lives there. Null
				// arguments become empty strings, and the user name and password are only used
				// when integrated security is off.
				builder.InitialCatalog = "master";
				builder.DataSource = serverName ?? string.Empty;
				if (integratedSecurity) {
					builder.IntegratedSecurity = true;
				} else {
					builder.UserID = userName ?? string.Empty;
					builder.Password = password ?? string.Empty;
				}
				// Pooling is off, so each call opens a fresh connection and closes it fully
				// afterwards.
				builder.Pooling = false;
				string connectionString = builder.ConnectionString;
				SqlDataAdapter dataAdapter = new SqlDataAdapter("SELECT name FROM dbo.sysdatabases ORDER BY name", connectionString);
				DataTable table = new DataTable();
				// Fill opens and closes the connection itself. Connection or query errors
				// propagate to the caller, which in this form is the database drop-down handler.
				dataAdapter.Fill(table);
				int rows = table.Rows.Count;
				String[] databases = new String[rows];
				for (Int32 row = 0; row < rows; row++) {
					databases[row] = (String)table.Rows[row]["name"];
				}
				table.Dispose();
				dataAdapter.Dispose();
				return databases;
			}

			public static string[] GetCollations(string serverName, bool integratedSecurity, string userName, string password) {
				String[] collations = null;
				try {
					SqlConnectionStringBuilder builder = new SqlConnectionStringBuilder();
					builder.InitialCatalog = "master";
					builder.DataSource = serverName ?? string.Empty;
					if (integratedSecurity) {
						builder.IntegratedSecurity = true;
					} else {
						builder.UserID = userName ?? string.Empty;
						builder.Password = password ?? string.Empty;
					}
					builder.Pooling = false;
					string connectionString = builder.ConnectionString;
					using (SqlDataAdapter dataAdapter = new SqlDataAdapter("select name From ::fn_helpcollations() order by name", connectionString)) {
						using (DataTable table = new DataTable()) {
							dataAdapter.Fill(table);
							int rows = table.Rows.Count;
							collations = new String[rows];
							for (Int32 row = 0; row < rows; row++) {
								collations[row] = (String)table.Rows[row]["name"];
							}
						}
					}
				} catch {
				}
				// Null when any step failed, because the empty catch discards the exception.
				// Otherwise the result holds one collation name per row, in name order.
				return collations;
			}
		}
		#endregion
		#endregion
		
	}
	#endregion
}
