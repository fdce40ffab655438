using System.Drawing;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// The Today and None buttons under the months of the Calendar (written from the Calendar's
	/// calls): where they stand (ja), whether the mouse presses them (a) or is over them (b), and
	/// how they are drawn.
	/// </summary>
	internal class CalendarButton
	{
		internal Rectangle ja = Rectangle.Empty;
		private bool pressed;
		private bool hot;

		internal bool a(int x, int y)
		{
			return this.ja.Contains(x, y);
		}

		internal bool a()
		{
			return this.pressed;
		}

		internal void a(bool value)
		{
			this.pressed = value;
		}

		internal bool b()
		{
			return this.hot;
		}

		internal void b(bool value)
		{
			this.hot = value;
		}

		internal void a(Graphics g, string text, Font font, ScrollBarStyle style, bool rightToLeft)
		{
			Rectangle face = style.DrawButton(g, this.ja, this.hot, this.pressed);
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
