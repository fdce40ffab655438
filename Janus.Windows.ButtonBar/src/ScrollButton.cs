/*
 * A child control of the bar that paints a background, a one-pixel border on the sides that
 * borders names and, while the arrow is on, a filled triangle; a left press followed by a release
 * inside it raises ScrollClick. The press sets a pressed flag that the release clears. The event
 * fires only when the release lands inside the client area and the arrow still shows, so dragging
 * off the button before letting go cancels the scroll. Changing the format style, the border
 * colour or the arrow flag repaints the button, and the Set/Get methods wrap those same members.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// One of the bar's two scroll buttons: a child control that shows an arrow (up or left for
	/// direction -1, down or right for 1, after the bar's orientation) while ButtonVisible is set,
	/// and raises ScrollClick when it is clicked while enabled.
	/// </summary>
	internal class ScrollButton : Control
	{
		private readonly ButtonBar owner;
		private readonly int direction;
		private ButtonBarOrientation orientation;
		private ImageList imageList;
		private ButtonBarFormatStyle formatStyle;
		private bool buttonVisible;
		/// <summary>
		/// Set by a left press over a shown arrow and cleared by the next release; while it is set,
		/// the arrow is drawn one pixel down and to the right.
		/// </summary>
		private bool pressed;
		private Color borderColor = SystemColors.ControlDark;
		/// <summary>
		/// The sides OnPaint draws. Being a field, a change takes effect on the next paint and does
		/// not repaint by itself.
		/// </summary>
		internal BorderFlags borders = BorderFlags.All;

		public event EventHandler ScrollClick;

		internal ScrollButton(ButtonBar owner, int direction, ButtonBarOrientation orientation, GroupAppearance appearance, BorderStyle borderStyle, Color backColor, ImageList imageList)
		{
			this.owner = owner;
			this.direction = direction;
			this.orientation = orientation;
			this.imageList = imageList;
			this.BackColor = backColor;
			// A click does not take the keyboard focus away from where it is.
			SetStyle(ControlStyles.Selectable, false);
			// All painting happens in OnPaint through an off-screen buffer, so the button does not
			// flicker. ResizeRedraw repaints all of it on resize, because the arrow's centre and
			// size follow the client size.
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer | ControlStyles.ResizeRedraw, true);
		}

		/// <summary>
		/// Where the bar shows its scroll buttons.
		/// </summary>
		internal ScrollLocation ScrollLocation { get; set; }

		internal ButtonBarFormatStyle FormatStyle
		{
			get { return formatStyle; }
			set { formatStyle = value; Invalidate(); }
		}

		/// <summary>
		/// Whether the arrow shows and a click scrolls.
		/// </summary>
		internal bool ButtonVisible
		{
			get { return buttonVisible; }
			set
			{
				// Only a real change repaints, so setting the same value again costs nothing.
				if (buttonVisible != value)
				{
					buttonVisible = value;
					Invalidate();
				}
			}
		}

		internal void SetFormatStyle(ButtonBarFormatStyle style)
		{
			FormatStyle = style;
		}

		internal ButtonBarFormatStyle GetFormatStyle()
		{
			return formatStyle;
		}

		internal void SetButtonVisible(bool visible)
		{
			ButtonVisible = visible;
		}

		internal bool IsButtonVisible()
		{
			return buttonVisible;
		}

		internal void SetMode(bool enabled)
		{
			this.Enabled = enabled;
		}

		internal void SetBorderColor(Color color)
		{
			borderColor = color;
			Invalidate();
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			// Other buttons, or a press while the arrow is hidden, leave pressed false, so the
			// matching release does nothing.
			if (e.Button == MouseButtons.Left && buttonVisible)
			{
				pressed = true;
				Invalidate();
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (!pressed)
				return;
			// The flag is cleared before the event so the arrow springs back wherever the mouse is
			// released.
			pressed = false;
			Invalidate();
			if (ClientRectangle.Contains(e.X, e.Y) && buttonVisible && ScrollClick != null)
				ScrollClick(this, EventArgs.Empty);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Rectangle r = ClientRectangle;
			if (r.Width <= 0 || r.Height <= 0)
				return;
			// Without a style, or when the style gives no brush, the control's BackColor fills the
			// area.
			Brush back = formatStyle != null ? formatStyle.GetBackBrush(r) : null;
			if (back != null)
				e.Graphics.FillRectangle(back, r);
			else
				using (Brush b = new SolidBrush(BackColor))
					e.Graphics.FillRectangle(b, r);
			using (Pen pen = new Pen(borderColor))
			{
				// Right and Bottom lie one past the last pixel, so the lines are drawn at Right -
				// 1 and Bottom - 1.
				if ((borders & BorderFlags.Left) != 0) e.Graphics.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom - 1);
				if ((borders & BorderFlags.Top) != 0) e.Graphics.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top);
				if ((borders & BorderFlags.Right) != 0) e.Graphics.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
				if ((borders & BorderFlags.Bottom) != 0) e.Graphics.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
			}
			// A hidden arrow still leaves the background and border painted.
			if (!buttonVisible)
				return;
			// A small triangle in the middle, pointing the way the button scrolls.
			int cx = r.Left + r.Width / 2, cy = r.Top + r.Height / 2, s = Math.Max(2, Math.Min(r.Width, r.Height) / 4);
			if (pressed) { cx++; cy++; }
			Point[] arrow;
			// Vertical: the base is horizontal, with the apex at cy - s/2 (up) or cy + s/2 (down);
			// for up in the 16x40 case that gives (4,22), (12,22), (8,18). Horizontal: the base is
			// vertical, with the apex at cx - s/2 (left) or cx + s/2 (right).
			if (orientation == ButtonBarOrientation.Vertical)
				arrow = direction < 0
					? new Point[] { new Point(cx - s, cy + s / 2), new Point(cx + s, cy + s / 2), new Point(cx, cy - s / 2) }
					: new Point[] { new Point(cx - s, cy - s / 2), new Point(cx + s, cy - s / 2), new Point(cx, cy + s / 2) };
			else
				arrow = direction < 0
					? new Point[] { new Point(cx + s / 2, cy - s), new Point(cx + s / 2, cy + s), new Point(cx - s / 2, cy) }
					: new Point[] { new Point(cx - s / 2, cy - s), new Point(cx - s / 2, cy + s), new Point(cx + s / 2, cy) };
			// A disabled button draws its arrow in GrayText.
			using (Brush b = new SolidBrush(Enabled ? SystemColors.ControlText : SystemColors.GrayText))
				e.Graphics.FillPolygon(b, arrow);
		}
	}
}
