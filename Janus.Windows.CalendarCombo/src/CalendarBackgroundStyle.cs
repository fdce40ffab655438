using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;

namespace Janus.Windows.CalendarCombo
{
	internal struct DateRange
	{
		public System.DateTime lowerDate; public System.DateTime upperDate; internal DateRange(System.DateTime Start, System.DateTime End)
		{ lowerDate = Start; this.upperDate = End; }
		/// <summary>
		/// A range is incomplete when either end is still DateTime.MinValue.
		/// </summary>
		internal bool IsIncomplete() { if (lowerDate == System.DateTime.MinValue) { return true; } if (this.upperDate == System.DateTime.MinValue) { return true; } return false; }
	}

	/// <summary>
	/// Represents the background fill style of a Day, DayHeader, or WeekNumber.
	/// </summary>
	/// <remarks>
	/// The 'Effective' properties represent the rendered value of a property after applying any base style properties.
	/// </remarks>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public partial class CalendarBackgroundStyle
	{
		internal ICalendarStyleOwner owner;
		private Color backColor;
		private Color backColorGradient;
		private BackgroundGradientMode gradientMode;
		private Brush cachedBrush;
		private PredefinedStyle predefinedStyle;
		/// <summary>
		/// Resolves the unset blends against the calendar now, so the copy, which has no owner,
		/// keeps the values it would render with.
		/// </summary>
		internal static CalendarBackgroundStyle CreateEffective(CalendarBackgroundStyle style)
		{
			// The copy constructor leaves owner null, so the effective blends must be read from
			// the source style, not the result.
			CalendarBackgroundStyle result = new CalendarBackgroundStyle(style); result.blend = style.EffectiveBlend; result.blendGradient = style.EffectiveBlendGradient; return result;
		}
		/// <summary>
		/// Initializes a new instance of a CalendarBackgroundStyle object.
		/// </summary>
		public CalendarBackgroundStyle() : this(PredefinedStyle.None) { }
		private float opacity = 1.0f;
		private float blend = -1.0f;
		private float blendGradient = -1.0f;
		/// <summary>
		/// The predefined style must be set before Reset, since Reset reads DefaultBackColor, which
		/// depends on it.
		/// </summary>
		internal CalendarBackgroundStyle(PredefinedStyle predefinedStyle)
		{
			this.predefinedStyle = predefinedStyle;
			Reset();
		}
		internal CalendarBackgroundStyle(ICalendarStyleOwner owner, PredefinedStyle predefinedStyle)
		{
			this.owner = owner;
			this.predefinedStyle = predefinedStyle;
			Reset();
		}
		/// <summary>
		/// Gets the Calendar this CalendarBackgroundStyle belongs to.
		/// </summary>
		[Browsable(false)]
		public Calendar Calendar
		{
			get // Get the value of the member property.
			{
				if (this.owner == null)
				{ return null; }
				else
				{ return this.owner.Calendar; }
			}
		}
		/// <summary>
		/// Resets all the property values of this CalendarBackgroundStyle to their default values.
		/// </summary>
		public void Reset()
		{
			this.backColor = this.DefaultBackColor;
			this.opacity = 1.0f;
			this.blend = -1.0f;
			this.blendGradient = -1.0f;
			this.backColorGradient = Color.Empty;
			this.gradientMode = BackgroundGradientMode.Empty;
			InvalidateCalendar();
		}
		/// <summary>
		/// Indicates whether or not any of the properties of the CalendarBackgroundStyle have been changed from their default values.
		/// </summary>
		/// <returns>Returns true if any of the properties have changed from their default values; otherwise, returns false.</returns>
		public bool ShouldSerialize()
		{
			if (this.backColor != this.DefaultBackColor) { return true; }
			if (this.opacity != 1.0f) { return true; }
			if (this.blend != -1.0f) { return true; }
			if (this.blendGradient != -1.0f) { return true; }
			if (this.backColorGradient != Color.Empty) { return true; }
			if (this.gradientMode != BackgroundGradientMode.Empty) { return true; }
			return false;
		}
		internal bool IsEffectivelyEmpty
		{
			get
			{
				// A predefined style owned directly by a Calendar always counts as non-empty, so
				// its defaults still take part even when no property was changed.
				if ((this.predefinedStyle != PredefinedStyle.None) && (this.owner is Calendar)) { return false; }
				return this.IsEmpty;
			}
		}
		/// <summary>
		/// Opacity is not checked here, so a style differing only in opacity counts as empty and is
		/// skipped by ApplyStyle and ApplyFormat.
		/// </summary>
		internal bool IsEmpty
		{
			get
			{
				if (this.backColor != this.DefaultBackColor) { return false; }
				if (this.blend != -1.0f) { return false; }
				if (this.backColorGradient != Color.Empty) { return false; }
				if (this.gradientMode != BackgroundGradientMode.Empty) { return false; }
				if (this.blendGradient != -1.0f) { return false; }
				return true;
			}
		}
		/// <summary>
		/// Initializes a new instance of a CalendarBackgroundStyle object.
		/// </summary>
		/// <param name="baseStyle">The CalendarBackgroundStyle to cascade properties from</param>
		public CalendarBackgroundStyle(CalendarBackgroundStyle baseStyle)
		{
			this.predefinedStyle = PredefinedStyle.None;
			this.backColor = baseStyle.backColor;
			this.opacity = baseStyle.opacity;
			this.blend = baseStyle.blend;
			this.blendGradient = baseStyle.blendGradient;
			this.backColorGradient = baseStyle.backColorGradient;
			this.gradientMode = baseStyle.gradientMode;
		}
		internal float Opacity
		{
			get { return this.opacity; }
			set
			{
				// Opacity must stay within 0..1; unlike Blend it has no unset value.
				if ((value < 0.0f) || (value > 1.0f))
				{ throw new ArgumentOutOfRangeException(); }
				this.opacity = value;
			}
		}
		internal CalendarBackgroundStyle ApplyFormat(CalendarFormatStyle format)
		{
			if (format == null)
			{ return this; }
			// An empty, non-predefined format changes nothing, so this instance is returned
			// without a copy.
			if ((format.StyleKind == PredefinedStyle.None) && (format.IsEmpty))
			{ return this; }
			// Properties still at their unset values (opacity 1, blend -1, empty colours and mode)
			// do not override; only set values replace those of the copy.
			CalendarBackgroundStyle result = new CalendarBackgroundStyle(this);
			if (format.Opacity != 1.0f)
			{ result.opacity = format.Opacity; }
			if (!format.BackColor.IsEmpty)
			{ result.backColor = format.BackColor; }
			if (format.Blend != -1.0f)
			{ result.blend = format.Blend; }
			if (format.BlendGradient != -1.0f)
			{ result.blendGradient = format.BlendGradient; }
			if (format.BackColorGradient != Color.Empty)
			{ result.backColorGradient = format.BackColorGradient; }
			if (format.BackgrodunGradientMode != BackgroundGradientMode.Empty)
			{ result.gradientMode = format.BackgrodunGradientMode; }
			return result;
		}
		internal CalendarBackgroundStyle ApplyStyle(CalendarBackgroundStyle style)
		{
			if (style == null)
			{ return this; }
			// Same cascade as ApplyFormat: only the set properties of the given style override the
			// copy of this one.
			if ((style.predefinedStyle == PredefinedStyle.None) && (style.IsEmpty))
			{ return this; }
			CalendarBackgroundStyle result = new CalendarBackgroundStyle(this);
			if (style.opacity != 1.0f)
			{ result.opacity = style.opacity; }
			if (!style.BackColor.IsEmpty)
			{ result.backColor = style.BackColor; }
			if (style.blend != -1.0f)
			{ result.blend = style.blend; }
			if (style.blendGradient != -1.0f)
			{ result.blendGradient = style.blendGradient; }
			if (style.backColorGradient != Color.Empty)
			{ result.backColorGradient = style.backColorGradient; }
			if (style.gradientMode != BackgroundGradientMode.Empty)
			{ result.gradientMode = style.gradientMode; }
			return result;
		}
		/// <summary>
		/// The background color of this CalendarBackgroundStyle.
		/// </summary>
		[Description("The background color of this CalendarBackgroundStyle.")]
		public Color BackColor
		{
			get // Get the value of the member property.
			{ return this.backColor; }
			set // Sets the value of the member property.
			{
				if (value != this.backColor)
				{ this.backColor = value; InvalidateCalendar(); }
			}
		}
		/// <summary>
		/// Specifies the background color used in a linear gradient pathern.
		/// </summary>
		[Description("Specifies the background color used in a linear gradient pathern.")]
		public Color BackColorGradient
		{
			get // Get the value of the member property.
			{ return this.backColorGradient; }
			set // Sets the value of the member property.
			{
				if (value != this.backColorGradient)
				{ this.backColorGradient = value; InvalidateCalendar(); }
			}
		}
		/// <summary>
		/// Resets BackColorGradient to its default value.
		/// </summary>
		public void ResetBackColorGradient()
		{ this.BackColorGradient = Color.Empty; }
		/// <summary>
		/// Indicates whether or not BackColorGradient has changed from its default value.
		/// </summary>
		/// <returns>Returns true if the BackColorGradient has changed from its default value; otherwise, returns false.</returns>
		public bool ShouldSerializeBackColorGradient() { return !this.backColorGradient.IsEmpty; }
		/// <summary>
		/// Specifies if a linear gradient will be applied and its direction.
		/// </summary>
		[DefaultValue(BackgroundGradientMode.Empty)]
		[Description("Specifies if a linear gradient will be applied and its direction.")]
		public BackgroundGradientMode BackgrodunGradientMode
		{
			get // Get the value of the member property.
			{ return this.gradientMode; }
			set // Sets the value of the member property.
			{
				if (this.gradientMode != value)
				{ this.gradientMode = value; InvalidateCalendar(); }
			}
		}
		/// <summary>
		/// Resets the BackColor property to its default value.
		/// </summary>
		public void ResetBackColor()
		{ this.BackColor = this.DefaultBackColor; }
		/// <summary>
		/// Indicates whether or not the BackColor property has been modified from its default value.
		/// </summary>
		/// <returns>Returns true if the BackColor has been changed from its default value; otherwise, returns false.</returns>
		public bool ShouldSerializeBackColor() { return !backColor.Equals(this.DefaultBackColor); }
		private Brush CreateSolidBrush(Color color) { return new SolidBrush(color); }
		private Brush CreateGradientBrush(Color color, Color gradientColor, Rectangle bounds, BackgroundGradientMode mode)
		{
			switch (mode)
			{
				case BackgroundGradientMode.Solid:
					return new SolidBrush(color);
				case BackgroundGradientMode.Diagonal:
					return new LinearGradientBrush(bounds, color, gradientColor, 45.0f);
				case BackgroundGradientMode.DiagonalBackward:
					return new LinearGradientBrush(bounds, color, gradientColor, 135.0f);
				case BackgroundGradientMode.Horizontal:
					return new LinearGradientBrush(bounds, color, gradientColor, 0.0f);
				case BackgroundGradientMode.Vertical:
					return new LinearGradientBrush(bounds, color, gradientColor, 90.0f);
				default:
					return new SolidBrush(color);
			}
		}
		private void InvalidateCalendar()
		{ if (this.Calendar != null) { this.Calendar.Invalidate(); } }
		/// <summary>
		/// Drops the cached brush so the next GetBrush builds a new one, for example after a colour
		/// change.
		/// </summary>
		internal void DisposeBrush()
		{
			if (this.cachedBrush != null)
			{
				this.cachedBrush.Dispose();
				this.cachedBrush = null;
			}
		}
		private bool HasGradient
		{
			// Solid is excluded so a Solid mode still uses the cached solid brush path.
			get { return ((this.gradientMode != BackgroundGradientMode.Empty) && (this.gradientMode != BackgroundGradientMode.Solid)); }
		}
		internal Brush GetBrush(Rectangle bounds, int alpha)
		{
			// A solid brush is reused across calls, but a gradient brush depends on bounds, so it
			// is rebuilt on every call while a gradient mode is set.
			if ((this.cachedBrush == null) || this.HasGradient)
			{
				if (this.cachedBrush != null)
				{
					this.cachedBrush.Dispose();
					this.cachedBrush = null;
				}
				// LinearGradientBrush cannot be built over an empty rectangle, so zero-width or
				// zero-height bounds fall through to a solid brush.
				if (this.HasGradient && ((bounds.Width > 0) && (bounds.Height > 0)))
				{
					this.cachedBrush = this.CreateGradientBrush(BlendColors(alpha, EffectiveBlendColor, this.backColor, EffectiveBlend), BlendColors(alpha, EffectiveBlendColor, this.backColorGradient, EffectiveBlendGradient), bounds, this.gradientMode);
				}
				else if ((EffectiveBlend != 0) && (!this.backColor.IsEmpty))
				{
					this.cachedBrush = this.CreateSolidBrush(BlendColors(alpha, EffectiveBlendColor, this.backColor, EffectiveBlend));
				}
				else
				{ this.cachedBrush = this.CreateSolidBrush(this.backColor); }
			}
			return this.cachedBrush;
		}
		private Color BlendColors(int alpha, Color blendColor, Color baseColor, float amount)
		{
			// An empty colour on either side means there is nothing to mix, so the other colour is
			// returned unchanged.
			if (blendColor == Color.Empty)
			{ return baseColor; }
			if (baseColor == Color.Empty)
			{ return blendColor; }

			// Linear mix weighted by amount; for example blend R 255, base R 0 and amount 0.25
			// give (int)(63.75) = 63. The result takes the given alpha, not either colour's alpha.
			int red = (int) ((blendColor.R * amount) + (baseColor.R * (1.0f - amount)));
			int green = (int) ((blendColor.G * amount) + (baseColor.G * (1.0f - amount)));
			int blue = (int) ((blendColor.B * amount) + (baseColor.B * (1.0f - amount)));
			return Color.FromArgb(alpha, red, green, blue);
		}
		internal int Alpha
		{
			get { return 0xff; }
		}
		internal PredefinedStyle PredefinedStyle
		{
			get { return this.predefinedStyle; }
		}
		/// <summary>
		/// Header and Selected styles default to system colours; all others default to Color.Empty,
		/// which means no fill colour of their own.
		/// </summary>
		private Color DefaultBackColor
		{
			get
			{
				switch (this.predefinedStyle)
				{
					case PredefinedStyle.Header:
						return SystemColors.Control;
					case PredefinedStyle.Selected:
						return SystemColors.Highlight;
					default:
						return Color.Empty;
				}
			}
		}
		/// <summary>
		/// Indicates the percentage of the <see cref="Janus.Windows.CalendarCombo.Calendar.BlendColor">BlendColor</see> to blend with the <see cref="Janus.Windows.CalendarCombo.CalendarBackgroundStyle.BackColor">BackColor</see>.
		/// </summary>
		[DefaultValue(-1.0f)]
		[Description("Indicates the percentage of the BlendColor to blend with the BackColor.")]
		public float Blend
		{
			get // Get the value of the member property.
			{ return this.blend; }
			set // Sets the value of the member property.
			{
				if ((value < 0.0f) || (value > 1.0f))
				{
				    // -1 is accepted outside the 0..1 range because it is the "unset" marker;
				    // EffectiveBlend then falls back to the calendar's DefaultBlend, or 0 with no
				    // calendar.
				    if (value != -1.0f)
				    {
				        throw new ArgumentOutOfRangeException();
				    }
				}
			    if (value != this.blend)
				{ this.blend = value; InvalidateCalendar(); }
			}
		}
		/// <summary>
		/// Indicates the percentage of the BlendColor to blend with the <see cref="Janus.Windows.CalendarCombo.CalendarBackgroundStyle.BackColorGradient">BackColorGradient</see>.
		/// </summary>
		[Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient.")]
		[DefaultValue(-1.0f)]
		public float BlendGradient
		{
			get // Get the value of the member property.
			{ return this.blendGradient; }
			set // Sets the value of the member property.
			{
				if ((value < 0.0f) || (value > 1.0f))
				{
				    // As with Blend, -1 means unset and defers to the calendar's DefaultBlend
				    // through EffectiveBlendGradient.
				    if (value != -1.0f)
				    {
				        throw new ArgumentOutOfRangeException();
				    }
				}
			    if (value != this.blendGradient)
				{ this.blendGradient = value; InvalidateCalendar(); }
			}
		}
		internal float EffectiveBlend
		{
			get
			{
				if (this.blend == -1.0f)
				{
					if (this.Calendar != null)
					{ return this.Calendar.DefaultBlend; }
					return 0.0f;
				}
				return this.blend;
			}
		}
		internal float EffectiveBlendGradient
		{
			get
			{
				if (this.blendGradient == -1.0f)
				{
					if (this.Calendar != null)
					{ return this.Calendar.DefaultBlend; }
					return 0.0f;
				}
				return this.blendGradient;
			}
		}
		/// <summary>
		/// Without a calendar, blending is done toward the system window colour.
		/// </summary>
		internal Color EffectiveBlendColor
		{
			get
			{
				if (this.Calendar != null)
				{ return this.Calendar.BlendColor; }
				return SystemColors.Window;
			}
		}
		/// <summary>
		/// An empty back colour with no blend is returned as empty so callers can tell no fill
		/// applies.
		/// </summary>
		internal Color GetEffectiveBackColor()
		{
			if ((this.backColor.IsEmpty) && (EffectiveBlend == 0))
			{ return this.backColor; }
			Color color = this.BlendColors(this.Alpha, EffectiveBlendColor, this.backColor, EffectiveBlend);
			return color;
		}
	}
}
