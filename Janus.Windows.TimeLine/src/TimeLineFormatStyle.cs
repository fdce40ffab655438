/*
 * Holds the appearance settings of one TimeLine element: back and gradient colors, blend factors,
 * alpha modes, font flags, fore color and background image. Each field uses a sentinel
 * (Color.Empty, TriState.Empty, -1, null or the enum's Empty member) to mean "not set". Getters
 * then fall back to defaults that SetVisualStyle picks from the predefined style, or to the owning
 * TimeLine's defaults for blend and alpha. Override and FullOverride lay another style's set
 * values over a copy. The brush and font getters cache GDI+ objects until ResetCache disposes
 * them, and setters invalidate the owning control.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

using System.ComponentModel;

using Janus.Windows.Common;

using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
	#region TimeLineFormatStyle

    /// <summary>
    /// Represents the appearance settings for the elements of a TimeLine control.
    /// </summary>
	[TypeConverter("System.ComponentModel.ExpandableObjectConverter")]
    public class TimeLineFormatStyle : IJanusXmlLayoutsSupport, IJanusFormatStyle
	{
		#region IJanusXmlLayoutsSupport Members
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// The getter returns false, so a layout handles this style as a single object.
		/// </summary>
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Reads each setting by name, passing as the last argument the same sentinel that Reset
		/// assigns and Serialize skips. Fields are assigned directly, so no setter validation runs,
		/// no OnPropertyChanged is raised and cached brushes are left as they are. Opacity, key,
		/// tag and visual style are not read here.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Read first because the fore fallback further down comes from GetDefaultFore, which
			// switches on predefinedStyle; reading it later would pick the fallback for the old
			// predefined style.
			this.predefinedStyle = (PredefinedStyle)JanusLayoutReader.GetPropertyValue(info, "predefinedStyle", typeof(PredefinedStyle), PredefinedStyle.None);
			this.back = (Color)JanusLayoutReader.GetPropertyValue(info, "back", typeof(Color), Color.Empty);
			this.fontBold = (TriState)JanusLayoutReader.GetPropertyValue(info, "fontBold", typeof(TriState), TriState.Empty);
			this.fontItalic = (TriState)JanusLayoutReader.GetPropertyValue(info, "fontItalic", typeof(TriState), TriState.Empty);
			this.fontStrikeout = (TriState)JanusLayoutReader.GetPropertyValue(info, "fontStrikeout", typeof(TriState), TriState.Empty);
			this.fontUnderline = (TriState)JanusLayoutReader.GetPropertyValue(info, "fontUnderline", typeof(TriState), TriState.Empty);
			// The fallback depends on the predefined style, for example SystemColors.HighlightText
			// for Selected and SystemColors.GrayText for Trailing. It matches the value Serialize
			// leaves out for fore.
			this.fore = (Color)JanusLayoutReader.GetPropertyValue(info, "fore", typeof(Color), this.GetDefaultFore());
			this.blend = (float)JanusLayoutReader.GetPropertyValue(info, "blend", typeof(float), -1f);
			this.blendGradient = (float)JanusLayoutReader.GetPropertyValue(info, "blendGradient", typeof(float), -1f);
			this.backGradient = (Color)JanusLayoutReader.GetPropertyValue(info, "backGradient", typeof(Color), Color.Empty);
			this.gradientMode = (BackgroundGradientMode)JanusLayoutReader.GetPropertyValue(info, "gradientMode", typeof(BackgroundGradientMode), BackgroundGradientMode.Empty);
			this.backColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "backColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
			this.alpha = (int)JanusLayoutReader.GetPropertyValue(info, "alpha", typeof(int), -1);
			this.backgroundImage = (Image)JanusLayoutReader.GetPropertyValue(info, "backgroundImage", typeof(Image), null);
			this.backgroundImageDrawMode = (BackgroundImageDrawMode)JanusLayoutReader.GetPropertyValue(info, "backgroundImageDrawMode", typeof(BackgroundImageDrawMode), BackgroundImageDrawMode.Empty);
			this.font = (Font)JanusLayoutReader.GetPropertyValue(info, "font", typeof(Font), null);
            this.foreColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "foreColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
            this.backgroundImage = (Image)JanusLayoutReader.GetPropertyValue(info, "backgroundImage", typeof(Image), null);
            this.backgroundImageDrawMode = (BackgroundImageDrawMode)JanusLayoutReader.GetPropertyValue(info, "backgroundImageDrawMode", typeof(BackgroundImageDrawMode), BackgroundImageDrawMode.Empty);
		}

		/// <summary>
		/// Writes a value only when it differs from its unset sentinel, so a freshly reset style
		/// writes nothing. Each omitted name corresponds to the fallback Deserialize passes for it.
		/// Opacity is not written, although ShouldSerialize counts it.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
            if (back != Color.Empty)
                info.AddValue("back", back);
            if (fontBold != TriState.Empty)
                info.AddValue("fontBold", fontBold);
            if (fontItalic != TriState.Empty)
                info.AddValue("fontItalic", fontItalic);
            if (fontStrikeout != TriState.Empty)
                info.AddValue("fontStrikeout", fontStrikeout);
            if (fontUnderline != TriState.Empty)
                info.AddValue("fontUnderline", fontUnderline);
            // Compared with the predefined style's default rather than Color.Empty. A Selected
            // style whose fore is still HighlightText writes nothing, while one whose fore was set
            // to Color.Empty is written.
            if(fore != GetDefaultFore())
                info.AddValue("fore", fore);
            if (predefinedStyle != PredefinedStyle.None)
                info.AddValue("predefinedStyle", predefinedStyle);
            // -1 marks "use the TimeLine's DefaultBlend", which GetBlendColor and
            // GetBlendColorGradient resolve when painting.
            if (blend != -1)
                info.AddValue("blend", blend);
            if (blendGradient != -1)
                info.AddValue("blendGradient", blendGradient);
            if (backGradient != Color.Empty)
                info.AddValue("backGradient", backGradient);
            if (gradientMode != BackgroundGradientMode.Empty)
                info.AddValue("gradientMode", gradientMode);
            if (backColorAlphaMode != AlphaMode.Empty)
                info.AddValue("backColorAlphaMode", backColorAlphaMode);
            if (backgroundImage != null)
                info.AddValue("backgroundImage", backgroundImage);
            if (backgroundImageDrawMode != BackgroundImageDrawMode.Empty)
                info.AddValue("backgroundImageDrawMode", backgroundImageDrawMode);
            if (alpha != -1)
                info.AddValue("alpha", alpha);
            if (foreColorAlphaMode != AlphaMode.Empty)
                info.AddValue("foreColorAlphaMode", foreColorAlphaMode);
            if (backgroundImage != null)
                info.AddValue("backgroundImage", backgroundImage);
            if (backgroundImageDrawMode != BackgroundImageDrawMode.Empty)
                info.AddValue("backgroundImageDrawMode", backgroundImageDrawMode);
            if (font != null)
                info.AddValue("font", font);
		}

		#endregion

        /// <summary>
        /// No owner is set, so Control stays null. OnPropertyChanged then repaints nothing, and
        /// blend and alpha resolve to their built-in values of 0 and 255 instead of the control's
        /// defaults.
        /// </summary>
        public TimeLineFormatStyle() : this(PredefinedStyle.None)
        {
        }

        /// <summary>
        /// predefinedStyle must be assigned before Reset, because Reset's GetDefaultFore and
        /// SetVisualStyle both switch on it to choose the fore color and the default back colors.
        /// </summary>
        internal TimeLineFormatStyle(PredefinedStyle predefinedStyle)
        {
            this.predefinedStyle = predefinedStyle;
            Reset();
        }

        /// <summary>
        /// With an owner, Control resolves to owner.TimeLine, so changes repaint that control and
        /// unset blend and alpha values come from it. Reset ends in SetVisualStyle, which already
        /// invalidates the control during construction.
        /// </summary>
        internal TimeLineFormatStyle(ITimeLineOwner owner, PredefinedStyle predefinedStyle)
        {
            this.owner = owner;
            this.predefinedStyle = predefinedStyle;
            Reset();
        }

        internal string tag = "";

        /// <summary>
        /// Empty means unset. GetAlpha falls back to the control's DefaultBackColorAlphaMode and
        /// then DefaultAlphaMode, and GetBrush treats Empty as Opaque.
        /// </summary>
        private AlphaMode backColorAlphaMode = AlphaMode.Empty;
        private AlphaMode foreColorAlphaMode = AlphaMode.Empty;
        /// <summary>
        /// Scale factor for the font size, kept in 0 to 2 by the Opacity setter; 1 leaves the size
        /// unchanged. ApplyVisualProperties and GetStyleFont use it when building the cached font.
        /// </summary>
        private float opacity = 1;
        /// <summary>
        /// The opacity already applied to the size of the cached font. ApplyVisualProperties
        /// divides by it to undo the earlier scaling before applying opacity, and resets it to
        /// opacity afterwards.
        /// </summary>
        private float fontOpacity = 1;
        /// <summary>
        /// Set to false by the copy constructors, so edits to derived copies never invalidate the
        /// control. Instances built through Reset keep true.
        /// </summary>
        private bool notifyChanges = true;
        /// <summary>
        /// Weight of the control's blend color in the back color, in 0 to 1; -1 means use the
        /// control's DefaultBlend. blendGradient does the same for the gradient color.
        /// </summary>
        private float blend = -1;
        private float blendGradient = -1;

        /// <summary>
        /// Filled by SetVisualStyle from the predefined and visual style. The BackColor and
        /// BackColorGradient getters return these while back or backGradient is empty.
        /// </summary>
        private Color defaultBackColor = Color.Empty;
        private Color defaultBackColorGradient = Color.Empty;

        /// <summary>
        /// Cached fore color brush, built once by GetForeColorBrush and disposed by ResetCache.
        /// </summary>
        private Brush solidBrush;
        /// <summary>
        /// Cached back color brush. A solid brush is reused across calls; a gradient brush is
        /// rebuilt by GetBackColorBrush on every call because it depends on the rectangle.
        /// </summary>
        private Brush globalBrush;

        private Image backgroundImage;
        /// <summary>
        /// -1 means unset, 0 to 255 is an explicit alpha level. The field has no initializer; Reset
        /// sets it to -1 and the copy constructors copy it.
        /// </summary>
        private int alpha;
        private BackgroundImageDrawMode backgroundImageDrawMode;
        private Color back = Color.Empty;
        private Color backGradient = Color.Empty;
        private BackgroundGradientMode gradientMode = BackgroundGradientMode.Empty;
        /// <summary>
        /// Gradient mode that SetVisualStyle picks for the predefined style. It is returned by
        /// BackgroundGradientMode while gradientMode is Empty.
        /// </summary>
        private BackgroundGradientMode defaultGradientMode;
        /// <summary>
        /// Cached font that GetStyleFont or SetFont supplies. It is rebuilt by
        /// ApplyVisualProperties whenever a font flag or opacity changes, and disposed by
        /// ResetCache.
        /// </summary>
        private Font font;
        private Color fore = Color.Empty;
        internal TriState fontBold;
        private TriState fontItalic;
        private TriState fontUnderline;
        private TriState fontStrikeout;
        /// <summary>
        /// Selects the default colors in GetDefaultFore and SetVisualStyle. Override and
        /// FullOverride also use it to decide whether an overlay with no explicit values still
        /// counts.
        /// </summary>
        private PredefinedStyle predefinedStyle;
        internal ITimeLineOwner owner;

        private string key = "";

        /// <summary>
        /// The name the TimeLine gives one of its own styles ("GroupRowStyle", "ItemStyle", ...),
        /// shown for the style by GetObjectDisplayName.
        /// </summary>
        internal string Key
        {
            get { return this.key; }
            set { this.key = value; }
        }
        /// <summary>
        /// The last value passed to SetVisualStyle; Reset passes VisualStyle.Default.
        /// </summary>
        internal VisualStyle visualStyle = VisualStyle.Standard;
		#region BackgroundImage

		/// <summary>
		/// An Image to draw as the background image of an item.
		/// </summary>
		[DefaultValue(null)]
		public Image BackgroundImage
		{
			get { return backgroundImage; }
			// There is no equality check, so assigning the same image still repaints the control.
			set 
			{
				backgroundImage = value;
				OnPropertyChanged();
			}
		}
		#endregion

		#region Alpha

		/// <summary>
		/// Indicates the Alpha level used to draw the element described by this FormatStyle.
        /// The value ranges from 0 to 255, with 0 indicating 0% opacity (total transparency), and 255 indicates 100% opacity.
		/// </summary>
        /// <remarks>
        /// You must set  BackColorAlphaMode or ForeColorAlphaMode to use Alpha.
        ///  To set the alpha level when drawing a Janus control, use the TimeLine.DefaultAlpha Property.
        /// </remarks>
		[DefaultValue(-1)]
		public int Alpha
		{
			get { return alpha; }
			set 
			{
				// -1 is accepted and restores the unset state; any other value outside 0 to 255
				// throws. GetBrush and GetAlpha resolve -1 under UseAlpha.
				if (value < -1 || value > 255) throw new ArgumentOutOfRangeException();
				if(value!= alpha)
				{
					alpha = value; 
					OnPropertyChanged();
				}
			}
		}
		#endregion

		#region BackColorAlphaMode
		/// <summary>
		/// Indicates if the background color for the item associated with this format style will be drawn with transparency.
		/// </summary>
        [DefaultValue(AlphaMode.Empty)]
		public AlphaMode BackColorAlphaMode
		{
			get { return backColorAlphaMode; }
			set 
			{
                // Values that are not defined members of AlphaMode are rejected before the
                // comparison.
                if (!Enum.IsDefined(typeof(AlphaMode), value)) throw new InvalidEnumArgumentException();
                if (backColorAlphaMode != value)
                {
                   backColorAlphaMode = value;
                    OnPropertyChanged();
                }
			}
		}
		#endregion

		#region ForeColorAlphaMode
		/// <summary>
		/// Indicates if the foreground color for the item associated with this format style will be drawn with transparency.
		/// </summary>
        [DefaultValue(AlphaMode.Empty)]
		public AlphaMode ForeColorAlphaMode
		{
			get { return foreColorAlphaMode; }
			set 
			{
				if(foreColorAlphaMode!= value)
				{
     				foreColorAlphaMode = value; 
                    OnPropertyChanged();
				}
			}
		}
		#endregion

		#region BackgroundImageDrawMode

		/// <summary>
		/// Controls how <see cref="BackgroundImage"/> is draw over item with this style.
		/// </summary>
		[DefaultValue(BackgroundImageDrawMode.Empty)]
		public BackgroundImageDrawMode BackgroundImageDrawMode
		{
			get { return backgroundImageDrawMode; }
			set 
			{	
                // Rejects values that are not defined members of BackgroundImageDrawMode; an equal
                // value causes no repaint.
                if (!Enum.IsDefined(typeof(BackgroundImageDrawMode), value)) throw new InvalidEnumArgumentException();
				if(value != backgroundImageDrawMode)
				{
					backgroundImageDrawMode = value;
                    OnPropertyChanged();
				}
			}
		}
		#endregion

        /// <summary>
        /// Null whenever the style has no owner. Every use in this class checks for null before
        /// reading the control's defaults or invalidating it.
        /// </summary>
        internal TimeLine Control
        {
            get
            {
                if (owner == null)
                    return null;

                return owner.TimeLine; 
            }
        }

        /// <summary>
        /// Resets the settings to its default values. 
        /// </summary>
        public void Reset()
        {
            // Returns every per-instance setting to its unset sentinel and sets fore to the
            // predefined style's default. The default back colors are then recomputed through
            // SetVisualStyle, which also repaints the owner.
            back = Color.Empty;
            font = null;
            fontBold = TriState.Empty;
            fontItalic = TriState.Empty;
            fontStrikeout = TriState.Empty;
            fontUnderline = TriState.Empty;
            fore = GetDefaultFore();
            opacity = 1;
            blend = -1;
            blendGradient = -1;
            backGradient = Color.Empty;
            gradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Empty;

            this.backColorAlphaMode = AlphaMode.Empty;
            this.alpha = -1;
            this.foreColorAlphaMode = AlphaMode.Empty;
            this.backgroundImage = null;
            this.backgroundImageDrawMode = BackgroundImageDrawMode.Empty;

            // Recomputes defaultBackColor, defaultBackColorGradient and defaultGradientMode for
            // the predefined style and invalidates the owning control.
            SetVisualStyle(Janus.Windows.TimeLine.VisualStyle.Default);
        }
       
        /// <summary>
        /// Indicates whether the FormatStyle should be serialized.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerialize()
        {
            // Returns true as soon as one setting differs from its unset sentinel. Unlike
            // IsResourceEmpty, it also counts a cached font and an opacity other than 1.
            if (back != Color.Empty)
                return true;
            else if (font != null)
                return true;
            else if (fontBold != TriState.Empty)
                return true;
            else if (fontItalic != TriState.Empty)
                return true;
            else if (fontStrikeout != TriState.Empty)
                return true;
            else if (fontUnderline != TriState.Empty)
                return true;
            else if (fore !=GetDefaultFore())
                return true;
            else if (opacity != 1)
                return true;
            else if (blend != -1)
                return true;
            else if (blendGradient != -1)
                return true;
            else if (backGradient != Color.Empty)
                return true;
            else if (gradientMode != BackgroundGradientMode.Empty)
                return true;

            else if (backColorAlphaMode != AlphaMode.Empty)
                return true;
            else if (alpha != -1)
                return true;
            else if (foreColorAlphaMode != AlphaMode.Empty)
                return true;
            else if (backgroundImage != null)
                return true;
            else if (backgroundImageDrawMode != BackgroundImageDrawMode.Empty)
                return true;
            else
                return false;
        }

        /// <summary>
        /// A predefined style owned directly by the TimeLine control reports false whatever it
        /// holds. Any other style reports true only when IsResourceEmpty finds nothing set.
        /// </summary>
        internal bool HasResourceValues()
        {
            if (predefinedStyle != PredefinedStyle.None && owner is TimeLine)
                return false;

            return IsResourceEmpty();
        }

        /// <summary>
        /// Returns true only when all four font flags are Empty. Any explicit bold, italic,
        /// underline or strikeout value makes it false.
        /// </summary>
        internal bool HasDynamicResourceValues()
        {
            if (fontUnderline != TriState.Empty)
                return false;
            if (fontStrikeout != TriState.Empty)
                return false;
            if (fontBold != TriState.Empty)
                return false;
            if (fontItalic != TriState.Empty)
                return false;
            return true;
        }

        /// <summary>
        /// Same checks as ShouldSerialize, but without font and opacity. A style whose only
        /// settings are a font or an opacity therefore counts as empty, and Override or
        /// FullOverride ignore it unless it has a predefined style.
        /// </summary>
        internal bool IsResourceEmpty()
        {
            if (back != Color.Empty)
                return false;
            else if (fontUnderline != TriState.Empty)
                return false;
            else if (fontStrikeout != TriState.Empty)
                return false;
            else if (fontBold != TriState.Empty)
                return false;
            else if (fontItalic != TriState.Empty)
                return false;
            else if (fore != GetDefaultFore())
                return false;
            else if (blend != -1)
                return false;
            else if (blendGradient != -1)
                return false;
            else if (backGradient != Color.Empty)
                return false;
            else if (gradientMode != BackgroundGradientMode.Empty)
                return false;
            else if (backgroundImage != null)
                return false;
            else if (backgroundImageDrawMode != BackgroundImageDrawMode.Empty)
                return false;
            else if (backColorAlphaMode != AlphaMode.Empty)
                return false;
            else if (alpha != -1)
                return false;
            else if (foreColorAlphaMode != AlphaMode.Empty)
                return false;
            else
                return true;
        }
        /// <summary>
        /// Copies every setting into a detached style: the predefined style is None, the owner is
        /// kept and notification is off. back is taken through the BackColor getter. A base Item
        /// style with no explicit back therefore gives the copy an explicit SystemColors.Window,
        /// since the copy's own defaults stay empty.
        /// </summary>
        public TimeLineFormatStyle(TimeLineFormatStyle baseStyle)
        {
            this.predefinedStyle = PredefinedStyle.None;
            this.back = baseStyle.BackColor;

            // A base font is cloned, so disposing the copy's font leaves the base untouched. Its
            // flags are cleared because ApplyVisualProperties has already built them into that
            // font; without a font the flags are copied so they can still be applied later.
            if (baseStyle.font != null)
            {
                this.font = (Font)baseStyle.font.Clone();
                this.fontOpacity = baseStyle.fontOpacity;
                this.fontBold = TriState.Empty;
                this.fontItalic = TriState.Empty;
                this.fontStrikeout = TriState.Empty;
                this.fontUnderline = TriState.Empty;
            }
            else
            {
                this.font = null;
                this.fontBold = baseStyle.fontBold;
                this.fontItalic = baseStyle.fontItalic;
                this.fontStrikeout = baseStyle.fontStrikeout;
                this.fontUnderline = baseStyle.fontUnderline;
            }
            this.fore = baseStyle.fore;
            this.opacity = baseStyle.opacity;
            this.blend = baseStyle.blend;
            this.blendGradient = baseStyle.blendGradient;
            this.backGradient = baseStyle.BackColorGradient;
            // Copies the resolved mode, so a base whose gradientMode is Empty passes on its
            // defaultGradientMode as an explicit value.
            this.gradientMode = baseStyle.BackgroundGradientMode;
            this.owner = baseStyle.owner;
            this.notifyChanges = false;

            this.backColorAlphaMode = baseStyle.backColorAlphaMode;
            this.alpha = baseStyle.alpha;
            this.foreColorAlphaMode = baseStyle.foreColorAlphaMode;
            this.backgroundImage = baseStyle.backgroundImage;
            this.backgroundImageDrawMode = baseStyle.backgroundImageDrawMode;

            this.alpha = baseStyle.alpha;
            this.backColorAlphaMode = baseStyle.backColorAlphaMode;
            this.foreColorAlphaMode = baseStyle.foreColorAlphaMode;
        }

        /// <summary>
        /// Same copy as the public copy constructor, then the passed defaults fill in unset alpha
        /// values. Example: a base alpha of -1 with defaultAlphaLevel 128 gives the copy 128, while
        /// an explicit base alpha of 200 stays 200. Passing -1, Empty and Empty, as Override and
        /// GetVersion1Style do, leaves them unset.
        /// </summary>
        internal TimeLineFormatStyle(TimeLineFormatStyle baseStyle, int defaultAlphaLevel, AlphaMode defaultBackColorAlphaMode, AlphaMode defaultForeColorAlphaMode)
        {
            this.predefinedStyle = PredefinedStyle.None;
            this.back = baseStyle.BackColor;
            if (baseStyle.font != null)
            {
                this.font = (Font)baseStyle.font.Clone();
                this.fontOpacity = baseStyle.fontOpacity;
                this.fontBold = TriState.Empty;
                this.fontItalic = TriState.Empty;
                this.fontStrikeout = TriState.Empty;
                this.fontUnderline = TriState.Empty;
            }
            else
            {
                this.font = null;
                this.fontBold = baseStyle.fontBold;
                this.fontItalic = baseStyle.fontItalic;
                this.fontStrikeout = baseStyle.fontStrikeout;
                this.fontUnderline = baseStyle.fontUnderline;
            }

            this.fore = baseStyle.fore;
            this.opacity = baseStyle.opacity;
            this.blend = baseStyle.blend;
            this.blendGradient = baseStyle.blendGradient;
            this.backGradient = baseStyle.BackColorGradient;
            this.gradientMode = baseStyle.BackgroundGradientMode;
            this.owner = baseStyle.owner;
            this.notifyChanges = false;

            this.backColorAlphaMode = baseStyle.backColorAlphaMode;
            this.alpha = baseStyle.alpha;
            this.foreColorAlphaMode = baseStyle.foreColorAlphaMode;
  
            this.backgroundImage = baseStyle.backgroundImage;
            this.backgroundImageDrawMode = baseStyle.backgroundImageDrawMode;

            // Runs after the copy so that only values still at their sentinel take the passed
            // defaults.
            if (alpha == -1)
                alpha = defaultAlphaLevel;

            if (backColorAlphaMode == AlphaMode.Empty)
                backColorAlphaMode = defaultBackColorAlphaMode;

            if (foreColorAlphaMode == AlphaMode.Empty)
                foreColorAlphaMode = defaultForeColorAlphaMode;
        }

        /// <summary>
        /// Builds an ownerless style through the public constructor, so Reset supplies every field
        /// not copied here. The background image and the fore color alpha mode keep their reset
        /// values. Because there is no owner, the copy's blend resolves to 0 and it never
        /// invalidates anything.
        /// </summary>
        internal TimeLineFormatStyle GetStyleAlpha()
        {
            TimeLineFormatStyle styleToUse = new TimeLineFormatStyle();

            styleToUse.predefinedStyle = PredefinedStyle.None;

            styleToUse.alpha = this.Alpha;
            styleToUse.backColorAlphaMode = this.BackColorAlphaMode;

            styleToUse.back = this.BackColor;
            // A cached font is cloned with its flags cleared, because they are already part of
            // that font. Otherwise the flags are copied and the font stays null from Reset.
            if (this.font != null)
            {
                styleToUse.font = (Font)this.font.Clone();
                styleToUse.fontOpacity = this.fontOpacity;
                styleToUse.fontBold = TriState.Empty;
                styleToUse.fontItalic = TriState.Empty;
                styleToUse.fontStrikeout = TriState.Empty;
                styleToUse.fontUnderline = TriState.Empty;
            }
            else
            {
                styleToUse.fontBold = this.fontBold;
                styleToUse.fontItalic = this.fontItalic;
                styleToUse.fontStrikeout = this.fontStrikeout;
                styleToUse.fontUnderline = this.fontUnderline;
            }
            styleToUse.fore = this.fore;
            styleToUse.opacity = this.opacity;
            styleToUse.blend = this.blend;
            styleToUse.blendGradient = this.blendGradient;
            styleToUse.backGradient = this.BackColorGradient;
            styleToUse.gradientMode = this.BackgroundGradientMode;
            return styleToUse;
        }

        /// <summary>
        /// Copies the style with unset alpha values kept, then replaces both blend factors with
        /// their resolved values. Example: blend -1 on a control whose DefaultBlend is 0.3 becomes
        /// 0.3, and an explicit 0.5 stays 0.5.
        /// </summary>
        internal static TimeLineFormatStyle GetVersion1Style(TimeLineFormatStyle fs)
        {
            TimeLineFormatStyle fsN = new TimeLineFormatStyle(fs, -1, AlphaMode.Empty, AlphaMode.Empty);
            fsN.blend = fs.GetBlendColor();
            fsN.blendGradient = fs.GetBlendColorGradient();
            return fsN;
        }

        /// <summary>
        /// Scales the cached font size. The setter accepts 0 to 2 and rebuilds a cached font so
        /// that its size follows the new value; it does not repaint the control.
        /// </summary>
        internal float Opacity
        {
            get
            {
                return opacity;
            }
            set
            {
                if (value < 0 || value > 2)
                {
                    throw new ArgumentOutOfRangeException();
                }

                opacity = value;

                if (font != null) ApplyVisualProperties();
            }
        }

        /// <summary>
        /// Returns this itself, not a copy, when fs is null or is a plain style with nothing set.
        /// Otherwise it copies this style and takes each value fs has set, leaving the others as
        /// they were. A predefined fs with nothing set still yields a copy, and its default back
        /// color is applied through the BackColor getter.
        /// </summary>
        internal TimeLineFormatStyle Override(TimeLineFormatStyle fs)
        {
            if (fs == null)
                return this;

            if (fs.predefinedStyle == PredefinedStyle.None && fs.IsResourceEmpty())
                return this;

            TimeLineFormatStyle fsN = new TimeLineFormatStyle(this, -1, AlphaMode.Empty, AlphaMode.Empty);

            if (fs.opacity != 1)
                fsN.opacity = fs.opacity;
            
            // Reads the BackColor getter, so an fs without an explicit back still contributes its
            // predefined default back color, for example SystemColors.Window for Item.
            if (!fs.BackColor.IsEmpty)
                fsN.back = fs.BackColor;

            if (!fs.ForeColor.IsEmpty)
                fsN.fore = fs.fore;

            if (fs.blend != -1)
                fsN.blend = fs.blend;

            if (fs.blendGradient != -1)
                fsN.blendGradient = fs.blendGradient;

            // Also read through the getter, so fs's default gradient color and mode from
            // SetVisualStyle override this style's values.
            if (fs.BackColorGradient != Color.Empty)
                fsN.backGradient = fs.BackColorGradient;

            if (fs.BackgroundGradientMode != BackgroundGradientMode.Empty)
                fsN.gradientMode = fs.BackgroundGradientMode;

            if (fs.alpha != -1)
                fsN.alpha = fs.alpha;
            if (fs.backColorAlphaMode != AlphaMode.Empty)
                fsN.backColorAlphaMode = fs.backColorAlphaMode;
            if (fs.foreColorAlphaMode != AlphaMode.Empty)
                fsN.foreColorAlphaMode = fs.foreColorAlphaMode;
            if (fs.backgroundImage != null)
                fsN.backgroundImage = fs.backgroundImage;
            if (fs.backgroundImageDrawMode != BackgroundImageDrawMode.Empty)
                fsN.backgroundImageDrawMode = fs.backgroundImageDrawMode;

            // fs's font is taken as the same Font instance, not a clone, together with the opacity
            // already built into it.
            if (fs.font != null)
            {
                fsN.font = fs.font;
                fsN.fontOpacity = fs.fontOpacity;
            }
            else
            {
                if (fs.fontBold != TriState.Empty)
                    fsN.fontBold = fs.fontBold;

                if (fs.fontItalic != TriState.Empty)
                    fsN.fontItalic = fs.fontItalic;

                if (fs.fontStrikeout != TriState.Empty)
                    fsN.fontStrikeout = fs.fontStrikeout;

                if (fs.fontUnderline != TriState.Empty)
                    fsN.fontUnderline = fs.fontUnderline;

                // fsN.font is the clone that the copy constructor made from this style's font. The
                // flags taken from fs are built into it here. Example: Arial 9 with fs.fontBold
                // True is rebuilt as bold Arial 9.
                if (fsN.font != null)
                    fsN.ApplyVisualProperties();
            }

            return fsN;
        }
        /// <summary>
        /// Works like Override, with these differences. It copies through the public constructor,
        /// and it returns this for the same null or empty fs. Back and gradient come only from fs's
        /// explicit fields, not from its predefined defaults. fs's background image and draw mode
        /// are not taken.
        /// </summary>
        internal TimeLineFormatStyle FullOverride(TimeLineFormatStyle fs)
        {
            if (fs == null || fs.predefinedStyle == PredefinedStyle.None && fs.IsResourceEmpty())
                return this;

            TimeLineFormatStyle fsN = new TimeLineFormatStyle(this);

            if (fs.opacity != 1) fsN.opacity = fs.opacity;

            // Reads the raw field, so a predefined fs with no explicit back leaves the base color
            // in place, unlike Override.
            if (!fs.back.IsEmpty) fsN.back = fs.back;

            if (fs.alpha != -1)
                fsN.alpha = fs.alpha;
            if (fs.backColorAlphaMode != AlphaMode.Empty)
                fsN.backColorAlphaMode = fs.backColorAlphaMode;
            if (fs.foreColorAlphaMode != AlphaMode.Empty)
                fsN.foreColorAlphaMode = fs.foreColorAlphaMode;

            if (!fs.fore.IsEmpty) fsN.fore = fs.fore;
            if (fs.blend != -1) fsN.blend = fs.blend;
            if (fs.blendGradient != -1) fsN.blendGradient = fs.blendGradient;
            if (!fs.backGradient.IsEmpty) fsN.backGradient = fs.backGradient;
            if (fs.gradientMode != Janus.Windows.TimeLine.BackgroundGradientMode.Empty) fsN.gradientMode = fs.gradientMode;

            if (fs.font != null)
            {
                fsN.font = fs.font;
                fsN.fontOpacity = fs.fontOpacity;
            }
            else
            {
                if (fs.fontBold != TriState.Empty)
                    fsN.fontBold = fs.fontBold;

                if (fs.fontItalic != TriState.Empty)
                    fsN.fontItalic = fs.fontItalic;

                if (fs.fontStrikeout != TriState.Empty)
                    fsN.fontStrikeout = fs.fontStrikeout;

                if (fs.fontUnderline != TriState.Empty)
                    fsN.fontUnderline = fs.fontUnderline;

                if (fsN.font != null)
                    fsN.ApplyVisualProperties();
            }
            

            return fsN;
        }

        #region BackColor
        /// <summary>
        /// Specifies the background color of the TimeLineFormatStyle.
        /// </summary>
        [Description("The background color of this TimeLineFormatStyle.")]
        public Color BackColor
        {
            // While back is empty, returns the default that SetVisualStyle chose, for example
            // SystemColors.Window for Item or SystemColors.Control for Header in the standard
            // visual style. Setting Color.Empty restores that default.
            get { 
                if(this.back.IsEmpty)
                    return this.defaultBackColor;
                return this.back; 
            }
            set
            {
                if (value != back)
                {
                    back = value;
                    OnPropertyChanged();
                }
            }
        }
        #endregion

        #region BackColorGradient

        /// <summary>
        /// Specifies the background color used in a linear gradient pathern.
        /// </summary>
        [Description("Specifies the background color used in a linear gradient pathern.")]
        public Color BackColorGradient
        {
            get
            {
                // Falls back to defaultBackColorGradient, which only the Office2003 branch of
                // SetVisualStyle sets, and only for header-like styles.
                if(this.backGradient.IsEmpty)
                    return this.defaultBackColorGradient;

                return this.backGradient; 
            }
            set
            {
                if (value != backGradient)
                {
                    backGradient = value;
                    OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Resets the BackColorGradient property.
        /// </summary>
        public void ResetBackColorGradient()
        {
            BackColorGradient = Color.Empty;
        }

        /// <summary>
        /// Indicates whether the BackColorGradient property should be serialized.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeBackColorGradient()
        {
            // Checks the raw field, so a gradient color that comes only from the visual style
            // default is never written by the designer.
            return (! backGradient.IsEmpty);
        }
        #endregion

        #region BackgroundGradientMode

        /// <summary>
        /// Specifies if a linear gradient will be applied and its direction.
        /// </summary>
        [Description("Specifies if a linear gradient will be applied and its direction.")]
        public BackgroundGradientMode BackgroundGradientMode
        {
            get
            {
                // Empty falls back to the style's default, for example Horizontal for an
                // Office2003 GroupRow or Solid for Selected.
                if(gradientMode == BackgroundGradientMode.Empty)
                    return defaultGradientMode;
                
                return gradientMode; 
            }
            set
            {
                if (gradientMode != value)
                {
                    gradientMode = value;
                    OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Indicates whether the BackgroundGradientMode property should be serialized.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeBackgroundGradientMode()
        {
            // Only an explicitly set mode is serialized; a mode inherited from SetVisualStyle is
            // not.
            return !gradientMode.Equals(BackgroundGradientMode.Empty);
        }

        /// <summary>
        /// Resets the BackgroundGradientMode property.
        /// </summary>
        public void ResetBackgroundGradientMode()
        {
            BackgroundGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Empty;
        }

        #endregion

        /// <summary>
        /// Resets the BackColor property.
        /// </summary>
        public void ResetBackColor()
        {
            BackColor = Color.Empty;
        }

        /// <summary>
        /// Indicates whether the BackColor property should be serialized.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeBackColor()
        {
            // Checks the raw field, so a default back color from SetVisualStyle is never
            // serialized.
            return !back.IsEmpty;
        }

        #region ForeColor

        /// <summary>
        /// Specifies the foreground color of the TimeLineFormatStyle.
        /// </summary>
        [Description("Specifies the foreground color of the TimeLineFormatStyle.")]
        public Color ForeColor
        {
            get 
            { 
                // Returns the raw field with no fallback. Reset already stores the predefined
                // default there, and it may be Color.Empty for most predefined styles.
                return fore;
            }
            set
            {
                if (value != fore)
                {
                    fore = value;
                    OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Resets the ForeColor property.
        /// </summary>
        public void ResetForeColor()
        {
            // Restores the predefined style's default, which is not necessarily Color.Empty; for
            // Selected it is SystemColors.HighlightText.
            ForeColor = this.GetDefaultFore();
        }

        /// <summary>
        /// Indicates whether the ForeColor property should be serialized.
        /// </summary>
        /// <returns></returns>
        public bool ShouldSerializeForeColor()
        {
            // Serialized only when fore differs from the default that Reset would assign, which
            // keeps it consistent with ResetForeColor.
            return !fore.Equals(this.GetDefaultFore());
        }
        #endregion

        #region Font

        /// <summary>
        /// Returns the cached font as it is, which is null until GetStyleFont or SetFont provides
        /// one.
        /// </summary>
        internal Font GetFont()
        {
            return font;
        }

        /// <summary>
        /// The comparison is by reference, so a different Font object with equal settings still
        /// replaces the cached one. fontOpacity becomes 1 because the incoming font carries no
        /// opacity scaling; the flags are not applied until ApplyVisualProperties runs.
        /// </summary>
        internal void SetFont(Font font)
        {
            if (!object.ReferenceEquals(font, this.font))
            {
                this.font = font;
                this.fontOpacity = 1;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Returns the cached font if there is one. Otherwise, with no flags set and opacity 1, it
        /// returns f itself without caching anything. In every other case it clones f into the
        /// cache and applies the flags and opacity. Example: f at 8 pt with opacity 1.25 gives a
        /// cached 10 pt font, returned by later calls until ResetCache.
        /// </summary>
        internal Font GetStyleFont(Font f)
        {
            if (font != null)
                return font;
            // The clone of f about to be made carries no scaling, so fontOpacity must be 1 for
            // ApplyVisualProperties to scale the size from 1 to opacity.
            fontOpacity = 1;

            if (fontBold == TriState.Empty &&
                fontItalic == TriState.Empty &&
                fontStrikeout == TriState.Empty &&
                fontUnderline == TriState.Empty)
            {
                if (opacity == 1)
                {
                    return f;
                }

                font = (Font)f.Clone();
                ApplyVisualProperties();
                return font;
            }
            else
            {
                font = (Font)f.Clone();
                ApplyVisualProperties();
                return font;
            }
        }

        /// <summary>
        /// Rebuilds font from its name and point size with the tri-state flags applied. An Empty
        /// flag keeps the current font's own setting. The old font is disposed, so a reference to
        /// it held elsewhere must not be used afterwards. The size is rescaled from the opacity
        /// already applied to the font to the current opacity: an unscaled 10 pt font at opacity
        /// 1.5 becomes 15 pt.
        /// </summary>
        internal void ApplyVisualProperties()
        {
            if (font != null)
            {
                string fontName = font.Name;
                float size = font.SizeInPoints;
                bool bold;
                bool italic;
                bool strikeOut;
                bool underscore;
                FontStyle style = FontStyle.Regular; ;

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
                    strikeOut = font.Strikeout;
                else if (fontStrikeout == TriState.False)
                    strikeOut = false;
                else
                    strikeOut = true;

                if (fontUnderline == TriState.Empty)
                    underscore = font.Underline;
                else if (fontUnderline == TriState.False)
                    underscore = false;
                else
                    underscore = true;

                if (bold)
                    style |= FontStyle.Bold;

                if (italic)
                    style |= FontStyle.Italic;

                if (strikeOut)
                    style |= FontStyle.Strikeout;

                if (underscore)
                    style |= FontStyle.Underline;

                // Undoes the earlier scaling before applying the new one. Example: a 15 pt font
                // built at fontOpacity 1.5, with opacity now 1, becomes 15 / 1.5 * 1 = 10 pt.
                if (opacity != fontOpacity)
                {
                    size = size / fontOpacity * opacity;
                }

                font.Dispose();
                font = null;

                // This Font constructor measures size in points, matching the SizeInPoints read
                // above, so the size does not drift between rebuilds.
                font = new Font(fontName, size, style);
                fontOpacity = opacity;
            }
        }
		#endregion

		#region FontBold

		/// <summary>
		/// Indicates whether the Font object used is bold.
		/// </summary>
		[Description("Indicates whether the Font object used is bold.")]
		[DefaultValue(TriState.Empty)]
		public TriState FontBold
		{
			get { return fontBold; }
			set
			{
                // Values that are not defined members of TriState are rejected before the
                // comparison.
                if (!Enum.IsDefined(typeof(TriState), value))
                    throw new InvalidEnumArgumentException();

                if (value != fontBold)
                {
                    fontBold = value;
                    // A cached font is rebuilt so that it carries the new flag. Without a cached
                    // font the flag is applied later by GetStyleFont.
                    if (font != null)
                        ApplyVisualProperties();

                    OnPropertyChanged();
                }
			}
		}
		#endregion

		#region FontItalic

		/// <summary>
		/// Indicates whether the Font object used is italic.
		/// </summary>
        [DefaultValue(TriState.Empty)]
		[Description("Indicates whether the Font object used is italic.")]
		public TriState FontItalic
		{
			get { return fontItalic; }
			set 
			{ 
                // Same rule as FontBold: undefined values throw, and a cached font is rebuilt
                // before the control repaints.
                if (!Enum.IsDefined(typeof(TriState), value)) throw new InvalidEnumArgumentException();
				if(value!= fontItalic)
				{
					fontItalic = value; 
					if(font!=null) ApplyVisualProperties();
                    OnPropertyChanged();
				}
			}
		}
		#endregion

        /// <summary>
        /// Empty alpha mode counts as Opaque. Transparent returns null, so callers must accept a
        /// missing brush. UseAlpha applies the level to both colors, with -1 meaning 255; for
        /// example alpha 128 on red gives ARGB 128, 255, 0, 0. The mode then picks the gradient
        /// angle: Horizontal 0, Vertical 90, Diagonal 45 and DiagonalBackwards 135 degrees. Every
        /// other mode, Solid included, gives a solid brush of the first color.
        /// </summary>
        private Brush GetBrush(Color color, Color colorGradient, Rectangle r, BackgroundGradientMode mode, int alphaLevel, AlphaMode alphaMode)
        {
            if (alphaMode == AlphaMode.Empty)
                alphaMode = AlphaMode.Opaque;

            switch (alphaMode)
            {
                case AlphaMode.Transparent:
                    return null;

                case AlphaMode.UseAlpha:
                    if (alphaLevel == -1)
                        alphaLevel = 255;
                    color = Color.FromArgb(alphaLevel, color);
                    colorGradient = Color.FromArgb(alphaLevel, colorGradient);
                    break;
            }

            switch (mode)
            {
                case Janus.Windows.TimeLine.BackgroundGradientMode.Horizontal:
                    return new LinearGradientBrush(r, color, colorGradient, 0f);
                case Janus.Windows.TimeLine.BackgroundGradientMode.Vertical:
                    return new LinearGradientBrush(r, color, colorGradient, 90f);
                case Janus.Windows.TimeLine.BackgroundGradientMode.Diagonal:
                    return new LinearGradientBrush(r, color, colorGradient, 45f);
                case Janus.Windows.TimeLine.BackgroundGradientMode.DiagonalBackwards:
                    return new LinearGradientBrush(r, color, colorGradient, 135f);
                default:
                    return new SolidBrush(color);
            }
        }

        /// <summary>
        /// Solid version of the gradient overload. An empty color returns null just like the
        /// Transparent mode, so callers get no brush when there is no color to paint.
        /// </summary>
        private Brush GetBrush(Color color, int alphaLevel, AlphaMode alphaMode)
        {
            if (color == Color.Empty)
                return null;

            if (alphaMode == AlphaMode.Empty)
                alphaMode = AlphaMode.Opaque;

            switch (alphaMode)
            {
                case AlphaMode.Transparent:
                    return null;

                case AlphaMode.UseAlpha:
                    if (alphaLevel == -1)
                        alphaLevel = 255;
                    return new SolidBrush(Color.FromArgb(alphaLevel, color));

                default:
                    return new SolidBrush(color);
            }
        }

		#region FontUnderline
		/// <summary>
		/// Specifies whether the Font object used is underlined.
		/// </summary>
		[DefaultValue(TriState.Empty)]
		[Description("Specifies whether the Font object used is underlined.")]
		public TriState FontUnderline
		{
			// Validated and applied to the cached font in the same way as FontBold.
			get { return fontUnderline; }
			set 
			{ 
                if (!Enum.IsDefined(typeof(TriState), value)) 
                    throw new InvalidEnumArgumentException();
				if(value!= fontUnderline)
				{
					fontUnderline = value; 
                    if (font != null)
                        ApplyVisualProperties();
                    OnPropertyChanged();
				}
			}
		}
		#endregion

		#region FontStrikeout

		/// <summary>
		/// Specifies whether the Font object used has a horizontal line through the font.
		/// </summary>
		[DefaultValue(TriState.Empty)]
		[Description("Specifies whether the Font object used has a horizontal line through the font.")]
		public TriState FontStrikeout
		{
			get { return fontStrikeout; }
			set 
			{ 
                // Same validation and font rebuild as the other three font flags.
                if (!Enum.IsDefined(typeof(TriState), value)) 
                    throw new InvalidEnumArgumentException();

                if (value != fontStrikeout)
                {
                    fontStrikeout = value;
                    if (font != null)
                        ApplyVisualProperties();
                    OnPropertyChanged();
                }
             }
		}
		#endregion

		#region Private Properties

        /// <summary>
        /// Does nothing for copies, where notification is off, and for ownerless styles. It only
        /// repaints; cached brushes and the font are kept, so ResetCache is needed for them to
        /// follow color changes.
        /// </summary>
        private void OnPropertyChanged()
        {
            if (notifyChanges == false) return;

            if(Control != null)
                Control.Invalidate();
        }

        /// <summary>
        /// Disposes both cached brushes and the cached font and clears the fields. The next
        /// GetBackColorBrush, GetForeColorBrush or GetStyleFont call rebuilds them from the current
        /// settings.
        /// </summary>
        internal void ResetCache()
        {
            if (solidBrush != null)
            {
                solidBrush.Dispose();
                solidBrush = null;
            }
            if (globalBrush != null)
            {
                globalBrush.Dispose();
                globalBrush = null;
            }

            if (font != null)
            {
                font.Dispose();
                font = null;
            }
        }

        /// <summary>
        /// Uses the resolved mode, so a default Horizontal or Vertical from SetVisualStyle also
        /// counts. Empty and Solid both mean a solid fill.
        /// </summary>
        internal bool NeedGradient
        {
            get { return (BackgroundGradientMode != BackgroundGradientMode.Empty && BackgroundGradientMode != BackgroundGradientMode.Solid); }
        }

        /// <summary>
        /// A solid brush is built once and then returned for any rectangle. A gradient brush is
        /// disposed and rebuilt on every call, because it is sized to r.
        /// </summary>
        internal Brush GetBackColorBrush(Rectangle r)
        {
            if (globalBrush == null || NeedGradient)
            {
                if (globalBrush != null)
                {
                    globalBrush.Dispose();
                    globalBrush = null;
                }

                if (NeedGradient)
                {
                    // Widens the rectangle by one pixel on the left, so (10, 5, 100, 20) becomes
                    // (9, 5, 101, 20). The size check that follows skips brush creation for an
                    // empty rectangle, which the gradient brush constructor does not accept, and
                    // leaves the brush null.
                    r.X -= 1;
                    r.Width += 1;
                    if (r.Width > 0 && r.Height > 0)
                        globalBrush = GetBrush(AlphaBlend(GetBlend(), BackColor, GetBlendColor()), AlphaBlend(GetBlend(), BackColorGradient, GetBlendColorGradient()), r, BackgroundGradientMode, Alpha, BackColorAlphaMode);
                }
                else
                {

                    // With blend 0.25, blend color white and back color (0, 0, 128), AlphaBlend
                    // gives (63, 63, 159). With a blend of 0 or an empty back color the plain back
                    // color is used, and an empty color yields no brush.
                    if (GetBlendColor() != 0 && !BackColor.IsEmpty)
                        globalBrush = GetBrush(AlphaBlend(GetBlend(), BackColor, GetBlendColor()), Alpha, BackColorAlphaMode);
                    else
                        globalBrush = GetBrush(BackColor, Alpha, BackColorAlphaMode);
                }
            }
            return globalBrush;
        }

        /// <summary>
        /// alpha is the weight of c1, with c2 getting 1 - alpha. If either color is empty the other
        /// one is returned unchanged. The result is opaque, and any alpha mode is applied later by
        /// GetBrush.
        /// </summary>
        private Color AlphaBlend(Color c1, Color c2, float alpha)
        {
            if (c1 == Color.Empty) return c2;
            if (c2 == Color.Empty) return c1;

            int red = (int)(c1.R * alpha + c2.R * (1 - alpha));
            int green = (int)(c1.G * alpha + c2.G * (1 - alpha));
            int blue = (int)(c1.B * alpha + c2.B * (1 - alpha));
            return Color.FromArgb(red, green, blue);
        }
     
        /// <summary>
        /// Resolves the back color alpha mode: this style's own mode, else the control's
        /// DefaultBackColorAlphaMode, else its DefaultAlphaMode. Transparent gives 0. UseAlpha
        /// gives this style's alpha, else the control's DefaultAlpha, else 255. Every other mode,
        /// including an unresolved Empty, gives 255.
        /// </summary>
        internal int GetAlpha()
        {

            AlphaMode color = BackColorAlphaMode;

            if (color == AlphaMode.Empty)
            {
                if (Control != null) 
                {
                    color = Control.DefaultBackColorAlphaMode; 

                    if (color == AlphaMode.Empty)
                    {
                        color = Control.DefaultAlphaMode;
                    }
                }
            }

            switch (color)
            {
                case AlphaMode.Transparent:
                    return 0;

                case AlphaMode.UseAlpha:
                    if (this.alpha == -1)
                    {
                        if (Control != null)
                        {
                            return Control.DefaultAlpha;
                        }
                        return 255;
                    }

                    return this.alpha;

                default:
                    return 255;
            }
        }

        /// <summary>
        /// An empty fore takes def permanently, because the field itself is written. Later calls
        /// with a different def, ForeColor and Serialize all see that first color. The brush is
        /// cached until ResetCache.
        /// </summary>
        internal Brush GetForeColorBrush(Color def)
        {
            if (fore == Color.Empty) fore = def;
            if (solidBrush == null) solidBrush = GetBrush(this.fore, Alpha, ForeColorAlphaMode);
            return solidBrush;
        }

        /// <summary>
        /// Unlike GetForeColorBrush, this leaves the field alone. Its alpha comes from GetAlpha,
        /// which follows the back color alpha mode. Example: fore empty, def Black and a
        /// Transparent mode give black with alpha 0.
        /// </summary>
        internal Color GetActualColor(Color def)
        {
            Color c = this.fore;
            if (c == Color.Empty) c = def;
            c = Color.FromArgb(GetAlpha(), c);
            return c;
        }

        internal PredefinedStyle PredefinedStyle
        {
            get
            {
                return predefinedStyle;
            }
        }
        /// <summary>
        /// Only Selected, SelectedInactive and Trailing get a non-empty fore color; every other
        /// predefined style returns Color.Empty.
        /// </summary>
        private Color GetDefaultFore()
        {
            switch (predefinedStyle)
            {
                case PredefinedStyle.GroupRow:
                    return Color.Empty;
                case PredefinedStyle.Selected:
                    return SystemColors.HighlightText;
                case PredefinedStyle.SelectedInactive:
                    return SystemColors.ControlText;
                case PredefinedStyle.Header:
                case PredefinedStyle.Days:
                    return Color.Empty;
                case PredefinedStyle.Trailing:
                    return SystemColors.GrayText;
                default:
                    return Color.Empty;
            }
        }

        /// <summary>
        /// Indicates the percentage of the BlendColor to blend with the BackColor.
        /// </summary>
        [Description("Indicates the percentage of the BlendColor to blend with the BackColor.")]
        [DefaultValue(-1f)]
        public float Blend
        {
            get { return this.blend; }
            set
            {
                // -1 is the only value allowed outside 0 to 1; it restores the fallback to the
                // control's DefaultBlend. Example: 0.4 is stored, 1.2 throws.
                if (value < 0 || value > 1)
                {
                    if(value != -1)
                        throw new ArgumentOutOfRangeException();
                }
                if (value != blend)
                {
                    blend = value;
                    OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Indicates the percentage of the BlendColor to blend with the BackColorGradient.
        /// </summary>
        [DefaultValue(-1f)]
        [Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient.")]
        public float BlendGradient
        {
            get { return this.blendGradient; }
            set
            {
                // Same range rule as Blend: 0 to 1, or -1 for the control's DefaultBlend.
                if (value < 0 || value > 1)
                {
                    if(value != -1)
                        throw new ArgumentOutOfRangeException();
                }
                if (value != blendGradient)
                {
                    this.blendGradient = value;
                    OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Returns a weight, not a color. An explicit blend is returned as it is; -1 resolves to
        /// the control's DefaultBlend, or 0 without a control, which disables blending in
        /// GetBackColorBrush.
        /// </summary>
        internal float GetBlendColor()
        {
            if (blend == -1)
            {
                if (Control != null)
                    return Control.DefaultBlend;

                return 0;
            }
            return blend;
        }

        internal float GetBlendColorGradient()
        {
            // Resolves -1 to the same control DefaultBlend that GetBlendColor uses; there is no
            // separate default for the gradient.
            if (blendGradient == -1)
            {
                if (Control != null)
                    return Control.DefaultBlend;

                return 0;
            }
            return blendGradient;
        }

        /// <summary>
        /// The color mixed toward by the blend weight: the control's BlendColor, or
        /// SystemColors.Window for an ownerless style.
        /// </summary>
        internal Color GetBlend()
        {
            if (Control != null)
                return Control.BlendColor;

            return SystemColors.Window;
        }


        /// <summary>
        /// Clears the gradient defaults first, so that styles whose case sets none end up with
        /// Empty. Every case of both switches assigns defaultBackColor, so nothing from the
        /// previous visual style is kept. Only the Office2003 branch sets gradients: for example,
        /// RowHeader runs vertically toward SystemColors.Control. Both branches end by repainting
        /// the owner.
        /// </summary>
        internal void SetVisualStyle(VisualStyle visualStyle)
        {
            defaultBackColorGradient = Color.Empty;            
            defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Empty;
            this.visualStyle = visualStyle;
            if (visualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003)
            {
                switch (predefinedStyle)
                {
                    case PredefinedStyle.GroupRow:
                        defaultBackColor = Utilities.BlendColors(SystemColors.Control, SystemColors.Window, 0.27f);
                        defaultBackColorGradient = SystemColors.Control;
                        defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Horizontal;
                        break;
                    case PredefinedStyle.RowHeader:
                    case PredefinedStyle.Header:
                    case PredefinedStyle.UpperScale:
						defaultBackColor = Utilities.BlendColors(SystemColors.Control, SystemColors.Window, 0.27f);
                        defaultBackColorGradient = SystemColors.Control;
                        defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Vertical;
                        break;
                    case PredefinedStyle.LowerScale:
                        defaultBackColor = SystemColors.Window;
                        break;

                    case PredefinedStyle.Selected:
                        defaultBackColor = Utilities.BlendColors(SystemColors.Highlight, SystemColors.Window, (float)50 / (float)100);
                        // Solid is stored explicitly, so NeedGradient stays false even if a
                        // gradient color is later set on a selected style.
                        defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Solid;
                        break;

                    case PredefinedStyle.SelectedInactive:
                        defaultBackColor = SystemColors.Control;
                        defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Solid;
                        break;

                    case PredefinedStyle.Item:
                        defaultBackColor = SystemColors.Window;
                        break;

                    case PredefinedStyle.ItemBar:
                        defaultBackColor = Color.Blue;
                        break;

                    default:
						defaultBackColor = Color.Empty;
                        break;
                }
                OnPropertyChanged();
                return;
            }

            // Outside Office2003 no case sets a gradient color, so header-like styles are painted
            // solid in SystemColors.Control.
            switch (predefinedStyle)
            {
                case PredefinedStyle.LowerScale:
                    defaultBackColor = SystemColors.Window;
                    break;

                case PredefinedStyle.GroupRow:
                case PredefinedStyle.RowHeader:
                case PredefinedStyle.Header:
                case PredefinedStyle.UpperScale:
                    defaultBackColor = SystemColors.Control;
                    break;

                case PredefinedStyle.Selected:
                    defaultBackColor = Utilities.BlendColors(SystemColors.Highlight, SystemColors.Window, (float)50 / (float)100);
                    defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Solid;
                    break;

                case PredefinedStyle.SelectedInactive:
                    defaultBackColor = SystemColors.Control;
                    defaultGradientMode = Janus.Windows.TimeLine.BackgroundGradientMode.Solid;
                    break;

                case PredefinedStyle.Item:
                    defaultBackColor = SystemColors.Window;
                    break;

                case PredefinedStyle.ItemBar:
                    defaultBackColor = Color.Blue;
                    break;

                default:
                    defaultBackColor = Color.Empty;
                    break;
            }

            OnPropertyChanged();
        }
        #endregion

        #region IJanusFormatStyle Members

        /// <summary>
        /// Features this style lacks return a default value and throw NotSupportedException when
        /// set. Supports reports only Visual and BackColor as supported.
        /// </summary>
        JanusAppearance IJanusFormatStyle.Appearance
        {
            get
            {
                return default(JanusAppearance);
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        JanusAlphaMode IJanusFormatStyle.BackColorAlphaMode
        {
            get
            {
                // Reads the raw field, so an unset mode stays Empty here. The setter goes through
                // the public property, which validates the value and repaints.
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.backColorAlphaMode);
            }
            set
            {
                this.BackColorAlphaMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusGradientMode IJanusFormatStyle.BackgroundGradientMode
        {
            get
            {
                // Unlike the alpha mode, this reads the resolved property, so a mode that comes
                // from SetVisualStyle is reported as if it were set.
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.BackgroundGradientMode);
            }
            set
            {
                this.BackgroundGradientMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontBold
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.fontBold);
            }
            set
            {
                // Goes through the public FontBold setter, so validation, the cached font rebuild
                // and the repaint all apply.
                this.FontBold = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontItalic
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.fontItalic);
            }
            set
            {
                this.FontItalic = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontUnderline
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.fontUnderline);
            }
            set
            {
                this.FontUnderline = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusTriState IJanusFormatStyle.FontStrikeout
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.fontStrikeout);
            }
            set
            {
                this.FontStrikeout = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }
        /// <summary>
        /// Returns null even when a font is cached, and setting a font through this interface
        /// throws NotSupportedException.
        /// </summary>
        Font IJanusFormatStyle.Font
        {
            get
            {
                return null;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        float IJanusFormatStyle.FontSize
        {
            get
            {
                return 0;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        string IJanusFormatStyle.FontName
        {
            get
            {
                return "";
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        JanusBackgroundImageDrawMode IJanusFormatStyle.BackgroundImageDrawMode
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.backgroundImageDrawMode);
            }
            set
            {
                this.BackgroundImageDrawMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusAlphaMode IJanusFormatStyle.ForeColorAlphaMode
        {
            get
            {
                return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.foreColorAlphaMode);
            }
            set
            {
                this.ForeColorAlphaMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
            }
        }

        JanusImageHorizontalAlignment IJanusFormatStyle.ImageHorizontalAlign
        {
            get
            {
                return default(JanusImageHorizontalAlignment);
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        JanusImageVerticalAlignment IJanusFormatStyle.ImageVerticalAlign
        {
            get
            {
                return default(JanusImageVerticalAlignment);
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        JanusTextAlignment IJanusFormatStyle.LineAlignment
        {
            get
            {
                return default(JanusTextAlignment);
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        JanusTextAlignment IJanusFormatStyle.TexAlignment
        {
            get
            {
                return default(JanusTextAlignment);
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        string IJanusFormatStyle.Name
        {
            get
            {
                // A style without a predefined style is named "Default"; any other uses the enum
                // member's name, for example "Selected".
                return this.predefinedStyle == PredefinedStyle.None ? "Default" : this.predefinedStyle.ToString();
            }
        }

        IJanusControl IJanusFormatStyle.Owner
        {
            get 
            {
                // Null for an ownerless style, such as those built by the public constructor or
                // GetStyleAlpha.
                return this.Control;
            }
        }

        object IJanusFormatStyle.PredefinedStyle
        {
            get { return this.predefinedStyle; }
        }
        /// <summary>
        /// Only Visual and BackColor are reported as supported; every other feature returns false.
        /// </summary>
        bool IJanusFormatStyle.Supports(FormatStyleSupportedFeature feature)
        {
            switch (feature)
            {
                case FormatStyleSupportedFeature.Visual:
                case FormatStyleSupportedFeature.BackColor:
                    return true;
                default:
                    return false;
            }
        }
        #endregion
    }
    #endregion
}
