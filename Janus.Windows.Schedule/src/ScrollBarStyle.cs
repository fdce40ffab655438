/*
 * Holds the colors, blend weights and button appearance used to draw scroll bar buttons, arrows
 * and thumbs when no visual style is used. Each color has a lazily created GDI+ pen or brush that
 * stays cached until a change handler disposes it. Changing the control color recalculates the
 * dark and light shades from it, and those setters clear their own cached objects in turn. Every
 * change ends by telling the owning ScrollableBase, if there is one, that the style changed. The
 * painting methods read the cached pens and brushes, and some overloads swap in short-lived pens
 * for one call and then restore the cached ones.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Defines Schedule buttons style when a VisualStyle is not used.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public partial class ScrollBarStyle : IJanusXmlLayoutsSupport
	{
		private Appearance buttonAppearance = Appearance.Light3D;
		private Color controlColor = SystemColors.Control;
		/// <summary>
		/// Created on first GetControlBrush call and disposed whenever the control color changes or
		/// Dispose runs.
		/// </summary>
		private SolidBrush controlBrush = null;
		internal Color controlTextColor = SystemColors.ControlText;
		private Color scrollBarColor = SystemColors.ScrollBar;

		private Color controlLightColor = SystemColors.ControlLight;
		private Color controlLightLightColor = SystemColors.ControlLightLight;
		private Color controlDarkColor = SystemColors.ControlDark;
		private Color controlDarkDarkColor = SystemColors.ControlDarkDark;
		private Color backgroundBrushColor = SystemColors.Window;
		private Color hoverBlendColor = SystemColors.Window;
		/// <summary>
		/// Weight of hoverBlendColor against hoverBaseColor in the hover fill; hoverSelectedBlend
		/// plays the same role for the captured state.
		/// </summary>
		private float hoverBlend = 0.667f;
		private Color hoverBaseColor = SystemColors.Highlight;
		private float hoverSelectedBlend = 0.5f;

		/// <summary>
		/// May be null when the parameterless constructor is used; IsThemed, ChangingStyle,
		/// GetLightLightPen and the flat and popup paint paths each check for that case.
		/// </summary>
		private ScrollableBase owner;

		internal ScrollBarStyle(ScrollableBase owner)
		{
			this.owner = owner;
		}

		/// <summary>
		/// With no owner, change notifications go nowhere and IsThemed reports true.
		/// </summary>
		internal ScrollBarStyle()
		{
		}

		/// <summary>
		/// Every change handler ends here, so the owner hears about each effective change;
		/// assigning a value equal to the current one does not reach this call.
		/// </summary>
		private void ChangingStyle()
		{
			if (owner != null)
				owner.ChangingStyle();
		}

		#region Public members

		/// <summary>
		/// Determines the apperance of the buttons of the scroll bar.
		/// </summary>
		[DefaultValue(Appearance.Light3D)]
		[Description("Determines the appearance of the buttons of the scroll bar.")]
		public Appearance ButtonAppearance
		{
			get 
			{
				return this.buttonAppearance;
			}
			set
			{
				// Rejects integer values cast to Appearance that match no named member.
				if (!Enum.IsDefined(typeof(Appearance), value))
					throw new InvalidEnumArgumentException();

				if (value != this.buttonAppearance)
				{
					this.buttonAppearance = value;
					
					this.ChangingStyle();
				}
			}
		}

		/// <summary>
		/// True when themed drawing is active or the appearance is Flat, FlatBorderless or PopUp;
		/// Regular and Light3D unthemed return false.
		/// </summary>
		internal bool ShouldFill()
		{
			if (this.IsThemed() || this.buttonAppearance == Appearance.Flat || this.buttonAppearance == Appearance.FlatBorderless
				|| this.buttonAppearance == Appearance.PopUp)
				return true;

			return false;
		}

		/// <summary>
		/// Narrower than ShouldFill: PopUp and themed states do not count here.
		/// </summary>
		internal bool IsGenericLooking()
		{
			if (this.buttonAppearance == Appearance.Flat || this.buttonAppearance == Appearance.FlatBorderless)
				return true;
			else
				return false;
		}

		/// <summary>
		/// Themed only when the owner has ScrollBars in its ThemedAreas and a theme is active; a
		/// missing owner counts as themed.
		/// </summary>
		internal bool IsThemed()
		{
			return this.owner == null || ((this.owner.ThemedAreas & ThemedArea.ScrollBars) != 0 && ThemeRenderer.IsThemeActive(false));
		}

		/// <summary>
		/// Empty colors and any alpha below 255 throw, so every color set through a property is
		/// fully opaque.
		/// </summary>
		private void CheckColorArgument(Color value)
		{
			if (value.IsEmpty || value.A != 255)
				throw new ArgumentException();
		}

		#region ControlColor
		/// <summary>
		/// Specifies the background color for the buttons in the ScrollBar.
		/// </summary>
		[Description("The background color of the buttons of the ScrollBar.")]
		public Color ControlColor
		{
			get
			{ 
				return this.controlColor;
			}
			set
			{
				// Validation runs before the equality test, so an invalid value throws even when
				// it matches nothing.
				this.CheckColorArgument(value);

				if (value != this.controlColor)
				{
					this.controlColor = value;

					this.OnControlColorChanged();
				}
			}
		}

		/// <summary>
		/// Indicates if the ControlColor property changed from the defult value.
		/// </summary>
		/// <returns>True of the value changed.</returns>
		public bool ShouldSerializeControlColor()
		{
			// Used with ResetControlColor by designers; the value is compared with the current
			// system Control color, not a fixed value.
			return this.controlColor != SystemColors.Control;
		}

		public void ResetControlColor()
		{
			this.ControlColor = SystemColors.Control;
		}

		/// <summary>
		/// Order matters: the shade setters run first, so their handlers drop the pens built from
		/// the old shades before the background brush is discarded and the owner is notified.
		/// </summary>
		private void OnControlColorChanged()
		{
			if (this.controlBrush != null)
			{
				this.controlBrush.Dispose();
				this.controlBrush = null;
			}

			// The shades come from ControlPaint, so setting ControlColor also overwrites any
			// values set directly on ControlDarkColor, ControlDarkDarkColor or ControlLightColor.
			this.ControlDarkColor = ControlPaint.Dark(this.controlColor);
			this.ControlDarkDarkColor = ControlPaint.DarkDark(this.controlColor);

			this.ControlLightColor = ControlPaint.Light(this.controlColor);
			// Written to the field directly, so OnControlLightLightColorChanged does not run for
			// this shade here.
			this.controlLightLightColor = ControlPaint.LightLight(this.controlColor);

			// The checkerboard background brush mixes controlColor with the light-light shade, so
			// it must be rebuilt.
			this.OnScrollBarColorChanged();

			this.ChangingStyle();
		}

		/// <summary>
		/// The returned brush is owned by this object; callers must not dispose it.
		/// </summary>
		internal SolidBrush GetControlBrush()
		{
			if (this.controlBrush == null)
				this.controlBrush = new SolidBrush(this.controlColor);

			return this.controlBrush;
		}
		#endregion

		#region ControlTextColor
		/// <summary>
		/// Specifies the foreground color for the buttons in the ScrollBar.
		/// </summary>
		[Description("The foreground color of the buttons of the ScrollBar.")]
		public Color ControlTextColor
		{
			get
			{
				return this.controlTextColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.controlTextColor != value)
				{
					this.controlTextColor = value;

					this.OnControlTextColorChanged();
				}
			}
		}

		/// <summary>
		/// Indicates if the ControlTextColor property changed from the defult value.
		/// </summary>
		/// <returns>True of the value changed.</returns>
		public bool ShouldSerializeControlTextColor()
		{
			return this.controlTextColor != SystemColors.ControlText;
		}

		public void ResetControlTextColor()
		{
			this.ControlTextColor = SystemColors.ControlText;
		}

		/// <summary>
		/// Drops the arrow brush and pen so the next getter call builds them with the new text
		/// color.
		/// </summary>
		private void OnControlTextColorChanged()
		{
			if (this.controlTextArrowsBrush != null)
			{
				this.controlTextArrowsBrush.Dispose();
				this.controlTextArrowsBrush = null;
			}
			if (this.controlTextArrowsPen != null)
			{
				this.controlTextArrowsPen.Dispose();
				this.controlTextArrowsPen = null;
			}

			this.ChangingStyle();
		}

		private Brush controlTextArrowsBrush;
		/// <summary>
		/// Built lazily from controlTextColor and cached until the text color changes or Dispose
		/// runs.
		/// </summary>
		internal Brush GetControlTextArrowBrush()
		{
			if(this.controlTextArrowsBrush == null)
				this.controlTextArrowsBrush = new SolidBrush(controlTextColor);

			return this.controlTextArrowsBrush;
		}

		private Pen controlTextArrowsPen;
		internal Pen GetControlTextArrowPen()
		{
			if(this.controlTextArrowsPen == null)
				this.controlTextArrowsPen = new Pen(this.controlTextColor);

			return this.controlTextArrowsPen;
		}

		#endregion

		#region ScrollBarColor

		/// <summary>
		/// Specifies the background color for the ScrollBar.
		/// </summary>
		[Description("The background color of the ScrollBar.")]
		public Color ScrollBarColor
		{
			get
			{
				return this.scrollBarColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.scrollBarColor != value)
				{
					this.scrollBarColor = value;

                    this.OnScrollBarColorChanged();
				}
			}
		}

		/// <summary>
		/// Indicates if the ScrollBarColor property changed from the defult value.
		/// </summary>
		/// <returns>True of the value changed.</returns>
		public bool ShouldSerializeScrollBarColor()
		{
			return this.scrollBarColor != SystemColors.ScrollBar;
		}

		public void ResetScrollBarColor()
		{
			this.ScrollBarColor = SystemColors.ScrollBar;
		}

		private Brush backgroundBrush;
		/// <summary>
		/// Chooses between a dithered pattern and a plain fill. The pattern is used when the scroll
		/// bar color has the same ARGB as the control color, or still equals the
		/// SystemColors.ScrollBar value; otherwise a solid brush of scrollBarColor is used.
		/// </summary>
		internal Brush GetBackgroundBrush()
		{
			if (this.backgroundBrush == null)
			{
				// The first test compares raw ARGB values; the second uses Color equality, which
				// also takes into account whether the color is the named system color.
				if (this.scrollBarColor.ToArgb() == this.controlColor.ToArgb() || this.scrollBarColor.Equals(SystemColors.ScrollBar))
				{
					// Fills an 8x8 checkerboard: pixel (x, y) gets controlColor when x + y is even
					// and the light-light shade otherwise, e.g. (0,0) control, (0,1) light-light,
					// (1,0) light-light.
					Bitmap image = new Bitmap(8, 8);
					for (int i = 0; i < image.Width; i += 2)
					{
						for (int j = 0; j < image.Height; j++)
						{
							try
							{
								if (j % 2 == 0)
									image.SetPixel(i, j, this.controlColor);
								else
									image.SetPixel(i, j, this.controlLightLightColor);
							}
							catch
							{
							}
						}
					}
					// Odd columns repeat the even-column pattern with the two colors swapped,
					// completing the checkerboard.
					for (int i = 1; i < image.Width; i += 2)
					{
						for (int j = 0; j < image.Height; j++)
						{
							try
							{
								if (j % 2 == 0)
									image.SetPixel(i, j, this.controlLightLightColor);
								else
									image.SetPixel(i, j, this.controlColor);
							}
							catch
							{
							}
						}
					}
					// The texture brush tiles the 8x8 image over whatever area it fills; the
					// bitmap is disposed once the brush has been built from it.
					this.backgroundBrush = new TextureBrush(image);
					image.Dispose();
					image = null;
				}
				else
					this.backgroundBrush = new SolidBrush(this.scrollBarColor);
			}

			return this.backgroundBrush;
		}

		/// <summary>
		/// Shared by several handlers because the background brush depends on scrollBarColor,
		/// controlColor and the light-light shade.
		/// </summary>
		private void OnScrollBarColorChanged()
		{
			if (this.backgroundBrush != null)
			{
				this.backgroundBrush.Dispose();
				this.backgroundBrush = null;
			}

			this.ChangingStyle();
		}

		#endregion			//ScrollBarColor

		#region ControlLightColor
		/// <summary>
		/// Internal and not serialized; normally set only from OnControlColorChanged as
		/// ControlPaint.Light of the control color.
		/// </summary>
		internal Color ControlLightColor
		{
			get
			{
				return this.controlLightColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.controlLightColor != value)
				{
					this.controlLightColor = value;

					this.OnControlLightColorChanged();
				}
			}
		}

		private Pen controlLightPen;
		internal Pen GetControlLightPen()
		{
			if (this.controlLightPen == null)
				this.controlLightPen = new Pen(this.controlLightColor);

			return this.controlLightPen;
		}

		private void OnControlLightColorChanged()
		{
			if (this.controlLightPen != null)
			{
				this.controlLightPen.Dispose();
				this.controlLightPen = null;
			}

			this.ChangingStyle();
		}
		#endregion

		#region ControlLightLightColor
		internal Color ControlLightLightColor
		{
			get
			{
				return this.controlLightLightColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.controlLightLightColor != value)
				{
					this.controlLightLightColor = value;

					this.OnControlLightLightColorChanged();
				}
			}
		}
		private Pen lightLightPen;
		/// <summary>
		/// Despite its name, the pen takes the owner's FlatBorderColor, or the dark shade of the
		/// control color when there is no owner. It is built once and released only by Dispose.
		/// </summary>
		internal Pen GetLightLightPen()
		{
			if (this.lightLightPen == null)
			{
				if (this.owner != null)
					this.lightLightPen = new Pen(this.owner.FlatBorderColor);
				else
					this.lightLightPen = new Pen(ControlPaint.Dark(this.controlColor));
			}

			return this.lightLightPen;
		}

		private Pen backgroundGradientPen;
		internal Pen GetBackgroundGradientPen()
		{
			if (this.backgroundGradientPen == null)
				this.backgroundGradientPen = new Pen(this.controlLightLightColor);

			return this.backgroundGradientPen;			
		}

		private Brush backgroundGradientBrush;
		internal Brush GetBackgroundGradientBrush()
		{
			if (this.backgroundGradientBrush == null)
				this.backgroundGradientBrush = new SolidBrush(this.controlLightLightColor);

			return this.backgroundGradientBrush;
		}

		/// <summary>
		/// Both light-light objects are dropped, and then the background brush, which also uses
		/// this shade in its checkerboard.
		/// </summary>
		private void OnControlLightLightColorChanged()
		{
			if (this.backgroundGradientPen != null)
			{
				this.backgroundGradientPen.Dispose();
				this.backgroundGradientPen = null;
			}

			if (this.backgroundGradientBrush != null)
			{
				this.backgroundGradientBrush.Dispose();
				this.backgroundGradientBrush = null;
			}

			this.OnScrollBarColorChanged();

			this.ChangingStyle();
		}

		#endregion

		#region ControlDarkColor
		internal Color ControlDarkColor
		{
			get
			{
				return this.controlDarkColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.controlDarkColor != value)
				{
					this.controlDarkColor = value;

					this.OnControlDarkColorChanged();
				}
			}
		}

		private Pen controlDarkPen;
		internal Pen GetControlDarkPen()
		{
			if (this.controlDarkPen == null)
				this.controlDarkPen = new Pen(this.controlDarkColor);

			return this.controlDarkPen;
		}

		private Brush controlDarkBrush;
		internal Brush ControlDarkBrush
		{
			get
			{
				if (this.controlDarkBrush == null)
					this.controlDarkBrush = new SolidBrush(this.controlDarkColor);

				return this.controlDarkBrush;
			}
		}

		/// <summary>
		/// Only the cached dark pen is released here; ControlDarkBrush keeps the brush it has
		/// already built.
		/// </summary>
		private void OnControlDarkColorChanged()
		{
			if (this.controlDarkPen != null)
			{
				this.controlDarkPen.Dispose();
				this.controlDarkPen = null;
			}

			this.ChangingStyle();
		}
		#endregion

		#region ControlDarkDarkColor
		internal Color ControlDarkDarkColor
		{
			get
			{
				return this.controlDarkDarkColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (this.controlDarkDarkColor != value)
				{
					this.controlDarkDarkColor = value;

					this.OnControlDarkDarkColorChanged();
				}
			}
		}

		private Pen controlDarkDarkPen;
		internal Pen GetControlDarkDarkPen()
		{
			if (this.controlDarkDarkPen == null)
				this.controlDarkDarkPen = new Pen(this.controlDarkDarkColor);

			return this.controlDarkDarkPen;
		}

		private void OnControlDarkDarkColorChanged()
		{
			if (this.controlDarkDarkPen != null)
			{
				this.controlDarkDarkPen.Dispose();
				this.controlDarkDarkPen = null;
			}

			// The background brush is discarded here as well, although its checkerboard uses only
			// the control and light-light colors.
			this.OnScrollBarColorChanged();

			this.ChangingStyle();
		}
		#endregion

		#region BackgroundBrushColor
		/// <summary>
		/// Color of the plain fill brush returned by GetBackgroundColorBrush; serialized and
		/// defaulted to SystemColors.Window like the public colors.
		/// </summary>
		internal Color BackgroundBrushColor
		{
			get
			{
				return this.backgroundBrushColor;
			}
			set 
			{
				this.CheckColorArgument(value);
				if (value != this.backgroundBrushColor)
				{
					this.backgroundBrushColor = value;
					this.OnBackgroundBrushColorChanged();
				}
			}
		}

		internal bool ShouldSerializeBackgroundBrushColor()
		{
			return this.backgroundBrushColor != SystemColors.Window ;
		}
		internal void ResetBackgroundBrushColor()
		{
			this.BackgroundBrushColor = SystemColors.Window;
		}

		private Brush backgroundColorBrush;
		/// <summary>
		/// Cached until BackgroundBrushColor changes or Dispose runs.
		/// </summary>
		internal Brush GetBackgroundColorBrush()
		{
			if (this.backgroundColorBrush == null)
				this.backgroundColorBrush = new SolidBrush(this.backgroundBrushColor);

			return this.backgroundColorBrush;
		}

		private void OnBackgroundBrushColorChanged()
		{
			if (this.backgroundColorBrush != null)
			{
				this.backgroundColorBrush.Dispose();
				this.backgroundColorBrush = null;
			}

			this.ChangingStyle();
		}
		#endregion

		#region HoverBlendColor
		/// <summary>
		/// Specifies the blend color to apply for the buttons when the mouse cursor is over it.
		/// </summary>
		public Color HoverBlendColor
		{
			get
			{ 
				return this.hoverBlendColor;
			}
			set
			{
				this.CheckColorArgument(value);

				if (this.hoverBlendColor != value)
				{
					this.hoverBlendColor = value;

					this.OnHoverColorChanged();
				}
			}
		}

		/// <summary>
		/// Indicates if the ControlHoverColor property changed from the defult value.
		/// </summary>
		/// <returns>True of the value changed.</returns>
		public bool ShouldSerializeHoverBlendColor()
		{
			return this.hoverBlendColor != SystemColors.Window;
		}

		public void ResetHoverBlendColor()
		{
			this.HoverBlendColor = SystemColors.Window;
		}

		/// <summary>
		/// Represents the percentage of the HoverBlendColor to blend whit the HoverBaseColor.
		/// </summary>
		[DefaultValue(0.667f)]
		[Description("Represents the percentage of the HoverBlendColor to blend whit the HoverBaseColor.")]
		public float HoverBlend
		{
			get 
			{
				return hoverBlend;
			}
			set
			{
				// A weight outside [0, 1] would push blended channels outside 0 to 255, so it is
				// rejected here.
				if (value < 0 || value > 1.0)
					throw new ArgumentOutOfRangeException("value", "HoverBlend must be a real number in the [0; 1] interval.");
				if (hoverBlend != value)
				{
					hoverBlend = value;

					OnHoverColorChanged();
				}
			}
		}

		/// <summary>
		/// Represents the color that will be blended with the HoverBlendColor when a flat apperance is used.
		/// </summary>
		[Description("Represents the color that will be blended with the HoverBlendColor when a flat apperance is used.")]
		public Color HoverBaseColor
		{
			get 
			{
				return hoverBaseColor;
			}
			set
			{
				this.CheckColorArgument(value);
				if (hoverBaseColor != value)
				{
					hoverBaseColor = value;

					this.OnHoverColorChanged();
				}
			}
		}

		public void ResetHoverBaseColor()
		{
			this.HoverBaseColor = SystemColors.Highlight;
		}

		/// <summary>
		/// Indicates if the surface style shoul not use the default
		/// value for HoverBaseColor.
		/// </summary>
		public bool ShouldSerializeHoverBaseColor()
		{
			return this.hoverBaseColor != SystemColors.Highlight ;
		}

		/// <summary>
		/// Represents the percentage of the HoverBlendColor to blend with the HoverBaseColor when the mouse is captured by the button.
		/// </summary>
		[DefaultValue(0.5f)]
		[Description("Represents the percentage of the HoverBlendColor to blend with the HoverBaseColor when the mouse is captured by the button.")]
		public float HoverSelectedBlend
		{
			get 
			{
				return hoverSelectedBlend;
			}
			set
			{
				if (value < 0 || value > 1.0)
					throw new ArgumentOutOfRangeException("value", "HoverSelectedBlend must be a real number in the [0; 1] interval.");
				if (hoverSelectedBlend != value)
				{
					hoverSelectedBlend = value;
					this.OnHoverColorChanged();
				}
			}
		}

		#endregion		//HoverBlendColor

		#region HoverBlendBrush
		private SolidBrush hoverBlendBrush;
		/// <summary>
		/// Fill for a hovered flat button: hoverBlendColor weighted by hoverBlend, mixed with
		/// hoverBaseColor, computed by HoverBlendColors.
		/// </summary>
		internal SolidBrush GetHoverBrush()
		{
			if (this.hoverBlendBrush == null)
				this.hoverBlendBrush = new SolidBrush(this.HoverBlendColors(this.hoverBlendColor, this.hoverBaseColor, this.hoverBlend));

			return this.hoverBlendBrush;
		}

		private SolidBrush hoverBlendBrushCaptured;
		internal SolidBrush GetHoverBrushCaptured()
		{
			if (this.hoverBlendBrushCaptured == null)
				this.hoverBlendBrushCaptured = new SolidBrush(Utilities.BlendColors(this.hoverBlendColor, this.hoverBaseColor, this.hoverSelectedBlend));

			return this.hoverBlendBrushCaptured;
		}

		private Pen hoverPenBaseColor;
		internal Pen GetHoverPenBaseColor()
		{
			if (this.hoverPenBaseColor == null)
				this.hoverPenBaseColor = new Pen(this.hoverBaseColor);

			return this.hoverPenBaseColor;
		}

		/// <summary>
		/// Linear mix per channel, value*blend + (1 - value)*base, with the fraction dropped by the
		/// int cast. Example with value 0.667, blend R 255 and base R 51: 170.085 + 16.983 =
		/// 187.068, so R is 187.
		/// </summary>
		private Color HoverBlendColors(Color blendColor, Color baseColor, float value)
		{
			int aR = (int)(blendColor.R * value + baseColor.R * (1.0f - value));
			int aG = (int)(blendColor.G * value + baseColor.G * (1.0f - value));
			int aB = (int)(blendColor.B * value + baseColor.B * (1.0f - value));

			// Only R, G and B are mixed; the three-argument FromArgb gives a fully opaque result.
			return Color.FromArgb(aR, aG, aB);
		}

		/// <summary>
		/// One handler serves HoverBlendColor, HoverBlend, HoverBaseColor and HoverSelectedBlend,
		/// since all three cached hover objects depend on some of them.
		/// </summary>
		private void OnHoverColorChanged()
		{
			if (this.hoverBlendBrush != null)
			{
				this.hoverBlendBrush.Dispose();
				this.hoverBlendBrush = null;
			}

			if (this.hoverBlendBrushCaptured != null)
			{
				this.hoverBlendBrushCaptured.Dispose();
				this.hoverBlendBrushCaptured = null;
			}

			if (this.hoverPenBaseColor != null)
			{
				this.hoverPenBaseColor.Dispose();
				this.hoverPenBaseColor = null;
			}

			this.ChangingStyle();
		}
		#endregion		//HoverBlendBrush

		#region Painting Methods

		/// <summary>
		/// Uses the instance's current ButtonAppearance through the five-argument overload.
		/// </summary>
		internal void PaintDownButton(Graphics g, Rectangle rect, bool enabled, bool pressed)
		{
			this.PaintButton(g, rect, enabled, pressed, this.ButtonAppearance);
		}

		/// <summary>
		/// Draws the edge for the current appearance, then fills the rectangle returned by the
		/// border call. The fill starts as the control brush and is replaced for flat styles.
		/// </summary>
		internal void PaintButton(Graphics g, Rectangle rect, bool enabled, bool pressed)
		{
			Brush backBrush = this.GetControlBrush();
			//
			// Paint background and edges.
			//
			if (pressed)
			{
				// Pressed: Regular gets a single dark outline, Light3D and PopUp a sunken edge,
				// and flat styles a hover-base outline filled with the light-light brush.
				switch (this.buttonAppearance)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
					case Appearance.Light3D:
					case Appearance.PopUp:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.SunkenLight3D);
						break;
					case Appearance.Flat:
					case Appearance.FlatBorderless:
						backBrush = this.GetBackgroundGradientBrush();
						rect = Utilities.DrawBorder(g, this.GetHoverPenBaseColor(), rect);
						break;
				}
			}
			else
			{
				switch (this.buttonAppearance)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.Raised);
						break;
					case Appearance.Light3D:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						break;
					case Appearance.FlatBorderless:
						// FlatBorderless shows its hover outline and fill only while enabled;
						// disabled, no border is drawn and the control brush fills the whole rect.
						if (enabled)
						{
							rect = Utilities.DrawBorder(g, this.GetHoverPenBaseColor(), rect);
							backBrush = this.GetHoverBrush();
						}
						break;
					case Appearance.Flat:
						if (enabled)
						{
							rect = Utilities.DrawBorder(g, this.GetHoverPenBaseColor(), rect);
							backBrush = this.GetHoverBrush();
						}
						else if (this.owner != null)
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						else
							rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
					case Appearance.PopUp:
						if (enabled)
							rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						else if (this.owner != null)
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						else
							rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
				}
			}

			// The brushes used here are cached ones owned by this object, so none is disposed
			// after the fill.
			if (backBrush != null)
				g.FillRectangle(backBrush, rect);
		}

		/// <summary>
		/// Like the four-argument overload, but takes the appearance as a parameter, always fills
		/// with the control brush, and draws flat borders with the light-light pen rather than the
		/// hover colors.
		/// </summary>
		internal void PaintButton(Graphics g, Rectangle rect, bool enabled, bool pressed, Appearance buttonStyle)
		{
			Brush backBrush = this.GetControlBrush();
			//
			// Paint background and edges.
			//
			Appearance tmpStyle = buttonStyle;
			if (pressed)
			{
				switch (tmpStyle)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
					case Appearance.Light3D:
					case Appearance.PopUp:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.SunkenLight3D);
						break;
					case Appearance.Flat:
					case Appearance.FlatBorderless:
						// Flat and FlatBorderless share the light-light pen whether pressed or
						// not.
						rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
				}
			}
			else
			{
				switch (tmpStyle)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.Raised);
						break;
					case Appearance.Light3D:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						break;
					case Appearance.FlatBorderless:
						if (enabled)
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
					case Appearance.Flat:
						if (enabled)
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						else
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
					case Appearance.PopUp:
						if (enabled)
							rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						else
							rect = Utilities.DrawBorder(g, this.GetControlDarkDarkPen(), rect);
						break;
				}
			}

			if (backBrush != null)
				g.FillRectangle(backBrush, rect);
		}

		/// <summary>
		/// Draws borders in shades of backColor and fills with the caller's brush, which this
		/// method does not dispose. FlatBorderless has no case, so it only gets the fill.
		/// </summary>
		internal void PaintButton(Graphics g, Rectangle rect, bool enabled, bool pressed, Appearance buttonStyle, Color backColor, Brush backBrush)
		{
			// The cached pens are saved so they can be put back after the temporary backColor pens
			// are used.
			Pen old = this.controlDarkPen;
			Pen oldLight = this.controlLightPen;
			Pen oldDD = this.controlDarkDarkPen;
			Pen oldLL = this.backgroundGradientPen;
			// While the temporary pens sit in the cached fields, GetControlDarkPen and the other
			// getters return them, so borders drawn here use shades of backColor.
			if (backColor != this.ControlColor)
			{
				this.controlDarkPen = new Pen(ControlPaint.Dark(backColor));
				this.controlLightPen = new Pen(ControlPaint.Light(backColor));
				this.controlDarkDarkPen = new Pen(ControlPaint.DarkDark(backColor));
				this.backgroundGradientPen = new Pen(ControlPaint.LightLight(backColor));
			}

			Appearance tmpStyle;

			//
			// Paint background and edges.
			//
			if (pressed)
			{
				tmpStyle = buttonStyle;
				switch (tmpStyle)
				{
					case Appearance.Flat:
						rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
					case Appearance.Light3D:
					case Appearance.PopUp:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.SunkenLight3D);
						break;
				}
			}
			else
			{
				tmpStyle = buttonStyle;
				switch (tmpStyle)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.Raised);
						break;
					case Appearance.Light3D:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						break;
					case Appearance.Flat:
						if (enabled)
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						else
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
					case Appearance.PopUp:
						if (enabled)
							rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						else
							rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
				}
			}

			// Mirrors the test at the start: the temporary pens exist only when backColor
			// differed, so only then are they disposed and the saved pens restored.
			if (this.controlColor != backColor)
			{
				this.controlDarkPen.Dispose();
				this.controlLightPen.Dispose();
				this.controlDarkDarkPen.Dispose();
				this.backgroundGradientPen.Dispose();
				this.controlDarkPen = old;
				this.controlLightPen = oldLight;
				this.controlDarkDarkPen = oldDD;
				this.backgroundGradientPen = oldLL;
			}

			// The fill happens after the border, inside the rectangle the border call returned.
			if (backBrush != null)
				g.FillRectangle(backBrush, rect);
		}

		/// <summary>
		/// Always swaps in pens derived from backColor, even when it equals ControlColor. The fill
		/// is the hover brush for an enabled, unpressed Flat button, the light-light brush for a
		/// pressed Flat one, and otherwise a temporary brush of backColor.
		/// </summary>
		internal void PaintButton(Graphics g, Rectangle rect, bool enabled, bool pressed, Appearance buttonStyle, Color backColor)
		{
			Brush backBrush = null;
			Pen old = this.controlDarkPen;
			Pen oldLight = this.controlLightPen;
			Pen oldDD = this.controlDarkDarkPen;
			Pen oldLL = this.backgroundGradientPen;
			// The temporary pens replace the cached fields until the restore below, so getters
			// return them during border drawing.
			this.controlDarkPen = new Pen(ControlPaint.Dark(backColor));
			this.controlLightPen = new Pen(ControlPaint.Light(backColor));
			this.controlDarkDarkPen = new Pen(ControlPaint.DarkDark(backColor));
			this.backgroundGradientPen = new Pen(ControlPaint.LightLight(backColor));
			
			//
			// Paint background and edges.
			//
			if (pressed)
			{
				switch (buttonStyle)
				{
					case Appearance.Flat:
						backBrush = this.GetBackgroundGradientBrush();
						rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
						break;
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
					case Appearance.Light3D:
					case Appearance.PopUp:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.SunkenLight3D);
						break;
				}
			}
			else
			{
				switch (buttonStyle)
				{
					case Appearance.Regular:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.Raised);
						break;
					case Appearance.Light3D:
						rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						break;
					case Appearance.Flat:
						if (enabled)
						{
							rect = Utilities.DrawBorder(g, this.GetLightLightPen(), rect);
							backBrush = this.GetHoverBrush();
						}
						break;
					case Appearance.PopUp:
						if (enabled)
							rect = Utilities.DrawBorder(g, this, rect, BorderStyle.RaisedLight3D);
						else
							rect = Utilities.DrawBorder(g, this.GetControlDarkPen(), rect);
						break;
				}
			}

			// The temporary pens are disposed and the saved ones restored before filling, so the
			// cache holds its own pens again when the method returns.
			this.controlDarkPen.Dispose();
			this.controlLightPen.Dispose();
			this.controlDarkDarkPen.Dispose();
			this.backgroundGradientPen.Dispose();
			this.controlDarkPen = old;
			this.controlLightPen = oldLight;
			this.controlDarkDarkPen = oldDD;
			this.backgroundGradientPen = oldLL;
			
			// Without a chosen brush, backColor is filled through a brush made and disposed here;
			// an empty backColor leaves the interior unpainted.
			if (backBrush == null)
			{
				if (backColor != Color.Empty)
				{
					backBrush = new SolidBrush(backColor);
					g.FillRectangle(backBrush, rect);
					backBrush.Dispose();
					backBrush = null;
				}
			}
			else
				g.FillRectangle(backBrush, rect);
		}

		/// <summary>
		/// Draws an arrow glyph; direction is passed as the step of PaintOddJaggerdArrowVert, so
		/// its sign picks which way the arrow points.
		/// </summary>
		internal void PaintButton(Graphics g, Rectangle rect, int direction, bool pressed, bool captured, bool vertical)
		{
			//
			// Paint bitmap.
			//
			if (pressed)
			{
				// Non-flat buttons shift the glyph one pixel down and right while pressed.
				if (this.buttonAppearance != Appearance.Flat)
					rect.Offset(1, 1);
			}

			if (!vertical)
			{
				if (this.buttonAppearance == Appearance.Flat)
				{
					this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetControlDarkPen());
					return;
				}

				// Non-vertical, non-flat: the light-light arrow is drawn one pixel lower and to
				// the right, then the dark arrow at the original spot over it, giving an etched
				// look.
				rect.Offset(1, 1);
				this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetBackgroundGradientPen());

				rect.Offset(-1, -1);
				this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetControlDarkPen());
			}
			else
			{
				if (this.ButtonAppearance == Appearance.Flat)
				{
					// A captured flat button in vertical mode gets a dark shadow at +1,+1 and the
					// text-colored arrow at -1,-1 from the starting position.
					if (captured)
					{
						rect.Offset(1, 1);
						this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetControlDarkPen());

						rect.Offset(-2, -2);
						this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetControlTextArrowPen());
						return;
					}
				}
				
				this.PaintOddJaggerdArrowVert(g, rect.Width, rect, direction, this.GetControlTextArrowPen());
			}
		}

		/// <summary>
		/// Draws a downward arrow from the top-left corner of rect with the text pen, without
		/// centering it in rect.
		/// </summary>
		internal void PaintOddJaggerdArrow(Graphics g, Rectangle rect)
		{
			Pen penBrush = this.GetControlTextArrowPen();
			int total = rect.Width;
			// Forcing halfWidth odd makes the loop step through odd widths down to 1 and then stop
			// at -1. Example: width 9 gives 4, adjusted to 3, so a 3-pixel row, then the 1-pixel
			// tip. A width of 0 or 1 gives -1 and nothing is drawn.
			int halfWidth = (total / 2);
			if ((halfWidth % 2) == 0)
				halfWidth--;

			int y = rect.Top;
			int x = rect.Left;

			while (halfWidth >= 0)
			{
				// The 1-pixel tip is drawn as a short vertical segment reaching back to the
				// previous row rather than a zero-length horizontal line.
				if (halfWidth == 1)
				{
					g.DrawLine(penBrush, x, y - 1, x, y);
				}
				else
				{
					g.DrawLine(penBrush, x, y, x + halfWidth - 1, y);
				}

				x++;
				halfWidth -=2;
				y++;
			}
		}

		/// <summary>
		/// Uses the instance's current ButtonAppearance for the thumb glyph.
		/// </summary>
		internal void PaintDownThumb(Graphics g, Rectangle rect, Color thumbColor, int direction, bool pressed, bool captured, bool vertical)
		{
			PaintThumb(g, rect, thumbColor, direction, pressed, captured, vertical, this.buttonAppearance);
		}

		/// <summary>
		/// Same layout rules as the arrow PaintButton overload, but the glyph is drawn horizontally
		/// with PaintOddJaggerdArrowHorz using color values, and the appearance comes from the
		/// parameter.
		/// </summary>
		internal void PaintThumb(Graphics g, Rectangle rect, Color thumbColor, int direction, bool pressed, bool captured, bool vertical, Appearance buttonAppearance)
		{
			if (pressed)
			{
				if (buttonAppearance != Appearance.Flat)
					rect.Offset(1, 1);
			}

			if (!vertical)
			{
				if (buttonAppearance == Appearance.Flat)
				{
					this.PaintOddJaggerdArrowHorz(g, thumbColor, rect.Height, rect, direction);
					return;
				}

				// Non-flat, non-vertical: the light-light copy is drawn offset by one pixel, then
				// the dark copy on top at the original position.
				rect.Offset(1, 1);
				this.PaintOddJaggerdArrowHorz(g, this.ControlLightLightColor, rect.Height, rect, direction);

				rect.Offset(-1, -1);
				this.PaintOddJaggerdArrowHorz(g, this.ControlDarkColor, rect.Height, rect, direction);
			}
			else
			{
				if (buttonAppearance == Appearance.Flat)
				{
					if (captured)
					{
						rect.Offset(1, 1);
						this.PaintOddJaggerdArrowHorz(g, this.ControlDarkColor, rect.Height, rect, direction);

						rect.Offset(-2, -2);
						this.PaintOddJaggerdArrowHorz(g, thumbColor, rect.Height, rect, direction);
						return;
					}
				}
				
				this.PaintOddJaggerdArrowHorz(g, thumbColor, rect.Height, rect, direction);
			}
		}

		/// <summary>
		/// Releases every cached pen and brush and nulls the fields. A later getter call would
		/// lazily create a new object, so calls must not continue after disposal if no leak is
		/// wanted.
		/// </summary>
		internal void Dispose()
		{
			if (this.controlBrush != null)
			{
				this.controlBrush.Dispose();
				this.controlBrush = null;
			}
			if (this.controlDarkBrush != null)
			{
				this.controlDarkBrush.Dispose();
				this.controlDarkBrush = null;
			}
			if (this.controlDarkPen != null)
			{
				this.controlDarkPen.Dispose();
				this.controlDarkPen = null;
			}
			if (this.controlDarkDarkPen != null)
			{
				this.controlDarkDarkPen.Dispose();
				this.controlDarkDarkPen = null;
			}
			if (this.controlLightPen != null)
			{
				this.controlLightPen.Dispose();
				this.controlLightPen = null;
			}
			if (this.controlTextArrowsPen != null)
			{
				this.controlTextArrowsPen.Dispose();
				this.controlTextArrowsPen = null;
			}
			if (this.controlTextArrowsBrush != null)
			{
				this.controlTextArrowsBrush.Dispose();
				this.controlTextArrowsBrush = null;
			}
			if (this.hoverBlendBrush != null)
			{
				this.hoverBlendBrush.Dispose();
				this.hoverBlendBrush = null;
			}
			if (this.hoverPenBaseColor != null)
			{
				this.hoverPenBaseColor.Dispose();
				this.hoverPenBaseColor = null;
			}
			if (this.lightLightPen != null)
			{
				this.lightLightPen.Dispose();
				this.lightLightPen = null;
			}
			if (this.backgroundGradientPen != null)
			{
				this.backgroundGradientPen.Dispose();
				this.backgroundGradientPen = null;
			}
			if (this.backgroundGradientBrush != null)
			{
				this.backgroundGradientBrush.Dispose();
				this.backgroundGradientBrush = null;
			}
			if (this.hoverBlendBrushCaptured != null)
			{
				this.hoverBlendBrushCaptured.Dispose();
				this.hoverBlendBrushCaptured = null;
			}
			if (this.backgroundBrush != null)
			{
				this.backgroundBrush.Dispose();
				this.backgroundBrush = null;
			}
			if (this.backgroundColorBrush != null)
			{
				this.backgroundColorBrush.Dispose();
				this.backgroundColorBrush = null;
			}
		}
		#endregion			//Paint Methods

		/// <summary>
		/// Draws height vertical lines of length jHeight starting at x = width, one pixel apart, so
		/// it fills a block height pixels wide.
		/// </summary>
		private void DrawVerticalLine(Graphics g, int width, int Y, int jHeight, int height, Pen pen)
		{
			for (int j = 0; j < height; j++)
			{
				g.DrawLine(pen, width + j, Y, width + j, Y + jHeight - 1);
			}
		}

		/// <summary>
		/// Draws a centered triangle made of horizontal rows, each two pixels shorter than the last
		/// and shifted right by one. Y is the vertical step: a positive step starts at the top row
		/// and moves down, otherwise the drawing starts at the bottom row.
		/// </summary>
		private void PaintOddJaggerdArrowVert(Graphics g, int width, Rectangle rect, int Y, Pen pen)
		{
			int total = width;
			// Same odd-width rule as PaintOddJaggerdArrow; widths 0 and 1 draw nothing.
			int halfWidth = (total / 2);

			if ((halfWidth % 2) == 0)
				halfWidth--;

			// Number of rows the triangle occupies, used to center it vertically. Example:
			// halfWidth 5 gives 5/2 + 1 = 3 rows, widths 5, 3 and 1.
			int halfHeight = (halfWidth / 2) + 1;
			
			int y;
			// With Y <= 0, y starts at the last of the halfHeight rows so that stepping by Y moves
			// the shrinking rows upward.
			if (Y > 0)
				y = rect.Top + ((rect.Height - halfHeight) / 2);
			else
				y = rect.Top + ((rect.Height - halfHeight) / 2) + halfHeight - 1;

			int x = rect.Left + ((rect.Width - halfWidth) / 2);

			while (halfWidth >= 0)
			{
				// The tip pixel is drawn as a segment from y - Y to y, reaching back one step
				// toward the previous row.
				if (halfWidth == 1)
				{
					g.DrawLine(pen, x, y - Y, x, y);
				}
				else
				{
					g.DrawLine(pen, x, y, x + halfWidth - 1, y);
				}

				x++;
				halfWidth -=2;
				// Y must be nonzero for the rows to move apart; the loop still ends because
				// halfWidth drops by 2 each pass.
				y += Y;
			}
		}

		#endregion
		#region Reset/Serialization

		/// <summary>
		/// Only the four public members also checked by ShouldSerialize are restored; hover colors,
		/// blend weights and BackgroundBrushColor keep their values.
		/// </summary>
		public void Reset()
		{
			this.ControlColor = SystemColors.Control;
			this.ControlTextColor = SystemColors.ControlText;
			this.ScrollBarColor = SystemColors.ScrollBar;
			this.ButtonAppearance = Appearance.Light3D;
		}

		/// <summary>
		/// True if any of the four members restored by Reset differs from its default.
		/// </summary>
		public bool ShouldSerialize()
		{
			if (this.controlColor != SystemColors.Control)
				return true;
			if (this.controlTextColor != SystemColors.ControlText)
				return true;
			if (this.scrollBarColor != SystemColors.ScrollBar)
				return true;
			if (this.buttonAppearance != Appearance.Light3D)
				return true;

			return false;
		}

		#endregion
		#region ISupportXMLLayouts Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			// No identifier and not a collection: the layout system treats this as a single
			// unnamed property block.
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		/// <summary>
		/// Fields are written directly, skipping the setters' color and range checks. A missing
		/// entry falls back to the same default that Serialize omits, so a layout round trip
		/// restores the values.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
            this.buttonAppearance = (Appearance)JanusLayoutReader.GetPropertyValue(info, "ButtonAppearance", typeof(Appearance), Appearance.Light3D);
            this.controlColor = (Color)JanusLayoutReader.GetPropertyValue(info, "ControlColor", typeof(Color), SystemColors.Control);
            this.controlTextColor = (Color)JanusLayoutReader.GetPropertyValue(info, "ControlTextColor", typeof(Color), SystemColors.ControlText);
            this.hoverBaseColor = (Color)JanusLayoutReader.GetPropertyValue(info, "HoverBaseColor", typeof(Color), SystemColors.Highlight);
            this.hoverBlendColor = (Color)JanusLayoutReader.GetPropertyValue(info, "HoverBlendColor", typeof(Color), SystemColors.Window);
            this.scrollBarColor = (Color)JanusLayoutReader.GetPropertyValue(info, "ScrollBarColor", typeof(Color), SystemColors.ScrollBar);
            this.backgroundBrushColor = (Color)JanusLayoutReader.GetPropertyValue(info, "BackgroundBrushColor", typeof(Color), SystemColors.Window);
            this.hoverBlend = (float)JanusLayoutReader.GetPropertyValue(info, "HoverBlend", typeof(float), 0.667f);
            this.hoverSelectedBlend = (float)JanusLayoutReader.GetPropertyValue(info, "HoverSelectedBlend", typeof(float), 0.5f);

            // These handlers then rebuild the derived shades from the new control color and drop
            // every cached pen and brush built from the old values.
            this.OnControlColorChanged();
            this.OnControlTextColorChanged();
            this.OnHoverColorChanged();
            this.OnBackgroundBrushColorChanged();
        }

		/// <summary>
		/// Writes only values that differ from their defaults; the derived dark and light shades
		/// are not stored because Deserialize recomputes them.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (this.buttonAppearance != Appearance.Light3D)
				info.AddValue("ButtonAppearance", this.buttonAppearance);
			if (!this.controlColor.Equals(SystemColors.Control))
				info.AddValue("ControlColor", this.controlColor);
			if (!this.controlTextColor.Equals(SystemColors.ControlText))
				info.AddValue("ControlTextColor", this.controlTextColor);
			if (!this.hoverBaseColor.Equals(SystemColors.Highlight))
				info.AddValue("HoverBaseColor", this.hoverBaseColor);
			if (this.ShouldSerializeHoverBlendColor())
				info.AddValue("HoverBlendColor", this.hoverBlendColor);
			if (!this.scrollBarColor.Equals(SystemColors.ScrollBar))
				info.AddValue("ScrollBarColor", this.scrollBarColor);
			if (!this.backgroundBrushColor.Equals(SystemColors.Window))
				info.AddValue("BackgroundBrushColor", this.backgroundBrushColor);
			if (this.hoverBlend != 0.667f)
				info.AddValue("HoverBlend", this.hoverBlend);
			if (this.hoverSelectedBlend != 0.5f)
				info.AddValue("HoverSelectedBlend", this.hoverSelectedBlend);
		}

		#endregion
		#region Calendar Style Members

		/// <summary>
		/// Rotated form of PaintOddJaggerdArrowVert: columns shrink by two pixels and move down by
		/// one, while X steps horizontally. The width argument is the extent across the arrow,
		/// which callers pass as rect.Height.
		/// </summary>
		private void PaintOddJaggerdArrowHorz(Graphics g, Color color, int width, Rectangle rect, int X)
		{
			// Unlike the vertical version, this method makes its own pen from the color value and
			// disposes it at the end of the call.
			Pen pen = new Pen(color);
			int halfWidth = (width / 2);

			if ((halfWidth % 2) == 0)
				halfWidth--;

			int halfHeight = (halfWidth / 2) + 1;

			int x;
			// With X <= 0, drawing starts at the rightmost column so that stepping by X moves the
			// columns leftward.
			if (X > 0)
				x = rect.Left + ((rect.Width - halfHeight) / 2);
			else
				x = rect.Left + ((rect.Width - halfHeight) / 2) + halfHeight - 1;

			int y = rect.Top + ((rect.Height - halfWidth) / 2);

			while (halfWidth >= 0)
			{
				if (halfWidth == 1)
				{
					// As in the vertical version, the 1-pixel tip is a short horizontal segment
					// reaching back one step toward the previous column.
					g.DrawLine(pen, x - X, y, x, y);
				}
				else
				{
					g.DrawLine(pen, x, y, x, y + halfWidth - 1);
				}

				x += X;
				halfWidth -= 2;
				y++;
			}

			pen.Dispose();
		}

		#endregion	
	}	
}
