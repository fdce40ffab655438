/*
 * Paints button bar buttons, scroll arrows and highlight rectangles, either through the native
 * visual-styles API or with GDI+ gradients whose colors are read from the current theme once, in
 * the constructor. The static helpers report whether theming is available. IsLunaThemeActive and
 * the constructor recognise the same three highlight RGB triples, and only those fill in the
 * office2003 colors; otherwise those fields stay default(Color). DrawButton and DrawScrollButton
 * both go through DrawButtonBackground, which picks a gradient and edge pens by VisualStyle and by
 * hot and pressed state. Edge pens are created lazily and cached until DisposePens releases them,
 * while brushes and other pens are created and disposed within each call.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Security.Permissions;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar.Internal
{
    /// <summary>
    /// An instance holds the four arrow images given to the constructor and the colors it read; the
    /// color fields are internal and can be read elsewhere in the assembly.
    /// </summary>
    internal class ThemePainter
    {
        /// <summary>
        /// Arrow glyphs drawn by DrawScrollButton; their black pixels are recolored at draw time by
        /// DrawRemappedImage.
        /// </summary>
        private Image leftArrowImage;
        private Image rightArrowImage;
        private Image upArrowImage;
        private Image downArrowImage;
        /// <summary>
        /// Background and button gradient endpoints and the border color for
        /// VisualStyle.Office2003; set only when the constructor matches one of its three highlight
        /// triples.
        /// </summary>
        internal System.Drawing.Color office2003BackStart;
        internal System.Drawing.Color office2003BackEnd;
        internal System.Drawing.Color office2003ButtonStart;
        internal System.Drawing.Color office2003ButtonEnd;
        /// <summary>
        /// Fixed gradient pairs for the hot, checked and pressed states, the same for every theme.
        /// </summary>
        internal System.Drawing.Color hotStart;
        internal System.Drawing.Color hotEnd;
        internal System.Drawing.Color checkedStart;
        internal System.Drawing.Color checkedEnd;
        internal System.Drawing.Color pressedStart;
        internal System.Drawing.Color pressedEnd;
        internal System.Drawing.Color office2003Border;
        /// <summary>
        /// Read from the theme or from SystemColors in the constructor; these are the bases for the
        /// blended brushes and pens.
        /// </summary>
        internal System.Drawing.Color buttonFace;
        internal System.Drawing.Color buttonBorderHint;
        internal System.Drawing.Color borderHint;
        internal System.Drawing.Color lightColor;
        internal System.Drawing.Color darkColor;
        internal System.Drawing.Color buttonText;
        internal System.Drawing.Color accentHint;
        /// <summary>
        /// Lazily created by the Get*Pen methods and reused across paints until DisposePens frees
        /// them. Callers borrow these pens and must not dispose them, or the cache would hand out a
        /// disposed pen.
        /// </summary>
        private Pen buttonBorderPen;
        private Pen shadowPen;
        private Pen lightPen;
        private Pen darkPen;
        private Pen darkDarkPen;

        /// <summary>
        /// Returns true only when the OS supports themes, the application is themed, and the
        /// theme's highlight system color equals one of three exact RGB triples. Any other color,
        /// or any exception from the native calls, gives false. The UnmanagedCode assert covers the
        /// native calls and is reverted in finally on every path.
        /// </summary>
        public static bool IsLunaThemeActive()
        {
            SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            try
            {
                if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
                    return false;
                IntPtr theme;
                int colorValue;
                System.Drawing.Color highlight;
                if (IsAppThemed())
                {
                    // Opened with a null window handle under the class name "AppearanceName" only
                    // to read one system color; the handle is closed straight after the read.
                    theme = NativeMethods.OpenThemeData(IntPtr.Zero, "AppearanceName");
                    colorValue = NativeMethods.GetThemeSysColor(theme, 13);
                    highlight = System.Drawing.ColorTranslator.FromOle(colorValue);
                    NativeMethods.CloseThemeData(ref theme);
                    theme = IntPtr.Zero;
                    // Compared channel by channel, so alpha is ignored and a highlight that
                    // differs by one unit in any channel fails. The same triples choose the
                    // office2003 palette in the constructor.
                    if (highlight.R == 49 && highlight.G == 106 && highlight.B == 197)
                        return true;
                    else if (highlight.R == 147 && highlight.G == 160 && highlight.B == 112)
                    {
                        return true;
                    }
                    else if (highlight.R == 178 && highlight.G == 180 && highlight.B == 191)
                    {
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
                System.Security.CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// With requireLuna the answer is exactly IsLunaThemeActive; otherwise only OS theme
        /// support and IsAppThemed are needed. Exceptions from the native calls yield false.
        /// </summary>
        public static bool AreThemesActive(bool requireLuna)
        {
            SecurityPermission permission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            try
            {
                if (requireLuna)
                    return IsLunaThemeActive();
                else
                {
                    if (!OSFeature.Feature.IsPresent(OSFeature.Themes))
                        return false;
                    if (IsAppThemed())
                    {
                        return true;
                    }
                    return false;
                }
            }
            catch
            {
                return false;
            }
            finally
            {
                System.Security.CodeAccessPermission.RevertAssert();
            }
        }

        public static bool CanUseUnmanagedCode()
        {
            System.Security.Permissions.SecurityPermission permission = new System.Security.Permissions.SecurityPermission
                (System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            try
            {
                return true;
            }
            catch
            {
                return false;
            }
            finally
            {
                System.Security.CodeAccessPermission.RevertAssert();
            }
        }

        /// <summary>
        /// Needs both the lowest bit of the application's theme properties and an active system
        /// theme; either one alone gives false. It does no assert of its own, so its callers wrap
        /// it in an UnmanagedCode assert.
        /// </summary>
        private static bool IsAppThemed()
        {
            int properties = NativeMethods.GetThemeAppProperties();
            bool allowControls = ((properties & 1)) != 0;
            return allowControls && NativeMethods.IsThemeActive();
        }

        /// <summary>
        /// Stores the arrow images, then reads colors from the theme. buttonFace, buttonText,
        /// borderHint and accentHint come from the "button" class, and buttonBorderHint from a
        /// second handle opened for "BUTTON" with a different part number. lightColor and darkColor
        /// come from SystemColors instead. The theme's highlight color decides the office2003
        /// fields, while the hot, pressed and checked pairs are constants set for every theme.
        /// </summary>
        public ThemePainter(Image downImage, Image upImage, Image leftImage, Image rightImage)
        {
            this.rightArrowImage = rightImage;
            this.leftArrowImage = leftImage;
            this.downArrowImage = downImage;
            this.upArrowImage = upImage;
            IntPtr theme = NativeMethods.OpenThemeData(IntPtr.Zero, "button");
            int colorValue = NativeMethods.GetThemeSysColor(theme, 15);
            this.buttonFace = System.Drawing.ColorTranslator.FromOle(colorValue);
            colorValue = NativeMethods.GetThemeSysColor(theme, 18);
            this.buttonText = System.Drawing.ColorTranslator.FromOle(colorValue);
            NativeMethods.GetThemeColor(theme, 1, 1, 3822, ref colorValue);
            this.borderHint = System.Drawing.ColorTranslator.FromOle(colorValue);
            NativeMethods.GetThemeColor(theme, 1, 1, 3823, ref colorValue);
            this.accentHint = System.Drawing.ColorTranslator.FromOle(colorValue);
            this.lightColor = System.Drawing.SystemColors.ControlLightLight;
            this.darkColor = System.Drawing.SystemColors.ControlDark;


            // Read before the handle is closed; used only below to pick the office2003 palette.
            int highlightValue = NativeMethods.GetThemeSysColor(theme, 13);
            System.Drawing.Color highlight = System.Drawing.ColorTranslator.FromOle(highlightValue);

            NativeMethods.CloseThemeData(ref theme);

            theme = NativeMethods.OpenThemeData(IntPtr.Zero, "BUTTON");
            NativeMethods.GetThemeColor(theme, 9, 1, 3822, ref colorValue);
            this.buttonBorderHint = System.Drawing.ColorTranslator.FromOle(colorValue);

            NativeMethods.CloseThemeData(ref theme);

            // If none of the three triples matches, the five office2003 fields keep
            // default(Color), which is Color.Empty, and Office2003 drawing then paints with those
            // empty colors.
            if (highlight.R == 49 && highlight.G == 106 && highlight.B == 197)
            {
                this.office2003ButtonStart = System.Drawing.Color.FromArgb(203, 225, 252);
                this.office2003ButtonEnd = System.Drawing.Color.FromArgb(125, 165, 224);
                this.office2003Border = System.Drawing.Color.FromArgb(0, 45, 150);
                this.office2003BackStart = System.Drawing.Color.FromArgb(221, 236, 254);
                this.office2003BackEnd = System.Drawing.Color.FromArgb(185, 208, 241);
            }
            else if (highlight.R == 147 && highlight.G == 160 && highlight.B == 112)
            {
                this.office2003ButtonStart = System.Drawing.Color.FromArgb(234, 240, 207);
                this.office2003ButtonEnd = System.Drawing.Color.FromArgb(177, 192, 140);
                this.office2003Border = System.Drawing.Color.FromArgb(96, 128, 88);
                this.office2003BackStart = System.Drawing.Color.FromArgb(230, 234, 208);
                this.office2003BackEnd = System.Drawing.Color.FromArgb(217, 227, 187);
            }
            else if (highlight.R == 178 && highlight.G == 180 && highlight.B == 191)
            {
                this.office2003ButtonStart = System.Drawing.Color.FromArgb(225, 226, 236);
                this.office2003ButtonEnd = System.Drawing.Color.FromArgb(149, 147, 177);
                this.office2003Border = System.Drawing.Color.FromArgb(124, 124, 148);
                this.office2003BackStart = System.Drawing.Color.FromArgb(227, 227, 236);
                this.office2003BackEnd = System.Drawing.Color.FromArgb(212, 213, 229);
            }
            this.hotStart = System.Drawing.Color.FromArgb(255, 255, 220);
            this.hotEnd = System.Drawing.Color.FromArgb(247, 192, 91);
            this.pressedStart = System.Drawing.Color.FromArgb(232, 127, 8);
            this.pressedEnd = System.Drawing.Color.FromArgb(247, 218, 124);
            this.checkedStart = System.Drawing.Color.FromArgb(251, 230, 148);
            this.checkedEnd = System.Drawing.Color.FromArgb(238, 149, 21);
        }

        /// <summary>
        /// Each cached pen is disposed and set to null, so a second call does nothing. The next
        /// Get*Pen call builds a fresh pen from the current color fields.
        /// </summary>
        public void DisposePens()
        {
            if (this.buttonBorderPen != null)
            {
                this.buttonBorderPen.Dispose();
                this.buttonBorderPen = null;
            }
            if (this.shadowPen != null)
            {
                this.shadowPen.Dispose();
                this.shadowPen = null;
            }
            if (this.darkPen != null)
            {
                this.darkPen.Dispose();
                this.darkPen = null;
            }
            if (this.lightPen != null)
            {
                this.lightPen.Dispose();
                this.lightPen = null;
            }
            if (this.darkDarkPen != null)
            {
                this.darkDarkPen.Dispose();
                this.darkDarkPen = null;
            }
        }

        /// <summary>
        /// Returns null for a zero width or height, so LinearGradientBrush never receives an empty
        /// rectangle, and callers must check for null. Otherwise the caller owns the returned brush
        /// and must dispose it. Office2003 uses the stored background pair; other styles blend
        /// lightColor with buttonFace and buttonFace with borderHint through
        /// PaintHelper.BlendColors.
        /// </summary>
        public System.Drawing.Brush CreateBackgroundBrush(System.Drawing.Rectangle bounds, VisualStyle style, float angle)
        {
            System.Drawing.Brush brush = null;
            if (bounds.Width == 0 || bounds.Height == 0)
            {
                return null;
            }
            if (style == VisualStyle.Office2003)
            {
                brush = new System.Drawing.Drawing2D.LinearGradientBrush(bounds,
                this.office2003BackStart, this.office2003BackEnd, angle);
            }
            else
            {
                brush = new System.Drawing.Drawing2D.LinearGradientBrush(bounds,
                 PaintHelper.BlendColors(this.lightColor, this.buttonFace, 0.75f), PaintHelper.BlendColors(this.buttonFace, this.borderHint, 0.95f), angle);
            }
            return brush;
        }

        /// <summary>
        /// The pressed brush below uses the same two colors with start and end swapped, so a
        /// pressed button shows the normal gradient reversed. The caller owns both brushes, and
        /// DrawButtonBackground disposes them after filling.
        /// </summary>
        public System.Drawing.Brush CreateNormalBrush(System.Drawing.Rectangle bounds, float angle)
        {
            System.Drawing.Brush brush = new System.Drawing.Drawing2D.LinearGradientBrush(bounds, this.lightColor, this.buttonFace, angle);
            return brush;
        }

        public System.Drawing.Brush CreatePressedBrush(System.Drawing.Rectangle bounds, float angle)
        {
            System.Drawing.Brush brush = new System.Drawing.Drawing2D.LinearGradientBrush(bounds, this.buttonFace, this.lightColor, angle);
            return brush;
        }

        /// <summary>
        /// Each getter builds its pen on first use and returns the same instance afterwards until
        /// DisposePens. Color field changes made after creation do not reach an existing pen.
        /// </summary>
        public Pen GetButtonBorderPen()
        {
            if (this.buttonBorderPen == null)
            {
                this.buttonBorderPen = new Pen(this.buttonBorderHint);
            }
            return this.buttonBorderPen;
        }

        public Pen GetShadowPen()
        {
            if (this.shadowPen == null)
            {
                this.shadowPen = new Pen(PaintHelper.BlendColors(this.buttonFace, this.borderHint, 0.75f));
            }
            return this.shadowPen;
        }

        public Pen GetLightPen()
        {
            if (this.lightPen == null)
            {
                this.lightPen = new Pen(this.lightColor);
            }
            return this.lightPen;
        }

        /// <summary>
        /// The dark and dark-dark pens differ only in the blend factor between darkColor and
        /// buttonFace, 0.35 versus 0.1.
        /// </summary>
        public Pen GetDarkPen()
        {
            if (this.darkPen == null)
            {
                this.darkPen = new Pen(PaintHelper.BlendColors(this.darkColor, this.buttonFace, 0.35f));
            }
            return this.darkPen;
        }

        public Pen GetDarkDarkPen()
        {
            if (this.darkDarkPen == null)
            {
                this.darkDarkPen = new Pen(PaintHelper.BlendColors(this.darkColor, this.buttonFace, 0.1f));
            }
            return this.darkDarkPen;
        }

        /// <summary>
        /// Maps the flags to a visual-style state for part 1 of the SCROLLBAR class, using states 1
        /// to 4 for this arrow. The checks run disabled, then pressed, then hot, so disabled wins;
        /// for example hot and pressed together give 3, not 2.
        /// </summary>
        public void DrawUpArrow(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool hot, bool pressed, bool disabled)
        {
            int state = 1;
            if (disabled)
                state = 4;
            else if (pressed)
                state = 3;
            else if (hot)
                state = 2;
            this.DrawScrollBarPart(graphics, bounds, 1, state);
        }

        /// <summary>
        /// Same ladder offset to states 5 to 8: normal 5, hot 6, pressed 7, disabled 8.
        /// </summary>
        public void DrawDownArrow(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool hot, bool pressed, bool disabled)
        {
            int state = 5;
            if (disabled)
                state = 8;
            else if (pressed)
                state = 7;
            else if (hot)
                state = 6;
            this.DrawScrollBarPart(graphics, bounds, 1, state);
        }

        /// <summary>
        /// Opens the SCROLLBAR theme class on each call and closes it at the end, so nothing is
        /// cached between arrows. The HDC taken from graphics must be released before the Graphics
        /// is used again. The release runs under an UnmanagedCode assert that is reverted in
        /// finally.
        /// </summary>
        public void DrawScrollBarPart(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, int part, int state)
        {
            IntPtr theme = NativeMethods.OpenThemeData(IntPtr.Zero, "SCROLLBAR");
            IntPtr hdc = graphics.GetHdc();
            NativeMethods.RECT rect = NativeMethods.RECT.FromRectangle(bounds);
            NativeMethods.DrawThemeBackground(theme, hdc, part, state, rect, rect);
            
            System.Security.Permissions.SecurityPermission permission = new System.Security.Permissions.SecurityPermission
                (System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode);
            permission.Assert();
            
            try
            {
                graphics.ReleaseHdc(hdc);
            }
            finally
            {
                System.Security.CodeAccessPermission.RevertAssert();
            }
            NativeMethods.CloseThemeData(ref theme);
        }

        /// <summary>
        /// States 13 to 16 with the same priority; a disabled arrow draws state 16 whatever hot and
        /// pressed say.
        /// </summary>
        public void DrawRightArrow(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool hot, bool pressed, bool disabled)
        {
            int state = 13;
            if (disabled)
                state = 16;
            else if (pressed)
                state = 15;
            else if (hot)
                state = 14;
            this.DrawScrollBarPart(graphics, bounds, 1, state);
        }

        /// <summary>
        /// States 9 to 12; for example pressed alone gives 11, and hot alone gives 10.
        /// </summary>
        public void DrawLeftArrow(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool hot, bool pressed, bool disabled)
        {
            int state = 9;
            if (disabled)
                state = 12;
            else if (pressed)
                state = 11;
            else if (hot)
                state = 10;

            this.DrawScrollBarPart(graphics, bounds, 1, state);

        }
        /// <summary>
        /// Fills bounds with one of three horizontal gradients and outlines it with
        /// office2003Border. Hot and selected give the pressed pair, hot alone the hot pair, and
        /// selected alone the checked pair. With neither flag, or with a zero or negative width or
        /// height, nothing is drawn, not even the border. The brush and pen are disposed here.
        /// </summary>
        public void DrawHighlight(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool hot, bool selected)
        {
            System.Drawing.Drawing2D.LinearGradientBrush brush = null;

            if (bounds.Width > 0 && bounds.Height > 0)
            {
                if (hot && selected != false)
                {
                    brush = new LinearGradientBrush(bounds, this.pressedStart, this.pressedEnd, LinearGradientMode.Horizontal);
                }
                else if (hot)
                {
                    brush = new LinearGradientBrush(bounds, this.hotStart, this.hotEnd, LinearGradientMode.Horizontal);
                }
                else if (selected)
                    brush = new LinearGradientBrush(bounds, this.checkedStart, this.checkedEnd, LinearGradientMode.Horizontal);
                if (brush != null)
                {
                    graphics.FillRectangle(brush, bounds);
                    brush.Dispose();
                    brush = null;
                    System.Drawing.Pen borderPen = new System.Drawing.Pen(this.office2003Border);

                    PaintHelper.DrawBorder(graphics, borderPen, bounds);
                    borderPen.Dispose();
                    borderPen = null;
                }
            }
        }

        /// <summary>
        /// Draws the button background first, then centers a 15 by 15 box in bounds and draws the
        /// arrow image for scrollType in it. For a 25 by 21 button at (0,0), the box sits at
        /// ((25-15)/2, (21-15)/2) = (5,3). A disabled arrow is recolored with darkColor instead of
        /// arrowColor. A scrollType with no case in the switch draws only the background.
        /// </summary>
        public void DrawScrollButton(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, ScrollType scrollType, VisualStyle style, bool pressed, bool hot, bool enabled, System.Drawing.Color arrowColor, float angle, BorderFlags borders)
        {
            this.DrawButtonBackground(graphics, bounds, style, angle, hot, pressed, borders);

            bounds = new System.Drawing.Rectangle((bounds.Width - 15) / 2 + bounds.Left, (bounds.Height - 15) / 2 + bounds.Top, 15, 15);

            switch (scrollType)
            {

                case ScrollType.Down:
                    if (!enabled)
                        this.DrawRemappedImage(graphics, this.downArrowImage, bounds, this.darkColor);
                    else
                        this.DrawRemappedImage(graphics, this.downArrowImage, bounds, arrowColor);
                    break;
                case ScrollType.Up:
                    if (!enabled)
                        this.DrawRemappedImage(graphics, this.upArrowImage, bounds, this.darkColor);
                    else
                        this.DrawRemappedImage(graphics, this.upArrowImage, bounds, arrowColor);
                    break;
                case ScrollType.Left:
                    if (!enabled)
                        this.DrawRemappedImage(graphics, this.leftArrowImage, bounds, this.darkColor);
                    else
                        this.DrawRemappedImage(graphics, this.leftArrowImage, bounds, arrowColor);
                    break;
                case ScrollType.Right:
                    if (!enabled)
                        this.DrawRemappedImage(graphics, this.rightArrowImage, bounds, this.darkColor);
                    else
                        this.DrawRemappedImage(graphics, this.rightArrowImage, bounds, arrowColor);
                    break;
            }
 
        }

        /// <summary>
        /// Draws the background first, then at most one image, then text. An icon takes precedence
        /// over image when both are given, and either is skipped when imageBounds has zero or
        /// negative width. Disabled images are scaled to imageBounds.Size in a temporary bitmap and
        /// drawn greyed by ControlPaint.DrawImageDisabled against buttonFace. Text is drawn only
        /// when enabled, showText is set, textBounds has positive width and textBrush is not null,
        /// so a disabled button shows no text.
        /// </summary>
        public void DrawButton(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, System.Drawing.Rectangle imageBounds, System.Drawing.Rectangle textBounds, System.Drawing.Font font, string text, bool hot, bool pressed, System.Drawing.Image image, System.Drawing.Icon icon, bool enabled, System.Drawing.StringFormat format, System.Drawing.Brush textBrush, float angle, bool showText, VisualStyle style, BorderFlags borders)
        {
            this.DrawButtonBackground(graphics, bounds, style, angle, hot, pressed, borders);

            if (icon != null && imageBounds.Width > 0)
            {
                if (enabled)
                {
                    graphics.DrawIcon(icon, imageBounds);
                }
                else
                {
                    System.Drawing.Bitmap iconBitmap = new Bitmap(icon.ToBitmap(), imageBounds.Size);
                    ControlPaint.DrawImageDisabled(graphics, iconBitmap, imageBounds.X, imageBounds.Y, this.buttonFace);
                    iconBitmap.Dispose();
                    iconBitmap = null;
                }
            }
            else if (image != null && imageBounds.Width > 0)
            {
                // The clip is narrowed to imageBounds so the image cannot paint outside it. The
                // previous clip is put back afterwards, and the temporary region is disposed.
                System.Drawing.Region imageRegion = new System.Drawing.Region(imageBounds);
                System.Drawing.Region oldClip = graphics.Clip;
                graphics.Clip = imageRegion;

                if (enabled)
                {
                    graphics.DrawImage(image, imageBounds);
                }
                else
                {
                    System.Drawing.Bitmap imageBitmap = new Bitmap(image, imageBounds.Size);
                    ControlPaint.DrawImageDisabled(graphics, imageBitmap, imageBounds.X, imageBounds.Y, this.buttonFace);
                    imageBitmap.Dispose();
                    imageBitmap = null;
                }
                graphics.Clip = oldClip;
                imageRegion.Dispose();
                imageRegion = null;
            }

            if (text != null && text.Length > 0)
            {
                if (enabled)
                {
                    if (showText && textBounds.Width > 0 && textBrush != null)
                    {
                        graphics.DrawString(text, font, textBrush, textBounds, format);
                    }
                }
            }
        }


        /// <summary>
        /// Fills bounds with the gradient for the current state, then draws the edges.
        /// VisualStyle.Office2003 checks hot before pressed, so hot and pressed together show the
        /// hot pair, and its edges come from PaintHelper.DrawBorder, limited to the borders flags.
        /// Other styles use CreateNormalBrush or CreatePressedBrush and draw 3D edge lines by hand,
        /// with pressed taking priority over hot. The brush is disposed right after the fill.
        /// </summary>
        private void DrawButtonBackground(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, VisualStyle style, float angle, bool hot, bool pressed, BorderFlags borders)
        {

            System.Drawing.Brush brush = null;
            if (style == VisualStyle.Office2003)
            {
                if (hot)
                {
                    brush = new LinearGradientBrush(bounds,
                    this.hotStart, this.hotEnd, angle);
                }
                else if (pressed)
                {
                    brush = new LinearGradientBrush(bounds,
                    this.pressedStart, this.pressedEnd, angle);
                }
                else
                {
                    brush = new LinearGradientBrush(bounds,
                   this.office2003ButtonStart, this.office2003ButtonEnd, angle);
                }
            }
            else
            {
                if (pressed)
                    brush = this.CreatePressedBrush(bounds, angle);
                else
                    brush = this.CreateNormalBrush(bounds, angle);
            }
            graphics.FillRectangle(brush, bounds);
            brush.Dispose();
            brush = null;
            // Each branch draws its lines inside the previous ring by shrinking bounds as it goes.
            // Right - 1 and Bottom - 1 are used because Rectangle.Right and Bottom lie one pixel
            // past the last column and row.
            if (style != VisualStyle.Office2003)
            {
                // Pressed gets only a shadow on the bottom and right edges, with no light edge.
                if (pressed)
                {

                    graphics.DrawLine(this.GetShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.GetShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);

                    bounds.Inflate(-2, -2);
                }
                else if (hot)
                {
                    // The gradient rectangle starts one pixel above bounds and is one pixel
                    // taller. The pen built from it fades vertically (angle 90) from a blend of
                    // lightColor and accentHint to a blend of Red and accentHint. Both the pen and
                    // the brush it wraps are disposed at the end of this branch.
                    brush = new System.Drawing.Drawing2D.LinearGradientBrush(new System.Drawing.Rectangle(bounds.X, bounds.Y - 1, bounds.Width, bounds.Height + 1)
                    , PaintHelper.BlendColors(this.lightColor, this.accentHint, 0.5f), PaintHelper.BlendColors(System.Drawing.Color.Red, this.accentHint, 0.35f), 90);
                    System.Drawing.Pen hotPen = new System.Drawing.Pen(brush);
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);

                    graphics.DrawLine(this.GetShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.GetShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Inflate(-1, -1);
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(hotPen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);

                    bounds.Width -= 1;
                    bounds.Height -= 1;
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Top, bounds.Right - 2, bounds.Top);
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top + 1);
                    graphics.DrawLine(hotPen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(hotPen, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    hotPen.Dispose();

                    brush.Dispose();

                    bounds.Width -= 1;
                    bounds.Height -= 1;
                }
                else
                {
                    // Normal raised edge: light on the left and top and shadow on the bottom and
                    // right. One pixel inward comes a dark line, and one pixel further a dark-dark
                    // line, both on the bottom and right only, giving three rings of depth on
                    // those two sides.
                    graphics.DrawLine(this.GetLightPen(), bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
                    graphics.DrawLine(this.GetLightPen(), bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);

                    graphics.DrawLine(this.GetShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.GetShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);

                    bounds.Inflate(-1, -1);

                    graphics.DrawLine(this.GetDarkPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.GetDarkPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);

                    bounds.Width -= 1;
                    bounds.Height -= 1;

                    graphics.DrawLine(this.GetDarkDarkPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.GetDarkDarkPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);

                    bounds.Width -= 1;
                    bounds.Height -= 1;
                }
            }
            else
            {
                // This border pen is created and disposed on every call, unlike the cached pens
                // above.
                System.Drawing.Pen borderPen = new System.Drawing.Pen(this.office2003Border);
                bounds = PaintHelper.DrawBorder(graphics, borderPen, bounds, borders);
                borderPen.Dispose();
                borderPen = null;
            }
        }

        /// <summary>
        /// Recolors exactly opaque black pixels (Color.Black) to color and draws the image at its
        /// own pixel size, centered in bounds. For 15 by 15 bounds at (10,20) and a 7 by 4 image,
        /// the image lands at (10 + 8/2, 20 + 11/2) = (14,25) using integer division. An image
        /// larger than bounds gets a negative offset and overhangs it.
        /// </summary>
        public void DrawRemappedImage(System.Drawing.Graphics graphics, Image image, System.Drawing.Rectangle bounds, System.Drawing.Color color)
        {
            System.Drawing.Imaging.ImageAttributes attributes = new ImageAttributes();
            System.Drawing.Imaging.ColorMap colorMap = new ColorMap();
            colorMap.NewColor = color;
            colorMap.OldColor = System.Drawing.Color.Black;
            System.Drawing.Imaging.ColorMap[] remapTable;
            System.Drawing.Rectangle destination;
            System.Drawing.Imaging.ColorMap[] maps = new System.Drawing.Imaging.ColorMap[1];
            maps[0] = colorMap;
            remapTable = maps;
            attributes.SetRemapTable(remapTable);
            destination = new System.Drawing.Rectangle(bounds.Left + (bounds.Width - image.Width) / 2, bounds.Top + (bounds.Height - image.Height) /
            2, image.Width, image.Height);
            graphics.DrawImage(image, destination, 0, 0, image.Width, image.Height, System.Drawing.GraphicsUnit.Pixel, attributes);
        }
    }
}
