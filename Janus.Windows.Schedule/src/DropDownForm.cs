using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>Closes a drop-down; true when it is closed without a choice.</summary>
	internal delegate void CloseDropDownHandler(bool cancel);

	/// <summary>
	/// The borderless window a drop-down list or month calendar opens in: no caption, not in the
	/// task bar, placed by the caller; losing activation closes the drop-down as cancelled.
	/// </summary>
	internal class DropDownForm : Form
	{
		internal CloseDropDownHandler _CloseDropDown;

		internal DropDownForm()
		{
			this.ClientSize = new Size(8, 8);
			this.ControlBox = false;
			this.FormBorderStyle = FormBorderStyle.None;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.Manual;
		}

		protected override void OnDeactivate(EventArgs e)
		{
			base.OnDeactivate(e);
			if (this._CloseDropDown != null)
				this._CloseDropDown(true);
		}
	}
}
