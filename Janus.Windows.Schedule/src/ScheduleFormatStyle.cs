/*
 * Holds the colors, font flags, blend and alpha settings of one Schedule element, turns them into
 * brushes and fonts for painting, and saves and restores them through the XML layout reader and
 * writer. Unset settings are kept as sentinels (Color.Empty, TriState.Empty, AlphaMode.Empty, -1)
 * and resolved first against visual-style defaults from ApplyVisualStyle, then against the owning
 * Schedule or the calendar, then against fixed fallbacks. Intersect and IntersectEffective layer
 * one style over another by copying this style and overwriting whatever the other style sets.
 * Brushes and built fonts are cached until DisposeResources, and the public setters call
 * NotifyChanged on a real change.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Drawing2D;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// A format style that can be applied to an element in the Schedule control.
	/// </summary>
	[
	Localizable(true),
	TypeConverter("System.ComponentModel.ExpandableObjectConverter")
	]
	public class ScheduleFormatStyle : IJanusXmlLayoutsSupport, IJanusFormatStyle
	{
		#region Variables
		/// <summary>
		/// Supplies the Schedule used for inherited blend, alpha and blend color, and receives
		/// InvalidateFormatStyleLayout. It is null for styles made by the parameterless constructor
		/// or by Copy, and then Schedule returns null.
		/// </summary>
		internal IFormatStyleOwner owner;
		/// <summary>
		/// Explicit back color, where Color.Empty means unset; the BackColor getter then returns
		/// defaultBackColor instead.
		/// </summary>
		private Color backColor = Color.Empty;
		private Color backColorGradient = Color.Empty;
        private BackgroundGradientMode backgroundGradientMode;
		private Color foreColor;
		private Font font;
		internal TriState fontBold = TriState.Empty;
		private TriState fontItalic = TriState.Empty;
		private TriState fontUnderline = TriState.Empty;
		private TriState fontStrikeout = TriState.Empty;
		/// <summary>
		/// Brushes cached and owned by this style. GetBackgroundBrush rebuilds backBrush,
		/// GetForeBrush builds foreBrush once, and DisposeResources releases both.
		/// </summary>
		private Brush backBrush;
		private Brush foreBrush;
		private PredefinedStyle predefinedStyle;
		/// <summary>
		/// Fallback colors and gradient mode that ApplyVisualStyle picks from predefinedStyle. They
		/// are used only while the matching explicit field is empty, and they are never serialized.
		/// </summary>
		private Color defaultBackColor = Color.Empty;
		private Color defaultBackColorGradient = Color.Empty;
		private BackgroundGradientMode defaultGradientMode;
		internal VisualStyle visualStyle = VisualStyle.Standard;
		private string key;
		/// <summary>
		/// Alpha from 0 to 255, or -1 for unset; Reset and the layout reader both start it at -1.
		/// </summary>
		private int alpha;
		/// <summary>
		/// Blend ratios from 0 to 1 giving the weight of BlendColor; -1 means inherit through
		/// EffectiveBlend and EffectiveBlendGradient.
		/// </summary>
		private float blend = -1;
		private float blendGradient = -1;
		private AlphaMode backColorAlphaMode = AlphaMode.Empty;
		private AlphaMode foreColorAlphaMode = AlphaMode.Empty;
		internal string styleName = "";
		/// <summary>
		/// fontScale is the requested size multiplier, kept within 0 to 2 by FontScale.
		/// appliedFontScale is the multiplier already built into font, so a rescale divides it out
		/// first.
		/// </summary>
		private float fontScale = 1f;
		private float appliedFontScale = 1f;
		/// <summary>
		/// While false, NotifyChanged does nothing; the constructors turn it off while Reset runs.
		/// </summary>
		private bool notifyEnabled = true;
		/// <summary>
		/// Second source of inherited defaults, consulted only when Schedule is null; NotifyChanged
		/// also invalidates it alongside the owner.
		/// </summary>
		internal Calendar calendar = null;
		#endregion

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// The style's Key serves as its identifier inside the layout.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		/// <summary>
		/// predefinedStyle is read first because the ForeColor fallback, DefaultForeColor, depends
		/// on it. Each missing entry gets the same value Reset would give, so an entry Serialize
		/// left out reads back unchanged. Fields are assigned directly, so no change notification
		/// is raised. Font and fontScale are neither read here nor written by Serialize.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{			
			predefinedStyle = (PredefinedStyle) JanusLayoutReader.GetPropertyValue(info,"PredefinedStyle", typeof(PredefinedStyle), PredefinedStyle.None);
			backColor = (Color) JanusLayoutReader.GetPropertyValue(info,"BackColor", typeof(Color), Color.Empty);
			fontBold = (TriState) JanusLayoutReader.GetPropertyValue(info,"FontBold", typeof(TriState), TriState.Empty);
			fontItalic = (TriState) JanusLayoutReader.GetPropertyValue(info,"FontItalic", typeof(TriState), TriState.Empty);
            fontStrikeout = (TriState)JanusLayoutReader.GetPropertyValue(info, "FontStrikeout", typeof(TriState), TriState.Empty);
			fontUnderline = (TriState) JanusLayoutReader.GetPropertyValue(info,"FontUnderline", typeof(TriState), TriState.Empty);
			foreColor = (Color) JanusLayoutReader.GetPropertyValue(info,"ForeColor", typeof(Color), this.DefaultForeColor);
			blend = (float) JanusLayoutReader.GetPropertyValue(info,"Blend", typeof(float), -1f);
            blendGradient = (float)JanusLayoutReader.GetPropertyValue(info, "BlendGradient", typeof(float), -1f);
			backColorGradient = (Color) JanusLayoutReader.GetPropertyValue(info,"BackColorGradient", typeof(Color), Color.Empty);
			backgroundGradientMode = (BackgroundGradientMode) JanusLayoutReader.GetPropertyValue(info,"BackgroundGradientMode", typeof(BackgroundGradientMode), BackgroundGradientMode.Empty);
			key = (string) JanusLayoutReader.GetPropertyValue(info,"Key", typeof(string), "");
            backColorAlphaMode = (AlphaMode)JanusLayoutReader.GetPropertyValue(info, "BackColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
            alpha = (int)JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof(int), -1);
			foreColorAlphaMode = (AlphaMode) JanusLayoutReader.GetPropertyValue(info,"ForeColorAlphaMode", typeof(AlphaMode), AlphaMode.Empty);
		}

		/// <summary>
		/// Writes an entry only where the field differs from its unset sentinel, mirroring the
		/// defaults in Deserialize. ForeColor is compared with DefaultForeColor, so a Selected
		/// style still holding HighlightText writes nothing for it. Visual-style defaults live in
		/// separate fields and are never written.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (backColor != Color.Empty) 
			{
				info.AddValue("BackColor", backColor);
			} 
			if (fontBold != TriState.Empty) 
			{
				info.AddValue("FontBold", fontBold);
			} 
			if (fontItalic != TriState.Empty) 
			{
				info.AddValue("FontItalic", fontItalic);
			} 
			if (fontStrikeout != TriState.Empty) 
			{
				info.AddValue("FontStrikeout", fontStrikeout);
			} 
			if (fontUnderline != TriState.Empty) 
			{
				info.AddValue("FontUnderline", fontUnderline);
			} 
			if (foreColor != this.DefaultForeColor) 
			{
				info.AddValue("ForeColor", foreColor);
			} 
			if (this.predefinedStyle != PredefinedStyle.None) 
			{
				info.AddValue("PredefinedStyle", this.predefinedStyle);
			} 
			if (blend != -1f) 
			{
				info.AddValue("Blend", blend);
			} 
			if (blendGradient != -1f) 
			{
				info.AddValue("BlendGradient", blendGradient);
			} 
			if (backColorGradient != Color.Empty) 
			{
				info.AddValue("BackColorGradient", backColorGradient);
			} 
			if (backgroundGradientMode != BackgroundGradientMode.Empty) 
			{
				info.AddValue("BackgroundGradientMode", backgroundGradientMode);
			} 
			if (key != "") 
			{
				info.AddValue("Key", key);
			} 
            if (alpha != -1)
            {
                info.AddValue("Alpha", alpha);
            }
			if (foreColorAlphaMode != AlphaMode.Empty) 
			{
				info.AddValue("ForeColorAlphaMode", foreColorAlphaMode);
			} 
            if (backColorAlphaMode != AlphaMode.Empty)
            {
                info.AddValue("BackColorAlphaMode", backColorAlphaMode);
            }
		}
		#endregion

		#region Constructors
		/// <summary>
		/// Custom style with no owner. Reset leaves the defaults of the Default visual style, which
		/// for PredefinedStyle.None means an empty back color.
		/// </summary>
		public ScheduleFormatStyle() : this(PredefinedStyle.None) {}

		internal ScheduleFormatStyle(PredefinedStyle predefinedStyle)
		{
			// predefinedStyle must be set before Reset, since Reset derives the fore color and the
			// visual-style defaults from it. Notifications are off during Reset, so constructing a
			// style causes no repaint.
			this.predefinedStyle = predefinedStyle;
			this.notifyEnabled = false;
			this.Reset();
			this.notifyEnabled = true;
		}

		/// <summary>
		/// Create a new instance of a ScheduleFormatStyle class.
		/// </summary>
		internal ScheduleFormatStyle(IFormatStyleOwner owner, PredefinedStyle predefinedStyle)
		{
			// Same as the other internal constructor but keeps the owner, whose Schedule supplies
			// inherited values. The owner is already set while Reset runs, which is why
			// notifications are switched off around it.
			this.owner = owner;
			this.predefinedStyle = predefinedStyle;
			this.notifyEnabled = false;
			this.Reset();
			this.notifyEnabled = true;
		}
		#endregion

		#region Properties
		[Browsable(false)]
		public Schedule Schedule
		{
			get
			{
				// Without an owner, inherited values are resolved through calendar or through
				// fixed fallbacks instead.
				if (this.owner == null)
					return null;
				else
					return this.owner.Schedule;
			}
		}
		#endregion

		#region Methods
        /// <summary>
        /// Resets the appearance settings to their default values. 
        /// </summary>
		public void Reset() 
		{    
			// Clears every explicit setting to its unset sentinel, including the font reference.
			// It then reapplies the Default visual style, which recomputes the default colors and
			// notifies once; the final NotifyChanged notifies a second time. predefinedStyle,
			// owner, calendar and key are kept.
			this.backColor = Color.Empty;
			this.alpha = -1;
			this.backColorAlphaMode = AlphaMode.Empty;
			this.foreColorAlphaMode = AlphaMode.Empty;
			this.font = null;
			this.fontBold = TriState.Empty;
			this.fontItalic = TriState.Empty;
			this.fontStrikeout = TriState.Empty;
			this.fontUnderline = TriState.Empty;
			this.foreColor = this.DefaultForeColor;
			this.fontScale = 1;
			this.blend = -1;
			this.blendGradient = -1;
			this.backColorGradient = Color.Empty;
			this.backgroundGradientMode = BackgroundGradientMode.Empty;
			// Run after foreColor is reset, although the fore color default does not depend on the
			// visual style.
			this.ApplyVisualStyle(VisualStyle.Default);
			this.NotifyChanged();
        }

		/// <summary>
		/// Reports whether any explicit setting differs from its unset value. Unlike
		/// HasDefaultValues, it also counts a set font and a fontScale other than 1. Example: a
		/// style whose only change is FontScale 1.5 returns true here, while HasDefaultValues stays
		/// true.
		/// </summary>
		public bool ShouldSerialize()
		{
			if (this.backColor != Color.Empty) 
			{
				return true;
			} 
			if (this.font != null) 
			{
				return true;
			} 
			if (this.fontBold != TriState.Empty) 
			{
				return true;
			} 
			if (this.fontItalic != TriState.Empty) 
			{
				return true;
			} 
			if (this.fontStrikeout != TriState.Empty) 
			{
				return true;
			} 
			if (this.fontUnderline != TriState.Empty) 
			{
				return true;
			} 
			if (this.foreColor != this.DefaultForeColor) 
			{
				return true;
			} 
			if (this.fontScale != 1) 
			{
				return true;
			} 
			if (this.blend != -1f) 
			{
				return true;
			} 
			if (this.blendGradient != -1f) 
			{
				return true;
			} 
			if (this.backColorGradient != Color.Empty) 
			{
				return true;
			} 
			if (this.backgroundGradientMode != BackgroundGradientMode.Empty) 
			{
				return true;
			} 
			if (this.alpha != -1) 
			{
				return true;
			} 
			if (this.backColorAlphaMode != AlphaMode.Empty) 
			{
				return true;
			} 
			if (this.foreColorAlphaMode != AlphaMode.Empty) 
			{
				return true;
			} 
			return false;
		}

		internal bool IsEmpty
		{
			get
			{
				// A predefined style owned directly by the Schedule is never reported empty, even
				// with no explicit settings. Every other style is empty exactly when
				// HasDefaultValues is true.
				if (this.predefinedStyle != PredefinedStyle.None) 
				{
					if (this.owner is Schedule) 
					{
						return false;
					}
				} 
				return this.HasDefaultValues;
			}
		}

		internal bool HasDefaultValues
		{
			get
			{
				// True when every serializable setting except predefinedStyle and key holds its
				// unset value; font and fontScale are not checked. Intersect and
				// IntersectEffective return early for a custom style that passes this test.
				if (this.backColor != Color.Empty) 
				{
					return false;
				}
				if (this.fontBold != TriState.Empty) 
				{
					return false;
				} 
				if (this.fontItalic != TriState.Empty) 
				{
					return false;
				} 
				if (this.fontStrikeout != TriState.Empty) 
				{
					return false;
				} 
				if (this.fontUnderline != TriState.Empty) 
				{
					return false;
				} 
				if (this.foreColor != this.DefaultForeColor) 
				{
					return false;
				} 
				if (this.blend != -1f) 
				{
					return false;
				} 
				if (this.blendGradient != -1f) 
				{
					return false;
				} 
				if (this.backColorGradient != Color.Empty) 
				{
					return false;
				} 
				if (this.backgroundGradientMode != BackgroundGradientMode.Empty) 
				{
					return false;
				} 
				if (this.alpha != -1) 
				{
					return false;
				} 
				if (this.backColorAlphaMode != AlphaMode.Empty) 
				{
					return false;
				} 
				if (this.foreColorAlphaMode != AlphaMode.Empty) 
				{
					return false;
				} 
				return true;
			}
		}

		/// <summary>
		/// Creates a copy of a specified ScheduleFormatStyle.
		/// </summary>
		/// <param name="baseStyle">Specifies a ScheduleFormatStyle that will be used as a base for settings to be applied to this ScheduleFormatStyle. </param>
		public ScheduleFormatStyle(ScheduleFormatStyle baseStyle)
		{
			// Builds a custom copy of baseStyle. BackColor, BackColorGradient and
			// BackgroundGradientMode are read through their properties, so a visual-style default
			// of the base becomes an explicit value here. A base font is cloned and the tri-state
			// flags are cleared, because the clone already carries that bold, italic, strikeout
			// and underline state. Without a base font, the flags are copied instead.
			this.predefinedStyle = PredefinedStyle.None;
			this.backColor = baseStyle.BackColor;
			if (baseStyle.font != null) 
			{
				this.font = (Font) baseStyle.font.Clone();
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
			this.foreColor = baseStyle.foreColor;
			this.fontScale = baseStyle.fontScale;
			this.appliedFontScale = baseStyle.appliedFontScale;
			blend = baseStyle.blend;
			blendGradient = baseStyle.blendGradient;
			this.backColorGradient = baseStyle.BackColorGradient;
			this.backgroundGradientMode = baseStyle.BackgroundGradientMode;
			this.owner = baseStyle.owner;
			this.calendar = baseStyle.calendar;
			this.alpha = baseStyle.alpha;
			this.backColorAlphaMode = baseStyle.backColorAlphaMode;
			this.foreColorAlphaMode = baseStyle.foreColorAlphaMode;
			// Unset alpha and alpha modes are filled from the base's Schedule, or failing that
			// from calendar, so the result carries concrete values. Example: base alpha -1 with
			// Schedule.DefaultAlpha 200 gives this copy an alpha of 200. With neither source, the
			// -1 and Empty sentinels remain.
			if (this.alpha == -1) 
			{
				if (baseStyle.Schedule != null) 
				{
					this.alpha = baseStyle.Schedule.DefaultAlpha;
				} 
				else if (this.calendar != null) 
				{
					this.alpha = this.calendar.DefaultAlpha;
				} 
			} 
			if (this.backColorAlphaMode == AlphaMode.Empty) 
			{
				if (baseStyle.Schedule != null) 
				{
					this.backColorAlphaMode = baseStyle.Schedule.DefaultBackColorAlphaMode;
				} 
				else if (this.calendar != null) 
				{
					this.backColorAlphaMode = this.calendar.GetFinalBackColorAlphaMode();
				} 
			} 
			if (this.foreColorAlphaMode == AlphaMode.Empty) 
			{
				if (baseStyle.Schedule != null) 
				{
					this.foreColorAlphaMode = baseStyle.Schedule.DefaultForeColorAlphaMode;
				} 
				else if (this.calendar != null) 
				{
					this.foreColorAlphaMode = this.calendar.GetFinalForeColorAlphaMode();
				} 
			} 
			// Nothing in this class turns notifications back on for this instance. Setters on a
			// merged style therefore never invalidate the owner or calendar it shares with its
			// base.
			this.notifyEnabled = false;
		}

		internal ScheduleFormatStyle Copy()
		{
			// Starts from the parameterless constructor, so the copy has no owner or calendar and
			// resolves blend, alpha and blend color through the fixed fallbacks. Unlike the copy
			// constructor, unset alpha values stay -1 and Empty rather than being filled from the
			// Schedule. BackColor and the gradient settings are read through properties, which
			// turns visual-style defaults into explicit values.
			ScheduleFormatStyle scheduleFormatStyle = new ScheduleFormatStyle();
			scheduleFormatStyle.predefinedStyle = PredefinedStyle.None;
			scheduleFormatStyle.backColor = this.BackColor;
			if (this.font != null) 
			{
				scheduleFormatStyle.font = (Font) this.font.Clone();
				scheduleFormatStyle.fontBold = TriState.Empty;
				scheduleFormatStyle.fontItalic = TriState.Empty;
				scheduleFormatStyle.fontStrikeout = TriState.Empty;
				scheduleFormatStyle.fontUnderline = TriState.Empty;
			} 
			else 
			{
				scheduleFormatStyle.fontBold = this.fontBold;
				scheduleFormatStyle.fontItalic = this.fontItalic;
				scheduleFormatStyle.fontStrikeout = this.fontStrikeout;
				scheduleFormatStyle.fontUnderline = this.fontUnderline;
			} 
			scheduleFormatStyle.alpha = this.alpha;
			scheduleFormatStyle.backColorAlphaMode = this.backColorAlphaMode;
			scheduleFormatStyle.foreColorAlphaMode = this.foreColorAlphaMode;
			scheduleFormatStyle.foreColor = this.foreColor;
			scheduleFormatStyle.fontScale = this.fontScale;
			scheduleFormatStyle.appliedFontScale = this.appliedFontScale;
			scheduleFormatStyle.blend = this.blend;
			scheduleFormatStyle.blendGradient = this.blendGradient;
			scheduleFormatStyle.backColorGradient = this.BackColorGradient;
			scheduleFormatStyle.backgroundGradientMode = this.BackgroundGradientMode;
			return scheduleFormatStyle;
		}

		internal float FontScale
		{
			get
			{
				return this.fontScale;
			}
			set
			{
				// Accepts 0 to 2 inclusive; any other value throws. A font that is already built
				// is rescaled at once. Otherwise the scale waits until GetFont or UpdateFontStyle
				// builds a font. No notification is raised.
				if (value < 0f || value > 2f) 
				{
					throw new ArgumentOutOfRangeException();
				} 
				this.fontScale = value;
				if (this.font != null) 
				{
					// The current font is passed as the base, so the scale already applied is
					// divided out. Example: a 10pt font built at scale 1 and a new scale of 1.5
					// gives 15pt; changing to 1.2 then gives 15 / 1.5 × 1.2 = 12pt.
					this.ScaleFont(this.font);
				} 
			}
		}
		#endregion

		#region Behavior methods
		/// <summary>
		/// Returns a new ScheduleFormatStyle that represent the interseption (if applicable) of a specified ScheduleFormatStyle and the current ScheduleFormatStyle. Values contained in the specified ScheduleFormatStyle override values in the current ScheduleFormatStyle.
		/// </summary>
		/// <param name="newStyle">Specifies a ScheduleFormatStyle that defines preferences over the current style, </param>
		/// <returns>A new ScheduleFormatStyle with the settings in the current style overriden by non-default values in the specifed ScheduleFormatStyle object.</returns>
		internal ScheduleFormatStyle Intersect(ScheduleFormatStyle newStyle)
		{
			// Returns this same instance, not a copy, when newStyle is null or is a custom style
			// that sets nothing; changes made to that result change this style. A predefined
			// newStyle always goes through the merge. Otherwise the copy constructor clones this
			// style, and each explicit setting of newStyle overwrites the clone. This version
			// reads newStyle's raw fields, so newStyle's visual-style defaults never override this
			// style.
			if (newStyle == null || newStyle.predefinedStyle == PredefinedStyle.None && newStyle.HasDefaultValues) 
			{
				return this;
			} 
			ScheduleFormatStyle scheduleFormatStyle = new ScheduleFormatStyle(this);
			// A fontScale counts as set whenever it differs from 1, so newStyle cannot force a
			// scale of exactly 1 over a scaled base.
			if (newStyle.fontScale != 1f) 
			{
				scheduleFormatStyle.fontScale = newStyle.fontScale;
			} 
			if (!newStyle.backColor.IsEmpty) 
			{
				scheduleFormatStyle.backColor = newStyle.backColor;
			} 
			if (newStyle.alpha != -1) 
			{
				scheduleFormatStyle.alpha = newStyle.alpha;
            }
            if (newStyle.backColorAlphaMode != AlphaMode.Empty)
            {
                scheduleFormatStyle.backColorAlphaMode = newStyle.backColorAlphaMode;
            }
			if (newStyle.foreColorAlphaMode != AlphaMode.Empty) 
			{
				scheduleFormatStyle.foreColorAlphaMode = newStyle.foreColorAlphaMode;
			} 
			if (!newStyle.foreColor.IsEmpty) 
			{
				scheduleFormatStyle.foreColor = newStyle.foreColor;
			} 
			if (newStyle.blend != -1f) 
			{
				scheduleFormatStyle.blend = newStyle.blend;
			} 
			if (newStyle.blendGradient != -1f) 
			{
				scheduleFormatStyle.blendGradient = newStyle.blendGradient;
			} 
			if (!newStyle.backColorGradient.IsEmpty) 
			{
				scheduleFormatStyle.backColorGradient = newStyle.backColorGradient;
			} 
			if (newStyle.backgroundGradientMode != BackgroundGradientMode.Empty) 
			{
				scheduleFormatStyle.backgroundGradientMode = newStyle.backgroundGradientMode;
			} 
			// A font in newStyle replaces the merged font outright, and the merged style then
			// refers to that same Font instance together with its applied scale. newStyle's
			// tri-state flags are ignored in this case.
			if (newStyle.font != null) 
			{
				scheduleFormatStyle.font = newStyle.font;
				scheduleFormatStyle.appliedFontScale = newStyle.appliedFontScale;
			} 
			else 
			{
				if (newStyle.fontBold != TriState.Empty) 
				{
					scheduleFormatStyle.fontBold = newStyle.fontBold;
				} 
				if (newStyle.fontItalic != TriState.Empty) 
				{
					scheduleFormatStyle.fontItalic = newStyle.fontItalic;
				} 
				if (newStyle.fontStrikeout != TriState.Empty) 
				{
					scheduleFormatStyle.fontStrikeout = newStyle.fontStrikeout;
				} 
				if (newStyle.fontUnderline != TriState.Empty) 
				{
					scheduleFormatStyle.fontUnderline = newStyle.fontUnderline;
				} 
				// Without a new font, the merged flags and scale are pushed only into a font
				// cloned from this style. With no font at all, they stay as tri-states until
				// GetFont builds one.
				if (scheduleFormatStyle.font != null)
				{
					scheduleFormatStyle.UpdateFontStyle();
				} 
			} 
			return scheduleFormatStyle;
		}
        
		/// <summary>
		/// Returns a new ScheduleFormatStyle that represent the interseption of a specified ScheduleFormatStyle and the current ScheduleFormatStyle. Property values contained in the specified ScheduleFormatStyle override property values in the current ScheduleFormatStyle.
		/// </summary>
		/// <param name="newStyle">A ScheduleFormatStyle that defines preferences over the current style.</param>
		/// <returns>A new ScheduleFormatStyle with the settings of the current ScheduleFormatStyle overriden by non-default values of the specifed ScheduleFormatStyle</returns>
		internal ScheduleFormatStyle IntersectEffective(ScheduleFormatStyle newStyle)
		{
			// Same merge as Intersect, except that BackColor, BackColorGradient and
			// BackgroundGradientMode are read through newStyle's properties. A predefined newStyle
			// therefore imposes its visual-style default colors and gradient mode even when it
			// sets none of them explicitly. Example: merging a Header style under Office2003
			// brings its Control gradient color and Vertical mode into the result.
			if (newStyle == null || newStyle.predefinedStyle == PredefinedStyle.None && newStyle.HasDefaultValues) 
			{
				return this;
			} 
			ScheduleFormatStyle scheduleFormatStyle = new ScheduleFormatStyle(this);
			if (newStyle.fontScale != 1f) 
			{
				scheduleFormatStyle.fontScale = newStyle.fontScale;
			} 
			if (!newStyle.BackColor.IsEmpty) 
			{
				scheduleFormatStyle.backColor = newStyle.BackColor;
			} 
			if (newStyle.alpha != -1) 
			{
				scheduleFormatStyle.alpha = newStyle.alpha;
            }
            if (newStyle.backColorAlphaMode != AlphaMode.Empty)
            {
                scheduleFormatStyle.backColorAlphaMode = newStyle.backColorAlphaMode;
            }
			if (newStyle.foreColorAlphaMode != AlphaMode.Empty) 
			{
				scheduleFormatStyle.foreColorAlphaMode = newStyle.foreColorAlphaMode;
			} 
			// ForeColor returns the raw field, so this test matches Intersect. A newStyle whose
			// fore color is still an empty DefaultForeColor leaves the base color in place.
			if (!newStyle.ForeColor.IsEmpty) 
			{
				scheduleFormatStyle.foreColor = newStyle.foreColor;
			} 
			if (newStyle.blend != -1f) 
			{
				scheduleFormatStyle.blend = newStyle.blend;
			} 
			if (newStyle.blendGradient != -1f) 
			{
				scheduleFormatStyle.blendGradient = newStyle.blendGradient;
			} 
			if (!newStyle.BackColorGradient.IsEmpty) 
			{
				scheduleFormatStyle.backColorGradient = newStyle.BackColorGradient;
			} 
			if (newStyle.BackgroundGradientMode != BackgroundGradientMode.Empty) 
			{
				scheduleFormatStyle.backgroundGradientMode = newStyle.BackgroundGradientMode;
			} 
			if (newStyle.font != null) 
			{
				scheduleFormatStyle.font = newStyle.font;
				scheduleFormatStyle.appliedFontScale = newStyle.appliedFontScale;
			} 
			else 
			{
				if (newStyle.fontBold != TriState.Empty) 
				{
					scheduleFormatStyle.fontBold = newStyle.fontBold;
				} 
				if (newStyle.fontItalic != TriState.Empty) 
				{
					scheduleFormatStyle.fontItalic = newStyle.fontItalic;
				} 
				if (newStyle.fontStrikeout != TriState.Empty) 
				{
					scheduleFormatStyle.fontStrikeout = newStyle.fontStrikeout;
				} 
				if (newStyle.fontUnderline != TriState.Empty) 
				{
					scheduleFormatStyle.fontUnderline = newStyle.fontUnderline;
				} 
				if (scheduleFormatStyle.font != null)
				{
					scheduleFormatStyle.UpdateFontStyle();
				} 
			} 
			return scheduleFormatStyle;
		}
		#endregion

		#region BackColor Property
		/// <summary>
		/// Determines the background color of a element in the Schedule control.
		/// </summary>
		[Description("The background color of this ScheduleFormatStyle.")]
		public Color BackColor
		{
			// An empty explicit color falls back to the visual-style default, so assigning
			// Color.Empty restores that default; ResetBackColor does exactly this.
			get
			{
				if (this.backColor.IsEmpty) 
				{
					return this.defaultBackColor;
				} 
				return this.backColor;
			}
			set
			{
				// Only an actual change reaches NotifyChanged, so assigning the same color again
				// causes no repaint.
				if (value != this.backColor) 
				{
					this.backColor = value;
					this.NotifyChanged();
				} 
			}
		}

		[Description("Specifies the background color used in a linear gradient pathern.")]
		public Color BackColorGradient
		{
			// Falls back to defaultBackColorGradient, which only the Office2003 TimeNavigator and
			// Header styles set.
			get
			{
				if (this.backColorGradient.IsEmpty) 
				{
					return this.defaultBackColorGradient;
				} 
				return this.backColorGradient;
			}
			set
			{
				if (value != this.backColorGradient) 
				{
					this.backColorGradient = value;
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Resets the BackColorGradient property to its default value.
		/// </summary>
		public void ResetBackColorGradient()
		{
			// Goes through the setter, so clearing a set gradient color notifies the owner and
			// calendar.
			this.BackColorGradient = Color.Empty;
		}

		/// <summary>
		/// Indicates whether the <see cref="BackColorGradient"/> property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColorGradient()
		{
			// Checks the explicit field rather than the property, so a visual-style default is
			// never persisted. The designer finds this method and the matching Reset method
			// through the ShouldSerialize and Reset naming pattern.
			return !this.backColorGradient.IsEmpty;
		}

		/// <summary>
		/// Specifies a direction of a gradient pathern.
		/// </summary>
		/// <remarks>
		/// Although this property can be set on individual  ScheduleFormatStyle, it's intended to be applied to the <b>ElementStyle</b> properties.
		/// </remarks>
		[Description("Specifies if a linear gradient will be applied and its direction.")]
		public BackgroundGradientMode BackgroundGradientMode
		{
			get
			{
                // Empty defers to the visual-style mode. An explicit Solid suppresses a default
                // gradient, since IsGradient treats Solid as a flat fill.
                if (this.backgroundGradientMode == BackgroundGradientMode.Empty) 
				{
					return this.defaultGradientMode;
				} 
				return this.backgroundGradientMode;
			}
			set
			{
                if (this.backgroundGradientMode != value) 
				{
					this.backgroundGradientMode = value;
					this.NotifyChanged();
				} 
			}
		}

		public bool ShouldSerializeBackgroundGradientMode()
		{
			// Like the other ShouldSerialize methods, this tests only the explicit field.
			return !this.backgroundGradientMode.Equals(BackgroundGradientMode.Empty);
		}

		public void ResetBackgroundGradientMode()
		{
			this.BackgroundGradientMode = BackgroundGradientMode.Empty;
		}
		
		/// <summary>
		/// Resets the <see cref="BackColor"/> property to its default value.
		/// </summary>
		public void ResetBackColor()
		{
			BackColor = Color.Empty;
		}

		/// <summary>
		/// Indicates whether the <see cref="BackColor"/> property should be persisted.
		/// </summary>
		public bool ShouldSerializeBackColor()
		{
			return backColor != Color.Empty;
		}
		#endregion

		#region ForeColor Property
		/// <summary>
		/// Determines the foreground color of a element in the Schedule control.
		/// </summary>
		[Description("Specifies the foreground color of the ScheduleFormatStyle.")]
		public Color ForeColor
		{
			get
			{
				// No fallback is applied here. Reset and Deserialize store DefaultForeColor in the
				// field itself, so the value is Color.Empty for custom and most predefined styles
				// until GetForeBrush fills it.
				return this.foreColor;
			}
			set
			{
				if (value != this.foreColor) 
				{
					this.foreColor = value;
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Resets the <see cref="ForeColor"/> property to its default value.
		/// </summary>
		public void ResetForeColor()
		{
			// Goes through the setter, so a real change notifies.
			ForeColor = this.DefaultForeColor;
		}

		/// <summary>
		/// Indicates whether the <see cref="ForeColor"/> property should be persisted.
		/// </summary>
		public bool ShouldSerializeForeColor()
		{
			// Compared with DefaultForeColor rather than Color.Empty, so the predefined Selected,
			// SelectedInactive and Trailing colors are not persisted.
			return foreColor != this.DefaultForeColor;
		}
		#endregion

		#region Font Properties

        /// <summary>
        /// Represents the font set on this style.
        /// </summary>
		internal Font CustomFont
		{
			// A font assigned here is treated as unscaled, so appliedFontScale returns to 1 and a
			// later FontScale change scales it relative to its own size. The style then refers to
			// the caller's Font, which UpdateFontStyle or DisposeResources will dispose.
			get
			{
				return this.font;
			}
			set
			{
				if (value != this.font) 
				{
					this.font = value;
					this.appliedFontScale = 1f;
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// When the requested scale already equals the applied one, baseFont is used as it is.
		/// Example: a 12pt base built at scale 1.5 with a requested scale of 1 gives a 12 / 1.5 × 1
		/// = 8pt font.
		/// </summary>
		private void ScaleFont(Font baseFont)
		{
			if (fontScale == appliedFontScale)
			{
                // se non c'è lo scaling metto 
                // il font così com'è.
                font = baseFont;
                return;
            }
            // The new font keeps the family, style and unit, and its size carries the current
            // scale in place of the one already applied. The previous font is not disposed.
            font = new Font(baseFont.FontFamily, baseFont.Size / appliedFontScale * fontScale, baseFont.Style, baseFont.Unit);
            appliedFontScale = fontScale;
		}

		/// <summary>
		/// Returns the style's own font when one exists. With no flags set and a scale of 1, it
		/// returns defaultFont itself without caching it. Otherwise it clones defaultFont, treats
		/// the clone as unscaled and lets UpdateFontStyle apply the flags and scale. That result is
		/// cached, so later calls return it whatever defaultFont they pass. Example: a 9pt
		/// defaultFont with FontBold True and scale 1 gives a cached bold 9pt font.
		/// </summary>
		internal Font GetFont(Font defaultFont)
		{
			if (this.font != null) 
			{
				return this.font;
			} 
			if (this.fontBold == TriState.Empty && this.fontItalic == TriState.Empty && this.fontStrikeout == TriState.Empty && this.fontUnderline == TriState.Empty) 
			{
				if (this.fontScale == 1f) 
				{
					return defaultFont;
				} 
				this.font = (Font) defaultFont.Clone();
				this.appliedFontScale = 1f;
				this.UpdateFontStyle();
				return this.font;
			} 
			this.font = (Font) defaultFont.Clone();
			this.appliedFontScale = 1f;
			this.UpdateFontStyle();
			return this.font;			
		}
		
		
		internal void UpdateFontStyle()
		{
			if (this.font != null) 
			{
				// Name and point size are captured first because the old font is disposed before
				// the new one is built.
				string name = this.font.Name;
				float sizeInPoints = this.font.SizeInPoints;
				bool bold;
				bool italic;
				bool strikeout;
				bool underline;
				FontStyle fontStyle = FontStyle.Regular;
				// Each flag resolves the same way: Empty keeps what the current font has, False
				// clears it and True sets it. Example: a bold italic font with FontBold False and
				// FontUnderline True becomes Italic | Underline.
				if (this.fontBold == TriState.Empty) 
				{
					bold = this.font.Bold;
				} 
				else if (this.fontBold == TriState.False) 
				{
					bold = false;
				} 
				else 
				{
					bold = true;
				} 
				if (this.fontItalic == TriState.Empty) 
				{
					italic = this.font.Italic;
				} 
				else if (this.fontItalic == TriState.False) 
				{
					italic = false;
				} 
				else 
				{
					italic = true;
				} 
				if (this.fontStrikeout == TriState.Empty) 
				{
					strikeout = this.font.Strikeout;
				} 
				else if (this.fontStrikeout == TriState.False) 
				{
					strikeout = false;
				} 
				else 
				{
					strikeout = true;
				} 
				if (this.fontUnderline == TriState.Empty) 
				{
					underline = this.font.Underline;
				} 
				else if (this.fontUnderline == TriState.False) 
				{
					underline = false;
				} 
				else 
				{
					underline = true;
				} 
				if (bold)
				{
					fontStyle |= FontStyle.Bold;
				} 
				if (italic)
				{
					fontStyle |= FontStyle.Italic;
				} 
				if (strikeout)
				{
					fontStyle |= FontStyle.Strikeout;
				} 
				if (underline)
				{
					fontStyle |= FontStyle.Underline;
				} 
				// The font already carries the scale it was last built with, so only the change
				// from that scale is applied and repeated calls keep the same size.
				if (this.fontScale != this.appliedFontScale) 
				{
					sizeInPoints = sizeInPoints / this.appliedFontScale * this.fontScale;
				} 
				// The new font is built from name, point size and style only, so its unit is
				// points whatever unit the old font used.
				this.font.Dispose();
				this.font = null;
				this.font = new Font(name, sizeInPoints, fontStyle);
				// Recording the scale now built in keeps the next rescale relative to this size.
				this.appliedFontScale = this.fontScale;
			} 
		}

		/// <summary>
		/// Determines whether characters in a element of the Schedule control are bold.
		/// </summary>
		[DefaultValue(TriState.Empty), Description("Indicates whether the Font object used is bold.")]
		public TriState FontBold
		{
			get
			{
				return this.fontBold;
			}
			set
			{
				// Values outside the TriState enumeration throw InvalidEnumArgumentException
				// before any state changes. On a change with a built font, UpdateFontStyle
				// rebuilds that font at once. Otherwise the flag waits until GetFont builds a
				// font.
				if (!Enum.IsDefined(typeof(TriState), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				
				if (value != this.fontBold) 
				{
					this.fontBold = value;
					if (this.font != null)
					{
						this.UpdateFontStyle();
					} 
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Determines whether characters in a element of the Schedule control are italic.
		/// </summary>
		[DefaultValue(TriState.Empty), Description("Indicates whether the Font object used is italic.")]
		public TriState FontItalic
		{
			get
			{
				return this.fontItalic;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				
				if (value != this.fontItalic) 
				{
					this.fontItalic = value;
					if (this.font != null)
					{
						this.UpdateFontStyle();
					} 
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Builds the fill for a gradient background. An unset alpha mode counts as Opaque, which
		/// keeps both colors as given. UseAlpha replaces the alpha of both colors with alphaValue,
		/// or 255 when it is -1. Transparent returns null, so callers must accept a null brush.
		/// Example: UseAlpha with alphaValue 128 fills with both colors at alpha 128.
		/// </summary>
		private Brush CreateGradientBrush(Color color1, Color color2, Rectangle bounds, BackgroundGradientMode mode, int alphaValue, AlphaMode alphaMode)
		{
			if (alphaMode == AlphaMode.Empty) 
			{
				alphaMode = AlphaMode.Opaque;
			} 
			switch (alphaMode)
			{
				case AlphaMode.UseAlpha:
				{
					if (alphaValue == -1) 
					{
						alphaValue = 255;
					} 
					color1 = Color.FromArgb(alphaValue, color1);
					color2 = Color.FromArgb(alphaValue, color2);
					break;
				}
				case AlphaMode.Transparent:
				{
					return null;
				}
			}
            switch (mode)
			{
				case BackgroundGradientMode.Horizontal:
				{
					return new LinearGradientBrush(bounds, color1, color2, 0f);
				}
				case BackgroundGradientMode.Vertical:
				{
					return new LinearGradientBrush(bounds, color1, color2, 90f);
				}
				case BackgroundGradientMode.Diagonal:
				{
					return new LinearGradientBrush(bounds, color1, color2, 45f);
				}
				case BackgroundGradientMode.DiagonalBackwards:
				{
					return new LinearGradientBrush(bounds, color1, color2, 135f);
				}
				// The Solid, Empty and any unlisted modes fill with color1 only. Gradient angles
				// are 0 for horizontal, 90 for vertical, 45 for diagonal and 135 for diagonal
				// backwards.
				default:
				{
					return new SolidBrush(color1);
				}
			}
		}

		/// <summary>
		/// Determines whether characters in a Element of the Schedule control are underlined.
		/// </summary>
		[Description("Specifies whether the Font object used is underlined."), DefaultValue(TriState.Empty)]
		public TriState FontUnderline
		{
			get
			{
				return this.fontUnderline;
			}
			set
			{
				if (!Enum.IsDefined(typeof(TriState), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				
				if (value != this.fontUnderline) 
				{
					this.fontUnderline = value;
					if (this.font != null)
					{
						this.UpdateFontStyle();
					} 
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Determines whether the characters in the element of the Schedule control have a line through them.
		/// </summary>
		[DefaultValue(TriState.Empty), Description("Specifies whether the Font object used has a horizontal line through the font.")]
		public TriState FontStrikeout
		{
			get
			{
				return this.fontStrikeout;
			}
			set
			{
				// Same validation and immediate font rebuild as FontBold.
				if (!Enum.IsDefined(typeof(TriState), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				
				if (value != this.fontStrikeout) 
				{
					this.fontStrikeout = value;
					if (this.font != null)
					{
						this.UpdateFontStyle();
					} 
					this.NotifyChanged();
				} 
			}
		}
        #endregion

        #region Internals
		/// <summary>
		/// Does nothing while notifications are off. Otherwise the owner's layout and the calendar
		/// are each invalidated when present.
		/// </summary>
		private void NotifyChanged()
		{
			if (this.notifyEnabled) 
			{
				if (this.owner != null)
				{
					this.owner.InvalidateFormatStyleLayout();
				} 
				if (this.calendar != null)
				{
					this.calendar.Invalidate();
				} 
			} 
		}

		/// <summary>
		/// Releases the cached brushes and the built font and clears their fields, so the next
		/// GetBackgroundBrush, GetForeBrush or GetFont builds fresh ones. A font assigned through
		/// CustomFont or taken over by a merge is disposed here too.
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
		/// Reads the property, so a visual-style default mode counts; Empty and Solid both mean a
		/// flat fill.
		/// </summary>
		internal bool IsGradient
		{
			get
			{
				return this.BackgroundGradientMode != BackgroundGradientMode.Empty && this.BackgroundGradientMode != BackgroundGradientMode.Solid;
			}
		}

		/// <summary>
		/// A solid brush does not depend on bounds, so it is cached and reused until
		/// DisposeResources. A gradient brush depends on the rectangle, so it is disposed and
		/// rebuilt on every call. The returned brush stays owned by this style. It is null when the
		/// color is empty, when the alpha mode is Transparent, or when the widened bounds have no
		/// area.
		/// </summary>
		internal Brush GetBackgroundBrush(Rectangle bounds)
		{
			if (this.backBrush == null || this.IsGradient) 
			{
				if (this.backBrush != null) 
				{
					this.backBrush.Dispose();
					this.backBrush = null;
				} 
				if (this.IsGradient) 
				{
					// The rectangle is widened by one pixel to the left before the gradient is
					// built. Example: X 10 and Width 50 become X 9 and Width 51.
					bounds.X -= 1;
					bounds.Width += 1;
                    if (bounds.Width > 0 && bounds.Height > 0)
                    {
                        // LGB Demands these values are non-zero.  It doesn't say why.
                        this.backBrush = this.CreateGradientBrush(this.BlendColors(this.BlendColor, this.BackColor, this.EffectiveBlend), this.BlendColors(this.BlendColor, this.BackColorGradient, this.EffectiveBlendGradient), bounds, this.BackgroundGradientMode, this.alpha, this.backColorAlphaMode);
                    }
				} 
				else 
				{
					// A blend of exactly 0 or an empty back color skips blending. Example:
					// EffectiveBlend 0.25, BlendColor white and BackColor (0, 0, 128) fill with
					// (64, 64, 160).
					if (this.EffectiveBlend != 0f && !this.BackColor.IsEmpty)
					{
						this.backBrush = this.CreateSolidBrush(this.BlendColors(this.BlendColor, this.BackColor, this.EffectiveBlend), this.alpha, this.backColorAlphaMode);
					} 
					else
					{
						this.backBrush = this.CreateSolidBrush(this.BackColor, this.alpha, this.backColorAlphaMode);
					}
				} 
			} 
			return this.backBrush;
		}

		/// <summary>
		/// An empty color gives null. Alpha handling matches CreateGradientBrush: an unset mode is
		/// Opaque and keeps the color's own alpha, UseAlpha substitutes alphaValue (255 when it is
		/// -1), and Transparent gives null.
		/// </summary>
		private Brush CreateSolidBrush(Color color, int alphaValue, AlphaMode alphaMode)
		{
			if (color == Color.Empty) 
			{
				return null;
			} 
			if (alphaMode == AlphaMode.Empty) 
			{
				alphaMode = AlphaMode.Opaque;
			} 
			switch (alphaMode)
			{
				case AlphaMode.UseAlpha:
				{
					if (alphaValue == -1) 
					{
						alphaValue = 255;
					} 
					return new SolidBrush(Color.FromArgb(alphaValue, color));
				}
				case AlphaMode.Transparent:
				{
					return null;
				}
				default:
				{
					return new SolidBrush(color);
				}
			}		
		}

		/// <summary>
		/// Mixes each channel with ratio as the weight of color1 and 1 - ratio as the weight of
		/// color2, rounding to the nearest integer. An empty side returns the other color
		/// unchanged. A mixed result is fully opaque, since only red, green and blue are passed on.
		/// Example: white with black at ratio 0.3 gives 76.5 per channel, which Math.Round turns
		/// into 76.
		/// </summary>
		private Color BlendColors(Color color1, Color color2, float ratio)
		{
			if (color1 == Color.Empty) 
			{
				return color2;
			} 
			if (color2 == Color.Empty) 
			{
				return color1;
			} 
			float redValue = (float) color1.R * ratio + (float) color2.R * (1f - ratio);
			int red = (int) Math.Round((double) redValue, 0);
			float greenValue = (float) color1.G * ratio + (float) color2.G * (1f - ratio);
			int green = (int) Math.Round((double) greenValue, 0);
			float blueValue = (float) color1.B * ratio + (float) color2.B * (1f - ratio);
			int blue = (int) Math.Round((double) blueValue, 0);
			if (red > 255) 
			{
				red = 255;
			} 
			if (green > 255) 
			{
				green = 255;
			} 
			if (blue > 255) 
			{
				blue = 255;
			} 
			return Color.FromArgb(red, green, blue);
		}

		/// <summary>
		/// Resolves the alpha used for the back color. It takes the style's own mode, else the
		/// Schedule's back-color mode and then its general mode, else the calendar's pair. With
		/// neither source, an unset mode gives 255 at once. UseAlpha yields the own alpha or the
		/// Schedule, calendar or 255 default; Transparent yields 0 and any other mode 255. Example:
		/// every mode Empty except Schedule mode UseAlpha, alpha -1 and Schedule.DefaultAlpha 180
		/// gives 180.
		/// </summary>
		internal int EffectiveBackAlpha
		{
			get
			{
				AlphaMode mode = this.backColorAlphaMode;
				if (mode == AlphaMode.Empty) 
				{
					if (this.Schedule != null) 
					{
						mode = this.Schedule.DefaultBackColorAlphaMode;
						if (mode == AlphaMode.Empty) 
						{
							mode = this.Schedule.DefaultAlphaMode;
						} 
					} 
					else if (this.calendar != null) 
					{
						mode = this.calendar.DefaultBackColorAlphaMode;
						if (mode == AlphaMode.Empty) 
						{
							mode = this.calendar.DefaultAlphaMode;
						} 
					} 
					else 
					{
						return 255;
					} 
				} 
				switch (mode)
				{
					case AlphaMode.UseAlpha:
					{
						if (this.alpha == -1) 
						{
							if (this.Schedule != null) 
							{
								return this.Schedule.DefaultAlpha;
							} 
							if (this.calendar != null) 
							{
								return this.calendar.DefaultAlpha;
							} 
							return 255;
						} 
						return this.alpha;
					}
					case AlphaMode.Transparent:
					{
						return 0;
					}
					default:
					{
						return 255;
					}
				}
			}
		}

		/// <summary>
		/// An empty fore color is replaced by defaultColor and written into the field, so the
		/// substitution persists and later calls ignore their argument. The brush is built once and
		/// cached until DisposeResources. It is null when the resulting color is empty or the alpha
		/// mode is Transparent.
		/// </summary>
		internal Brush GetForeBrush(Color defaultColor)
		{
			if (this.foreColor == Color.Empty) 
			{
				this.foreColor = defaultColor;
			} 
			if (this.foreBrush == null) 
			{
				this.foreBrush = this.CreateSolidBrush(this.foreColor, this.alpha, this.foreColorAlphaMode);
			} 
			return this.foreBrush;
		}

		internal PredefinedStyle Predefined
		{
			get
			{
				return this.predefinedStyle;
			}
		}

		/// <summary>
		/// Only Selected, SelectedInactive and Trailing have a system fore color. Every other style
		/// defaults to Color.Empty, which leaves the color to the caller of GetForeBrush.
		/// </summary>
		private Color DefaultForeColor
		{
			get
			{
				switch (this.predefinedStyle)
				{
					case PredefinedStyle.Selected:
					{
						return SystemColors.HighlightText;
					}
					case PredefinedStyle.SelectedInactive:
					{
						return SystemColors.ControlText;
					}
					case PredefinedStyle.Trailing:
					{
						return SystemColors.GrayText;
					}
					default:
					{
						return Color.Empty;
					}
				}
			}
		}
		#endregion
		#region Blend and Alpha Properties

		/// <summary>
		/// Identifier used by the XML layout; its setter raises no notification.
		/// </summary>
		internal string Key
		{
			get
			{
				return this.key;
			}
			set
			{
				this.key = value;
			}
		}

		[DefaultValue(-1f), Description("Indicates the percentage of the BlendColor to blend with the BackColor.")]
		public float Blend
		{
			get
			{
                return this.blend;
            }
			set
			{
                // Accepts 0 through 1, or exactly -1 to go back to inheriting; any other value
                // throws. Example: 1.5 and -0.5 throw, while -1 is stored.
                if (value < 0f || value > 1f)
                {
                    if (value != -1) throw new System.ArgumentOutOfRangeException();
                }
				
				if (value != this.blend) 
				{
					this.blend = value;
					this.NotifyChanged();
				} 
			}
		}

		[DefaultValue(-1f), Description("Indicates the percentage of the BlendColor to blend with the BackColorGradient.")]
		public float BlendGradient
		{
			get
			{
                return this.blendGradient;
            }
			set
			{
                // Same range rule as Blend. This value weighs BlendColor against BackColorGradient
                // for the second gradient color.
                if (value < 0f || value > 1f)
                {
                    if (value != -1) throw new System.ArgumentOutOfRangeException();
                }
				
				if (value != this.blendGradient) 
				{
					this.blendGradient = value;
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// An unset blend of -1 inherits the Schedule's DefaultBlend, else the calendar's, else 0,
		/// which means no blending.
		/// </summary>
		internal float EffectiveBlend
		{
			get
			{
				if (this.blend == -1) 
				{
					if (this.Schedule != null) 
					{
						return this.Schedule.DefaultBlend;
					} 
					if (this.calendar != null) 
					{
						return this.calendar.DefaultBlend;
					} 
					return 0f;
				} 
				return this.blend;
			}
		}

		/// <summary>
		/// The gradient blend inherits the same DefaultBlend as EffectiveBlend; no separate
		/// inherited gradient value is consulted.
		/// </summary>
		internal float EffectiveBlendGradient
		{
			get
			{
				if (this.blendGradient == -1) 
				{
					if (this.Schedule != null) 
					{
						return this.Schedule.DefaultBlend;
					} 
					if (this.calendar != null) 
					{
						return this.calendar.DefaultBlend;
					} 
					return 0f;
				} 
				return this.blendGradient;
			}
		}

		/// <summary>
		/// The color blended toward: the Schedule's, else the calendar's, else SystemColors.Window.
		/// </summary>
		internal Color BlendColor
		{
			get
			{
				if (this.Schedule != null) 
				{
					return this.Schedule.BlendColor;
				} 
				if (this.calendar != null) 
				{
					return this.calendar.BlendColor;
				} 
				return SystemColors.Window;
			}
		}

		internal Color GetBlendedBackColor()
		{
            // An empty back color with no blend stays empty. With a blend and an empty back color,
            // BlendColors returns the blend color itself. Example: an empty BackColor,
            // EffectiveBlend 0.4 and a BlendColor of Window give Window. Otherwise the result is
            // the same mix as the solid back brush.
            if (BackColor.IsEmpty && EffectiveBlend == 0) return BackColor;
			return BlendColors(BlendColor, BackColor, EffectiveBlend);
		}

		[Description("Represents the alpha component that will be applied to colors in the FormatStyle."), DefaultValue(-1)]
		public int Alpha
		{
			get
			{
				return this.alpha;
			}
			set
			{
				// -1 means unset and 0 to 255 are real alpha values; any other value throws. A set
				// alpha only takes effect under the UseAlpha mode.
				if (value < -1 || value > 255) 
				{
					throw new ArgumentOutOfRangeException();
				} 
				if (value != this.alpha) 
				{
					this.alpha = value;
					this.NotifyChanged();
				} 
			}
		}

		[Description("Determines how alpha should be combined with the background color."), DefaultValue(AlphaMode.Empty)]
		public AlphaMode BackColorAlphaMode
		{
			get
			{
				return this.backColorAlphaMode;
			}
			set
			{
				// Undefined enumeration values throw. Empty means inherit: the brush builders
				// treat it as Opaque, while EffectiveBackAlpha looks it up on the Schedule or
				// calendar.
				if (!Enum.IsDefined(typeof(AlphaMode), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				if (value != this.backColorAlphaMode) 
				{
					this.backColorAlphaMode = value;
					this.NotifyChanged();
				} 
			}
		}

		[Description("Determines how alpha should be combined with the foreground color."), DefaultValue(AlphaMode.Empty)]
		public AlphaMode ForeColorAlphaMode
		{
			get
			{
				return this.foreColorAlphaMode;
			}
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
				{
					throw new InvalidEnumArgumentException();
				} 
				if (value != this.foreColorAlphaMode) 
				{
					this.foreColorAlphaMode = value;
					this.NotifyChanged();
				} 
			}
		}

		/// <summary>
		/// Recomputes the fallback back color, gradient color and gradient mode for predefinedStyle
		/// under the given visual style, leaving explicit settings untouched. The gradient defaults
		/// are cleared first, so a gradient from an earlier Office2003 call does not survive a
		/// switch to another style. Only Office2003 gives gradient defaults, to TimeNavigator and
		/// Header. Selected and SelectedInactive get Solid in both branches, and unlisted styles
		/// get an empty back color.
		/// </summary>
		internal void ApplyVisualStyle(VisualStyle style)
		{
			this.defaultBackColorGradient = Color.Empty;
			this.defaultGradientMode = BackgroundGradientMode.Empty;
			this.visualStyle = style;
			if (style == VisualStyle.Office2003) 
			{
				switch (this.predefinedStyle)
				{
					case PredefinedStyle.WorkHour:
					{
						this.defaultBackColor = Color.FromArgb(255, 255, 213);
						break;
					}
					case PredefinedStyle.Appointment:
					{
						this.defaultBackColor = SystemColors.Window;
						break;
					}
					case PredefinedStyle.Hour:
					{
						this.defaultBackColor = Color.FromArgb(255, 244, 188);
						break;
					}
					case PredefinedStyle.AllDay:
					{
						this.defaultBackColor = SystemColors.ControlDark;
						break;
					}
					case PredefinedStyle.TimeNavigator:
					{
                        this.defaultBackColor = Janus.Windows.Schedule.Utilities.BlendColors(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.27f);
						this.defaultBackColorGradient = SystemColors.Control;
						this.defaultGradientMode = BackgroundGradientMode.Horizontal;
						break;
					}
					case PredefinedStyle.Header:
					{
                        this.defaultBackColor = Janus.Windows.Schedule.Utilities.BlendColors(System.Drawing.SystemColors.Control, System.Drawing.SystemColors.Window, 0.27f);
						this.defaultBackColorGradient = SystemColors.Control;
						this.defaultGradientMode = BackgroundGradientMode.Vertical;
						break;
					}
					case PredefinedStyle.Selected:
					{
                        this.defaultBackColor = Janus.Windows.Schedule.Utilities.BlendColors(System.Drawing.SystemColors.Highlight, System.Drawing.SystemColors.Window, 0.5f);
						this.defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					}
					case PredefinedStyle.SelectedInactive:
					{
						this.defaultBackColor = SystemColors.Control;
						this.defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					}
					default:
					{
						this.defaultBackColor = Color.Empty;
						break;
					}
				}
			} 
			else
			{
				switch (this.predefinedStyle)
				{
					case PredefinedStyle.WorkHour:
					{
						this.defaultBackColor = Color.FromArgb(255, 255, 192);
						break;
					}
					case PredefinedStyle.Appointment:
					{
						this.defaultBackColor = SystemColors.Window;
						break;
					}
					case PredefinedStyle.Hour:
					{
						this.defaultBackColor = Color.FromArgb(192, 192, 0);
						break;
					}
					case PredefinedStyle.AllDay:
					{
						this.defaultBackColor = SystemColors.ControlDark;
						break;
					}
					case PredefinedStyle.TimeNavigator:
					{
						this.defaultBackColor = SystemColors.Control;
						break;
					}
					case PredefinedStyle.Header:
					{
						this.defaultBackColor = SystemColors.Control;
						break;
					}
					case PredefinedStyle.Selected:
					{
						this.defaultBackColor = SystemColors.Highlight;
						this.defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					}
					case PredefinedStyle.SelectedInactive:
					{
						this.defaultBackColor = SystemColors.Control;
						this.defaultGradientMode = BackgroundGradientMode.Solid;
						break;
					}
					default:
					{
						this.defaultBackColor = Color.Empty;
						break;
					}
				}
			}
			// Notifies even when nothing differs from before, subject to notifyEnabled.
			this.NotifyChanged();
		}
        #endregion

        #region IJanusFormatStyle Members
		/// <summary>
		/// Features this style lacks report a default or empty value and throw
		/// NotSupportedException when set.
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

		/// <summary>
		/// These members map between the shared enumerations and this control's own through
		/// StyleEnumMapper. Most setters go through the public properties, so enumeration
		/// validation and notification still apply.
		/// </summary>
		JanusAlphaMode IJanusFormatStyle.BackColorAlphaMode
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.backColorAlphaMode);
			}
			set
			{
				this.BackColorAlphaMode = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusGradientMode IJanusFormatStyle.BackgroundGradientMode
		{
			// Reads the property, so an unset mode reports the visual-style default.
			get
			{
				return StyleEnumMapper.ToJanus(this.BackgroundGradientMode);
			}
			set
			{
				this.backgroundGradientMode = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusTriState IJanusFormatStyle.FontBold
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.fontBold);
			}
			set
			{
				this.FontBold = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusTriState IJanusFormatStyle.FontItalic
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.fontItalic);
			}
			set
			{
				this.FontItalic = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusTriState IJanusFormatStyle.FontUnderline
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.fontUnderline);
			}
			set
			{
				this.FontUnderline = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusTriState IJanusFormatStyle.FontStrikeout
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.fontStrikeout);
			}
			set
			{
				this.FontStrikeout = StyleEnumMapper.FromJanus(value);
			}
		}

		JanusBackgroundImageDrawMode IJanusFormatStyle.BackgroundImageDrawMode
		{
			get
			{
                return default(JanusBackgroundImageDrawMode);
			}
			set
			{
				throw new NotSupportedException();
			}
		}

		JanusAlphaMode IJanusFormatStyle.ForeColorAlphaMode
		{
			get
			{
				return StyleEnumMapper.ToJanus(this.foreColorAlphaMode);
			}
			set
			{
				this.ForeColorAlphaMode = StyleEnumMapper.FromJanus(value);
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

		string IJanusFormatStyle.Name
		{
			get
			{
				// Custom styles report the name Custom; predefined ones report their enumeration
				// name.
				if (this.predefinedStyle == PredefinedStyle.None) 
				{
					return "Custom";
				} 
				return this.predefinedStyle.ToString();
			}
		}

		IJanusControl IJanusFormatStyle.Owner
		{
			get
			{
				// Null when the style has no owner, even if it is attached to a calendar.
				return this.Schedule;
			}
		}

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

		Image IJanusFormatStyle.BackgroundImage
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

		float IJanusFormatStyle.FontSize
		{
			get
			{
				return 0f;
			}
			set
			{
				throw new NotSupportedException();
			}
		}

		object IJanusFormatStyle.PredefinedStyle
		{
			get
			{
				return this.predefinedStyle;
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

		bool IJanusFormatStyle.Supports(FormatStyleSupportedFeature feature)
		{
			// Back color alpha is the only feature answered true; every other feature is reported
			// as unsupported.
			if (feature != FormatStyleSupportedFeature.BackColorAlpha) 
			{
				return false;
			} 
			return true;
		}

		#endregion
	}
}
