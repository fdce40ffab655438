/*
 * Holds the colours, button appearance and hover blend levels used to paint the scroll bar of an
 * ExplorerScrollBar, and hands out pens and brushes built from them. Each pen and brush is created
 * on first use and cached until a value it depends on changes. Public setters validate, store,
 * drop the affected cached resources and ask the owner to repaint; the internal shade setters do
 * the same for the 3D shades that ControlColorChanged derives from ControlColor. Layout
 * serialization writes only values that differ from their defaults. The Draw methods pick borders,
 * fills and arrow glyphs from the appearance and mouse state, and Dispose releases every cached
 * resource and detaches the owner.
 */
using System;
using System.Drawing;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Represents the style of the Explorer bar.
	/// </summary>
	[System.ComponentModel.TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
	public class ControlStyle : Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// The owning scroll bar receives Invalidate after every visible change. Whether it is set
		/// decides which pen outlines unhovered Flat and PopUp buttons, and Dispose sets it to
		/// null.
		/// </summary>
		internal ExplorerScrollBar RootGroup;
		/// <summary>
		/// Each default below must match the fallback in Deserialize, the tests in Serialize and
		/// ShouldSerialize, and the value Reset restores. Changing one without the others makes a
		/// default style write entries or read back differently.
		/// </summary>
		private ScrollBarAppearance appearance = ScrollBarAppearance.Light3D;
		private System.Drawing.Color scrollBarControlColor = System.Drawing.SystemColors.Control;
		private System.Drawing.Brush controlBrush = null;
		private System.Drawing.Color scrollBarControlTextColor = System.Drawing.SystemColors.ControlText;
		private System.Drawing.Color scrollBarFrameColor = System.Drawing.SystemColors.WindowFrame;
		/// <summary>
		/// SystemColors.ScrollBar as the value also selects the checker texture in
		/// GetScrollBarBrush, so the default scroll bar shows a pattern rather than a solid fill.
		/// </summary>
		private System.Drawing.Color scrollBarColor = System.Drawing.SystemColors.ScrollBar;
		/// <summary>
		/// ControlColorChanged rewrites all four 3D shades whenever the control colour changes, so
		/// values set through their internal setters last only until then.
		/// </summary>
		private System.Drawing.Color scrollBarControlLight = System.Drawing.SystemColors.ControlLight;
		private System.Drawing.Color scrollBarControlLightLight = System.Drawing.SystemColors.ControlLightLight;
        private System.Drawing.Color scrollBarControlDark = System.Drawing.SystemColors.ControlDark;
        private System.Drawing.Color scrollBarControlDarkDark = System.Drawing.SystemColors.ControlDarkDark;
        private System.Drawing.Color hoverBaseColor = System.Drawing.SystemColors.Highlight;
		private System.Drawing.Color hoverBlendColor = System.Drawing.SystemColors.Window;
		/// <summary>
		/// 0.667f appears as a literal six times: here, in Deserialize, Serialize, ShouldSerialize,
		/// Reset and the DefaultValue attribute. All six must stay equal for a default style to
		/// round-trip without writing an entry.
		/// </summary>
		private float hoverBlend = 0.667f;
		private float hoverSelectedBlend = 0.5f;

		/// <summary>
		/// Not serialized and left unchanged by Reset; it is only read by GetUseFlatFocusRectangles
		/// and changed by SetUseFlatFocusRectangles.
		/// </summary>
		private bool useFlatFocusRectangles = true;
		/// <summary>
		/// Cached GDI+ objects: each starts null, is created by its getter on first use, and is
		/// disposed and set back to null when its source colour or blend changes, so the next
		/// getter call rebuilds it.
		/// </summary>
		private System.Drawing.Brush controlTextBrush = null;
		private System.Drawing.Pen controlTextPen = null;
		private System.Drawing.Pen ftp3dDarkDark = null;
		private System.Drawing.Pen ftpFrame = null;
		private System.Drawing.Pen ftp3dLight = null;
		private System.Drawing.Pen ftp3dLightLight = null;
		private System.Drawing.Brush ftb3dLight = null;
		private System.Drawing.Pen ftp3dDark = null;
		private System.Drawing.Brush ftb3dDark = null;
		private System.Drawing.Pen fteHoverColor = null;
		private System.Drawing.Brush fteHoverSelectedBlend = null;
		private System.Drawing.Brush fteHoverBlend = null;
		/// <summary>
		/// Holds either a checker TextureBrush or a SolidBrush, depending on the test
		/// GetScrollBarBrush makes when it builds the brush.
		/// </summary>
		private System.Drawing.Brush fbTexture = null;

		string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
		{
            get { return null; }
		}
		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
		{
            get { return false; }
		}
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			// Missing entries fall back to the same defaults that Serialize omits, so a round trip
			// of a default style writes nothing and reads back unchanged.
			this.appearance = (Janus.Windows.ExplorerBar.ScrollBarAppearance)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "buttonAppearance1", typeof(Janus.Windows.ExplorerBar.ScrollBarAppearance), Janus.Windows.ExplorerBar.ScrollBarAppearance.Light3D);
			this.scrollBarControlColor = (System.Drawing.Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "scrollBarControlColor", typeof(System.Drawing.Color), System.Drawing.SystemColors.Control);
            this.scrollBarControlTextColor = (System.Drawing.Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "scrollBarControlTextColor", typeof(System.Drawing.Color), System.Drawing.SystemColors.ControlText);
			this.hoverBaseColor = (System.Drawing.Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "hoverBaseColor", typeof(System.Drawing.Color), System.Drawing.SystemColors.Highlight);
			this.hoverBlendColor = (System.Drawing.Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "hoverBlendColor", typeof(System.Drawing.Color), System.Drawing.SystemColors.Window);
			this.scrollBarColor = (System.Drawing.Color)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "scrollBarColor", typeof(System.Drawing.Color), System.Drawing.SystemColors.ScrollBar);
			this.hoverBlend = (float)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "hoverBlend", typeof(float), 0.667f);
			this.hoverSelectedBlend = (float)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "hoverSelectedBlend", typeof(float), 0.5f);

			// Re-derives the 3D shades and drops cached brushes, because the fields above were
			// assigned directly and bypassed the property setters.
			this.ControlColorChanged();
			// The text colour's brush and pen, and the hover resources, are dropped so they are
			// rebuilt from the loaded values.
			this.ControlTextColorChanged();
			this.InvalidateFlatHoverResources();
		}
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
            // Only values that differ from their defaults are written, matching the fallbacks used
            // in Deserialize.
            if (this.appearance != ScrollBarAppearance.Light3D)
                info.AddValue("buttonAppearance1", this.appearance);
            // Equals on Color also compares known-colour identity, so a custom colour with the
            // same ARGB as SystemColors.Control still counts as changed and is written.
            if (!this.scrollBarControlColor.Equals(System.Drawing.SystemColors.Control))
                info.AddValue("scrollBarControlColor", this.scrollBarControlColor);
            if (!this.scrollBarControlTextColor.Equals(System.Drawing.SystemColors.ControlText))
                info.AddValue("scrollBarControlTextColor", this.scrollBarControlTextColor);
            if (!this.hoverBaseColor.Equals(System.Drawing.SystemColors.Highlight))
                info.AddValue("hoverBaseColor", this.hoverBaseColor);
            // This goes through ShouldSerializeHoverBlendColor, which reads the HoverBlendColor
            // property, but it amounts to the same field test as the other colours.
            if (this.ShouldSerializeHoverBlendColor())
                info.AddValue("hoverBlendColor", this.hoverBlendColor);
            if (!this.scrollBarColor.Equals(System.Drawing.SystemColors.ScrollBar))
                info.AddValue("scrollBarColor", this.scrollBarColor);
            if (this.hoverBlend != 0.667f)
                info.AddValue("hoverBlend", this.hoverBlend);
            if (this.hoverSelectedBlend != 0.5f)
                info.AddValue("hoverSelectedBlend", this.hoverSelectedBlend);
		}

		/// <summary>
		/// Internal, so only this assembly creates the style. The owner may be null, and every use
		/// of RootGroup checks for that.
		/// </summary>
		internal ControlStyle(ExplorerScrollBar owner)
		{
			RootGroup = owner;
        }

		/// <summary>
		/// Releases every cached pen and brush and detaches the owner; afterwards
		/// InvalidateViewPort does nothing because RootGroup is null.
		/// </summary>
		internal void Dispose()
		{
			if (this.controlBrush != null)
			{
				this.controlBrush.Dispose();
				this.controlBrush = null;
			}
            if (this.ftb3dDark != null)
            {
                this.ftb3dDark.Dispose();
                this.ftb3dDark = null;
            }
			if (this.ftp3dDarkDark != null)
			{
				this.ftp3dDarkDark.Dispose();
				this.ftp3dDarkDark = null;
			}
			if (this.ftp3dDark != null)
			{
				this.ftp3dDark.Dispose();
				this.ftp3dDark = null;
			}
			if (this.ftb3dLight != null)
			{
				this.ftb3dLight.Dispose();
				this.ftb3dLight = null;
			}
			if (this.ftp3dLightLight != null)
			{
				this.ftp3dLightLight.Dispose();
				this.ftp3dLightLight = null;
			}
			if (this.ftp3dLight != null)
			{
				this.ftp3dLight.Dispose();
				this.ftp3dLight = null;
			}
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
			if (this.fteHoverBlend != null)
			{
				this.fteHoverBlend.Dispose();
				this.fteHoverBlend = null;
			}
            if (this.fteHoverColor != null)
            {
                this.fteHoverColor.Dispose();
                this.fteHoverColor = null;
            }
			if (this.fteHoverSelectedBlend != null)
			{
				this.fteHoverSelectedBlend.Dispose();
				this.fteHoverSelectedBlend = null;
			}
			if (this.fbTexture != null)
			{
				this.fbTexture.Dispose();
				this.fbTexture = null;
			}
			if (this.ftpFrame != null)
			{
                this.ftpFrame.Dispose();
				this.ftpFrame = null;
			}
        	// After this, setters still work but no longer repaint. Getters still create fresh
        	// pens and brushes, which only a later Dispose releases.
        	this.RootGroup = null;
		}

		/// <summary>
		/// Safe to call before an owner is set or after Dispose; it does nothing without a
		/// RootGroup.
		/// </summary>
		private void InvalidateViewPort()
		{
			if (this.RootGroup != null) this.RootGroup.Invalidate();
		}

		/// <summary>
		/// Mirrors the checks in Serialize; true when any value differs from its default.
		/// </summary>
		internal bool ShouldSerialize()
		{
			if (this.appearance != ScrollBarAppearance.Light3D)
				return true;
			if (this.hoverBlend != 0.667f)
				return true;
			// 0.5 is a double literal; 0.5f converts to it exactly, so the float field and the
			// double compare agree.
			if (this.hoverSelectedBlend != 0.5)
				return true;
			if (this.ShouldSerializeControlColor() ||
				this.ShouldSerializeControlTextColor() ||
				this.ShouldSerializeHoverBaseColor() ||
				this.ShouldSerializeScrollBarColor() ||
				this.ShouldSerializeHoverBlendColor())
				return true;
			return false;
		}

		/// <summary>
		/// Resets the state of this instance.
		/// </summary>
		public void Reset()
		{
			// Reset restores Light3D, the declared and serialized default, so after Reset
			// ShouldSerialize reports no change.
			this.ButtonAppearance = ScrollBarAppearance.Light3D;
			this.hoverBlend = 0.667f;
			this.hoverSelectedBlend = 0.5f;
			// The first four colour resets go through their public setters, so each validates,
			// drops its own cached resources and repaints only when the value actually changes.
			this.ResetControlColor();
			this.ResetControlTextColor();
			this.ResetHoverBaseColor();
			this.ResetScrollBarColor();
			this.ResetHoverBlendColor();
		}

		/// <summary>
		/// Determines the appearnce of the scrollbar's buttons.
		/// </summary>
		[System.ComponentModel.DefaultValue(ScrollBarAppearance.Light3D)]
		[System.ComponentModel.Description("Determines the appearance of the buttons of the scroll bar.")]
		public ScrollBarAppearance ButtonAppearance
		{
			get
			{
				return this.appearance;
			}
			set
			{
				// Rejects numeric values that are not named members of ScrollBarAppearance, so the
				// drawing switches always meet a known case.
				if (!Enum.IsDefined(typeof(ScrollBarAppearance), value)) {
					throw new System.ComponentModel.InvalidEnumArgumentException();
				}
				// Assigning the current value returns without repainting.
				if (value != this.appearance)
				{
					this.appearance = value;
					this.InvalidateViewPort();
				}
			}
		}

		/// <summary>
		/// Rejects empty and any partly transparent colour; only fully opaque colours (alpha 255)
		/// are accepted, so derived pens and brushes never blend with the background.
		/// </summary>
		private void ValidateColor(System.Drawing.Color value)
		{
			// Color.Empty has A 0 and FromArgb(128, 255, 0, 0) has A 128, so both throw.
			// FromArgb(10, 20, 30) has A 255 and passes.
			if (value.IsEmpty || value.A != 255)
				throw new ArgumentException();
		}

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Brush GetControlBrush()
        {
            // Only ControlColorChanged and Dispose dispose this brush. Callers share the cached
            // instance and must not dispose it themselves.
            if (controlBrush == null)
                controlBrush = new SolidBrush(scrollBarControlColor);
            return controlBrush;
        }

		[System.ComponentModel.Description("Specifies the background color of the buttons of the scroll bar.")]
		public System.Drawing.Color ControlColor
		{
			get { return this.scrollBarControlColor; }
			set
			{
				ValidateColor(value);
				// Assigning the current colour again skips the whole chain of shade updates, brush
				// rebuilds and repaints.
				if (value != this.scrollBarControlColor)
				{
					this.scrollBarControlColor = value;
                    this.ControlColorChanged();
				}
			}
		}

        /// <summary>
        /// Reset and ShouldSerialize methods named after a property follow the WinForms designer
        /// convention: the property grid uses them to reset the value and to decide whether to
        /// persist it.
        /// </summary>
        public void ResetControlColor() { this.ControlColor = SystemColors.Control; }
        public bool ShouldSerializeControlColor() { return !this.scrollBarControlColor.Equals(System.Drawing.SystemColors.Control); }

        /// <summary>
        /// Drops the cached control brush first so the next GetControlBrush call builds it from the
        /// new colour; the derived shades are then reset through their setters, which drop their
        /// own pens and brushes.
        /// </summary>
        private void ControlColorChanged()
        {
            if (this.controlBrush != null)
            {
                this.controlBrush.Dispose();
                this.controlBrush = null;
            }
            // Exactly SystemColors.Control or SystemColors.Window keeps the system 3D shades; any
            // other base colour derives its shades from the base itself.
            if (this.scrollBarControlColor == SystemColors.Control || this.scrollBarControlColor == SystemColors.Window)
            {
                this.SetScrollBarControlDark(SystemColors.ControlDark);
                this.SetScrollBarControlDarkDark(SystemColors.ControlDarkDark);
                this.SetScrollBarControlLight(SystemColors.ControlLight);
                this.SetScrollBarControlLightLight(SystemColors.ControlLightLight);
            }
            else
            {
                // Shades are blends of black or white with the control colour; the weights are 0.5
                // for dark, 0.75 for dark-dark and 0.75 for light-light.
                this.SetScrollBarControlDark(PaintHelper.GetColor(Color.Black, this.scrollBarControlColor, 0.5f));
                this.SetScrollBarControlDarkDark(PaintHelper.GetColor(Color.Black, this.scrollBarControlColor, 0.75f));
                this.SetScrollBarControlLight(this.scrollBarControlColor);
                this.SetScrollBarControlLightLight(PaintHelper.GetColor(Color.White, this.scrollBarControlColor, 0.75f));
            }
            // The scroll bar brush's checker pattern is built from the control colour and its
            // light-light shade, so it is rebuilt even when ScrollBarColor itself is unchanged.
            this.ScrollBarColorChanged();
            this.InvalidateViewPort();
        }

		[System.ComponentModel.Description("Specifies the foreground color of the buttons of the scroll bar.")]
		public System.Drawing.Color ControlTextColor
		{
			get { return this.scrollBarControlTextColor; }
			set
			{
				ValidateColor(value);
				if (this.scrollBarControlTextColor != value)
				{
					this.scrollBarControlTextColor = value;
					// Only the text brush and pen depend on this colour, so the shades and the
					// scroll bar brush are kept.
					this.ControlTextColorChanged();
				}
			}
		}
        public void ResetControlTextColor() { this.ControlTextColor = SystemColors.ControlText; }
        public bool ShouldSerializeControlTextColor() { return !this.scrollBarControlTextColor.Equals(System.Drawing.SystemColors.ControlText); }

        private void ControlTextColorChanged()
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
            this.InvalidateViewPort();
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal Brush GetControlTextBrush()
        {
            if (this.controlTextBrush == null)
                this.controlTextBrush = new SolidBrush(this.scrollBarControlTextColor);
            return this.controlTextBrush;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetControlTextPen()
        {
            if (this.controlTextPen == null) this.controlTextPen = new System.Drawing.Pen(this.scrollBarControlTextColor);
            return this.controlTextPen;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Color GetScrollBarFrameColor()
        {
            return this.scrollBarFrameColor;
        }

        /// <summary>
        /// The frame colour has no public property and is not covered by Serialize, Deserialize or
        /// Reset. It keeps whatever was last set here, starting at SystemColors.WindowFrame.
        /// </summary>
        [System.Runtime.CompilerServices.SpecialName]
        internal void SetScrollBarFrameColor(System.Drawing.Color color)
        {
            if (this.scrollBarFrameColor != color)
            {
                this.scrollBarFrameColor = color;
                if (this.ftpFrame != null)
                {
                    this.ftpFrame.Dispose();
                    this.ftpFrame = null;
                }
                this.InvalidateViewPort();
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetScrollBarFramePen()
        {
            if (this.ftpFrame == null)
                this.ftpFrame = new System.Drawing.Pen(this.scrollBarFrameColor);
            return this.ftpFrame;
        }

		[System.ComponentModel.Description("Represents the background color of the scroll bar.")]
		public System.Drawing.Color ScrollBarColor
		{
			get { return this.scrollBarColor; }
			set
			{
				ValidateColor(value);
				// ScrollBarColorChanged drops only the scroll bar brush; none of the shades depend
				// on this colour.
				if (this.scrollBarColor != value)
				{
					this.scrollBarColor = value;
					this.ScrollBarColorChanged();
				}
			}
		}
        public void ResetScrollBarColor() { this.ScrollBarColor = SystemColors.ScrollBar; }
        public bool ShouldSerializeScrollBarColor() { return !this.scrollBarColor.Equals(System.Drawing.SystemColors.ScrollBar); }

        [System.Runtime.CompilerServices.SpecialName]
        internal Brush GetScrollBarBrush()
        {
            // The brush is built once and kept until ScrollBarColorChanged drops it. That happens
            // after a change of the scroll bar colour, the control colour, the light-light shade
            // or the dark-dark shade.
            if (this.fbTexture == null)
            {
                // A checker texture is used when the scroll bar colour equals the control colour
                // by ARGB or is still SystemColors.ScrollBar; otherwise a plain solid brush is
                // used.
                if ((this.scrollBarColor.ToArgb() == this.scrollBarControlColor.ToArgb()) || (this.scrollBarColor.Equals(SystemColors.ScrollBar)))
                {
                    // 8x8 pattern: even columns start with the control colour on even rows, odd
                    // columns start with light-light, so neighbouring pixels always alternate.
                    Bitmap bitmap = new Bitmap(8, 8);
                    // With control colour C and light-light L, row 0 reads C L C L C L C L and row
                    // 1 reads L C L C L C L C.
                    for (int i = 0; i < bitmap.Width; i += 2)
                    {
                        for (int j = 0; j < bitmap.Height; j++)
                        {
                            // If SetPixel throws, the exception is swallowed and that pixel keeps
                            // the bitmap's initial contents.
                            try
                            {
                                if ((j % 2) == 0)
                                    bitmap.SetPixel(i, j, this.scrollBarControlColor);
                                else
                                    bitmap.SetPixel(i, j, this.scrollBarControlLightLight);
                            }
                            catch
                            {
                            }
                        }
                    }
                    for (int i = 1; i < bitmap.Width; i += 2)
                    {
                        for (int j = 0; j < bitmap.Height; j++)
                        {
                            try
                            {
                                if ((j % 2) == 0)
                                    bitmap.SetPixel(i, j, this.scrollBarControlLightLight);
                                else
                                    bitmap.SetPixel(i, j, this.scrollBarControlColor);
                            }
                            catch
                            {
                            }
                        }
                    }
                    // The texture brush is created from the bitmap before the bitmap is disposed,
                    // so the brush remains usable after the bitmap is released.
                    this.fbTexture = new TextureBrush(bitmap);
                    bitmap.Dispose();
                    bitmap = null;
                }
                else
                {
                    this.fbTexture = new SolidBrush(this.scrollBarColor);
                }
            }
            return this.fbTexture;
        }

        /// <summary>
        /// The common step after any colour the scroll bar brush is built from changes: it drops
        /// only that brush and repaints.
        /// </summary>
        private void ScrollBarColorChanged()
        {
            this.DisposeScrollBarBrush();
            this.InvalidateViewPort();
        }

        /// <summary>
        /// Disposes the brush without repainting; the next GetScrollBarBrush call rebuilds it.
        /// </summary>
        internal void DisposeScrollBarBrush()
        {
            if (this.fbTexture != null)
            {
                this.fbTexture.Dispose();
                this.fbTexture = null;
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Color GetScrollBarControlLight()
        {
            return this.scrollBarControlLight;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal void SetScrollBarControlLight(System.Drawing.Color color)
        {
            // The shade setters validate like the public setters, so a non-opaque shade throws
            // ArgumentException here, including one passed in from ControlColorChanged.
            this.ValidateColor(color);
            if (this.scrollBarControlLight != color)
            {
                this.scrollBarControlLight = color;
                this.ScrollBarControlLightChanged();
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetScrollBarControlLightPen()
        {
            if (this.ftp3dLight == null)
                this.ftp3dLight = new System.Drawing.Pen(this.scrollBarControlLight);
            return this.ftp3dLight;
        }

        /// <summary>
        /// The light shade feeds only its pen. The checker texture uses light-light, not light, so
        /// the scroll bar brush is kept.
        /// </summary>
        private void ScrollBarControlLightChanged()
        {
            if (this.ftp3dLight != null)
            {
                this.ftp3dLight.Dispose();
                this.ftp3dLight = null;
            }
            this.InvalidateViewPort();
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Color GetScrollBarControlLightLight()
        {
            return this.scrollBarControlLightLight;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal void SetScrollBarControlLightLight(System.Drawing.Color color)
        {
            this.ValidateColor(color);
            if (this.scrollBarControlLightLight != color)
            {
                this.scrollBarControlLightLight = color;
                this.ScrollBarControlLightLightChanged();
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetScrollBarControlLightLightPen()
        {
            if (this.ftp3dLightLight == null)
                this.ftp3dLightLight = new System.Drawing.Pen(this.scrollBarControlLightLight);
            return this.ftp3dLightLight;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Brush GetScrollBarControlLightLightBrush()
        {
            if (this.ftb3dLight == null)
                this.ftb3dLight = new System.Drawing.SolidBrush(this.scrollBarControlLightLight);
            return this.ftb3dLight;
        }

        /// <summary>
        /// Light-light feeds its own pen, its brush and the checker texture, so all three are
        /// dropped before the repaint.
        /// </summary>
        private void ScrollBarControlLightLightChanged()
        {
            if (this.ftp3dLightLight != null)
            {
                this.ftp3dLightLight.Dispose();
                this.ftp3dLightLight = null;
            }
            if (this.ftb3dLight != null)
            {
                this.ftb3dLight.Dispose();
                this.ftb3dLight = null;
            }
            this.ScrollBarColorChanged();
            this.InvalidateViewPort();
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Color GetScrollBarControlDark()
        {
            return this.scrollBarControlDark;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal void SetScrollBarControlDark(System.Drawing.Color color)
        {
            this.ValidateColor(color);
            if (this.scrollBarControlDark != color)
            {
                this.scrollBarControlDark = color;
                this.ScrollBarControlDarkChanged();
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetScrollBarControlDarkPen()
        {
            if (this.ftp3dDark == null)
                this.ftp3dDark = new System.Drawing.Pen(this.scrollBarControlDark);
            return this.ftp3dDark;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Brush GetScrollBarControlDarkBrush()
        {
            if (this.ftb3dDark == null)
                this.ftb3dDark = new System.Drawing.SolidBrush(this.scrollBarControlDark);
            return this.ftb3dDark;
        }

        private void ScrollBarControlDarkChanged()
        {
            if (this.ftp3dDark != null)
            {
                this.ftp3dDark.Dispose();
                this.ftp3dDark = null;
            }
            this.InvalidateViewPort();
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Color GetScrollBarControlDarkDark()
        {
            return this.scrollBarControlDarkDark;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal void SetScrollBarControlDarkDark(System.Drawing.Color color)
        {
            this.ValidateColor(color);
            if (this.scrollBarControlDarkDark != color)
            {
                this.scrollBarControlDarkDark = color;
                this.ScrollBarControlDarkDarkChanged();
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetScrollBarControlDarkDarkPen()
        {
            if (this.ftp3dDarkDark == null)
                this.ftp3dDarkDark = new System.Drawing.Pen(this.scrollBarControlDarkDark);
            return this.ftp3dDarkDark;
        }

        private void ScrollBarControlDarkDarkChanged()
        {
            if (this.ftp3dDarkDark != null)
            {
                this.ftp3dDarkDark.Dispose();
                this.ftp3dDarkDark = null;
            }
            this.ScrollBarColorChanged();
            this.InvalidateViewPort();
        }

		[System.ComponentModel.Description("Represents the color that will be blended with the HoverBlendColor when a flat apperance is used.")]
		public System.Drawing.Color HoverBaseColor
		{
			get { return this.hoverBaseColor; }
			set
			{
				ValidateColor(value);
				if (value != this.hoverBaseColor)
				{
					this.hoverBaseColor = value;
					this.InvalidateFlatHoverResources();
				}
			}
		}
        public void ResetHoverBaseColor() { this.HoverBaseColor = SystemColors.Highlight; }
        public bool ShouldSerializeHoverBaseColor() { return !this.hoverBaseColor.Equals(System.Drawing.SystemColors.Highlight); }

		[System.ComponentModel.Description("Represents the color that will be blended with the HoverBaseColor when a flat appearance is used.")]
		public System.Drawing.Color HoverBlendColor
		{
			get { return this.hoverBlendColor; }
			set
			{
				ValidateColor(value);
				if (!this.hoverBlendColor.Equals(value))
				{
					this.hoverBlendColor = value;
					this.InvalidateFlatHoverResources();
				}
			}
		}
        /// <summary>
        /// Assigns the field directly, so cached hover brushes are not dropped and no repaint is
        /// requested.
        /// </summary>
        public void ResetHoverBlendColor() { this.hoverBlendColor = SystemColors.Window; }
        public bool ShouldSerializeHoverBlendColor() { return !this.HoverBlendColor.Equals(System.Drawing.SystemColors.Window); }

		[System.ComponentModel.DefaultValue(0.667f)]
		[System.ComponentModel.Description("Represents the percentage of the HoverBlendColor to blend whit the HoverBaseColor.")]
		public float HoverBlend
		{
			get { return this.hoverBlend; }
			set
			{
				// Both ends are inclusive: 0.0 and 1.0 are accepted, anything outside throws
				// before the field changes.
				if (value < 0 || value > 1)
				{
					throw new ArgumentOutOfRangeException("value", "value must be between 0.0 and 1.0");
				}
				if (this.hoverBlend != value)
				{
					this.hoverBlend = value;
					this.InvalidateFlatHoverResources();
				}
			}
		}

		[System.ComponentModel.DefaultValue(0.5f)]
		[System.ComponentModel.Description("Represents the percentage of the HoverBlendColor to blend with the HoverBaseColor when the mouse is captured by the button.")]
		public float HoverSelectedBlend
		{
			get { return this.hoverSelectedBlend; }
			set
			{
				// Same inclusive range as HoverBlend: 0.0f and 1.0f pass, while -0.1f or 1.01f
				// throw before the field changes.
				if (value < 0 || value > 1)
				{
					throw new ArgumentOutOfRangeException("value", "value must be between 0.0 and 1.0");
				}
				if (this.hoverSelectedBlend != value)
				{
					this.hoverSelectedBlend = value;
					this.InvalidateFlatHoverResources();
				}
			}
		}

        [System.Runtime.CompilerServices.SpecialName]
        internal Brush GetHoverBrush()
        {
            if (this.fteHoverBlend == null)
                this.fteHoverBlend = new SolidBrush(PaintHelper.GetColor(this.hoverBlendColor, this.hoverBaseColor, this.hoverBlend));
            return this.fteHoverBlend;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal Brush GetHoverSelectedBrush()
        {
            if (this.fteHoverSelectedBlend == null)
                this.fteHoverSelectedBlend = new SolidBrush(PaintHelper.GetColor(this.hoverBlendColor, this.hoverBaseColor, this.hoverSelectedBlend));
            return this.fteHoverSelectedBlend;
        }

        [System.Runtime.CompilerServices.SpecialName]
        internal System.Drawing.Pen GetHoverPen()
        {
            // Outlines hovered and pressed flat buttons in the unblended base colour.
            if (this.fteHoverColor == null)
                this.fteHoverColor = new System.Drawing.Pen(this.hoverBaseColor);
            return this.fteHoverColor;
        }

		/// <summary>
		/// Every hover resource depends on the base colour, the blend colour or a blend level, so
		/// all three are dropped together and rebuilt on demand.
		/// </summary>
		private void InvalidateFlatHoverResources()
		{
			if (this.fteHoverBlend != null)
			{
				this.fteHoverBlend.Dispose();
				this.fteHoverBlend = null;
			}
			if (this.fteHoverSelectedBlend != null)
			{
				this.fteHoverSelectedBlend.Dispose();
				this.fteHoverSelectedBlend = null;
			}
            if (this.fteHoverColor != null)
            {
                this.fteHoverColor.Dispose();
                this.fteHoverColor = null;
            }
			this.InvalidateViewPort();
		}

		/// <summary>
		/// Each case draws the border first and narrows bounds to the area inside it, and only that
		/// inner area is filled, so the border is not painted over.
		/// </summary>
		internal void DrawButton(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool isMouseOver, bool isMouseDown)
		{
			// The fill starts as the plain control brush. Only the flat styles on hover or press
			// swap in a hover brush; every other case fills with the control colour.
			System.Drawing.Brush backBrush = this.GetControlBrush();
			// A pressed button draws sunken or hover-selected; the Regular style only gets a dark
			// outline when pressed.
			if (isMouseDown)
			{
				switch (this.appearance)
				{
					case ScrollBarAppearance.Flat:
					case ScrollBarAppearance.FlatBorderless:
						backBrush = this.GetHoverSelectedBrush();
						bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
                        break;
					case ScrollBarAppearance.Regular:
						bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
						break;
					case ScrollBarAppearance.PopUp:
					case ScrollBarAppearance.Light3D:
						bounds = PaintHelper.DrawBorder(graphics, this, bounds, Janus.Windows.ExplorerBar.BorderStyle.SunkenLight3D);
						break;
				}
			}
			else
			{
				switch (this.appearance)
				{
					case ScrollBarAppearance.Regular:
						bounds = PaintHelper.DrawBorder(graphics, this, bounds, Janus.Windows.ExplorerBar.BorderStyle.Raised);
						break;
					case ScrollBarAppearance.Light3D:
						bounds = PaintHelper.DrawBorder(graphics, this, bounds, Janus.Windows.ExplorerBar.BorderStyle.RaisedLight3D);
						break;
					// When not hovered, FlatBorderless draws no border at all, so the fill covers
					// the whole bounds.
					case ScrollBarAppearance.FlatBorderless:
						if (isMouseOver)
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
							backBrush = this.GetHoverBrush();
						}
						break;
					// Unhovered Flat is outlined with the frame pen while an owner is set, and
					// with the dark shade when there is none.
					case ScrollBarAppearance.Flat:
						if (isMouseOver)
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
							backBrush = this.GetHoverBrush();
						}
						else if (this.RootGroup != null)
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarFramePen(), bounds);
						}
						else
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
						}
						break;
					// PopUp looks like Flat until hovered, then raises with the light 3D border.
					case ScrollBarAppearance.PopUp:
						if (isMouseOver)
						{
							bounds = PaintHelper.DrawBorder(graphics, this, bounds, Janus.Windows.ExplorerBar.BorderStyle.RaisedLight3D);
						}
						else if (this.RootGroup != null)
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarFramePen(), bounds);
						}
						else
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
						}
						break;
				}
			}
			// With no border drawn, as for unhovered FlatBorderless, the fill covers the full
			// original rectangle.
			graphics.FillRectangle(backBrush, bounds);
        }

        /// <summary>
        /// Uses the same appearance rules as DrawButton.
        /// </summary>
        internal void DrawToolButton(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, bool mouseOver, bool mouseDown)
		{
            // The case-by-case logic copies DrawButton. A change to the appearance rules in one
            // method leaves the other painting the old way.
            System.Drawing.Brush baseBrush = this.GetControlBrush();
			if (mouseDown)
			{
                switch (this.appearance)
                {
					case ScrollBarAppearance.Flat:
					case ScrollBarAppearance.FlatBorderless:
                        baseBrush = this.GetHoverSelectedBrush();
						bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
                        break;
					case ScrollBarAppearance.Regular:
						bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
						break;
					case ScrollBarAppearance.PopUp:
					case ScrollBarAppearance.Light3D:
                        bounds = PaintHelper.DrawBorder(graphics, this, bounds, BorderStyle.SunkenLight3D);
						break;
				}
			}
			else
			{
				switch (this.appearance)
				{
					case ScrollBarAppearance.Regular:
                        bounds = PaintHelper.DrawBorder(graphics, this, bounds, BorderStyle.Raised);
                        break;
					case ScrollBarAppearance.Light3D:
                        bounds = PaintHelper.DrawBorder(graphics, this, bounds, BorderStyle.RaisedLight3D);
                        break;
                    case ScrollBarAppearance.FlatBorderless:
                        if (mouseOver)
                        {
                            bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
                            baseBrush = this.GetHoverBrush();
                        }
                        break;
                    case ScrollBarAppearance.Flat:
                        if (mouseOver)
                        {
                            bounds = PaintHelper.DrawBorder(graphics, this.GetHoverPen(), bounds);
                            baseBrush = this.GetHoverBrush();
                        }
                        else if (this.RootGroup != null)
                        {
                            bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarFramePen(), bounds);
                        }
                        else
                        {
                            bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
                        }
						break;
					case ScrollBarAppearance.PopUp:
						if (mouseOver)
						{
							bounds = PaintHelper.DrawBorder(graphics, this, bounds, BorderStyle.RaisedLight3D);
						}
						else if (this.RootGroup != null)
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarFramePen(), bounds);
						}
						else
						{
							bounds = PaintHelper.DrawBorder(graphics, this.GetScrollBarControlDarkPen(), bounds);
						}
						break;
				}
			}
			graphics.FillRectangle(baseBrush, bounds);
		}

        internal void DrawScrollButton(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, int direction, bool mouseDown, bool mouseOver, bool enabled)
		{
			// Non-flat styles shift the glyph one pixel down and right while pressed to give a
			// pushed look; flat styles keep it in place.
			if (mouseDown && !this.UseFlatFocusRectangles())
			{
				// Rectangle is a struct, so Offset moves only this method's copy of bounds.
				bounds.Offset(1, 1);
			}
			// For a pressed, disabled 3D button the shifts add up: the light-light glyph lands two
			// pixels down and right of the original bounds, and the dark one lands one pixel off.
			if (!enabled)
			{
				if (this.UseFlatFocusRectangles())
				{
                    // Flat styles draw a disabled glyph once in the dark shade, without the etched
                    // highlight.
                    DrawScrollButtonTriangle(graphics, bounds.Width, bounds, direction, this.GetScrollBarControlDarkPen());
				}
				else
				{
					// The disabled 3D look draws the glyph in light-light offset by one pixel,
					// then in the dark shade at the original place, giving an etched effect.
					bounds.Offset(1, 1);
					this.DrawScrollButtonTriangle(graphics, bounds.Width, bounds, direction, this.GetScrollBarControlLightLightPen());
					bounds.Offset(-1, -1);
					this.DrawScrollButtonTriangle(graphics, bounds.Width, bounds, direction, this.GetScrollBarControlDarkPen());
				}
                return;
			}
			// Enabled glyphs use the control text colour. The stripe length is the button width,
			// so the arrow scales with the button.
			this.DrawScrollButtonTriangle(graphics, bounds.Width, bounds, direction, this.GetControlTextPen());
		}

		internal void DrawScrollButtonTriangle(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, int direction)
		{
			// Uses the height as the stripe length, while DrawScrollButton uses the width.
			this.DrawScrollButtonTriangle(graphics, bounds.Height, bounds, direction, this.GetControlTextPen());
		}

        /// <summary>
        /// Same rules as DrawScrollButton, but with vertical stripes sized from the height, so the
        /// arrow points sideways.
        /// </summary>
        internal void DrawToolButtonArrow(System.Drawing.Graphics graphics, System.Drawing.Rectangle bounds, int direction, bool mouseDown, bool mouseOver, bool enabled)
        {
            if (mouseDown && !this.UseFlatFocusRectangles())
                bounds.Offset(1, 1);
            if (!enabled)
            {
                if (this.UseFlatFocusRectangles())
                {
                    DrawVerticalScrollButtonTriangle(graphics, bounds.Height, bounds, direction, this.GetScrollBarControlDarkPen());
                }
                else
                {
                    bounds.Offset(1, 1);
                    this.DrawVerticalScrollButtonTriangle(graphics, bounds.Height, bounds, direction, this.GetScrollBarControlLightLightPen());
                    bounds.Offset(-1, -1);
                    this.DrawVerticalScrollButtonTriangle(graphics, bounds.Height, bounds, direction, this.GetScrollBarControlDarkPen());
                }
                return;
            }
            this.DrawVerticalScrollButtonTriangle(graphics, bounds.Height, bounds, direction, this.GetControlTextPen());
        }

		/// <summary>
		/// Derived only from the appearance; the stored useFlatFocusRectangles flag is read by
		/// GetUseFlatFocusRectangles instead.
		/// </summary>
		[System.Runtime.CompilerServices.SpecialName]
		internal bool UseFlatFocusRectangles()
		{
			if (this.appearance == ScrollBarAppearance.Flat || this.appearance == ScrollBarAppearance.FlatBorderless)
				return true;
			return false;
		}

		/// <summary>
		/// Read by DrawControlAsDisabled; the glyph drawing uses UseFlatFocusRectangles instead,
		/// which ignores this flag.
		/// </summary>
		[System.Runtime.CompilerServices.SpecialName]
		internal bool GetUseFlatFocusRectangles()
		{
			return this.useFlatFocusRectangles;
		}

		[System.Runtime.CompilerServices.SpecialName]
		internal void SetUseFlatFocusRectangles(bool value)
		{
			if (this.useFlatFocusRectangles != value)
			{
				this.useFlatFocusRectangles = value;
				this.InvalidateViewPort();
			}
		}

		[System.Runtime.CompilerServices.SpecialName]
		internal bool DrawControlAsDisabled()
		{
			// When the flag is set, even Regular and Light3D report true under the standard colour
			// scheme. Otherwise only Flat, FlatBorderless and PopUp do.
			if (this.GetUseFlatFocusRectangles() && VisualRenderer.UsesStandardColorScheme())
				return true;
			if (this.appearance == ScrollBarAppearance.Flat || this.appearance == ScrollBarAppearance.FlatBorderless || this.appearance == ScrollBarAppearance.PopUp)
				return true;
			return false;
		}

		/// <summary>
		/// Fills the area with one vertical line per column; height is the number of pixels per
		/// line.
		/// </summary>
		private void DrawRectangle(System.Drawing.Graphics graphics, int x, int y, int height, int width, System.Drawing.Pen p)
		{
			for (int i = 0; i < width; i++)
			{
				// DrawLine includes both end points, so the end is y + height - 1; a height of 5
				// starting at y 10 covers rows 10 to 14.
				graphics.DrawLine(p, x + i, y, x + i, (y + height) - 1);
			}
		}

		/// <summary>
		/// The arrow is drawn as horizontal stripes that shrink by two pixels per row, pointing
		/// down when direction is positive and up when negative.
		/// </summary>
		private void DrawScrollButtonTriangle(System.Drawing.Graphics graphics, int stripeLength, System.Drawing.Rectangle bounds, int direction, System.Drawing.Pen pen)
		{
			// The first stripe is half the given length and forced odd so the arrow has a
			// single-pixel tip; for a length of 16 the stripe is 8, becomes 7, and the arrow is 4
			// rows high.
			int stripe = stripeLength / 2;
			// A stripeLength of 0 or 1 gives stripe 0, which becomes -1, so the loop below never
			// runs and nothing is drawn.
			if ((stripe % 2) == 0)
			{
				stripe--;
			}
			int rows = (stripe / 2) + 1;
			int y;
			if (direction > 0)
			{
				// Centres the arrow vertically: with a height of 16 and 4 rows, y starts 6 below
				// Top and the rows occupy offsets 6 to 9.
				y = bounds.Top + ((bounds.Height - rows) / 2);
			}
			else
			{
				// For an upward arrow the widest stripe goes on the last row and each later stripe
				// moves one row up, so the same rows are covered in reverse.
				y = (bounds.Top + ((bounds.Height - rows) / 2)) + (rows - 1);
			}
			// Centres the widest stripe; each row then moves x one pixel right and is two pixels
			// shorter, keeping every stripe centred. A width of 16 and a stripe of 7 give x = Left
			// + 4 and a first stripe from Left + 4 to Left + 10.
			int x = bounds.Left + ((bounds.Width - stripe) / 2);
			// stripe is odd and drops by 2 each pass, so it never reaches 0; the loop ends after
			// the one-pixel row, when stripe becomes -1.
			while (stripe >= 0)
			{
				// A one-pixel row is drawn as a two-pixel line reaching back one row so the tip
				// stays visible.
				if (stripe == 1)
				{
					graphics.DrawLine(pen, x, y - direction, x, y);
				}
				else
				{
					graphics.DrawLine(pen, x, y, (x + stripe) - 1, y);
				}
				x++;
				stripe -= 2;
				y += direction;
			}
		}

		/// <summary>
		/// The same stepping as DrawScrollButtonTriangle with the axes swapped: vertical stripes
		/// that point right for a positive direction and left for a negative one.
		/// </summary>
		private void DrawVerticalScrollButtonTriangle(System.Drawing.Graphics graphics, int stripeLength, System.Drawing.Rectangle bounds, int direction, System.Drawing.Pen pen)
		{
			int stripe = stripeLength / 2;
			if ((stripe % 2) == 0)
			{
				stripe--;
			}
			int rows = (stripe / 2) + 1;
			int x;
			if (direction > 0)
			{
				// A negative direction starts at the rightmost column and steps left, so the
				// widest stripe sits on the right and the tip points left.
				x = bounds.Left + ((bounds.Width - rows) / 2);
			}
			else
			{
				x = (bounds.Left + ((bounds.Width - rows) / 2)) + (rows - 1);
			}
			int y = bounds.Top + ((bounds.Height - stripe) / 2);
			while (stripe >= 0)
			{
				if (stripe == 1)
				{
					// The one-pixel stripe is drawn as a two-pixel horizontal line reaching back
					// one column toward the wider stripes, so the tip stays visible.
					graphics.DrawLine(pen, x - direction, y, x, y);
				}
				else
				{
					graphics.DrawLine(pen, x, y, x, (y + stripe) - 1);
				}
				x += direction;
				stripe -= 2;
				y++;
			}
		}
	}
}
