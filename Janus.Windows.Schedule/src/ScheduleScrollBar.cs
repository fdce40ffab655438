using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The scroll bars ScrollableBase hosts (written from its calls): a Windows Forms scroll bar of
	/// the given direction. Scrolling is raised before a user scroll and can cancel it; Scroll and
	/// ValueChanged are handed on from the bar.
	/// </summary>
	internal class ScheduleScrollBar : Control
	{
		private ScrollBar bar;
		private ScrollBarStyle scrollBarStyle;
		private int lastValue;

		internal event ScrollEventHandler Scroll;
		internal event CancelEventHandler Scrolling;
		internal event EventHandler ValueChanged;

		internal ScheduleScrollBar(ScrollBarType type)
		{
			if (type == ScrollBarType.Vertical)
			{
				this.bar = new VScrollBar();
				this.Width = SystemInformation.VerticalScrollBarWidth;
			}
			else
			{
				this.bar = new HScrollBar();
				this.Height = SystemInformation.HorizontalScrollBarHeight;
			}
			this.bar.TabStop = false;
			this.bar.Dock = DockStyle.Fill;
			this.bar.Scroll += new ScrollEventHandler(this.bar_Scroll);
			this.bar.ValueChanged += new EventHandler(this.bar_ValueChanged);
			this.bar.MouseUp += new MouseEventHandler(this.bar_MouseUp);
			this.Controls.Add(this.bar);
		}

		internal ScrollBarStyle ScrollBarStyle
		{
			get { return this.scrollBarStyle; }
			set { this.scrollBarStyle = value; }
		}

		internal int Minimum
		{
			get { return this.bar.Minimum; }
			set { this.bar.Minimum = value; }
		}

		internal int Maximum
		{
			get { return this.bar.Maximum; }
			set { this.bar.Maximum = value; }
		}

		internal int LargeChange
		{
			get { return this.bar.LargeChange; }
			set { this.bar.LargeChange = value; }
		}

		/// <summary>A value outside Minimum..Maximum - LargeChange + 1 is moved to the nearest end.</summary>
		internal int Value
		{
			get { return this.bar.Value; }
			set
			{
				int max = Math.Max(this.bar.Minimum, this.bar.Maximum - this.bar.LargeChange + 1);
				this.bar.Value = Math.Max(this.bar.Minimum, Math.Min(max, value));
				this.lastValue = this.bar.Value;
			}
		}

		/// <summary>
		/// A press handed on from the owner at (x, y) in the bar's coordinates pages the bar toward
		/// the point, as a press on the track does.
		/// </summary>
		internal void PressAt(MouseEventArgs e, int x, int y)
		{
			if (e.Button != MouseButtons.Left)
				return;
			int length = this.bar is VScrollBar ? this.Height : this.Width;
			int pos = this.bar is VScrollBar ? y : x;
			int range = this.bar.Maximum - this.bar.Minimum + 1;
			if (length <= 0 || range <= 0)
				return;
			int thumb = (int)((long)(this.bar.Value - this.bar.Minimum) * length / range);
			this.Value = pos < thumb ? this.Value - this.LargeChange : this.Value + this.LargeChange;
		}

		private void bar_Scroll(object sender, ScrollEventArgs e)
		{
			if (this.Scrolling != null && e.Type != ScrollEventType.EndScroll)
			{
				CancelEventArgs args = new CancelEventArgs();
				this.Scrolling(this, args);
				if (args.Cancel)
				{
					e.NewValue = this.lastValue;
					return;
				}
			}
			this.lastValue = e.NewValue;
			if (this.Scroll != null)
				this.Scroll(this, e);
		}

		private void bar_ValueChanged(object sender, EventArgs e)
		{
			if (this.ValueChanged != null)
				this.ValueChanged(this, e);
		}

		private void bar_MouseUp(object sender, MouseEventArgs e)
		{
			this.OnMouseUp(e);
		}
	}
}
