namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;
	using Janus.Windows.Common;

	/// <summary>
	/// Drop-down calendar.
	/// </summary>
	internal class ComboCalendar : Calendar
	{
		private CalendarCombo m_CalendarCombo;
		private PopupHost host;
		private IntPtr hwndFocus = IntPtr.Zero;
		private Timer t;
		private bool bDoubleClick;

		#region Constructor
		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="calendarCombo"></param>
		internal ComboCalendar(CalendarCombo calendarCombo) : base()
		{
			this.m_CalendarCombo = calendarCombo;
		}
		#endregion

		/// <summary>
		/// Wndproc
		/// </summary>
		/// <param name="msg"></param>
		protected override void WndProc(ref Message msg)
		{
			const int WM_CAPTURECHANGED = 0x215;

			// When capture is lost after a double click, the message filter is restored so clicks
			// outside still close the popup.
			if (msg.Msg == WM_CAPTURECHANGED)
			{
				base.WndProc(ref msg);
				if (this.bDoubleClick && msg.LParam == IntPtr.Zero && this.Visible)
				{
					PaintHelper.SetMessageFilter(this, true);
					this.bDoubleClick = false;
					return;
				}
			}
			else
			{
				// Cancel-mode, sent for example when another window takes over, closes the popup
				// as cancelled.
				if (msg.Msg == 0x1F)	// WM_CANCELMODE
				{
					this.UnDrop(true);
					base.WndProc(ref msg);
					return;
				}
				else
					base.WndProc(ref msg);
			}
		}

		#region Drop
		/// <summary>
		/// Drop List
		/// </summary>
		/// <param name="rect"></param>
		/// <param name="owner"></param>
		/// <param name="columns"></param>
		/// <param name="rows"></param>
		protected internal override void Drop(Rectangle rect, object owner, int columns, int rows)
		{
			this.droppedDownControl = true;
			this.dropOwner = (IDropDownOwner)owner;
			ComputeDroppedControlSize(columns, rows);
			base.ClearSelected();
			base.RefreshItems(true);
			// The popup is hosted in a borderless topmost window of its own, so it is not clipped
			// by the form (native reparenting through user32 is not there under Mono).
			if (this.host == null)
				this.host = new PopupHost();

			// Right-aligns the popup with the owner rectangle and places it just below it.
			int x = rect.Right - this.Bounds.Width;
			int y = rect.Bottom;

			Point pt = new Point(x, y);

			if (pt.X + this.Width > SystemInformation.VirtualScreen.Right)
				pt.X = SystemInformation.VirtualScreen.Right - this.Width;
			if (pt.X < SystemInformation.VirtualScreen.Left)
				pt.X = SystemInformation.VirtualScreen.Left;
			if (pt.Y + this.Height > SystemInformation.VirtualScreen.Bottom)
			{
				// It opens above the owner only when there is more room above than below;
				// otherwise its height is cut to fit below.
				if (rect.Y > SystemInformation.VirtualScreen.Bottom - rect.Bottom)
				{
					pt.Y = rect.Y - this.Height;
					if (pt.Y < SystemInformation.VirtualScreen.Top)
					{
						pt.Y = SystemInformation.VirtualScreen.Top;
						// With too little room above as well, it is pinned to the top and its
						// height is cut to the space above the owner.
						this.Height = rect.Y;
					}
				}
				else
					this.Height = SystemInformation.VirtualScreen.Bottom - rect.Bottom;
			}
			base.RefreshItems(true);
			this.Visible = true;
			this.host.Show(this, new Rectangle(pt, this.Size));
			this.Update();
		}
		#endregion

		#region UnDrop
		/// <summary>
		/// Undropped list
		/// </summary>
		protected internal override void UnDrop(bool cancel)
		{
			if (!droppedDownControl)
				return;

			// Closing and notifying are split so UnDrop2 can hide the popup without telling the
			// owner.
			this.UnDrop2(cancel);

            this.droppedDownControl = false;

            if (this.dropOwner != null)
            {
                this.dropOwner.OnDropListHide(cancel);
                this.dropOwner = null;
            }
        }

		internal void UnDrop2(bool cancel)
		{
			this.droppedDownControl = false;
			this.Hide();

			// The popup's window is hidden and the calendar goes back to the combo.
			if (this.host != null)
				this.host.Close();
			this.Parent = this.m_CalendarCombo;

			PaintHelper.SetMessageFilter(this, false);
			this.hwndFocus = IntPtr.Zero;
		}
		#endregion

		/// <summary>
		/// CreateParams
		/// </summary>
		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams param = base.CreateParams;
				// This extended style keeps the popup window out of the taskbar and the task
				// switcher.
				param.ExStyle |= 0x80;
				return param;
			}
		}

		/// <summary>
		/// Override OnMouseUp
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp (e);

			// The filter is armed after a short delay so that this same click is not taken for a
			// click outside.
			if (base.Visible && this.droppedDownControl)
			{
				t = new Timer();
				t.Interval = 20;
				t.Tick += new EventHandler(HandleElapsed);
				t.Enabled = true;
			}
		}

		private void HandleElapsed(object sender, EventArgs e)
		{
			if (base.Visible)
				PaintHelper.SetMessageFilter(this, true);
			if (t != null)
			{
				// The timer runs only once; it is stopped and disposed on its first tick.
				t.Tick -= new EventHandler(HandleElapsed);
				t.Dispose();
				t = null;
			}
		}
	}
}
