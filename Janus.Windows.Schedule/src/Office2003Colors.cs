/*
 * Builds a palette from visual-style theme data and draws header-style cells with it. The
 * constructor reads several colours through NativeMethods theme calls. It then picks one of three
 * fixed header palettes by an exact RGB match on one theme colour. The pen and brush getters
 * create their objects lazily from those colours and keep them until ReleaseResources disposes
 * them. Each DrawCell overload first calls DrawCellBackground, which paints the face and edges and
 * returns the rectangle left inside the border. It then places an optional image and draws the
 * text in whatever space remains.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Design;

namespace Janus.Windows.Schedule
{
    internal class Office2003Colors
    {
        internal Color watermarkColor;
        internal Color faceColor;
        internal Color shadowColor;
        internal Color lightColor;
        internal Color darkColor;
        internal Color fillColor;
        internal Color hotColor;
        internal Color highlightColor;
        internal Color selectedDayColor;
        internal Color monthHeaderColor;
        /// <summary>
        /// selectedStartColor and selectedEndColor are the top and bottom of the gradient that
        /// DrawCell paints over a selected cell; selectedBorderColor draws that cell's bottom line.
        /// </summary>
        private Color selectedStartColor = Color.FromArgb(239, 226, 188);
        private Color selectedEndColor = Color.FromArgb(248, 206, 106);
        internal Color selectedBorderColor = Color.FromArgb(187, 85, 3);
        internal Color borderColor;
        internal Color o;
        internal Color headerStartColor;
        internal Color headerEndColor;
        internal Color r;
        /// <summary>
        /// These are filled on first use by the matching getters and disposed and nulled by
        /// ReleaseResources; a getter called after a release builds a new object.
        /// </summary>
        private Pen highlightPen;
        private Pen shadowPen;
        private Pen lightPen;
        private Pen innerShadowPen;
        private Pen innerDarkPen;
        private Brush fillBrush;
        private Image leftImage;
        private Image rightImage;

        /// <summary>
        /// The color argument is stored as fillColor unchanged, and FillBrush uses it. The other
        /// colours come from theme data or SystemColors.
        /// </summary>
        public Office2003Colors(Image leftImage, Image rightImage, Color color)
        {
            this.rightImage = rightImage;
            this.leftImage = leftImage;
            // Each theme handle is read and then closed before the next is opened, so only one is
            // held at a time. The single int i serves as the out value for every GetThemeColor
            // call.
            IntPtr intPtr = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᒾᒽᒽᒸᒷ"));
            int i = NativeMethods.GetThemeSysColor(intPtr, 15);
            this.faceColor = ColorTranslator.FromOle(i);
            i = NativeMethods.GetThemeSysColor(intPtr, 18);
            this.fillColor = color;
            NativeMethods.GetThemeColor(intPtr, 1, 1, 0xeef, ref i);
            // The OLE value from the theme query replaces i before this line, so hotColor gets the
            // theme colour and never the raw value read from index 18.
            this.hotColor = ColorTranslator.FromOle(i);
            // lightColor and darkColor come from SystemColors rather than from the theme handle.
            this.lightColor = SystemColors.ControlLightLight;
            this.darkColor = SystemColors.ControlDark;
            NativeMethods.GetThemeColor(intPtr, 1, 1, 0xeee, ref i);
            this.shadowColor = ColorTranslator.FromOle(i);
            // color3 is read before the handle is closed, and its only use is to choose the
            // palette below.
            int color2 = NativeMethods.GetThemeSysColor(intPtr, 13);
            Color color3 = ColorTranslator.FromOle(color2);
            NativeMethods.CloseThemeData(ref intPtr);
            // watermarkColor and highlightColor each come from their own short-lived theme handle,
            // opened with a different class string.
            intPtr = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒮᓁᒹᒵᒸᒻᒮᒻᒫᒪᒻ"));
            NativeMethods.GetThemeColor(intPtr, 1, 1, 0xee2, ref i);
            this.watermarkColor = ColorTranslator.FromOle(i);
            NativeMethods.CloseThemeData(ref intPtr);
            intPtr = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒬᓘᓖᓋᓘᒫᓘᓡ"));
            NativeMethods.GetThemeColor(intPtr, 1, 1, 0xed9, ref i);
            this.highlightColor = ColorTranslator.FromOle(i);
            NativeMethods.CloseThemeData(ref intPtr);
            // The base colour picks one of three fixed palettes by exact RGB match; any other
            // colour leaves monthHeaderColor, headerStartColor, headerEndColor, r, borderColor and
            // o as default (empty) colours, so the Office2003 path then paints with them.
            if (color3.R == 0x31 && color3.G == 0x6a && color3.B == 0xc5)
            {
                this.monthHeaderColor = Color.FromArgb(0x9e, 190, 0xf5);
                this.headerStartColor = Color.FromArgb(0xea, 0xf2, 0xfd);
                this.headerEndColor = Color.FromArgb(160, 0xbf, 0xf5);
                this.r = Color.FromArgb(0x90, 0x99, 0xae);
                this.borderColor = Color.FromArgb(0x7b, 0xa4, 0xe0);
                this.o = Color.FromArgb(0, 0x2d, 150);
            }
            else if (color3.R == 0x93 && color3.G == 160 && color3.B == 0x70)
            {
                this.monthHeaderColor = Color.FromArgb(0xd9, 0xd9, 0xa7);
                this.headerStartColor = Color.FromArgb(0xf2, 0xf1, 0xe4);
                this.headerEndColor = Color.FromArgb(0xda, 0xda, 170);
                this.r = Color.FromArgb(0x97, 160, 0x7b);
                this.borderColor = Color.FromArgb(0xbb, 0xc3, 0x95);
                this.o = Color.FromArgb(0x60, 0x80, 0x58);
            }
            else if (color3.R == 0xb2 && color3.G == 180 && color3.B == 0xbf)
            {
                this.monthHeaderColor = Color.FromArgb(0xd7, 0xd7, 0xe5);
                this.headerStartColor = Color.FromArgb(0xf0, 240, 0xf8);
                this.headerEndColor = Color.FromArgb(0xae, 0xac, 0xc3);
                this.r = Color.FromArgb(0x9b, 0x9a, 0xb3);
                this.borderColor = Color.FromArgb(0x7c, 0x7c, 0x94);
                this.o = Color.FromArgb(0x7c, 0x7c, 0x94);
            }
            // selectedDayColor is set outside the palette checks, so it gets the same value whatever the theme.
            this.selectedDayColor = Color.FromArgb(0xfb, 230, 0x94);
        }

        /// <summary>
        /// Returns the palette border colour for the three recognised base colours, matching borderColor
        /// in the constructor for the first; any other colour falls back to SystemColors.ControlDark.
        /// </summary>
        public static Color GetPaletteBorderColor()
        {
            // Reads the same theme colour that the constructor uses for its palette test, with its
            // own handle opened and closed here, so no instance is needed.
            IntPtr intPtr = NativeMethods.OpenThemeData(IntPtr.Zero, global::b.a("ᒫᒾᒽᒽᒸᒷ"));
            int col = NativeMethods.GetThemeSysColor(intPtr, 13);
            Color color = ColorTranslator.FromOle(col);
            NativeMethods.CloseThemeData(ref intPtr);
            if (color.R == 0x31 && color.G == 0x6a && color.B == 0xc5)
            {
                return Color.FromArgb(0x7b, 0xa4, 0xe0);
            }
            if (color.R == 0x93 && color.G == 160 && color.B == 0x70)
            {
                return Color.FromArgb(0xb5, 0xc4, 0x8f);
            }
            if (color.R == 0xb2 && color.G == 180 && color.B == 0xbf)
            {
                return Color.FromArgb(0xa5, 0xa4, 0xbd);
            }
            return SystemColors.ControlDark;
        }

        /// <summary>
        /// Disposes each cached pen and the fill brush and then nulls its field, so a second call
        /// does nothing. Colours and images are left as they are.
        /// </summary>
        public void ReleaseResources()
        {
            if (this.highlightPen != null)
            {
                this.highlightPen.Dispose();
                this.highlightPen = null;
            }
            if (this.shadowPen != null)
            {
                this.shadowPen.Dispose();
                this.shadowPen = null;
            }
            if (this.innerShadowPen != null)
            {
                this.innerShadowPen.Dispose();
                this.innerShadowPen = null;
            }
            if (this.fillBrush != null)
            {
                this.fillBrush.Dispose();
                this.fillBrush = null;
            }
            if (this.lightPen != null)
            {
                this.lightPen.Dispose();
                this.lightPen = null;
            }
            if (this.innerDarkPen != null)
            {
                this.innerDarkPen.Dispose();
                this.innerDarkPen = null;
            }
        }

        /// <summary>
        /// LinearGradientBrush rejects an empty rectangle, so a zero or negative width or height
        /// falls back to a solid faceColor brush. The caller owns the returned brush and must
        /// dispose it, as DrawCellBackground does.
        /// </summary>
        public Brush GetFaceBrush(Rectangle bounds, float angle)
        {
            if (bounds.Width > 0 && bounds.Height > 0)
            {
                return new LinearGradientBrush(bounds, this.lightColor, this.faceColor, angle);
            }
            return new SolidBrush(this.faceColor);
        }

        /// <summary>
        /// Uses the same colours as GetFaceBrush at 90 degrees but swapped, so the gradient runs
        /// from faceColor at the top to lightColor at the bottom.
        /// </summary>
        public Brush GetPressedFaceBrush(Rectangle bounds)
        {
            Brush brush;
            if (bounds.Width > 0 && bounds.Height > 0)
            {
                brush = new LinearGradientBrush(bounds, this.faceColor, this.lightColor, 90f);
            }
            else
            {
                brush = new SolidBrush(this.faceColor);
            }
            return brush;
        }

        /// <summary>
        /// The start colour is the midpoint between faceColor and darkColor, for example a 0.5 blend of two
        /// channels at 200 and 100 gives 150.
        /// </summary>
        public Brush GetShadedFaceBrush(Rectangle bounds)
        {
            Brush brush;
            if (bounds.Width > 0 && bounds.Height > 0)
            {
                // The brush starts at the blend at the top and ends at darkColor at the bottom, so
                // the face darkens downward.
                brush = new LinearGradientBrush(bounds, Utilities.BlendColors(this.faceColor, this.darkColor, 0.5f), this.darkColor, 90f);
            }
            else
            {
                brush = new SolidBrush(this.faceColor);
            }
            return brush;
        }

        /// <summary>
        /// The pens and brush below are created once and cached. Callers must not dispose them;
        /// ReleaseResources releases them.
        /// </summary>
        public Pen HighlightPen()
        {
            // A colour field is read only when its pen is first created, so a later change to
            // highlightColor has no effect until ReleaseResources clears the cached pen.
            if (this.highlightPen == null)
            {
                this.highlightPen = new Pen(this.highlightColor);
            }
            return this.highlightPen;
        }

        public Pen ShadowPen()
        {
            if (this.shadowPen == null)
            {
                // The colour is a 0.75-weight blend of faceColor and shadowColor, fixed when the
                // pen is first built.
                this.shadowPen = new Pen(Utilities.BlendColors(this.faceColor, this.shadowColor, 0.75f));
            }
            return this.shadowPen;
        }

        public Pen LightPen()
        {
            if (this.lightPen == null)
            {
                this.lightPen = new Pen(this.lightColor);
            }
            return this.lightPen;
        }

        public Pen InnerShadowPen()
        {
            if (this.innerShadowPen == null)
            {
                this.innerShadowPen = new Pen(Utilities.BlendColors(this.darkColor, this.faceColor, 0.35f));
            }
            return this.innerShadowPen;
        }

        public Pen InnerDarkPen()
        {
            if (this.innerDarkPen == null)
            {
                this.innerDarkPen = new Pen(Utilities.BlendColors(this.darkColor, this.faceColor, 0.1f));
            }
            return this.innerDarkPen;
        }

        public Brush FillBrush()
        {
            if (this.fillBrush == null)
            {
                this.fillBrush = new SolidBrush(this.fillColor);
            }
            return this.fillBrush;
        }

        /// <summary>
        /// Draws the image at its natural size, centred in bounds, and remaps exactly black pixels
        /// to newColor; near-black pixels keep their colour. For example, a 16x16 image in 40x20
        /// bounds at (0,0) lands at (12,2). An image larger than bounds gets a negative offset and
        /// spills over both sides.
        /// </summary>
        public void DrawImageInColor(Graphics graphics, Image image, Rectangle bounds, Color newColor)
        {
            ImageAttributes imageAttributes = new ImageAttributes();
            ColorMap colorMap = new ColorMap();
            colorMap.NewColor = newColor;
            colorMap.OldColor = Color.Black;
            imageAttributes.SetRemapTable(new ColorMap[] { colorMap });
            Rectangle destRect = new Rectangle(bounds.Left + (bounds.Width - image.Width) / 2, bounds.Top + (bounds.Height - image.Height) / 2, image.Width, image.Height);
            graphics.DrawImage(image, destRect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, imageAttributes);
            imageAttributes.Dispose();
            imageAttributes = null;
        }

        /// <summary>
        /// Paints the background and border and returns the rectangle left for content. In the
        /// Office2003 style the bounds come back unchanged. In the other style they shrink by the
        /// border drawn. A pressed 100x20 cell at (0,0) returns 96x16 at (2,2). A hot or plain cell
        /// returns 96x16 at (1,1), after an inset of 1 and then two one-pixel cuts to width and
        /// height.
        /// </summary>
        private Rectangle DrawCellBackground(Graphics graphics, Rectangle bounds, bool hot, bool pressed, VisualStyle visualStyle, BorderFlags borderFlags)
        {
            Brush brush;
            if (visualStyle == VisualStyle.Office2003)
            {
                // The height grows by one only while the brush is built, so the gradient spans one
                // row past the filled area; the fill uses the original height.
                bounds.Height++;
                brush = new LinearGradientBrush(bounds, this.headerStartColor, this.headerEndColor, 90f);
                bounds.Height--;
                graphics.FillRectangle(brush, bounds);
                Pen pen = new Pen(this.borderColor);
                // The left and top edges use the ControlLightLight system pen, and the bottom and
                // right use borderColor. The left line is inset 4 pixels at each end; the right
                // line is inset 3 at the top and 5 at the bottom.
                if ((borderFlags & BorderFlags.Left) != 0)
                {
                    graphics.DrawLine(SystemPens.ControlLightLight, bounds.Left, bounds.Top + 4, bounds.Left, bounds.Bottom - 4);
                }
                if ((borderFlags & BorderFlags.Top) != 0)
                {
                    graphics.DrawLine(SystemPens.ControlLightLight, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
                }
                if ((borderFlags & BorderFlags.Bottom) != 0)
                {
                    graphics.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                }
                if ((borderFlags & BorderFlags.Right) != 0)
                {
                    graphics.DrawLine(pen, bounds.Right - 1, bounds.Top + 3, bounds.Right - 1, bounds.Bottom - 5);
                }
                pen.Dispose();
                pen = null;
                brush.Dispose();
                brush = null;
            }
            else
            {
                // Brushes from these getters are new objects each call, so they are disposed right
                // after the fill, unlike the cached pens used below.
                if (pressed)
                {
                    brush = this.GetPressedFaceBrush(bounds);
                }
                else
                {
                    brush = this.GetFaceBrush(bounds, 90f);
                }
                graphics.FillRectangle(brush, bounds);
                brush.Dispose();
                brush = null;
                // A pressed cell gets only bottom and right shadow lines, then a 2-pixel inset all
                // round.
                if (pressed)
                {
                    graphics.DrawLine(this.ShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.ShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Inflate(-2, -2);
                }
                else if (hot)
                {
                    // The hot edges use a pen made from a gradient brush over the bounds extended
                    // one row upward. The top of that gradient is an even blend of lightColor and
                    // hotColor; the bottom is a 0.35-weight blend of Color.Red and hotColor. The
                    // pen and brush are local and disposed at the end of this branch.
                    brush = new LinearGradientBrush(new Rectangle(bounds.X, bounds.Y - 1, bounds.Width, bounds.Height + 1), Utilities.BlendColors(this.lightColor, this.hotColor, 0.5f), Utilities.BlendColors(Color.Red, this.hotColor, 0.35f), 90f);
                    Pen pen2 = new Pen(brush);
                    graphics.DrawLine(pen2, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
                    graphics.DrawLine(pen2, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
                    graphics.DrawLine(this.ShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.ShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    // Each step inward draws the next ring: the outer edges at the original
                    // bounds, then a ring after the 1-pixel inset, then another after width and
                    // height each lose one.
                    bounds.Inflate(-1, -1);
                    graphics.DrawLine(pen2, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(pen2, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Width--;
                    bounds.Height--;
                    graphics.DrawLine(pen2, bounds.Left, bounds.Top, bounds.Right - 2, bounds.Top);
                    graphics.DrawLine(pen2, bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top + 1);
                    graphics.DrawLine(pen2, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(pen2, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    pen2.Dispose();
                    brush.Dispose();
                    bounds.Width--;
                    bounds.Height--;
                }
                else
                {
                    // A plain cell gets a three-ring bevel: light top and left with shadow bottom
                    // and right, then an inner shadow line and an innermost dark line on the
                    // bottom and right.
                    graphics.DrawLine(this.LightPen(), bounds.Left, bounds.Bottom - 1, bounds.Left, bounds.Top);
                    graphics.DrawLine(this.LightPen(), bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top);
                    graphics.DrawLine(this.ShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.ShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Inflate(-1, -1);
                    graphics.DrawLine(this.InnerShadowPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.InnerShadowPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Width--;
                    bounds.Height--;
                    graphics.DrawLine(this.InnerDarkPen(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1);
                    graphics.DrawLine(this.InnerDarkPen(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1);
                    bounds.Width--;
                    bounds.Height--;
                }
            }
            return bounds;
        }

        /// <summary>
        /// Forwards to the overload with drawText set to true.
        /// </summary>
        public void DrawCell(Graphics graphics, Rectangle cellBounds, Font font, string text, bool hot, bool pressed, StringFormat stringFormat, Brush brush, Image image, bool selected, VisualStyle visualStyle, BorderFlags borderFlags)
        {
            this.DrawCell(graphics, cellBounds, font, text, hot, pressed, stringFormat, true, brush, image, selected, visualStyle, borderFlags);
        }

        /// <summary>
        /// Lays out with the caller's imageBounds and textBounds; the inner rectangle returned by
        /// DrawCellBackground is not used for placement here. The return value is the left edge of
        /// the text area after any image shift.
        /// </summary>
        public int DrawCell(Graphics graphics, Rectangle cellBounds, Font font, string text, bool hot, bool pressed, StringFormat stringFormat, Brush brush, Image image, Rectangle imageBounds, Rectangle textBounds, VisualStyle visualStyle, BorderFlags borderFlags)
        {
            cellBounds = this.DrawCellBackground(graphics, cellBounds, hot, pressed, visualStyle, borderFlags);
            if (image != null)
            {
                graphics.DrawImageUnscaled(image, imageBounds);
                // The text area's left edge moves to 5 pixels past the image while its right edge
                // stays put. For example, textBounds X=10 W=100 with an image at left 10 and width
                // 16 gives X=31 and W=79. If that leaves no width, the text is skipped below.
                textBounds.Width -= imageBounds.Left + image.Width + 5 - textBounds.X;
                textBounds.X = imageBounds.Left + image.Width + 5;
            }
            if (text != null && text.Length > 0 && brush != null && textBounds.Width > 0)
            {
                graphics.DrawString(text, font, brush, textBounds, stringFormat);
            }
            return textBounds.X;
        }

        /// <summary>
        /// Draws in this order: background, then the selection overlay, then an image to the left
        /// of the text, then the text, all inside the inner rectangle from DrawCellBackground.
        /// </summary>
        public void DrawCell(Graphics graphics, Rectangle cellBounds, Font font, string text, bool hot, bool pressed, StringFormat stringFormat, bool drawText, Brush brush, Image image, bool selected, VisualStyle visualStyle, BorderFlags borderFlags)
        {
            cellBounds = this.DrawCellBackground(graphics, cellBounds, hot, pressed, visualStyle, borderFlags);
            // The selection gradient covers only the inner rectangle inside the border, with a
            // selectedBorderColor line on its bottom row.
            if (selected)
            {
                Brush brush2;
                Rectangle rectangle = cellBounds;
                rectangle.Height++;
                brush2 = new LinearGradientBrush(rectangle, this.selectedStartColor, this.selectedEndColor, 90f);
                rectangle.Height--;
                graphics.FillRectangle(brush2, rectangle);
                brush2.Dispose();
                brush2 = null;
                Pen pen = new Pen(this.selectedBorderColor);
                graphics.DrawLine(pen, rectangle.Left, rectangle.Bottom - 1, rectangle.Right - 1, rectangle.Bottom - 1);
                pen.Dispose();
                pen = null;
            }
            if (image != null)
            {
                // The text is measured, plus 2 pixels, to find where centred text would start, and
                // the image is put 6 pixels left of that point. If that spot is within 4 pixels of
                // the cell's left edge, the image goes at left + 4 instead. For example, with a
                // cell at left 0 and 100 wide and text 40 wide: width is 42, and imageLeft is 0 +
                // 29 - 6 = 23.
                int width = (int)graphics.MeasureString(text, font, 0, stringFormat).Width + 2;
                Rectangle rectangle2 = cellBounds;
                rectangle2.Width = image.Width;
                int imageLeft = cellBounds.Left + (cellBounds.Width - width) / 2 - 6;
                if (imageLeft < cellBounds.Left + 4)
                {
                    rectangle2.X += 4;
                }
                else
                {
                    rectangle2.X = imageLeft;
                }
                // Centres the image vertically; integer division drops half a pixel when the
                // height difference is odd.
                rectangle2.Y += (cellBounds.Height - image.Height) / 2;
                graphics.DrawImageUnscaled(image, rectangle2);
                // Continuing the example, a 16-wide image at 23 ends at 39, giving width 100 - 39
                // = 61 and X = 43.
                cellBounds.Width = cellBounds.Right - rectangle2.Right;
                cellBounds.X = rectangle2.Right + 4;
                // This sets Alignment on the caller's StringFormat object itself, so the change
                // stays after this call returns.
                stringFormat.Alignment = StringAlignment.Near;
            }
            if (drawText && brush != null && text != null && text.Length > 0 && cellBounds.Width > 0)
            {
                graphics.DrawString(text, font, brush, cellBounds, stringFormat);
            }
        }
    }
}
