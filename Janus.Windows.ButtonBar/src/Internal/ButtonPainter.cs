using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Janus.Windows.ButtonBar.Internal
{
	/// <summary>
	/// Paints the faces the bar draws without a theme: group headers, item buttons and the control
	/// border, in the group appearance (Flat, Light3D, PopUp) and border style asked for. It keeps
	/// the colours it paints with and the direction of its gradients (after the bar's
	/// orientation).
	/// </summary>
	internal class ButtonPainter
	{
		private float angle = 90f;

		/// <summary>
		/// The face colour when no format style gives one.
		/// </summary>
		internal Color BackColor = SystemColors.Control;

		/// <summary>
		/// The colour a selected or pressed item button is painted with, and the colour of the
		/// control's flat border.
		/// </summary>
		internal Color SelectedColor = SystemColors.Highlight;

		/// <summary>
		/// The colour of a flat edge of a header or button.
		/// </summary>
		internal Color BorderColor = SystemColors.ControlDark;

		/// <summary>
		/// Gradients run across the bar: top to bottom in a vertical bar, left to right in a
		/// horizontal one.
		/// </summary>
		internal void UpdateTheme(ButtonBarOrientation orientation)
		{
			angle = orientation == ButtonBarOrientation.Vertical ? 90f : 0f;
		}

		/// <summary>
		/// The group appearance and the border style come with each drawing call; nothing this
		/// painter keeps depends on them.
		/// </summary>
		internal void UpdateTheme(GroupAppearance appearance)
		{
		}

		internal void UpdateTheme(BorderStyle borderStyle)
		{
		}

		/// <summary>
		/// A group header: its style's background (white when paintWhite, a lighter face when
		/// pressed) and the edges borders names, raised or sunken after the appearance.
		/// </summary>
		internal void DrawGradient(Graphics graphics, Rectangle bounds, bool pressed, bool paintWhite, GroupAppearance appearance, BorderFlags borders, ButtonBarFormatStyle style)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0)
				return;
			if (paintWhite)
				graphics.FillRectangle(SystemBrushes.Window, bounds);
			else if (pressed)
				using (Brush brush = new SolidBrush(PaintHelper.BlendColors(BackColor, SystemColors.Window, 0.5f)))
					graphics.FillRectangle(brush, bounds);
			else
				Fill(graphics, bounds, style);
			DrawEdges(graphics, bounds, borders, appearance, pressed);
		}

		/// <summary>
		/// An item button: nothing for a plain item, the selected colour (lighter while only hot)
		/// and an edge for a hot or selected one.
		/// </summary>
		internal void Draw(Graphics graphics, Rectangle bounds, bool hot, bool selected, GroupAppearance appearance, ButtonBarFormatStyle style)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0 || !(hot || selected))
				return;
			Color face = selected ? PaintHelper.BlendColors(SelectedColor, BackColor, hot ? 0.5f : 0.3f) : PaintHelper.BlendColors(SelectedColor, BackColor, 0.15f);
			using (Brush brush = new SolidBrush(face))
				graphics.FillRectangle(brush, bounds);
			DrawEdges(graphics, bounds, BorderFlags.All, appearance, selected);
		}

		/// <summary>
		/// An item button in the XP look: a gradient from start to the face colour when hot or
		/// selected, with a flat edge; a disabled item gets none.
		/// </summary>
		internal void Draw(Graphics graphics, Rectangle bounds, bool hot, bool selected, bool enabled, Color start)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0 || !enabled || !(hot || selected))
				return;
			Color from = start.IsEmpty ? SystemColors.Window : start;
			Color to = selected ? PaintHelper.BlendColors(SelectedColor, BackColor, 0.4f) : PaintHelper.BlendColors(SelectedColor, BackColor, 0.2f);
			using (Brush brush = new LinearGradientBrush(bounds, from, to, angle))
				graphics.FillRectangle(brush, bounds);
			using (Pen pen = new Pen(SelectedColor))
				PaintHelper.DrawBorder(graphics, pen, bounds);
		}

		/// <summary>
		/// The control's border in the given style; returns the area inside it.
		/// </summary>
		internal Rectangle DrawBorder(Graphics graphics, Rectangle bounds, BorderStyle style)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0)
				return bounds;
			switch (style)
			{
				case BorderStyle.Flat:
					using (Pen pen = new Pen(SelectedColor))
						return PaintHelper.DrawBorder(graphics, pen, bounds);
				case BorderStyle.Standard:
					System.Windows.Forms.ControlPaint.DrawBorder3D(graphics, bounds, System.Windows.Forms.Border3DStyle.Sunken);
					return Rectangle.Inflate(bounds, -2, -2);
				case BorderStyle.Light3D:
					System.Windows.Forms.ControlPaint.DrawBorder3D(graphics, bounds, System.Windows.Forms.Border3DStyle.SunkenOuter);
					return Rectangle.Inflate(bounds, -1, -1);
				default:
					return bounds;
			}
		}

		private void Fill(Graphics graphics, Rectangle bounds, ButtonBarFormatStyle style)
		{
			Brush brush = style != null ? style.GetBackBrush(bounds) : null;
			if (brush != null)
				graphics.FillRectangle(brush, bounds);
			else
				using (Brush face = new SolidBrush(BackColor))
					graphics.FillRectangle(face, bounds);
		}

		/// <summary>
		/// Flat, PopUp and Office2003 edges are one dark line; Light3D and Standard edges are light on the top and left and
		/// dark on the bottom and right, the other way round when sunken.
		/// </summary>
		private void DrawEdges(Graphics graphics, Rectangle bounds, BorderFlags borders, GroupAppearance appearance, bool sunken)
		{
			if (appearance == GroupAppearance.Light3D || appearance == GroupAppearance.Standard)
			{
				Color light = sunken ? SystemColors.ControlDark : SystemColors.ControlLightLight;
				Color dark = sunken ? SystemColors.ControlLightLight : SystemColors.ControlDark;
				using (Pen lightPen = new Pen(light))
					PaintHelper.DrawBorder(graphics, lightPen, bounds, borders & (BorderFlags.Left | BorderFlags.Top));
				using (Pen darkPen = new Pen(dark))
					PaintHelper.DrawBorder(graphics, darkPen, bounds, borders & (BorderFlags.Right | BorderFlags.Bottom));
			}
			else
			{
				using (Pen pen = new Pen(BorderColor))
					PaintHelper.DrawBorder(graphics, pen, bounds, borders);
			}
		}
	}
}
