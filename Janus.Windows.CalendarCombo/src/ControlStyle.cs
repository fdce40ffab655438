/*
 * Holds the button colors, blend settings and appearance shared by the combo and its drop-down
 * calendar, and paints buttons and arrows from them. Each setter validates its value, stores it
 * only on a real change and then notifies the owner through OnChanged. It does so either directly
 * or through OnColorsChanged, which first reapplies the visual style to the three format styles
 * (normal, hot, pressed), each created lazily. Pens and brushes built from the colors are cached
 * and dropped when their color changes, so the next getter call rebuilds them. DrawButton picks a
 * brush and pen by state, draws the border through PaintHelper and fills the inside; DrawArrow
 * sizes the arrow and draws it within the button.
 */
namespace Janus.Windows.CalendarCombo
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Globalization;
	using System.Resources;

	/// <summary>
	/// Defines the appearance of an CalendarCombo control and drop-down calendar.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public partial class ControlStyle : ICalendarStyleOwner
	{
		/// <summary>
		/// Receives change notifications and supplies the flat border pen. It may be null:
		/// notifications are then skipped and DrawButton falls back to a system pen.
		/// </summary>
		internal IControlStyleOwner owner;
		/// <summary>
		/// Cached drawing objects, built on first use by their getters and disposed when the color
		/// they came from changes or when DisposeResources runs.
		/// </summary>
		private Brush controlTextBrush;
		private Pen controlTextPen;
		private Pen hoverBorderPen;
		private VisualStyle visualStyle = VisualStyle.Default;
		private ButtonAppearance buttonAppearance = ButtonAppearance.Light3D;
		private Color controlColor = SystemColors.Control;
		private Color controlTextColor = SystemColors.ControlText;
		private Color hoverBaseColor = SystemColors.Highlight;
		private Color hoverBlendColor = SystemColors.Window;
		/// <summary>
		/// Blend fractions; both setters accept only 0.0 through 1.0 inclusive.
		/// </summary>
		private float hoverBlend = .667f;
		private float hoverSelectedBlend = .5f;
		/// <summary>
		/// Created on first access by FormatStyle, HotFormatStyle and PressedFormatStyle, so other
		/// code reads them through those properties rather than these fields.
		/// </summary>
		private CalendarFormatStyle formatStyle = null;
		private CalendarFormatStyle hotFormatStyle = null;
		private CalendarFormatStyle pressedFormatStyle = null;
		internal ControlStyle(IControlStyleOwner owner) : base()
		{
			this.owner = owner;
		}

		/// <summary>
		/// Disposes the cached pens and brush and nulls them, so the getters recreate them on
		/// demand, then calls DisposeResources on each format style.
		/// </summary>
		internal void DisposeResources()
		{
			if (this.controlTextBrush != null)
			{
				this.controlTextBrush.Dispose();
				this.controlTextBrush = null;
			}
			if (this.controlTextPen != null)
			{
				this.controlTextPen.Dispose();
				this.controlTextPen = null;
			}
			if (this.hoverBorderPen != null)
			{
				this.hoverBorderPen.Dispose();
				this.hoverBorderPen = null;
			}
            this.FormatStyle.DisposeResources();
            this.HotFormatStyle.DisposeResources();
            this.PressedFormatStyle.DisposeResources();		
        }

		private void OnChanged()
		{
			if (this.owner != null)
				this.owner.OnControlStyleChanged();
		}

		/// <summary>
		/// Compares each setting with the default that its field and DefaultValue attribute declare.
		/// </summary>
		internal bool IsModified()
		{
			// Each check mirrors a value that Reset restores, so IsModified returns false right
			// after Reset.
			if (buttonAppearance != ButtonAppearance.Light3D)
                return true;
			if (hoverBlend != .667f)
				return true;
			if (hoverSelectedBlend != .5f)
				return true;
            return ShouldSerializeControlColor() || ShouldSerializeControlTextColor() || ShouldSerializeHoverBaseColor() || ShouldSerializeHoverBlendColor();		
        }

		/// <summary>
		/// Resets the ControlStyle properies to its defaults.
		/// </summary>
		public void Reset()
		{
			// Each assignment goes through its property setter, so every value that actually
			// changes raises its own change notification.
			ButtonAppearance = ButtonAppearance.Light3D;
			HoverBlend = .667f;
			HoverSelectedBlend = .5f;
            ResetControlColor();
            ResetControlTextColor();
            ResetHoverBaseColor();
            ResetHoverBlendColor();
		}

		/// <summary>
		/// Changing the visual style only reapplies it to the three format styles; this setter does
		/// not call OnChanged itself.
		/// </summary>
		internal VisualStyle VisualStyle
		{
			get { return this.visualStyle; }
			set
			{
				if (this.visualStyle != value)
				{
					this.visualStyle = value;
					this.UpdateFormatStyles();
				}
			}
		}

		internal void UpdateFormatStyles()
		{
            this.FormatStyle.ApplyVisualStyle(this.VisualStyle);
            this.HotFormatStyle.ApplyVisualStyle(this.VisualStyle);
            this.PressedFormatStyle.ApplyVisualStyle(this.VisualStyle);
		}

		internal ButtonAppearance EffectiveButtonAppearance
		{
			get
			{
				// Office2003 overrides the chosen appearance with FlatBorderless; the stored
				// ButtonAppearance is kept and takes effect again under any other visual style.
				if (this.VisualStyle == VisualStyle.Office2003)
					return ButtonAppearance.FlatBorderless;
				return this.ButtonAppearance;
			}
		}

		/// <summary>
		/// Gets or sets the appearance of the buttons in the CalendarCombo and drop-down Calendar controls.
		/// </summary>
		[DefaultValue(ButtonAppearance.Light3D)]
		[Description("Determines the appearance of the buttons in the CalendarCombo and drop-down Calendar controls.")]
		public ButtonAppearance ButtonAppearance
		{
			get {return this.buttonAppearance;}
			set 
			{
				// Rejects values outside the enum, such as a cast integer, before the change
				// check.
				if (!Enum.IsDefined(typeof(ButtonAppearance), value))
					throw new InvalidEnumArgumentException();
				if (value != this.buttonAppearance)
				{
					this.buttonAppearance = value;
					OnChanged();
				}
			}
		}
		/// <summary>
		/// Only non-empty, fully opaque colors pass; Color.Empty or Color.Transparent (alpha 0)
		/// throws ArgumentException.
		/// </summary>
		private void ValidateColor(Color color)
		{
			if (color.IsEmpty || color.A != 255)
				throw new ArgumentException();
		}
		/// <summary>
		/// Gets or sets the background color of the buttons in the CalendarCombo 
		/// and drop-down Calendar controls.
		/// </summary>
		[Description("Specifies the background color of the buttons in the CalendarCombo and drop-down Calendar controls.")]
		public Color ControlColor
		{
			get {return this.controlColor;}
			set 
			{
                this.ValidateColor(value);
				// Storing only on a real change keeps OnColorsChanged, which reapplies styles and
				// drops the hover pen, from running on repeated assignments.
				if (value != this.controlColor)
				{
					this.controlColor = value;
					this.OnColorsChanged();
				}
			}
		}

        /// <summary>
        /// The designer uses the Reset/ShouldSerialize pair to restore the system-color default and
        /// to skip saving it. The reset goes through the setter, so notifications still fire.
        /// </summary>
        public void ResetControlColor()
        {
            this.ControlColor = SystemColors.Control;
        }

        public bool ShouldSerializeControlColor()
        {
            return !this.controlColor.Equals(SystemColors.Control);
        }

		/// <summary>
		/// Gets or sets the foreground color of the buttons in the CalendarCombo 
		/// and drop-down Calendar controls.
		/// </summary>
		[Description("Specifies the foreground color of the buttons in the CalendarCombo and drop-down Calendar controls.")]
		public Color ControlTextColor
		{
			get {return this.controlTextColor;}
			set 
			{
                this.ValidateColor(value);
				if (this.controlTextColor != value)
				{
					this.controlTextColor = value;
					// A text color change only drops the cached text brush and pen; unlike the
					// other color setters, it does not reapply the format styles.
					this.ResetTextResources();
				}
			}
		}

        public void ResetControlTextColor()
        {
            this.ControlTextColor = SystemColors.ControlText;
        }

        public bool ShouldSerializeControlTextColor()
        {
            return !this.controlTextColor.Equals(SystemColors.ControlText);
        }

		/// <summary>
		/// The next reads of ControlTextBrush and ControlTextPen rebuild them with the new color
		/// before the owner is notified to repaint.
		/// </summary>
		private void ResetTextResources()
		{
			if (this.controlTextBrush != null)
			{
				this.controlTextBrush.Dispose();
				this.controlTextBrush = null;
			}
			if (this.controlTextPen != null)
			{
				this.controlTextPen.Dispose();
				this.controlTextPen = null;
			}
			OnChanged();
		}

		internal Brush ControlTextBrush
		{
			get
			{
	            // The instance is reused across paints and belongs to this style, which disposes
	            // it; callers must not dispose it.
	            if (this.controlTextBrush == null)
	                this.controlTextBrush = new SolidBrush(this.controlTextColor);
	            return this.controlTextBrush;
			}
		}

		internal Pen ControlTextPen
		{
			get
			{
	            if (this.controlTextPen == null)
	                this.controlTextPen = new Pen(this.controlTextColor);
	            return controlTextPen;
			}
		}

		/// <summary>
		/// Gets or sets the base color of the ControlStyle.
		/// </summary>
		[Description("The color that will be blended with the HoverBlendColor when a flat apperance is used.")]
		public Color HoverBaseColor
		{
			get
			{
				if (this.hoverBaseColor.IsEmpty)
					return this.hotFormatStyle.BackColor;
				return this.hoverBaseColor;
			}
			set
			{
                ValidateColor(value);
				if (this.hoverBaseColor != value)
				{
					this.hoverBaseColor = value;
					this.OnColorsChanged();
				}
			}
		}

        public void ResetHoverBaseColor()
        {
            HoverBaseColor = SystemColors.Highlight;
        }

        public bool ShouldSerializeHoverBaseColor()
        {
            return !this.hoverBaseColor.Equals(SystemColors.Highlight);
        }

		/// <summary>
		/// Gets or sets the blend color of the ControlStyle.
		/// </summary>
		[Description("The color that will be blended with the HoverBaseColor when a flat appearance is used.")]
		public Color HoverBlendColor
		{
			get	{return this.hoverBlendColor;}
			set
			{
                ValidateColor(value);
				if (!this.hoverBlendColor.Equals(value))
				{
					this.hoverBlendColor = value;
					this.OnColorsChanged();
				}
			}
		}

        public void ResetHoverBlendColor()
        {
            this.HoverBlendColor = SystemColors.Window;
        }

        public bool ShouldSerializeHoverBlendColor()
        {
            return !this.HoverBlendColor.Equals(SystemColors.Window);
        }

		/// <summary>
		/// Gets or sets the Blend of the ControlStyle.
		/// </summary>
		[DefaultValue(.667f)]
		[Description("Indicates the percentage of the HoverBlendColor to blend whit the HoverBaseColor.")]
		public float HoverBlend
		{
			get	{return this.hoverBlend;}
			set
			{
				// For example, 1.5 throws ArgumentOutOfRangeException and leaves the stored blend
				// untouched.
				if (value < 0 || value > 1.0f)
					throw new ArgumentOutOfRangeException("HoverBlend", "Value must be between 0.0 and 1.0");
				if (this.hoverBlend != value)
				{
					this.hoverBlend = value;
					this.OnColorsChanged();
				}
			}
		}

		/// <summary>
		/// Gets or sets the 3DBlend of the ControlStyle.
		/// </summary>
		[DefaultValue(.5f)]
		[Description("The percentage of the HoverBlendColor to blend with the HoverBaseColor when the mouse is captured by the button.")]
		public float HoverSelectedBlend
		{
			get	{return this.hoverSelectedBlend;}
			set
			{
				if (value < 0 || value > 1.0f)
					throw new ArgumentOutOfRangeException("HoverSelectedBlend", "Value must be between 0.0 and 1.0");
				if (this.hoverSelectedBlend != value)
				{
					this.hoverSelectedBlend = value;
					this.OnColorsChanged();
				}
			}
		}
		internal Pen HoverBorderPen
		{
			get
			{
				// Built from HoverBaseColor on first use and discarded by OnColorsChanged, so it
				// follows the current base color.
				if (this.hoverBorderPen == null)
					this.hoverBorderPen = new Pen(this.HoverBaseColor);
				return this.hoverBorderPen;
			}
		}
		/// <summary>
		/// Under Office2003 the format styles are left as they are after a color change; under any
		/// other visual style all three are reapplied before the owner is notified. The hover pen
		/// is dropped so it is rebuilt from the new colors.
		/// </summary>
		private void OnColorsChanged()
		{
            if (this.VisualStyle != VisualStyle.Office2003)
            {
                this.PressedFormatStyle.ApplyVisualStyle(this.VisualStyle);
                this.HotFormatStyle.ApplyVisualStyle(this.VisualStyle);
                this.FormatStyle.ApplyVisualStyle(this.VisualStyle);
            }
			if (this.hoverBorderPen != null)
			{
				this.hoverBorderPen.Dispose();
				this.hoverBorderPen = null;
			}
            OnChanged();
		}

		/// <summary>
		/// Chooses the fill by state, draws through the other overload and returns the inner
		/// rectangle left after the border. In flat modes a pressed button uses the pressed style
		/// and the hover pen, and a hot one the hot style and the hover pen. Otherwise, or when
		/// those styles give no brush, a standalone button gets its own vertical gradient and a
		/// non-standalone one the normal style brush. Non-flat buttons use the normal style brush
		/// and the fallback border pen.
		/// </summary>
		internal Rectangle DrawButton(Graphics graphics, Rectangle clientRectangle, bool hover, bool pressed, bool standAlone)
		{
			Brush brush = null;
			Pen pen = null;
			LinearGradientBrush ownedBrush = null;
			if (this.IsFlat)
			{
				if (pressed)
				{
					brush = this.PressedFormatStyle.GetBackgroundBrush(clientRectangle);
					pen = this.HoverBorderPen;
				}
				else if(hover)
				{
					pen = this.HoverBorderPen;
					brush = this.HotFormatStyle.GetBackgroundBrush(clientRectangle);
				}
				if (brush == null)
				{
					if (standAlone)
					{
                        brush = ownedBrush = new LinearGradientBrush(clientRectangle, FormatStyle.BackColor, FormatStyle.BackColorGradient, LinearGradientMode.Vertical);
						Blend b = new Blend(4);
						// Position 0.53 appears twice, so the blend steps from 0.3 to 0.35 of the
						// way toward BackColorGradient at 53% of the height, splitting the button
						// into an upper and a lower band.
						b.Positions = new float[]{0, .53F, .53F, 1};
						b.Factors = new float[]{0, .3F, .35F, 1};
						((LinearGradientBrush)brush).Blend = b;
					}
					else
						brush = this.FormatStyle.GetBackgroundBrush(clientRectangle);
				}
			}
			else
				brush = this.FormatStyle.GetBackgroundBrush(clientRectangle);
			Rectangle result = DrawButton(graphics, clientRectangle, hover, pressed, brush, pen);
			// Only the gradient created here is disposed; brushes obtained from the format styles
			// are left to them.
			if (ownedBrush != null)
				ownedBrush.Dispose();
			return result;
		}

		/// <summary>
		/// Draws the border that matches the effective appearance and the pressed/hover state,
		/// fills what is left inside with the brush if there is one, and returns that inner
		/// rectangle for content. A null pen falls back to the owner's FlatBorderPen, or to
		/// SystemPens.ControlDark when there is no owner.
		/// </summary>
		internal Rectangle DrawButton(Graphics graphics, Rectangle clientRectangle, bool hover, bool pressed, Brush brush, Pen pen)
		{
			if (pen == null)
			{
				if (this.owner != null)					
					pen = this.owner.FlatBorderPen;
				else
					pen = SystemPens.ControlDark;
			}
			ButtonAppearance appearance = this.EffectiveButtonAppearance;
			if (pressed)
			{
				// When pressed, the flat kinds draw a one-pixel flat ring, Regular a two-pixel
				// sunken edge, and Light3D and PopUp a one-pixel sunken edge.
				switch (appearance)
				{
					case ButtonAppearance.Flat:
					case ButtonAppearance.FlatBorderless:
						clientRectangle = PaintHelper.DrawFlatBorder(graphics, pen, clientRectangle);
						break;
					case ButtonAppearance.Regular:
                        clientRectangle = PaintHelper.DrawBorder(graphics, this, clientRectangle, BorderStyle.Sunken);
						break;
					case ButtonAppearance.Light3D:
					case ButtonAppearance.PopUp:
                        clientRectangle = PaintHelper.DrawBorder(graphics, this, clientRectangle, BorderStyle.SunkenLight3D);
						break;
				}
			}
			else
				switch (appearance)
				{
					case ButtonAppearance.Regular:
						clientRectangle = PaintHelper.DrawBorder(graphics, this, clientRectangle, BorderStyle.Raised);
						break;
					case ButtonAppearance.Light3D:
						clientRectangle = PaintHelper.DrawBorder(graphics, this, clientRectangle, BorderStyle.RaisedLight3D);
						break;
					// FlatBorderless draws a border only under the mouse; otherwise the rectangle
					// is not shrunk and the fill covers the whole button.
					case ButtonAppearance.FlatBorderless:
						if (hover)
							clientRectangle = PaintHelper.DrawFlatBorder(graphics, pen, clientRectangle);
						break;
					case ButtonAppearance.Flat:
						clientRectangle = PaintHelper.DrawFlatBorder(graphics, pen, clientRectangle);
						break;
					// PopUp draws a flat ring until hovered, then a one-pixel raised edge.
					case ButtonAppearance.PopUp:
						if (hover)
                            clientRectangle = PaintHelper.DrawBorder(graphics, this, clientRectangle, BorderStyle.RaisedLight3D);
						else
							clientRectangle = PaintHelper.DrawFlatBorder(graphics, pen, clientRectangle);
						break;
				}
			if (brush != null)
				graphics.FillRectangle(brush, clientRectangle);
			return clientRectangle;
		}

		internal void DrawArrow(Graphics graphics, Rectangle buttonBounds, int direction, bool isPressed, bool isHot, bool enabled)
		{
			// A pressed non-flat button shifts its arrow one pixel down and right.
			if (isPressed && !this.IsFlat)
				buttonBounds.Offset(1, 1);

			// The arrow size is the button's smaller side, raised to at least 11 and fixed at 11
			// for flat buttons; a 17x20 button gives 17 when not flat and 11 when flat.
			int width = buttonBounds.Width;
			if (buttonBounds.Height < buttonBounds.Width)
				width = buttonBounds.Height;
			if (width < 11 || this.IsFlat)
				width = 11;

			// A disabled non-flat arrow is drawn twice, a light copy one pixel down-right under a
			// dark one, for an engraved look; a disabled flat arrow is drawn once in the dark
			// color.
			if (!enabled)
			{
				if (this.IsFlat)
					PaintHelper.DrawArrow(graphics, width, buttonBounds, direction, SystemPens.ControlDark);
				else
				{
					buttonBounds.Offset(1, 1);
					PaintHelper.DrawArrow(graphics, width, buttonBounds, direction, SystemPens.ControlLightLight);
					buttonBounds.Offset(-1, -1);
                    PaintHelper.DrawArrow(graphics, width, buttonBounds, direction, SystemPens.ControlDark);
				}
			}
			else
                PaintHelper.DrawArrow(graphics, width, buttonBounds, direction, this.ControlTextPen);
		}

		internal bool IsFlat
		{
			get
			{
	            if (this.EffectiveButtonAppearance == ButtonAppearance.Flat || this.EffectiveButtonAppearance == ButtonAppearance.FlatBorderless)
					return true;
				return false;
			}
		}

		internal bool IsFlatOrPopUp
		{
			get
			{
	            if (this.EffectiveButtonAppearance == ButtonAppearance.Flat || this.EffectiveButtonAppearance == ButtonAppearance.FlatBorderless || this.buttonAppearance == 
	                ButtonAppearance.PopUp)
					return true;
				return false;
			}
		}

        [Description("Represent the format style used to draw the buttons in the control."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public CalendarFormatStyle FormatStyle
        {
            get
            {
                // Created with the Button predefined style on first read.
                // DesignerSerializationVisibility.Content makes the designer serialize the style's
                // properties rather than replace the object.
                if (formatStyle == null)
                    formatStyle = new CalendarFormatStyle(this, PredefinedStyle.Button);
                return formatStyle;
            }
        }
        [Description("Represent the format style used to draw the buttons in the control when the mouse is over them."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public CalendarFormatStyle HotFormatStyle
        {
            get
            {
                if (hotFormatStyle == null)
                    hotFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.Hot);
                return hotFormatStyle;
            }
        }
        [Description("Represent the format style used to draw the buttons in the control when they are pressed."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public CalendarFormatStyle PressedFormatStyle
        {
            get
            {
                if (pressedFormatStyle == null)
                    pressedFormatStyle = new CalendarFormatStyle(this, PredefinedStyle.Pressed);
                return pressedFormatStyle;
            }
        }
        #region ICalendarStyleOwner Members

        Calendar ICalendarStyleOwner.Calendar
        {
            // Returns null: the format styles owned here are not tied to any calendar.
            get { return null; }
        }

        void ICalendarStyleOwner.Invalidate()
        {
            // Invalidate requests made through this owner interface become a change notification
            // to the control-style owner.
            OnChanged();
        }

        #endregion
    }
}
