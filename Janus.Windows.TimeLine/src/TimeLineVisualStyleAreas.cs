/*
 * Holds one VisualStyle choice for each of six areas of a TimeLine control, and each choice starts
 * as VisualStyle.Default. A public setter stores a new value only when it differs from the current
 * one, then passes its matching ThemedArea to ApplyAreasStyle, which forwards it to the owning
 * ScrollableBase if there is one. Layout serialization writes only the areas that are not Default,
 * and deserialization reads all six back with Default as the fallback. Override lets callers ask
 * whether any area has been set away from Default.
 */
using System.ComponentModel;
using System.Drawing.Design;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Specifies visual style options for areas in the <see cref="Janus.Windows.TimeLine.TimeLine"/> control.
    /// </summary>
    [LocalizableAttribute(true), TypeConverter("System.ComponentModel.ExpandableObjectConverter")]
    public class TimeLineVisualStyleAreas : IJanusXmlLayoutsSupport
    {
		
		#region Serialization

		string IJanusXmlLayoutsSupport.Identifier => "";

		/// <summary>
		/// Marks this object as a single set of properties, unlike the value list collection in
		/// this library, which reports true.
		/// </summary>
		bool IJanusXmlLayoutsSupport.IsCollection => false;
		
		/// <summary>
		/// Every field is overwritten, so a key missing from the layout puts that area back to
		/// Default. Fields are assigned directly rather than through the setters, so no
		/// ApplyAreasStyle call is made and the owner is not told of the change here.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			lowerScaleStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "BottomTierScaleStyle", typeof(VisualStyle), VisualStyle.Default);
            borderStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "ControlBorderStyle", typeof(VisualStyle), VisualStyle.Default);
            dropDownCalendarStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "DropDownCalendarStyle", typeof(VisualStyle), VisualStyle.Default);
			groupRows = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "GroupRowsStyle", typeof(VisualStyle), VisualStyle.Default);
			rowHeader = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "RowHeaderStyle", typeof(VisualStyle), VisualStyle.Default);
			// The upper tier style is stored under the "TutStyle" key; this key must stay the same
			// as the one written in Serialize, or saved layouts will load as Default.
			uperTierScaleStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "TutStyle", typeof(VisualStyle), VisualStyle.Default);
        }

		/// <summary>
		/// Default areas produce no entry, which Deserialize's Default fallback relies on. For
		/// example, if only RowHeaderStyle is set, the layout gets the single entry
		/// "RowHeaderStyle" and the other five areas come back as Default.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			if (lowerScaleStyle != VisualStyle.Default)
				info.AddValue("BottomTierScaleStyle", lowerScaleStyle);
            if (borderStyle != VisualStyle.Default)
                info.AddValue("ControlBorderStyle", borderStyle);
            if (dropDownCalendarStyle != VisualStyle.Default)
                info.AddValue("DropDownCalendarStyle", dropDownCalendarStyle);
            if (groupRows != VisualStyle.Default)
				info.AddValue("GroupRowsStyle", groupRows);
            if (rowHeader != VisualStyle.Default)
				info.AddValue("RowHeaderStyle", rowHeader);
			if (uperTierScaleStyle != VisualStyle.Default)
				info.AddValue("TutStyle", uperTierScaleStyle);
        }
		/// <summary>
		/// Returns true as soon as any one of the six areas is not Default, and false only when all
		/// six are. The order of the checks does not change the result.
		/// </summary>
		internal bool Override()
		{		
            if (groupRows != VisualStyle.Default)
				return true;
            if (rowHeader != VisualStyle.Default)
                return true;
            if (uperTierScaleStyle != VisualStyle.Default)
                return true;
            if (lowerScaleStyle != VisualStyle.Default)
				return true;
            if (dropDownCalendarStyle != VisualStyle.Default)
                return true;
            if (borderStyle != VisualStyle.Default)
                return true;
            return false;
		}
        #endregion

        /// <summary>
        /// May be null, in which case style changes are still stored but nothing is invalidated.
        /// </summary>
        private ScrollableBase _owner = null;

        private VisualStyle groupRows = VisualStyle.Default;
        private VisualStyle rowHeader = VisualStyle.Default;
        private VisualStyle uperTierScaleStyle = VisualStyle.Default;
        private VisualStyle lowerScaleStyle = VisualStyle.Default;
        private VisualStyle dropDownCalendarStyle = VisualStyle.Default;
        private VisualStyle borderStyle = VisualStyle.Default;

        /// <summary>
        /// Puts every area back to the Default style.
        /// </summary>
        internal void Reset()
        {
            // Writes the fields directly, so unlike the property setters it sends no
            // ApplyAreasStyle notification; a caller that needs a redraw must trigger it itself.
            groupRows = VisualStyle.Default;
            rowHeader = VisualStyle.Default;
            uperTierScaleStyle = VisualStyle.Default;
            lowerScaleStyle = VisualStyle.Default;
            dropDownCalendarStyle = VisualStyle.Default;
            borderStyle = VisualStyle.Default;
        }

        /// <summary>
        /// The owner passed here is the only target of later invalidation calls.
        /// </summary>
        internal TimeLineVisualStyleAreas(ScrollableBase owner)
        {
            _owner = owner;
        }
        /// <summary>
        /// Specifies the style for the group rows in the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the group rows in the TimeLine control.")]
        public VisualStyle GroupRowsStyle
        {
            get
            {
                return groupRows;
            }
            set
            {
                // Setting the same value again does nothing, so repeated assignments cause no
                // extra invalidation. The other five setters follow the same pattern.
                if (groupRows != value)
                {
                    groupRows = value;
                    // Passing the specific ThemedArea tells the owner which area changed, not just
                    // that some style changed.
                    ApplyAreasStyle(ThemedArea.GroupRows);
                }
            }
        }
        /// <summary>
        /// Specifies the style for the row headers in the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the row headers in the TimeLine control.")]
        public VisualStyle RowHeaderStyle
        {
            get
            {
                return rowHeader;
            }
            set
            {
                if (rowHeader != value)
                {
                    rowHeader = value;
                    ApplyAreasStyle(ThemedArea.RowHeader);
                }
            }
        }

        /// <summary>
        /// Specifies the style for the upper and middle tiers scale in the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the upper and middle tiers scale in the TimeLine control.")]
        public VisualStyle UpperTierScaleStyle
        {
            get
            {
                return uperTierScaleStyle;
            }
            set
            {
                if (uperTierScaleStyle != value)
                {
                    uperTierScaleStyle = value;
                    ApplyAreasStyle(ThemedArea.UpperTierScale);
                }
            }
        }
        /// <summary>
        /// Specifies the style for the bottom tier scale in the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the bottom tier scale in the TimeLine control.")]
        public VisualStyle BottomTierScaleStyle
        {
            get
            {
                return lowerScaleStyle;
            }
            set
            {
                if (lowerScaleStyle != value)
                {
                    lowerScaleStyle = value;
                    ApplyAreasStyle(ThemedArea.LowerTierScale);
                }
            }
        }

        /// <summary>
        /// Specifies the style for the drop down calendar of the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the drop down calendar of the TimeLine control.")]
        public VisualStyle DropDownCalendarStyle
        {
            get
            {
                return dropDownCalendarStyle;
            }
            set
            {
                if (dropDownCalendarStyle != value)
                {
                    dropDownCalendarStyle = value;
                    ApplyAreasStyle(ThemedArea.DropDownCalendar);
                }
            }
        }

        /// <summary>
        /// Specifies the style for the border of the TimeLine control.
        /// </summary>
        [DefaultValue(VisualStyle.Default), Description("Specifies the style for the border of the TimeLine control.")]
        public VisualStyle ControlBorderStyle
        {
            get
            {
                return borderStyle;
            }
            set
            {
                if (borderStyle != value)
                {
                    borderStyle = value;
                    ApplyAreasStyle(ThemedArea.Border);
                }
            }
        }

        /// <summary>
        /// Without an owner this is a no-op, so a value changed before the owner is set is kept but
        /// not applied until something else invalidates the control.
        /// </summary>
        internal void ApplyAreasStyle(ThemedArea area)
        {
            if(_owner!=null)
                _owner.InvalidateAreasStyle(area);
        }

    }
}
