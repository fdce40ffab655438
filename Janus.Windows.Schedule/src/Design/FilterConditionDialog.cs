/*
 * Wraps a FilterConditionControl in a modal OK/Cancel form and passes the condition and the
 * context's schedule straight through to it. OK calls ApplyChanges on a non-null condition before
 * closing, while Cancel just closes. InitializeComponent leaves both condition and schedule null,
 * so callers set them before showing.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Janus.Windows.Schedule.EditControls;

namespace Janus.Windows.Schedule.Design
{
	/// <summary>
	/// Modal dialog that edits a schedule filter condition; the condition is applied only when OK
	/// is clicked.
	/// </summary>
	internal class FilterConditionDialog : Form
	{	
        private FilterConditionControl conditionEditor;
        private Button okButton;
        private Button cancelButton;
		/// <summary>
		/// Never filled by InitializeComponent, so Dispose normally finds it null and only the base
		/// dispose runs.
		/// </summary>
		private System.ComponentModel.Container components = null;
        /// <summary>
        /// Holds the owner last set through Context; only its Schedule reaches the editor.
        /// </summary>
        private IScheduleOwner context;

        internal FilterConditionDialog()
		{
			InitializeComponent();
		}

		protected override  void Dispose( bool disposing )
		{
			if( disposing && components != null ) {
                components.Dispose();
            }
            base.Dispose(disposing);
		}

        /// <summary>
        /// Hidden from the property grid; the value is held by the embedded editor, not by this
        /// form.
        /// </summary>
        [Browsable(false)]
        public ScheduleFilterCondition FilterCondition {
            get { return conditionEditor.FilterCondition; }
            set { conditionEditor.FilterCondition = value; }
        }
        /// <summary>
        /// Setting the context also gives the condition editor the schedule it belongs to, or
        /// clears it when the context is null.
        /// </summary>
        internal IScheduleOwner Context {
            get { return context; }
            set {
                context = value;
                if (context != null)
                    conditionEditor.Schedule = context.Schedule;
                else
                    conditionEditor.Schedule = null;
            }
        }
        /// <summary>
        /// The editor stretches with the form while the buttons stay at the bottom right; Enter and
        /// Esc trigger OK and Cancel.
        /// </summary>
        private void InitializeComponent() {
            conditionEditor = new FilterConditionControl();
            okButton = new System.Windows.Forms.Button();
            cancelButton = new System.Windows.Forms.Button();
            this.SuspendLayout();
            conditionEditor.Anchor = ((System.Windows.Forms.AnchorStyles) (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            conditionEditor.DockPadding.All = 1;
            conditionEditor.FilterCondition = null;
            conditionEditor.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte) (0)));
            conditionEditor.Location = new System.Drawing.Point(0, 2);
            conditionEditor.Name = "ConditionEditorControl";
            conditionEditor.Size = new System.Drawing.Size(559, 293);
            conditionEditor.TabIndex = 0;
            conditionEditor.Schedule = null;
            okButton.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            okButton.DialogResult = System.Windows.Forms.DialogResult.OK;
            okButton.Location = new System.Drawing.Point(388, 297);
            okButton.Name = "_ok";
            okButton.Size = new System.Drawing.Size(80, 24);
            okButton.TabIndex = 1;
            okButton.Text = "&OK";
            okButton.Click += new System.EventHandler(OkButtonClick);
            cancelButton.Anchor = ((System.Windows.Forms.AnchorStyles) ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            cancelButton.Location = new System.Drawing.Point(473, 297);
            cancelButton.Name = "_cancel";
            cancelButton.Size = new System.Drawing.Size(80, 24);
            cancelButton.TabIndex = 2;
            cancelButton.Text = "&Cancel";
            cancelButton.Click += new System.EventHandler(CancelButtonClick);
            this.AcceptButton = okButton;
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.CancelButton = cancelButton;
            this.ClientSize = new System.Drawing.Size(560, 326);
            this.Controls.AddRange(new System.Windows.Forms.Control[3] {cancelButton, okButton, conditionEditor});
            this.DockPadding.Top = 4;
            this.Name = "ScheduleFilterConditionsEditor";
            this.Text = "ScheduleFilterConditionsEditor";
            this.ResumeLayout(false);
        }
        /// <summary>
        /// Closing without ApplyChanges leaves the condition's edits unapplied.
        /// </summary>
        private void CancelButtonClick(object sender, System.EventArgs e) {
            this.Close();
        }

        private void OkButtonClick(object sender, System.EventArgs e) {            
            // A null condition is allowed; the dialog then just closes.
            if (FilterCondition != null)
                FilterCondition.ApplyChanges();
            this.Close();
        }
	}
}
