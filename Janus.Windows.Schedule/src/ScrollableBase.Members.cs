using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	// Members the Schedule calls on its scrolling base: wheel scrolling, the caption, scroll
	// information and the layout-suppression flags.
	public partial class ScrollableBase
	{
		private bool layoutSuppressed;
		private bool layoutValid;

		/// Scrolls the vertical bar by the wheel notches (one small change per notch, up for a positive delta).
		internal void ScrollByWheel(int delta)
		{
			ScheduleScrollBar bar = this.verticalScroll;
			if (bar == null || !bar.Visible || delta == 0) return;
			int step = 1;
			int value = bar.Value - delta * step;
			value = Math.Max(bar.Minimum, Math.Min(Math.Max(bar.Minimum, bar.Maximum - bar.LargeChange + 1), value));
			if (value != bar.Value)
			{
				bar.Value = value;
				this.OnVerticalScroll(ScrollEventType.ThumbPosition);
			}
		}

		/// The Schedule draws no separate caption bar; the effects are kept for the resize grip.
		internal void DrawCaption(Graphics g, UIEffects effects) { }

		/// Allows (true) or hides (false) the vertical scroll bar.
		internal void SetAllowVerticalScrollbar(bool allowVertical) { this.AllowVerticalScrollbar = allowVertical; }

		internal ScheduleScrollInfo GetScrollInfo() { return new ScheduleScrollInfo(this.verticalScroll); }

		internal bool IsLayoutSuppressed() { return this.layoutSuppressed; }
		internal void SetLayoutSuppressed(bool value) { this.layoutSuppressed = value; }
		internal void SetLayoutValid(bool value) { this.layoutValid = value; }
		internal bool IsLayoutValid() { return this.layoutValid; }

		/// The scroll bar style changed: the bars and the bottom panel take the new colours.
		internal void ChangingStyle()
		{
			if (this._scrollBarStyle != null)
				this.ChangeScrollBarStyle();
		}
	}
}
