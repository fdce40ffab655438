/*
 * Static helpers that check whether themed drawing is available and draw visual-style parts into a
 * GDI+ Graphics. Most draw helpers turn their state flags into a part and state number and pass
 * them to DrawThemedButton(Graphics, Rectangle, int, int). That method opens MENU theme data,
 * draws through the Graphics object's device context, and closes the handle again.
 * DrawThemedHeader and DrawThemedTextBox do the same with the HEADER and EDIT classes, and the
 * four-argument DrawThemedToolbar repeats the MENU steps inline. No theme handle is kept between
 * calls, and the detection methods assert unmanaged-code permission and revert it in a finally
 * block.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Security.Permissions;

namespace Janus.Windows.TimeLine
{
    internal class ThemeRenderer
	{
		/// <summary>
		/// Is current theme Office 2003?
		/// </summary>
		public static bool IsOffice2003()
		{
			SecurityPermission x = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			x.Assert();
			try
			{				
				if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
					return false;
				else
				{
					if (IsVistaXP())
					{
						IntPtr c = NativeMethods.OpenThemeData(IntPtr.Zero, "MENU");
						int SystemThemeColor = NativeMethods.GetThemeSysColor(c, 13);
						Color themeColor = ColorTranslator.FromOle(SystemThemeColor);
						NativeMethods.CloseThemeData(ref c);
						c = IntPtr.Zero;

						if (themeColor.R == 49 && themeColor.G == 106 && themeColor.B == 197)
							return true;

						if (themeColor.R == 147 && themeColor.G == 160 && themeColor.B == 112)
							return true;

						if (themeColor.R == 178 && themeColor.G == 180 && themeColor.B == 191)
							return true;

					}
					return false;   
				}
			}
			catch(Exception)
			{
				return false;
			}
			finally 
			{
				SecurityPermission.RevertAssert();
			}
		}
		/// <summary>
		/// With hasOffice11 set, the answer is the stricter IsOffice2003 color test; otherwise any
		/// active theme counts.
		/// </summary>
		public static bool IsThemed(bool hasOffice11)
		{
			SecurityPermission x = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			x.Assert();
			try
			{	
				
				if (hasOffice11)
					return IsOffice2003();
				
				if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
					return false;
				else
				{
					if (IsVistaXP())
						return true;

					return false;   

				}
			}
			catch(Exception)
			{
				return false;
			}
			finally 
			{
				SecurityPermission.RevertAssert();
			}

		}
		/// <summary>
		/// The try block only returns true, so every call returns true, with the permission
		/// asserted and reverted around that return.
		/// </summary>
		public static bool HasOffice11()
		{
			SecurityPermission x = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			x.Assert();
			try
			{					
				return true;
			}
			catch(Exception)
			{
				return false;
			}
			finally 
			{
				SecurityPermission.RevertAssert();
			}
		}
		/// <summary>
		/// Themed drawing needs both the lowest bit of the theme application properties and
		/// IsAppThemed; if either is off, the result is false.
		/// </summary>
		static bool IsVistaXP()
		{
			int themeFlags = NativeMethods.GetThemeAppProperties();
			bool flagSet = (themeFlags & 0x1) != 0;
			return flagSet && NativeMethods.IsAppThemed();
		}
		/// <summary>
		/// Returns false without drawing when HEADER theme data cannot be opened. The device
		/// context from GetHdc must be released before the Graphics object is used again, so the
		/// release follows the single native draw. Part 2 is drawn with state 2 when pressed and 1
		/// otherwise.
		/// </summary>
		public static bool DrawThemedHeader(Graphics g, Rectangle r, bool isPressed)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "HEADER");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr dc = g.GetHdc();

			NativeMethods.COMRECT lRECT = NativeMethods.COMRECT.FromRectangle(r);
			
			int state = isPressed ? 2 : 1;

			NativeMethods.DrawThemeBackground(hTheme, dc, 2, state, lRECT, lRECT);
			
			SecurityPermission lSP = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			lSP.Assert();
			try
			{
				g.ReleaseHdc(dc);
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);

			return true;	
		}
		public static bool DrawThemedToolbar(Graphics g, Rectangle r, bool isPressed, bool isOver)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "MENU");

			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr dc = g.GetHdc();

			NativeMethods.COMRECT lRECT = NativeMethods.COMRECT.FromRectangle(r);
			
			int state = isPressed ? 2 : 1;

			NativeMethods.DrawThemeBackground(hTheme, dc, 2, state, lRECT, lRECT);
			
			SecurityPermission lSP = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			lSP.Assert();
			try
			{
				g.ReleaseHdc(dc);
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);

			return true;	
		}
		/// <summary>
		/// State priority is disabled, then pressed, then hover, drawn on part 1. For example,
		/// isOver and isPressed both true give state 3.
		/// </summary>
		public static bool DrawThemedToolbar(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 1;
			
			if (disabled)
				state = 4;
			else if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;
			
			return DrawThemedButton(g, r, 1, state);
		}
		/// <summary>
		/// Same priority but in the state range 5 to 8; for example, a pressed and hovered enabled
		/// box gets 7.
		/// </summary>
		public static bool DrawThemedCheckBox(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 5;
			if (disabled)
				state = 8;
			else if (isPressed)
				state = 7;
			else if (isOver)
				state = 6;

			return DrawThemedButton(g, r,1, state);
		}
		/// <summary>
		/// Draws part 3 and then part 9 in the same rectangle with one state. The second layer is
		/// skipped when the first call returns false, which happens only when MENU theme data
		/// cannot be opened.
		/// </summary>
		public static bool DrawThemedTab(Graphics g, Rectangle r, bool isOver, bool isPressed)
		{
			int state;

			if (isPressed)
				state = 3;
			else
				if (isOver)
				state = 2;
			else
				state = 1;
			
			
			bool b1 = DrawThemedButton(g, r, 3, state);

			if (!b1) 
				return false;

			return DrawThemedButton(g, r, 9, state);
		}
		public static bool DrawThemedStatusBarPanel(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 1;

			if (disabled)
				state = 4;
			else if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;
							
			return DrawThemedButton(g, r, 6, state);
		}
		public static bool DrawThemedButton(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 1;

			if (disabled)
				state = 4;
			else if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;
							
			return DrawThemedButton(g, r, 4, state);
		}

		public static bool DrawThemedButtonStates9(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 9;
			
			if (disabled)
				state = 12;
			else if (isPressed)
				state = 11;
			else if (isOver)
				state = 10;

			return DrawThemedButton(g, r, 1, state);
		}
		
		/// <summary>
		/// Two-layer draw like DrawThemedTab, using parts 2 and 8.
		/// </summary>
		public static bool DrawThemedButton(Graphics g, Rectangle r, bool isOver, bool isPressed)
		{
			int state;

			if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;
			else
				state = 1;

			bool b1 = DrawThemedButton(g, r, 2, state);

			if (!b1)
				return false;

			return DrawThemedButton(g, r, 8, state);
		}
		
		/// <summary>
		/// Same priority as the other helpers, with states 13 to 16 on part 1.
		/// </summary>
		public static bool DrawThemedButtonStates13(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			
			int state = 13;

			if (disabled)
				state = 16;
			else if (isPressed)
				state = 15;
			else if (isOver)
				state = 14;
				
			return DrawThemedButton(g, r, 1, state);
		}
		public static bool DrawThemedReportHeader(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 1;

			if (disabled)
				state = 4;
			else if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;
				
			return DrawThemedButton(g, r, 7, state);
		}

		public static bool DrawThemedPart5(Graphics g, Rectangle r, bool isOver, bool isPressed, bool disabled)
		{
			int state = 1;

			if (disabled)
				state = 4;
			else if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;

			return DrawThemedButton(g, r, 5, state);
		}
		
		/// <summary>
		/// Draws part 1 of the EDIT class, then the text into the same rectangle, with pressed
		/// taking priority over hover for the state. The HFONT from ToHfont is a GDI object this
		/// method owns. It is selected into the DC for DrawThemeText, then the previous font is
		/// restored before the HFONT is deleted, so no font still selected in the DC gets deleted.
		/// </summary>
		public static bool DrawThemedTextBox(Graphics g, Rectangle r, Font f, string text, bool isOver, bool isPressed)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "EDIT");
			
			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr dc = g.GetHdc();
			NativeMethods.COMRECT lRECT =  NativeMethods.COMRECT.FromRectangle(r);

			int state = 1;

			if (isPressed)
				state = 3;
			else if (isOver)
				state = 2;


			NativeMethods.DrawThemeBackground(hTheme, dc, 1, state, lRECT, lRECT);

			if (text != null && text.Length > 0)
			{
				IntPtr hfont = f.ToHfont();
				IntPtr hOldFont = NativeMethods.SelectObject(dc, hfont);

				// Text-format flags passed unchanged to DrawThemeText together with the character
				// count text.Length.
				int drawTextFlags = 0x00000001|0x00000004|0x00000020;
				NativeMethods.DrawThemeText(hTheme, dc, 1, state, text, text.Length, drawTextFlags, 0, lRECT );
				NativeMethods.SelectObject(dc, hOldFont);
				NativeMethods.DeleteObject(hfont);
			}
			
			SecurityPermission permission = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			permission.Assert();
			try
			{
				g.ReleaseHdc(dc);
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);

			return true;
		}
		
		/// <summary>
		/// Common end point for the flag-based helpers. It returns false only when no MENU theme
		/// data is available; otherwise it draws the part and state into r and returns true.
		/// </summary>
		public static bool DrawThemedButton(Graphics g, Rectangle r, int part, int state)
		{
			
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "MENU");
			
			if (hTheme == IntPtr.Zero)
				return false;

			IntPtr dc = g.GetHdc();
			NativeMethods.COMRECT lRECT = NativeMethods.COMRECT.FromRectangle(r);
			
			NativeMethods.DrawThemeBackground(hTheme, dc, part, state, lRECT, lRECT);
			
			SecurityPermission permission = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			permission.Assert();
			try
			{
				g.ReleaseHdc(dc);
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
			NativeMethods.CloseThemeData(ref hTheme);


			return true;
		}
	}
}
