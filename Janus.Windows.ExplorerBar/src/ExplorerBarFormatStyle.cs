/*
 * Holds the appearance settings for ExplorerBar items: colours, alpha, gradient, blending, font
 * overrides and theme styles. Each setting has an unset value (-1, Empty, "" or 0), so Merge can
 * layer one style over another and Serialize writes only the values that are set. The colour and
 * gradient getters fall back to defaults that ApplyVisualStyle computes from the predefined style
 * and the visual style, and the constructors run Reset to fill them. Painting code reads derived
 * objects: GetFont builds a font from a base font plus overrides, and CreateBackgroundBrush blends
 * the back colours with BlendColor into a solid or gradient brush. Setters validate their input
 * and call OnStyleChanged, which refreshes the owning control unless notifyOwner is off.
 * DisposeResources releases the cached font, pen and brushes.
 */
namespace Janus.Windows.ExplorerBar
{
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Drawing;
    using Janus.Windows.Common;
    using Janus.Windows.Common.Layouts;

    /// <summary>
    /// The appearance settings for items in an ExplorerBar.
    /// </summary>
    [TypeConverter("System.ComponentModel.ExpandableObjectConverter")]
    [LocalizableAttribute(true)]
    public class ExplorerBarFormatStyle : IJanusXmlLayoutsSupport, IJanusFormatStyle
    {
        /// <summary>
        /// Public sentinel for Alpha meaning no alpha is set. The alpha field starts at -1, and the
        /// Alpha setter accepts it as the only value below zero.
        /// </summary>
        public const int AlphaEmpty = -1;

        /// <summary>
        /// Link to the owner. When it is null, ExplorerBar is null, so OnStyleChanged and
        /// InvalidateOwner do nothing. EffectiveBlend and EffectiveBlendGradient then use 0, and
        /// BlendColor uses SystemColors.Window.
        /// </summary>
        internal IExplorerBarOwner owner;

        /// <summary>
        /// -1 means unset. Under AlphaMode.UseAlpha, GetAlphaValue and GetBlendedColor treat -1 as
        /// 255. Merge does not copy an unset alpha over, and Serialize skips it.
        /// </summary>
        private int alpha = -1;
        private Color backColor;
        
        /// <summary>
        /// Selects the defaults: DefaultFontBold, both Default theme-style getters and every branch
        /// of ApplyVisualStyle switch on it. It is assigned only by the constructors and by
        /// Deserialize.
        /// </summary>
        private PredefinedStyle predefinedStyle;
        
        private AlphaMode backColorAlphaMode = AlphaMode.Empty;
        
        private Color foreColor;
        
        private AlphaMode foreColorAlphaMode = AlphaMode.Empty;
        
        private Font font;
        
        /// <summary>
        /// TriState.Empty in this flag and the other font flags means RebuildFont takes the flag
        /// from the current font. True or False forces the style bit on or off.
        /// </summary>
        private TriState fontBold;
        
        private TriState fontItalic;
        internal TriState fontUnderline;
        private TriState fontStrikeout;
        /// <summary>
        /// An empty name and a size of 0 are the unset values. RebuildFont uses only a name longer
        /// than zero characters and a size above zero.
        /// </summary>
        private string fontName;
        private float fontSize;
        /// <summary>
        /// When false, setters still store their values, but OnStyleChanged and InvalidateOwner
        /// skip the owner. The copy constructor turns it off, so copies and Merge results never
        /// refresh the control.
        /// </summary>
        private bool notifyOwner = true;
        private AlphaMode backColorGradientAlphaMode = AlphaMode.Empty;
        /// <summary>
        /// Cached background brush. GetBackgroundBrush reuses it only for non-gradient styles, and
        /// both ReleaseBackgroundBrush and DisposeResources dispose it.
        /// </summary>
        private Brush backgroundBrush;
        /// <summary>
        /// -1 marks both blend amounts as unset. EffectiveBlend and EffectiveBlendGradient then
        /// fall back to the control's DefaultBlend, or to 0 without a control.
        /// </summary>
        private float blendGradient = -1f;
        private float blend = -1f;
        /// <summary>
        /// The pen and the fore-colour brush are created lazily from the colours current at first
        /// use, and are kept until DisposeResources clears them.
        /// </summary>
        private Pen backColorPen;
        private ForegroundThemeStyle foregroundThemeStyle = ForegroundThemeStyle.Empty;
        private Brush foreColorBrush;
        private BackgroundThemeStyle backgroundThemeStyle = BackgroundThemeStyle.Empty;
        private Color backColorGradient;

        /// <summary>
        /// These default fields are rebuilt by ApplyVisualStyle. The BackColor, ForeColor,
        /// BackColorGradient and BackgroundGradientMode getters return them while the matching
        /// explicit field is empty.
        /// </summary>
        private Color defaultForeColor = Color.Empty;
        private Color defaultBackColorGradient = Color.Empty;
        private Color defaultBackColor = Color.Empty;

        private BackgroundGradientMode defaultBackgroundGradientMode = BackgroundGradientMode.Empty;
        /// <summary>
        /// The visual style last applied. Reset passes it to ApplyVisualStyle, so a reset keeps the
        /// defaults of the current look.
        /// </summary>
        internal VisualStyle visualStyle = VisualStyle.Standard;
        private BackgroundGradientMode backgroundGradientMode;

        #region IJanusXmlLayoutsSupport Implementations
        string IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return null;
            }
        }
        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Reads each property with its unset value as the fallback, so a key missing from the
        /// layout resets that property. BackColorGradient is the exception: when its key is missing
        /// it keeps its current value. PredefinedStyle is read first because the fallbacks for
        /// BackgroundThemeStyle, FontBold and ForegroundThemeStyle come from Default getters that
        /// switch on it. Fields are written directly, so no OnStyleChanged refresh runs and the
        /// visual-style defaults are not recomputed.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            this.predefinedStyle = (PredefinedStyle)JanusLayoutReader.GetPropertyValue(info, "PredefinedStyle", typeof(PredefinedStyle), PredefinedStyle.None);
            this.alpha = (int)JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof(int), -1);
            this.backColor = (Color)JanusLayoutReader.GetPropertyValue(info, "BackColor", typeof(Color), Color.Empty);
            this.backColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "BackColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
            this.backColorGradient = (Color)JanusLayoutReader.GetPropertyValue(info, "BackColorGradient", typeof(Color), this.backColorGradient);
            this.backColorGradientAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "BackColorGradientAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
            this.backgroundGradientMode = (BackgroundGradientMode)JanusLayoutReader.GetPropertyValue(info, "BackgroundGradientMode", typeof(BackgroundGradientMode), BackgroundGradientMode.Empty);
            this.backgroundThemeStyle = (BackgroundThemeStyle)JanusLayoutReader.GetPropertyValue(info, "BackgroundThemeStyle", typeof(BackgroundThemeStyle), this.DefaultBackgroundThemeStyle);
            this.blend = (float)JanusLayoutReader.GetPropertyValue(info, "Blend", typeof(float), -1f);
            this.blendGradient = (float)JanusLayoutReader.GetPropertyValue(info, "BlendGradient", typeof(float), -1f);
            this.font = (Font)JanusLayoutReader.GetPropertyValue(info, "Font", typeof(Font), null);
            this.fontBold = (TriState)JanusLayoutReader.GetPropertyValue(info, "FontBold", typeof(TriState), this.DefaultFontBold);
            this.fontItalic = (TriState)JanusLayoutReader.GetPropertyValue(info, "FontItalic", typeof(TriState), TriState.Empty);
            this.fontName = (string)JanusLayoutReader.GetPropertyValue(info, "FontName", typeof(string), "");
            this.fontSize = (float)JanusLayoutReader.GetPropertyValue(info, "FontSize", typeof(float), 0f);
            this.fontStrikeout = (TriState)JanusLayoutReader.GetPropertyValue(info, "FontStrikeout", typeof(TriState), TriState.Empty);
            this.fontUnderline = (TriState)JanusLayoutReader.GetPropertyValue(info, "FontUnderline", typeof(TriState), TriState.Empty);
            this.foreColor = (Color)JanusLayoutReader.GetPropertyValue(info, "ForeColor", typeof(Color), Color.Empty);
            this.foreColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "ForeColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
            this.foregroundThemeStyle = (ForegroundThemeStyle)JanusLayoutReader.GetPropertyValue(info, "ForegroundThemeStyle", typeof(ForegroundThemeStyle), this.DefaultForegroundThemeStyle);
        }
        /// <summary>
        /// Each test matches the fallback that Deserialize passes to GetPropertyValue, so an
        /// omitted field reads back as its unset or default value. Example: a style whose only
        /// change is Blend = 0.3 writes just the Blend entry. FontBold and the theme styles are
        /// compared with their predefined-style defaults rather than with Empty.
        /// </summary>
        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            if (this.predefinedStyle != PredefinedStyle.None)
                info.AddValue("PredefinedStyle", this.predefinedStyle);
            if (this.alpha != -1)
                info.AddValue("Alpha", this.alpha);
            if (!this.backColor.IsEmpty)
                info.AddValue("BackColor", this.backColor);
            if (this.backColorAlphaMode != AlphaMode.Empty)
                info.AddValue("BackColorAlphaMode", this.backColorAlphaMode);
            if (this.backColorGradient != Color.Empty)
                info.AddValue("BackColorGradient", this.backColorGradient);
            if (this.backColorGradientAlphaMode != AlphaMode.Empty)
                info.AddValue("BackColorGradientAlphaMode", this.backColorGradientAlphaMode);
            if (this.backgroundGradientMode != BackgroundGradientMode.Empty)
                info.AddValue("BackgroundGradientMode", this.backgroundGradientMode);
            if (this.backgroundThemeStyle != this.DefaultBackgroundThemeStyle)
                info.AddValue("BackgroundThemeStyle", this.backgroundThemeStyle);
            if (this.blend != -1f)
                info.AddValue("Blend", this.blend);
            if (this.BlendGradient != -1f)
                info.AddValue("BlendGradient", this.blendGradient);
            if (this.font  != null)
                info.AddValue("Font", this.font);
            if (this.fontBold != this.DefaultFontBold)
                info.AddValue("FontBold", this.fontBold);
            if (this.fontItalic != TriState.Empty)
                info.AddValue("FontItalic", this.fontItalic);
            if (this.fontName != "")
                info.AddValue("FontName", this.fontName);
            if (this.fontSize != 0)
                info.AddValue("FontSize", this.fontSize);
            if (this.fontStrikeout != TriState.Empty)
                info.AddValue("FontStrikeout", this.fontStrikeout);
            if (this.fontUnderline != TriState.Empty)
                info.AddValue("FontUnderline", this.fontUnderline);
            if (!this.foreColor.IsEmpty)
                info.AddValue("ForeColor", this.foreColor);
            if (this.foreColorAlphaMode != AlphaMode.Empty)
                info.AddValue("ForeColorAlphaMode", this.foreColorAlphaMode);
            if (this.foregroundThemeStyle != this.DefaultForegroundThemeStyle)
                info.AddValue("ForegroundThemeStyle", this.foregroundThemeStyle);
        }
        #endregion

        /// <summary>
        /// Binds the style to an owner while predefinedStyle keeps its field default. Reset then
        /// writes the unset values and the visual-style defaults.
        /// </summary>
        internal ExplorerBarFormatStyle(IExplorerBarOwner owner)
        {
            this.owner = owner;
            Reset();
        }

        internal ExplorerBarFormatStyle(PredefinedStyle predefinedStyle)
        {
            // predefinedStyle is set before Reset runs, so the defaults that depend on the
            // predefined style (bold, theme styles, visual style colours) are computed for this
            // value. The other constructor also sets predefinedStyle before calling Reset.
            this.predefinedStyle = predefinedStyle;
            Reset();
        }

        /// <summary>
        /// Owner and predefined style are both set before Reset, so the ApplyVisualStyle call
        /// inside Reset computes the defaults for this style. For a Hot style, the FontUnderline
        /// assignment made there calls OnStyleChanged, which can already refresh the owner during
        /// construction.
        /// </summary>
        internal ExplorerBarFormatStyle(IExplorerBarOwner owner, PredefinedStyle predefinedStyle)
        {
            this.owner = owner;
            this.predefinedStyle = predefinedStyle;
            Reset();
        }

        /// <summary>
        /// Leaves owner null and predefinedStyle at its field default. Reset still runs, so the
        /// fields hold their unset values.
        /// </summary>
        internal ExplorerBarFormatStyle()
        {
            Reset();
        }

        /// <summary>
        /// Gets the ExplorerBar control that owns this formatting object.
        /// </summary>
        [Browsable(false)]
        public ExplorerBar ExplorerBar
        {
            // Every notification and every blend or BlendColor fallback in this class goes through
            // this getter, so a style without an owner behaves as detached.
            get { return owner == null ? null : owner.ExplorerBar; }
        }

        /// <summary>
        /// Resets all the formatting settings held by the FormatStyle object.
        /// </summary>
        public void Reset()
        {
            // Explicit values return to their unset forms. FontBold and the two theme styles
            // instead return to the defaults for the current predefinedStyle, because
            // ShouldSerialize and Serialize compare those fields with the defaults.
            // predefinedStyle, owner, notifyOwner and the cached pen and brushes are left as they
            // are.
            backColor = Color.Empty;
            backColorAlphaMode = AlphaMode.Empty;
            backColorGradient = Color.Empty;
            backgroundGradientMode = BackgroundGradientMode.Empty;
            backColorGradientAlphaMode = AlphaMode.Empty;

            blendGradient = -1f;
            font = null;
            fontBold = DefaultFontBold;
            fontItalic = TriState.Empty;
            fontName = "";
            fontSize = 0;
            fontStrikeout = TriState.Empty;
            fontUnderline = TriState.Empty;
            foreColor = Color.Empty;
            foreColorAlphaMode = AlphaMode.Empty;
            blend = -1;
            alpha = -1;
            backgroundThemeStyle = DefaultBackgroundThemeStyle;
            foregroundThemeStyle = DefaultForegroundThemeStyle;
            // Reset applies the style's current visualStyle again.
            ApplyVisualStyle(visualStyle);
        }

        /// <summary>
        /// This method indicates whether the current FormatStyle object should be serialized
        /// or not. This is used to optimize the layout serialization.
        /// </summary>
        public bool ShouldSerialize()
        {
            // Mirrors Serialize, including the font name and size.
            if (backgroundGradientMode != BackgroundGradientMode.Empty)
                return true;
            // Returns true at the first field that differs from its unset value or its
            // predefined-style default, so an unchanged style can be skipped when the layout is
            // saved.
            if (fontName != "")
                return true;
            if (fontSize != 0)
                return true;
            if (backColorGradientAlphaMode != AlphaMode.Empty)
                return true;
            if (blendGradient != -1)
                return true;
            if (backColorGradient != Color.Empty)
                return true;

            if (!backColor.IsEmpty)
                return true;
            if (backColorAlphaMode != AlphaMode.Empty) 
                return true;

            if (font!= null) 
                return true;
            // Compared with the default rather than with Empty. A Group style starts with FontBold
            // True, and that alone does not make it serializable.
            if (fontBold != DefaultFontBold) 
                return true;
            if (fontItalic != TriState.Empty) 
                return true;
            if (fontStrikeout != TriState.Empty) 
                return true;
            if (FontUnderline != TriState.Empty) 
                return true;

            if (!foreColor.IsEmpty) 
                return true;
            if (foreColorAlphaMode != AlphaMode.Empty) 
                return true;
            if (blend != -1f)
                return true;
            if (alpha != -1) 
                return true;
            if (backgroundThemeStyle != DefaultBackgroundThemeStyle)
                return true;
            if (foregroundThemeStyle != DefaultForegroundThemeStyle)
                return true;

            return false;
        }

        /// <summary>
        /// True when each checked field holds its unset value, with the theme styles compared with
        /// their defaults. FontBold here is compared with TriState.Empty, so a Group or
        /// SpecialGroup style whose FontBold is still True does not count as empty. Merge uses this
        /// to decide whether the other style adds anything.
        /// </summary>
        internal bool IsEmpty
        {
            get
            {
                if (backgroundGradientMode != BackgroundGradientMode.Empty) return false;
                if (backColorGradientAlphaMode != AlphaMode.Empty) return false;
                if (blendGradient != -1) return false;
                if (backColorGradient != Color.Empty) return false;

                if (!backColor.IsEmpty) return false;
                if (backColorAlphaMode != AlphaMode.Empty) return false;

                if (font != null) return false;
                if (fontBold != TriState.Empty) return false;
                if (fontItalic != TriState.Empty) return false;
                if (fontName != "") return false;
                if (fontSize != 0) return false;
                if (fontStrikeout != TriState.Empty) return false;
                if (fontUnderline != TriState.Empty) return false;

                if (!foreColor.IsEmpty) return false;
                if (foreColorAlphaMode != AlphaMode.Empty) return false;
                if (blend != -1f) return false;
                if (backgroundThemeStyle != DefaultBackgroundThemeStyle) return false;
                if (foregroundThemeStyle != DefaultForegroundThemeStyle) return false;

                return true;
            }
        }

        /// <summary>
        /// Constructs a new instance of the ExplorerBarFormatStyle Class, using an existing FormatStyle object.
        /// </summary>
        /// <param name="baseStyle"/>The ExplorerBarFormatStyle whose values are used to initialize a new ExplorerBarFormatStyle object.
        public ExplorerBarFormatStyle(ExplorerBarFormatStyle baseStyle)
        {
            // Colour and gradient fields are read through their getters. A base whose explicit
            // BackColor, BackColorGradient, BackgroundGradientMode or ForeColor is empty therefore
            // passes its visual-style default into the copy as an explicit value. Example: an
            // Office2003 Group base with no BackColor set gives a copy whose backColor field holds
            // the group default colour. predefinedStyle, visualStyle and the default fields are
            // not copied, and Reset is not called.
            alpha = baseStyle.alpha;
            backColor = baseStyle.BackColor;
            backgroundGradientMode = baseStyle.BackgroundGradientMode;
            backColorGradient = baseStyle.BackColorGradient;
            blendGradient = baseStyle.blendGradient;
            backColorGradientAlphaMode = baseStyle.backColorGradientAlphaMode;
            backColorAlphaMode = baseStyle.backColorAlphaMode;

            // When the base has a built font, the copy gets its own clone, and the flag, name and
            // size overrides are cleared. The cloned font is taken as already holding the final
            // face, size and style, and the copy can dispose its font without touching the base.
            if (baseStyle.font != null)
            {
                font = (Font)baseStyle.font.Clone();
                fontBold = TriState.Empty;
                fontItalic = TriState.Empty;
                fontSize = 0;
                fontName = "";
                fontStrikeout = TriState.Empty;
                fontUnderline = TriState.Empty;
            }
            else
            {
                // Without a built font, the overrides are copied as they are, to be applied later
                // by GetFont.
                font = null;
                fontBold = baseStyle.fontBold;
                fontItalic = baseStyle.fontItalic;
                fontName = baseStyle.fontName;
                fontSize = baseStyle.fontSize;
                fontStrikeout = baseStyle.fontStrikeout;
                fontUnderline = baseStyle.fontUnderline;
            }
            
            backgroundThemeStyle = baseStyle.backgroundThemeStyle;
            foregroundThemeStyle = baseStyle.foregroundThemeStyle;

            // The copy shares the owner, so ExplorerBar, the blend fallbacks and BlendColor
            // resolve as they do for the base. Because notifyOwner is off, changing the copy never
            // refreshes the control.
            owner = baseStyle.owner;
            notifyOwner = false;

            foreColor = baseStyle.ForeColor;
            foreColorAlphaMode = baseStyle.foreColorAlphaMode;
            blend = baseStyle.blend;
        }

        /// <summary>
        /// Writes the three alpha fields together, without the range check of the Alpha setter and
        /// without OnStyleChanged.
        /// </summary>
        internal void SetAlpha(int alpha, AlphaMode backColorAlphaMode, AlphaMode foreColorAlphaMode)
        {
            this.alpha = alpha;
            this.backColorAlphaMode = backColorAlphaMode;
            this.foreColorAlphaMode = foreColorAlphaMode;
        }

        /// <summary>
        /// Layers other on top of this style. When other is null, or has no predefined style and
        /// nothing set, it returns this instance itself. Otherwise it returns a new copy of this in
        /// which each field that other has set replaces the copied value. Example: this has
        /// BackColor white and Blend 0.2, and other sets only FontBold True; the result keeps white
        /// and 0.2 and adds FontBold True. Neither input is changed.
        /// </summary>
        internal ExplorerBarFormatStyle Merge(ExplorerBarFormatStyle other)
        {
            if (other == null || (other.predefinedStyle == PredefinedStyle.None && other.IsEmpty))
                return this;
            ExplorerBarFormatStyle style = new ExplorerBarFormatStyle(this);
            if (other.alpha != -1)
                style.alpha = other.alpha;
            // Other's gradient mode and colours are read through their getters, so other's
            // visual-style defaults also count as set and override this style's values.
            if (other.BackgroundGradientMode != BackgroundGradientMode.Empty)
                style.backgroundGradientMode = other.BackgroundGradientMode;
            if (other.backColorGradientAlphaMode != AlphaMode.Empty)
                style.backColorGradientAlphaMode = other.backColorGradientAlphaMode;
            if (other.blendGradient != -1)
                style.blendGradient = other.blendGradient;
            if (other.BackColorGradient != Color.Empty)
                style.backColorGradient = other.BackColorGradient;
            if (!other.BackColor.IsEmpty)
                style.backColor = other.BackColor;
            if (other.backColorAlphaMode != AlphaMode.Empty)
                style.backColorAlphaMode = other.backColorAlphaMode;

            if (!other.ForeColor.IsEmpty)
                style.foreColor = other.ForeColor;
            if (other.foreColorAlphaMode != AlphaMode.Empty)
                style.foreColorAlphaMode = other.foreColorAlphaMode;
            // When other has an owner, the result takes that owner, so ExplorerBar and the blend
            // fallbacks follow other's control.
            if (other.owner != null)
            {
                style.owner = other.owner;
                // This line clears notifyOwner on the result. The copy made by the constructor
                // already has notifyOwner false.
                style.notifyOwner = false;
            }
            // Theme styles are compared with Empty, not with other's defaults, so a Group style's
            // default GroupHeader theme replaces this style's theme.
            if (other.backgroundThemeStyle != BackgroundThemeStyle.Empty)
                style.backgroundThemeStyle = other.backgroundThemeStyle;
            if (other.foregroundThemeStyle != ForegroundThemeStyle.Empty)
                style.foregroundThemeStyle = other.foregroundThemeStyle;
            if (other.blend != -1)
                style.blend = other.blend;
            
            // A built font in other wins as a whole and is cloned, so the result owns its copy.
            // Otherwise other's set flags, name and size are applied one by one.
            if (other.font != null)
                style.font = (Font)other.font.Clone();
            else
            {
                if (other.fontBold != TriState.Empty)
                    style.fontBold = other.fontBold;
                if (other.fontItalic != TriState.Empty)
                    style.fontItalic = other.fontItalic;
                if (other.fontName != "")
                    style.fontName = other.fontName;
                if (other.fontSize != 0)
                    style.fontSize = other.fontSize;
                if (other.fontStrikeout != TriState.Empty)
                    style.fontStrikeout = other.fontStrikeout;
                if (other.fontUnderline != TriState.Empty)
                    style.fontUnderline = other.fontUnderline;
                // If the result inherited a built font from this, the copy constructor cleared its
                // overrides, so only other's overrides are set now. RebuildFont then bakes them
                // into a new font. Example: this has an 8-point regular font and other sets
                // FontBold True, giving an 8-point bold font.
                if (style.font != null)
                    style.RebuildFont();
            }

            return style;
        }

        /// <summary>
        /// Gets or sets a value specifying the level of alpha (transparency).
        /// </summary>
        [Description("Gets or sets a value specifying the level of alpha (transparency).")]
        [DefaultValue(-1)]
        public int Alpha
        {
            get
            {
                return alpha;
            }
            set
            {
                // Valid range is -1 to 255, where -1 is AlphaEmpty. Example: 128 is stored and
                // used as alpha 128 under UseAlpha, while 256 or -2 throw.
                if (value < -1 || value > 255)
                    throw new ArgumentOutOfRangeException();
                // Setting the value it already holds does nothing, so no refresh runs. Each public
                // setter in this class has the same equality guard.
                if (value != alpha)
                {
                    alpha = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// The background color for this ExplorerBarFormatStyle.
        /// </summary>
        [Description("The background color for this ExplorerBarFormatStyle.")]
        public Color BackColor
        {
            get
            {
                // An empty explicit colour falls back to defaultBackColor from ApplyVisualStyle,
                // so the getter can return a colour while ShouldSerializeBackColor returns false.
                return backColor.IsEmpty ? defaultBackColor : backColor;
            }
            set
            {
                if (value != backColor)
                {
                    backColor = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Resets the <see cref="BackColor"/> property to its default value.
        /// </summary>
        public void ResetBackColor()
        {
            // Going through the setter stores Color.Empty, so the getter falls back to the
            // visual-style default again and the owner is refreshed.
            this.BackColor = Color.Empty;
        }
        /// <summary>
        /// Determines whether the <see cref="BackColor"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time. 
        /// </summary>
        public bool ShouldSerializeBackColor()
        {
            // Checks the explicit field, not the getter, so a visual-style default is never
            // reported for serialization.
            return !backColor.IsEmpty;
        }

        internal PredefinedStyle PredefinedStyle
        {
            get { return predefinedStyle; }
        }

        /// <summary>
        /// Group, SpecialGroup and GroupBackground styles get matching theme parts; every other
        /// predefined style defaults to Empty. The foreground getter below follows the same
        /// mapping.
        /// </summary>
        private BackgroundThemeStyle DefaultBackgroundThemeStyle
        {
            get
            {
                switch (predefinedStyle)
                {
                    case PredefinedStyle.SpecialGroup: return BackgroundThemeStyle.SpecialGroupHeader;
                    case PredefinedStyle.Group: return BackgroundThemeStyle.GroupHeader;
                    case PredefinedStyle.GroupBackground: return BackgroundThemeStyle.Items;
                    default: return BackgroundThemeStyle.Empty;
                }
            }
        }
        private ForegroundThemeStyle DefaultForegroundThemeStyle
        {
            get
            {
                switch (predefinedStyle)
                {
                    case PredefinedStyle.SpecialGroup: return ForegroundThemeStyle.SpecialGroupHeader;
                    case PredefinedStyle.Group: return ForegroundThemeStyle.GroupHeader;
                    case PredefinedStyle.GroupBackground: return ForegroundThemeStyle.Item;
                    default: return ForegroundThemeStyle.Empty;
                }
            }
        }

        /// <summary>
        /// These private setters are called only from ApplyVisualStyle, which in some branches
        /// writes the backing fields directly instead.
        /// </summary>
        private Color DefaultBackColorGradient
        {
            get { return defaultBackColorGradient; }
            set { defaultBackColorGradient = value; }
        }
        private BackgroundGradientMode DefaultBackgroundGradientMode
        {
            get { return defaultBackgroundGradientMode; }
            set { defaultBackgroundGradientMode = value; }
        }

        private Color DefaultBackColor
        {
            get { return defaultBackColor; }
            set { defaultBackColor = value; }
        }

        /// <summary>
        /// Group and SpecialGroup default to bold. Reset, Deserialize, Serialize and
        /// ShouldSerialize all use this value, so a header style's FontBold stays True unless it is
        /// set otherwise.
        /// </summary>
        private TriState DefaultFontBold
        {
            get
            {
                if (predefinedStyle == PredefinedStyle.Group || predefinedStyle == PredefinedStyle.SpecialGroup)
                    return TriState.True;
                return TriState.Empty;
            }
        }
        private Color DefaultForeColor
        {
            get { return defaultForeColor; }
            set { defaultForeColor = value; }
        }

        /// <summary>
        /// Specifies the level of alpha (transparency) to use in the background.
        /// </summary>
        [Description("Specifies the level of alpha (transparency) to use in the background.")]
        [DefaultValue(AlphaMode.Empty)]
        public AlphaMode BackColorAlphaMode
        {
            get
            {
                return backColorAlphaMode;
            }
            set
            {
                // Rejects a value that is not a named AlphaMode member, such as an arbitrary cast
                // integer, before the equality test runs.
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();
                if (value != backColorAlphaMode)
                {
                    backColorAlphaMode = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// The foreground color for this ExplorerBarFormatStyle.
        /// </summary>
        [Description("The foreground color for this ExplorerBarFormatStyle.")]
        public Color ForeColor
        {
            get
            {
                // Falls back to defaultForeColor. Example: white for an Office2003 SpecialGroup,
                // or ActiveCaptionText for a SpecialGroup under the other visual styles.
                return foreColor.IsEmpty ? defaultForeColor : foreColor;
            }
            set
            {
                if (value != foreColor)
                {
                    foreColor = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Resets the <see cref="ForeColor"/> property to its default value.
        /// </summary>
        public void ResetForeColor()
        {
            this.ForeColor = Color.Empty;
        }
        /// <summary>
        /// Determines whether the <see cref="ForeColor"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time. 
        /// </summary>
        public bool ShouldSerializeForeColor()
        {
            return !foreColor.IsEmpty;
        }
        /// <summary>
        /// Specifies the level of alpha (transparency) to use in the foreground.
        /// </summary>
        [Description("Specifies the level of alpha (transparency) to use in the foreground.")]
        [DefaultValue(AlphaMode.Empty)]
        public AlphaMode ForeColorAlphaMode
        {
            get
            {
                return foreColorAlphaMode;
            }
            set
            {
                if (value != foreColorAlphaMode)
                {
                    foreColorAlphaMode = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// The Font object used by this ExplorerBarFormatStyle.
        /// </summary>
        [DefaultValue((string)null)]
        [Description("The Font object used by this ExplorerBarFormatStyle.")]
        public Font Font
        {
            get
            {
                return font;
            }
            // Stores the given object itself, and GetFont then returns it unchanged. The flag,
            // name and size overrides are applied to it only when a later font setter or Merge
            // calls RebuildFont.
            set
            {
                if (value !=  font)
                {
                    font =  value;
                    OnStyleChanged();
                }
            }
        }

        /// <summary>
        /// Returns the cached built font if there is one. With no overrides set, it returns
        /// baseFont itself, so callers must not dispose the result. Otherwise it clones baseFont,
        /// applies the overrides in RebuildFont and caches the outcome, so later changes to
        /// baseFont are not seen until DisposeResources clears the cache. Any failure while
        /// building falls back to baseFont.
        /// </summary>
        internal Font GetFont(Font baseFont)
        {
            if (font != null) return font;
            if (fontBold == TriState.Empty && fontItalic == TriState.Empty && fontName == "" && fontSize == 0 && fontStrikeout == TriState.Empty && fontUnderline == TriState.Empty)
                return baseFont;
            try
            {
                // RebuildFont disposes this clone once the new font exists; the clone only
                // supplies the face, size and style flags.
                font = (Font)baseFont.Clone();
                RebuildFont();
                return font;
            }
            catch
            {
                font = null;
                return baseFont;
            }
        }

        /// <summary>
        /// Builds a replacement for the current font. A non-empty fontName and a positive fontSize
        /// replace the face and size, and each TriState flag forces its style bit, or keeps the
        /// current font's bit when Empty. Example: an 8-point regular font with fontBold True and
        /// fontSize 10 becomes a 10-point bold font of the same face. Does nothing when no font is
        /// built.
        /// </summary>
        private void RebuildFont()
        {
            if (font != null)
            {
                string name = font.Name;
                // The point size is read because the new Font is constructed in points, so a font
                // measured in another unit keeps its size.
                float size = font.SizeInPoints;
                bool bold, italic, strikeout, underline;
                FontStyle fs = 0;

                if (fontName != null && fontName.Length > 0)
                    name = fontName;

                if (fontSize > 0)
                    size = fontSize;

                if (fontBold == TriState.Empty)
                    bold = font.Bold;
                else if (fontBold == TriState.False)
                    bold = false;
                else
                    bold = true;

                if (fontItalic == TriState.Empty)
                    italic = font.Italic;
                else if (fontItalic == TriState.False)
                    italic = false;
                else
                    italic = true;

                if (fontStrikeout == TriState.Empty)
                    strikeout = font.Strikeout;
                else if (fontStrikeout == TriState.False)
                    strikeout = false;
                else
                    strikeout = true;

                if (fontUnderline == TriState.Empty)
                    underline = font.Underline;
                else if (fontUnderline == TriState.False)
                    underline = false;
                else
                    underline = true;

                if (bold)
                    fs |= FontStyle.Bold;
                if (italic)
                    fs |= FontStyle.Italic;
                if (strikeout)
                    fs |= FontStyle.Strikeout;
                if (underline)
                    fs |= FontStyle.Underline;

                // The old font is disposed before the new one is created. If the Font constructor
                // throws, font stays null, and GetFont's catch also sets it to null.
                font.Dispose();
                font = null;
                font = new Font(name, size, fs);
            }
        }

        /// <summary>
        /// Indicates whether the Font object of this ExplorerBarFormatStyle is bold.
        /// </summary>
        [Description("Indicates whether the Font object of this ExplorerBarFormatStyle is bold.")]
        public TriState FontBold
        {
            get
            {
                return fontBold;
            }
            set
            {
                // After the flag is stored, a font that is already built is rebuilt at once, so
                // Font and GetFont reflect the change. When no font is built yet, GetFont applies
                // the flag on its next call.
                if (!Enum.IsDefined(typeof(TriState), value))
                    throw new InvalidEnumArgumentException();
                if (value != fontBold)
                {
                    fontBold = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Determines whether the <see cref="FontBold"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time. 
        /// </summary>
        public bool ShouldSerializeFontBold()
        {
            // Compares with the predefined-style default, so a Group style left at bold is not
            // serialized. ResetFontBold goes through the setter, so a built font is rebuilt and
            // the owner refreshed.
            return fontBold != DefaultFontBold;
        }
        /// <summary>
        /// Resets the <see cref="FontBold"/> property to its default value.
        /// </summary>
        public void ResetFontBold()
        {
            FontBold = DefaultFontBold;
        }
        /// <summary>
        /// Indicates whether the Font object of this ExplorerBarFormatStyle is italic.
        /// </summary>
        [DefaultValue(TriState.Empty)]
        [Description("Indicates whether the Font object of this ExplorerBarFormatStyle is italic.")]
        public TriState FontItalic
        {
            get
            {
                return fontItalic;
            }
            set
            {
                if (!Enum.IsDefined(typeof(TriState), value))
                    throw new InvalidEnumArgumentException();
                if (value != fontItalic)
                {
                    fontItalic = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Indicates whether the Font object of this ExplorerBarFormatStyle is underlined.
        /// </summary>
        [Description("Indicates whether the Font object of this ExplorerBarFormatStyle is underlined.")]
        [DefaultValue(TriState.Empty)]
        public TriState FontUnderline
        {
            get
            {
                return fontUnderline;
            }
            set
            {
                if (!Enum.IsDefined(typeof(TriState), value))
                    throw new InvalidEnumArgumentException();
                if (value != fontUnderline)
                {
                    fontUnderline = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Indicates whether the Font object of this ExplorerBarFormatStyle specifies a horizontal line through the font.
        /// </summary>
        [Description("Indicates whether the Font object of this ExplorerBarFormatStyle specifies a horizontal line through the font.")]
        [DefaultValue(TriState.Empty)]
        public TriState FontStrikeout
        {
            get
            {
                return fontStrikeout;
            }
            set
            {
                if (!Enum.IsDefined(typeof(TriState), value))
                    throw new InvalidEnumArgumentException();
                if (value != fontStrikeout)
                {
                    fontStrikeout = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// The face name of the font used by the ExplorerBarFormatSrtyle class.
        /// </summary>
        [DefaultValue("")]
        [Description("The face name of the font used by the ExplorerBarFormatSrtyle class.")]
        public string FontName
        {
            get
            {
                return fontName;
            }
            set
            {
                // Like the bold and italic setters, this rebuilds a font that is already built.
                if (value != fontName)
                {
                    fontName = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// The size of the Font object used by this ExplorerBarFormatStyle object.
        /// </summary>
        [Description("The size of the Font object used by this ExplorerBarFormatStyle object.")]
        [DefaultValue(0f)]
        public float FontSize
        {
            get
            {
                return fontSize;
            }
            set
            {
                // Negative sizes throw. 0 means unset and keeps the current font's size when the
                // font is rebuilt.
                if (value < 0f)
                    throw new ArgumentOutOfRangeException();
                if (value != fontSize)
                {
                    fontSize = value;
                    if (font != null)
                        RebuildFont();
                    OnStyleChanged();
                }
            }
        }

        /// <summary>
        /// Called by the public setters after a value changes, and asks the owning control for
        /// RefreshLayout. InvalidateOwner, used after ApplyVisualStyle, only calls Invalidate. Both
        /// do nothing without an owner or when notifyOwner is false.
        /// </summary>
        private void OnStyleChanged()
        {
            if (ExplorerBar != null && notifyOwner)
            {
                ExplorerBar.RefreshLayout();
            }
        }
        private void InvalidateOwner()
        {
            if (ExplorerBar != null && notifyOwner)
            {
                ExplorerBar.Invalidate();
            }
        }

        /// <summary>
        /// Set by a container control once it has painted with this style.
        /// </summary>
        internal bool AlreadyConfigured;

        /// <summary>
        /// Disposes the cached background brush only, leaving the font and the other resources.
        /// </summary>
        internal void ReleaseBackgroundBrush()
        {
            if (backgroundBrush != null)
            {
                backgroundBrush.Dispose();
                backgroundBrush = null;
            }
        }

        /// <summary>
        /// Disposes and clears each cached drawing object, including the built font. The next
        /// GetFont, ForeColorBrush or BackColorPen call then rebuilds it from the current settings.
        /// A font assigned through the Font property lives in the same field, so it is disposed
        /// here too.
        /// </summary>
        internal void DisposeResources()
        {
            if (backgroundBrush != null)
            {
                backgroundBrush.Dispose();
                backgroundBrush = null;
            }
            if (foreColorBrush != null)
            {
                foreColorBrush.Dispose();
                foreColorBrush = null;
            }
            if (backColorPen != null)
            {
                backColorPen.Dispose();
                backColorPen = null;
            }
            if (font != null)
            {
                font.Dispose();
                font = null;
            }
        }

        /// <summary>
        /// Returns a new brush that the caller owns. A gradient style with a non-empty rectangle
        /// blends each end colour with BlendColor, using that colour's own blend amount and alpha
        /// mode. Otherwise a solid brush is made: blended when EffectiveBlend is non-zero, fully
        /// transparent Color.Empty when BackColor is empty, and otherwise BackColor with the alpha
        /// from GetAlphaValue. Example: BackColor red, blend 0, UseAlpha and Alpha 100 give red
        /// with alpha 100.
        /// </summary>
        internal Brush CreateBackgroundBrush(Rectangle bounds)
        {
            Brush brush = null;

            if (this.IsGradient && bounds.Width > 0 && bounds.Height > 0)
            {
                // Widens the rectangle by one pixel to the left, so the gradient starts one pixel
                // before the given area. Rectangle is a struct passed by value, so the caller's
                // bounds are unchanged.
                bounds.X -= 1;
                bounds.Width += 1;
                Color first = this.GetBlendedColor(BlendColor, BackColor, this.EffectiveBlend, alpha, backColorAlphaMode);
                Color second = this.GetBlendedColor(BlendColor, BackColorGradient, this.EffectiveBlendGradient, alpha, backColorGradientAlphaMode);

                brush = this.CreateGradientBrush(first, second, bounds, this.BackgroundGradientMode);
            }
            else if (this.EffectiveBlend != 0f && !BackColor.IsEmpty)
                brush = new SolidBrush(this.GetBlendedColor(BlendColor, BackColor, this.EffectiveBlend, alpha, backColorAlphaMode));
            else if (BackColor.IsEmpty)
                brush = new SolidBrush(Color.Empty);
            else
                brush = new SolidBrush(Color.FromArgb(this.GetAlphaValue(alpha, backColorAlphaMode), BackColor));

            return brush;
        }

        /// <summary>
        /// A gradient brush depends on bounds, so for a gradient style any cached brush is disposed
        /// and a new one, owned by the caller, is created on each call. A non-gradient style
        /// returns the cached brush if one is held, and otherwise creates a new brush without
        /// caching it.
        /// </summary>
        internal Brush GetBackgroundBrush(Rectangle bounds)
        {
            if (backgroundBrush == null || this.IsGradient)
            {
                if (backgroundBrush != null)
                {
                    backgroundBrush.Dispose();
                    backgroundBrush = null;
                }
                return this.CreateBackgroundBrush(bounds);
            }
            else return backgroundBrush;
        }

        /// <summary>
        /// Maps a mode to an alpha byte. UseAlpha gives alpha, or 255 when alpha is -1; Transparent
        /// gives 0; every other mode gives 255. Example: (-1, UseAlpha) gives 255, (80, UseAlpha)
        /// gives 80, and (80, Opaque) gives 255.
        /// </summary>
        internal int GetAlphaValue(int alpha, AlphaMode alphaMode)
        {
            if (alphaMode == AlphaMode.UseAlpha)
            {
                if (alpha == -1)
                {
                    return 255;
                }
                return alpha;
            }
            if (alphaMode == AlphaMode.Transparent)
                return 0;

            return 255;
        }

        /// <summary>
        /// Created once from the BackColor current at first access and then reused. Later colour
        /// changes are not seen until DisposeResources clears it.
        /// </summary>
        internal Pen BackColorPen
        {
            get
            {
                if (backColorPen == null)
                    backColorPen = new Pen(BackColor);

                return backColorPen;
            }
        }

        /// <summary>
        /// Mixes fromColor, which is BlendColor at each call here, into toColor with blend as the
        /// weight of fromColor. Each channel is rounded, then the alpha mode is applied. Example:
        /// from (255,255,255) to (0,0,128) at blend 0.25 gives R = 63.75, rounded to 64; G is 64; B
        /// = 63.75 + 96 = 159.75, rounded to 160. An empty input returns the other colour
        /// unchanged, with no alpha applied.
        /// </summary>
        private Color GetBlendedColor(Color fromColor, Color toColor, float blend, int alpha, AlphaMode alphaMode)
        {
            if (fromColor == Color.Empty)
            {
                return toColor;
            }
            else if (toColor == Color.Empty)
            {
                return fromColor;
            }
            float nR = fromColor.R * blend + toColor.R * (1 - blend);
            int iR = (int)System.Math.Round(nR, 0);
            float nG = fromColor.G * blend + toColor.G * (1 - blend);
            int iG = (int)System.Math.Round(nG, 0);
            float nB = fromColor.B * blend + toColor.B * (1 - blend);
            int iB = (int)System.Math.Round(nB, 0);

            // Caps each channel at 255, because Color.FromArgb throws for a component above 255.
            if (iR > 255) iR = 255;
            if (iG > 255) iG = 255;
            if (iB > 255) iB = 255;

            // An alpha mode whose numeric value is 0 is handled as Opaque.
            if (alphaMode == 0) alphaMode = AlphaMode.Opaque;

            switch (alphaMode)
            {
                // Transparent discards the blended channels and returns Color.Transparent.
                // UseAlpha maps -1 to 255 and caps alpha at 255. Any other mode gives an opaque
                // colour.
                case AlphaMode.Transparent: return Color.Transparent;
                case AlphaMode.UseAlpha:
                    if (alpha == -1 || alpha > 255)
                        alpha = 255;
                    return Color.FromArgb(alpha, iR, iG, iB);
                default: return Color.FromArgb(iR, iG, iB);
            }
        }

        /// <summary>
        /// LinearGradientBrush angles run clockwise from the x-axis: 0 goes left to right, 90 top
        /// to bottom, and 45 and 135 follow the two diagonals. Solid and any unlisted mode give a
        /// solid brush of the first colour, so the second colour is unused.
        /// </summary>
        private Brush CreateGradientBrush(Color backColorFirst, Color backColorSecond, Rectangle bounds, BackgroundGradientMode mode)
        {
            switch (mode)
            {
                case BackgroundGradientMode.Solid:
                    return new SolidBrush(backColorFirst);
                case BackgroundGradientMode.Diagonal:
                    return new System.Drawing.Drawing2D.LinearGradientBrush(bounds, backColorFirst, backColorSecond, 45f);
                case BackgroundGradientMode.DiagonalBackwards:
                    return new System.Drawing.Drawing2D.LinearGradientBrush(bounds, backColorFirst, backColorSecond, 135f);
                case BackgroundGradientMode.Horizontal:
                    return new System.Drawing.Drawing2D.LinearGradientBrush(bounds, backColorFirst, backColorSecond, 0f);
                case BackgroundGradientMode.Vertical:
                    return new System.Drawing.Drawing2D.LinearGradientBrush(bounds, backColorFirst, backColorSecond, 90);
                default:
                    return new SolidBrush(backColorFirst);
            }
        }

        internal bool IsGradient
        {
            get
            {
                // Uses the getter, so a visual-style default such as the Horizontal mode of an
                // Office2003 Group counts. Empty and Solid are not gradients.
                return this.BackgroundGradientMode != BackgroundGradientMode.Empty && this.BackgroundGradientMode!= BackgroundGradientMode.Solid;
            }
        }

        /// <summary>
        /// Specifies the background color used in a linear gradient pathern.
        /// </summary>
        [Description("Specifies the background color used in a linear gradient pathern.")]
        public Color BackColorGradient
        {
            get
            {
                // Falls back to the visual-style default, for example SystemColors.Control for an
                // Office2003 ControlBackground style.
                return backColorGradient.IsEmpty ? DefaultBackColorGradient : backColorGradient;
            }
            set
            {
                if (value != backColorGradient)
                {
                    backColorGradient = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Resets the <see cref="BackColorGradient"/> property to its default value.
        /// </summary>
        public void ResetBackColorGradient()
        {
            this.BackColorGradient = Color.Empty;
        }
        /// <summary>
        /// Determines whether the <see cref="BackColorGradient"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time. 
        /// </summary>
        public bool ShouldSerializeBackColorGradient()
        {
            return !backColorGradient.IsEmpty;
        }
        /// <summary>
        /// Specifies the level of alpha (transparency) to use in the background of the second color in a linear gradient pattern.
        /// </summary>
        [Description("Specifies the level of alpha (transparency) to use in the background of the second color in a linear gradient pattern.")]
        [DefaultValue(AlphaMode.Empty)]
        public AlphaMode BackColorGradientAlphaMode
        {
            get
            {
                return backColorGradientAlphaMode;
            }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();
                if (value != backColorGradientAlphaMode)
                {
                    backColorGradientAlphaMode = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Indicates the percentage of the BlendColor to blend with the BackColorGradient.
        /// </summary>
        [Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient.")]
        [DefaultValue(-1f)]
        public float BlendGradient
        {
            get
            {
                return blendGradient;
            }
            set
            {
                // Accepts 0 to 1, or the unset value -1. Example: 0.5 and -1 are stored, while
                // -0.5 and 1.5 throw. Blend uses the same rule.
                if (value < 0f || value > 1f)
                    if (value != -1f)
                        throw new ArgumentOutOfRangeException();
                if (value != blendGradient)
                {
                    blendGradient = value;
                    OnStyleChanged();
                }
            }
        }

        /// <summary>
        /// Resolves the unset -1 to the owning control's DefaultBlend, or to 0 without a control.
        /// The result is the weight given to BlendColor for the second gradient colour.
        /// </summary>
        internal float EffectiveBlendGradient
        {
            get
            {
                if (blendGradient == -1f)
                {
                    if (this.ExplorerBar != null)
                        return this.ExplorerBar.DefaultBlend;
                    return 0f;
                }
                return blendGradient;
            }
        }

        /// <summary>
        /// Cached on first access from ForeColor, Alpha and ForeColorAlphaMode, so later changes
        /// are not seen until DisposeResources. CreateForeColorBrush instead returns a fresh brush
        /// on each call, which the caller owns.
        /// </summary>
        internal Brush ForeColorBrush
        {
            get
            {
                if (foreColorBrush == null)
                    foreColorBrush = PaintHelper.GetBrush(ForeColor, alpha, foreColorAlphaMode);
                return foreColorBrush;
            }
        }
        internal Brush CreateForeColorBrush()
        {
            return PaintHelper.GetBrush(ForeColor, alpha, foreColorAlphaMode);
        }
        
        /// <summary>
        /// Indicates the percentage of the BlendColor to blend with the BackColor.
        /// </summary>
        [DefaultValue(-1f)]
        [Description("Indicates the percentage of the BlendColor to blend with the BackColor.")]
        public float Blend
        {
            get
            {
                return blend;
            }
            set
            {
                if (value < 0f || value > 1f)
                    if (value != -1f)
                        throw new ArgumentOutOfRangeException();
                if (value != blend)
                {
                    blend = value;
                    OnStyleChanged();
                }
            }
        }

        /// <summary>
        /// Determines which predefined foreground is used to draw an area when using themes.
        /// </summary>
        [Description("Determines which predefined foreground is used to draw an area when using themes.")]
        public ForegroundThemeStyle ForegroundThemeStyle
        {
            get
            {
                return foregroundThemeStyle;
            }
            set
            {
                if (foregroundThemeStyle != value)
                {
                    foregroundThemeStyle = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Determines whether the <see cref="ForegroundThemeStyle"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time.
        /// </summary>
        public bool ShouldSerializeForegroundThemeStyle()
        {
            return !DefaultForegroundThemeStyle.Equals(foregroundThemeStyle);
        }
        /// <summary>
        /// Resets the <see cref="ForegroundThemeStyle"/> property to its default value.
        /// </summary>
        public void ResetForegroundThemeStyle()
        {
            // Writes the field directly, so unlike the setter no refresh runs.
            // ResetBackgroundThemeStyle behaves the same way.
            foregroundThemeStyle = DefaultForegroundThemeStyle;
        }

        /// <summary>
        /// Determines which predefined background is used to draw an area when using themes.
        /// </summary>
        [Description("Determines which predefined background is used to draw an area when using themes.")]
        public BackgroundThemeStyle BackgroundThemeStyle
        {
            get
            {
                return backgroundThemeStyle;
            }
            set
            {
                if (backgroundThemeStyle != value)
                {
                    backgroundThemeStyle = value;
                    OnStyleChanged();
                }
            }
        }
        /// <summary>
        /// Determines whether the <see cref="BackgroundThemeStyle"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time.
        /// </summary>
        public bool ShouldSerializeBackgroundThemeStyle()
        {
            return !DefaultBackgroundThemeStyle.Equals(backgroundThemeStyle);
        }
        /// <summary>
        /// Resets the <see cref="BackgroundThemeStyle"/> property to its default value.
        /// </summary>
        public void ResetBackgroundThemeStyle()
        {
            backgroundThemeStyle = DefaultBackgroundThemeStyle;
        }

        /// <summary>
        /// Same fallback as EffectiveBlendGradient, applied to BackColor. A result of 0 makes
        /// CreateBackgroundBrush skip blending for a solid background.
        /// </summary>
        internal float EffectiveBlend
        {
            get
            {
                if (blend == -1f)
                {
                    if (this.ExplorerBar != null)
                        return this.ExplorerBar.DefaultBlend;
                    return 0f;
                }
                return blend;
            }
        }

        /// <summary>
        /// Specifies if a linear gradient will be applied and its direction.
        /// </summary>
        [Description("Specifies if a linear gradient will be applied and its direction.")]
        public BackgroundGradientMode BackgroundGradientMode
        {
            get
            {
                // An unset mode falls back to the visual-style default, so
                // ShouldSerializeBackgroundGradientMode can be false while IsGradient is true.
                return backgroundGradientMode == BackgroundGradientMode.Empty ? defaultBackgroundGradientMode : backgroundGradientMode;
            }
            set
            {
                if (backgroundGradientMode != value)
                {
                    backgroundGradientMode = value;
                    OnStyleChanged();
                }
            }
        }

        /// <summary>
        /// Determines whether the <see cref="BackgroundGradientMode"/> property should be serialized at Design time. Typically used by PropertyGrids at design-time.
        /// </summary>
        public bool ShouldSerializeBackgroundGradientMode()
        {
            return backgroundGradientMode != BackgroundGradientMode.Empty;
        }
        /// <summary>
        /// Resets the <see cref="BackgroundGradientMode"/> property to its default value.
        /// </summary>
        public void ResetBackgroundGradientMode()
        {
            BackgroundGradientMode = BackgroundGradientMode.Empty;
        }

        /// <summary>
        /// The colour that GetBlendedColor mixes into the back colours: the owning control's
        /// BlendColor, or SystemColors.Window for a detached style.
        /// </summary>
        internal Color BlendColor
        {
            get
            {
                if (this.ExplorerBar != null)
                    return this.ExplorerBar.BlendColor;
                return SystemColors.Window;
            }
        }

        /// <summary>
        /// Recomputes the default colours and gradient mode for this combination of visual style
        /// and predefined style. The four defaults are cleared first, so values from a previous
        /// visual style never carry over to a case that sets fewer of them. Explicit settings are
        /// left alone, except FontUnderline for the Hot style, which goes through its setter and
        /// can refresh the owner. InvalidateOwner then repaints.
        /// </summary>
        internal void ApplyVisualStyle(VisualStyle style)
        {
            defaultBackColor = Color.Empty;
            defaultBackColorGradient = Color.Empty;
            defaultBackgroundGradientMode = BackgroundGradientMode.Empty;
            defaultForeColor = Color.Empty;

            visualStyle = style;
            // Office2003 gives each predefined style a gradient mode and colours built by
            // PaintHelper.GetColor from two system colours and a weight. Of these cases, only
            // GroupBackground and SpecialGroup set a default fore colour.
            if (style == VisualStyle.Office2003)
            {
                switch (predefinedStyle)
                {
                    case PredefinedStyle.GroupBackground:
                        this.DefaultForeColor = System.Drawing.Color.Blue;
                        defaultBackgroundGradientMode = BackgroundGradientMode.Vertical;
                        this.DefaultBackColor = PaintHelper.GetColor(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.15f);
                        this.DefaultBackColorGradient = PaintHelper.GetColor(System.Drawing.SystemColors.Control, SystemColors.Window, 0.2f);
                        break;
                    case PredefinedStyle.Group:
                        defaultBackgroundGradientMode = BackgroundGradientMode.Horizontal;
                        this.DefaultBackColor = PaintHelper.GetColor(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.42f);
                        this.DefaultBackColorGradient = PaintHelper.GetColor(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.7f);
                        break;
                    case PredefinedStyle.ControlBackground:
                        defaultBackgroundGradientMode = BackgroundGradientMode.Vertical;
                        this.DefaultBackColor = PaintHelper.GetColor(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.5f);
                        this.DefaultBackColorGradient = System.Drawing.SystemColors.Control;
                        break;
                    case PredefinedStyle.SpecialGroup:
                        defaultBackgroundGradientMode = BackgroundGradientMode.Horizontal;
                        defaultBackColor = SystemColors.Control;
                        defaultBackColorGradient = SystemColors.ControlDark;
                        defaultForeColor = Color.White;
                        break;
                    case PredefinedStyle.Selected:
                        // Selected and Hot use Solid, which IsGradient treats as no gradient, so
                        // only the back colour is painted.
                        defaultBackColor = PaintHelper.GetColor(SystemColors.Highlight, SystemColors.Window, 0.5f);
                        defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
                        defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
                        break;
                    case PredefinedStyle.Hot: 
                        Color col = PaintHelper.GetColor(SystemColors.Control, SystemColors.Highlight, 0.1f);
                        Color col2 = PaintHelper.GetColor(col, SystemColors.Window, .33f);
                        // Lightness is the mean of the three channels divided by 255. Example:
                        // col2 = (230,230,230) gives about 0.90, which is at least 0.85, so diff
                        // is about 0.45 and col is mixed with black at weight about 0.55 before
                        // the Window mix. A col2 below 0.85 is used as it is.
                        float colLight = (col2.R + col2.G + col2.B) / 3f / 255;
                        if (colLight >= .85f)
                        {
                            float diff = colLight - .45f;
                            this.DefaultBackColor = PaintHelper.GetColor(PaintHelper.GetColor(col, Color.Black, 1 - diff), SystemColors.Window, 0.33f);
                        }
                        else
                            this.DefaultBackColor = col2;
                        defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
                        // Hot under Office2003 clears the underline override, while the other
                        // visual styles force it to True.
                        this.FontUnderline = TriState.Empty;
                        break;
                    default: 
                        defaultBackColor = Color.Empty;
                        defaultBackColorGradient = Color.Empty;
                        break;
                }

            }
            else
                switch (predefinedStyle)
                {
                    // The other visual styles use plain system colours and set no default gradient
                    // mode, so IsGradient stays false unless BackgroundGradientMode is set
                    // explicitly.
                    case PredefinedStyle.ControlBackground:
                        this.DefaultBackColor = System.Drawing.SystemColors.Window;
                        this.DefaultBackColorGradient = Color.Empty;
                        break;
                    case PredefinedStyle.Group:
                        this.DefaultBackColor = System.Drawing.SystemColors.Control;
                        this.DefaultBackColorGradient = Color.Empty;
                        break;
                    case PredefinedStyle.SpecialGroup: 
                        this.DefaultBackColor = SystemColors.ActiveCaption;
                        this.DefaultBackColorGradient = Color.Empty;
                        this.DefaultForeColor = System.Drawing.SystemColors.ActiveCaptionText;
                        break;
                    case PredefinedStyle.Hot: this.FontUnderline = TriState.True; break;
                    default: 
                        this.DefaultBackColor = Color.Empty;
                        this.DefaultBackColorGradient = Color.Empty;
                        break;
                }
            // Repaints without a layout refresh, and is skipped when the style is detached or
            // notifyOwner is off.
            InvalidateOwner();
        }

        #region IJanusFormatStyle Members

        /// <summary>
        /// This style has no appearance, background-image or alignment settings. Those interface
        /// getters return fixed values, and their setters discard the value passed in.
        /// </summary>
        JanusAppearance IJanusFormatStyle.Appearance
        {
            get
            {
                return JanusAppearance.Empty;
            }
            set
            {
            }
        }

        int IJanusFormatStyle.Alpha
        {
            get { return this.Alpha; }
        }

        /// <summary>
        /// Values are translated by StyleEnumMapper and routed through the public setters, so
        /// validation and refresh behave as they do for direct use.
        /// </summary>
        JanusAlphaMode IJanusFormatStyle.BackColorAlphaMode
        {
            get
            {
                return StyleEnumMapper.Convert(BackColorAlphaMode);
            }
            set
            {
                BackColorAlphaMode = StyleEnumMapper.Convert(value);
            }
        }

        JanusGradientMode IJanusFormatStyle.BackgroundGradientMode
        {
            get
            {
                return StyleEnumMapper.Convert(this.BackgroundGradientMode);
            }
            set
            {
                // This setter writes the field directly, so unlike the other mapped setters no
                // OnStyleChanged refresh runs.
                this.backgroundGradientMode = StyleEnumMapper.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontBold
        {
            get
            {
                return StyleEnumMapper.Convert(this.FontBold);
            }
            set
            {
                this.FontBold = StyleEnumMapper.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontItalic
        {
            get
            {
                return StyleEnumMapper.Convert(this.FontItalic);
            }
            set
            {
                this.FontItalic = StyleEnumMapper.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontUnderline
        {
            get
            {
                return StyleEnumMapper.Convert(this.FontUnderline);
            }
            set
            {
                this.FontUnderline = StyleEnumMapper.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontStrikeout
        {
            get
            {
                return StyleEnumMapper.Convert(this.FontStrikeout);
            }
            set
            {
                this.FontStrikeout = StyleEnumMapper.Convert(value);
            }
        }

        JanusBackgroundImageDrawMode IJanusFormatStyle.BackgroundImageDrawMode
        {
            get
            {
                return JanusBackgroundImageDrawMode.None;
            }
            set
            {
            }
        }

        JanusAlphaMode IJanusFormatStyle.ForeColorAlphaMode
        {
            get
            {
                return StyleEnumMapper.Convert(this.ForeColorAlphaMode);
            }
            set
            {
                this.ForeColorAlphaMode = StyleEnumMapper.Convert(value);
            }
        }

        JanusImageHorizontalAlignment IJanusFormatStyle.ImageHorizontalAlign
        {
            get
            {
                return JanusImageHorizontalAlignment.Near;
            }
            set
            {
            }
        }

        JanusImageVerticalAlignment IJanusFormatStyle.ImageVerticalAlign
        {
            get
            {
                return JanusImageVerticalAlignment.Near;
            }
            set
            {
            }
        }

        JanusTextAlignment IJanusFormatStyle.LineAlignment
        {
            get
            {
                return JanusTextAlignment.Near;
            }
            set
            {
            }
        }

        JanusTextAlignment IJanusFormatStyle.TexAlignment
        {
            get
            {
                return JanusTextAlignment.Near;
            }
            set
            {
            }
        }

        string IJanusFormatStyle.Name
        {
            get { return this.predefinedStyle == PredefinedStyle.None ? "None" : this.predefinedStyle.ToString(); }
        }

        IJanusControl IJanusFormatStyle.Owner
        {
            get { return this.ExplorerBar; }
        }

        Image IJanusFormatStyle.BackgroundImage
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        object IJanusFormatStyle.PredefinedStyle
        {
            get { return this.predefinedStyle; }
        }

        bool IJanusFormatStyle.Supports(FormatStyleSupportedFeature feature)
        {
            switch (feature)
            {
                case FormatStyleSupportedFeature.AlphaMode:
                case FormatStyleSupportedFeature.BackColorGradient:
                case FormatStyleSupportedFeature.BackGround:
                case FormatStyleSupportedFeature.ImageAndTextAlignment:
                    return true;
            }
            return false;
        }

        #endregion
    }
}
