/*
 * Shows a modal dialog that edits a DatabaseProperties object in place. The constructor copies its
 * size, folders, collation, recovery model and compatibility level into the controls, turning
 * stored IDs into display text. OK turns the edited text back into IDs, writes every field to the
 * same object and closes with DialogResult.OK. Cancel and Escape close without writing anything.
 * In each list, "<server default>" stands for an empty collation, the "DEFAULT" recovery model or
 * level 0.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using System.Drawing;
using RedGate.Compression.ZLib;

namespace Package.SimpleDBInstDemo
{
  internal class FormDatabaseProperties : System.Windows.Forms.Form
  {
    private System.Windows.Forms.Button buttonCancel;
    private System.Windows.Forms.Button buttonOK;
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.ComboBox cmbCompatibitity;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.Label labelNewRecoveryMode;
    private System.Windows.Forms.Label labelNewCollation;
    private System.Windows.Forms.Label labelNewLogLocation;
    private System.Windows.Forms.Label labelNewDatabaseLocation;
    private System.Windows.Forms.Label labelNewDatabaseSize;
    private System.Windows.Forms.ComboBox comboBoxRecoveryMode;
    private System.Windows.Forms.ComboBox comboBoxCollation;
    private System.Windows.Forms.TextBox textBoxLogLocation;
    private System.Windows.Forms.TextBox textBoxDatabaseLocation;
    private System.Windows.Forms.TextBox textBoxDatabaseSize;
    private System.ComponentModel.Container components = null;
    /// <summary>
    /// The caller's object. The constructor reads it, and only buttonOK_Click writes to it.
    /// </summary>
    private DatabaseProperties m_DatabaseProperties = null;

    public FormDatabaseProperties(DatabaseProperties databaseProperties, string[] collations)
    {
      InitializeComponent();

      m_DatabaseProperties = databaseProperties;

      // A supplied collation list replaces the designer's list. "<server default>" is put back
      // first so GetIDFromCollationText can still map it to an empty string. When the list is
      // null, the designer's list stays.
      if (collations != null)
      {
        comboBoxCollation.Items.Clear();
        comboBoxCollation.Items.Add("<server default>");
        comboBoxCollation.Items.AddRange(collations);
      }
      textBoxDatabaseSize.Text = m_DatabaseProperties.DatabaseSize;
      textBoxDatabaseLocation.Text = m_DatabaseProperties.DatabaseLocation;
      textBoxLogLocation.Text = m_DatabaseProperties.LogLocation;
      // These are set only after the collation items are final, so each value is matched against
      // the list the user will see.
      comboBoxCollation.Text = GetTextFromCollationID(m_DatabaseProperties.Collate);
      comboBoxRecoveryMode.Text = GetTextFromRecoveryModeID(m_DatabaseProperties.RecoveryMode);
      cmbCompatibitity.Text = GetTextFromCompatabilityLevel(m_DatabaseProperties.CompatibilityLevel);
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      if( disposing )
      {
        if( components != null )
          components.Dispose();
      }
      base.Dispose( disposing );
    }

    #region Windows Form Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonOK = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.cmbCompatibitity = new System.Windows.Forms.ComboBox();
			this.label1 = new System.Windows.Forms.Label();
			this.labelNewRecoveryMode = new System.Windows.Forms.Label();
			this.labelNewCollation = new System.Windows.Forms.Label();
			this.labelNewLogLocation = new System.Windows.Forms.Label();
			this.labelNewDatabaseLocation = new System.Windows.Forms.Label();
			this.labelNewDatabaseSize = new System.Windows.Forms.Label();
			this.comboBoxRecoveryMode = new System.Windows.Forms.ComboBox();
			this.comboBoxCollation = new System.Windows.Forms.ComboBox();
			this.textBoxLogLocation = new System.Windows.Forms.TextBox();
			this.textBoxDatabaseLocation = new System.Windows.Forms.TextBox();
			this.textBoxDatabaseSize = new System.Windows.Forms.TextBox();
			this.groupBox1.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonCancel
			// 
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(452, 232);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(88, 24);
			this.buttonCancel.TabIndex = 1;
			this.buttonCancel.Text = "&Cancel";
			// 
			// buttonOK
			// 
			this.buttonOK.Location = new System.Drawing.Point(356, 232);
			this.buttonOK.Name = "buttonOK";
			this.buttonOK.Size = new System.Drawing.Size(88, 24);
			this.buttonOK.TabIndex = 0;
			this.buttonOK.Text = "&OK";
			this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.cmbCompatibitity);
			this.groupBox1.Controls.Add(this.label1);
			this.groupBox1.Controls.Add(this.labelNewRecoveryMode);
			this.groupBox1.Controls.Add(this.labelNewCollation);
			this.groupBox1.Controls.Add(this.labelNewLogLocation);
			this.groupBox1.Controls.Add(this.labelNewDatabaseLocation);
			this.groupBox1.Controls.Add(this.labelNewDatabaseSize);
			this.groupBox1.Controls.Add(this.comboBoxRecoveryMode);
			this.groupBox1.Controls.Add(this.comboBoxCollation);
			this.groupBox1.Controls.Add(this.textBoxLogLocation);
			this.groupBox1.Controls.Add(this.textBoxDatabaseLocation);
			this.groupBox1.Controls.Add(this.textBoxDatabaseSize);
			this.groupBox1.Location = new System.Drawing.Point(12, 16);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(528, 208);
			this.groupBox1.TabIndex = 9;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "Create New Database Options";
			// 
			// cmbCompatibitity
			// 
			this.cmbCompatibitity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbCompatibitity.Items.AddRange(new object[] {
																  "<server default>",
																  "SQL Server 7",
																  "SQL Server 2000",
																  "SQL Server 2005"});
			this.cmbCompatibitity.Location = new System.Drawing.Point(164, 144);
			this.cmbCompatibitity.Name = "cmbCompatibitity";
			this.cmbCompatibitity.Size = new System.Drawing.Size(252, 21);
			this.cmbCompatibitity.TabIndex = 20;
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(28, 148);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(120, 16);
			this.label1.TabIndex = 19;
			this.label1.Text = "Compatibility level:";
			// 
			// labelNewRecoveryMode
			// 
			this.labelNewRecoveryMode.Location = new System.Drawing.Point(28, 118);
			this.labelNewRecoveryMode.Name = "labelNewRecoveryMode";
			this.labelNewRecoveryMode.Size = new System.Drawing.Size(132, 16);
			this.labelNewRecoveryMode.TabIndex = 16;
			this.labelNewRecoveryMode.Text = "&Recovery model:";
			// 
			// labelNewCollation
			// 
			this.labelNewCollation.Location = new System.Drawing.Point(28, 90);
			this.labelNewCollation.Name = "labelNewCollation";
			this.labelNewCollation.Size = new System.Drawing.Size(128, 16);
			this.labelNewCollation.TabIndex = 14;
			this.labelNewCollation.Text = "Colla&tion:";
			// 
			// labelNewLogLocation
			// 
			this.labelNewLogLocation.Location = new System.Drawing.Point(28, 62);
			this.labelNewLogLocation.Name = "labelNewLogLocation";
			this.labelNewLogLocation.Size = new System.Drawing.Size(128, 16);
			this.labelNewLogLocation.TabIndex = 11;
			this.labelNewLogLocation.Text = "&Log folder:";
			// 
			// labelNewDatabaseLocation
			// 
			this.labelNewDatabaseLocation.Location = new System.Drawing.Point(28, 34);
			this.labelNewDatabaseLocation.Name = "labelNewDatabaseLocation";
			this.labelNewDatabaseLocation.Size = new System.Drawing.Size(128, 16);
			this.labelNewDatabaseLocation.TabIndex = 9;
			this.labelNewDatabaseLocation.Text = "&Database folder:";
			// 
			// labelNewDatabaseSize
			// 
			this.labelNewDatabaseSize.Location = new System.Drawing.Point(28, 176);
			this.labelNewDatabaseSize.Name = "labelNewDatabaseSize";
			this.labelNewDatabaseSize.Size = new System.Drawing.Size(116, 16);
			this.labelNewDatabaseSize.TabIndex = 18;
			this.labelNewDatabaseSize.Text = "Database &size (MB):";
			// 
			// comboBoxRecoveryMode
			// 
			this.comboBoxRecoveryMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxRecoveryMode.Items.AddRange(new object[] {
																	  "<server default>",
																	  "Bulk-logged",
																	  "Full",
																	  "Simple"});
			this.comboBoxRecoveryMode.Location = new System.Drawing.Point(164, 116);
			this.comboBoxRecoveryMode.Name = "comboBoxRecoveryMode";
			this.comboBoxRecoveryMode.Size = new System.Drawing.Size(252, 21);
			this.comboBoxRecoveryMode.TabIndex = 15;
			// 
			// comboBoxCollation
			// 
			this.comboBoxCollation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxCollation.Items.AddRange(new object[] {
																 "<server default>",
																 "Albanian_BIN",
																 "Albanian_CI_AI",
																 "Albanian_CI_AI_WS",
																 "Albanian_CI_AI_KS",
																 "Albanian_CI_AI_KS_WS",
																 "Albanian_CI_AS",
																 "Albanian_CI_AS_WS",
																 "Albanian_CI_AS_KS",
																 "Albanian_CI_AS_KS_WS",
																 "Albanian_CS_AI",
																 "Albanian_CS_AI_WS",
																 "Albanian_CS_AI_KS",
																 "Albanian_CS_AI_KS_WS",
																 "Albanian_CS_AS",
																 "Albanian_CS_AS_WS",
																 "Albanian_CS_AS_KS",
																 "Albanian_CS_AS_KS_WS",
																 "Arabic_BIN",
																 "Arabic_CI_AI",
																 "Arabic_CI_AI_WS",
																 "Arabic_CI_AI_KS",
																 "Arabic_CI_AI_KS_WS",
																 "Arabic_CI_AS",
																 "Arabic_CI_AS_WS",
																 "Arabic_CI_AS_KS",
																 "Arabic_CI_AS_KS_WS",
																 "Arabic_CS_AI",
																 "Arabic_CS_AI_WS",
																 "Arabic_CS_AI_KS",
																 "Arabic_CS_AI_KS_WS",
																 "Arabic_CS_AS",
																 "Arabic_CS_AS_WS",
																 "Arabic_CS_AS_KS",
																 "Arabic_CS_AS_KS_WS",
																 "Chinese_PRC_BIN",
																 "Chinese_PRC_CI_AI",
																 "Chinese_PRC_CI_AI_WS",
																 "Chinese_PRC_CI_AI_KS",
																 "Chinese_PRC_CI_AI_KS_WS",
																 "Chinese_PRC_CI_AS",
																 "Chinese_PRC_CI_AS_WS",
																 "Chinese_PRC_CI_AS_KS",
																 "Chinese_PRC_CI_AS_KS_WS",
																 "Chinese_PRC_CS_AI",
																 "Chinese_PRC_CS_AI_WS",
																 "Chinese_PRC_CS_AI_KS",
																 "Chinese_PRC_CS_AI_KS_WS",
																 "Chinese_PRC_CS_AS",
																 "Chinese_PRC_CS_AS_WS",
																 "Chinese_PRC_CS_AS_KS",
																 "Chinese_PRC_CS_AS_KS_WS",
																 "Chinese_PRC_Stroke_BIN",
																 "Chinese_PRC_Stroke_CI_AI",
																 "Chinese_PRC_Stroke_CI_AI_WS",
																 "Chinese_PRC_Stroke_CI_AI_KS",
																 "Chinese_PRC_Stroke_CI_AI_KS_WS",
																 "Chinese_PRC_Stroke_CI_AS",
																 "Chinese_PRC_Stroke_CI_AS_WS",
																 "Chinese_PRC_Stroke_CI_AS_KS",
																 "Chinese_PRC_Stroke_CI_AS_KS_WS",
																 "Chinese_PRC_Stroke_CS_AI",
																 "Chinese_PRC_Stroke_CS_AI_WS",
																 "Chinese_PRC_Stroke_CS_AI_KS",
																 "Chinese_PRC_Stroke_CS_AI_KS_WS",
																 "Chinese_PRC_Stroke_CS_AS",
																 "Chinese_PRC_Stroke_CS_AS_WS",
																 "Chinese_PRC_Stroke_CS_AS_KS",
																 "Chinese_PRC_Stroke_CS_AS_KS_WS",
																 "Chinese_Taiwan_Bopomofo_BIN",
																 "Chinese_Taiwan_Bopomofo_CI_AI",
																 "Chinese_Taiwan_Bopomofo_CI_AI_WS",
																 "Chinese_Taiwan_Bopomofo_CI_AI_KS",
																 "Chinese_Taiwan_Bopomofo_CI_AI_KS_WS",
																 "Chinese_Taiwan_Bopomofo_CI_AS",
																 "Chinese_Taiwan_Bopomofo_CI_AS_WS",
																 "Chinese_Taiwan_Bopomofo_CI_AS_KS",
																 "Chinese_Taiwan_Bopomofo_CI_AS_KS_WS",
																 "Chinese_Taiwan_Bopomofo_CS_AI",
																 "Chinese_Taiwan_Bopomofo_CS_AI_WS",
																 "Chinese_Taiwan_Bopomofo_CS_AI_KS",
																 "Chinese_Taiwan_Bopomofo_CS_AI_KS_WS",
																 "Chinese_Taiwan_Bopomofo_CS_AS",
																 "Chinese_Taiwan_Bopomofo_CS_AS_WS",
																 "Chinese_Taiwan_Bopomofo_CS_AS_KS",
																 "Chinese_Taiwan_Bopomofo_CS_AS_KS_WS",
																 "Chinese_Taiwan_Stroke_BIN",
																 "Chinese_Taiwan_Stroke_CI_AI",
																 "Chinese_Taiwan_Stroke_CI_AI_WS",
																 "Chinese_Taiwan_Stroke_CI_AI_KS",
																 "Chinese_Taiwan_Stroke_CI_AI_KS_WS",
																 "Chinese_Taiwan_Stroke_CI_AS",
																 "Chinese_Taiwan_Stroke_CI_AS_WS",
																 "Chinese_Taiwan_Stroke_CI_AS_KS",
																 "Chinese_Taiwan_Stroke_CI_AS_KS_WS",
																 "Chinese_Taiwan_Stroke_CS_AI",
																 "Chinese_Taiwan_Stroke_CS_AI_WS",
																 "Chinese_Taiwan_Stroke_CS_AI_KS",
																 "Chinese_Taiwan_Stroke_CS_AI_KS_WS",
																 "Chinese_Taiwan_Stroke_CS_AS",
																 "Chinese_Taiwan_Stroke_CS_AS_WS",
																 "Chinese_Taiwan_Stroke_CS_AS_KS",
																 "Chinese_Taiwan_Stroke_CS_AS_KS_WS",
																 "Croatian_BIN",
																 "Croatian_CI_AI",
																 "Croatian_CI_AI_WS",
																 "Croatian_CI_AI_KS",
																 "Croatian_CI_AI_KS_WS",
																 "Croatian_CI_AS",
																 "Croatian_CI_AS_WS",
																 "Croatian_CI_AS_KS",
																 "Croatian_CI_AS_KS_WS",
																 "Croatian_CS_AI",
																 "Croatian_CS_AI_WS",
																 "Croatian_CS_AI_KS",
																 "Croatian_CS_AI_KS_WS",
																 "Croatian_CS_AS",
																 "Croatian_CS_AS_WS",
																 "Croatian_CS_AS_KS",
																 "Croatian_CS_AS_KS_WS",
																 "Cyrillic_General_BIN",
																 "Cyrillic_General_CI_AI",
																 "Cyrillic_General_CI_AI_WS",
																 "Cyrillic_General_CI_AI_KS",
																 "Cyrillic_General_CI_AI_KS_WS",
																 "Cyrillic_General_CI_AS",
																 "Cyrillic_General_CI_AS_WS",
																 "Cyrillic_General_CI_AS_KS",
																 "Cyrillic_General_CI_AS_KS_WS",
																 "Cyrillic_General_CS_AI",
																 "Cyrillic_General_CS_AI_WS",
																 "Cyrillic_General_CS_AI_KS",
																 "Cyrillic_General_CS_AI_KS_WS",
																 "Cyrillic_General_CS_AS",
																 "Cyrillic_General_CS_AS_WS",
																 "Cyrillic_General_CS_AS_KS",
																 "Cyrillic_General_CS_AS_KS_WS",
																 "Czech_BIN",
																 "Czech_CI_AI",
																 "Czech_CI_AI_WS",
																 "Czech_CI_AI_KS",
																 "Czech_CI_AI_KS_WS",
																 "Czech_CI_AS",
																 "Czech_CI_AS_WS",
																 "Czech_CI_AS_KS",
																 "Czech_CI_AS_KS_WS",
																 "Czech_CS_AI",
																 "Czech_CS_AI_WS",
																 "Czech_CS_AI_KS",
																 "Czech_CS_AI_KS_WS",
																 "Czech_CS_AS",
																 "Czech_CS_AS_WS",
																 "Czech_CS_AS_KS",
																 "Czech_CS_AS_KS_WS",
																 "Danish_Norwegian_BIN",
																 "Danish_Norwegian_CI_AI",
																 "Danish_Norwegian_CI_AI_WS",
																 "Danish_Norwegian_CI_AI_KS",
																 "Danish_Norwegian_CI_AI_KS_WS",
																 "Danish_Norwegian_CI_AS",
																 "Danish_Norwegian_CI_AS_WS",
																 "Danish_Norwegian_CI_AS_KS",
																 "Danish_Norwegian_CI_AS_KS_WS",
																 "Danish_Norwegian_CS_AI",
																 "Danish_Norwegian_CS_AI_WS",
																 "Danish_Norwegian_CS_AI_KS",
																 "Danish_Norwegian_CS_AI_KS_WS",
																 "Danish_Norwegian_CS_AS",
																 "Danish_Norwegian_CS_AS_WS",
																 "Danish_Norwegian_CS_AS_KS",
																 "Danish_Norwegian_CS_AS_KS_WS",
																 "Estonian_BIN",
																 "Estonian_CI_AI",
																 "Estonian_CI_AI_WS",
																 "Estonian_CI_AI_KS",
																 "Estonian_CI_AI_KS_WS",
																 "Estonian_CI_AS",
																 "Estonian_CI_AS_WS",
																 "Estonian_CI_AS_KS",
																 "Estonian_CI_AS_KS_WS",
																 "Estonian_CS_AI",
																 "Estonian_CS_AI_WS",
																 "Estonian_CS_AI_KS",
																 "Estonian_CS_AI_KS_WS",
																 "Estonian_CS_AS",
																 "Estonian_CS_AS_WS",
																 "Estonian_CS_AS_KS",
																 "Estonian_CS_AS_KS_WS",
																 "Finnish_Swedish_BIN",
																 "Finnish_Swedish_CI_AI",
																 "Finnish_Swedish_CI_AI_WS",
																 "Finnish_Swedish_CI_AI_KS",
																 "Finnish_Swedish_CI_AI_KS_WS",
																 "Finnish_Swedish_CI_AS",
																 "Finnish_Swedish_CI_AS_WS",
																 "Finnish_Swedish_CI_AS_KS",
																 "Finnish_Swedish_CI_AS_KS_WS",
																 "Finnish_Swedish_CS_AI",
																 "Finnish_Swedish_CS_AI_WS",
																 "Finnish_Swedish_CS_AI_KS",
																 "Finnish_Swedish_CS_AI_KS_WS",
																 "Finnish_Swedish_CS_AS",
																 "Finnish_Swedish_CS_AS_WS",
																 "Finnish_Swedish_CS_AS_KS",
																 "Finnish_Swedish_CS_AS_KS_WS",
																 "French_BIN",
																 "French_CI_AI",
																 "French_CI_AI_WS",
																 "French_CI_AI_KS",
																 "French_CI_AI_KS_WS",
																 "French_CI_AS",
																 "French_CI_AS_WS",
																 "French_CI_AS_KS",
																 "French_CI_AS_KS_WS",
																 "French_CS_AI",
																 "French_CS_AI_WS",
																 "French_CS_AI_KS",
																 "French_CS_AI_KS_WS",
																 "French_CS_AS",
																 "French_CS_AS_WS",
																 "French_CS_AS_KS",
																 "French_CS_AS_KS_WS",
																 "Georgian_Modern_sort_BIN",
																 "Georgian_Modern_sort_CI_AI",
																 "Georgian_Modern_sort_CI_AI_WS",
																 "Georgian_Modern_sort_CI_AI_KS",
																 "Georgian_Modern_sort_CI_AI_KS_WS",
																 "Georgian_Modern_sort_CI_AS",
																 "Georgian_Modern_sort_CI_AS_WS",
																 "Georgian_Modern_sort_CI_AS_KS",
																 "Georgian_Modern_sort_CI_AS_KS_WS",
																 "Georgian_Modern_sort_CS_AI",
																 "Georgian_Modern_sort_CS_AI_WS",
																 "Georgian_Modern_sort_CS_AI_KS",
																 "Georgian_Modern_sort_CS_AI_KS_WS",
																 "Georgian_Modern_sort_CS_AS",
																 "Georgian_Modern_sort_CS_AS_WS",
																 "Georgian_Modern_sort_CS_AS_KS",
																 "Georgian_Modern_sort_CS_AS_KS_WS",
																 "German_PhoneBook_BIN",
																 "German_PhoneBook_CI_AI",
																 "German_PhoneBook_CI_AI_WS",
																 "German_PhoneBook_CI_AI_KS",
																 "German_PhoneBook_CI_AI_KS_WS",
																 "German_PhoneBook_CI_AS",
																 "German_PhoneBook_CI_AS_WS",
																 "German_PhoneBook_CI_AS_KS",
																 "German_PhoneBook_CI_AS_KS_WS",
																 "German_PhoneBook_CS_AI",
																 "German_PhoneBook_CS_AI_WS",
																 "German_PhoneBook_CS_AI_KS",
																 "German_PhoneBook_CS_AI_KS_WS",
																 "German_PhoneBook_CS_AS",
																 "German_PhoneBook_CS_AS_WS",
																 "German_PhoneBook_CS_AS_KS",
																 "German_PhoneBook_CS_AS_KS_WS",
																 "Greek_BIN",
																 "Greek_CI_AI",
																 "Greek_CI_AI_WS",
																 "Greek_CI_AI_KS",
																 "Greek_CI_AI_KS_WS",
																 "Greek_CI_AS",
																 "Greek_CI_AS_WS",
																 "Greek_CI_AS_KS",
																 "Greek_CI_AS_KS_WS",
																 "Greek_CS_AI",
																 "Greek_CS_AI_WS",
																 "Greek_CS_AI_KS",
																 "Greek_CS_AI_KS_WS",
																 "Greek_CS_AS",
																 "Greek_CS_AS_WS",
																 "Greek_CS_AS_KS",
																 "Greek_CS_AS_KS_WS",
																 "Hebrew_BIN",
																 "Hebrew_CI_AI",
																 "Hebrew_CI_AI_WS",
																 "Hebrew_CI_AI_KS",
																 "Hebrew_CI_AI_KS_WS",
																 "Hebrew_CI_AS",
																 "Hebrew_CI_AS_WS",
																 "Hebrew_CI_AS_KS",
																 "Hebrew_CI_AS_KS_WS",
																 "Hebrew_CS_AI",
																 "Hebrew_CS_AI_WS",
																 "Hebrew_CS_AI_KS",
																 "Hebrew_CS_AI_KS_WS",
																 "Hebrew_CS_AS",
																 "Hebrew_CS_AS_WS",
																 "Hebrew_CS_AS_KS",
																 "Hebrew_CS_AS_KS_WS",
																 "Hindi_BIN",
																 "Hindi_CI_AI",
																 "Hindi_CI_AI_WS",
																 "Hindi_CI_AI_KS",
																 "Hindi_CI_AI_KS_WS",
																 "Hindi_CI_AS",
																 "Hindi_CI_AS_WS",
																 "Hindi_CI_AS_KS",
																 "Hindi_CI_AS_KS_WS",
																 "Hindi_CS_AI",
																 "Hindi_CS_AI_WS",
																 "Hindi_CS_AI_KS",
																 "Hindi_CS_AI_KS_WS",
																 "Hindi_CS_AS",
																 "Hindi_CS_AS_WS",
																 "Hindi_CS_AS_KS",
																 "Hindi_CS_AS_KS_WS",
																 "Hungarian_BIN",
																 "Hungarian_CI_AI",
																 "Hungarian_CI_AI_WS",
																 "Hungarian_CI_AI_KS",
																 "Hungarian_CI_AI_KS_WS",
																 "Hungarian_CI_AS",
																 "Hungarian_CI_AS_WS",
																 "Hungarian_CI_AS_KS",
																 "Hungarian_CI_AS_KS_WS",
																 "Hungarian_CS_AI",
																 "Hungarian_CS_AI_WS",
																 "Hungarian_CS_AI_KS",
																 "Hungarian_CS_AI_KS_WS",
																 "Hungarian_CS_AS",
																 "Hungarian_CS_AS_WS",
																 "Hungarian_CS_AS_KS",
																 "Hungarian_CS_AS_KS_WS",
																 "Hungarian_Technical_BIN",
																 "Hungarian_Technical_CI_AI",
																 "Hungarian_Technical_CI_AI_WS",
																 "Hungarian_Technical_CI_AI_KS",
																 "Hungarian_Technical_CI_AI_KS_WS",
																 "Hungarian_Technical_CI_AS",
																 "Hungarian_Technical_CI_AS_WS",
																 "Hungarian_Technical_CI_AS_KS",
																 "Hungarian_Technical_CI_AS_KS_WS",
																 "Hungarian_Technical_CS_AI",
																 "Hungarian_Technical_CS_AI_WS",
																 "Hungarian_Technical_CS_AI_KS",
																 "Hungarian_Technical_CS_AI_KS_WS",
																 "Hungarian_Technical_CS_AS",
																 "Hungarian_Technical_CS_AS_WS",
																 "Hungarian_Technical_CS_AS_KS",
																 "Hungarian_Technical_CS_AS_KS_WS",
																 "Icelandic_BIN",
																 "Icelandic_CI_AI",
																 "Icelandic_CI_AI_WS",
																 "Icelandic_CI_AI_KS",
																 "Icelandic_CI_AI_KS_WS",
																 "Icelandic_CI_AS",
																 "Icelandic_CI_AS_WS",
																 "Icelandic_CI_AS_KS",
																 "Icelandic_CI_AS_KS_WS",
																 "Icelandic_CS_AI",
																 "Icelandic_CS_AI_WS",
																 "Icelandic_CS_AI_KS",
																 "Icelandic_CS_AI_KS_WS",
																 "Icelandic_CS_AS",
																 "Icelandic_CS_AS_WS",
																 "Icelandic_CS_AS_KS",
																 "Icelandic_CS_AS_KS_WS",
																 "Japanese_BIN",
																 "Japanese_CI_AI",
																 "Japanese_CI_AI_WS",
																 "Japanese_CI_AI_KS",
																 "Japanese_CI_AI_KS_WS",
																 "Japanese_CI_AS",
																 "Japanese_CI_AS_WS",
																 "Japanese_CI_AS_KS",
																 "Japanese_CI_AS_KS_WS",
																 "Japanese_CS_AI",
																 "Japanese_CS_AI_WS",
																 "Japanese_CS_AI_KS",
																 "Japanese_CS_AI_KS_WS",
																 "Japanese_CS_AS",
																 "Japanese_CS_AS_WS",
																 "Japanese_CS_AS_KS",
																 "Japanese_CS_AS_KS_WS",
																 "Japanese_Unicode_BIN",
																 "Japanese_Unicode_CI_AI",
																 "Japanese_Unicode_CI_AI_WS",
																 "Japanese_Unicode_CI_AI_KS",
																 "Japanese_Unicode_CI_AI_KS_WS",
																 "Japanese_Unicode_CI_AS",
																 "Japanese_Unicode_CI_AS_WS",
																 "Japanese_Unicode_CI_AS_KS",
																 "Japanese_Unicode_CI_AS_KS_WS",
																 "Japanese_Unicode_CS_AI",
																 "Japanese_Unicode_CS_AI_WS",
																 "Japanese_Unicode_CS_AI_KS",
																 "Japanese_Unicode_CS_AI_KS_WS",
																 "Japanese_Unicode_CS_AS",
																 "Japanese_Unicode_CS_AS_WS",
																 "Japanese_Unicode_CS_AS_KS",
																 "Japanese_Unicode_CS_AS_KS_WS",
																 "Korean_Wansung_BIN",
																 "Korean_Wansung_CI_AI",
																 "Korean_Wansung_CI_AI_WS",
																 "Korean_Wansung_CI_AI_KS",
																 "Korean_Wansung_CI_AI_KS_WS",
																 "Korean_Wansung_CI_AS",
																 "Korean_Wansung_CI_AS_WS",
																 "Korean_Wansung_CI_AS_KS",
																 "Korean_Wansung_CI_AS_KS_WS",
																 "Korean_Wansung_CS_AI",
																 "Korean_Wansung_CS_AI_WS",
																 "Korean_Wansung_CS_AI_KS",
																 "Korean_Wansung_CS_AI_KS_WS",
																 "Korean_Wansung_CS_AS",
																 "Korean_Wansung_CS_AS_WS",
																 "Korean_Wansung_CS_AS_KS",
																 "Korean_Wansung_CS_AS_KS_WS",
																 "Korean_Wansung_Unicode_BIN",
																 "Korean_Wansung_Unicode_CI_AI",
																 "Korean_Wansung_Unicode_CI_AI_WS",
																 "Korean_Wansung_Unicode_CI_AI_KS",
																 "Korean_Wansung_Unicode_CI_AI_KS_WS",
																 "Korean_Wansung_Unicode_CI_AS",
																 "Korean_Wansung_Unicode_CI_AS_WS",
																 "Korean_Wansung_Unicode_CI_AS_KS",
																 "Korean_Wansung_Unicode_CI_AS_KS_WS",
																 "Korean_Wansung_Unicode_CS_AI",
																 "Korean_Wansung_Unicode_CS_AI_WS",
																 "Korean_Wansung_Unicode_CS_AI_KS",
																 "Korean_Wansung_Unicode_CS_AI_KS_WS",
																 "Korean_Wansung_Unicode_CS_AS",
																 "Korean_Wansung_Unicode_CS_AS_WS",
																 "Korean_Wansung_Unicode_CS_AS_KS",
																 "Korean_Wansung_Unicode_CS_AS_KS_WS",
																 "Latin1_General_BIN",
																 "Latin1_General_CI_AI",
																 "Latin1_General_CI_AI_WS",
																 "Latin1_General_CI_AI_KS",
																 "Latin1_General_CI_AI_KS_WS",
																 "Latin1_General_CI_AS",
																 "Latin1_General_CI_AS_WS",
																 "Latin1_General_CI_AS_KS",
																 "Latin1_General_CI_AS_KS_WS",
																 "Latin1_General_CS_AI",
																 "Latin1_General_CS_AI_WS",
																 "Latin1_General_CS_AI_KS",
																 "Latin1_General_CS_AI_KS_WS",
																 "Latin1_General_CS_AS",
																 "Latin1_General_CS_AS_WS",
																 "Latin1_General_CS_AS_KS",
																 "Latin1_General_CS_AS_KS_WS",
																 "Latvian_BIN",
																 "Latvian_CI_AI",
																 "Latvian_CI_AI_WS",
																 "Latvian_CI_AI_KS",
																 "Latvian_CI_AI_KS_WS",
																 "Latvian_CI_AS",
																 "Latvian_CI_AS_WS",
																 "Latvian_CI_AS_KS",
																 "Latvian_CI_AS_KS_WS",
																 "Latvian_CS_AI",
																 "Latvian_CS_AI_WS",
																 "Latvian_CS_AI_KS",
																 "Latvian_CS_AI_KS_WS",
																 "Latvian_CS_AS",
																 "Latvian_CS_AS_WS",
																 "Latvian_CS_AS_KS",
																 "Latvian_CS_AS_KS_WS",
																 "Lithuanian_BIN",
																 "Lithuanian_CI_AI",
																 "Lithuanian_CI_AI_WS",
																 "Lithuanian_CI_AI_KS",
																 "Lithuanian_CI_AI_KS_WS",
																 "Lithuanian_CI_AS",
																 "Lithuanian_CI_AS_WS",
																 "Lithuanian_CI_AS_KS",
																 "Lithuanian_CI_AS_KS_WS",
																 "Lithuanian_CS_AI",
																 "Lithuanian_CS_AI_WS",
																 "Lithuanian_CS_AI_KS",
																 "Lithuanian_CS_AI_KS_WS",
																 "Lithuanian_CS_AS",
																 "Lithuanian_CS_AS_WS",
																 "Lithuanian_CS_AS_KS",
																 "Lithuanian_CS_AS_KS_WS",
																 "Lithuanian_Classic_BIN",
																 "Lithuanian_Classic_CI_AI",
																 "Lithuanian_Classic_CI_AI_WS",
																 "Lithuanian_Classic_CI_AI_KS",
																 "Lithuanian_Classic_CI_AI_KS_WS",
																 "Lithuanian_Classic_CI_AS",
																 "Lithuanian_Classic_CI_AS_WS",
																 "Lithuanian_Classic_CI_AS_KS",
																 "Lithuanian_Classic_CI_AS_KS_WS",
																 "Lithuanian_Classic_CS_AI",
																 "Lithuanian_Classic_CS_AI_WS",
																 "Lithuanian_Classic_CS_AI_KS",
																 "Lithuanian_Classic_CS_AI_KS_WS",
																 "Lithuanian_Classic_CS_AS",
																 "Lithuanian_Classic_CS_AS_WS",
																 "Lithuanian_Classic_CS_AS_KS",
																 "Lithuanian_Classic_CS_AS_KS_WS",
																 "Macedonian_BIN",
																 "Macedonian_CI_AI",
																 "Macedonian_CI_AI_WS",
																 "Macedonian_CI_AI_KS",
																 "Macedonian_CI_AI_KS_WS",
																 "Macedonian_CI_AS",
																 "Macedonian_CI_AS_WS",
																 "Macedonian_CI_AS_KS",
																 "Macedonian_CI_AS_KS_WS",
																 "Macedonian_CS_AI",
																 "Macedonian_CS_AI_WS",
																 "Macedonian_CS_AI_KS",
																 "Macedonian_CS_AI_KS_WS",
																 "Macedonian_CS_AS",
																 "Macedonian_CS_AS_WS",
																 "Macedonian_CS_AS_KS",
																 "Macedonian_CS_AS_KS_WS",
																 "Modern_Spanish_BIN",
																 "Modern_Spanish_CI_AI",
																 "Modern_Spanish_CI_AI_WS",
																 "Modern_Spanish_CI_AI_KS",
																 "Modern_Spanish_CI_AI_KS_WS",
																 "Modern_Spanish_CI_AS",
																 "Modern_Spanish_CI_AS_WS",
																 "Modern_Spanish_CI_AS_KS",
																 "Modern_Spanish_CI_AS_KS_WS",
																 "Modern_Spanish_CS_AI",
																 "Modern_Spanish_CS_AI_WS",
																 "Modern_Spanish_CS_AI_KS",
																 "Modern_Spanish_CS_AI_KS_WS",
																 "Modern_Spanish_CS_AS",
																 "Modern_Spanish_CS_AS_WS",
																 "Modern_Spanish_CS_AS_KS",
																 "Modern_Spanish_CS_AS_KS_WS",
																 "Polish_BIN",
																 "Polish_CI_AI",
																 "Polish_CI_AI_WS",
																 "Polish_CI_AI_KS",
																 "Polish_CI_AI_KS_WS",
																 "Polish_CI_AS",
																 "Polish_CI_AS_WS",
																 "Polish_CI_AS_KS",
																 "Polish_CI_AS_KS_WS",
																 "Polish_CS_AI",
																 "Polish_CS_AI_WS",
																 "Polish_CS_AI_KS",
																 "Polish_CS_AI_KS_WS",
																 "Polish_CS_AS",
																 "Polish_CS_AS_WS",
																 "Polish_CS_AS_KS",
																 "Polish_CS_AS_KS_WS",
																 "Romanian_BIN",
																 "Romanian_CI_AI",
																 "Romanian_CI_AI_WS",
																 "Romanian_CI_AI_KS",
																 "Romanian_CI_AI_KS_WS",
																 "Romanian_CI_AS",
																 "Romanian_CI_AS_WS",
																 "Romanian_CI_AS_KS",
																 "Romanian_CI_AS_KS_WS",
																 "Romanian_CS_AI",
																 "Romanian_CS_AI_WS",
																 "Romanian_CS_AI_KS",
																 "Romanian_CS_AI_KS_WS",
																 "Romanian_CS_AS",
																 "Romanian_CS_AS_WS",
																 "Romanian_CS_AS_KS",
																 "Romanian_CS_AS_KS_WS",
																 "Slovak_BIN",
																 "Slovak_CI_AI",
																 "Slovak_CI_AI_WS",
																 "Slovak_CI_AI_KS",
																 "Slovak_CI_AI_KS_WS",
																 "Slovak_CI_AS",
																 "Slovak_CI_AS_WS",
																 "Slovak_CI_AS_KS",
																 "Slovak_CI_AS_KS_WS",
																 "Slovak_CS_AI",
																 "Slovak_CS_AI_WS",
																 "Slovak_CS_AI_KS",
																 "Slovak_CS_AI_KS_WS",
																 "Slovak_CS_AS",
																 "Slovak_CS_AS_WS",
																 "Slovak_CS_AS_KS",
																 "Slovak_CS_AS_KS_WS",
																 "Slovenian_BIN",
																 "Slovenian_CI_AI",
																 "Slovenian_CI_AI_WS",
																 "Slovenian_CI_AI_KS",
																 "Slovenian_CI_AI_KS_WS",
																 "Slovenian_CI_AS",
																 "Slovenian_CI_AS_WS",
																 "Slovenian_CI_AS_KS",
																 "Slovenian_CI_AS_KS_WS",
																 "Slovenian_CS_AI",
																 "Slovenian_CS_AI_WS",
																 "Slovenian_CS_AI_KS",
																 "Slovenian_CS_AI_KS_WS",
																 "Slovenian_CS_AS",
																 "Slovenian_CS_AS_WS",
																 "Slovenian_CS_AS_KS",
																 "Slovenian_CS_AS_KS_WS",
																 "Thai_BIN",
																 "Thai_CI_AI",
																 "Thai_CI_AI_WS",
																 "Thai_CI_AI_KS",
																 "Thai_CI_AI_KS_WS",
																 "Thai_CI_AS",
																 "Thai_CI_AS_WS",
																 "Thai_CI_AS_KS",
																 "Thai_CI_AS_KS_WS",
																 "Thai_CS_AI",
																 "Thai_CS_AI_WS",
																 "Thai_CS_AI_KS",
																 "Thai_CS_AI_KS_WS",
																 "Thai_CS_AS",
																 "Thai_CS_AS_WS",
																 "Thai_CS_AS_KS",
																 "Thai_CS_AS_KS_WS",
																 "Traditional_Spanish_BIN",
																 "Traditional_Spanish_CI_AI",
																 "Traditional_Spanish_CI_AI_WS",
																 "Traditional_Spanish_CI_AI_KS",
																 "Traditional_Spanish_CI_AI_KS_WS",
																 "Traditional_Spanish_CI_AS",
																 "Traditional_Spanish_CI_AS_WS",
																 "Traditional_Spanish_CI_AS_KS",
																 "Traditional_Spanish_CI_AS_KS_WS",
																 "Traditional_Spanish_CS_AI",
																 "Traditional_Spanish_CS_AI_WS",
																 "Traditional_Spanish_CS_AI_KS",
																 "Traditional_Spanish_CS_AI_KS_WS",
																 "Traditional_Spanish_CS_AS",
																 "Traditional_Spanish_CS_AS_WS",
																 "Traditional_Spanish_CS_AS_KS",
																 "Traditional_Spanish_CS_AS_KS_WS",
																 "Turkish_BIN",
																 "Turkish_CI_AI",
																 "Turkish_CI_AI_WS",
																 "Turkish_CI_AI_KS",
																 "Turkish_CI_AI_KS_WS",
																 "Turkish_CI_AS",
																 "Turkish_CI_AS_WS",
																 "Turkish_CI_AS_KS",
																 "Turkish_CI_AS_KS_WS",
																 "Turkish_CS_AI",
																 "Turkish_CS_AI_WS",
																 "Turkish_CS_AI_KS",
																 "Turkish_CS_AI_KS_WS",
																 "Turkish_CS_AS",
																 "Turkish_CS_AS_WS",
																 "Turkish_CS_AS_KS",
																 "Turkish_CS_AS_KS_WS",
																 "Ukrainian_BIN",
																 "Ukrainian_CI_AI",
																 "Ukrainian_CI_AI_WS",
																 "Ukrainian_CI_AI_KS",
																 "Ukrainian_CI_AI_KS_WS",
																 "Ukrainian_CI_AS",
																 "Ukrainian_CI_AS_WS",
																 "Ukrainian_CI_AS_KS",
																 "Ukrainian_CI_AS_KS_WS",
																 "Ukrainian_CS_AI",
																 "Ukrainian_CS_AI_WS",
																 "Ukrainian_CS_AI_KS",
																 "Ukrainian_CS_AI_KS_WS",
																 "Ukrainian_CS_AS",
																 "Ukrainian_CS_AS_WS",
																 "Ukrainian_CS_AS_KS",
																 "Ukrainian_CS_AS_KS_WS",
																 "Vietnamese_BIN",
																 "Vietnamese_CI_AI",
																 "Vietnamese_CI_AI_WS",
																 "Vietnamese_CI_AI_KS",
																 "Vietnamese_CI_AI_KS_WS",
																 "Vietnamese_CI_AS",
																 "Vietnamese_CI_AS_WS",
																 "Vietnamese_CI_AS_KS",
																 "Vietnamese_CI_AS_KS_WS",
																 "Vietnamese_CS_AI",
																 "Vietnamese_CS_AI_WS",
																 "Vietnamese_CS_AI_KS",
																 "Vietnamese_CS_AI_KS_WS",
																 "Vietnamese_CS_AS",
																 "Vietnamese_CS_AS_WS",
																 "Vietnamese_CS_AS_KS",
																 "Vietnamese_CS_AS_KS_WS",
																 "SQL_1xCompat_CP850_CI_AS",
																 "SQL_AltDiction_CP1253_CS_AS",
																 "SQL_AltDiction_CP850_CI_AI",
																 "SQL_AltDiction_CP850_CI_AS",
																 "SQL_AltDiction_CP850_CS_AS",
																 "SQL_AltDiction_Pref_CP850_CI_AS",
																 "SQL_Croatian_CP1250_CI_AS",
																 "SQL_Croatian_CP1250_CS_AS",
																 "SQL_Czech_CP1250_CI_AS",
																 "SQL_Czech_CP1250_CS_AS",
																 "SQL_Danish_Pref_CP1_CI_AS",
																 "SQL_EBCDIC037_CP1_CS_AS",
																 "SQL_EBCDIC297_CP1_CS_AS",
																 "SQL_Estonian_CP1257_CI_AS",
																 "SQL_Estonian_CP1257_CS_AS",
																 "SQL_EBCDIC273_CP1_CS_AS",
																 "SQL_EBCDIC277_CP1_CS_AS",
																 "SQL_EBCDIC278_CP1_CS_AS",
																 "SQL_EBCDIC280_CP1_CS_AS",
																 "SQL_EBCDIC284_CP1_CS_AS",
																 "SQL_EBCDIC285_CP1_CS_AS",
																 "SQL_Hungarian_CP1250_CI_AS",
																 "SQL_Hungarian_CP1250_CS_AS",
																 "SQL_Icelandic_Pref_CP1_CI_AS",
																 "SQL_Latin1_General_CP1_CI_AI",
																 "SQL_Latin1_General_CP1_CI_AS",
																 "SQL_Latin1_General_CP1_CS_AS",
																 "SQL_Latin1_General_CP1250_CI_AS",
																 "SQL_Latin1_General_CP1250_CS_AS",
																 "SQL_Latin1_General_CP1251_CI_AS",
																 "SQL_Latin1_General_CP1251_CS_AS",
																 "SQL_Polish_CP1250_CS_AS",
																 "SQL_Romanian_CP1250_CI_AS",
																 "SQL_Romanian_CP1250_CS_AS",
																 "SQL_Latin1_General_CP1253_CI_AI",
																 "SQL_Latin1_General_CP1253_CI_AS",
																 "SQL_Latin1_General_CP1253_CS_AS",
																 "SQL_Latin1_General_CP1254_CI_AS",
																 "SQL_Latin1_General_CP1254_CS_AS",
																 "SQL_Latin1_General_CP1255_CI_AS",
																 "SQL_Latin1_General_CP1255_CS_AS",
																 "SQL_Latin1_General_CP1256_CI_AS",
																 "SQL_Latin1_General_CP1256_CS_AS",
																 "SQL_Latin1_General_CP1257_CI_AS",
																 "SQL_Latin1_General_CP1257_CS_AS",
																 "SQL_Latin1_General_CP437_BIN",
																 "SQL_Latin1_General_CP437_CI_AI",
																 "SQL_Latin1_General_CP437_CI_AS",
																 "SQL_Latin1_General_CP437_CS_AS",
																 "SQL_Latin1_General_CP850_BIN",
																 "SQL_Latin1_General_CP850_CI_AI",
																 "SQL_Latvian_CP1257_CI_AS",
																 "SQL_Latvian_CP1257_CS_AS",
																 "SQL_Polish_CP1250_CI_AS",
																 "SQL_Latin1_General_CP850_CI_AS",
																 "SQL_Latin1_General_CP850_CS_AS",
																 "SQL_Latin1_General_Pref_CP1_CI_AS",
																 "SQL_Latin1_General_Pref_CP437_CI_AS",
																 "SQL_Latin1_General_Pref_CP850_CI_AS",
																 "SQL_Lithuanian_CP1257_CI_AS",
																 "SQL_Lithuanian_CP1257_CS_AS",
																 "SQL_MixDiction_CP1253_CS_AS",
																 "SQL_Scandinavian_CP850_CI_AS",
																 "SQL_Scandinavian_CP850_CS_AS",
																 "SQL_Scandinavian_Pref_CP850_CI_AS",
																 "SQL_Slovak_CP1250_CI_AS",
																 "SQL_Slovak_CP1250_CS_AS",
																 "SQL_Slovenian_CP1250_CI_AS",
																 "SQL_Slovenian_CP1250_CS_AS",
																 "SQL_SwedishPhone_Pref_CP1_CI_AS",
																 "SQL_SwedishStd_Pref_CP1_CI_AS",
																 "SQL_Ukrainian_CP1251_CI_AS",
																 "SQL_Ukrainian_CP1251_CS_AS"});
			this.comboBoxCollation.Location = new System.Drawing.Point(164, 88);
			this.comboBoxCollation.Name = "comboBoxCollation";
			this.comboBoxCollation.Size = new System.Drawing.Size(252, 21);
			this.comboBoxCollation.TabIndex = 13;
			// 
			// textBoxLogLocation
			// 
			this.textBoxLogLocation.Location = new System.Drawing.Point(164, 60);
			this.textBoxLogLocation.Name = "textBoxLogLocation";
			this.textBoxLogLocation.Size = new System.Drawing.Size(336, 21);
			this.textBoxLogLocation.TabIndex = 12;
			this.textBoxLogLocation.Text = "";
			// 
			// textBoxDatabaseLocation
			// 
			this.textBoxDatabaseLocation.Location = new System.Drawing.Point(164, 32);
			this.textBoxDatabaseLocation.Name = "textBoxDatabaseLocation";
			this.textBoxDatabaseLocation.Size = new System.Drawing.Size(336, 21);
			this.textBoxDatabaseLocation.TabIndex = 10;
			this.textBoxDatabaseLocation.Text = "";
			// 
			// textBoxDatabaseSize
			// 
			this.textBoxDatabaseSize.Location = new System.Drawing.Point(164, 172);
			this.textBoxDatabaseSize.Name = "textBoxDatabaseSize";
			this.textBoxDatabaseSize.Size = new System.Drawing.Size(64, 21);
			this.textBoxDatabaseSize.TabIndex = 17;
			this.textBoxDatabaseSize.Text = "";
			// 
			// FormDatabaseProperties
			// 
			this.AcceptButton = this.buttonOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.CancelButton = this.buttonCancel;
			this.ClientSize = new System.Drawing.Size(550, 260);
			this.Controls.Add(this.groupBox1);
			this.Controls.Add(this.buttonCancel);
			this.Controls.Add(this.buttonOK);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormDatabaseProperties";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Advanced";
			this.Load += new System.EventHandler(this.FormDatabaseProperties_Load);
			this.groupBox1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
    #endregion

    private void buttonOK_Click(object sender, System.EventArgs e)
    {
      m_DatabaseProperties.DatabaseSize = textBoxDatabaseSize.Text.Trim();
      m_DatabaseProperties.DatabaseLocation = textBoxDatabaseLocation.Text.Trim();
      m_DatabaseProperties.LogLocation = textBoxLogLocation.Text.Trim();
      // Each combo's text is turned back into its stored form. For example, "Bulk-logged" becomes
      // "BULK_LOGGED" and "SQL Server 2000" becomes 80.
      m_DatabaseProperties.Collate = GetIDFromCollationText(comboBoxCollation.Text.Trim());
      m_DatabaseProperties.RecoveryMode = GetIDFromRecoveryModeText(comboBoxRecoveryMode.Text.Trim());
      m_DatabaseProperties.CompatibilityLevel = GetIdFromCompatabilityLevel(cmbCompatibitity.Text.Trim());
      // Setting DialogResult before Close makes the caller's ShowDialog return OK.
      DialogResult = DialogResult.OK;
      Close();
    }


    private static string GetIDFromRecoveryModeText(string input)
    {
      // Null becomes empty, which matches no case, so it falls through to the warning. ToLower
      // makes the match ignore case.
      if (input == null) input = "";
      input = input.ToLower().Trim();

      switch (input)
      {
        case "bulk-logged": return "BULK_LOGGED";   // warning, BULK is not a typo!
        case "full": return "FULL";
        case "simple": return "SIMPLE";
        case "<server default>": return "DEFAULT";
      }
      // After the warning the result is String.Empty, which is different from "DEFAULT".
      MessageBox.Show(String.Format("Unrecognised recovery model: '{0}'.", input), "Unknown Recovery Model", MessageBoxButtons.OK, MessageBoxIcon.Warning);
      return String.Empty;
    }

    private static string GetTextFromRecoveryModeID(string input)
    {
      switch (input)
      {
        case "BULK_LOGGED": return "Bulk-logged";
        case "FULL": return "Full";
        case "SIMPLE": return "Simple";
      }
      // Any other ID, including "DEFAULT", empty or null, is shown as the placeholder.
      return "<server default>";
    }

    private string GetTextFromCompatabilityLevel(int compatibilityLevel)
    {
      switch (compatibilityLevel)
      {
        case 70: return "SQL Server 7";
        case 80: return "SQL Server 2000";
        case 90: return "SQL Server 2005";
      }

      // Levels not listed, such as 0, are shown as the server default.
      return "<server default>";
    }

    private int GetIdFromCompatabilityLevel(string compatibilityLevel)
    {
      switch (compatibilityLevel)
      {
        case "SQL Server 7": return 70;
        case "SQL Server 2000": return 80;
        case "SQL Server 2005": return 90;
      }

      // Any other text, including "<server default>", gives 0, which GetTextFromCompatabilityLevel
      // shows as the placeholder again.
      return 0; // Default value
    }

    private static string GetIDFromCollationText(string input)
    {
      switch (input)
      {
        // Only the placeholder becomes empty. Any other text, even blank, passes through
        // unchanged.
        case "<server default>": return String.Empty;
      }
      return input;
    }



    private static string GetTextFromCollationID(string input)
    {
      switch (input)
      {
        // An empty ID shows the placeholder. Null matches no case and is returned as it is.
        case "": return "<server default>";
      }
      return input;
    }

    protected override bool ProcessDialogKey(System.Windows.Forms.Keys keyData)
    {
      //special processing for Escape keystrokes.
      if (keyData == Keys.Escape)
      {
        // Escape is handled here before the base class sees it, so the dialog closes as Cancel and
        // the properties are left as they were.
        DialogResult = DialogResult.Cancel;
        this.Close();
        return true;
      }
      return base.ProcessDialogKey(keyData);
    }

    private void FormDatabaseProperties_Load(object sender, System.EventArgs e)
    {
    }

  }
}
