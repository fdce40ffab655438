/*
 * Holds the formatting for one calendar state: colors, font overrides, a blend amount and a
 * gradient. Unset values are kept as sentinels (Color.Empty, TriState.Empty, a blend of -1).
 * Getters then fall back to defaults that ApplyVisualStyle picks for the predefined style, or to
 * values from the owning Calendar or ControlStyle. Merge copies this style and overlays the
 * explicit settings of another. Fonts and brushes are built lazily, cached, and released by
 * DisposeResources, and every changing setter repaints the owning calendar.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Reflection;
using System.ComponentModel;
using System.Globalization;
using System.Drawing.Drawing2D;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// Contains predefined formatting information for different states of the calendar user interface.
	/// </summary>
	[TypeConverter("System.ComponentModel.ExpandableObjectConverter")]
	public partial class CalendarFormatStyle
	{
		#region Static Methods

		/// <summary>
		/// The copy built here has no owner, so its blend would otherwise fall back to 0; storing
		/// the effective values keeps the blend that the source's Calendar or ControlStyle
		/// supplied.
		/// </summary>
		internal static CalendarFormatStyle CreateWithResolvedBlend(CalendarFormatStyle cs) 
		{
			CalendarFormatStyle d = new CalendarFormatStyle(cs);
			d.blend = cs.EffectiveBlend;
			d.blendGradient = cs.EffectiveBlendGradient;
			return d;
		}

		#endregion
		#region Private members

		/// <summary>
		/// Supplies the Calendar for repainting and blend defaults; a ControlStyle owner supplies
		/// hover colors and blends instead. It stays null in copies.
		/// </summary>
		internal ICalendarStyleOwner owner;
		/// <summary>
		/// Kept between 0 and 2 by the FontScale setter; 1 means no scaling.
		/// </summary>
		private float fontScale = 1f;
		/// <summary>
		/// Set when GetFont clones a caller's font, so that the next UpdateFont applies fontScale
		/// once; UpdateFont then clears it.
		/// </summary>
		private bool fontUnscaled;
		private Color backColor;
		private Color backColorGradient;
		private BackgroundGradientMode gradientMode;
		private Color foreColor;
		private Font font;
		// Font overides
		internal TriState fontBold;
		TriState fontItalic;
		TriState fontUnderline;
		TriState fontStrikeout;

		/// <summary>
		/// -1 means not set, and EffectiveBlend and EffectiveBlendGradient then work out the value
		/// from the owner.
		/// </summary>
		private float blend = -1f, blendGradient = -1f;
		/// <summary>
		/// Cached by GetBackgroundBrush and disposed by DisposeResources or when it is rebuilt.
		/// </summary>
		private Brush backBrush;
		/// <summary>
		/// Created on the first GetForeBrush call and kept until DisposeResources.
		/// </summary>
		private Brush foreBrush;
		/// <summary>
		/// Selects the defaults set in ApplyVisualStyle and DefaultForeColor.
		/// </summary>
		private PredefinedStyle predefinedStyle;
		/// <summary>
		/// Filled by ApplyVisualStyle and returned by the getters whenever the matching explicit
		/// field is Empty.
		/// </summary>
		private Color defaultBackColor, defaultBackColorGradient;
		private BackgroundGradientMode defaultGradientMode;

		#endregion
		#region Public constructors

		/// <summary>
		/// Initializes a new instance of the CalendarFormatStyle class. The base format style is CalendarFormatStyle.None.
		/// </summary>
		public CalendarFormatStyle() : this(PredefinedStyle.None) {}
		#endregion
		#region Internal constructors

		internal CalendarFormatStyle(PredefinedStyle predefinedStyle) 
		{
			this.predefinedStyle = predefinedStyle;
			Reset();
		}

		/// <summary>
		/// The owner is stored before Reset so that ApplyVisualStyle can take ControlColor and
		/// HoverBaseColor from a ControlStyle owner.
		/// </summary>
		internal CalendarFormatStyle(ICalendarStyleOwner owner, PredefinedStyle predefinedStyle) 
		{
			this.owner = owner;
			this.predefinedStyle = predefinedStyle;
			Reset();
		}
		#endregion

		/// <summary>
		/// The Calendar that this CalendarFormatStyle is currently associated with.
		/// </summary>
		[Browsable(false)]
		public Calendar Calendar
		{
			get
			{
				if (owner == null)
					return null;
				else 
					return owner.Calendar;
			}
		}

		/// <summary>
		/// Resets the CalendarFormatStyle's properties to their default values. 
		/// </summary>
		public void Reset()
		{
			backColor = Color.Empty;
			font = null;
			fontBold = TriState.Empty;
			fontItalic = TriState.Empty;
			fontStrikeout = TriState.Empty;
			fontUnderline = TriState.Empty;
			// For Selected and Trailing styles the fore color starts at a system color, not Empty,
			// which is why ShouldSerialize and IsEmpty compare it with DefaultForeColor.
			foreColor = this.DefaultForeColor;
			fontScale = 1f; 
			blend = -1f;
			blendGradient = -1f;
			backColorGradient = Color.Empty;
			gradientMode = BackgroundGradientMode.Empty;
			// Defaults are recomputed for the non-Office2003 branch, so Office2003 defaults must
			// be applied again after a reset.
			ApplyVisualStyle(VisualStyle.Default);
		}

		/// <summary>
		/// Indicates whether the CalendarFormatStyle has any property settings.
		/// </summary>
		public bool ShouldSerialize()
		{
			// Returns true once any field differs from the value Reset gives it; unlike IsEmpty,
			// this check also counts an explicit font and a fontScale other than 1.
			if (backColor != Color.Empty)
				return true;
			if (font != null)
				return true;
			if (fontBold != TriState.Empty) 
				return true;
			if (fontItalic != TriState.Empty) 
				return true;
			if (fontStrikeout != TriState.Empty) 
				return true;
			if (fontUnderline != TriState.Empty) 
				return true;
			if (foreColor != this.DefaultForeColor) 
				return true;
			if (fontScale != 1f)
				return true;
			if (blend != -1f) 
				return true;
			if (blendGradient != -1f) 
				return true;
			if (backColorGradient != Color.Empty) 
				return true;
			if (gradientMode != BackgroundGradientMode.Empty) 
				return true;
			return false;
		}

		/// <summary>
		/// A predefined style owned directly by a Calendar never counts as default; every other
		/// style is default exactly when IsEmpty holds.
		/// </summary>
		internal bool IsDefault
		{
			get
			{
				if (predefinedStyle != PredefinedStyle.None)
				{
					if (owner is Calendar)
						return false;
				}
				
				return this.IsEmpty;
			}
		}

		/// <summary>
		/// Font and fontScale are not checked, so a style that differs only in those counts as
		/// empty here, and Merge skips it when its predefined style is None.
		/// </summary>
		internal bool IsEmpty
		{
			get
			{
				if (!backColor.IsEmpty) 
					return false;
				if (fontBold != TriState.Empty) 
					return false;
				if (fontItalic != TriState.Empty) 
					return false;
				if (fontStrikeout != TriState.Empty) 
					return false;
				if (fontUnderline != TriState.Empty) 
					return false;
				if (foreColor != this.DefaultForeColor) 
					return false;
				if (blend != -1f) 
					return false;
				if (blendGradient != -1f) 
					return false;
				if (!backColorGradient.IsEmpty) 
					return false;
				if (gradientMode != BackgroundGradientMode.Empty) 
					return false;

				return true;
			}
		}

		/// <summary>
		/// Initializes a new instance of the CalendarFormatStyle class. BaseStyle is copied to the new CalendarFormatStyle.
		/// </summary>
		/// <param name="baseStyle">A CalendarFormatStyle that describes the initial style of the new style.</param>
		public CalendarFormatStyle(CalendarFormatStyle baseStyle)
		{
			// The copy is always of style None and has no owner, and this constructor does not run
			// ApplyVisualStyle.
			predefinedStyle = PredefinedStyle.None;
			// The getter is read, so a default back color of the base becomes an explicit color in
			// the copy; BackColorGradient and the gradient mode below are carried over the same
			// way.
			backColor = baseStyle.BackColor;
			if (baseStyle.font != null)
			{
				// The cloned font already stands for the base's resolved font, so the overrides
				// are cleared rather than applied a second time.
				font = (Font) baseStyle.font.Clone();
				fontBold = TriState.Empty;
				fontItalic = TriState.Empty;
				fontStrikeout = TriState.Empty;
				fontUnderline = TriState.Empty;
			}
			else
			{
				font = null;
				fontBold = baseStyle.fontBold;
				fontItalic = baseStyle.fontItalic;
				fontStrikeout = baseStyle.fontStrikeout;
				fontUnderline = baseStyle.fontUnderline;
			}
			foreColor = baseStyle.foreColor;
			fontScale = baseStyle.fontScale;
			blend = baseStyle.blend;
			blendGradient = baseStyle.blendGradient;
			backColorGradient = baseStyle.BackColorGradient;
			gradientMode = baseStyle.BackgrodunGradientMode;
		}

		internal float FontScale
		{
			get
			{
				return fontScale;
			}
			set
			{
				// Accepts 0 through 2 inclusive; for example 2.5 or -0.1 throws.
				if (value < 0 || value > 2.0) 
					throw new ArgumentOutOfRangeException();

				fontScale = value;

				// An already cached font is replaced at once with a rescaled one; without a font,
				// the scale waits until GetFont clones one.
				if (this.font != null)
					SetScaledFont(this.font);
			}
		}

		internal CalendarFormatStyle Merge(CalendarFormatStyle f)
		{
			// Returns this instance itself, not a copy, when there is nothing to overlay.
			if (f == null || (f.predefinedStyle == PredefinedStyle.None && f.IsEmpty))
				return this;
			CalendarFormatStyle result = new CalendarFormatStyle(this);
			// Each setting of f replaces the copy's setting only where f holds a non-sentinel
			// value; for example, if this is bold True and f is bold False, the result is bold
			// False.
			if (f.fontScale != 1) 
				result.fontScale = f.fontScale;
			// The getter includes f's default back color, so a predefined f can override the back
			// color even without an explicit one.
			if (!f.BackColor.IsEmpty) 
				result.backColor = f.BackColor;
			if (!f.ForeColor.IsEmpty) 
				result.foreColor = f.foreColor;
			if (f.blend != -1) 
				result.blend = f.blend;
			if (f.blendGradient != -1) 
				result.blendGradient = f.blendGradient;

			if (f.BackColorGradient != Color.Empty) 
				result.backColorGradient = f.BackColorGradient;
			if (f.BackgrodunGradientMode != BackgroundGradientMode.Empty) 
				result.gradientMode = f.BackgrodunGradientMode;

			// f's font is assigned by reference and replaces the inherited font and all the
			// overrides in one step.
			if (f.font != null)
				result.font = f.font;
			else 
			{
				if (f.fontBold != TriState.Empty) 
					result.fontBold = f.fontBold;
				if (f.fontItalic != TriState.Empty) 
					result.fontItalic = f.fontItalic;
				if (f.fontStrikeout != TriState.Empty) 
					result.fontStrikeout = f.fontStrikeout;
				if (f.fontUnderline != TriState.Empty) 
					result.fontUnderline = f.fontUnderline;
				// The copy may have inherited a cloned font from this style; rebuilding it makes
				// the new overrides take effect.
				if (result.font != null)
					result.UpdateFont();
			}

			return result;
		}
		#region Public properties

		#region BackColor

		/// <summary>
		/// Indicates the background color of this CalendarFormatStyle.
		/// </summary>
		[Description("The background color of this CalendarFormatStyle.")]
		public Color BackColor
		{
			get
			{
				// Reading falls back to the visual-style default, while the setter and
				// ShouldSerializeBackColor use only the explicit field.
				if (backColor.IsEmpty) 
					return defaultBackColor;
				return backColor;
			}
			set
			{
				if (value != backColor) 
				{
					backColor = value;
					InvalidateCalendar();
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
				if (backColorGradient.IsEmpty) 
					return defaultBackColorGradient;
				return backColorGradient;
			}
			set
			{
				if (value != backColorGradient) 
				{
					backColorGradient = value;
					InvalidateCalendar();
				}
			}
		}

		/// <summary>
		/// Resets the BackColorGradient property to its default value.
		/// </summary>
		public void ResetBackColorGradient()
		{
			// Assigning Empty goes through the setter, so the calendar repaints and the getter
			// returns to the default.
			BackColorGradient = Color.Empty;
		}

		/// <summary>
		/// Indicates whether the BackColorGradient property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColorGradient()
		{
			return !backColorGradient.IsEmpty;
		}
		#endregion

		#region BackgrodunGradientMode

		/// <summary>
		/// Specifies if a linear gradient will be applied and its direction.
		/// </summary>
		[Description("Specifies if a linear gradient will be applied and its direction.")]
		public BackgroundGradientMode BackgrodunGradientMode
		{
			get
			{
				if (gradientMode == BackgroundGradientMode.Empty) 
					return defaultGradientMode;
				return gradientMode;
			}
			set
			{
				if (gradientMode != value) 
				{
					gradientMode = value;
					InvalidateCalendar();
				}
			}
		}

		/// <summary>
		/// Indicates whether the BackgrodunGradientMode property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackgrodunGradientMode()
		{
			return gradientMode != BackgroundGradientMode.Empty;
		}

		/// <summary>
		/// Resets the BackgrodunGradientMode property to its default value.
		/// </summary>
		public void ResetBackgrodunGradientMode()
		{
			BackgrodunGradientMode = BackgroundGradientMode.Empty;
		}

		/// <summary>
		/// Resets the BackColor property to its default value.
		/// </summary>
		public void ResetBackColor()
		{
			BackColor = Color.Empty;
		}

		/// <summary>
		/// Indicates whether the BackColor property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColor() 
		{
			return !backColor.IsEmpty;
		}
		#endregion
		#region ForeColor

		/// <summary>
		/// Specifies the foreground color of the CalendarFormatStyle.
		/// </summary>
		[Description("Specifies the foreground color of the CalendarFormatStyle.")]
		public Color ForeColor
		{
			get
			{
				// There is no fallback here; Reset stores the default fore color in the field
				// itself.
				return foreColor;
			}
			set
			{
				if (value != foreColor) 
				{
					foreColor = value;
					InvalidateCalendar();
				}
			}
		}

		/// <summary>
		/// Resets the ForeColor property to its default value.
		/// </summary>
		public void ResetForeColor()
		{
			ForeColor = DefaultForeColor;
		}

		/// <summary>
		/// Indicates whether the ForeColor property should be persisted.
		/// </summary>
		public bool ShouldSerializeForeColor()
		{
			return !foreColor.Equals(DefaultForeColor);
		}
		#endregion

		#endregion

		/// <summary>
		/// Sets the cached font directly, with no scaling and no TriState overrides applied.
		/// </summary>
		internal Font StyleFont
		{
			get
			{
				return font;
			}
			set
			{
				if (value != font) 
				{
					font = value;
					InvalidateCalendar();
				}
			}
		}

		/// <summary>
		/// At scale 1 the given font is kept as is; otherwise a new font of the same family is made
		/// at Size times fontScale, for example 8 times 1.5 gives 12.
		/// </summary>
		void SetScaledFont(Font value)
		{
			if (fontScale == 1)
				font = value;
			else
				font = new Font(value.FontFamily, value.Size * fontScale);
		}


		/// <summary>
		/// A cached font always wins. With no overrides and a scale of 1 the caller's font is
		/// returned as is, and nothing is cached. Otherwise the caller's font is cloned and rebuilt
		/// with the overrides and scale, and the result is cached, so later calls ignore f until
		/// DisposeResources. For example, an 8-point f at scale 1.25 gives a cached 10-point font.
		/// </summary>
		internal Font GetFont(Font f)
		{
			if (font != null)
				return font;
			if (fontBold == TriState.Empty && fontItalic == TriState.Empty && fontStrikeout == TriState.Empty && fontUnderline == TriState.Empty)
			{
				if (fontScale == 1)
				{
					return f;
				}
				else
				{
					font = (Font) f.Clone();
					fontUnscaled = true;
					UpdateFont();
					return font;
				}
			}
			else
			{
				font = (Font) f.Clone();
				fontUnscaled = true;
				UpdateFont();
				return font;
			}
		}

		/// <summary>
		/// Rebuilds the cached font from its name and point size plus the TriState overrides, and
		/// scales the size by fontScale when the font was just cloned from an unscaled source. The old font is disposed, so references handed out earlier
		/// must not be used afterwards.
		/// </summary>
		internal void UpdateFont()
		{
			if (font != null)
			{
				string name = font.Name;
				float size = font.SizeInPoints;
                bool hasBold, hasItalic, hasStrikeOut, hasUnderline;
				FontStyle newStyle = 0;

				if (fontBold == TriState.Empty)
					// no forced bold
					hasBold = font.Bold;
				else
					hasBold = (fontBold == TriState.False) ? false : true;

				if (fontItalic == TriState.Empty)
					// no forced italic
					hasItalic = font.Italic;
				else
					hasItalic = (fontItalic == TriState.False) ? false: true;

				if (fontStrikeout == TriState.Empty)
					// no forced strikeout
					hasStrikeOut = font.Strikeout;
				else
					hasStrikeOut = (fontStrikeout == TriState.False) ? false: true;

				if (fontUnderline == TriState.Empty)
					// no forced underline
					hasUnderline = font.Underline;
				else
					hasUnderline = (fontUnderline == TriState.False) ? false: true;

				if (hasBold)
					newStyle |= FontStyle.Bold;
				if (hasItalic)
					newStyle |= FontStyle.Italic;
				if (hasStrikeOut)
					newStyle |= FontStyle.Strikeout;
				if (hasUnderline)
					newStyle |= FontStyle.Underline;

				// For example, a clone of 8 points at scale 1.5 becomes 12; fontUnscaled is then
				// cleared, so later rebuilds keep 12 instead of scaling again.
				if (fontScale != 1 && fontUnscaled) 
					size = size * fontScale;
				fontUnscaled = false;
				font.Dispose();
				font = null;
				// SizeInPoints was read because this constructor takes its size in points, so the
				// size is kept even when the source font used another unit.
				font = new Font(name, size, newStyle);
			}
		}
		#region FontBold
		/// <summary>
		/// Indicates whether the Font object used is bold.
		/// </summary>
		[DefaultValue(TriState.Empty)]
		[Description("Indicates whether the Font object used is bold.")]
		public TriState FontBold
		{
			get
			{
				return fontBold;
			}
			set
			{
				// Integers cast to TriState that are not defined members are rejected.
				if (!Enum.IsDefined(typeof(TriState), value)) 
					throw new InvalidEnumArgumentException();
				if (value != fontBold) 
				{
					fontBold = value;
					// Without a cached font the new override is simply stored, and GetFont applies
					// it when it next clones a font.
					if (font != null)
						UpdateFont();
					InvalidateCalendar();
				}
			}
		}
		#endregion
		#region FontItalic
		/// <summary>
		/// Indicates whether the Font object used is italic.
		/// </summary>
		[Description("Indicates whether the Font object used is italic.")]
		[DefaultValue(TriState.Empty)]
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
						UpdateFont();
					InvalidateCalendar();
				}
			}
		}
		#endregion

		Brush CreateSolidBrush(Color c) 
		{
			return new SolidBrush(c);
		}

		/// <summary>
		/// Angles are in degrees: Horizontal uses 0, Vertical 90, Diagonal 45 and DiagonalBackward
		/// 135. Solid, Empty and any other mode give a solid brush of color1.
		/// </summary>
		private Brush CreateBrush(Color color1, Color color2, System.Drawing.Rectangle r, BackgroundGradientMode mode)
		{
			switch (mode)
			{
				case (BackgroundGradientMode.Diagonal):
					return new LinearGradientBrush(r, color1, color2, 45.0F);
				case (BackgroundGradientMode.DiagonalBackward):
					return new LinearGradientBrush(r, color1, color2, 135F);
				case (BackgroundGradientMode.Horizontal):
					return new LinearGradientBrush(r, color1, color2, 0.0F);
				case (BackgroundGradientMode.Vertical):
					return new LinearGradientBrush(r, color1, color2, 90.0F);
				case (BackgroundGradientMode.Solid):
				default:
					return new SolidBrush(color1);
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
						UpdateFont();
					InvalidateCalendar();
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
						UpdateFont();
					InvalidateCalendar();
				}
			}
		}
		#endregion

		/// <summary>
		/// Does nothing when the style has no Calendar owner.
		/// </summary>
		private void InvalidateCalendar()
		{
			if (Calendar != null)
				Calendar.Invalidate();
		}

		/// <summary>
		/// Every cached object is released and set to null, so the next GetFont, GetBackgroundBrush
		/// or GetForeBrush call builds a new one; an explicitly set font is dropped as well.
		/// </summary>
		internal void DisposeResources()
		{
			if (backBrush != null)
			{
				backBrush.Dispose();
				backBrush = null;
			}
			if (foreBrush != null)
			{
				foreBrush.Dispose();
				foreBrush = null;
			}
			if (font != null)
			{
				font.Dispose();
				font = null;
			}
		}

		/// <summary>
		/// Uses the effective gradient mode, so a visual-style default such as Vertical counts too.
		/// </summary>
		private bool HasGradient
		{
			get
			{
				return this.BackgrodunGradientMode != BackgroundGradientMode.Empty &&
					this.BackgrodunGradientMode != BackgroundGradientMode.Solid;
			}
		}

		/// <summary>
		/// A solid brush is cached and reused across calls, while a gradient brush is rebuilt on
		/// every call because it is tied to r. This class owns the returned brush and disposes it
		/// later.
		/// </summary>
		internal Brush GetBackgroundBrush(System.Drawing.Rectangle r)
		{
			if (backBrush == null || HasGradient)
			{
				if (backBrush != null) 
				{
					backBrush.Dispose();
					backBrush = null;
				}
				// A rectangle with zero width or height cannot hold a linear gradient, so such a
				// call falls back to a solid brush.
				if (HasGradient && r.Width > 0 && r.Height > 0)
				{
					// Each gradient end is blended with BlendColor by its own amount: the start
					// uses EffectiveBlend and the end uses EffectiveBlendGradient.
					backBrush = CreateBrush(BlendColors(255, BlendColor, this.BackColor, EffectiveBlend), BlendColors(255, BlendColor, BackColorGradient, EffectiveBlendGradient), r, BackgrodunGradientMode);
				}
				else if (EffectiveBlend != 0f && !BackColor.IsEmpty)
				{
					backBrush = CreateSolidBrush(BlendColors(255, BlendColor, BackColor, EffectiveBlend));
				}
				else
					backBrush = CreateSolidBrush(BackColor);
			}
			return backBrush;
		}

		/// <summary>
		/// color1 is weighted by blend and color2 by 1 - blend, with each channel cut to an
		/// integer. For example, an R of 255 against 0 at a blend of 0.25 gives 63. If either color
		/// is Empty, the other one is returned unchanged.
		/// </summary>
		Color BlendColors(int a, Color color1, Color color2, float blend) 
		{
			if (color1 == Color.Empty) 
				return color2;
			if (color2 == Color.Empty) 
				return color1;

			int r = (int) (color1.R * blend + color2.R * (1.0f - blend));
			int g = (int) (color1.G * blend + color2.G * (1.0f - blend));
			int b = (int) (color1.B * blend + color2.B * (1.0f - blend));
			return Color.FromArgb(a, r, g, b);
		}

		internal int Alpha
		{
			get
			{
				return 255;
			}
		}

		/// <summary>
		/// c is used only when foreColor is Empty, and only on the first call, because the brush is
		/// cached after that.
		/// </summary>
		internal Brush GetForeBrush(Color c) 
		{
			if (foreBrush == null)
			{
				if (foreColor != Color.Empty)
					foreBrush = new SolidBrush(foreColor);
				else 
					foreBrush = new SolidBrush(c);
			}
			return foreBrush;
		}

		internal PredefinedStyle StyleKind
		{
			get
			{
				return predefinedStyle;
			}
		}

		private Color DefaultForeColor
		{
			get
			{
				// Selected and Trailing get system colors; every other style returns Empty, so
				// GetForeBrush falls back to the caller's color.
				switch (predefinedStyle)
				{
					case (PredefinedStyle.Selected):
						return SystemColors.HighlightText;

					case (PredefinedStyle.Trailing):
						return SystemColors.GrayText;

					default:
						return Color.Empty;
				}
			}
		}

		/// <summary>
		/// Indicates the percentage of the BlendColor to blend with the BackColor.
		/// </summary>
		[DefaultValue(-1.0F)]
		[Description("Indicates the percentage of the BlendColor to blend with the BackColor.")]
		public float Blend 
		{
			get
			{
				return blend;
			}
			set
			{
				// Valid values are 0 through 1, or -1 to return to the inherited blend; for
				// example 1.5 throws.
				if (((value < 0F) || (value > 1F)) && (value != -1F))
				{
					throw new ArgumentOutOfRangeException();
				}
				if (value != this.blend)
				{
					this.blend = value;
					this.InvalidateCalendar();
				}
			}
		}

		/// <summary>
		/// Indicates the percentage of the BlendColor to blend with the BackColorGradient.
		/// </summary>
		[DefaultValue(-1.0F)]
		[Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient.")]
		public float BlendGradient 
		{
			get
			{
				return blendGradient;
			}
			set
			{
				if (((value < 0F) || (value > 1F)) && (value != -1F))
				{
					throw new ArgumentOutOfRangeException();
				}
				if (value != this.blendGradient)
				{
					this.blendGradient = value;
					this.InvalidateCalendar();
				}
			}
		}

		internal float EffectiveBlend
		{
			get
			{
				// The order of resolution is: the explicit value, then the Calendar's
				// DefaultBlend, then the ControlStyle hover blends for flat, non-Office2003 Hot,
				// Pressed or Selected styles, and otherwise 0.
				if (blend == -1F)
				{
					if (Calendar != null) 
						return Calendar.DefaultBlend;

					if (owner != null && owner is ControlStyle) 
					{
						ControlStyle cs = owner as ControlStyle;
						if (cs.VisualStyle != VisualStyle.Office2003 && cs.IsFlat) 
						{
							if (predefinedStyle == PredefinedStyle.Hot) 
								return cs.HoverBlend;
							if (predefinedStyle == PredefinedStyle.Pressed || predefinedStyle == PredefinedStyle.Selected) 
								return cs.HoverSelectedBlend;
						}
					}

					return 0f;
				}
				return blend;
			}
		}

		internal float EffectiveBlendGradient
		{
			get
			{
				// Unlike EffectiveBlend, this value never consults a ControlStyle owner.
				if (blendGradient == -1F)
				{
					if (Calendar != null)
						return Calendar.DefaultBlend;
					return 0;
				}
				return blendGradient;
			}
		}

		internal Color BlendColor
		{
			get
			{
				// The order is the Calendar's blend color, then the owning ControlStyle's hover
				// blend color, then the system window color.
				if (Calendar != null)
					return Calendar.BlendColor;
				if (OwnerControlStyle != null)
					return OwnerControlStyle.HoverBlendColor;
				return SystemColors.Window;
			}
		}

		internal Color GetBlendedBackColor()
		{
			// Empty is returned unchanged only when there is also no blend; an empty back color
			// with a non-zero blend yields BlendColor itself, because BlendColors returns the
			// non-empty color.
			if (BackColor.IsEmpty && EffectiveBlend == 0f)
				return BackColor;

			Color result = BlendColors(Alpha, BlendColor, BackColor, EffectiveBlend);
			return result;
		}

		private ControlStyle OwnerControlStyle
		{
			get
			{
				if (owner != null && owner is ControlStyle)
					return owner as ControlStyle;
				return null;
			}
		}

		internal void ApplyVisualStyle(VisualStyle vs)
		{
			// Every default is cleared first, so styles that no case handles, such as None or
			// Trailing, end up with Empty defaults.
			defaultBackColor = Color.Empty;
			defaultBackColorGradient = Color.Empty;
			defaultGradientMode = BackgroundGradientMode.Empty;

			if (vs == VisualStyle.Office2003)
			{
				switch (predefinedStyle)
				{
					case (PredefinedStyle.Button):
					case (PredefinedStyle.Header):
						// Buttons and headers get a vertical gradient that ends in the system
						// control color.
						defaultBackColor = PaintHelper.BlendColors(SystemColors.Control, SystemColors.Window, 0.25f);
						defaultBackColorGradient = SystemColors.Control;
						defaultGradientMode = BackgroundGradientMode.Vertical;
						break;
					case (PredefinedStyle.Hot):
						Color c1 = PaintHelper.BlendColors(SystemColors.Control, SystemColors.Highlight, 0.1f);
						Color c2 = PaintHelper.BlendColors(c1, SystemColors.Window, 0.33f);
						// Luminance is the mean of the three channels divided by 255; for example,
						// (230, 230, 230) gives about 0.902, which passes the 0.85 test.
						float luminance = (c2.R + c2.G + c2.B) / 3.0F / 255.0F;
						// if the "desired" color tends to be almost white: this means the luminance is >= 0.85f
						// so make it more "dark/black" and then lighten it by mixing with the window color.
						if (luminance >= 0.85f)
						{
							// With a luminance of 0.902, mix is 0.452, so 1 - mix (0.548) is
							// passed as the weight when c1 is mixed with black, before the result
							// is blended with the window color.
							float mix = luminance - 0.45f;
							defaultBackColor = PaintHelper.BlendColors(PaintHelper.BlendColors(c1, Color.Black, 1 - mix), SystemColors.Window, (float) 0.33);
						}
						else
							defaultBackColor = c2;
						defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					case (PredefinedStyle.Pressed):
					case (PredefinedStyle.Selected):
						defaultBackColor = PaintHelper.BlendColors(SystemColors.Highlight, SystemColors.Window, 0.5F);
						defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					case (PredefinedStyle.Trailing):
						break;
				}
			}
			else
			{
				switch (predefinedStyle)
				{
					case (PredefinedStyle.Button):
					case (PredefinedStyle.Header):
						// No gradient mode is set here, so HasGradient stays false for buttons and
						// headers outside Office2003.
						if (OwnerControlStyle != null)
						{
							this.defaultBackColor = OwnerControlStyle.ControlColor;
						}
						else
						{
							this.defaultBackColor = SystemColors.Control;
						}
						break;
					case (PredefinedStyle.Pressed):
					case (PredefinedStyle.Selected):
						if (OwnerControlStyle != null)
						{
							this.defaultBackColor = OwnerControlStyle.HoverBaseColor;
						}
						else
						{
							this.defaultBackColor = SystemColors.Highlight;
						}
						defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					case (PredefinedStyle.Hot):
						if (OwnerControlStyle != null)
						{
							defaultBackColor = OwnerControlStyle.HoverBaseColor;
						}
						else
						{
							this.defaultBackColor = SystemColors.Highlight;
						}
						defaultGradientMode = BackgroundGradientMode.Solid;
						break;
				}
			}
		}

	}
}
