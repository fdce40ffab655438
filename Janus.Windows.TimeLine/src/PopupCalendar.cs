using System;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Security;
using System.Security.Permissions;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a month calendar drop down.
	/// </summary>
	internal class PopupCalendar : Calendar
	{
		PopupHost host;
		IDropListOwner owner;
		bool propagateMessage_;
		System.Windows.Forms.Timer tmrLeftButtonUp_;

		internal PopupCalendar(TimeLine timeLine)
		{
            this.timeLine = timeLine;
		}

		/// <summary>
		/// Overrides the windows procedure.
		/// </summary>
		/// <param name="msg"></param>
		protected override void WndProc(ref Message msg)
		{
			// Once the base handler has run, a pending flag and a zero LParam make the calendar
			// take capture back while it is still shown; the flag is cleared so this happens once.
			if (msg.Msg == 0x0215)
			{
				base.WndProc (ref msg);
				if (propagateMessage_ && msg.LParam == IntPtr.Zero && Visible)
				{
					Utilities.SetCapture(this, true);
					propagateMessage_ = false;
				}
			}
			else if (msg.Msg == 0x001F)
			{
				UnDrop(true);
				base.WndProc (ref msg);
			}
			else
			{
				base.WndProc(ref msg);
			}
		}

		/// <summary>
		/// Drops the calendar.
		/// </summary>
		/// <param name="rect">Calendar drop location.</param>
		/// <param name="owner">Owner</param>
        protected override internal void Drop(Rectangle rect, object owner)
		{
			// The dropped flag is set first because UnDrop and the mouse-up handler do nothing
			// while it is false.
			this.dropped = true;
			this.owner = (IDropListOwner) owner;
			ComputeSizes();
			ComputeDroppedControlSize();

			// Layout
			Point pt = new Point(rect.X - 1, rect.Top);
			// The position is kept on the virtual screen; when the calendar would run past the
			// bottom edge, it opens above the drop rectangle instead.
			if (pt.X + Width > SystemInformation.VirtualScreen.Right)
				pt.X = SystemInformation.VirtualScreen.Right - Width;
			if (pt.X < SystemInformation.VirtualScreen.Left)
				pt.X = SystemInformation.VirtualScreen.Left;
			if (pt.Y + Height > SystemInformation.VirtualScreen.Height)
				pt.Y = rect.Y - Height;

			// The calendar is shown in a borderless topmost window of its own, so it is not clipped
			// by the form (native reparenting through user32 is not there under Mono).
			if (host == null)
				host = new PopupHost();
			Visible = true;
			host.Show(this, new Rectangle(pt, Size));

			// Activate
			Utilities.SetCapture(this, true);
			this.Update();
		}

		/// <summary>
		/// Undrops the calendar.
		/// </summary>
		/// <param name="cancel">Determines whether the user selection should be cancelled.</param>
		protected override internal void UnDrop(bool cancel)
		{
			// A second UnDrop, or one before Drop, returns here, so the owner is notified at most
			// once per drop.
			if (!dropped)
				return;

			HideDropDown(cancel);

			this.dropped = false;
			
			// The owner is cleared after notifying so a later close cannot reach a stale owner.
			if (owner != null)
			{
				owner.OnDropListHide(cancel);
				owner = null;
			}	
		}

		/// <summary>
		/// Closes the popup window and releases capture; the owner is not notified here.
		/// </summary>
		internal void HideDropDown(bool immediate)
		{
			this.dropped = false;

			Hide();
			if (host != null)
				host.Close();
			Utilities.SetCapture(this, false);
		}

		/// <summary>
		/// Overrides <see cref="CreateParams"/>
		/// </summary>
		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams p = base.CreateParams;
				// 0x80 is WS_EX_TOOLWINDOW, which keeps the pop-up out of the taskbar and the
				// Alt+Tab list.
				p.ExStyle |= 0x00000080;
				return p;
			}
		}

		/// <summary>
		/// Overrides OnMouseUp.
		/// </summary>
		/// <param name="e">Event information.</param>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);

			// Defers activation.
			if (Visible && this.dropped)
			{
				// Each mouse-up while dropped creates a new timer; the Tick handler disposes it
				// after one run, about 20 ms later.
				tmrLeftButtonUp_ = new System.Windows.Forms.Timer();
				tmrLeftButtonUp_.Interval = 20;
				tmrLeftButtonUp_.Tick += new EventHandler(tmrLeftButtonUp__Click);
				tmrLeftButtonUp_.Enabled = true;
			}
		}

		/// <summary>
		/// Handles the Tick event of the LeftButtonUpTimer.
		/// </summary>
		/// <param name="sender">Event source.</param>
		/// <param name="e">Event information.</param>
		private void tmrLeftButtonUp__Click(object sender, EventArgs e)
		{
			if (Visible)
			{
				Utilities.SetCapture(this, true);
			}

			if (tmrLeftButtonUp_ != null)
			{				
				tmrLeftButtonUp_.Dispose();
				tmrLeftButtonUp_ = null;
			}
		}
	}
}
