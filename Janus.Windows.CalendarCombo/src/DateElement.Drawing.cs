using System;

namespace Janus.Windows.CalendarCombo
{
	internal partial class DateElement
	{
		/// <summary>Draws the element at left, top in a cell width wide, which becomes its bounds.</summary>
		private void Draw(System.Drawing.Graphics g, System.Drawing.Font font, int left, int top, int width, DateTime date)
		{
			Bounds = new System.Drawing.Rectangle(left, top, width, font.Height);
			g.DrawString(GetDisplayText(date, false), font, System.Drawing.SystemBrushes.WindowText, Bounds, DrawFormat);
		}
	}
}
