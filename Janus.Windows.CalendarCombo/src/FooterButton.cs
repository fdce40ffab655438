using System.Drawing;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The Today and None buttons under the months of the Calendar: where they stand, whether
	/// the mouse is over or pressing them, and how they are drawn.
	/// </summary>
	internal class FooterButton
	{
		internal Rectangle bounds = Rectangle.Empty;
		private bool mouseOver;
		private bool pressed;

		/// <summary>The colors of the themed face (top and bottom of its gradient).</summary>
		internal Color BackColor
		{
			get { return SystemColors.ControlLightLight; }
		}

		internal Color BackColor2
		{
			get { return SystemColors.Control; }
		}

		internal bool Contains(int x, int y)
		{
			return this.bounds.Contains(x, y);
		}

		internal void SetMouseOverState(bool value)
		{
			this.mouseOver = value;
		}

		internal void SetPressedState(bool value)
		{
			this.pressed = value;
		}

		internal void RenderText(Graphics graphics, string text, Font font, ControlStyle style, bool rightToLeft)
		{
			Rectangle face = style.DrawButton(graphics, this.bounds, this.mouseOver, this.pressed, false);
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;
			format.FormatFlags = StringFormatFlags.NoWrap;
			if (rightToLeft)
				format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;
			graphics.DrawString(text, font, style.ControlTextBrush, face, format);
			format.Dispose();
		}
	}
}
