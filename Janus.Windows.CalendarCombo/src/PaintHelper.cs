/*
 * Static painting and input helpers for the combo's controls: mouse capture and focus under an
 * asserted permission, color blending, flat and 3D borders, pixel-drawn arrows, a comparison that
 * tolerates nulls, and a message filter per control that closes a dropped calendar on a click
 * elsewhere. The border helpers draw one-pixel lines on the outer edge and shrink the rectangle by
 * one pixel per ring, so callers fill and draw content in the returned rectangle.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections;
using System.Globalization;
using System.Resources;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.CalendarCombo
{
	internal class PaintHelper
	{
		internal static void SetCapture(Control control, bool capture)
		{
			// Asserts UIPermission for all windows around the Capture change and reverts the
			// assertion in finally, even when the assignment throws.
			UIPermission p = new UIPermission(UIPermissionWindow.AllWindows);
			p.Assert();
			try
			{
				control.Capture = capture;
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		internal static void SetFocus(Control control)
		{
			UIPermission p = new UIPermission(UIPermissionWindow.AllWindows);
			p.Assert();
			try
			{
				control.Focus();
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// percent is the weight of color1: with percent 0.667, reds of 200 and 100 give 200*0.667
		/// + 100*0.333 = 166.7, rounded to 167. An empty color returns the other color unchanged,
		/// and the blended result is opaque, with alpha dropped.
		/// </summary>
		public static Color BlendColors(Color color1, Color color2, float percent)
		{
			if (color1 == Color.Empty) return color2;
			if (color2 == Color.Empty) return color1;
			float r1 = (float)(color1.R) * percent + (float)(color2.R) * (1.0f - percent);
			int i1 = (int)Math.Round(r1, 0);
			float g1 = (float)(color1.G) * percent + (float)(color2.G) * (1.0f - percent);
			int i2 = (int)Math.Round(g1, 0);
			float b1 = (float)(color1.B) * percent + (float)(color2.B) * (1.0f - percent);

			int i3 = (int)Math.Round(b1, 0);

			// if this is done during the blending, there will be accuracy lost.
			if (i1 > 255) i1 = 255;
			if (i2 > 255) i2 = 255;
			if (i3 > 255) i3 = 255;
			return Color.FromArgb(i1, i2, i3);
		}

		/// <summary>
		/// Draws a one-pixel frame on the outer edge, where Right-1 and Bottom-1 are the last
		/// pixels, and returns the rectangle shrunk by one on each side: (0,0,20,10) becomes
		/// (1,1,18,8).
		/// </summary>
		public static Rectangle DrawFlatBorder(Graphics graphics, Pen pen, Rectangle rectangle)
		{
			graphics.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Left, rectangle.Top);
			graphics.DrawLine(pen, rectangle.Left, rectangle.Top, rectangle.Right - 1, rectangle.Top);
			graphics.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Right - 1, rectangle.Bottom - 1);
			graphics.DrawLine(pen, rectangle.Right - 1, rectangle.Top, rectangle.Right - 1, rectangle.Bottom - 1);
			rectangle.Inflate(-1, -1);
			return rectangle;
		}

        /// <summary>
        /// None returns the rectangle unchanged and Flat draws a single ring. The Light3D styles
        /// draw one ring, light top-left and dark bottom-right or the reverse. Raised and Sunken
        /// add a second inner ring, so (0,0,20,10) ends as (1,1,18,8) for the Light3D styles and
        /// (2,2,16,6) for Raised and Sunken.
        /// </summary>
        public static Rectangle DrawBorder(Graphics graphics, ControlStyle style, Rectangle clientRectangle, BorderStyle borderStyle)
		{
			if (borderStyle == BorderStyle.None)
			{
				return clientRectangle;
			}
			// Draw frame controls using Office-styled edge
			Color controlColor = style.ControlColor;
			Color lightLight; 
			Color dark;
			Color darkDark;
			Color light;
			// The stock control or window color uses the system 3D colors; any other base color
			// gets shades derived with ControlPaint.
			if (controlColor.Equals(SystemColors.Control) || controlColor.Equals(SystemColors.Window))
			{
				dark = SystemColors.ControlDark;
				darkDark = SystemColors.ControlDarkDark;
				light = SystemColors.ControlLight;
				lightLight = SystemColors.ControlLightLight;
			}
			else
			{
                dark = ControlPaint.Dark(controlColor, 0F);
				darkDark = ControlPaint.Dark(controlColor);
				light = ControlPaint.Light(controlColor);
				lightLight = ControlPaint.LightLight(controlColor);
			}
			Pen pen = null;
			if (borderStyle == BorderStyle.Flat)
			{
				// Without an owner, a temporary pen in the dark shade is created and disposed
				// here; the owner's FlatBorderPen is not disposed.
				if (style.owner == null)
				{
					pen = new Pen(dark);
					clientRectangle = PaintHelper.DrawFlatBorder(graphics, pen, clientRectangle);
					pen.Dispose();
					pen = null;
				}
				else
					clientRectangle = PaintHelper.DrawFlatBorder(graphics, style.owner.FlatBorderPen, clientRectangle);
				return clientRectangle;
			}
			// Top overhang.

			switch (borderStyle) 
			{
				case BorderStyle.RaisedLight3D:
				case BorderStyle.Raised:
					pen = new Pen(lightLight);
					break;
				case BorderStyle.SunkenLight3D:
				case BorderStyle.Sunken:
					pen = new Pen(dark);
					break;
			}

			graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Bottom - 1, clientRectangle.Left, clientRectangle.Top);
			graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Top, clientRectangle.Right - 1, clientRectangle.Top);
			pen.Dispose();
			pen = null;

			// Bottom & right overhang.
			switch (borderStyle) 
			{
				case BorderStyle.Raised:
					pen = new Pen(darkDark);
					break;
				case BorderStyle.RaisedLight3D:
					pen = new Pen(dark);
					break;
				case BorderStyle.SunkenLight3D:
				case BorderStyle.Sunken:
					pen = new Pen(lightLight);
					break;
			}
			
			graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Bottom - 1, clientRectangle.Right - 1, clientRectangle.Bottom - 1);
			graphics.DrawLine(pen, clientRectangle.Right - 1, clientRectangle.Top, clientRectangle.Right - 1, clientRectangle.Bottom - 1);
			pen.Dispose();
			pen = null;
			
			// Twiddle the light & dark colors for 3d effects.
			if (borderStyle == BorderStyle.Raised || borderStyle == BorderStyle.Sunken) 
			{
				clientRectangle.Inflate(-1, -1);
				if (borderStyle == BorderStyle.Raised) 
					pen = new Pen(light);
				else 
					pen = new Pen(darkDark);

				// Top overhang
				graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Bottom-1, clientRectangle.Left, clientRectangle.Top);  
				graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Top, clientRectangle.Right-1, clientRectangle.Top);
				pen.Dispose();
				pen = null;

				// Bottom & right overhang
				if (borderStyle == BorderStyle.Raised)
					pen = new Pen(dark);
				else 
					pen = new Pen(light);
				graphics.DrawLine(pen, clientRectangle.Left, clientRectangle.Bottom-1, clientRectangle.Right-1, clientRectangle.Bottom-1);
				graphics.DrawLine(pen, clientRectangle.Right-1, clientRectangle.Top, clientRectangle.Right-1, clientRectangle.Bottom-1);
				pen.Dispose();
				pen = null;
			}

			if (borderStyle != BorderStyle.None)
			{
				clientRectangle.Inflate(-1, -1);
			}
			return clientRectangle;
		}


		/// <summary>
		/// Draws a solid triangle as rows of lines, each two pixels shorter and one pixel further
		/// in. The width is half arrowSize made odd, so 11 or 12 gives 5, and the i/2+1 rows (3
		/// here) are centered vertically. A positive direction starts at the top and steps down,
		/// giving rows of 5, 3 and 1 pixels that point down; a negative one starts at the bottom
		/// and steps up. The 1-pixel tip is drawn as a stub spanning its row and the previous one.
		/// </summary>
		public static void DrawArrow(Graphics graphics, int arrowSize, Rectangle buttonBounds, int direction, Pen pen)
		{
			int i = arrowSize/2;
			if (i % 2 == 0)
				i--;
			int j = (i/2) + 1;
			int k;
			if (direction > 0)
				k = (buttonBounds.Top + ((buttonBounds.Height - j)/2));
			else
				k = ((buttonBounds.Top + ((buttonBounds.Height - j)/2)) + j) - 1;
			int x = buttonBounds.Left + ((buttonBounds.Width - i)/2);
			while (i >= 0)
			{
				if (i == 1)                     // draw last triangle (1pxl width)
					graphics.DrawLine(pen, x, k - direction, x, k);
				else                            // draw next two lines
					graphics.DrawLine(pen, x, k, x + i - 1, k);

				x++;
				i -= 2;
				k += direction;
			}

		}

		/// <summary>
		/// With a comparer, the comparison is delegated to it entirely. Otherwise DBNull counts as
		/// null, two strings use the culture's CompareInfo, and null sorts before any value, with
		/// two nulls equal. Other pairs use d1's IComparable.CompareTo, giving 0 when d1 is not
		/// comparable. Any exception, such as CompareTo rejecting an argument of another type,
		/// yields 1.
		/// </summary>
		public static int Compare(object d1, object d2, IComparer comparer, CultureInfo cultureInfo)
		{
			int result = 0;
			try
			{
				if (comparer == null)
				{
					if (d1 == System.DBNull.Value)
						d1 = null;
					if (d2 == System.DBNull.Value)
						d2 = null;

					if (d1 is String && d2 is String)
						result = cultureInfo.CompareInfo.Compare((String)d1, (String)d2);

					else if (d1 != null)
					{
						if (d2 != null)
						{
							if (d1 is IComparable)
								result = ((IComparable)d1).CompareTo(d2);
						}
						else
							result = 1;
					}
					else if (d1 == null)
					{
						if (d2 != null)
							result = -1;
					}
					else if (d2 != null)
						result = 1;
				}
				else
					result = comparer.Compare(d1, d2);
			}
			catch
			{
				result = 1;
			}

			return result;
		}
	
		/// <summary>
		/// Gives a dropped calendar the mouse when asked, so that a click outside it closes it;
		/// the keyboard focus stays with the combo, which hands the keys on.
		/// </summary>
		internal static void ActivateDropDown(Control control, bool focus)
		{
			// Passing false leaves capture unchanged.
			if (focus)
				SetCapture(control, true);
		}

		/// <summary>
		/// Holds one filter per control, keyed by the control, so repeated SetMessageFilter calls
		/// with the same flag change nothing.
		/// </summary>
		private static readonly Hashtable messageFilters = new Hashtable();

		/// <summary>
		/// While set, a mouse button pressed outside the dropped calendar closes it as cancelled.
		/// </summary>
		internal static void SetMessageFilter(Control control, bool set)
		{
			PopupMessageFilter filter = (PopupMessageFilter)messageFilters[control];
			if (set && filter == null)
			{
				filter = new PopupMessageFilter(control);
				messageFilters[control] = filter;
				Application.AddMessageFilter(filter);
			}
			else if (!set && filter != null)
			{
				messageFilters.Remove(control);
				Application.RemoveMessageFilter(filter);
			}
		}

		private class PopupMessageFilter : IMessageFilter
		{
			private readonly Control control;

			internal PopupMessageFilter(Control control)
			{
				this.control = control;
			}

			public bool PreFilterMessage(ref Message m)
			{
				// WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN and their non-client forms.
				if (m.Msg == 0x201 || m.Msg == 0x204 || m.Msg == 0x207 || m.Msg == 0xA1 || m.Msg == 0xA4 || m.Msg == 0xA7)
				{
					// Control.FromHandle gives null for a window that is no Windows Forms control,
					// so such clicks also count as outside. The filter unregisters itself before
					// cancelling the drop, so the close runs only once.
					Control target = Control.FromHandle(m.HWnd);
					if (target == null || (target != control && !control.Contains(target)))
					{
						SetMessageFilter(control, false);
						Calendar calendar = control as Calendar;
						if (calendar != null)
							calendar.UnDrop(true);
					}
				}
				// Returning false lets the click go on to its target, so the outside click still
				// takes effect there.
				return false;
			}
		}
	}
}
