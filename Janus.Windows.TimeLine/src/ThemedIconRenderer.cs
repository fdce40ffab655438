/*
 * Draws small themed buttons with a monochrome glyph on top. One MENU theme handle is opened by
 * the constructor and shared by every draw until ReleaseResources closes it. DrawIconImage paints
 * the theme part for the current state, then recolors the glyph's black pixels to a color chosen
 * from the theme so it stays visible on that background.
 */
using System;
using System.Drawing;
using System.Security.Permissions;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace Janus.Windows.TimeLine
{
    internal class ThemedIconRenderer 
	{
		IntPtr hTheme;

		public ThemedIconRenderer()
		{
			hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "MENU");
		}
		public void ReleaseResources()
		{
			if (hTheme != IntPtr.Zero)
				NativeMethods.CloseThemeData(ref hTheme); 
		}
		
		/// <summary>
		/// isSpecial wins over pressed, and pressed wins over hover.
		/// </summary>
		private int GetThemeState(bool isOver, bool isPressed, bool isSpecial)
		{
			if (isSpecial)
				return 4;

			if (isPressed) 
				return 3;
			
			if (isOver)
				return 2;

			return 1;
		}
		/// <summary>
		/// The special state uses theme system color 0. Otherwise one theme color is read, three
		/// exact values map to fixed glyph colors, and any other value falls back on brightness.
		/// Above 0.7 gives black, so (200,200,200), with brightness about 0.78, gets a black glyph.
		/// </summary>
		Color getSystemLevelImageColor(bool isOver, bool isPressed, bool isSpecial)
		{

			int imageColor;

			if (isSpecial)
			{
				imageColor = 0	;
				imageColor = NativeMethods.GetThemeSysColor(hTheme, 0);
				return ColorTranslator.FromOle(imageColor);
			}

			int systemImageColor = 0;
			NativeMethods.GetThemeColor(hTheme, 2, 1, 3821, ref systemImageColor);
			
			Color imageColorOriginal = ColorTranslator.FromOle(systemImageColor);
			
			if (imageColorOriginal.Equals(Color.FromArgb(240, 241, 245)))
				return Color.Black;
			
			if (imageColorOriginal.Equals(Color.FromArgb(160, 176, 134)))
				return Color.White;

			if (imageColorOriginal.Equals(Color.FromArgb(198, 213, 253)))
				return Color.FromArgb(77, 97, 133);

			return imageColorOriginal.GetBrightness() > 0.7f ? Color.Black : Color.White;
		}
		public void DrawThemedGripper(Graphics g, Rectangle r, int x, int y)
		{

			IntPtr dc = g.GetHdc();
			NativeMethods.COMRECT lRECT = NativeMethods.COMRECT.FromRectangle(r);
			NativeMethods.DrawThemeBackground(hTheme, dc, x, y, lRECT, lRECT);
			
			SecurityPermission sp = new SecurityPermission(
				SecurityPermissionFlag.UnmanagedCode);
			sp.Assert();
			try
			{
				g.ReleaseHdc(dc);
			}
			finally
			{
				SecurityPermission.RevertAssert();
			}
		}
		/// <summary>
		/// A null image draws nothing. Otherwise the image is centered with no offset, so a 16x16
		/// image in a 24x20 rectangle at (0,0) goes to (4,2).
		/// </summary>
		void drawIcon(Graphics g, Image i, Rectangle r, Color imageColor)
		{
			if (i == null)
				return;

			ImageAttributes imgAttributes = new ImageAttributes();
			ColorMap colorMap = new ColorMap();
			colorMap.OldColor = Color.Black;
			colorMap.NewColor = imageColor ;

			ColorMap[] colorMaps;
			colorMaps = new ColorMap[] { colorMap};
			imgAttributes.SetRemapTable(colorMaps);

			Rectangle dest = new Rectangle(r.Left + (r.Width - i.Width) / 2, r.Top + (r.Height - i.Height) / 2, i.Width, i.Height);
				g.DrawImage(i, dest, 0, 0, i.Width, i.Height, GraphicsUnit.Pixel, imgAttributes);
		}
		
		/// <summary>
		/// The background is drawn first so the glyph is painted over it.
		/// </summary>
		public void DrawIconImage(Graphics g, Rectangle r, bool isOver, bool isPressed, bool isSpecial, Image i)
		{
			this.DrawThemedGripper(g, r, 2, GetThemeState(isOver, isPressed, isSpecial));
			this.drawIcon(g, i, r, getSystemLevelImageColor(isOver, isPressed, isSpecial));	
		}
	}
}
