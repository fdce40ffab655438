using System;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a month list drop down.
	/// </summary>
	internal class PopupMonthList : MonthScroller
	{
		PopupHost host;

		internal PopupMonthList()
		{
		}

		/// <summary>
		/// Overrides <see cref="CreateParams"/>
		/// </summary>
		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams p = base.CreateParams;
				p.ExStyle |= 0x00000080;
				return p;
			}
		}

		/// <summary>
		/// Drops the month list.
		/// </summary>
		/// <param name="pt">Drop location.</param>
		/// <param name="szHeader">Size of the header.</param>
		/// <param name="month">Month shown in the middle of the list.</param>
		internal override void Drop(Point pt, Size szHeader, DateTime month)
		{
			isDragging = true;
			rowHeigh = szHeader.Height;
			// The list opens three header rows above the drop point so the given month falls in
			// the middle of seven rows; a 20 px header gives 7*20+2 = 142 px.
			pt.Y = pt.Y - rowHeigh * 3 - 1;
			szHeader.Height = szHeader.Height * 7 + 2;
			Size = szHeader;
			// The first row shows three months before the requested month.
			t_showingDate = month.AddMonths(-3);

			// The list is shown in a borderless topmost window of its own (native reparenting
			// through user32 is not there under Mono).
			if (host == null)
				host = new PopupHost();
			Visible = true;
			host.Show(this, new Rectangle(pt, Size));
			Utilities.SetCapture(this, true);
		}

		/// <summary>
		/// Undrops the month list.
		/// </summary>
		/// <param name="cancel">Determines whether the user selection should be cancelled.</param>
		internal override void UnDrop(bool cancel)
		{
			// The popup window is closed before capture is released, and the result is passed to
			// calendar only when calendar is set.
			if (host != null)
				host.Close();
			t_timer.Enabled = false;
			Utilities.SetCapture(this, false);
			isDragging = false;

			if (calendar != null)
				calendar.OnValueUpdated(t_draggingObject);
		}
	}
}
