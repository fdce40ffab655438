/*
 * Builds a color palette from the current visual-style theme and uses it to paint buttons and
 * selection highlights. The constructor reads the theme once in Init. The pens and the text brush
 * are created lazily from those colors on first use and kept until Dispose releases them, so
 * colors changed later don't reach pens that already exist. IsDefaultTheme and IsSoftBlueTheme are
 * static checks a caller can make before using the painter; both assert unmanaged-code permission
 * and turn any exception into false. DrawButton fills a gradient face and adds a raised, pressed
 * or blended edge. DrawSelection fills an area with a gradient whose extent is given separately.
 */
namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.Drawing;
	using System.Security;
	using System.Drawing.Imaging;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	using System.Security.Permissions;

	internal partial class Office2003Painter
	{
		internal Color CommonLeftColor;
		internal Color SelectionBorder;
		internal Color GradientBegin;
		internal Color GradientEnd;
		internal Color MenuBorder;
		internal Color PressedEnd;
		internal Color HotBegin;
		internal Color HotEnd;
		internal Color HotPressedBegin;
		internal Color HotPressedEnd;
		internal Color SelectionMiddle;
		internal Color SelectionSide;
		internal Color ButtonFace;
		internal Color ThemeBorder;
		internal Color LightColor;
		internal Color DarkColor;
		internal Color HighLight;
		internal Color ThemeAccent;
		/// <summary>
		/// Set only when the second scheme triple in Init matches. It switches the blend factors
		/// DrawSelection uses for the left-color gradient.
		/// </summary>
		private bool oliveTheme = false;
		/// <summary>
		/// Each of these is created by its matching property on first access and released by
		/// Dispose. Null means not created yet.
		/// </summary>
		Pen borderPen;
		Pen topBottomPen;
		Pen topLeftPen;
		Pen silverPen;
		Pen darkGrayPen;
		Brush textBrush;

		public Office2003Painter(Color highLightColor)
		{
			Init(highLightColor);
		}

		#region Init
		// Color initialization
		private void Init(Color highLightColor)
		{
			IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");
			int oleColor = NativeMethods.GetThemeSysColor(hTheme, 15);
			ButtonFace = ColorTranslator.FromOle(oleColor);
			oleColor = NativeMethods.GetThemeSysColor(hTheme, 18);
			// HighLight comes from the caller, not from the theme, and is the color TextBrush is
			// built from.
			HighLight = highLightColor;
			// oleColor is reused as the output buffer, so if the call fails the previous system
			// color value carries over into ThemeBorder.
			NativeMethods.GetThemeColor(hTheme, 1, 1, 3822, ref oleColor);
			ThemeBorder = ColorTranslator.FromOle(oleColor);
			NativeMethods.GetThemeColor(hTheme, 1, 1, 3823, ref oleColor);
			ThemeAccent = ColorTranslator.FromOle(oleColor);
			LightColor = SystemColors.ControlLightLight;
			DarkColor = SystemColors.ControlDark;
			// schemeColor is compared by exact RGB against three fixed triples below. Any other
			// value leaves GradientBegin, GradientEnd and the three Selection colors at their
			// default empty value.
			Color schemeColor = ColorTranslator.FromOle(NativeMethods.GetThemeSysColor(hTheme, 13));
			NativeMethods.CloseThemeData(ref hTheme);
			oliveTheme = false;
			if (schemeColor.R == 0x31 && schemeColor.G == 0x6a && schemeColor.B == 0xc5)
			{
				GradientBegin = Color.FromArgb(0xdf, 0xed, 0xff);
				GradientEnd = Color.FromArgb(0x7b, 0xa4, 0xe0);
				SelectionBorder = Color.FromArgb(0, 0x2d, 150);
				SelectionMiddle = Color.FromArgb(0x9e, 190, 0xf5);
				SelectionSide = Color.FromArgb(0x6a, 140, 0xcb);
			}
			else if (schemeColor.R == 0x93 && schemeColor.G == 160 && schemeColor.B == 0x70)
			{
				GradientBegin = Color.FromArgb(0xf4, 0xf7, 0xde);
				GradientEnd = Color.FromArgb(0xb5, 0xc4, 0x8f);
				oliveTheme = true;
				SelectionBorder = Color.FromArgb(0x60, 0x80, 0x58);
				SelectionMiddle = Color.FromArgb(0xd9, 0xd9, 0xa7);
				SelectionSide = Color.FromArgb(0x60, 0x80, 0x58);
			}
			else if (schemeColor.R == 0xb2 && schemeColor.G == 180 && schemeColor.B == 0xbf)
			{
				GradientBegin = Color.FromArgb(0xf5, 0xf6, 0xfc);
				GradientEnd = Color.FromArgb(0x93, 0x91, 0xb0);
				SelectionBorder = Color.FromArgb(0x7c, 0x7c, 0x94);
				SelectionMiddle = Color.FromArgb(0xd7, 0xd7, 0xe5);
				SelectionSide = Color.FromArgb(0x6a, 0x6d, 0x8f);
			}
			// These highlight colors are fixed and are set whichever scheme matched, including
			// none.
			CommonLeftColor = Color.FromArgb(0xfb, 230, 0x94);
			MenuBorder = Color.FromArgb(0xff, 0xd5, 140);
			PressedEnd = Color.FromArgb(0xff, 0xad, 0x56);
			HotBegin = Color.FromArgb(0xff, 0xf4, 0xcc);
			HotEnd = Color.FromArgb(0xff, 0xd0, 0x91);
			HotPressedBegin = Color.FromArgb(0xfe, 0x8a, 0x48);
			HotPressedEnd = Color.FromArgb(0xff, 0xcb, 0x87);
		}

		#endregion

		/// <summary>
		/// Determines whether one of the default visual style color schemes is active
		/// </summary>
		/// <returns>true if a default color scheme is active</returns>
		public static bool IsDefaultTheme()
		{
			// The assert lets the uxtheme calls run under partial trust. RevertAssert in finally
			// removes it on every return path, including the early false returns and the catch.
			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				// Without OS theme support, none of the native theme calls are attempted.
				if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
					return false;

				// The scheme color is read only when the application is drawn themed.
				if (ApplyThemedStyle())
				{
					IntPtr hTheme = NativeMethods.OpenThemeData(IntPtr.Zero, "TOOLBAR");
					Color schemeColor = ColorTranslator.FromOle(NativeMethods.GetThemeSysColor(hTheme, 13));
					NativeMethods.CloseThemeData(ref hTheme);
					hTheme = IntPtr.Zero;
					// Returns true only for the same three RGB triples Init recognizes. Here the
					// color is read through the toolbar class rather than the button class.
					if (schemeColor.R == 0x31 && schemeColor.G == 0x6a && schemeColor.B == 0xc5)
						return true;

					if (schemeColor.R == 0x93 && schemeColor.G == 160 && schemeColor.B == 0x70)
						return true;

					if (schemeColor.R == 0xb2 && schemeColor.G == 180 && schemeColor.B == 0xbf)
						return true;
				}

				return false;
			}
			catch
			{
				return false;
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		/// <summary>
		/// Determines whether themed drawing should be used
		/// </summary>
		/// <returns>true if themed drawing should be used</returns>
		public static bool IsSoftBlueTheme(bool checkDefaultOnly)
		{
			SecurityPermission protectedState = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			protectedState.Assert();

			try
			{
				// checkDefaultOnly narrows the answer to the three known schemes. Otherwise any
				// themed application counts.
				if (checkDefaultOnly)
					return IsDefaultTheme();

				if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
					return false;

				if (ApplyThemedStyle())
					return true;

				return false;
			}
			catch
			{
				return false;
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
		}

		private static bool ApplyThemedStyle()
		{
			// Bit 0 of the app properties must be set and IsAppThemed must also return true;
			// either one alone gives false.
			int appProperties = NativeMethods.GetThemeAppProperties();
			bool nonClientThemed = (appProperties & 1) != 0x0;
			return nonClientThemed && NativeMethods.IsAppThemed();
		}

		#region Dispose (Release pens, brushes and images)

		// Summary:
		//     Releases the pens and brushes used by the Office2003Painter.
		public void Dispose()
		{
			// Each object is disposed and then nulled, so a second Dispose call does nothing, and
			// a later property access builds a fresh pen or brush.
			if (this.borderPen != null)
			{
				this.borderPen.Dispose();
				this.borderPen = null;
			}

			if (this.silverPen != null)
			{
				this.silverPen.Dispose();
				this.silverPen = null;
			}

			if (this.textBrush != null)
			{
				this.textBrush.Dispose();
				this.textBrush = null;
			}

			if (this.topLeftPen != null)
			{
				this.topLeftPen.Dispose();
				this.topLeftPen = null;
			}

			if (this.darkGrayPen != null)
			{
				this.darkGrayPen.Dispose();
				this.darkGrayPen = null;
			}

			if (this.topBottomPen != null)
			{
				this.topBottomPen.Dispose();
				this.topBottomPen = null;
			}
		}

		#endregion

		#region Center Gradients

		/// <summary>
		/// The caller owns the returned brush and must dispose it. With angle 90 it runs from
		/// LightColor at the top to ButtonFace at the bottom.
		/// </summary>
		public Brush GetVerticalGradientBrush(Rectangle rect, float angle)
		{
			Brush lgb = null;
			lgb = new LinearGradientBrush(rect, LightColor, ButtonFace, angle);
			return lgb;
		}

		/// <summary>
		/// Uses the same two colors as the vertical brush at 90 degrees but swapped, so ButtonFace
		/// is at the top and LightColor at the bottom. The caller disposes it.
		/// </summary>
		public Brush GetHorizontalGradientBrush(Rectangle rect)
		{
			Brush lgb = null;
			lgb = new LinearGradientBrush(rect, ButtonFace, LightColor, 90);
			return lgb;
		}

		#endregion

		#region Pens

		#region Outside border

		/// <summary>
		/// Mixes ButtonFace and ThemeBorder with factor 0.75, against 0.5 for TopBottom, so the two
		/// outer pens differ only in that ratio.
		/// </summary>
		public Pen Border
		{
			get
			{
				if (this.borderPen == null)
					this.borderPen = new Pen(PaintHelper.BlendColors(ButtonFace, ThemeBorder, 0.75f));
				return this.borderPen;
			}
		}

		public Pen TopBottom
		{
			get
			{
				if (this.topBottomPen == null)
					this.topBottomPen = new Pen(PaintHelper.BlendColors(ButtonFace, ThemeBorder, 0.5f));
				return this.topBottomPen;
			}
		}

		public Pen TopLeft
		{
			get
			{
				if (this.topLeftPen == null)
					this.topLeftPen = new Pen(LightColor);
				return this.topLeftPen;
			}
		}

		#endregion

		#region Inside border

		/// <summary>
		/// Silver and DarkGray mix the same two colors with factors 0.35 and 0.1. DrawButton uses
		/// them for the two inner shadow lines of an unpressed, unblended button.
		/// </summary>
		public Pen Silver
		{
			get
			{
				if (this.silverPen == null)
					this.silverPen = new Pen(PaintHelper.BlendColors(DarkColor, ButtonFace, 0.35f));
				return this.silverPen;
			}
		}

		public Pen DarkGray
		{
			get
			{
				if (this.darkGrayPen == null)
					this.darkGrayPen = new Pen(PaintHelper.BlendColors(DarkColor, ButtonFace, 0.1f));
				return this.darkGrayPen;
			}
		}

		#endregion

		#region Text brush
		public Brush TextBrush
		{
			get
			{
				if (this.textBrush == null)
					this.textBrush = new SolidBrush(this.HighLight);
				return this.textBrush;
			}
		}
		#endregion

		#endregion

		#region DrawAdjustImage
		/// <summary>
		/// Remaps pure black pixels to color so a black glyph is tinted, and centres the image in
		/// Rect. A positive cropLeft shifts it 3 pixels right instead of 1 pixel left, and spaceTop
		/// moves it down. For example, with Rect at x 0 and 20 wide and an image 10 wide, x is 5 -
		/// 1 = 4, or 5 + 3 = 8 when cropLeft is positive.
		/// </summary>
		public void DrawAdjustImage(Graphics graphics, Image image, Rectangle Rect, Color color, int cropLeft, int spaceTop)
		{
			ImageAttributes imageAttr = new ImageAttributes();
			ColorMap map = new ColorMap();
			map.NewColor = color;
			map.OldColor = Color.Black;

			ColorMap[] colorMap = new ColorMap[] {map};
			imageAttr.SetRemapTable(colorMap);

			int pressed = -1;
			if (cropLeft >0)
				pressed = 3;
			Rectangle rectImage = new Rectangle(
				Rect.Left + (Rect.Width - image.Width)/2 + pressed , 
				Rect.Top + (Rect.Height - image.Height)/2 + spaceTop,
				image.Width,
				image.Height);

			graphics.DrawImage(image, 
				rectImage, 0,0, image.Width, image.Height, 
				GraphicsUnit.Pixel, imageAttr);
		}

		#endregion

		#region DrawButton

		public void DrawButton(Graphics graphics, Rectangle Rect, Font font, string text, bool pressed, bool blend, StringFormat sf, Brush textBrush)
		{
			// Forwards to the full overload with drawText set to true.
			DrawButton(graphics, Rect, font, text, pressed, blend, sf, true, textBrush);
		}
		public void DrawButton(Graphics graphics, Rectangle Rect, Font font, string text, bool pressed, bool blend, StringFormat sf, bool drawText, Brush textBrush)
		{
			Brush brush;

			// blend gives the reversed-gradient face with only a bottom and a right border, inset
			// by 2 pixels. Otherwise the face uses the vertical gradient, and pressed chooses
			// between the sunken and raised edges.
			if (blend)
				brush = GetHorizontalGradientBrush(Rect);
			else
				brush = GetVerticalGradientBrush(Rect, 90);

			graphics.FillRectangle(brush, Rect);
			brush.Dispose();

			if (blend)
			{
				graphics.DrawLine(this.Border, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(this.Border, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				Rect.Inflate(-2, -2);
			}
			else if (pressed)
			{
				// The pressed pen takes its color from a gradient laid over a rectangle one pixel
				// taller at the top, blending toward red. It draws the top and left edges and two
				// inner rings, while Border keeps the outer bottom and right lines.
				brush = new LinearGradientBrush(
					new Rectangle(Rect.X, Rect.Y - 1, Rect.Width, Rect.Height + 1),
					PaintHelper.BlendColors(LightColor, ThemeAccent, 0.5f),
					PaintHelper.BlendColors(Color.Red, ThemeAccent, 0.35f), 90);
				Pen pen = new Pen(brush);
				graphics.DrawLine(pen, Rect.Left, Rect.Top, Rect.Right - 1, Rect.Top);
				graphics.DrawLine(pen, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top);
				graphics.DrawLine(this.Border, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(this.Border, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				Rect.Inflate(-1, -1);
				graphics.DrawLine(pen, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(pen, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				// Width and height shrink by one after each ring, so the next bottom and right
				// lines land one pixel further in.
				Rect.Width -= 1;
				Rect.Height -= 1;
				graphics.DrawLine(pen, Rect.Left, Rect.Top, Rect.Right - 2, Rect.Top);
				graphics.DrawLine(pen, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top + 1);
				graphics.DrawLine(pen, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(pen, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);

				pen.Dispose();
				brush.Dispose();

				Rect.Width -= 1;
				Rect.Height -= 1;
			}
			else
			{
				// Raised look: light top and left edges, Border on the bottom and right, then
				// Silver and DarkGray on two inner rings for a two-step shadow. A 20x20 rectangle
				// at 0,0 leaves text space of 16x16 at 1,1.
				graphics.DrawLine(TopLeft, Rect.Left, Rect.Bottom - 1, Rect.Left, Rect.Top);
				graphics.DrawLine(TopLeft, Rect.Left, Rect.Top, Rect.Right - 1, Rect.Top);
				graphics.DrawLine(this.Border, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(this.Border, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				Rect.Inflate(-1, -1);
				graphics.DrawLine(this.Silver, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(this.Silver, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				Rect.Width -= 1;
				Rect.Height -= 1;
				graphics.DrawLine(this.DarkGray, Rect.Left, Rect.Bottom - 1, Rect.Right - 1, Rect.Bottom - 1);
				graphics.DrawLine(this.DarkGray, Rect.Right - 1, Rect.Top, Rect.Right - 1, Rect.Bottom - 1);
				Rect.Width -= 1;
				Rect.Height -= 1;
			}

			// Text goes in whatever area the border insets leave. It is skipped when that area has
			// no width, since a small button can shrink to zero or below.
			if (!drawText || text == null || text.Length <= 0 || Rect.Width <= 0)
				return;

			graphics.DrawString(text, font, textBrush, Rect, sf);
		}

		#endregion

		#region DrawSelection

		/// <summary>
		/// Draws the selection background and border.
		/// </summary>
		public void DrawSelection(Graphics graphics, Rectangle r1, Rectangle r2, bool active, bool pressed, bool bDrawBorder, bool bDrawLeftColor, bool bRightBorder, bool inflateBorder)
		{
			LinearGradientBrush brush = null;
			// With bDrawBorder false nothing is painted at all, not even the fill.
			if (!bDrawBorder)
				return;

			// r1 only sets the gradient's extent and must be non-empty, because
			// LinearGradientBrush rejects a zero-sized rectangle. r2 is the area actually filled.
			if (r1.Width > 0 && r1.Height > 0)
			{
				LinearGradientMode mode = LinearGradientMode.Vertical;
				// Active and pressed together take precedence, then active alone, then pressed
				// alone. Only the plain state can get the left-color blend.
				if (active && pressed != false)
					brush = new LinearGradientBrush(r1, HotPressedBegin, HotPressedEnd, mode);
				else if (active)
					brush = new LinearGradientBrush(r1, HotBegin, HotEnd, mode);
				else if (pressed)
					brush = new LinearGradientBrush(r1, MenuBorder, PressedEnd, mode);
				else
				{
					brush = new LinearGradientBrush(r1, GradientBegin, GradientEnd, mode);
					if (bDrawLeftColor)
					{
						// The repeated 0.53 position makes a step rather than a ramp. The factor
						// jumps from 0.17 to 0.19 at 53% of the height, or stays at 0.6 on both
						// sides when oliveTheme is set.
						Blend bl = new Blend(4);
						bl.Positions = new float[] {0.0F, 0.53F, 0.53F, 1.0F};
						if (!this.oliveTheme)
							bl.Factors = new float[] {0.0F, 0.17F, 0.19F, 1.0F};
						else
							bl.Factors = new float[] {0.0F, 0.6F, 0.6F, 1.0F};
						brush.Blend = bl;
					}
				}
				if (brush != null)
				{
					graphics.FillRectangle(brush, r2);
					brush.Dispose();
					brush = null;
				}
			}

			// The border is drawn in SelectionBorder when the selection is active or pressed, or
			// when bRightBorder asks for it. inflateBorder grows it by one pixel on each side.
			if (active || pressed || bRightBorder)
			{
				if (inflateBorder)
					r2.Inflate(1, 1);
				Pen pen = new Pen(SelectionBorder);
				PaintHelper.DrawFlatBorder(graphics, pen, r2);
				pen.Dispose();
				pen = null;
			}
		}

		#endregion
	}
}
