using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The month list a Calendar drops from a month header: a MonthSelector shown in a borderless
	/// top-level window over the header, three months above it and three below.
	/// </summary>
	internal class PopupMonthSelector : MonthSelector
	{
		private PopupHost host;

		internal override void Drop(Point location, Size szHeader, DateTime month)
		{
			if (this.host == null)
				this.host = new PopupHost();
			this.host.Show(this, new Rectangle(location.X, location.Y - (szHeader.Height * 3 + 1), szHeader.Width, szHeader.Height * 7 + 2));
			base.Drop(location, szHeader, month);
		}

		internal override void UnDrop(bool cancel)
		{
			base.UnDrop(cancel);
			if (this.host != null)
				this.host.Close();
		}
	}
}
