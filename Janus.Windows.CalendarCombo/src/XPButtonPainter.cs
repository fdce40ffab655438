/*
 * Static helpers that paint buttons through the uxtheme API and return false when no theme data
 * can be opened, so a caller can fall back to its own drawing. Most helpers open theme data for a
 * class name, map their boolean arguments to a state number, and draw into a device context taken
 * from the Graphics. They then release that context under an unmanaged-code assert and close the
 * theme handle. DrawShape falls back by itself, filling a gradient and drawing centred text when
 * the themed path fails.
 */
namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.Drawing;
	using System.Security;
	using System.Drawing.Drawing2D;
	using System.Drawing.Imaging;
	using System.Windows.Forms;
	using System.Security.Permissions;

	internal class XPButtonPainter
	{
		/// <summary>
		/// Draw edge for button using XP theme calls
		/// </summary>
		/// <param name="graphics"></param>
		/// <param name="r"></param>
		/// <param name="pressed"></param>
		/// <returns>false if no theme data is available</returns>
		public static bool DrawXPButtonEdge(Graphics graphics, Rectangle r, bool pressed)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");

			if (hTheme == IntPtr.Zero)
				return false;

			int oleColor = 0;

			ColorTranslator.FromOle(oleColor);
			Color color = Color.Empty;
			if (pressed)
			{
				NativeMethods.GetThemeColor(hTheme, 1, 1, 3801, ref oleColor);
				color = ColorTranslator.FromOle(oleColor);
			}
			else
			{
				NativeMethods.GetThemeColor(hTheme, 1, 4, 3801, ref oleColor);
				color = ColorTranslator.FromOle(oleColor);
			}


			// Draws two nested one-pixel borders. The outer one uses a theme color whose state
			// depends on pressed. The inner one uses the window color, inside the rectangle the
			// first DrawFlatBorder call returns.
			Pen pen = new Pen(color);
			r = PaintHelper.DrawFlatBorder(graphics, pen, r);
			pen.Dispose();
			pen = null;

			pen = new Pen(SystemColors.Window);
			PaintHelper.DrawFlatBorder(graphics, pen, r);
			pen.Dispose();
			pen = null;
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}

		#region Draw calls

		#region ButtonXP
		public static bool DrawXPButtonEdge(Graphics graphics, Rectangle Rect, bool focused, bool pressed, bool enabled)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");

			if (hTheme == IntPtr.Zero)
				return false;

			// While the HDC is held, the Graphics must not be drawn on directly. It is released
			// before the method returns true.
			IntPtr hdc = graphics.GetHdc();

			NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(Rect);
			int iState = 1;

			// Checks run disabled first, then pressed, then focused, so a disabled button never
			// shows as pressed or focused.
			if (!enabled)
				iState = 4;
			else if (pressed)
				iState = 3;
			else if (focused)
				iState = 2;

			NativeMethods.DrawThemeBackground(hTheme, hdc, 1, iState, rect, rect);

			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				graphics.ReleaseHdc(hdc);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}

		/// <summary>
		/// Same steps, part number and state mapping as the DrawXPButtonEdge overload with the same
		/// parameters.
		/// </summary>
		public static bool DrawXPButtonFace(Graphics graphics, Rectangle Rect, bool focused, bool pressed, bool enabled)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr hdc = graphics.GetHdc();

			NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(Rect);
			int iState = 1;

			if (!enabled)
				iState = 4;
			else if (pressed)
				iState = 3;
			else if (focused)
				iState = 2;

			NativeMethods.DrawThemeBackground(hTheme, hdc, 1, iState, rect, rect);

			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				graphics.ReleaseHdc(hdc);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}

		public static bool DrawXPRadioButton(Graphics graphics, Rectangle Rect, bool focused, bool pressed, bool enabled)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr hdc = graphics.GetHdc();

			NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(Rect);
			int iState = 1;

			if (!enabled)
				iState = 4;
			else if (pressed)
				iState = 3;
			else if (focused)
				iState = 2;

			// Differs from the button helpers only in the part number passed.
			NativeMethods.DrawThemeBackground(hTheme, hdc, 2, iState, rect, rect);

			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				graphics.ReleaseHdc(hdc);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}

		public static bool DrawXPComboButton(Graphics graphics, Rectangle Rect, bool focused, bool pressed, bool selected, bool enabled)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "TOOLBAR");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr hdc = graphics.GetHdc();

			NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(Rect);
			int iState;

			// Selected states sit four above the plain ones. For example, selected and pressed
			// gives 7, where pressed alone gives 3.
			if (selected)
			{
				if (!enabled)
					iState = 8;
				else if (pressed)
					iState = 7;
				else if (focused)
					iState = 6;
				else
					iState = 5;
			}
			else if (!enabled)
				iState = 4;
			else if (pressed)
				iState = 3;
			else if (focused)
				iState = 2;
			else
				iState = 1;

			NativeMethods.DrawThemeBackground(hTheme, hdc, 3, iState, rect, rect);

			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				graphics.ReleaseHdc(hdc);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}

		public static bool DrawXPButtonText(Graphics graphics, Rectangle Rect, Font font, string text, bool pressed, bool disabled)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr hdc = graphics.GetHdc();

			NativeMethods.RECT rect = NativeMethods.RECT.FromXYWH(Rect);
			int iState = 1;

			// Unlike the other helpers, there is no focused state, and disabled takes precedence
			// over pressed.
			if (disabled)
				iState = 4;
			else if (pressed)
				iState = 3;

			NativeMethods.DrawThemeBackground(hTheme, hdc, 1, iState, rect, rect);

			if (text != null && text.Length > 0)
			{

				// ToHfont creates a GDI font handle that this method owns. The previous font is
				// selected back into the DC first, and then the created handle is deleted.
				IntPtr hFont = font.ToHfont();

				IntPtr oldFont = NativeMethods.SelectObject(hdc, hFont);
				int textFlags = 0x25;

				NativeMethods.DrawThemeText(hTheme, hdc, 1, iState, text, text.Length, textFlags, 0, rect);
				NativeMethods.SelectObject(hdc, oldFont);
				NativeMethods.DeleteObject(hFont);
			}

			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				graphics.ReleaseHdc(hdc);
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);
			return true;
		}
		#endregion
		#endregion
	
		/// <summary>
		/// Draws a Calendar footer button (Today, None) as a themed button with its text, or, with
		/// no theme data, as a face filled from color to gradientColor.
		/// </summary>
		public static void DrawShape(Graphics graphics, Rectangle Rect, Font font, string text, Color color, Color gradientColor)
		{
			// When theme data opens, the themed helper has already drawn the face and the text, so
			// nothing more is done.
			if (DrawXPButtonText(graphics, Rect, font, text, false, false))
				return;
			// The fill is skipped for empty rectangles, which LinearGradientBrush rejects, but the
			// text below is still drawn.
			if (Rect.Width > 0 && Rect.Height > 0)
			{
				using (Brush brush = new System.Drawing.Drawing2D.LinearGradientBrush(Rect, color, gradientColor, 90f))
					graphics.FillRectangle(brush, Rect);
			}
			StringFormat format = new StringFormat();
			format.Alignment = StringAlignment.Center;
			format.LineAlignment = StringAlignment.Center;
			graphics.DrawString(text, font, SystemBrushes.ControlText, Rect, format);
			format.Dispose();
		}
	}
}
