/*
 * Draws header buttons and arrows, edit boxes and combo-box buttons with plain GDI+ fills, system
 * pens and ControlPaint borders, apart from the pens and brushes ScrollBarStyle caches.
 * DrawHeaderButton passes straight to DrawButton, and any brush made here is disposed within the
 * same call.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	// Drawing helpers the header strip, the filter combo and the print document ask the scroll bar
	// style for: header buttons, arrows, edit boxes and combo buttons, drawn with GDI+ only.
	public partial class ScrollBarStyle
	{
		/// Header button background (header strip).
		internal void DrawHeaderButton(Graphics g, Rectangle bounds, bool pressed, bool hot, Appearance appearance, Color baseColor, Brush brush)
		{
			this.DrawButton(g, bounds, pressed, hot, appearance, baseColor, brush);
		}

		/// Navigation arrow of the header strip; direction &lt; 0 points left/up, &gt; 0 right/down.
		internal void DrawHeaderArrow(Graphics g, Rectangle bounds, Color foreColor, int direction, bool pressed, bool hot, bool enabled, Appearance appearance)
		{
			// Bounds of two pixels or less on either side draw nothing.
			if (bounds.Width <= 2 || bounds.Height <= 2) return;
			int cx = bounds.Left + bounds.Width / 2, cy = bounds.Top + bounds.Height / 2;
			// The half-size is a quarter of the shorter side, at least 2. For 16 by 20 bounds s is
			// 4, so a left arrow has its base at cx+2 from cy-4 to cy+4 and its tip at cx-3. A
			// direction of 0 takes the right-pointing branch.
			int s = Math.Max(2, Math.Min(bounds.Width, bounds.Height) / 4);
			Point[] pts = direction < 0
				? new Point[] { new Point(cx + s / 2, cy - s), new Point(cx + s / 2, cy + s), new Point(cx - s / 2 - 1, cy) }
				: new Point[] { new Point(cx - s / 2, cy - s), new Point(cx - s / 2, cy + s), new Point(cx + s / 2 + 1, cy) };
			using (Brush b = new SolidBrush(enabled ? foreColor : SystemColors.GrayText))
				g.FillPolygon(b, pts);
		}

		/// Releases cached drawing resources (nothing is cached).
		internal void ReleaseResources() { }

		internal void DrawButton(Graphics g, Rectangle bounds, bool pressed, bool hot, Appearance appearance, Color baseColor, Brush brush)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0) return;
			// A supplied brush takes precedence over baseColor, and an empty baseColor falls back
			// to the system Control colour.
			if (brush != null)
				g.FillRectangle(brush, bounds);
			else
				using (Brush b = new SolidBrush(baseColor.IsEmpty ? SystemColors.Control : baseColor))
					g.FillRectangle(b, bounds);
			// Flat adds a one-pixel ControlDark outline, with width and height less one because
			// DrawRectangle covers the far edges. FlatBorderless keeps only the fill, and any
			// other appearance gets a 3D border, sunken when pressed.
			if (appearance == Appearance.Flat || appearance == Appearance.FlatBorderless)
			{
				if (appearance == Appearance.Flat)
					g.DrawRectangle(SystemPens.ControlDark, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
				return;
			}
			ControlPaint.DrawBorder3D(g, bounds, pressed ? Border3DStyle.SunkenOuter : Border3DStyle.RaisedInner);
		}

		internal void DrawEditBox(Graphics g, Rectangle bounds, bool hot, bool pressed)
		{
			g.FillRectangle(SystemBrushes.Window, bounds);
			g.DrawRectangle(hot ? SystemPens.Highlight : SystemPens.ControlDark, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
		}

		internal void DrawComboBoxButton(Graphics g, Rectangle bounds, int borderWidth, bool pressed, bool hot, bool enabled)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0) return;
			g.FillRectangle(pressed ? SystemBrushes.ControlDark : SystemBrushes.Control, bounds);
			int cx = bounds.Left + bounds.Width / 2, cy = bounds.Top + bounds.Height / 2;
			// The glyph is a fixed-size downward triangle from cx-3 to cx+3, whatever the size of
			// bounds.
			Point[] pts = { new Point(cx - 3, cy - 1), new Point(cx + 3, cy - 1), new Point(cx, cy + 2) };
			g.FillPolygon(enabled ? SystemBrushes.ControlText : SystemBrushes.GrayText, pts);
		}
	}
}
