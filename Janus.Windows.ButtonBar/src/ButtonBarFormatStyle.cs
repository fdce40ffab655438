using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents a predefined format style or user formatting information for a <see cref="ButtonBar"/>.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter)), LocalizableAttribute(true)]
	public class ButtonBarFormatStyle : IJanusXmlLayoutsSupport, IJanusFormatStyle
	{		
		internal IButtonBarOwner owner;
		// Style Attributes
		PredefinedStyle predefinedStyle;
		bool notifyOwner = true;
	
		/// <summary>
		/// Indicates a null/empty Alpha value.
		/// </summary>
		public const int AlphaEmpty = -1;
		internal VisualStyle visualStyle = VisualStyle.Standard;
		internal ButtonBarStyle buttonBarStyle = ButtonBarStyle.Office2000;
		int alpha = AlphaEmpty;
		Color backColor = Color.Empty;
		AlphaMode backColorAlphaMode = AlphaMode.Empty;
		AlphaMode backColorGradientAlphaMode = AlphaMode.Empty;
		AlphaMode foreColorAlphaMode = AlphaMode.Empty;
		Font font = null;
		TriState fontBoldState = TriState.Empty;
		TriState fontItalicState = TriState.Empty;
		TriState fontUnderlineState = TriState.Empty;
		TriState fontStrikeoutState = TriState.Empty;
		string fontFaceName = string.Empty;
		float fontPointSize = 0;
		System.Drawing.Brush backBrush = null;
		System.Drawing.Brush foreBrush = null;
		float blend = AlphaEmpty;
		float blendGradient = AlphaEmpty;
		Color foreColor = Color.Empty;
		Color defaultBackColor = Color.Empty;
		Color defaultBackColorGradient = Color.Empty;
		BackgroundGradientMode defaultBackgroundGradientMode = BackgroundGradientMode.Empty;
		BackgroundGradientMode backgroundGradientMode = BackgroundGradientMode.Empty;
		float defaultBlend = AlphaEmpty;
		Color backColorGradient = Color.Empty;
			
		string IJanusXmlLayoutsSupport.Identifier
		{
			// The layout support treats this as a plain, non-collection object.
			get
			{
				// Returns null because the style is stored as a single nested object with no
				// identifier of its own.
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
		/// Every entry missing from the layout falls back to its empty value.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
		    predefinedStyle =
		        (PredefinedStyle)
		        JanusLayoutReader.GetPropertyValue(info, "PredefinedStyle", typeof (PredefinedStyle), PredefinedStyle.None);

		    alpha = (int) JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof (int), AlphaEmpty);
		    backColor =
		        (Color)
		        JanusLayoutReader.GetPropertyValue(info, "BackColor", typeof (Color), Color.Empty);

		    backColorAlphaMode = (AlphaMode)
					JanusLayoutReader.GetPropertyValue(
						info,
						"BackColorAlphaMode",
						typeof(AlphaMode),
						AlphaMode.Empty);
		    this.backColorGradient =
				(Color)
				JanusLayoutReader.GetPropertyValue(
					info,
					"BackColorGradient",
					typeof(Color),
					Color.Empty);

		    backColorGradientAlphaMode =
		        (AlphaMode)
		        JanusLayoutReader.GetPropertyValue(info, "BackColorGradientAlphaMode", typeof (AlphaMode),
		                                                 AlphaMode.Empty);
		    backgroundGradientMode =
		        (BackgroundGradientMode)
		        JanusLayoutReader.GetPropertyValue(info, "BackgroundGradientMode", typeof (BackgroundGradientMode),
		                                                 BackgroundGradientMode.Empty);
		    blend =
		        (float)
		        JanusLayoutReader.GetPropertyValue(info, "Blend", typeof (float),
		                                                 (float) AlphaEmpty);
		    blendGradient =
		        (float)
		        JanusLayoutReader.GetPropertyValue(info, "BlendGradient", typeof (float),
		                                                 (float) AlphaEmpty);
		    font =
		        (Font)
		        JanusLayoutReader.GetPropertyValue(info, "Font", typeof (Font), null);

		    fontBoldState =
		        (TriState)
		        JanusLayoutReader.GetPropertyValue(info, "FontBold", typeof (TriState),
		                                                 TriState.Empty);
		    fontItalicState =
		        (TriState)
		        JanusLayoutReader.GetPropertyValue(info, "FontItalic", typeof (TriState),
		                                                 TriState.Empty);
		    fontFaceName =
		        (string)
		        JanusLayoutReader.GetPropertyValue(info, "FontName", typeof (string), string.Empty);
		    fontPointSize =
		        (float)
		        JanusLayoutReader.GetPropertyValue(info, "FontSize", typeof (float), 0f);
		    fontStrikeoutState =
		        (TriState)
		        JanusLayoutReader.GetPropertyValue(info, "FontStrikeout", typeof (TriState),
		                                                 TriState.Empty);
		    fontUnderlineState =
		        (TriState)
		        JanusLayoutReader.GetPropertyValue(info, "FontUnderline", typeof (TriState),
		                                                 TriState.Empty);
		    this.foreColor =
		        (Color)
		        JanusLayoutReader.GetPropertyValue(info,
		                                                 "ForeColor", typeof (Color), Color.Empty);
		    this.foreColorAlphaMode =
		        (AlphaMode)
		        JanusLayoutReader.GetPropertyValue(info, "ForeColorAlphaMode", typeof (AlphaMode),
		                                                 AlphaMode.Empty);
		}

		/// <summary>
		/// Only non-empty values are written. The empty defaults in Deserialize restore the skipped
		/// ones, so a save followed by a load round-trips.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (this.predefinedStyle != PredefinedStyle.None) info.AddValue("PredefinedStyle", this.predefinedStyle);
			
			if (this.alpha != AlphaEmpty) info.AddValue("Alpha", this.alpha);
			
			if (this.backColor != Color.Empty) info.AddValue("BackColor", this.backColor);
			
			if (this.backColorAlphaMode != AlphaMode.Empty) info.AddValue("BackColorAlphaMode", this.backColorAlphaMode);
			if (this.backColorGradient != Color.Empty) info.AddValue("BackColorGradient", this.backColorGradient);
			
			if (this.backColorGradientAlphaMode != AlphaMode.Empty) info.AddValue("BackColorGradientAlphaMode", this.backColorGradientAlphaMode);
			
			if (this.backgroundGradientMode != BackgroundGradientMode.Empty) info.AddValue("BackgroundGradientMode", this.backgroundGradientMode);
			
			if (this.blend != AlphaEmpty) info.AddValue("Blend", this.blend);
			
			if (this.blendGradient != AlphaEmpty) info.AddValue("BlendGradient", this.blendGradient);
			
			if (this.font != null) info.AddValue("Font", this.font);
			
			if (this.fontBoldState != TriState.Empty) info.AddValue("FontBold", this.fontBoldState);
			
			if (this.fontItalicState != TriState.Empty) info.AddValue("FontItalic", this.fontItalicState);
			
			if (this.fontFaceName != string.Empty) info.AddValue("FontName", this.fontFaceName);
			
			if (this.fontPointSize != 0) info.AddValue("FontSize", this.fontPointSize);
			
			if (this.fontStrikeoutState != TriState.Empty) info.AddValue("FontStrikeout", this.fontStrikeoutState);
			
			if (this.fontUnderlineState != TriState.Empty) info.AddValue("FontUnderline", this.fontUnderlineState);
			
			if (this.foreColor != Color.Empty) info.AddValue("ForeColor", this.foreColor);
			if (this.foreColorAlphaMode != AlphaMode.Empty) info.AddValue("ForeColorAlphaMode", this.foreColorAlphaMode);
		}

		/// <summary>
		/// Used when the style belongs to a control. The owner is what lets property changes
		/// repaint and relayout it.
		/// </summary>
		internal ButtonBarFormatStyle(IButtonBarOwner owner, PredefinedStyle predefinedStyle)
		{
			this.owner = owner;
			this.predefinedStyle = predefinedStyle;
            Reset();
		}

		internal ButtonBarFormatStyle()
			: this(PredefinedStyle.None)
		{
		}

		/// <summary>
		/// Creates a style with no owner, so property changes notify nothing until an owner is
		/// assigned.
		/// </summary>
		internal ButtonBarFormatStyle(PredefinedStyle predefinedStyle)
		{
			this.predefinedStyle = predefinedStyle;
            Reset();
		}
	
		/// <summary>
		/// The associated ButtonBar
		/// </summary>
		[Browsable(false)]
		public ButtonBar ButtonBar
		{
			get
			{
				if (this.owner == null)
					return null;
				else
					return this.owner.ButtonBar;
			}
		}

		internal PredefinedStyle Predefined
		{
			get
			{
				return this.predefinedStyle;
			}
		}

		/// <summary>
		/// Resets the style to default values.
		/// </summary>
		public void Reset()
		{
		    backColor = Color.Empty;
			this.backgroundGradientMode = BackgroundGradientMode.Empty;
            backColorGradient = Color.Empty;
			blendGradient = AlphaEmpty;
            backColorGradientAlphaMode = AlphaMode.Empty;
			backColorAlphaMode = AlphaMode.Empty;
			font = null;
			fontBoldState = TriState.Empty;
			fontItalicState = TriState.Empty;
			fontFaceName = string.Empty;
			fontPointSize = 0;
			fontStrikeoutState = TriState.Empty;
			fontUnderlineState = TriState.Empty;
			foreColor = Color.Empty;
			this.foreColorAlphaMode = AlphaMode.Empty;
			blend = AlphaEmpty;
			alpha = AlphaEmpty;
			defaultBackColor = Color.Empty;
			defaultBackColorGradient = Color.Empty;
			defaultBackgroundGradientMode = BackgroundGradientMode.Empty;
			defaultBlend = AlphaEmpty;
		}

		/// <summary>
		/// Determines whether an instance of <see cref="ButtonBarFormatStyle"/> should be serialized at runtime.
		/// </summary>
		/// <returns><b>True</b> if an instance of ButtonBarFormatStyle should be serialized, otherwise <b>false</b>.</returns>
		public bool ShouldSerialize()
		{
			return !this.IsEmpty;
		}

		/// <summary>
		/// Reads BackColor, BackColorGradient, BackgroundGradientMode and Blend through their
		/// properties. A style that has theme defaults applied is therefore not empty even with no
		/// explicit value, and ShouldSerialize then returns true.
		/// </summary>
		internal bool IsEmpty
		{
			get
			{
				if (alpha != AlphaEmpty) return false;
				if (BackColor != Color.Empty) return false;
				if (BackColorGradient != Color.Empty) return false;
				if (backColorGradientAlphaMode != AlphaMode.Empty) return false;
				if (BackgroundGradientMode != BackgroundGradientMode.Empty) return false;
				if (blendGradient != AlphaEmpty) return false;
				if (this.backColorAlphaMode != AlphaMode.Empty) return false;
				if (font != null) return false;
				if (fontBoldState != TriState.Empty) return false;
				if (fontItalicState != TriState.Empty) return false;
				if (fontFaceName != string.Empty) return false;
				if (fontPointSize != 0) return false;
				if (fontStrikeoutState != TriState.Empty) return false;
				if (fontUnderlineState != TriState.Empty) return false;
				if (foreColor != Color.Empty) return false;
				if (foreColorAlphaMode != AlphaMode.Empty) return false;
				if (this.Blend != AlphaEmpty) return false;
				return true;
			}
		}

		/// <summary>
		/// Creates a new instance of the <see cref="ButtonBarFormatStyle"/> class based on a previous instance.
		/// </summary>
		/// <param name="baseStyle">The value of the base Style to set the value of the style</param>
		public ButtonBarFormatStyle(ButtonBarFormatStyle baseStyle)
		{
			this.alpha = baseStyle.alpha;
            backColor = baseStyle.BackColor;
			this.backColorAlphaMode = baseStyle.backColorAlphaMode;
			this.backColorGradient = baseStyle.BackColorGradient;
			this.backColorGradientAlphaMode = baseStyle.backColorGradientAlphaMode;
			backgroundGradientMode = baseStyle.BackgroundGradientMode;
			blendGradient = baseStyle.blendGradient;
			// A cloned font already carries the bold, italic, size and name that UpdateFont
			// applied. The attribute states are cleared so they are not applied a second time.
			if (baseStyle.font != null)
			{
				this.font = (Font)baseStyle.font.Clone();
                fontBoldState = TriState.Empty;
				fontItalicState = TriState.Empty;
				fontPointSize = 0;
                fontFaceName = string.Empty;
				fontStrikeoutState = TriState.Empty;
				fontUnderlineState = TriState.Empty;
			}
			else
			{
				font = null;
				fontBoldState = baseStyle.fontBoldState;
				fontItalicState = baseStyle.fontItalicState;
				fontFaceName = baseStyle.fontFaceName;
				fontPointSize = baseStyle.fontPointSize;
				fontStrikeoutState = baseStyle.fontStrikeoutState;
				fontUnderlineState = baseStyle.fontUnderlineState;
			}
			foreColor = baseStyle.foreColor;
			this.foreColorAlphaMode = baseStyle.foreColorAlphaMode;
            blend = baseStyle.Blend;
            this.owner = baseStyle.owner;
            // Copies are used as derived styles, and turning off notification keeps their property
            // changes from invalidating or relaying out the owner control.
            this.notifyOwner = false;
		}

		internal void SetAlpha(int alphaValue, AlphaMode backMode, AlphaMode foreMode)
		{
			this.alpha = alphaValue;
			backColorAlphaMode = backMode;
			this.foreColorAlphaMode = foreMode;
		}

		/// <summary>
		/// Returns a new style where every non-empty value of style overrides this one. A null or
		/// empty style returns this same instance rather than a copy. In the empty case the other
		/// style's owner is still taken over, so callers may get this with a changed owner.
		/// </summary>
		internal ButtonBarFormatStyle Merge(ButtonBarFormatStyle style)
		{
			if (style == null)
				return this;
			else if (style.IsEmpty)
			{
				this.owner = style.owner;
				return this;
			}

			// The copy constructor reads BackColor, BackColorGradient, BackgroundGradientMode and
			// Blend through their properties. As a result, this style's theme defaults become
			// explicit values in the merged result.
			ButtonBarFormatStyle formatStyle = new ButtonBarFormatStyle(this);
			
			if (style.alpha != AlphaEmpty)
				formatStyle.alpha = style.alpha;
			
			if (!style.BackColor.IsEmpty)
				formatStyle.backColor = style.BackColor;

			if (style.BackColorGradient != Color.Empty)
				formatStyle.backColorGradient = style.BackColorGradient;

			if (style.blendGradient != AlphaEmpty)
				formatStyle.blendGradient = style.blendGradient;
			
			if (style.backColorGradientAlphaMode != AlphaMode.Empty)
				formatStyle.backColorGradientAlphaMode = style.backColorGradientAlphaMode;
			if (style.BackgroundGradientMode != BackgroundGradientMode.Empty)
				formatStyle.backgroundGradientMode = style.BackgroundGradientMode;

			if (style.backColorAlphaMode != AlphaMode.Empty)
				formatStyle.backColorAlphaMode = style.backColorAlphaMode;
			
			// The fore colour has no theme default, so the property and the field hold the same
			// value.
			if (!style.ForeColor.IsEmpty)
				formatStyle.foreColor = style.foreColor;
		
			if (style.foreColorAlphaMode != AlphaMode.Empty)
				formatStyle.foreColorAlphaMode = style.foreColorAlphaMode;
			
			if (style.Blend != AlphaEmpty)
				formatStyle.blend = style.Blend;
			
			if (style.owner != null)
			{
				formatStyle.owner = style.owner;
				// After merging with a style that has an owner, the merged style does not repaint
				// or relayout the control when its properties change.
				formatStyle.notifyOwner = false;
			}

			// A whole font in the other style wins over its individual font attributes. It is
			// cloned so the merged style can dispose its own font independently.
			if (style.font != null)
			{
				formatStyle.font = (Font) style.font.Clone();
			}
			else
			{
				if (style.fontBoldState != TriState.Empty)
					formatStyle.fontBoldState = style.fontBoldState;
				
				if (style.fontItalicState != TriState.Empty)
					formatStyle.fontItalicState = style.fontItalicState;
				
				if (style.fontFaceName != string.Empty)
					formatStyle.fontFaceName = style.fontFaceName;
				
				if (style.fontPointSize != 0)
					formatStyle.fontPointSize = style.fontPointSize;
				
				if (style.fontStrikeoutState != TriState.Empty)
					formatStyle.fontStrikeoutState = style.fontStrikeoutState;
				
				if (style.fontUnderlineState != TriState.Empty)
					formatStyle.fontUnderlineState = style.fontUnderlineState;

				// When this style already had a font, the copy holds a clone with cleared
				// attributes. The merged attributes are applied here by rebuilding that font.
				if (formatStyle.font != null)
					formatStyle.UpdateFont();
			}
		    
		    return formatStyle;
		}

		/// <summary>
		/// A value between 0-255, specifying the level of alpha (transparency). A value of -1 specifies no alpha is to 
		/// be used. The AlphaMode dictates how this Alpha value is used.
		/// </summary>
		[Description("Gets or sets a value specifying the level of alpha (transparency)."), DefaultValue(-1)]
		public int Alpha
		{
			get
			{
				return alpha;
			}
			set
			{
				// Valid values are -1 (unset) through 255, and anything outside throws.
				if (value < -1 || value > 255)
					throw new ArgumentOutOfRangeException();
			    if (value == alpha) return;
			    this.alpha = value;
			    this.InvalidateOwner();
			}
		}

		/// <summary>The color of the background area. For gradient effects this indicates the start color.</summary>
		/// <remarks>This property supports transparency where transparent color has no effect.</remarks>
		[Description("The background color for this ButtonBarFormatStyle.")]
		public Color BackColor
		{
			get
			{
				// An unset colour returns the theme default. ShouldSerializeBackColor checks the
				// field, so defaults are never persisted.
				if (this.backColor.IsEmpty)
					return defaultBackColor;

				return this.backColor;
			}
			set
			{
				if (value == this.backColor) return;
			    this.backColor = value;
			    this.InvalidateOwner();
			}
		}
	
		/// <summary>
		/// Resets the BackColor property to its default value.
		/// </summary>
		public void ResetBackColor()
		{
			this.BackColor = Color.Empty;
		}

		/// <summary>
		/// Gets a value that indicates whether the BackColor property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColor()
		{
			return !this.backColor.IsEmpty;
		}

		/// <summary>The level of alpha to use in the background.</summary>
		/// <remarks>The Alpha value is first determined, then the alpha mode determines how this value is used.</remarks>
		[Description("Specifies the level of alpha (transparency) to use in the background."), DefaultValue(AlphaMode.Empty)]
		public AlphaMode BackColorAlphaMode
		{
			get
			{
				return this.backColorAlphaMode;
			}
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
					throw new InvalidEnumArgumentException();
				if (value == this.backColorAlphaMode) return;
			    this.backColorAlphaMode = value;
			    InvalidateOwner();
			}
		}

		/// <summary>The level of alpha to use in the background of the second gradient color.</summary>
		/// <remarks>The Alpha value is first determined, then the alpha mode determines how this value is used.</remarks>
		[Description("Specifies the level of alpha (transparency) to use in the background of the second color in a linear gradient pattern."), DefaultValue(AlphaMode.Empty)]
		public AlphaMode BackColorGradientAlphaMode
		{
			get
			{
				return this.backColorGradientAlphaMode;
			}
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
					throw new InvalidEnumArgumentException();
				if (value == this.backColorGradientAlphaMode) return;
			    this.backColorGradientAlphaMode = value;
			    this.InvalidateOwner();
			}
		}

		/// <summary>
		/// The foreground color for this ButtonBarFormatStyle.
		/// The color to use to paint foreground items in this 
		/// <see cref="ButtonBarFormatStyle"/> instance.
		/// </summary>
		[Description("The foreground color for this ButtonBarFormatStyle.")]
		public Color ForeColor
		{
			get
			{
				return this.foreColor;
			}
			set
			{
				if (value == this.foreColor) return;
			    this.foreColor = value;
			    this.InvalidateOwner();
			}
		}
	
		/// <summary>
		/// Resets the ForeColor property to its default value.
		/// </summary>
		public void ResetForeColor()
		{
			this.ForeColor = Color.Empty;
		}

		/// <summary>
		/// Gets a value that indicates whether the ForeColor property should be persisted.
		/// </summary>
		public bool ShouldSerializeForeColor()
		{
			return !this.foreColor.IsEmpty;
		}

		/// <summary>The level of alpha to use in the foreground.</summary>
		/// <remarks>The Alpha value is first determined, then the alpha mode determines how this value is used.</remarks>
		[Description("Specifies the level of alpha (transparency) to use in the foreground."), DefaultValue(AlphaMode.Empty)]
		public AlphaMode ForeColorAlphaMode
		{
			get
			{
				return this.foreColorAlphaMode;
			}
			set
			{
				if (value == this.foreColorAlphaMode) return;
			    this.foreColorAlphaMode = value;
			    this.InvalidateOwner();
			}
		}


		/// <summary>
		/// The font used by this ButtonBarFormatStyle.
		/// </summary>
		[Description("The Font object used by this ButtonBarFormatStyle."), DefaultValue(null)]
		public Font Font
		{
			get
			{
				return this.font;
			}
			set
			{
				// Compares by reference, so assigning an equal but distinct Font still replaces it
				// and repaints.
				if (value == this.font) return;
			    this.font = value;
			    this.InvalidateOwner();
			}
		}

		/// <summary>
		/// Returns the explicit font if one exists. With no attribute set, it returns baseFont
		/// itself, which the caller must not dispose. Otherwise it builds a font from baseFont once
		/// and keeps it. Later calls return that stored font even if baseFont changes, and from
		/// then on the style counts as non-empty and serializes a Font.
		/// </summary>
		internal Font GetFont(Font baseFont)
		{
			if (this.font != null)
				return this.font;
			
			if (this.fontBoldState == TriState.Empty && this.fontItalicState == TriState.Empty && this.fontFaceName == string.Empty && this.fontPointSize == 0 && this.fontStrikeoutState == TriState.Empty && this.fontUnderlineState == TriState.Empty)
				return baseFont;

			this.font = (Font)baseFont.Clone();
			this.UpdateFont();
			
			return this.font;
		}


		/// <summary>
		/// Rebuilds the stored font from its current values overlaid with the attributes. A
		/// non-empty face name replaces the name, and a size above 0 replaces the size. Each
		/// TriState keeps the font's current flag when Empty and otherwise forces it. The old font
		/// is disposed before the new one is stored, so references to it obtained earlier become
		/// unusable.
		/// </summary>
		private void UpdateFont()
		{
			if (this.font != null)
			{
				string fontName = this.font.Name;
				float fontSize = this.font.SizeInPoints;
				bool fontBold, fontItalic, fontStrikeout, fontUnderline;
				FontStyle newFontStyle = FontStyle.Regular;

				if (this.fontFaceName != null && fontFaceName.Length > 0)
				{
					fontName = this.fontFaceName;
				}
				
				if (this.fontPointSize > 0)
				{
					fontSize = this.fontPointSize;
				}
				
				if (this.fontBoldState == TriState.Empty)
				{
					fontBold = this.font.Bold;
				}
				else if (this.fontBoldState == TriState.False)
				{
					fontBold = false;
				}
				else
				{
					fontBold = true;
				}

				if (this.fontItalicState == TriState.Empty)
				{
					fontItalic =this.font.Italic;
				}
				else if (this.fontItalicState == TriState.False)
				{
					fontItalic = false;
				}
				else
				{
					fontItalic = true;
				}

				if (this.fontStrikeoutState == TriState.Empty)
				{
					fontStrikeout = this.font.Strikeout;
				}
				else if (this.fontStrikeoutState == TriState.False)
				{
					fontStrikeout = false;
				}
				else
				{
					fontStrikeout = true;
				}

				if (this.fontUnderlineState == TriState.Empty) 
				{
					fontUnderline = this.font.Underline;
				}
				else if (this.fontUnderlineState == TriState.False)
				{
					fontUnderline = false;
				}
				else
				{
					fontUnderline = true;
				}

				if (fontBold) newFontStyle |= FontStyle.Bold;
				if (fontItalic) newFontStyle |= FontStyle.Italic;
				if (fontStrikeout) newFontStyle |= FontStyle.Strikeout;
				if (fontUnderline) newFontStyle |= FontStyle.Underline;

				// The font is disposed before replacement. It is owned by this style, including
				// one obtained through GetFont or the Font setter.
				this.font.Dispose();
				this.font = null;

				this.font = new System.Drawing.Font(fontName, fontSize, newFontStyle);
			}
		}

		/// <summary>
		/// Indicates whether the Font object of this ButtonBarFormatStyle is bold.
		/// </summary>
		/// <remarks>
		/// Specific to ButtonBar. Other controls use two states for Bold setting, either true or false.
		/// This enum adds an empty state, which means unspecified.
		/// </remarks>
		/// <value>
		/// <br>If TriState.True, the font used by this ButtonBarFormatStyle is Bold. If TriState.False, fonts are not bold. If TriState.Empty the 'Font.Bold' value is used.</br>
		/// </value>
		/// <seealso cref="FontBold"/>
		/// <seealso cref="FontItalic"/>
		/// <seealso cref="FontName"/>
		/// <seealso cref="FontUnderline"/>
		/// <seealso cref="FontSize"/>
		/// <seealso cref="FontStrikeout"/>
		[Description("Indicates whether the Font object of this ButtonBarFormatStyle is bold."), DefaultValue(TriState.Empty)]
		public TriState FontBold
		{
			get
			{
				return this.fontBoldState;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
					throw new InvalidEnumArgumentException();

				// A font already built from these attributes is rebuilt at once. Font attributes
				// go through RefreshLayout because they can change sizes, while colour changes
				// only invalidate.
				if (value != this.fontBoldState)
				{
					this.fontBoldState = value;
					if (this.font != null)
						this.UpdateFont();
					RefreshLayout();
				}
			}
		}
		
		/// <summary>
		/// Indicates whether the Font object of this ButtonBarFormatStyle is italic.
		/// </summary>
		/// <remarks>
		/// Specific to ButtonBar. Other controls use two states for Italic setting, either true or false.
		/// This enum adds an empty state, which means unspecified.
		/// </remarks>
		/// <value>
		/// <br>If TriState.True, the font used by this ButtonBarFormatStyle is Italic. If TriState.False, fonts are not italic. If TriState.Empty the 'Font.Italic' value is used.</br>
		/// </value>
		/// <seealso cref="FontBold"/>
		/// <seealso cref="FontItalic"/>
		/// <seealso cref="FontName"/>
		/// <seealso cref="FontUnderline"/>
		/// <seealso cref="FontSize"/>
		/// <seealso cref="FontStrikeout"/>
		[Description("Indicates whether the Font object of this ButtonBarFormatStyle is italic."), DefaultValue(TriState.Empty)]
		public TriState FontItalic
		{
			get
			{
				return this.fontItalicState;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
					throw new InvalidEnumArgumentException();

				if (value != this.fontItalicState)
				{
					this.fontItalicState = value;
					if (this.font != null)
						this.UpdateFont();
					RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Indicates whether the Font object of this ButtonBarFormatStyle is underlined.
		/// </summary>
		/// <remarks>
		/// Specific to ButtonBar. Other controls use two states for Underline setting, either true or false.
		/// This enum adds an empty state, which means unspecified.
		/// </remarks>
		/// <value>
		/// <br>If TriState.True, the font used by this ButtonBarFormatStyle is Underlined. If TriState.False, fonts are not underlined. If TriState.Empty the 'Font.Underline' value is used.</br>
		/// </value>
		/// <seealso cref="FontBold"/>
		/// <seealso cref="FontItalic"/>
		/// <seealso cref="FontName"/>
		/// <seealso cref="FontUnderline"/>
		/// <seealso cref="FontSize"/>
		/// <seealso cref="FontStrikeout"/>
		[Description("Indicates whether the Font object of this ButtonBarFormatStyle is underlined."), DefaultValue(TriState.Empty)]
		public TriState FontUnderline
		{
			get
			{
				return this.fontUnderlineState;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
					throw new InvalidEnumArgumentException();

				if (value != this.fontUnderlineState)
				{
					this.fontUnderlineState = value;
					if (this.font != null)
						this.UpdateFont();
					RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Indicates whether the Font object of this ButtonBarFormatStyle specifies a horizontal line through the font.
		/// </summary>
		/// <remarks>
		/// Specific to ButtonBar. Other controls use two states for Strikeout setting, either true or false.
		/// This enum adds an empty state, which means unspecified.
		/// </remarks>
		/// <value>
		/// <br>If TriState.True, the font used by this ButtonBarFormatStyle is Strikeout. If TriState.False, fonts are not Strikeout. If TriState.Empty the 'Font.Strikeout' value is used.</br>
		/// </value>
		[Description("Indicates whether the Font object of this ButtonBarFormatStyle specifies a horizontal line through the font."), DefaultValue(TriState.Empty)]
		public TriState FontStrikeout
		{
			get
			{
				return this.fontStrikeoutState;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
					throw new InvalidEnumArgumentException();

				if (value != this.fontStrikeoutState)
				{
					this.fontStrikeoutState = value;
					if (this.font != null)
						this.UpdateFont();
					RefreshLayout();
				}
			}
		}

		/// <summary>
		/// The face name of the font.
		/// </summary>
		/// <remarks>
		/// Specifies the font name to use with this layout.
		/// </remarks>
		/// <seealso cref="FontBold"/>
		/// <seealso cref="FontItalic"/>
		/// <seealso cref="FontName"/>
		/// <seealso cref="FontUnderline"/>
		/// <seealso cref="FontSize"/>
		/// <seealso cref="FontStrikeout"/>
		[Description("The face name of the font used by the ButtonBarFormatSrtyle class."), DefaultValue("")]
		public string FontName
		{
			get
			{
				return this.fontFaceName;
			}
			set
			{
				if (value != this.fontFaceName)
				{
					this.fontFaceName = value;
					if (this.font != null)
						this.UpdateFont();

					RefreshLayout();
				}
			}
		}

		/// <summary>
		/// The size of the Font object used by this ButtonBarFormatStyle object.
		/// </summary>
		/// <seealso cref="FontBold"/>
		/// <seealso cref="FontItalic"/>
		/// <seealso cref="FontName"/>
		/// <seealso cref="FontUnderline"/>
		/// <seealso cref="FontSize"/>
		/// <seealso cref="FontStrikeout"/>
		[Description("The size of the Font object used by this ButtonBarFormatStyle object."), DefaultValue(0f)]
		public float FontSize
		{
			get
			{
				return this.fontPointSize;
			}
			set
			{
				// Negative sizes throw. A size of 0 means unset, and UpdateFont then keeps the
				// base font's size.
				if (value < 0)
					throw new ArgumentOutOfRangeException();

				if (value != this.fontPointSize)
				{
					this.fontPointSize = value;
					if (this.font != null)
						this.UpdateFont();
					this.RefreshLayout();
				}
			}
		}

		/// <summary>
		/// Does nothing without an owning control, or after notification was turned off by copying
		/// or merging.
		/// </summary>
		private void RefreshLayout()
		{
			if (this.ButtonBar != null && notifyOwner)
				this.ButtonBar.RefreshLayout(false);
		}

		/// <summary>
		/// Repaints the owner and its children. It is skipped under the same conditions as
		/// RefreshLayout.
		/// </summary>
		private void InvalidateOwner()
		{
			if (this.ButtonBar != null && notifyOwner)
				this.ButtonBar.Invalidate(true);
		}

		/// <summary>
		/// Releases the cached brushes and the stored font, including a font that was assigned
		/// through the Font property. Any use of ForeBrush, GetBackBrush or GetFont afterwards
		/// rebuilds them.
		/// </summary>
		internal void DisposeResources()
		{
			if (this.backBrush != null)
			{
                this.backBrush.Dispose();
				this.backBrush = null;
			}

			if (this.foreBrush != null)
			{
				this.foreBrush.Dispose();
				this.foreBrush = null;
			}

			if (this.font != null)
			{
				this.font.Dispose();
				this.font = null;
			}
		}

		/// <summary>
		/// Angles follow the LinearGradientBrush convention, measured clockwise from the x axis: 0
		/// is left to right, 90 is top to bottom, and 45 and 135 are the two diagonals. Unknown
		/// modes paint solid color1.
		/// </summary>
		private System.Drawing.Brush CreateBrush(System.Drawing.Color color1, System.Drawing.Color color2, System.Drawing.Rectangle bounds, BackgroundGradientMode mode)
		{
			switch (mode)
			{
				case BackgroundGradientMode.Solid:
					return new System.Drawing.SolidBrush(color1);
				case BackgroundGradientMode.Diagonal:
					return new LinearGradientBrush(bounds, color1, color2, 45.0f);
				case BackgroundGradientMode.DiagonalBackwards:
					return new LinearGradientBrush(bounds, color1, color2, 135.0f);
				case BackgroundGradientMode.Horizontal:
					return new LinearGradientBrush(bounds, color1, color2, 0.0f);
				case BackgroundGradientMode.Vertical:
					return new LinearGradientBrush(bounds, color1, color2, 90.0f);
				default:
					return new System.Drawing.SolidBrush(color1);
			}
		}

		/// <summary>
		/// Empty and Solid both paint a single colour. Every other mode needs BackColorGradient and
		/// real bounds.
		/// </summary>
		internal bool HasGradient
		{
			get
			{
				return this.BackgroundGradientMode != BackgroundGradientMode.Empty 
						&& this.BackgroundGradientMode != BackgroundGradientMode.Solid;
			}
		}

		/// <summary>
		/// Returns a new brush on every call, and the caller disposes it, unlike ForeBrush, which
		/// is cached.
		/// </summary>
		internal System.Drawing.Brush CreateForeBrush()
		{
			return PaintHelper.GetBrush(this.foreColor, this.alpha, this.foreColorAlphaMode);
		}

		/// <summary>
		/// Builds a new brush on every call, and the caller owns and disposes it. Gradients are
		/// used only for non-empty bounds, and zero-sized bounds fall back to a solid brush.
		/// </summary>
		internal System.Drawing.Brush CreateBackBrush(Rectangle bounds)
		{
			System.Drawing.Brush brush = null;
			
			if (this.HasGradient && bounds.Width > 0 && bounds.Height > 0)
			{
				Color color1 = this.BlendColors(this.EffectiveBlendColor, this.BackColor, this.EffectiveBlend, this.alpha, this.backColorAlphaMode);
				Color color2 = this.BlendColors(EffectiveBlendColor, this.BackColorGradient, EffectiveBlendGradient, this.alpha, this.backColorGradientAlphaMode);
				brush = this.CreateBrush(color1, color2, bounds, this.BackgroundGradientMode);
			}
			else
			{
				// A zero blend or an empty colour skips blending and paints the back colour as is.
				if (this.EffectiveBlend == 0 || this.BackColor.IsEmpty)
				{
					if (this.BackColor.IsEmpty)
						brush = new System.Drawing.SolidBrush(Color.Empty);
					else
						brush = new System.Drawing.SolidBrush(Color.FromArgb(this.GetAlphaValue(this.alpha, this.backColorAlphaMode), this.BackColor));
				}
				else
				{
					brush = new System.Drawing.SolidBrush(this.BlendColors(this.EffectiveBlendColor, this.BackColor, this.EffectiveBlend, this.alpha, this.backColorAlphaMode));
				}
			}

			return brush;
		}

		internal System.Drawing.Brush GetBackBrush(Rectangle bounds)
		{
			// A solid brush is cached and reused across calls. A gradient brush depends on the
			// bounds, so it is disposed and rebuilt on every call. The returned brush stays owned
			// by this style, and callers must not dispose it.
			if (this.backBrush == null || this.HasGradient)
			{
				if (this.backBrush != null)
				{
					this.backBrush.Dispose();
					backBrush = null;
				}

				if (this.HasGradient && bounds.Width > 0 && bounds.Height > 0)
				{
					// The rectangle is widened by one pixel on the left so the gradient starts
					// just outside the painted area. For example, bounds (10,0,50,20) become
					// (9,0,51,20).
					bounds.X -= 1;
					bounds.Width += 1;
					Color color1 = this.BlendColors(this.EffectiveBlendColor, this.BackColor, this.EffectiveBlend, this.alpha, this.backColorAlphaMode);
					Color color2 = this.BlendColors(EffectiveBlendColor, this.BackColorGradient, EffectiveBlendGradient, this.alpha, this.backColorGradientAlphaMode);
					this.backBrush = this.CreateBrush(color1, color2, bounds, this.BackgroundGradientMode);
				}
				else
				{
					if (this.EffectiveBlend == 0 || this.BackColor.IsEmpty)
					{
						// When there is no back colour, no brush is returned and callers must
						// handle null. CreateBackBrush instead returns a brush of Color.Empty in
						// this case.
						if (this.BackColor.IsEmpty)
							return null;
						
						// The solid colour takes its alpha from the back alpha mode. For example,
						// UseAlpha with Alpha 128 gives a half-transparent back colour.
						this.backBrush = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(this.GetAlphaValue(this.alpha, this.backColorAlphaMode), this.BackColor));
					}
					else
					{
						this.backBrush = new System.Drawing.SolidBrush(this.BlendColors(this.EffectiveBlendColor, this.BackColor, this.EffectiveBlend, this.alpha, this.backColorAlphaMode));
					}
				}
			}

			return this.backBrush;
		}

		/// <summary>
		/// Maps an alpha mode to a 0-255 alpha. UseAlpha with an unset alpha (-1) yields 255.
		/// Transparent yields 0, and every other mode, including Empty, yields 255.
		/// </summary>
		private int GetAlphaValue(int alphaValue, AlphaMode mode)
		{
			if (mode == AlphaMode.UseAlpha)
			{
				if (alphaValue == AlphaEmpty) return 255;
				return alphaValue;
			}
			else if (mode == AlphaMode.Transparent)
			{
				return 0;
			}
			else
			{
				return 255;
			}
		}

		/// <summary>
		/// Mixes the two colours channel by channel, with ratio as the weight of color1. For
		/// example, white and black at ratio 0.2 give (51,51,51), since 255*0.2 = 51. The cast
		/// truncates toward zero. The alpha mode then decides the result's alpha, and Transparent
		/// ignores the mix entirely.
		/// </summary>
		private Color BlendColors(Color color1, Color color2, float ratio, int alphaValue, AlphaMode mode)
		{
			int red = (int) (color1.R * ratio + color2.R * (1 - ratio));
			int green = (int) (color1.G * ratio + color2.G * (1 - ratio));
			int blue = (int) (color1.B * ratio + color2.B * (1 - ratio));

			// Unset alpha mode is treated as opaque, so the mixed colour is returned with full
			// alpha.
			if (mode == AlphaMode.Empty) mode = AlphaMode.Opaque;
			switch (mode)
			{
				case AlphaMode.Transparent:
					return System.Drawing.Color.Transparent;
				case AlphaMode.UseAlpha:
					if (alphaValue == AlphaEmpty) alphaValue = 255;
					return Color.FromArgb(alphaValue, red, green, blue);
				default:
					return Color.FromArgb(red, green, blue);
			}
		}
		/// <summary>
		/// Created once and cached. Later changes to the fore colour or alpha do not replace the
		/// cached brush until DisposeResources clears it.
		/// </summary>
		internal System.Drawing.Brush ForeBrush
		{
			get
			{
				if (this.foreBrush == null)
					this.foreBrush = PaintHelper.GetBrush(this.foreColor, this.alpha, this.foreColorAlphaMode);
				
				return this.foreBrush;
			}
		}

		/// <summary>
		/// Indicates the percentage of the BlendColor to blend with the <see cref="ButtonBarFormatStyle.BackColor"/>.
		/// </summary>
		/// <value>A number between 0 and 1.</value>
		[Description("Indicates the percentage of the BlendColor to blend with the BackColor."), DefaultValue((float)AlphaEmpty)]
		public float Blend
		{
			// An unset value returns the theme default, which is also -1 unless
			// ApplyButtonBarStyle set one. Callers must still check for -1 or use EffectiveBlend.
			get
			{
				if (this.blend == AlphaEmpty)
					return this.defaultBlend;

				return this.blend;
			}
			set
			{
				// Valid values are 0 to 1, plus -1 for "unset". Any other value throws.
				if (value < 0 || value > 1)
					if (value != AlphaEmpty)
						throw new ArgumentOutOfRangeException();

				if (value != this.blend)
				{
					this.blend = value;
					this.InvalidateOwner();
				}
			}
		}

		/// <summary>
		/// Specifies the background color used in a linear gradient pathern.
		/// </summary>
		/// <remarks>
		/// If <see cref="ButtonBarFormatStyle.BackColorGradient"/> is set, make sure to specify also <see cref="ButtonBarFormatStyle.BackgroundGradientMode"/>
		/// so that a linear gradient pattern will be applied.
		/// </remarks>
		[Description("Specifies the background color used in a linear gradient pathern.")]
		public Color BackColorGradient
		{
			get
			{
				// An unset gradient colour returns the theme default from ApplyButtonBarStyle.
				if (this.backColorGradient.IsEmpty)
					return this.defaultBackColorGradient;

				return this.backColorGradient;
			}
			set
			{
				if (value != this.backColorGradient)
				{
					this.backColorGradient = value;
					this.InvalidateOwner();
				}
			}
		}
		/// <summary>
		/// Resets the BackColorGradient property to its default value.
		/// </summary>
		public void ResetBackColorGradient()
		{
			this.BackColorGradient = Color.Empty;
		}

		/// <summary>
		/// Gets a value that indicates whether the BackColorGradient property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColorGradient()
		{
			return !this.backColorGradient.IsEmpty;
		}

		/// <summary>
		/// Specifies the linear gradient pattern used.
		/// </summary>
		/// <remarks>
		/// If <see cref="ButtonBarFormatStyle.BackColorGradient"/> is set, make sure to specify also <see cref="ButtonBarFormatStyle.BackgroundGradientMode"/>
		/// so that a linear gradient pattern will be applied.
		/// </remarks>
		[Description("Specifies if a linear gradient will be applied and its direction.")]
		public BackgroundGradientMode BackgroundGradientMode
		{
			get
			{
				// An unset mode returns the theme default, so HasGradient can be true without
				// anything being set explicitly.
				if (this.backgroundGradientMode == BackgroundGradientMode.Empty)
					return this.defaultBackgroundGradientMode;

				return this.backgroundGradientMode;
			}
			set
			{
				if (this.backgroundGradientMode != value)
				{
					this.backgroundGradientMode = value;
					this.InvalidateOwner();
				}
			}
		}

		/// <summary>
		/// Gets a value that indicates whether the BackgroundGradientMode property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackgroundGradientMode()
		{
			return this.backgroundGradientMode != BackgroundGradientMode.Empty;
		}

		/// <summary>
		/// Resets the BackgroundGradientMode property to its default value.
		/// </summary>
		public void ResetBackgroundGradientMode()
		{
			this.BackgroundGradientMode = BackgroundGradientMode.Empty;
		}

		/// <summary>
		/// Indicates the percentage of the BlendColor to blend with the <see cref="ButtonBarFormatStyle.BackColorGradient"/>.
		/// </summary>
		/// <remarks>
		/// This property is taken into account when the <see cref="ButtonBarFormatStyle.BackgroundGradientMode"/> is different from Empty.
		/// </remarks>
		/// <value>
		/// A number between 0 and 1.
		/// </value>
		[Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient."), DefaultValue((float)AlphaEmpty)]
		public float BlendGradient
		{
			get
			{
				return this.blendGradient;
			}
			set
			{
				// Same range rule as Blend: 0 to 1, or -1 for unset.
				if (value < 0 || value > 1)
					if (value != AlphaEmpty)
						throw new ArgumentOutOfRangeException();

				if (value != this.blendGradient)
				{
					this.blendGradient = value;
					this.InvalidateOwner();
				}
			}
		}

		/// <summary>
		/// Same fallback as EffectiveBlend, but based on the raw field. The gradient blend has no
		/// theme default.
		/// </summary>
		internal float EffectiveBlendGradient
		{
			get
			{
				if (this.blendGradient == AlphaEmpty)
				{
					if (this.ButtonBar != null)
						return this.ButtonBar.DefaultBlend;
					else
						return 0;
				}
				else
					return this.blendGradient;
			}
		}

		/// <summary>
		/// An unset blend (-1) resolves to the control's DefaultBlend. Without a control it
		/// resolves to 0, meaning no blending.
		/// </summary>
		internal float EffectiveBlend
		{
			get
			{
				if (this.Blend == AlphaEmpty)
				{
					if (this.ButtonBar != null)
						return this.ButtonBar.DefaultBlend;
					else
						return 0;
				}
				else
					return this.Blend;
			}
		}

		/// <summary>
		/// Without an owning control, the blend colour is the system window colour.
		/// </summary>
		internal Color EffectiveBlendColor
		{
			get
			{
				if (this.ButtonBar != null)
					return this.ButtonBar.BlendColor;

				return SystemColors.Window;
			}
		}

		internal void ApplyButtonBarStyle(ButtonBarStyle style)
		{
			// Theme defaults are cleared first so a style that no longer matches a case, or a
			// PredefinedStyle.None style, keeps no values from an earlier theme.
			this.defaultBackColor = Color.Empty;
			this.defaultBackColorGradient = Color.Empty;
			this.defaultBackgroundGradientMode = BackgroundGradientMode.Empty;
			this.defaultBlend = AlphaEmpty;
			// A non-predefined style returns here. It leaves buttonBarStyle and visualStyle
			// unchanged and does not invalidate the owner.
			if (this.predefinedStyle == PredefinedStyle.None) return;
			buttonBarStyle = style;
			
			if (style == ButtonBarStyle.Office2003)
				this.visualStyle = VisualStyle.Office2003;
			else
				this.visualStyle = VisualStyle.Standard;

			// Only these cases get theme defaults, and any combination not listed keeps the
			// cleared (empty) defaults. Explicitly set values still win, because the getters fall
			// back to defaults only when the field is empty.
			switch (this.predefinedStyle)
			{
				case PredefinedStyle.GroupBackground:
					if (style == ButtonBarStyle.Office2003)
					{
						this.defaultBackColor = SystemColors.Window;
						this.defaultBackColorGradient = SystemColors.Control;
						this.defaultBackgroundGradientMode = BackgroundGradientMode.Horizontal;
					}
					else
					{
						this.defaultBackColor = SystemColors.Control;
						// Only these two looks use a blended group background, with a 0.2 weight
						// for the blend colour.
						if (style == ButtonBarStyle.Standard || style == ButtonBarStyle.CommonDialog)
							defaultBlend = 0.2f;
					}
					break;

				case PredefinedStyle.Hot:
					switch (style)
					{
						case ButtonBarStyle.OfficeXP:
						case ButtonBarStyle.CommonDialog:
						case ButtonBarStyle.Office2003:
							// The third argument gives the mix between the two colours, and these
							// steps produce the hot background from system colours.
							Color color1 = PaintHelper.BlendColors(SystemColors.Control, SystemColors.Highlight, 0.1f);
							Color color2 = PaintHelper.BlendColors(color1, SystemColors.Window, 0.33f);

							// Average of the three channels scaled to 0..1. For example,
							// (240,240,240) gives 0.941, which takes the branch below with factor
							// 0.491.
							float brightness = (float) (color2.R + color2.G + color2.B) / 3 / 255;
							if (brightness >= 0.85f)
							{
								// Only light results reach here, so factor is at least 0.40 and 1
								// - factor is at most 0.60.
								float factor = brightness - 0.45f;
								this.defaultBackColor = PaintHelper.BlendColors(PaintHelper.BlendColors(color1, Color.Black, 1 - factor), SystemColors.Window, 0.33f);
							}
							else
							{
								this.defaultBackColor = color2;
							}
							defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
							break;
					}
					break;

				case PredefinedStyle.Selected:
					switch (style)
					{
						case ButtonBarStyle.OfficeXP:
						case ButtonBarStyle.CommonDialog:
						case ButtonBarStyle.Office2003:
							// The selected background is derived from system colours, so it
							// follows the current Windows colour scheme.
							this.defaultBackColor = PaintHelper.BlendColors(PaintHelper.BlendColors(SystemColors.Control, SystemColors.Highlight, 0.8f), SystemColors.Window, 0.53f);
							defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
							break;
						case ButtonBarStyle.VisualStudio:
							this.defaultBackColor = PaintHelper.BlendColors(SystemColors.Control, SystemColors.Window, 0.53f);
							defaultBackgroundGradientMode = BackgroundGradientMode.Solid;
							break;
					}
					break;

				case PredefinedStyle.Groups:
					if (style == ButtonBarStyle.Office2003)
					{
						this.defaultBackColor = SystemColors.Window;
						this.defaultBackColorGradient = SystemColors.Control;
						this.defaultBackgroundGradientMode = BackgroundGradientMode.Vertical;
					}
					break;
			}

			InvalidateOwner();
		}

		JanusAppearance IJanusFormatStyle.Appearance
		{
			// Features this style does not have return their default when read and throw
			// NotSupportedException when written.
			get { return default(JanusAppearance); }
			set { throw new NotSupportedException(); }
		}

		JanusAlphaMode IJanusFormatStyle.BackColorAlphaMode
		{
			get { return CommonEnumConverter.ToCommon(BackColorAlphaMode); }
			set { this.BackColorAlphaMode = CommonEnumConverter.FromCommon(value); }
		}

		JanusGradientMode IJanusFormatStyle.BackgroundGradientMode
		{
			get { return CommonEnumConverter.ToCommon(this.BackgroundGradientMode); }
			// Writes the field directly, so unlike the public setter it does not repaint the
			// owner.
			set { this.backgroundGradientMode = CommonEnumConverter.FromCommon(value); }
		}

		JanusTriState IJanusFormatStyle.FontBold
		{
			get { return CommonEnumConverter.ToCommon(this.fontBoldState); }
			set { this.FontBold = CommonEnumConverter.FromCommon(value); }
		}

		JanusTriState IJanusFormatStyle.FontItalic
		{
			get { return CommonEnumConverter.ToCommon(this.fontItalicState); }
			set { this.FontItalic = CommonEnumConverter.FromCommon(value); }
		}

		JanusTriState IJanusFormatStyle.FontUnderline
		{
			get { return CommonEnumConverter.ToCommon(this.fontUnderlineState); }
			set { this.FontUnderline = CommonEnumConverter.FromCommon(value); }
		}

		JanusTriState IJanusFormatStyle.FontStrikeout
		{
			get { return CommonEnumConverter.ToCommon(this.fontStrikeoutState); }
			set { this.FontStrikeout = CommonEnumConverter.FromCommon(value); }
		}

		JanusBackgroundImageDrawMode IJanusFormatStyle.BackgroundImageDrawMode
		{
			get { return default(JanusBackgroundImageDrawMode); }
			set { throw new NotSupportedException(); }
		}

		JanusAlphaMode IJanusFormatStyle.ForeColorAlphaMode
		{
			get { return CommonEnumConverter.ToCommon(this.foreColorAlphaMode); }
			set { this.ForeColorAlphaMode = CommonEnumConverter.FromCommon(value); }
		}

		JanusImageHorizontalAlignment IJanusFormatStyle.ImageHorizontalAlign
		{
			get { return default(JanusImageHorizontalAlignment); }
			set { throw new NotSupportedException(); }
		}

		JanusImageVerticalAlignment IJanusFormatStyle.ImageVerticalAlign
		{
			get { return default(JanusImageVerticalAlignment); }
			set { throw new NotSupportedException(); }
		}

		JanusTextAlignment IJanusFormatStyle.LineAlignment
		{
			get { return default(JanusTextAlignment); }
			set { throw new NotSupportedException(); }
		}
		
		JanusTextAlignment IJanusFormatStyle.TexAlignment
		{
			get { return default(JanusTextAlignment); }
			set { throw new NotSupportedException(); }
		}

		#region IJanusFormatStyle Members

		/// <summary>
		/// Specifies the name of the format style.
		/// </summary>
		string IJanusFormatStyle.Name
		{
			get { return "ButtonBarFormatStyle"; }
		}

		/// <summary>
		/// Gets a reference to the control to which the format style belongs.
		/// </summary>
		IJanusControl IJanusFormatStyle.Owner
		{
			get { return ButtonBar; }
		}

		System.Drawing.Image IJanusFormatStyle.BackgroundImage
		{
			get { return null; }
			set { throw new NotSupportedException(); }
		}

        object IJanusFormatStyle.PredefinedStyle
		{
			get { return null; }
		}

		/// <summary>
		/// Gets a value that indicates whether the specified feature is supprted.
		/// </summary>
		bool IJanusFormatStyle.Supports(FormatStyleSupportedFeature feature)
		{
			// Only these features are reported, although other members such as the font attributes
			// are also settable through the interface.
			switch (feature)
			{
				case FormatStyleSupportedFeature.Alpha:
				case FormatStyleSupportedFeature.BackColor:
				case FormatStyleSupportedFeature.ForeColor:
				case FormatStyleSupportedFeature.ForeColorAlphaMode:
                    return true;
				default:
					return false;
			}
		}

		#endregion
	}
}
