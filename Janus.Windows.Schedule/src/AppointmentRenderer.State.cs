using System;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	// State the Schedule sets on appointment boxes: the active (hit) bar, hit-test refresh and
	// release of the data a box holds; and the border call the print document makes.
	internal partial class AppointmentRenderer
	{
		/// The box the mouse last hit (one at a time).
		internal bool IsActive;

		/// The hit-test area follows Bounds; nothing is cached.
		internal void UpdateHitTest() { }

		/// The box lets go of its appointment and tooltips before it is dropped.
		internal void ReleaseDataObjects()
		{
			this.DisposeToolTip();
		}

		/// Border of a printed box: the outline pen, or the given colour.
		internal void DrawBorder(Graphics g, Rectangle bounds, Color borderColor, bool grayShading, Pen outlinePen)
		{
			if (bounds.Width <= 1 || bounds.Height <= 1)
				return;
			Rectangle r = new Rectangle(bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
			if (!borderColor.IsEmpty && !grayShading)
			{
				using (Pen p = new Pen(borderColor))
					g.DrawRectangle(p, r);
			}
			else
				g.DrawRectangle(outlinePen ?? Pens.Black, r);
		}
	}
}
