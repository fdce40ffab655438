using System.Drawing;
using System.Drawing.Drawing2D;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The members the Calendar and the CalendarCombo call on the Office 2003 colors and painter,
	/// handed on to the colors, pens and drawing the class holds.
	/// </summary>
	internal partial class Office2003Painter
	{
		internal Color HeadBackColor
		{
			get { return GradientEnd; }
		}

		internal Color BottomLineColor
		{
			get { return GradientBegin; }
		}

		internal Color TodayFillColor
		{
			get { return HotEnd; }
		}

		internal Color BorderColor
		{
			get { return SelectionBorder; }
		}

		internal Color NormalColor
		{
			get { return GradientEnd; }
		}

		internal void ReleaseResources()
		{
			Dispose();
		}

		internal void DrawButton(Graphics graphics, Rectangle gradientBounds, Rectangle bounds, bool hot, bool pressed, bool enabled, bool leftColor, bool border, bool inflateBorder)
		{
			DrawSelection(graphics, gradientBounds, bounds, hot, pressed, enabled, leftColor, border, inflateBorder);
		}

		/// <summary>Fills a month header with the Office 2003 gradient and frames it.</summary>
		internal void DrawBackgroundShape(Graphics graphics, Rectangle bounds, Brush brush, Rectangle gradientBounds, Rectangle fillBounds, Rectangle labelBounds, Pen pen, bool pressed, Font font)
		{
			if (brush == null && gradientBounds.Width > 0 && gradientBounds.Height > 0)
			{
				using (Brush gradient = new LinearGradientBrush(gradientBounds, GradientBegin, GradientEnd, LinearGradientMode.Vertical))
					graphics.FillRectangle(gradient, fillBounds);
			}
			else if (brush != null)
				graphics.FillRectangle(brush, fillBounds);
			graphics.DrawLine(pen == null ? Border : pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
		}

		/// <summary>Fills a button face from color to gradientColor and frames it.</summary>
		internal void DrawBackgroundShape(Graphics graphics, Rectangle gradientBounds, Rectangle bounds, Color color, Color gradientColor, bool enabled, bool pressed, bool border, bool hot)
		{
			if (gradientBounds.Width > 0 && gradientBounds.Height > 0)
			{
				using (Brush gradient = new LinearGradientBrush(gradientBounds, enabled ? color : SystemColors.Control, enabled ? gradientColor : SystemColors.Control, LinearGradientMode.Vertical))
					graphics.FillRectangle(gradient, bounds);
			}
			if (border)
				PaintHelper.DrawFlatBorder(graphics, Border, bounds);
		}
	}
}
