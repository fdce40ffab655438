/*
 * A small modal form with one text box for list values separated by "|". Value reads and writes
 * that text as typed. The OK and Cancel buttons carry DialogResult OK and Cancel, so the caller
 * can decide whether to take Value.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.TimeLine.Design
{
    /// <summary>
    /// Editor for ListBox component.
    /// </summary>
    internal class ListBoxEditor : System.Windows.Forms.Form
    {
        System.Windows.Forms.TextBox _Items;
        private System.Windows.Forms.Label label1;
        private Button okButton;
        private Button cancelButton;

        /// <summary>
        /// Builds the layout in code. SuspendLayout and ResumeLayout(false) apply all the settings
        /// as one batch.
        /// </summary>
        public ListBoxEditor()
        {
            _Items = new TextBox();
            label1 = new Label();
            this.okButton = new Button();
            this.cancelButton = new Button();
            this.SuspendLayout();

            // _Items
            this._Items.Location = new Point(12, 32);
            this._Items.Name = "_Items";
            this._Items.Size = new Size(256, 20);
            this._Items.TabIndex = 0;
            this._Items.Text = "";

            // label1
            this.label1.AutoSize = true;
            this.label1.Location = new Point(8, 8);
            this.label1.Name = "label1";
            this.label1.Size = new Size(262, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "You can put the values of the list page separated by |";

            // okButton
            this.okButton.DialogResult = DialogResult.OK;
            this.okButton.Location = new Point(108, 60);
            this.okButton.Name = "okButton";
            this.okButton.Size = new Size(80, 24);
            this.okButton.TabIndex = 2;
            this.okButton.Text = "OK";
            this.okButton.Click += new System.EventHandler(this.okButton_Click);

            // cancelButton
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new Point(192, 60);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new Size(80, 24);
            this.cancelButton.TabIndex = 3;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.Click += new System.EventHandler(this.cancelButton_Click);

            // ListBoxEditor
            this.AcceptButton = this.okButton;
            this.AutoScaleBaseSize = new Size(5, 13);
            // Together with AcceptButton, this makes Enter and Escape act as OK and Cancel.
            this.CancelButton = this.cancelButton;
            this.ClientSize = new Size(280, 89);
            this.Controls.AddRange(new Control[] {this.cancelButton,
                                                    this.okButton,
                                                    this.label1,
                                                    this._Items});
            this.Name = "ListBoxEditor";
            this.Text = "Items Editor";
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Returns the raw text without splitting it on "|". Setting it before showing the form
        /// pre-fills the box.
        /// </summary>
        public string Value
        {
            get { return _Items.Text; }
            set { _Items.Text = value; }
        }

        /// <summary>
        /// The button's DialogResult already sets the form's result; Close ends the form whether or
        /// not it was shown modally.
        /// </summary>
        private void okButton_Click(object sender, System.EventArgs e)
        {
            Close();
        }

        private void cancelButton_Click(object sender, System.EventArgs e)
        {
            Close();
        }
    }
}
