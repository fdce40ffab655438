using System;
using System.Security;
using System.Security.Permissions;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Janus.Windows.ExplorerBar.Internal;
namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Supplies the theme colors, brushes and pens used to paint the ExplorerBar.
	/// </summary>
	internal class VisualRenderer
	{
		private Image closeImage;
		private Image upImage;
		private Image downImage;
		
		internal Color hoverGradientStart;
		internal Color hoverGradientEnd;
		internal Color selectedHoverGradientStart;
		internal Color selectedHoverGradientEnd;
		internal Color selectedGradientStart;
		internal Color selectedGradientEnd;
		internal Color itemBorderColor;
		internal Color groupBackColor;
		internal Color itemGradientStart;
		internal Color itemGradientEnd;
		internal Color headerGradientEnd;
		internal Color office2003HeaderGradientEnd;
		internal Color headerGradientStart;
		internal Color office2003HeaderGradientStart;
		internal Color specialHeaderColor;
		internal Color office2003DarkColor;
		internal Color office2003DarkerColor;
		internal Color specialHeaderTextColor;
		internal Color normalHeaderColor;
		internal Color office2003LightColor;
		internal Color office2003MediumColor;
		internal Color buttonFaceColor;
		internal Color office2003AccentColor;
		internal Color office2003TextColor;
		internal Color borderColor;
		internal Color lightColor;
		internal Color darkColor;
		internal Color buttonTextColor;
		internal Color normalHeaderTextColor;
		internal Color normalHeaderHotTextColor;
		internal Color accentHintColor;
		
		private Brush specialTextBrush;
		private Brush office2003TextBrush;
		private Brush normalTextBrush;
		private Pen borderPen;
		private Pen lightPen;
		private Pen shadowPen;
		private Pen faintShadowPen;
		private Brush buttonTextBrush;
		private Brush hotButtonBrush;
		private Brush buttonBrush;
		private Pen buttonBorderPen;
		
		#region Public shared methods
		/// <summary>
		/// Whether theming is active and the theme uses one of the standard color schemes.
		/// </summary>
		/// <returns>Whether theming is active and the theme uses one of the standard color schemes.</returns>
		public static bool UsesStandardColorScheme()
		{
			// The assert lets the theme queries run when callers lack unmanaged code permission;
			// it is reverted in the finally block on every path.
			SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
			permission.Assert();
			
            try
            {
			    if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
			    {
				    return false;
			    }
	            	
                if (IsThemingActive())
                {
                    // The theme handle is closed right after the color is read, so no handle
                    // outlives this call.
                    IntPtr pStyle = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᓞᓝᓝᓘᓗ"));
                    int winColor = NativeMethods.GetThemeSysColor(pStyle, 13);
                    Color color = ColorTranslator.FromOle(winColor);
                    NativeMethods.CloseThemeData(ref pStyle);
                    pStyle = IntPtr.Zero;
                    
                    // The highlight color is matched exactly against three fixed RGB triples; any
                    // other theme color, even one unit off, falls through and yields false.
                    if (color.R == 49 && color.G == 106 && color.B == 197)
                    {
                        // Blue
                        return true;
                    }
                    
                    if (color.R == 147 && color.G == 160 && color.B == 112)
                    {
                        // Olive
                        return true;
                    }
                    
                    if (color.R == 178 && color.G == 180 && color.B == 191)
                    {
                        // Silver
                        return true;
                    }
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
		/// Determines if the ExplorerBar is using the current visual style setting.
		/// </summary>
		/// <param name="useStyles">Whether one of the standard color schemes is required.</param>
		/// <returns>Returns true if the ExplorerBar is using the current visual style setting.</returns>
		public static bool UsesVisualStyles(bool useStyles)
		{
            SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            try
            {
                // With useStyles set, only the three standard schemes count; otherwise any active
                // theming is enough.
                if (useStyles)
                {
                    return UsesStandardColorScheme();
                }
			
                if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
                {
                    return false;
                }
	            
                if (IsThemingActive())
                {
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
		
		///////////////////////////////////////////////////////////////////////
		/// <summary>
		/// Determines if the OS uses theming (XP/2003).
		/// </summary>
		private static bool IsThemingActive()
		{
			int version = NativeMethods.GetThemeAppProperties();

			// Only the lowest bit of the returned value is tested; the remaining bits are ignored
			// here.
			bool isWinXp = (version & 0x1) != 0;
			
			return isWinXp && NativeMethods.IsThemeActive();
		}
		#endregion
		
		/// <summary>
		/// Reads the theme colors and keeps the button images.
		/// </summary>
		/// <param name="downImage">Image of the button in its up position.</param>
		/// <param name="upImage">Image of the button in its down position.</param>
		/// <param name="closeImage">Image of the close button.</param>
		public VisualRenderer(Image downImage, Image upImage, Image closeImage)
		{
			this.downImage = downImage;
			this.upImage = upImage;
			this.closeImage = closeImage;
			
			// Each theme handle is opened, read and closed before the next one is opened, so only
			// one is held at a time.
			IntPtr theme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᒾᒽᒽᒸᒷ"));
			int winColor = NativeMethods.GetThemeSysColor(theme, 15);
			buttonFaceColor = ColorTranslator.FromOle(winColor);
			winColor = NativeMethods.GetThemeSysColor(theme, 18);
			buttonTextColor = ColorTranslator.FromOle(winColor);
			// The value is written through winColor, so winColor keeps its previous contents if
			// the call leaves it unchanged.
			NativeMethods.GetThemeColor(theme, 1, 1, 3823, ref winColor);
			accentHintColor = ColorTranslator.FromOle(winColor);
			lightColor = SystemColors.ControlLightLight;
			darkColor = SystemColors.ControlDark;
			NativeMethods.CloseThemeData(ref theme);
			
			theme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒮᓁᒹᒵᒸᒻᒮᒻᒫᒪᒻ"));
			NativeMethods.GetThemeColor(theme, 12, 1, 3802, ref winColor);
			specialHeaderColor = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 12, 1, 3803, ref winColor);
			specialHeaderTextColor = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 8, 1, 3810, ref winColor);
			normalHeaderColor = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 1, 1, 3810, ref winColor);
			headerGradientStart = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 1, 1, 3811, ref winColor);
			headerGradientEnd = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 5, 1, 3802, ref winColor);
			groupBackColor = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 8, 1, 3803, ref winColor);
			normalHeaderTextColor = ColorTranslator.FromOle(winColor);
			NativeMethods.GetThemeColor(theme, 8, 2, 3803, ref winColor);
			normalHeaderHotTextColor = ColorTranslator.FromOle(winColor);
			NativeMethods.CloseThemeData(ref theme);
			
			theme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᓞᓝᓝᓘᓗ"));
			int highlightColor = NativeMethods.GetThemeSysColor(theme, 13);
			Color color = ColorTranslator.FromOle(highlightColor);
			// When the highlight matches none of the three schemes, the office2003 colors, item
			// gradient colors and itemBorderColor keep their default value, which is Color.Empty.
			if (color.R == 49 && color.G == 106 && color.B == 197)
			{
				// Blue
				office2003HeaderGradientStart = Color.FromArgb(221, 236, 254);
				office2003HeaderGradientEnd = Color.FromArgb(74, 122, 201);
				itemGradientStart = Color.FromArgb(221, 236, 254);
				itemGradientEnd = Color.FromArgb(185, 208, 241);
				office2003LightColor = Color.FromArgb(196, 219, 249);
				office2003MediumColor = Color.FromArgb(101, 143, 224);
				office2003DarkColor = Color.FromArgb(89, 135, 214);
				office2003DarkerColor = Color.FromArgb(0, 45, 150);
				office2003AccentColor = Color.FromArgb(0, 61, 178);
				office2003TextColor = Color.FromArgb(0, 45, 134);
				itemBorderColor = Color.FromArgb(0, 45, 150);
			}
			else if (color.R == 147 && color.G == 160 && color.B == 112)
			{
				// Olive
				office2003HeaderGradientStart = Color.FromArgb(243, 242, 231);
				office2003HeaderGradientEnd = Color.FromArgb(159, 171, 128);
				itemGradientStart = Color.FromArgb(230, 234, 208);
				itemGradientEnd = Color.FromArgb(217, 227, 187);
				office2003LightColor = Color.FromArgb(210, 223, 174);
				office2003MediumColor = Color.FromArgb(161, 176, 128);
				office2003DarkColor = Color.FromArgb(175, 192, 130);
				office2003DarkerColor = Color.FromArgb(99, 122, 68);
				office2003TextColor = Color.FromArgb(90, 107, 70);
				office2003AccentColor = Color.FromArgb(0, 61, 178);
				itemBorderColor = Color.FromArgb(96, 128, 88);
			}
			else if (color.R == 178 && color.G == 180 && color.B == 191)
			{
				// Silver
				office2003HeaderGradientStart = Color.FromArgb(238, 238, 244);
				office2003HeaderGradientEnd = Color.FromArgb(162, 162, 181);
				itemGradientStart = Color.FromArgb(227, 227, 236);
				itemGradientEnd = Color.FromArgb(212, 213, 229);
				office2003LightColor = Color.FromArgb(208, 208, 223);
				office2003MediumColor = Color.FromArgb(169, 168, 191);
				office2003DarkColor = Color.FromArgb(168, 167, 191);
				office2003DarkerColor = Color.FromArgb(112, 111, 145);
				office2003TextColor = Color.FromArgb(92, 91, 121);
				office2003AccentColor = Color.FromArgb(0, 61, 178);
				itemBorderColor = Color.FromArgb(124, 124, 148);
			}
			// The selection and hover gradients are fixed and set for every scheme, matched or
			// not.
			selectedGradientStart = Color.FromArgb(255, 244, 204);
			selectedGradientEnd = Color.FromArgb(255, 208, 145);
			selectedHoverGradientStart = Color.FromArgb(232, 127, 8);
			selectedHoverGradientEnd = Color.FromArgb(247, 218, 124);
			hoverGradientStart = Color.FromArgb(251, 230, 148);
			hoverGradientEnd = Color.FromArgb(238, 149, 21);
			NativeMethods.CloseThemeData(ref theme);
			
			theme = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒬᓘᓖᓋᓘᒫᓘᓡ"));
			NativeMethods.GetThemeColor(theme, 1, 1, 3801, ref winColor);
			borderColor = ColorTranslator.FromOle(winColor);
			NativeMethods.CloseThemeData(ref theme);
		}
		
		/// <summary>
		/// Releases the cached pens and brushes.
		/// </summary>
		public void DisposeResources()
		{
			if (borderPen != null)
			{
				borderPen.Dispose();
				borderPen = null;
			}
			if (shadowPen != null)
			{
				shadowPen.Dispose();
				shadowPen = null;
			}
			if (buttonTextBrush != null)
			{
				buttonTextBrush.Dispose();
				buttonTextBrush = null;
			}
			if (lightPen != null)
			{
				lightPen.Dispose();
				lightPen = null;
			}
			if (faintShadowPen != null)
			{
				faintShadowPen.Dispose();
				faintShadowPen = null;
			}
			if (specialTextBrush != null)
			{
				specialTextBrush.Dispose();
				specialTextBrush = null;
			}
			if (normalTextBrush != null)
			{
				normalTextBrush.Dispose();
				normalTextBrush = null;
			}
			if (buttonBrush != null)
			{
				buttonBrush.Dispose();
				buttonBrush = null;
			}
			if (hotButtonBrush != null)
			{
				hotButtonBrush.Dispose();
				hotButtonBrush = null;
			}
			if (buttonBorderPen != null)
			{
				buttonBorderPen.Dispose();
				buttonBorderPen = null;
			}
		}
		
		#region Brushes
		private Brush headerBrush = null;
		/// <summary>
		/// Solid brush of the header gradient start color.
		/// </summary>
		public Brush HeaderBrush
		{
			get
			{
				if (headerBrush == null)
				{
					headerBrush = new SolidBrush(headerGradientStart);
				}
				
				return headerBrush;
			}
		}
		
		private Brush groupBackBrush = null;
		/// <summary>
		/// ExplorerBar group background brush.
		/// </summary>
		public Brush GroupBackBrush
		{
			get
			{
				if (groupBackBrush == null)
				{
					// Only 5% of the window color is mixed in, so the result sits close to
					// groupBackColor; the brush is cached and not rebuilt if the colors change.
					groupBackBrush = new SolidBrush(BlendColors(SystemColors.Window, groupBackColor, 0.05f));
				}
				
				return groupBackBrush;
			}
		}
		/// <summary>
		/// Group background color
		/// </summary>
		internal Color GroupBackColor
		{
			get
			{
				// Alpha 100 of 255 lets roughly 40% of the color show over what is beneath.
				return Color.FromArgb(100, BlendColors(SystemColors.Window, groupBackColor, 0.05f));
			}
		}

		/// <summary>
		/// Each call disposes the brush returned by the previous call, so a caller must not keep or
		/// dispose the returned brush.
		/// </summary>
		public Brush GetSpecialTextBrush(bool isOffice2003)
		{
			if (specialTextBrush != null)
			{
				specialTextBrush.Dispose();
				specialTextBrush = null;
			}
			
			if (isOffice2003) {
				specialTextBrush = new SolidBrush(BlendColors(ControlPaint.Light(specialHeaderColor, 0.75f), Color.White, 0.9f));
			} else {
				specialTextBrush = new SolidBrush(specialHeaderTextColor);
			}
			
			return specialTextBrush;
		}
		
		/// <summary>
		/// The flag does not change the result; the brush is still recreated on each call and the
		/// previous one disposed.
		/// </summary>
		public Brush GetOffice2003TextBrush(bool isOffice2003)
		{
			if (office2003TextBrush != null)
			{
				office2003TextBrush.Dispose();
				office2003TextBrush = null;
			}
			
			office2003TextBrush = new SolidBrush(office2003TextColor);
			
			return office2003TextBrush;
		}

		public Brush GetNormalTextBrush(bool isOffice2003)
		{
			if (normalTextBrush != null)
			{
				normalTextBrush.Dispose();
				normalTextBrush = null;
			}
			
			// The text color depends on whether the header start color equals this exact RGB
			// value; any other value takes the else branch.
			if (headerGradientStart == Color.FromArgb(140, 170, 230))
			{
				if (isOffice2003)
				{
					normalTextBrush = new SolidBrush(BlendColors(ControlPaint.Light(specialHeaderColor, 0.75f), Color.White, 0.9f));
				} else {
					normalTextBrush = new SolidBrush(normalHeaderTextColor);
				}
			} else {
				if (isOffice2003) {
					normalTextBrush = new SolidBrush(BlendColors(ControlPaint.Light(specialHeaderColor, 0.75f), buttonFaceColor, 0.9f));
				} else {
					normalTextBrush = new SolidBrush(BlendColors(ControlPaint.Dark(specialHeaderColor, 0.1f), Color.White, 0.9f));
				}
			}
			
			return normalTextBrush;
		}

		public Brush CreateLightToFaceBrush(Rectangle rect)
		{
			Brush brush = new LinearGradientBrush(rect, lightColor, buttonFaceColor, 90);
			return brush;
		}

		public Brush CreateFaceToLightBrush(Rectangle rect)
		{
			Brush brush = new LinearGradientBrush(rect, buttonFaceColor, lightColor, 90);
			return brush;
		}
		#endregion
		
		#region Pens
		public Pen BorderPen
		{
			get
			{
				if (borderPen == null) {
					borderPen = new Pen(borderColor);
				}
				
				return borderPen;
			}
		}
		
		public Pen LightPen
		{
			get
			{
				if (lightPen == null)
				{
					lightPen = new Pen(lightColor);
				}
				
				return lightPen;
			}
		}
		public Pen ShadowPen
		{
			get
			{
				if (shadowPen == null)
				{
					shadowPen = new Pen(BlendColors(darkColor, buttonFaceColor, 0.35f));
				}
				
				return shadowPen;
			}
		}
		
		public Pen FaintShadowPen
		{
			get
			{
				if (faintShadowPen == null)
				{
					faintShadowPen = new Pen(BlendColors(darkColor, buttonFaceColor, 0.1f));
				}
				
				return faintShadowPen;
			}
		}		

		/// <summary>
		/// Brush of the button text color.
		/// </summary>
		public Brush ButtonTextBrush
		{
			get
			{
				if (buttonTextBrush == null)
				{
					buttonTextBrush = new SolidBrush(buttonTextColor);
				}
				
				return buttonTextBrush;
			}
		}
		#endregion
		
		#region Placement/Color brushes
		/// <summary>
		/// blendMethod is the weight of color1 and 1 - blendMethod the weight of color2. Example: R
		/// 200 and 100 at 0.25 give 200*0.25 + 100*0.75 = 125. An empty color returns the other one
		/// unchanged.
		/// </summary>
		public Color BlendColors(Color color1, Color color2, float blendMethod)
		{
			if (color1 == Color.Empty)
				return color2;
			if (color2 == Color.Empty)
				return color1;
			
			float blenderedR = color1.R * blendMethod + color2.R * (1 - blendMethod);
			int r = (int)Math.Round(blenderedR, 0);
			float blenderedG = color1.G * blendMethod + color2.G * (1 - blendMethod);
			int g = (int)Math.Round(blenderedG, 0);
			float blenderedB = color1.B * blendMethod + color2.B * (1 - blendMethod);
			int b = (int)Math.Round(blenderedB, 0);
			
			// Only the upper bound is clamped; a weight outside 0 to 1 can give a negative
			// channel, which Color.FromArgb rejects.
			if (r > 255)
			    r = 255;
			
			if (g > 255)
			    g = 255;
			
			if (b > 255)
			    b = 255;
			
			return Color.FromArgb(r, g, b);
		}
		
		/// <summary>
		/// Office2003 ExplorerBar item hover brush.
		/// </summary>
		/// <param name="rect">Rectangle of the gradient.</param>
		/// <returns>A horizontal gradient brush.</returns>
		public Brush CreateHoverBrush(Rectangle rect)
		{
			return new LinearGradientBrush(rect, specialHeaderColor, BlendColors(lightColor, specialHeaderColor, 0.25f), 0f);
		}
		/// <summary>
		/// Paints the background of an ExplorerBar item.
		/// </summary>
		/// <param name="g">ExplorerBar Item graphics</param>
		/// <param name="itemRect">ExplorerBar Item rectangle</param>
		/// <param name="textRect">ExplorerBar Item text rectangle</param>
		/// <param name="aVisualStyle">VisualStyles setting / ExplorerBar Theme of rendering.</param>
		/// <param name="isSelected">Whether the item is currently selected.</param>
		/// <param name="hasMouseOver">Whether the mouse is ExplorerBar item hovering.</param>
		public void PaintItemBackground(Graphics g, Rectangle itemRect, Rectangle textRect, VisualStyle aVisualStyle, bool isSelected, bool hasMouseOver)
        {
			Brush paintBrush = null;
            // An empty or inverted text rectangle paints nothing; a gradient brush cannot be built
            // on a zero-sized rectangle.
            if (textRect.Height <= 0 || textRect.Width <= 0)
                return;
			if (aVisualStyle == VisualStyle.Office2003)
			{
				if (isSelected && hasMouseOver != false)
				{
					paintBrush = new LinearGradientBrush(textRect, selectedHoverGradientStart, selectedHoverGradientEnd, 90);
				}
				else if (isSelected)
				{
					paintBrush = new LinearGradientBrush(textRect, selectedGradientStart, selectedGradientEnd, 90);
				}
				else if (hasMouseOver)
				{
					paintBrush = new LinearGradientBrush(textRect, hoverGradientStart, hoverGradientEnd, 90);
				}
				else
				{
					// The unselected, unhovered gradient spans the whole item rectangle but fills
					// only the text rectangle, so the text area shows just part of the gradient.
					paintBrush = new LinearGradientBrush(itemRect, itemGradientStart, itemGradientEnd, 90);
				}
			}
			else
			{
				paintBrush = new SolidBrush(BlendColors(SystemColors.Window, groupBackColor, 0.05f));
			}
			g.FillRectangle(paintBrush, textRect);
			paintBrush.Dispose();
			paintBrush = null;
			
			// The non-short-circuit or evaluates both flags; a border is drawn only in the
			// Office2003 style.
			if (isSelected | hasMouseOver)
			{
				if (aVisualStyle == VisualStyle.Office2003)
				{
					Pen paintPen = new Pen(itemBorderColor);
					PaintHelper.DrawBorder(g, paintPen, textRect);
					paintPen.Dispose();
					paintPen = null;
				}
			}
		}
		
		/// <summary>
		/// Fills the text rectangle with the header gradient laid over the item rectangle.
		/// </summary>
		/// <param name="g">ExplorerBar Item graphics</param>
		/// <param name="itemRect">ExplorerBar Item rectangle</param>
		/// <param name="textRect">ExplorerBar Item text rectangle</param>
		/// <param name="aVisualStyle">VisualStyles setting / ExplorerBar Theme of rendering.</param>
		public void PaintHeaderBackground(Graphics g, Rectangle itemRect, Rectangle textRect, VisualStyle aVisualStyle)
		{
			Brush paintBrush = null;
			
			if (aVisualStyle == VisualStyle.Office2003)
			{
				paintBrush = new LinearGradientBrush(itemRect, office2003HeaderGradientStart, office2003HeaderGradientEnd, 90);
			}
			else
			{
				// As with items, the gradient follows itemRect while only textRect is filled,
				// keeping the header bands aligned across calls.
				paintBrush = new LinearGradientBrush(itemRect, headerGradientStart, headerGradientEnd, 90);
			}
			
			g.FillRectangle(paintBrush, textRect);
			
			paintBrush.Dispose();
			paintBrush = null;
		}
		
		/// <summary>
		/// Paints an ExplorerBar item that is selected and hovered over.
		/// </summary>
		/// <param name="g">ExplorerBar Item graphics</param>
		/// <param name="textRect">ExplorerBar Item text rectangle</param>
		/// <param name="isSelected">Whether the item is selected.</param>
		/// <param name="hasMouseOver">Whether the ExplorerBar item is being hovered over.</param>
		public void PaintSelectedHoverItem(Graphics g, Rectangle textRect, bool isSelected, bool hasMouseOver)
		{
			// Nothing is painted unless the item is both hovered and selected.
			if (!hasMouseOver | !isSelected)
				return;
			
			LinearGradientBrush paintBrush = null;
			LinearGradientMode GradMode;
			
			if (textRect.Width > 0 && textRect.Height > 0) {
				GradMode = LinearGradientMode.Vertical;
				paintBrush = new LinearGradientBrush(textRect, selectedGradientStart, selectedGradientEnd, GradMode);
				
				if (paintBrush != null) {
					g.FillRectangle(paintBrush, textRect);
					paintBrush.Dispose();
					paintBrush = null;
				}
			}
			
			// The border is drawn even when the rectangle is too small for the fill.
			Pen paintPen = new Pen(itemBorderColor);
			PaintHelper.DrawBorder(g, paintPen, textRect);
			paintPen.Dispose();
			paintPen = null;
		}
		
		/// <summary>
		/// Creates a horizontal brush that fades into the window color.
		/// </summary>
		/// <param name="textRect">ExplorerBar Item text rectangle</param>
		public Brush CreateFadeBrush(Rectangle textRect)
		{
			return new LinearGradientBrush(textRect, BlendColors(lightColor, specialHeaderColor, 0.7f), SystemColors.Window, 0f);
		}
		
		/// <summary>
		/// Paints the ExplorerBar item text.
		/// </summary>
		/// <param name="g">ExplorerBar Item Graphics.</param>
		/// <param name="font">Text font.</param>
		/// <param name="text">Item text.</param>
		/// <param name="aVisualStyle">VisualStyle of the ExplorerBar.</param>
		/// <param name="shouldDrawText">Whether the special header text colors are used.</param>
		/// <param name="textRect">ExplorerBar Item text rectangle</param>
		/// <param name="StrFormat">StringFormat that defines how the text should be displayed.</param>
		/// <param name="isSelected">Whether the item is selected.</param>
		/// <param name="isEnabled">Whether the item is enabled.</param>
		public void PaintText(Graphics g, Font font, string text, VisualStyle aVisualStyle, bool shouldDrawText, Rectangle textRect, StringFormat StrFormat, bool isSelected, bool isEnabled)
		{
			if (text != null && text.Length > 0)
			{
				Brush paintBrush;
				if (isEnabled)
				{
					if (aVisualStyle == VisualStyle.Office2003)
					{
						if (shouldDrawText) {
							// In Office2003 the special text brush is always requested with false,
							// so isSelected is ignored there.
							paintBrush = GetSpecialTextBrush(false);
						} else {
							paintBrush = GetOffice2003TextBrush(isSelected);
						}
					}
					else
					{
						if (shouldDrawText) {
							paintBrush = GetSpecialTextBrush(isSelected);
						} else {
							paintBrush = GetNormalTextBrush(isSelected);
						}
					}
					
					// Brushes from the Get methods are owned by this class and are not disposed
					// here; only the gray brush below is.
					if (textRect.Width > 0) {
						g.DrawString(text, font, paintBrush, textRect, StrFormat);
					}
				}
				else if (textRect.Width > 0)
				{
					paintBrush = new SolidBrush(SystemColors.GrayText);
					g.DrawString(text, font, paintBrush, textRect, StrFormat);
					paintBrush.Dispose();
					paintBrush = null;
				}
			}
		}
		
		/// <summary>
		/// Fill of a clicked round button.
		/// </summary>
		public Brush HotButtonBrush
		{
			get
			{
				if (hotButtonBrush == null)
				{
					hotButtonBrush = new SolidBrush(Color.FromArgb(192, specialHeaderColor));
				}
				
				return hotButtonBrush;
			}
		}
		
		/// <summary>
		/// Fill of a round button.
		/// </summary>
		public Brush ButtonBrush
		{
			get
			{
				if (buttonBrush == null)
				{
					buttonBrush = new SolidBrush(Color.FromArgb(192, specialHeaderTextColor));
				}
				
				return buttonBrush;
			}
		}
		
		/// <summary>
		/// Border of a round button.
		/// </summary>
		public Pen ButtonBorderPen
		{
			get
			{
				if (buttonBorderPen == null)
				{
					buttonBorderPen = new Pen(Color.FromArgb(192, normalHeaderColor), 1);
				}
				
				return buttonBorderPen;
			}
		}
		#endregion
		
		#region ElliptTriangle Buttons
		/// <summary>
		/// Draws the round close button.
		/// </summary>
		/// <param name="g">ExplorerBar Item Graphics.</param>
		/// <param name="ArrowRect">Button rectangle.</param>
		/// <param name="Clicked">Whether the button is being clicked.</param>
		/// <param name="isDown">Whether the alternate colors are used.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public bool DrawCloseButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool isEnabled)
		{
			return DrawButton(g, ArrowRect, Clicked, isDown, isEnabled, closeImage);
		}
		
		/// <summary>
		/// Draws the round expand or collapse button.
		/// </summary>
		/// <param name="g">ExplorerBar Item Graphics.</param>
		/// <param name="ArrowRect">Button rectangle.</param>
		/// <param name="Clicked">Whether the button is being clicked.</param>
		/// <param name="isDown">Whether the button is in its down position.</param>
		/// <param name="useAlternateColors">Whether the alternate colors are used.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		public bool DrawExpandButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool isDown, bool useAlternateColors, bool isEnabled)
		{
			Image SelImage;
			if (isDown)
			{
				SelImage = upImage;
			}
			else
			{
				SelImage = downImage;
			}
			
			// A missing image makes the method return false without drawing the circle.
			return SelImage != null && DrawButton(g, ArrowRect, Clicked, useAlternateColors, isEnabled, SelImage);
		}
		
		/// <summary>
		/// Draws a round ExplorerBar button with the given image.
		/// </summary>
		/// <param name="g">ExplorerBar Item Graphics.</param>
		/// <param name="ArrowRect">Button rectangle.</param>
		/// <param name="Clicked">Whether the button is being clicked.</param>
		/// <param name="useAlternateColors">Whether the alternate colors are used.</param>
		/// <param name="isEnabled">Whether the button is enabled.</param>
		/// <param name="img">Image that should be used for drawing.</param>
		private bool DrawButton(Graphics g, Rectangle ArrowRect, bool Clicked, bool useAlternateColors, bool isEnabled, Image img)
		{
			// The rectangle is cut to a square on its shorter side so the ellipse comes out round.
			// Example: 20 by 16 becomes 16 by 16.
			if (ArrowRect.Width != ArrowRect.Height)
			{
				if (ArrowRect.Width > ArrowRect.Height)
				{
					ArrowRect.Width = ArrowRect.Height;
				}
				else
				{
					ArrowRect.Height = ArrowRect.Width;
				}
			}
			
			Brush paintBrush;
			if (Clicked)
			{
				paintBrush = HotButtonBrush;
			}
			else
			{
				paintBrush = ButtonBrush;
			}
			
			g.FillEllipse(paintBrush, ArrowRect);
			// Antialiasing is turned on only for the outline and reset to Default afterwards, so
			// the fill and later drawing stay unsmoothed.
			g.SmoothingMode = SmoothingMode.AntiAlias;
			g.DrawEllipse(ButtonBorderPen, ArrowRect);
			g.SmoothingMode = SmoothingMode.Default;
			
			// The image is shifted one pixel right and down inside the circle.
			ArrowRect.Offset(1, 1);
			Color imgColor;
			if (!isEnabled)
			{
				imgColor = SystemColors.InactiveCaptionText;
			}
			else if (Clicked)
			{
				if (useAlternateColors) {
					imgColor = BlendColors(ControlPaint.Light(specialHeaderColor, 0.75f), Color.White, 0.9f);
				} else {
					imgColor = specialHeaderTextColor;
				}
			}
			else if (useAlternateColors)
			{
				imgColor = normalHeaderColor;
			} else {
				imgColor = specialHeaderColor;
			}
			
			if (img != null)
			{
				// Only pure black pixels of the image are recolored; all other pixels are drawn as
				// they are.
				ImageAttributes imgAtrb = new ImageAttributes();
				ColorMap cMap = new ColorMap();
				cMap.NewColor = imgColor;
				cMap.OldColor = Color.Black;
				ColorMap[] cMapTbl = new ColorMap[] {cMap};
				imgAtrb.SetRemapTable(cMapTbl);
				
				// The image is centered at its own pixel size, not scaled. Example: a 16 pixel
				// square with a 9 pixel image starts 3 pixels in, since integer division drops the
				// half.
				Rectangle paintRect = new Rectangle(ArrowRect.Left + (ArrowRect.Width - img.Width) / 2, ArrowRect.Top + (ArrowRect.Height - img.Height) / 2, img.Width, img.Height);
				g.DrawImage(img, paintRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAtrb);
			}
			
			return true;
		}
		
		/// <summary>
		/// Draw an image based on a color assignment by mapping all black colors to the given color.
		/// </summary>
		/// <param name="g">Graphics object to paint on</param>
		/// <param name="img">Image to draw</param>
		/// <param name="paintRect">Rectangle the image is centered in</param>
		/// <param name="col">Color to map black to</param>
		public void DrawRecoloredImage(Graphics g, Image img, Rectangle paintRect, Color col)
		{
			ImageAttributes imgAtrb = new ImageAttributes();
			ColorMap cMap = new ColorMap();
			cMap.NewColor = col;
			cMap.OldColor = Color.Black;
			ColorMap[] cMapTbl = new ColorMap[] {cMap};
			imgAtrb.SetRemapTable(cMapTbl);
			
			// Centering uses integer division; an image larger than the rectangle gets a negative
			// offset and overflows it on both sides.
			Rectangle paintRect2 = new Rectangle(paintRect.Left + (paintRect.Width - img.Width) / 2, paintRect.Top + (paintRect.Height - img.Height) / 2, img.Width, img.Height);
			g.DrawImage(img, paintRect2, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, imgAtrb);
		}
		#endregion

		#region Backgrounds drawn for the ExplorerBar
		/// <summary>
		/// Top color of the themed control background.
		/// </summary>
		internal Color BackgroundStartColor
		{
			get { return lightColor; }
		}

		/// <summary>
		/// Bottom color of the themed control background.
		/// </summary>
		internal Color BackgroundEndColor
		{
			get { return buttonFaceColor; }
		}

		/// <summary>
		/// A new brush of the themed item text; the caller disposes it.
		/// </summary>
		internal Brush GetItemColor(bool isSelected)
		{
			return new SolidBrush(isSelected ? normalHeaderHotTextColor : buttonTextColor);
		}

		/// <summary>
		/// Fills fillRect with the header gradient (the special header color for a special group)
		/// laid over gradientRect, at the given alpha.
		/// </summary>
		internal void DrawGradientBackground(Graphics g, Rectangle gradientRect, Rectangle fillRect, bool special, int alpha)
		{
			Color first = special ? specialHeaderColor : headerGradientStart;
			Color second = special ? office2003DarkColor : headerGradientEnd;
			FillGradient(g, gradientRect, fillRect, first, second, alpha);
		}

		/// <summary>
		/// The header gradient from bottom to top.
		/// </summary>
		internal void DrawInvertedGradientBackground(Graphics g, Rectangle gradientRect, Rectangle fillRect, bool special, int alpha)
		{
			Color first = special ? specialHeaderColor : headerGradientStart;
			Color second = special ? office2003DarkColor : headerGradientEnd;
			FillGradient(g, gradientRect, fillRect, second, first, alpha);
		}

		/// <summary>
		/// Fills rectFill with the control background gradient laid over rectGradient.
		/// </summary>
		internal void DrawControlBackground(Graphics g, Rectangle rectGradient, Rectangle rectFill, VisualStyle aVisualStyle)
		{
			if (aVisualStyle == VisualStyle.Office2003)
				FillGradient(g, rectGradient, rectFill, office2003LightColor, office2003MediumColor, 255);
			else
				FillGradient(g, rectGradient, rectFill, lightColor, buttonFaceColor, 255);
		}

		/// <summary>
		/// Fills a header with the inverted header gradient: the selected colors while it is
		/// pressed or selected, the control color while it is disabled.
		/// </summary>
		internal void DrawInvertedHeader(Graphics g, Rectangle rect, bool special, bool pressed, bool selected, bool enabled)
		{
			if (!enabled)
				FillGradient(g, rect, rect, SystemColors.Control, SystemColors.Control, 255);
			else if (pressed || selected)
				FillGradient(g, rect, rect, selectedGradientEnd, selectedGradientStart, 255);
			else
				DrawInvertedGradientBackground(g, rect, rect, special, 255);
		}

		private static void FillGradient(Graphics g, Rectangle gradientRect, Rectangle fillRect, Color first, Color second, int alpha)
		{
			if (gradientRect.Width <= 0 || gradientRect.Height <= 0 || fillRect.Width <= 0 || fillRect.Height <= 0)
				return;
			using (Brush brush = new LinearGradientBrush(gradientRect, Color.FromArgb(alpha, first), Color.FromArgb(alpha, second), 90f))
			{
				g.FillRectangle(brush, fillRect);
			}
		}
		#endregion
	} // End of class
} // End of namespace
