using System.Drawing;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// The Today and None buttons under the months of the Calendar (written from the Calendar's
	/// calls): where they stand, whether the mouse presses them or is over them, and
	/// how they are drawn.
	/// </summary>
	internal class CalendarButton
	{
		internal Rectangle Bounds = Rectangle.Empty;
		private bool pressed;
		private bool hot;

		internal bool Contains(int x, int y)
		{
			return this.Bounds.Contains(x, y);
		}

		internal bool IsPressed()
		{
			return this.pressed;
		}

		internal void SetPressed(bool value)
		{
			this.pressed = value;
		}

		internal bool IsHot()
		{
			return this.hot;
		}

		internal void SetHot(bool value)
		{
			this.hot = value;
		}

		internal void Draw(Graphics g, string text, Font font, ScrollBarStyle style, bool rightToLeft)
		{
			Rectangle face = style.DrawButton(g, this.Bounds, this.hot, this.pressed);
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;
			if (rightToLeft)
				format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
			g.DrawString(text, font, style.ControlTextBrush, face, format);
			format.Dispose();
		}
	}
}
