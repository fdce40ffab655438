/*
 * A small form with one text box, a label, and OK and Cancel buttons. The entered text is read and
 * preset through TextBoxText, and each button's DialogResult reports which button closed the form.
 */
namespace Janus.Windows.Schedule.Design {
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	internal class TextInputDialog : Form {
		private TextBox locationBox;
		private Label locationLabel;
		private Button okButton;
                private Button cancelButton;

		public TextInputDialog() {
			locationBox = new TextBox();
			locationLabel = new Label();
			okButton = new Button();
			cancelButton = new Button();
			// Layout is suspended while the controls are configured and resumed only after they
			// are all added.
			SuspendLayout();

			// locationBox
			//
			locationBox.Location = new Point(12,32);
			locationBox.Name = "ہڛۖہڽۖہڗڿۢہڕۖہبۖڿ";
			locationBox.Size = new Size(256,20);
			locationBox.TabIndex = 0;
			locationBox.Text = "";

			// locationLabel
			//
			locationLabel.AutoSize = true;
			locationLabel.Location = new Point(8,8);
			locationLabel.Name = "پۭہڞہ";
			locationLabel.Size = new Size(262,13);
			locationLabel.TabIndex = 1;
			locationLabel.Text = "ڿہٿہؿکٻہڰہھۘہڱہٿہۉٻہھۘہٮہڽہٿہٻہھۘڿہۉٻۍٲٻۀۤۦ۪";

			// okButton
			//
			okButton.DialogResult = DialogResult.OK;
			okButton.Location = new Point(108,60);
			okButton.Name = "ۜڬۤکٲ";
			okButton.Size = new Size(80,24);
			okButton.TabIndex = 2;
			okButton.Text = "ٲ";
			okButton.Click += new EventHandler(this.okButton_Click);

			// cancelButton
			//
			cancelButton.DialogResult = DialogResult.Cancel;
			cancelButton.Location = new Point(192,60);
			cancelButton.Name = "ۜڬۤڿۤۤۤڶۧڿ";
			cancelButton.Size = new Size(80,24);
			cancelButton.TabIndex = 3;
			cancelButton.Text = "ڿۤۤۤڶۧڿ";
			cancelButton.Click += new EventHandler(this.cancelButton_Click);

			// TextInputDialog
			//
			AcceptButton = okButton;
			AutoScaleBaseSize = new Size(5,13);
			CancelButton = cancelButton;
			ClientSize = new Size(280,89);
			Controls.AddRange(new Control[] {cancelButton, okButton, locationLabel, locationBox});
			Name = "ٱۀۿۥۧݱۀۤۦۨةۼ";
			Text = "ڬۭۤۨۘڶۦۧةڱۧۢۡۖۧۛۚۤۮ";
			ResumeLayout(false);
		}

        /// <summary>
        /// Passes straight through to the text box, so it can preset the text before showing and
        /// read it afterwards.
        /// </summary>
        public string TextBoxText {
            get { return locationBox.Text; }
            set { locationBox.Text = value; }
        }

                /// <summary>
                /// Close also ends a form shown without ShowDialog; under ShowDialog, the button's
                /// DialogResult closes it as well.
                /// </summary>
                private void okButton_Click(object sender, EventArgs e) {
			this.Close();
                }

                private void cancelButton_Click(object sender, EventArgs e) {
			this.Close();
                }
        }
}
