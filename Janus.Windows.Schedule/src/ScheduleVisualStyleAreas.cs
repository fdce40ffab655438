/*
 * Holds the visual style chosen for each of six areas of the Schedule control and tells the owning
 * ScrollableBase which area to redraw whenever one of them changes. Each setter stores a new value
 * only if it differs from the current one, then calls InvalidateStyles with the matching
 * ScheduleArea, which does nothing when there is no owner. Saving a layout writes only the styles
 * that differ from VisualStyle.Default, and loading reads every missing style back as Default.
 * CanSerialize lets a caller skip the object entirely when all six are still Default.
 */
using System.ComponentModel;

using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a collection of styles belonging to a SchedulePanel.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter)), Localizable (true)]
    public class ScheduleVisualStyleAreas : IJanusXmlLayoutsSupport
    {
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
            // Every style is assigned, so a style absent from the layout is reset to Default
            // rather than keeping its current value; the fields are set directly, so loading
            // requests no invalidation.
            this.allDayAreaStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "AllDayAreaStyle", typeof(VisualStyle), VisualStyle.Default);
            this.appointmentsBorderStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "AppointmentsBorderStyle", typeof(VisualStyle), VisualStyle.Default);
			this.controlBorderStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "ControlBorderStyle", typeof(VisualStyle), VisualStyle.Default);
			this.gridLineStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "GridLineStyle", typeof(VisualStyle), VisualStyle.Default);
			this.headersStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "HeadersStyle", typeof(VisualStyle), VisualStyle.Default);
            this.timeNavigatorStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "TimeNavigatorStyle", typeof(VisualStyle), VisualStyle.Default);
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
            // Default styles are left out, which matches the fallback values Deserialize uses, so
            // a save followed by a load gives back the same six values.
            if (this.allDayAreaStyle != VisualStyle.Default)
                info.AddValue("AllDayAreaStyle", this.allDayAreaStyle);
            if (this.appointmentsBorderStyle != VisualStyle.Default)
                info.AddValue("AppointmentsBorderStyle", this.appointmentsBorderStyle);
			if (this.controlBorderStyle != VisualStyle.Default)
				info.AddValue("ControlBorderStyle", this.controlBorderStyle);
			if (this.gridLineStyle != VisualStyle.Default)
				info.AddValue("GridLineStyle", this.gridLineStyle);
			if (this.headersStyle != VisualStyle.Default)
				info.AddValue("HeadersStyle", this.headersStyle);
            if (this.timeNavigatorStyle != VisualStyle.Default)
                info.AddValue("TimeNavigatorStyle", this.timeNavigatorStyle);
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				// This object has no key of its own, so its identifier is always empty.
				return "";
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
		/// Control to notify on style changes; when it is null, changes are still stored but no
		/// redraw is requested.
		/// </summary>
		ScrollableBase owner=null;
		internal ScheduleVisualStyleAreas(ScrollableBase owner)
		{
			this.owner = owner;
		}
		/// <summary>
		/// Returns true as soon as one style differs from Default; for example, setting only
		/// GridLineStyle gives true, while all six at Default gives false, the case in which
		/// Serialize would write nothing.
		/// </summary>
		internal bool CanSerialize()
		{
			if (this.allDayAreaStyle != VisualStyle.Default)
				return true;
			if (this.appointmentsBorderStyle != VisualStyle.Default)
				return true;
			if (this.controlBorderStyle != VisualStyle.Default)
				return true;
			if (this.gridLineStyle != VisualStyle.Default)
				return true;
			if (this.headersStyle != VisualStyle.Default)
				return true;
            if (this.timeNavigatorStyle != VisualStyle.Default)
                return true;
			return false;
		}

        /// <summary>
        /// All six styles start at Default, so a new instance has nothing to serialize until a
        /// setter changes one.
        /// </summary>
        private VisualStyle headersStyle = VisualStyle.Default;
        private VisualStyle timeNavigatorStyle = VisualStyle.Default;
		private VisualStyle allDayAreaStyle=VisualStyle.Default;
		private VisualStyle gridLineStyle=VisualStyle.Default;
		private VisualStyle controlBorderStyle=VisualStyle.Default;
		private VisualStyle appointmentsBorderStyle=VisualStyle.Default;

		/// <summary>
		/// Specifies the style for the headers in the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Default)]
		[Description("Specifies the style for the headers in the Schedule control.")]
        public VisualStyle HeadersStyle
		{
			get
			{
				return this.headersStyle;
			}
			set
			{
                // Assigning the current value again skips the invalidation, so repeated
                // assignments cause no extra redraw.
                if (this.headersStyle != value)
				{
					this.headersStyle = value;
                    this.InvalidateStyles(ScheduleArea.Headers);
				}
			}
		}
		
		/// <summary>
		/// Specifies the style for the time bar in the Schedule control.
		/// </summary>
		[Description("Specifies the style for the time bar in the Schedule control.")]
		[DefaultValue(VisualStyle.Default)]
        public VisualStyle TimeNavigatorStyle
		{
			get
			{
                return this.timeNavigatorStyle;
			}
			set
			{
                if (this.timeNavigatorStyle != value)
				{
                    this.timeNavigatorStyle = value;
                    this.InvalidateStyles(ScheduleArea.TimeNavigator);
				}
			}
		}
		
		/// <summary>
		/// Specifies the style for the all-day area in the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Default)]
		[Description("Specifies the style for the all-day area in the Schedule control.")]
		public VisualStyle AllDayAreaStyle
		{
			get
			{
				return this.allDayAreaStyle;
			}
			set
			{
				if (this.allDayAreaStyle != value)
				{
					this.allDayAreaStyle = value;
                    this.InvalidateStyles(ScheduleArea.AllDayArea);
				}
			}
		}
		
		/// <summary>
		/// Specifies the style for the grid lines in the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Default)]
		[Description("Specifies the style for the grid lines in the Schedule control.")]
		public VisualStyle GridLineStyle
		{
			get
			{
				return this.gridLineStyle;
			}
			set
			{
				if (this.gridLineStyle != value)
				{
					this.gridLineStyle = value;
                    this.InvalidateStyles(ScheduleArea.GridLine);
				}
			}
		}
		
		/// <summary>
		/// Specifies the style for the border of the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Default)]
		[Description("Specifies the style for the border of the Schedule control.")]
		public VisualStyle ControlBorderStyle
		{
			get
			{
				return this.controlBorderStyle;
			}
			set
			{
				if (this.controlBorderStyle != value)
				{
					this.controlBorderStyle = value;
                    this.InvalidateStyles(ScheduleArea.ControlBorder);
				}
			}
		}
		
		/// <summary>
		/// Specifies the style for the border of the appointments in the Schedule control.
		/// </summary>
		[DefaultValue(VisualStyle.Default)]
		[Description("Specifies the style for the border of the appointments in the Schedule control.")]
		public VisualStyle AppointmentsBorder
		{
			get
			{
				return this.appointmentsBorderStyle;
			}
			set
			{
				// The value is kept in appointmentsBorderStyle and persisted under the layout key
				// AppointmentsBorderStyle, although the public property is named
				// AppointmentsBorder.
				if (this.appointmentsBorderStyle != value)
				{
					this.appointmentsBorderStyle = value;
                    this.InvalidateStyles(ScheduleArea.AppointmetsBorder);
				}
			}
		}
		
		/// <summary>
		/// Takes the single area that changed; for example, GridLineStyle passes
		/// ScheduleArea.GridLine, so the owner invalidates only that area's style.
		/// </summary>
		internal void InvalidateStyles(ScheduleArea styles)
		{
			if (this.owner != null)
                this.owner.InvalidateAreasStyle(styles);
		}
	}
}
