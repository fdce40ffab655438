using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design.Designer
{
	/// <summary>
	/// The design dialog of the TimeLine designer's verbs: the general page (the tree of the
	/// TimeLine's collections and their editors) with OK and Cancel. SetFields shows it for a
	/// TimeLine; OK commits the page's changes.
	/// </summary>
	internal class TimeLineDesignerDialog : Form
	{
		private GeneralPage page = new GeneralPage();
		private Button buttonOk = new Button();
		private Button buttonCancel = new Button();

		internal TimeLineDesignerDialog()
		{
			this.Text = "TimeLine Designer";
			this.ClientSize = new Size(640, 480);
			this.buttonOk.Text = "OK";
			this.buttonOk.DialogResult = DialogResult.OK;
			this.buttonOk.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.buttonOk.Location = new Point(470, 448);
			this.buttonOk.Click += new EventHandler(OnOkClick);
			this.buttonCancel.Text = "Cancel";
			this.buttonCancel.DialogResult = DialogResult.Cancel;
			this.buttonCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.buttonCancel.Location = new Point(555, 448);
			this.page.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.page.Bounds = new Rectangle(0, 0, 640, 440);
			this.Controls.Add(this.page);
			this.Controls.Add(this.buttonOk);
			this.Controls.Add(this.buttonCancel);
			this.AcceptButton = this.buttonOk;
			this.CancelButton = this.buttonCancel;
		}

		private void OnOkClick(object sender, EventArgs e)
		{
			// The dialog stays open while the page refuses its changes.
			if (!((IPage)this.page).CommitChanges())
				this.DialogResult = DialogResult.None;
		}

		internal void SetFields(TimeLine timeLine)
		{
			((IPage)this.page).TimeLine = timeLine;
			this.ShowDialog();
			((IPage)this.page).Unload();
		}
	}

	/// <summary>
	/// Runs the design dialog for a TimeLine (the Design Schema verb).
	/// </summary>
	internal class DesignerContoller
	{
		internal void Run(TimeLine timeLine)
		{
			using (TimeLineDesignerDialog dialog = new TimeLineDesignerDialog())
			{
				dialog.SetFields(timeLine);
			}
		}
	}
}
