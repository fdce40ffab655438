/*
 * Holds the colors and button appearance used to paint a scrollable control's scroll bars, and
 * draws the scroll buttons, arrows and end bars from them. Each color is paired with GDI+ pens and
 * brushes that stay null until a getter first asks for them. Changing a color disposes and nulls
 * the objects built from it and, when an owner control was supplied, asks the owner to invalidate
 * its scroll bar area. Setting the control color re-derives the dark, dark-dark, light and
 * light-light shades, and each shade setter drops the cached pen built from that shade. Two
 * DrawButton overloads temporarily replace four shade pen fields with pens built from a caller
 * color and restore them afterwards. Layout persistence writes only values that differ from their
 * system-color defaults and rebuilds the cached state after reading.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Represents the appearance of the scroll bars of a scrollable control.
    /// </summary>
    [System.ComponentModel.TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
    public class ScrollBarStyle : Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
    {
        /// <summary>
        /// Owning control, or null when the parameterless constructor was used. With no owner,
        /// ResetState does nothing, Themed reports true and FlatBorderColorPen falls back to a
        /// shade of the control color.
        /// </summary>
        private ScrollableBase scrollableControl;
        /// <summary>
        /// Button look. It starts at Light3D, which Serialize, ShouldSerialize and Reset also treat
        /// as the default.
        /// </summary>
        private Appearance buttonAppearance = Appearance.Light3D;
        /// <summary>
        /// Button face color. When it changes, ResetControlColorState recomputes the four shade
        /// fields below from it.
        /// </summary>
        private Color fControlColor = SystemColors.Control;
        /// <summary>
        /// Like every pen and brush field here, null means not yet created. The matching getter
        /// builds the object on first use, and the reset methods dispose it and set the field back
        /// to null.
        /// </summary>
        private SolidBrush fControlColorSolidBrush = null;
        /// <summary>
        /// Internal, so other types in the assembly can read it. Assigning it directly skips the
        /// CheckColor validation and the brush and pen reset that the ControlTextColor setter
        /// performs.
        /// </summary>
        internal Color fControlTextColor = SystemColors.ControlText;
        private Brush fControlTextColorBrush = null;
        private Pen fControlTextColorPen = null;
        /// <summary>
        /// Scroll track color. When it equals SystemColors.ScrollBar or has the same ARGB value as
        /// the control color, ScrollBackgroundBrush paints a checkerboard instead of a solid fill.
        /// </summary>
        private Color fScrollBarColor = SystemColors.ScrollBar;
        /// <summary>
        /// Holds either a TextureBrush or a SolidBrush, depending on that test.
        /// ResetScrollBarColorBrush and ResetState2 drop it.
        /// </summary>
        private Brush scrollBarBrush;
        /// <summary>
        /// The derived shades start at the system shades and change only through their internal
        /// setters, which ResetControlColorState calls.
        /// </summary>
        private Color fControlLight = SystemColors.ControlLight;
        private Pen fControlLightPen = null;
        private Color fControlLightLight = SystemColors.ControlLightLight;
        /// <summary>
        /// Only ResetState2 disposes this pen. Until that runs, the pen keeps the color that was
        /// read when it was created.
        /// </summary>
        private Pen fFlatBorderColorPen = null;
        private Pen fControlLightLightPen = null;
        private Brush fControlLightLightBrush = null;
        private Color fControlDark = SystemColors.ControlDark;
        private Pen fControlDarkPen = null;
        private Brush fControlDarkBrush = null;
        private Color fControlDarkDark = SystemColors.ControlDarkDark;
        private Pen fControlDarkDarkPen = null;
        /// <summary>
        /// Client area color. It is also the first input of the two highlight blends.
        /// </summary>
        private Color fBackColor = SystemColors.Window;
        private Brush fBackColorBrush = null;
        /// <summary>
        /// HighlightColorPen uses this color as it is, while the two solid highlight brushes blend
        /// it with fBackColor.
        /// </summary>
        private Color fHighlightColor = SystemColors.Highlight;
        private System.Drawing.SolidBrush fHighlightColorSolidBrush = null;
        /// <summary>
        /// Fill for pressed flat buttons. It is an even blend of the back and highlight colors,
        /// whereas fHighlightColorSolidBrush uses 70 percent back color.
        /// </summary>
        private System.Drawing.SolidBrush fHighlightColorSolidBrush2 = null;
        private System.Drawing.Pen fHighlightColorPen = null;

        /// <summary>
        /// Ties the style to its owner so that color changes can invalidate the owner's scroll bar
        /// area.
        /// </summary>
        internal ScrollBarStyle(ScrollableBase owner)
        {
            this.scrollableControl = owner;
        }

        /// <summary>
        /// Creates a style with no owner; see scrollableControl for what that changes.
        /// </summary>
        internal ScrollBarStyle()
        {
        }

        /// <summary>
        /// Common tail of every reset path: asks the owner to repaint its scroll bar area and does
        /// nothing when there is no owner. It runs once for each cache that is dropped, so one
        /// control color change can trigger several invalidations.
        /// </summary>
        private void ResetState()
        {
            if (this.scrollableControl != null)
                this.scrollableControl.InvalidateAreasStyle(ThemedArea.ScrollBars);
        }

        /// <summary>
        /// For the layout interface, the style reports a null identifier and says that it is not a
        /// collection.
        /// </summary>
        string Common.Layouts.IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return null;
            }
        }

        bool Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Reads the five persisted values straight into the fields, not through the property
        /// setters, so CheckColor does not run here. Each value gets the same default that
        /// Serialize leaves out. ResetControlColorState then re-derives the four shades from the
        /// loaded control color and drops the scroll background brush, so the scroll bar color
        /// needs no call of its own. The text and back color caches are dropped next.
        /// ButtonAppearance has no reset method; the invalidations triggered by these resets cover
        /// it when an owner is present.
        /// </summary>
        void Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Common.Layouts.JanusLayoutReader info)
        {
            buttonAppearance = (Appearance)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "ButtonAppearance", typeof(Appearance), Appearance.Light3D);
            fControlColor = (Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "ControlColor", typeof(Color), SystemColors.Control);
            fControlTextColor = (Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "ControlTextColor", typeof(Color), SystemColors.ControlText);
            fScrollBarColor = (Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "ScrollBarColor", typeof(Color), SystemColors.ScrollBar);
            fBackColor = (Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "BackColor", typeof(Color), SystemColors.Window);
            this.ResetControlColorState();
            this.ResetControlTextColorState();
            this.ResetBackgroundColorState();
        }

        /// <summary>
        /// Writes only values that differ from their defaults. Color's != operator compares the
        /// name and known-color state as well as ARGB, so a custom color with the same ARGB as the
        /// system color still counts as different and is written. The highlight color is not
        /// persisted.
        /// </summary>
        void Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Common.Layouts.JanusLayoutWriter info)
        {
           
			if (buttonAppearance != Appearance.Light3D)
                info.AddValue("ButtonAppearance", buttonAppearance);
            if (fControlColor != SystemColors.Control)
                info.AddValue("ControlColor", fControlColor);
            if (fControlTextColor != SystemColors.ControlText)
                info.AddValue("ControlTextColor", fControlTextColor);
            if (fScrollBarColor != SystemColors.ScrollBar)
                info.AddValue("ScrollBarColor", fScrollBarColor);
            if (fBackColor != SystemColors.Window)
                info.AddValue("BackColor", fBackColor);
        }

        /// <summary>
        /// Gets or sets a value that determines the appearance of the buttons of the scroll bar.
        /// </summary>
        [System.ComponentModel.Description("Determines the appearance of the buttons of the scroll bar.")]
        [System.ComponentModel.DefaultValue(typeof(Appearance), "Light3D")]
        public Appearance ButtonAppearance
        {
            get
            {
                return this.buttonAppearance;
            }
            set
            {
                // Rejects integers cast to Appearance that name no member. An unchanged value
                // skips the invalidation.
                if (!Enum.IsDefined(typeof(Appearance), value))
                    throw new System.ComponentModel.InvalidEnumArgumentException();
                if (value != this.buttonAppearance)
                {
                    this.buttonAppearance = value;
                    this.ResetState();
                }
            }
        }

        /// <summary>
        /// Gets a value indicating whether the buttons are painted with a flat border.
        /// </summary>
        internal bool UsesFlatBorder
        {
            get
            {
                // Theming takes precedence over the appearance: with no owner, or with themed
                // scroll bars, the result is true whatever ButtonAppearance is. Otherwise Flat,
                // FlatBorderless and PopUp qualify, and Regular and Light3D do not.
                if (this.Themed)
                    return true;
                if (this.buttonAppearance == Appearance.Flat || this.buttonAppearance == Appearance.FlatBorderless || this.buttonAppearance == Appearance.PopUp)
                    return true;
                return false;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the buttons use a flat appearance.
        /// </summary>
        internal bool IsFlat
        {
            get
            {
                // Narrower than UsesFlatBorder, because neither PopUp nor theming counts here.
                // DrawEndScrollButton uses this to skip the pressed offset and the engraved
                // disabled look.
                if (this.buttonAppearance == Appearance.Flat || this.buttonAppearance == Appearance.FlatBorderless)
                    return true;
                return false;
            }
        }

        /// <summary>
        /// Guards every color setter. Color.Empty and any color that is not fully opaque, such as
        /// Color.Transparent with alpha 0, throw ArgumentException without a message.
        /// </summary>
        private void CheckColor(Color color)
        {
            if (color.IsEmpty || color.A != 255)
                throw new ArgumentException();
        }

        /// <summary>
        /// Gets or sets the background color of the buttons of the ScrollBar.
        /// </summary>
        [System.ComponentModel.Description("The background color of the buttons of the ScrollBar.")]
        public Color ControlColor
        {
            get
            {
                return this.fControlColor;
            }
            set
            {
                CheckColor(value);
                // Only a real change re-derives the shades and drops the caches.
                if (value != this.fControlColor)
                {
                    this.fControlColor = value;
                    this.ResetControlColorState();
                }
            }
        }

        /// <summary>
        /// Returns whether the ControlColor property should be persisted.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeControlColor()
        {
            // The ShouldSerializeX and ResetX name pattern is what the Windows Forms designer and
            // PropertyGrid look for. Equals here applies the same name-aware comparison as != in
            // Serialize.
            return !this.fControlColor.Equals(SystemColors.Control);
        }

        /// <summary>
        /// Resets the ControlColor property.
        /// </summary>
        public void ResetControlColor()
        {
            // Goes through the setter, so the value is validated, the shades are re-derived and
            // the owner is invalidated.
            this.ControlColor = SystemColors.Control;
        }

        /// <summary>
        /// Drops the face brush, then passes fresh Dark, DarkDark, Light and LightLight shades of
        /// the control color to the shade setters. Each setter validates its shade and resets only
        /// its own caches, and only when that shade actually changed.
        /// </summary>
        private void ResetControlColorState()
        {
            // Button brush.
            if (fControlColorSolidBrush != null)
            {
                fControlColorSolidBrush.Dispose();
                fControlColorSolidBrush = null;
            }
            this.InternalSetControlDarkColor(ControlPaint.Dark(this.fControlColor, 0f));
            this.SetControlDarkDarkColor(ControlPaint.DarkDark(this.fControlColor));
            this.InternalSetControlLightColor(ControlPaint.Light(this.fControlColor, 0f));
            this.InternalSetControlLightLightColor(ControlPaint.LightLight(this.fControlColor));

            // Runs even when LightLight stayed the same, because the checkerboard also paints
            // fControlColor itself and the solid-or-texture test compares against it.
            this.ResetScrollBarColorBrush();
            this.ResetState();
        }

        /// <summary>
        /// Face fill used by the DrawButton overloads that take no brush. It is dropped by
        /// ResetControlColorState and ResetState2.
        /// </summary>
        internal SolidBrush ControlColorBrush
        {
            get
            {
                if (this.fControlColorSolidBrush == null)
                    this.fControlColorSolidBrush = new SolidBrush(this.fControlColor);
                return this.fControlColorSolidBrush;
            }
        }

        /// <summary>
        /// Gets or sets the foreground color of the buttons of the ScrollBar.
        /// </summary>
        [System.ComponentModel.Description("The foreground color of the buttons of the ScrollBar.")]
        public Color ControlTextColor
        {
            get
            {
                return this.fControlTextColor;
            }
            set
            {
                // Validation comes first, so an invalid color throws before any comparison.
                this.CheckColor(value);
                if (this.fControlTextColor != value)
                {
                    this.fControlTextColor = value;
                    this.ResetControlTextColorState();
                }
            }
        }

        /// <summary>
        /// Returns whether the ControlTextColor property should be persisted.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeControlTextColor()
        {
            return !this.fControlTextColor.Equals(SystemColors.ControlText);
        }

        /// <summary>
        /// Resets the ControlTextColor property.
        /// </summary>
        public void ResetControlTextColor()
        {
            this.ControlTextColor = SystemColors.ControlText;
        }

        /// <summary>
        /// No shades depend on the text color, so only the brush and pen built from it are dropped
        /// before the invalidation.
        /// </summary>
        private void ResetControlTextColorState()
        {
            // Drawing resources.
            if (this.fControlTextColorBrush != null)
            {
                this.fControlTextColorBrush.Dispose();
                this.fControlTextColorBrush = null;
            }
            if (this.fControlTextColorPen != null)
            {
                this.fControlTextColorPen.Dispose();
                this.fControlTextColorPen = null;
            }

            this.ResetState();
        }

        /// <summary>
        /// Gets a brush to paint with the color of the glyph.
        /// </summary>
        internal Brush ControlTextBrush
        {
            get
            {
                if (this.fControlTextColorBrush == null)
                    this.fControlTextColorBrush = new SolidBrush(this.fControlTextColor);
                return this.fControlTextColorBrush;
            }
        }

        /// <summary>
        /// Gets a pen to paint with the color of the glyph.
        /// </summary>
        internal Pen ControlTextPen
        {
            // Enabled buttons draw their arrows and end bars with this pen.
            get
            {
                if (this.fControlTextColorPen == null)
                    this.fControlTextColorPen = new Pen(this.fControlTextColor);
                return this.fControlTextColorPen;
            }
        }

        /// <summary>
        /// Gets or sets the background color of the ScrollBar.
        /// </summary>
        [System.ComponentModel.Description("The background color of the ScrollBar.")]
        public Color ScrollBarColor
        {
            get
            {
                return this.fScrollBarColor;
            }
            set
            {
                // Only the scroll background brush depends on this color, so no shades are
                // re-derived.
                CheckColor(value);
                if (this.fScrollBarColor != value)
                {
                    this.fScrollBarColor = value;
                    this.ResetScrollBarColorBrush();
                }
            }
        }

        /// <summary>
        /// Returns whether the ScrollBarColor property should be persisted.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeScrollBarColor()
        {
            return !this.fScrollBarColor.Equals(SystemColors.ScrollBar);
        }

        /// <summary>
        /// Resets the ScrollBarColor property.
        /// </summary>
        public void ResetScrollBarColor()
        {
            this.ScrollBarColor = SystemColors.ScrollBar;
        }

        /// <summary>
        /// Builds the track fill once and caches it until ResetScrollBarColorBrush or ResetState2
        /// runs. If the scroll bar color matches the control color by ARGB, or equals
        /// SystemColors.ScrollBar, the fill is an 8 by 8 checkerboard of the control and
        /// light-light colors inside a TextureBrush. Otherwise it is a plain SolidBrush of the
        /// scroll bar color.
        /// </summary>
        internal Brush ScrollBackgroundBrush
        {
            get
            {
                if (this.scrollBarBrush == null)
                {
                    // ToArgb ignores color names, so this first test matches any color whose
                    // components equal the control color's. The second test is the name-aware
                    // Equals.
                    if (this.fScrollBarColor.ToArgb() == this.fControlColor.ToArgb() || this.fScrollBarColor.Equals(SystemColors.ScrollBar))
                    {
                        // Pixel (x, y) gets the control color when x + y is even and the
                        // light-light color when it is odd. So (0,0) and (1,1) are control color,
                        // and (1,0) and (0,1) are light-light. This loop covers even columns.
                        Bitmap bmp = new Bitmap(8, 8);
                        // Fill to create the texture.
                        for (int x = 0; x < bmp.Width; x += 2)
                        {
                            for (int y = 0; y < bmp.Height; y++)
                            {
                                // Fill even bands with control and odd bands with white.
                                try
                                {
                                    if (y % 2 == 0)
                                        bmp.SetPixel(x, y, this.fControlColor);
                                    else
                                        bmp.SetPixel(x, y, this.fControlLightLight);
                                }
                                catch { }
                            }
                        }
                        // Odd columns swap the row rule, which offsets each column by one pixel
                        // against its neighbors.
                        for (int x = 1; x < bmp.Width; x += 2)
                        {
                            for (int y = 0; y < bmp.Height; y++)
                            {
                                // Do opposite.
                                try
                                {
                                    if (y % 2 == 0)
                                        bmp.SetPixel(x, y, this.fControlLightLight);
                                    else
                                        bmp.SetPixel(x, y, this.fControlColor);
                                }
                                catch { }
                            }
                        }
                        // The bitmap is disposed as soon as the brush is created.
                        this.scrollBarBrush = new TextureBrush(bmp);
                        bmp.Dispose();
                        bmp = null;
                    }
                    else
                        this.scrollBarBrush = new SolidBrush(this.fScrollBarColor);
                }
                return this.scrollBarBrush;
            }
        }

        /// <summary>
        /// Called from the scroll bar color, control color, light-light and dark-dark paths. The
        /// next read of ScrollBackgroundBrush repeats the solid-or-texture choice with the current
        /// colors.
        /// </summary>
        private void ResetScrollBarColorBrush()
        {
            if (this.scrollBarBrush != null)
            {
                this.scrollBarBrush.Dispose();
                this.scrollBarBrush = null;
            }
            this.ResetState();
        }

        /// <summary>
        /// Control light.
        /// </summary>
        internal Color ControlLightColor { get { return this.fControlLight; } }
        /// <summary>
        /// ResetControlColorState passes ControlPaint.Light of the face color here. On a change,
        /// only the light pen is dropped.
        /// </summary>
        internal void InternalSetControlLightColor(Color color)
        {
            this.CheckColor(color);
            if (this.fControlLight != color)
            {
                this.fControlLight = color;
                this.ResetControlLightPen();
            }
        }
        internal Pen ControlLightPen
        {
            get
            {
                if (this.fControlLightPen == null)
                    this.fControlLightPen = new Pen(this.fControlLight);
                return this.fControlLightPen;
            }
        }
        private void ResetControlLightPen()
        {
            if (this.fControlLightPen != null)
            {
                this.fControlLightPen.Dispose();
                this.fControlLightPen = null;
            }
            this.ResetState();
        }

        /// <summary>
        /// Control Lightt Light.
        /// </summary>
        internal Color ControlLightLightColor { get { return this.fControlLightLight; } }
        /// <summary>
        /// On a change, the pen and brush of this shade and the scroll background brush are
        /// dropped, because the checkerboard's second color is this shade.
        /// </summary>
        internal void InternalSetControlLightLightColor(Color color)
        {
            this.CheckColor(color);
            if (this.fControlLightLight != color)
            {
                this.fControlLightLight = color;
                this.ResetControlLightLightColor();
            }
        }
        /// <summary>
        /// Gets a pen to paint flat borders.
        /// </summary>
        internal Pen FlatBorderColorPen
        {
            // Pen for flat button borders. It uses the owner's FlatBorderColor when there is an
            // owner, and otherwise the dark shade of the face color at creation time. The
            // DrawButton pen swap does not cover this pen, so flat borders keep this color even
            // when a caller color is given.
            get
            {
                if (this.fFlatBorderColorPen == null)
                {
                    if (this.scrollableControl != null)
                        this.fFlatBorderColorPen = new Pen(this.scrollableControl.FlatBorderColor);
                    else
                        this.fFlatBorderColorPen = new Pen(ControlPaint.Dark(this.fControlColor, 0f));
                }
                return this.fFlatBorderColorPen;
            }
        }
        internal Pen ControlLightLightPen
        {
            get
            {
                if (this.fControlLightLightPen == null)
                    this.fControlLightLightPen = new Pen(this.fControlLightLight);
                return this.fControlLightLightPen;
            }
        }
        internal Brush ControlLightLightBrush
        {
            get
            {
                if (this.fControlLightLightBrush == null)
                    this.fControlLightLightBrush = new SolidBrush(this.fControlLightLight);
                return this.fControlLightLightBrush;
            }
        }
        /// <summary>
        /// Drops this shade's pen and brush plus the scroll background brush, then invalidates.
        /// </summary>
        private void ResetControlLightLightColor()
        {
            if (this.fControlLightLightPen != null)
            {
                this.fControlLightLightPen.Dispose();
                this.fControlLightLightPen = null;
            }
            if (this.fControlLightLightBrush != null)
            {
                this.fControlLightLightBrush.Dispose();
                this.fControlLightLightBrush = null;
            }
            this.ResetScrollBarColorBrush();
            this.ResetState();
        }

        /// <summary>
        /// Control Dark.
        /// </summary>
        internal Color ControlDarkColor { get { return this.fControlDark; } }
        /// <summary>
        /// ResetState2 releases the dark brush; a change here drops only the dark pen.
        /// </summary>
        internal void InternalSetControlDarkColor(Color color)
        {
            this.CheckColor(color);
            if (this.fControlDark != color)
            {
                this.fControlDark = color;
                this.ResetControlDarkPen();
            }
        }
        internal Pen ControlDarkPen
        {
            get
            {
                if (this.fControlDarkPen == null)
                    this.fControlDarkPen = new Pen(this.fControlDark);
                return this.fControlDarkPen;
            }
        }
        internal Brush ControlDarkBrush
        {
            get
            {
                if (this.fControlDarkBrush == null)
                    this.fControlDarkBrush = new SolidBrush(this.fControlDark);
                return this.fControlDarkBrush;
            }
        }
        private void ResetControlDarkPen()
        {
            if (this.fControlDarkPen != null)
            {
                this.fControlDarkPen.Dispose();
                this.fControlDarkPen = null;
            }
            this.ResetState();
        }

        /// <summary>
        /// Control Dark Dark.
        /// </summary>
        internal Color ControlDarkDarkColor { get { return this.fControlDarkDark; } }
        internal void SetControlDarkDarkColor(Color color)
        {
            this.CheckColor(color);
            if (this.fControlDarkDark != color)
            {
                this.fControlDarkDark = color;
                this.ResetControlDarkDarkColor();
            }
        }
        internal Pen ControlDarkDarkPen
        {
            get
            {
                if (this.fControlDarkDarkPen == null)
                    this.fControlDarkDarkPen = new Pen(this.fControlDarkDark);
                return this.fControlDarkDarkPen;
            }
        }
        /// <summary>
        /// Drops the dark-dark pen and also the scroll background brush, then invalidates.
        /// </summary>
        private void ResetControlDarkDarkColor()
        {
            if (this.fControlDarkDarkPen != null)
            {
                this.fControlDarkDarkPen.Dispose();
                this.fControlDarkDarkPen = null;
            }
            this.ResetScrollBarColorBrush();
            this.ResetState();
        }


        /// <summary>
        /// Color for the client window area.
        /// </summary>
        internal Color BackColorColor { get { return this.fBackColor; } }
        /// <summary>
        /// Validates the color, then on a change drops only the back color brush.
        /// </summary>
        internal void SetBackColorColor(Color color)
        {
            this.CheckColor(color);
            if (this.fBackColor != color)
            {
                this.fBackColor = color;
                this.ResetBackgroundColorState();
            }
        }
        /// <summary>
        /// Compares against SystemColors.Window, the same default that Serialize and Deserialize
        /// use for BackColor.
        /// </summary>
        internal bool ShouldSerializeBackgroundColor()
        {
            return !this.fBackColor.Equals(SystemColors.Window);
        }
        internal void ResetBackgroundColor()
        {
            // Goes through SetBackColorColor, so the brush is dropped and the owner invalidated.
            this.SetBackColorColor(SystemColors.Window);
        }
        internal Brush BackColorBrush
        {
            get
            {
                if (this.fBackColorBrush == null)
                    this.fBackColorBrush = new SolidBrush(this.fBackColor);
                return this.fBackColorBrush;
            }
        }
        private void ResetBackgroundColorState()
        {
            if (this.fBackColorBrush != null)
            {
                this.fBackColorBrush.Dispose();
                this.fBackColorBrush = null;
            }
            this.ResetState();
        }

        /// <summary>
        /// Color used to highlight a selected item.
        /// </summary>
        internal Color HighlightColor { get { return this.fHighlightColor; } }
        /// <summary>
        /// Validates the color, then on a change drops both blends and the pen.
        /// </summary>
        internal void SetHighlightColor(Color color)
        {
            this.CheckColor(color);
            if (this.fHighlightColor != color)
            {
                this.fHighlightColor = color;
                this.ResetHighlightColorState();
            }
        }
        internal bool ShouldSerializeHighlightColor()
        {
            return !this.fHighlightColor.Equals(SystemColors.Highlight);
        }
        internal void ResetHighlightColor()
        {
            this.SetHighlightColor(SystemColors.Highlight);
        }
        /// <summary>
        /// Blend of 70 percent back color and 30 percent highlight. The last DrawButton overload
        /// fills hot flat buttons with it.
        /// </summary>
        internal SolidBrush HighlightColorSolidBrush
        {
            get
            {
                if (this.fHighlightColorSolidBrush == null)
                    this.fHighlightColorSolidBrush = new SolidBrush(this.GetIntermediateColor(fBackColor, fHighlightColor, 0.7f));
                return this.fHighlightColorSolidBrush;
            }
        }
        /// <summary>
        /// Even blend of back and highlight colors. The last DrawButton overload fills pressed flat
        /// buttons with it.
        /// </summary>
        internal SolidBrush HighlightColorSolidBrush2
        {
            get
            {
                if (this.fHighlightColorSolidBrush2 == null)
                    this.fHighlightColorSolidBrush2 = new SolidBrush(this.GetIntermediateColor(fBackColor, fHighlightColor, 0.50f));
                return this.fHighlightColorSolidBrush2;
            }
        }
        internal Pen HighlightColorPen
        {
            get
            {
                if (this.fHighlightColorPen == null)
                    this.fHighlightColorPen = new Pen(this.fHighlightColor);
                return this.fHighlightColorPen;
            }
        }
        /// <summary>
        /// Per-channel weighted average, truncated to int. The alpha of both inputs is ignored and
        /// the result is opaque. Example at 0.7: a channel of 255 in color1 and 0 in color2 gives
        /// 178.5, stored as 178; at 0.5 the same pair gives 127. For percentColor1 between 0 and 1,
        /// each channel stays within 0 to 255; outside that range, Color.FromArgb can throw.
        /// </summary>
        private Color GetIntermediateColor(Color color1, Color color2, float percentColor1)
        {
            int r = (int)(color1.R * percentColor1 + color2.R * (1 - percentColor1));
            int g = (int)(color1.G * percentColor1 + color2.G * (1 - percentColor1));
            int b = (int)(color1.B * percentColor1 + color2.B * (1 - percentColor1));
            return Color.FromArgb(r, g, b);
        }
        /// <summary>
        /// All three objects are built from the highlight color, so a change discards each of them.
        /// </summary>
        private void ResetHighlightColorState()
        {
            if (this.fHighlightColorSolidBrush != null)
            {
                this.fHighlightColorSolidBrush.Dispose();
                this.fHighlightColorSolidBrush = null;
            }
            if (this.fHighlightColorSolidBrush2 != null)
            {
                this.fHighlightColorSolidBrush2.Dispose();
                this.fHighlightColorSolidBrush2 = null;
            }
            if (this.fHighlightColorPen != null)
            {
                this.fHighlightColorPen.Dispose();
                this.fHighlightColorPen = null;
            }
            this.ResetState();
        }

        /// <summary>
        /// Draws with the current ButtonAppearance.
        /// </summary>
        internal Rectangle DrawButton(System.Drawing.Graphics g, Rectangle rectangle, bool hot, bool pressed)
        {
            return DrawButton(g, rectangle, hot, pressed, this.ButtonAppearance);
        }

        /// <summary>
        /// Fills a rectangle using the button brush and draws a 3D border using this instance.
        /// </summary>
        internal Rectangle DrawButton(System.Drawing.Graphics g, Rectangle rectangle, bool hot, bool pressed, Appearance appearance)
        {
            // The border is drawn first and the fill second. Each branch replaces rectangle with
            // the one the border helper returns; the face brush fills that result, and it is
            // returned to the caller. A state with no branch, such as FlatBorderless when neither
            // pressed nor hot, gets no border, and the whole rectangle is filled.
            Brush brush = this.ControlColorBrush;

            // When pressed, both flat styles get the flat-border rectangle, Regular gets a dark
            // outline, and PopUp and Light3D get a sunken light 3D border.
            if (pressed)
            {
                switch (appearance)
                {
                    case Appearance.Flat:
                    case Appearance.FlatBorderless:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkPen, rectangle);
                        break;
                    case Appearance.PopUp:
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.SunkenLight3D);
                        break;
                }
            }
            else
            {
                // When released, Regular and Light3D get raised borders and Flat gets the
                // flat-border rectangle whether hot or not. FlatBorderless gets a border only when
                // hot. PopUp is raised when hot and outlined with the dark-dark pen otherwise.
                switch (appearance)
                {
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.Raised);
                        break;
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        break;
                    case Appearance.FlatBorderless:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.Flat:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        else
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.PopUp:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        else
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkDarkPen, rectangle);
                        break;
                }
            }
            // Fill with the background.
            if (brush != null)
                g.FillRectangle(brush, rectangle);

            return rectangle;
        }

        /// <summary>
        /// Draws a button with an arrow and a bar that points to the first or the last position.
        /// </summary>
        internal void DrawEndScrollButton(System.Drawing.Graphics g, Rectangle bounds, int direction, bool pressed, bool hot, bool enabled)
        {
            // All sizes come from the height. Example with 16 by 16 bounds: height 8 becomes the
            // odd 7, arrowWidth is 7 / 2 + 1 = 4, top is 4 below bounds.Top, barWidth is 2 and
            // totalWidth is 8. For direction -1, the bar starts 4 right of bounds.Left and the
            // arrow box begins 2 pixels after the bar ends. Otherwise, the bar leaves 4 pixels to
            // its right and the arrow box ends 2 pixels before it. Either way, a gap of barWidth
            // separates bar and arrow.
            int height = bounds.Height / 2;
            // An odd height makes the bar as tall as the arrow base, because DrawArrowHor also
            // takes half of bounds.Height and forces it odd.
            if (height % 2 == 0)
                height--;
            int arrowWidth = height / 2 + 1;
            int top = bounds.Top + (bounds.Height - height) / 2;
            int barWidth = arrowWidth / 2;
            int totalWidth = barWidth * 2 + arrowWidth;
            int barLeft;
            if (direction == -1)
                barLeft = bounds.Left + (bounds.Width - totalWidth) / 2;
            else
                barLeft = bounds.Right - (bounds.Width - totalWidth) / 2 - barWidth;
            // Pressed button.
            if (pressed && !this.IsFlat)
                bounds.Offset(1, 1);
            // barLeft and top were fixed before the pressed offset, so the offset reaches only
            // bounds.Top, and through it arrowBounds' top.
            Rectangle arrowBounds;
            if (direction == -1)
                arrowBounds = new Rectangle(barLeft + barWidth * 2, bounds.Top, arrowWidth, bounds.Height);
            else
                arrowBounds = new Rectangle(barLeft - barWidth - arrowWidth, bounds.Top, arrowWidth, bounds.Height);
            // Disabled buttons.
            if (!enabled)
            {
                // For disabled buttons, flat styles draw once with the dark pen. Other styles draw
                // a light-light copy one pixel down and right, then the dark copy over it, giving
                // an engraved look.
                if (this.IsFlat)
                {
                    this.DrawArrowHor(g, bounds.Height, arrowBounds, direction, this.ControlDarkPen);
                    this.DrawBar(g, barLeft, top, height, barWidth, this.ControlDarkPen);
                    return;
                }
                arrowBounds.Offset(1, 1);
                this.DrawArrowHor(g, bounds.Height, arrowBounds, direction, this.ControlLightLightPen);
                this.DrawBar(g, barLeft + 1, top + 1, height, barWidth, this.ControlLightLightPen);
                arrowBounds.Offset(-1, -1);
                this.DrawArrowHor(g, bounds.Height, arrowBounds, direction, this.ControlDarkPen);
                this.DrawBar(g, barLeft, top, height, barWidth, this.ControlDarkPen);
                return;
            }
            // Enabled buttons draw both the arrow and the bar with the text pen.
            this.DrawArrowHor(g, bounds.Height, arrowBounds, direction, this.ControlTextPen);
            this.DrawBar(g, barLeft, top, height, barWidth, this.ControlTextPen);
        }

        /// <summary>
        /// Draws a button using the button brush but with the colors specified.
        /// </summary>
        internal void DrawButton(System.Drawing.Graphics g, Rectangle rectangle, bool hot, bool pressed, Appearance appearance, Color controlColor, Brush brush)
        {
            // Replaces the four shade pen fields with pens built from controlColor. The pen
            // properties, and any helper that reads them through this instance, then draw in that
            // color until the saved pens are put back. The flat border pen and the face brush are
            // not replaced. The caller's brush does the fill, and a null brush leaves the inside
            // unfilled.
            Pen save1 = this.fControlDarkPen;
            Pen save2 = this.fControlLightPen;
            Pen save3 = this.fControlDarkDarkPen;
            Pen save4 = this.fControlLightLightPen;
            this.fControlDarkPen = new Pen(ControlPaint.Dark(controlColor, 0f));
            this.fControlLightPen = new Pen(ControlPaint.Light(controlColor, 0f));
            this.fControlDarkDarkPen = new Pen(ControlPaint.DarkDark(controlColor));
            this.fControlLightLightPen = new Pen(ControlPaint.LightLight(controlColor));
            // Unlike the overload above, FlatBorderless has no case here, so it never gets a
            // border.
            if (pressed)
            {
                switch (appearance)
                {
                    case Appearance.Flat:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkPen, rectangle);
                        break;
                    case Appearance.PopUp:
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.SunkenLight3D);
                        break;
                }
            }
            else
            {
                // A released PopUp that is not hot is outlined with the dark pen here, not the
                // dark-dark one.
                switch (appearance)
                {
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.Raised);
                        break;
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        break;
                    case Appearance.Flat:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        else
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.PopUp:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        else
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkPen, rectangle);
                        break;
                }
            }
            // Clean up the resources from the button draw.
            this.fControlDarkPen.Dispose();
            this.fControlLightPen.Dispose();
            this.fControlDarkDarkPen.Dispose();
            this.fControlLightLightPen.Dispose();
            this.fControlDarkPen = save1;
            this.fControlLightPen = save2;
            this.fControlDarkDarkPen = save3;
            this.fControlLightLightPen = save4;
            // Fill background.
            if (brush != null)
                g.FillRectangle(brush, rectangle);
        }

        /// <summary>
        /// Draws a button using the colors specified and fills flat buttons with the highlight colors.
        /// </summary>
        internal void DrawButton(System.Drawing.Graphics g, Rectangle rectangle, bool hot, bool pressed, Appearance appearance, Color controlColor)
        {
            // Uses the same pen swap as the previous overload, but chooses its own fill. Only Flat
            // buttons are filled: with the even blend when pressed, and with the 70 percent back
            // color blend when hot. In every other case background stays null, so only the border,
            // if any, is drawn; a Flat button that is neither pressed nor hot gets no border and
            // no fill.
            Brush background = null;

            Pen save1 = this.fControlDarkPen;
            Pen save2 = this.fControlLightPen;
            Pen save3 = this.fControlDarkDarkPen;
            Pen save4 = this.fControlLightLightPen;
            this.fControlDarkPen = new Pen(ControlPaint.Dark(controlColor, 0f));
            this.fControlLightPen = new Pen(ControlPaint.Light(controlColor, 0f));
            this.fControlDarkDarkPen = new Pen(ControlPaint.DarkDark(controlColor));
            this.fControlLightLightPen = new Pen(ControlPaint.LightLight(controlColor));
            if (pressed)
            {
                switch (appearance)
                {
                    case Appearance.Flat:
                        background = this.HighlightColorSolidBrush2;
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                        break;
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkPen, rectangle);
                        break;
                    case Appearance.PopUp:
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.SunkenLight3D);
                        break;
                }
            }
            else
            {
                switch (appearance)
                {
                    case Appearance.Regular:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.Raised);
                        break;
                    case Appearance.Light3D:
                        rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        break;
                    case Appearance.Flat:
                        if (hot)
                        {
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, FlatBorderColorPen, rectangle);
                            background = this.HighlightColorSolidBrush;
                        }
                        break;
                    case Appearance.PopUp:
                        if (hot)
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawBorder(g, this, rectangle, Janus.Windows.TimeLine.BorderStyle.RaisedLight3D);
                        else
                            rectangle = Janus.Windows.TimeLine.Utilities.DrawRectangleBorder(g, ControlDarkPen, rectangle);
                        break;
                }
            }
            // Clean up the resources from the button draw.
            this.fControlDarkPen.Dispose();
            this.fControlLightPen.Dispose();
            this.fControlDarkDarkPen.Dispose();
            this.fControlLightLightPen.Dispose();
            this.fControlDarkPen = save1;
            this.fControlLightPen = save2;
            this.fControlDarkDarkPen = save3;
            this.fControlLightLightPen = save4;
            if (background != null)
                g.FillRectangle(background, rectangle);
        }

        /// <summary>
        /// Draws a stepped, downward-pointing triangle anchored at the top-left of bounds. Each row
        /// is 2 pixels shorter and starts one pixel further right and one row lower. Example with
        /// Width 16: middle 8 becomes 7, giving rows of 7, 5 and 3 pixels, and the one-pixel row is
        /// drawn as a two-pixel vertical stub ending on that row. For Width 0 or 1 nothing is
        /// drawn. The pen is created and disposed on each call.
        /// </summary>
        internal void DrawFlatBorder(System.Drawing.Graphics g, Rectangle bounds, Color color)
        {
            Pen pen = new Pen(color);
            int steps = bounds.Width;
            int middle = steps / 2;

            if (middle % 2 == 0)
                middle--;
            int y = bounds.Top;
            int x = bounds.Left;
            while (middle >= 0)
            {
                if (middle == 1)
                    g.DrawLine(pen, x, y - 1, x, y);
                else
                    g.DrawLine(pen, x, y, x + middle - 1, y);
                x++;
                middle -= 2;
                y++;
            }
            pen.Dispose();
            pen = null;
        }

        /// <summary>
        /// Vertical counterpart of DrawHorizontalScrollButton. It always uses the buttonAppearance
        /// field and passes bounds.Width as the arrow size. Only Appearance.Flat takes the flat
        /// paths; FlatBorderless is treated like the 3D styles. A hot flat button gets a dark copy
        /// one pixel down and right and the text-colored arrow one pixel up and left of bounds, so
        /// the two copies sit two pixels apart.
        /// </summary>
        internal void DrawScrollButton(System.Drawing.Graphics g, Rectangle bounds, int direction, bool pressed, bool hot, bool enabled)
        {
            // Pressed button.
            if (pressed && this.buttonAppearance != Appearance.Flat)
                bounds.Offset(1, 1);
            // Disabled buttons.
            if (!enabled)
            {
                if (this.buttonAppearance == Appearance.Flat)
                {
                    this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlDarkPen);
                    return;
                }
                bounds.Offset(1, 1);
                this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlLightLightPen);
                bounds.Offset(-1, -1);
                this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlDarkPen);
                return;
            }
            // Hot buttons under flat style.
            if (this.ButtonAppearance == Appearance.Flat && hot)
            {
                bounds.Offset(1, 1);
                this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlDarkPen);
                bounds.Offset(-2, -2);
                this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlTextPen);
                return;
            }
            this.DrawArrow(g, bounds.Width, bounds, direction, this.ControlTextPen);
        }

        /// <summary>
        /// Uses the current ButtonAppearance.
        /// </summary>
        internal void DrawHorizontalScrollButton(System.Drawing.Graphics g, Rectangle bounds, int direction, bool pressed, bool hot, bool enabled)
        {
            this.DrawHorizontalScrollButton(g, bounds, direction, pressed, hot, enabled, this.buttonAppearance);
        }

        /// <summary>
        /// Follows the same steps as DrawScrollButton, but takes the caller's appearance, draws
        /// horizontal arrows and uses bounds.Height as the size. A pressed non-flat button shifts
        /// by (1, 1) before the other cases, so for a pressed disabled button the shadow lands at
        /// (2, 2) and the dark arrow at (1, 1).
        /// </summary>
        internal void DrawHorizontalScrollButton(System.Drawing.Graphics g, Rectangle bounds, int direction, bool pressed, bool hot, bool enabled, Appearance appearance)
        {
            // Pressed button.
            if (pressed && appearance != Appearance.Flat)
                bounds.Offset(1, 1);
            // Disabled buttons.
            if (!enabled)
            {
                if (appearance == Appearance.Flat)
                {
                    this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlDarkPen);
                    return;
                }
                bounds.Offset(1, 1);
                this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlLightLightPen);
                bounds.Offset(-1, -1);
                this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlDarkPen);
                return;
            }
            // Hot buttons under flat style.
            if (appearance == Appearance.Flat && hot)
            {
                bounds.Offset(1, 1);
                this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlDarkPen);
                bounds.Offset(-2, -2);
                this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlTextPen);
                return;
            }
            this.DrawArrowHor(g, bounds.Height, bounds, direction, this.ControlTextPen);
        }

        /// <summary>
        /// Disposes and nulls every cached pen and brush, including the flat border pen and the
        /// dark brush that no other reset touches. It changes no color and does not invalidate the
        /// owner, and each getter rebuilds its object on next use. This is the only path that makes
        /// FlatBorderColorPen read the owner's FlatBorderColor again.
        /// </summary>
        internal void ResetState2()
        {
            if (this.fControlColorSolidBrush != null)
            {
                this.fControlColorSolidBrush.Dispose();
                this.fControlColorSolidBrush = null;
            }
            if (this.fControlDarkBrush != null)
            {
                this.fControlDarkBrush.Dispose();
                this.fControlDarkBrush = null;
            }
            if (this.fControlDarkDarkPen != null)
            {
                this.fControlDarkDarkPen.Dispose();
                this.fControlDarkDarkPen = null;
            }
            if (this.fControlDarkPen != null)
            {
                this.fControlDarkPen.Dispose();
                this.fControlDarkPen = null;
            }
            if (this.fControlLightLightBrush != null)
            {
                this.fControlLightLightBrush.Dispose();
                this.fControlLightLightBrush = null;
            }
            if (this.fControlLightLightPen != null)
            {
                this.fControlLightLightPen.Dispose();
                this.fControlLightLightPen = null;
            }
            if (this.fControlLightPen != null)
            {
                this.fControlLightPen.Dispose();
                this.fControlLightPen = null;
            }
            if (this.fControlTextColorBrush != null)
            {
                this.fControlTextColorBrush.Dispose();
                this.fControlTextColorBrush = null;
            }
            if (this.fControlTextColorPen != null)
            {
                this.fControlTextColorPen.Dispose();
                this.fControlTextColorPen = null;
            }
            if (this.fHighlightColorSolidBrush != null)
            {
                this.fHighlightColorSolidBrush.Dispose();
                this.fHighlightColorSolidBrush = null;
            }
            if (this.fHighlightColorPen != null)
            {
                this.fHighlightColorPen.Dispose();
                this.fHighlightColorPen = null;
            }
            if (this.fFlatBorderColorPen != null)
            {
                this.fFlatBorderColorPen.Dispose();
                this.fFlatBorderColorPen = null;
            }
            if (this.fHighlightColorSolidBrush2 != null)
            {
                this.fHighlightColorSolidBrush2.Dispose();
                this.fHighlightColorSolidBrush2 = null;
            }
            if (this.scrollBarBrush != null)
            {
                this.scrollBarBrush.Dispose();
                this.scrollBarBrush = null;
            }
            if (this.fBackColorBrush != null)
            {
                this.fBackColorBrush.Dispose();
                this.fBackColorBrush = null;
            }
        }

        /// <summary>
        /// Draws lineWidth adjacent vertical lines, one per column from x to x + lineWidth - 1,
        /// each running from y down to y + height - 1. A lineWidth of 0 draws nothing.
        /// </summary>
        private void DrawBar(System.Drawing.Graphics g, int x, int y, int height, int lineWidth, Pen pen)
        {
            for (int i = 0; i < lineWidth; i++)
            {
                g.DrawLine(pen, x + i, y, x + i, y + height - 1);
            }
        }

        /// <summary>
        /// Draws a triangle from the top with the base of the triangle on the top. This method do not paint on top or
        /// on bottom or next to the triangle. It means, that, if want to draw a triangle with a border as a filled triangle
        /// and with a border, you need to draw a filled triangle without border and then draw another triangle with a border and
        /// not filled.
        /// </summary>
        /// <param name="g">Graphics where to draw.</param>
        /// <param name="steps">Triangle's height.</param>
        /// <param name="rectangle">Rectangle where this triangle should be drawn.</param>
        /// <param name="direction">If is positive, this triangle is draw from top to bottom, otherwise, it
        /// is drawn from bottom to top.</param>
        /// <param name="pen">Pen to use to draw this triangle.</param>
        private void DrawArrow(System.Drawing.Graphics g, int steps, Rectangle rectangle, int direction, Pen pen)
        {
            int y;
            // The base width is steps / 2, forced odd, and key = middle / 2 + 1 is the number of
            // rows. Example with steps 16: middle is 7 and key is 4, giving rows of 7, 5, 3 and 1
            // pixels. The start row centers key rows vertically; for a negative direction it
            // starts key - 1 rows lower, and the rows climb so the tip points up. Each row moves
            // by direction pixels, so values other than 1 and -1 leave gaps. For steps below 2,
            // middle becomes -1 and nothing is drawn.
            int middle = steps / 2;
            if (middle % 2 == 0)
                middle--;
            int key = middle / 2 + 1;
            if (direction > 0)
                y = rectangle.Top + (rectangle.Height - key) / 2;
            else
                y = rectangle.Top + (rectangle.Height - key) / 2 + key - 1;
            // Centers the widest row horizontally; each later row starts one pixel further right
            // and is two pixels shorter, so every row stays centered.
            int left = rectangle.Left + (rectangle.Width - middle) / 2;
            while (middle >= 0)
            {
                // The one-pixel tip is drawn as a two-pixel stub reaching back one row against the
                // direction.
                if (middle == 1)
                    g.DrawLine(pen, left, y - direction, left, y);
                else
                    g.DrawLine(pen, left, y, left + middle - 1, y);
                left++;
                middle -= 2;
                y += direction;
            }
        }

        /// <summary>
        /// Resets the properties of this class with the default values.
        /// </summary>
        public void Reset()
        {
            // Uses the public setters, so each value is validated and the caches and owner are
            // refreshed. Back and highlight colors are left as they are.
            this.ControlColor = SystemColors.Control;
            this.ControlTextColor = SystemColors.ControlText;
            this.ScrollBarColor = SystemColors.ScrollBar;
            this.ButtonAppearance = Appearance.Light3D;
        }

        /// <summary>
        /// Determines if the ScrollBarStyle should  be serializeds.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerialize()
        {
            // Checks the same four values that Reset restores, using the name-aware Color
            // comparison. The back color is not consulted here.
            if (this.fControlColor != SystemColors.Control)
                return true;
            if (this.fControlTextColor != SystemColors.ControlText)
                return true;
            if (this.fScrollBarColor != SystemColors.ScrollBar)
                return true;
            if (this.buttonAppearance != Appearance.Light3D)
                return true;
            return false;
        }

        private void DrawArrowHor(System.Drawing.Graphics g, int steps, Rectangle rectangle, int direction, Pen pen)
        {
            int left;
            // Horizontal version of DrawArrow, built from columns instead of rows. Example with
            // steps 16: middle 7 and key 4 give columns of 7, 5, 3 and 1 pixels. With a positive
            // direction the tall column comes first and the arrow points right; with a negative
            // one it starts key - 1 columns further right and points left. top centers the tallest
            // column and moves down one pixel per column, so each shorter column stays centered.
            int middle = steps / 2;
            if (middle % 2 == 0) 
                middle--;
            int key = middle / 2 + 1;
            if (direction > 0)
                left = rectangle.Left + (rectangle.Width - key) / 2;
            else
                left = rectangle.Left + (rectangle.Width - key) / 2 + key - 1;
            int top = rectangle.Top + (rectangle.Height - middle)/ 2;
            while (middle >= 0) 
            {
                // The one-pixel tip is drawn as a two-pixel horizontal stub reaching back toward
                // the previous column.
                if (middle == 1)
                    g.DrawLine(pen, left - direction, top, left, top);
                else
                    g.DrawLine(pen, left, top, left, top + middle - 1);
                left += direction;
                middle -= 2;
                top++;
            }
        }

        /// <summary>
        /// Gets a value indicating whether this scroll bar can be painted with themes.
        /// </summary>
        internal bool Themed
        {
            // True when there is no owner. With an owner, it is true only when the owner includes
            // ScrollBars in its ThemedAreas and ThemeRenderer.IsThemed(false) also returns true.
            get { return scrollableControl == null || ((scrollableControl.ThemedAreas & ThemedArea.ScrollBars) == ThemedArea.ScrollBars && ThemeRenderer.IsThemed(false)); }
        }
    }
}
