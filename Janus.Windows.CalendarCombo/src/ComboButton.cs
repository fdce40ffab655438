/*
 * Holds a drop-down button's rectangle and its pressed and selected state for an owning control,
 * and paints it through a ControlStyle. Setting Pressed or Selected to a new value invalidates the
 * owner, but only once m_Rect has a width, so a button that has not been laid out causes no
 * repaint. The owner then calls one of the Draw overloads from its own painting. One overload
 * draws an optional bordered face plus an arrow; the other draws a caption centred in the face
 * rectangle that the style returns.
 */
namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;

	internal class ComboButton
	{
		private int arrowDirection;
		private Control owner;
		public Rectangle m_Rect = Rectangle.Empty;
		private bool m_IsPressed = false;
		private bool m_IsSelected = false;
		private bool visibleButton = true;
		internal int FixedHeight = 0;

		public ComboButton(Control owner, int arrowDirection)
		{
			if (owner == null)
				throw new ArgumentNullException();

			this.owner = owner;
			this.arrowDirection = arrowDirection;
		}

		private void Refresh()
		{
			if (this.owner != null && this.m_Rect.Width > 0)
				this.owner.Invalidate();
		}

		/// <summary>
		/// Gets or sets whether the button is pressed
		/// </summary>
		public bool Pressed
		{
			get
			{
				return m_IsPressed;
			}
			set
			{
				if (m_IsPressed != value)
				{
					m_IsPressed = value;
					Refresh();
				}
			}
		}

		/// <summary>
		/// Gets or sets whether the button is selected
		/// </summary>
		public bool Selected
		{
			get
			{
				return m_IsSelected;
			}
			set
			{
				if (m_IsSelected != value)
				{
					m_IsSelected = value;
					Refresh();
				}
			}
		}

		#region visibleButton
		/// <summary>
		/// Gets or sets whether the button is visible
		/// </summary>
		public bool Visible
		{
			get
			{
				return visibleButton;
			}
			set
			{
				visibleButton = value;
			}
		}
		#endregion

		/// <summary>
		/// Draw
		/// </summary>
		public void Draw(Graphics g, ControlStyle style, bool buttonEnabled, bool dontRedraw, bool paintRight, bool drawBorder, Pen borders, bool inflateBorder, bool rightAligned)
		{
			// The face is skipped only when the button is right-aligned and disabled. The arrow
			// below is still drawn in that case.
			if (!rightAligned || buttonEnabled)
			{
				// The caller's hover and pressed hints are OR-ed with the button's own state.
				// Either source lights the face and switches the border to the style's hover pen.
				dontRedraw = dontRedraw || m_IsSelected;
				paintRight = paintRight || m_IsPressed;

				if (drawBorder)
				{
					Rectangle r = this.m_Rect;
					if (inflateBorder)
						r.Inflate(1, 1);
					style.DrawButton(g, r, dontRedraw, paintRight, rightAligned);
					if (dontRedraw || paintRight)
						PaintHelper.DrawFlatBorder(g, style.HoverBorderPen, r);
					else
						PaintHelper.DrawFlatBorder(g, borders, r);
				}
				else
				{
					style.DrawButton(g, this.m_Rect, m_IsSelected, m_IsPressed, rightAligned);
				}
			}

			if (arrowDirection != 0)
			{
				Rectangle r = m_Rect;

				// A non-zero FixedHeight changes only the arrow's rectangle, keeping its top. For
				// example, a 21-pixel-tall button with FixedHeight 17 passes a 17-pixel-tall box
				// to DrawArrow.
				if (FixedHeight != 0)
					r.Height = FixedHeight;

				style.DrawArrow(g, r, arrowDirection, m_IsPressed, m_IsSelected, buttonEnabled);
			}
		}

		public void Draw(Graphics g, string sName, Font fName, ControlStyle style, bool rightToLeft)
		{
			Rectangle rect = style.DrawButton(g, m_Rect, m_IsSelected, m_IsPressed, false);
			StringFormat sf = new StringFormat();
			sf.Alignment = StringAlignment.Center;
			sf.LineAlignment = StringAlignment.Center;
			sf.FormatFlags |= StringFormatFlags.NoClip;
			if (rightToLeft)
				sf.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

			g.DrawString(sName, fName, style.ControlTextBrush, rect, sf);
		}

		// The members CalendarCombo calls: the button's area.
		public Rectangle Bounds
		{
			get { return m_Rect; }
			set { m_Rect = value; }
		}

		public bool Contains(int x, int y)
		{
			// A zero-width rectangle means the button has not been laid out, so no point can hit
			// it.
			if (m_Rect.Width == 0)
				return false;

			return m_Rect.Contains(x, y);
		}
	}
}
