/*
 * Paints the header cells of the time line. It takes colors from the current visual-style theme
 * and from a fixed palette, fills a cell with a gradient, and draws its bevel border for the
 * normal, hover or pressed state. It then draws the caption in the space left inside that border.
 * The constructor reads every color once. Brushes and pens built from those colors are cached in
 * fields, handed back as cached objects, or created fresh for the caller. Cached objects live
 * until ReleaseResources disposes them, and DrawTextInTheRectangle is the entry point that chains
 * the background and text steps.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Imaging;

namespace Janus.Windows.TimeLine
{
	internal class HeaderPainter
	{
		/// <summary>
		/// Last brush handed out by the VisualStyle overload of GetHeaderBackGroundBrush; it is
		/// owned here and disposed on the next call to that overload or in ReleaseResources.
		/// </summary>
		private LinearGradientBrush headerBrush;
		/// <summary>
		/// Each pen is created lazily by its matching property and kept until ReleaseResources
		/// disposes it.
		/// </summary>
		private Pen tabColorPen, tabColorPen2, grayPen, headerBorderPen, headerBorderPen2;
		/// <summary>
		/// Set only when the theme color matches the third palette branch; it switches the
		/// Office2003 gradients to a custom Blend.
		/// </summary>
		private bool isSilverTheme;
		private Brush headerTextBrush;
		/// <summary>
		/// Filled once in the constructor from theme data and system colors; the brushes and pens
		/// below are derived from these.
		/// </summary>
		internal Color brightColor, lightColor, middleColor, darkColor, borderColor;
		/// <summary>
		/// Fixed palette picked by the theme-color match in the constructor. These keep their
		/// default empty value when no branch matches, and within this class only the Office2003
		/// paths read them.
		/// </summary>
		internal Color tabColor0, tabColor1, tabColor2, tabColor3, tabColor4, tabColor5, tabColor6;
		internal Color fillColor0, fillColor1;
		internal Color highlightColor;
		/// <summary>
		/// Caption color passed to the constructor; HeaderTextBrush builds its solid brush from it.
		/// </summary>
		internal Color brush;

		private Image leftImage;
		private Image rightImage;
		

		/// <summary>
		/// Opens theme data for the TAB, MENU and TOOLBAR classes in turn, reads colors from each,
		/// and converts each OLE color value with ColorTranslator.FromOle. The theme system color
		/// read from the TAB data then selects one of three hard-coded palettes by exact RGB match;
		/// any other value leaves the tab colors unset.
		/// </summary>
		public HeaderPainter(Image leftImage, Image rightImage, Color color)
		{
			this.rightImage = rightImage;
			this.leftImage = leftImage;

			IntPtr ic = NativeMethods.OpenThemeData(IntPtr.Zero, "TAB");

			int lColor = NativeMethods.GetThemeSysColor(ic, 15);
			this.lightColor = ColorTranslator.FromOle(lColor);

			lColor = NativeMethods.GetThemeSysColor(ic, 18);
			this.brush = color;

			NativeMethods.GetThemeColor(ic, 1, 1, 3822, ref lColor);
			this.darkColor = ColorTranslator.FromOle(lColor);

			NativeMethods.GetThemeColor(ic, 1, 1, 3823, ref lColor);
			this.middleColor = ColorTranslator.FromOle(lColor);

			this.brightColor = SystemColors.ControlLightLight;
			this.borderColor = SystemColors.ControlDark;

			int systemThemeColor = NativeMethods.GetThemeSysColor(ic, 13);
			Color themeColor = ColorTranslator.FromOle(systemThemeColor);

			// The handle is closed before ic is reused for the next theme class; skipping this
			// would leave the earlier handle open.
			NativeMethods.CloseThemeData(ref ic);

			ic = NativeMethods.OpenThemeData(IntPtr.Zero, "MENU");
			NativeMethods.GetThemeColor(ic, 1, 1, 3810, ref lColor);
			this.fillColor0 = ColorTranslator.FromOle(lColor);
			NativeMethods.CloseThemeData(ref ic);

			ic = NativeMethods.OpenThemeData(IntPtr.Zero, "TOOLBAR");
			NativeMethods.GetThemeColor(ic, 1, 1, 3801, ref lColor);
			this.fillColor1 = ColorTranslator.FromOle(lColor);
			NativeMethods.CloseThemeData(ref ic);

			// The comparison is an exact RGB match, so a theme color that differs by one unit
			// falls through all three branches. IsOffice2003 in ThemeRenderer tests the same three
			// triples.
			if (themeColor.R == 49 && themeColor.G == 106 && themeColor.B == 197)
			{
				// Blue Theme
				this.tabColor1 = Color.FromArgb(158, 190, 245);
				this.tabColor2 = Color.FromArgb(234, 242, 253);
				this.tabColor3 = Color.FromArgb(160, 191, 245);
				this.tabColor4 = Color.FromArgb(196, 218, 250);
				this.tabColor5 = Color.FromArgb(139, 171, 231);
				this.tabColor0 = Color.FromArgb(106, 140, 203);
				this.tabColor6 = Color.FromArgb(0, 45, 150);

			}
			else if (themeColor.R == 147 && themeColor.G == 160 && themeColor.B == 112)
			{
				// Green Theme
				this.tabColor1 = Color.FromArgb(217, 217, 167);
				this.tabColor2 = Color.FromArgb(242, 241, 228);
				this.tabColor3 = Color.FromArgb(218, 218, 170);
				// This palette reuses colors 2 and 3, so the Office2003 header gradient (tabColor4
				// to tabColor5) matches the cell gradient.
				this.tabColor4 = tabColor2;
				this.tabColor5 = tabColor3;
				
				this.tabColor0 = Color.FromArgb(157, 173, 129);
				this.tabColor6 = Color.FromArgb(96, 128, 88);
			}
			else if (themeColor.R == 178 && themeColor.G == 180 && themeColor.B == 191)
			{
				// Silver Theme
				this.tabColor1 = Color.FromArgb(215, 215, 229);
				this.tabColor2 = Color.FromArgb(240, 240, 248);
				this.tabColor3 = Color.FromArgb(174, 172, 195);
				this.tabColor4 = Color.FromArgb(234, 234, 240);
				this.tabColor5 = Color.FromArgb(194, 192, 210);
				this.tabColor0 = Color.FromArgb(124, 124, 148);
				this.tabColor6 = Color.FromArgb(124, 124, 148);
				this.isSilverTheme = true;
			}

			// Set whichever palette matched, including none.
			this.highlightColor = Color.FromArgb(251, 230, 148);
		}

		/// <summary>
		/// Returns a cached horizontal gradient and disposes the brush from the previous call
		/// first. Callers must not dispose the result and must stop using any earlier brush once
		/// they call again. With angle 0 the colors run left to right across r.
		/// </summary>
		internal Brush GetHeaderBackGroundBrush(Rectangle r, VisualStyle style)
		{
			if (this.headerBrush != null)
			{
				this.headerBrush.Dispose();
				this.headerBrush = null;
			}

			if (style == VisualStyle.Office2003)
			{
				this.headerBrush = new LinearGradientBrush(r, tabColor4, tabColor5, 0.0f);
				if (isSilverTheme)
				{
					// Positions and Factors map gradient position to blend fraction. At 35% of the
					// width the color is only 17% of the way to the end color, and at 50% only
					// 19%, so most of the change happens in the right half.
					Blend bl = new Blend(4);
					bl.Positions = new float[] { 0f, 0.35f, 0.5f, 1.0f };
					bl.Factors = new float[] { 0f, 0.17f, 0.19f, 1f };
					headerBrush.Blend = bl;
				}
			}
			else
			{
				// Non-Office2003 styles mix the light color with its neighbors through
				// Utilities.BlendColors instead of using the fixed palette.
				this.headerBrush = new LinearGradientBrush(r, Utilities.BlendColors(brightColor, lightColor, .75f), Utilities.BlendColors(lightColor, darkColor, .95f), 0.0f);
			}

			return headerBrush;
		}
		/// <summary>
		/// Disposes every cached brush and pen and nulls the fields, so a later property access
		/// builds a fresh object. The brush last returned by GetHeaderBackGroundBrush(Rectangle,
		/// VisualStyle) can no longer be used after this.
		/// </summary>
		public void ReleaseResources()
		{
			if (this.headerBrush != null)
			{
				this.headerBrush.Dispose();
				this.headerBrush = null;
			}
			if (this.tabColorPen != null)
			{
				this.tabColorPen.Dispose();
				this.tabColorPen = null;
			}
			if (this.tabColorPen2 != null)
			{
				this.tabColorPen2.Dispose();
				this.tabColorPen2 = null;
			}
			if (this.headerBorderPen != null)
			{
				this.headerBorderPen.Dispose();
				this.headerBorderPen = null;
			}
			if (this.headerTextBrush != null)
			{
				this.headerTextBrush.Dispose();
				this.headerTextBrush = null;
			}
			if (this.grayPen != null)
			{
				this.grayPen.Dispose();
				this.grayPen = null;
			}
			if (this.headerBorderPen2 != null)
			{
				this.headerBorderPen2.Dispose();
				this.headerBorderPen2 = null;
			}
		}
		/// <summary>
		/// Unlike the VisualStyle overload, this returns a new brush that the caller owns and must
		/// dispose. A LinearGradientBrush cannot be built on an empty rectangle, so a zero or
		/// negative width or height falls back to a solid light color.
		/// </summary>
		public Brush GetHeaderBackGroundBrush(Rectangle r, float angle)
		{
			if (r.Width > 0 && r.Height > 0)
			{
				return new LinearGradientBrush(r, brightColor, lightColor, angle);
			}
			else
				return new SolidBrush(lightColor);

		}
		
		/// <summary>
		/// Vertical gradient from light to bright, the reverse color order of the angle overload;
		/// it serves as the pressed-state fill. It has the same empty-rectangle fallback, and the
		/// caller owns the brush.
		/// </summary>
		public Brush GetLeftBrush(Rectangle r)
		{
			if (r.Width <= 0 || r.Height <= 0)
				return new SolidBrush(lightColor);

			Brush lBrush = new LinearGradientBrush(r, lightColor, brightColor, 90F);

			return lBrush;
		}
		/// <summary>
		/// Cached and shared by all callers, so callers must not dispose it.
		/// </summary>
		public Pen TabColorPen
		{
			get
			{
				if (this.tabColorPen == null)
					this.tabColorPen = new Pen(fillColor1);

				return this.tabColorPen;
			}
		}
		public Pen TabColorPen2
		{
			get
			{
				if (this.tabColorPen2 == null)
					this.tabColorPen2 = new Pen(Utilities.BlendColors(lightColor, darkColor, 0.75f));

				return this.tabColorPen2;
			}
		}
		/// <summary>
		/// Returns a new pen on each call, which the caller must dispose; its non-Office2003 color
		/// equals that of TabColorPen2.
		/// </summary>
		public Pen GetTabColorPen(VisualStyle style)
		{
			if (style == VisualStyle.Office2003)
				return new Pen(tabColor0);
			else
				return new Pen(Utilities.BlendColors(lightColor, darkColor, 0.75f));
		}
		/// <summary>
		/// Drawn in brightColor; the normal state uses it for the light top and left edges.
		/// </summary>
		public Pen GrayPen
		{
			get
			{
				if (this.grayPen == null)
					this.grayPen = new Pen(brightColor);
				return this.grayPen;
			}
		}
		/// <summary>
		/// HeaderBorderPen and HeaderBorderPen2 draw the two inner shadow lines of the normal
		/// state, mixed from the border and light colors with weights 0.35 and 0.1.
		/// </summary>
		public Pen HeaderBorderPen
		{
			get
			{
				if (this.headerBorderPen == null)
					this.headerBorderPen = new Pen(Utilities.BlendColors(borderColor, lightColor, 0.35f));
				return this.headerBorderPen;
			}
		}
		public Pen HeaderBorderPen2
		{
			get
			{
				if (this.headerBorderPen2 == null)
					this.headerBorderPen2 = new Pen(Utilities.BlendColors(borderColor, lightColor, 0.1f));
				return this.headerBorderPen2;
			}
		}
		public Brush HeaderTextBrush
		{
			get
			{
				if (this.headerTextBrush == null)
				{
					this.headerTextBrush = new SolidBrush(brush);
				}
				return this.headerTextBrush;
			}
		}
		
		/// <summary>
		/// Draws i centered in r with each pure black pixel recolored to y through a remap table;
		/// other colors stay as they are. The horizontal nudge depends only on the sign of dirx: -1
		/// pixel when dirx is zero or negative, +3 when positive, while diry is added unchanged.
		/// Example: a 16x16 image in a 30x20 rectangle at (0,0) with dirx 1 and diry 0 lands at
		/// (10,2).
		/// </summary>
		public void DrawIconImage(Graphics g, Image i, Rectangle r, Color y, int dirx, int diry)
		{
			ImageAttributes imgAttributes = new ImageAttributes();
			ColorMap lColdMap = new ColorMap();
			lColdMap.NewColor = y;
			lColdMap.OldColor = Color.Black;
			ColorMap[] lColorMaps;
			lColorMaps = new ColorMap[] { lColdMap};
			imgAttributes.SetRemapTable(lColorMaps);
			int dir = -1;
			if (dirx > 0)
				dir = 3;

			Rectangle lRectangle = new Rectangle(r.Left + (r.Width - i.Width) / 2 + dir, r.Top + (r.Height - i.Height) / 2 + diry, i.Width, i.Height);
			g.DrawImage(i, lRectangle, 0, 0, i.Width, i.Height, GraphicsUnit.Pixel, imgAttributes);
		}
		
		/// <summary>
		/// Fills r for the given state, draws its border, and returns the rectangle left inside the
		/// border for the caption. Office2003 draws a vertical gradient with a one-pixel frame and
		/// returns r unchanged; the other styles shrink r by their bevel. Example for a 100x20 cell
		/// at (0,0): pressed gives (2,2,96,16), and hover or normal each give (1,1,96,16).
		/// </summary>
		Rectangle DrawGrayGradientThemeBackGround(Graphics g, Rectangle r, bool isOver, bool isPressed, VisualStyle style)
		{

			if (style == VisualStyle.Office2003)
			{
				if (r.Width > 0 && r.Height > 0)
				{
					// The brush is built one pixel taller than the filled area, so its end color
					// lies just below the last row. The height is restored before the fill and the
					// border lines.
					r.Height += 1;
					LinearGradientBrush b = new LinearGradientBrush(r, tabColor2, tabColor3, 90.0f);
					
					if (isSilverTheme)
					{
						Blend bl = new Blend(4);
						bl.Positions = new float[] { 0f, 0.35f, 0.5f, 1.0f };
						bl.Factors = new float[] { 0f, 0.17f, 0.19f, 1f };
						b.Blend = bl;
					}
					
					r.Height -= 1;
				
					g.FillRectangle(b, r);

					Pen border1 = new Pen(tabColor0);

					// White top and left edges with tabColor0 bottom and right edges give a raised
					// look. The border pen is created per call, so it is disposed right after use.
					g.DrawLine(SystemPens.ControlLightLight, r.Left, r.Top, r.Left, r.Bottom - 1);
					g.DrawLine(SystemPens.ControlLightLight, r.Left, r.Top, r.Right - 1, r.Top);

					g.DrawLine(border1, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(border1, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
					
					border1.Dispose();
					
					border1 = null;
					
					b.Dispose();
					b = null;
				}
			}
			else 
			{
				
				// Both brush helpers return new brushes, so disposing b here is required and
				// leaves the cached objects alone.
				Brush b;
				if (isPressed)
					b = this.GetLeftBrush(r);
				else
					b = this.GetHeaderBackGroundBrush(r, 90.0f);
					
				g.FillRectangle(b, r);
				b.Dispose();
				b = null;

				if (isPressed)
				{
					g.DrawLine(this.TabColorPen2, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(this.TabColorPen2, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);

					
					// The pressed state draws only the dark bottom and right lines, then shrinks r
					// by two pixels on every side.
					r.Inflate(-2, -2);
				}
				else if (isOver)
				{
					// The hover frame uses a pen whose color comes from a vertical gradient one
					// pixel taller than r and starting one pixel higher. The gradient runs toward
					// a red-tinted mix of the middle color.
					b = new LinearGradientBrush(new Rectangle(r.X, r.Y - 1, r.Width, r.Height + 1),
						Utilities.BlendColors(brightColor, middleColor, 0.5f),
						Utilities.BlendColors(Color.Red, middleColor, 0.35f),
						90.0f);

					Pen hLine = new Pen(b);

					g.DrawLine(hLine, r.Left, r.Top, r.Right - 1, r.Top);

					g.DrawLine(hLine, r.Left, r.Bottom - 1, r.Left, r.Top);
					
					g.DrawLine(this.TabColorPen2, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);

					g.DrawLine(this.TabColorPen2, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);

					// Inside the outer frame a second ring is drawn one pixel in. Its top and left
					// edges are then drawn again after width and height shrink by one.
					r.Inflate(-1, -1);					

					
					g.DrawLine(hLine, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(hLine, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
					
					r.Width -= 1;
					r.Height -= 1;
					
					g.DrawLine(hLine, r.Left, r.Top, r.Right - 2, r.Top);

					g.DrawLine(hLine, r.Left, r.Bottom - 1, r.Left, r.Top + 1);
					
					g.DrawLine(hLine, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(hLine, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
					
					hLine.Dispose();
					b.Dispose();
					r.Width -= 1;
					
					r.Height -= 1;

				}
				else
				{
					// Normal state: light outer lines on the top and left, dark ones on the bottom
					// and right, then two inner shadow lines on the bottom and right. Each step
					// moves the edge in by one pixel.
					g.DrawLine(this.GrayPen, r.Left, r.Bottom - 1, r.Left, r.Top);
					g.DrawLine(this.GrayPen, r.Left, r.Top, r.Right - 1, r.Top);
					g.DrawLine(this.TabColorPen2, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					g.DrawLine(this.TabColorPen2, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);

					r.Inflate(-1, -1);

					g.DrawLine(this.HeaderBorderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(this.HeaderBorderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);
					
					r.Width -= 1;
					r.Height -= 1;
					
					g.DrawLine(this.HeaderBorderPen2, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1);
					
					g.DrawLine(this.HeaderBorderPen2, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1);					

					r.Width -= 1;
					r.Height -= 1;

				}
			}

			return r;			
		}


		#region DrawTextInTheRectangle Overloads
		
		/// <summary>
		/// Draws the background and then the text, forwarding with DrawText set to true.
		/// </summary>
		public void DrawTextInTheRectangle(Graphics g , Rectangle r, Font f, string text, bool isOver, bool ispressed , 			
			StringFormat stringFormat, Brush textBrush, VisualStyle style)
		{
			DrawTextInTheRectangle(g, r, f, text, isOver, ispressed, 
				stringFormat, true, textBrush, style);
		}

		/// <summary>
		/// The background is painted first because its return value is the rectangle the caption is
		/// laid out in. The text is skipped when DrawText is false, when the brush is null, when
		/// the text is null or empty, or when the border left no width.
		/// </summary>
		public void DrawTextInTheRectangle(Graphics g, Rectangle r, Font f, string text, bool isOver, bool isPressed,
			StringFormat sf, bool DrawText, Brush textBrush, VisualStyle style)
		{
			r = this.DrawGrayGradientThemeBackGround(g, r, isOver, isPressed, style);
			
			if (DrawText)
				if (textBrush != null)
					if (text != null && text.Length > 0 && r.Width > 0)
						g.DrawString(text, f, textBrush, r, sf);
			
			return;
		}
		#endregion

	}
}
