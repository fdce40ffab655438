using System;
using System.Drawing.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using System.ComponentModel;
using System.Windows.Forms;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Identifies a column by which the records are grouped together,
	/// displaying group header rows. 
	/// You can change the group header rows UI using the FormatStyle properties.
	/// </summary>
	public class TimeLineGroup : ObjectSafeMarshalByRefObject, IJanusXmlLayoutsSupport, IJanusGroup, ITimeLineOwner
	{
		/// <summary>
		/// Set by the owning collection when the group is added and cleared on removal; the
		/// TimeLine property reads its owner through it.
		/// </summary>
		internal TimeLineGroupCollection groupCollection = null; 
		TimeLineField field = null;
		/// <summary>
		/// Position in the owning collection, or -1 while detached. Only the collection updates it.
		/// </summary>
		internal int index = -1;
		/// <summary>
		/// A control shown in place of the level's item rows. The TimeLine gives no level one, so
		/// the rows of every level are listed.
		/// </summary>
		internal System.Windows.Forms.Control GroupHeaderPanel = null;

		/// <summary>
		/// True when the group's field is one of the given TimeLine's fields (or the group has none).
		/// </summary>
		internal bool CheckGroupExpressionField(TimeLine timeLine)
		{
			return this.Field == null || this.Field.TimeLine == timeLine;
		}
		private TimeLineFormatStyle formatStyle;

		/// <summary>
		/// Initializes a new instance of the TimeLineGroup class.
		/// </summary>
		public TimeLineGroup(TimeLineField field)
		{
			// Stored without the checks the Field setter applies, since a group built here has no
			// collection yet.
			this.field = field;
		}
		/// <summary>
		/// Initializes a new instance of the TimeLineGroup class.
		/// </summary>
		public TimeLineGroup()
		{
		}
		/// <summary>
		/// Initializes a new instance of the TimeLineGroup class.
		/// </summary>
		public TimeLineGroup(TimeLineField field,SortOrder sortOrder)
		{
			this.field = field;
			this.sortOrder = sortOrder;
		}

		/// <summary>
		/// Gets the TimeLine instance this group belongs to.
		/// </summary>
		[Browsable(false)]
		public TimeLine TimeLine
		{
			get
			{
				if (this.groupCollection != null)
					return this.groupCollection.timeLine;
				return null;
			}
		}
		/// <summary>
		/// Specifies the field in which the grouping occurs. 
		/// </summary>
		[DefaultValue(null), Editor(typeof(FieldEditor), typeof(UITypeEditor)), 
		 TypeConverter(typeof(FieldConverter)), 
		 Description("Represents the TimeLineField in which the grouping occurs.")]
		 public TimeLineField Field
		{
			get
			{
				return this.field;
			}
			set
			{
				// A detached group may hold a null field, but once it belongs to a TimeLine the
				// field is required.
				if (value == null && this.TimeLine != null)
					throw new ArgumentNullException();
				if (value != this.field)
				{
					// The field has to come from the same TimeLine that owns this group.
					if (this.TimeLine != null && value.TimeLine != this.TimeLine)
						throw new InvalidOperationException();
					this.field = value;
					this.OnFieldChanged();
				}
			}
		}
		/// <summary>
		/// The TimeLineFormatStyle object that will be applied to the group rows of this group.
		/// </summary>
		[DefaultValue(null),
		TypeConverter(typeof(ExpandableObjectConverter)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Description("The TimeLineFormatStyle object that will be applied to the group rows of this group.")]
		public TimeLineFormatStyle FormatStyle
		{
			get
			{
				// Created on first read, so reading the property alone allocates a style object.
				if (formatStyle == null)
					formatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
				return formatStyle;
			}
		}

		/// <summary>
		/// Resets the FormatStyle property to its default value.
		/// </summary>
		public void ResetFormatStyle()
		{
			if (formatStyle != null)
				this.formatStyle = null;
		}
		/// <summary>
		/// Indicates whether the FormatStyle property should be persisted.
		/// </summary>
		public bool ShouldSerializeFormatStyle()
		{
			// An allocated style that holds no settings is not persisted, so a read-only access
			// adds nothing to the layout.
			return formatStyle != null && !formatStyle.IsResourceEmpty();
		}

		/// <summary>
		/// Field, sort order and interval all change how records are grouped, so the record filter
		/// is applied again rather than just repainting.
		/// </summary>
		internal void OnFieldChanged()
		{
			if (this.TimeLine != null)
				this.TimeLine.ProcessFilter();
		}

		/// <summary>
		/// Gets the position of this group in its collection.
		/// </summary>
		[Browsable(false), DefaultValue(-1)]
		public int Index
		{
			get
			{
				return this.index;
			}
		}

		private void Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			if (this.TimeLine != null)
			{
				// The field is restored by its position in TimeLine.Fields, so the layout needs
				// the fields loaded first and in the same order. An out-of-range index keeps the
				// current field.
				int fIndex = (int)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"BindIndex",typeof(int),-1);
				if (fIndex >= 0 && fIndex < this.TimeLine.Fields.Count)
					this.field = this.TimeLine.Fields[fIndex];
			}
			// Missing entries fall back to null here, not the empty string the fields start with.
			this.groupFormatString = (string)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"GroupFormatString",typeof(string),null);
			this.groupPrefix = (string)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"GroupPrefix",typeof(string),null);
			this.sortOrder = (SortOrder)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"SortOrder",typeof(SortOrder),Janus.Windows.TimeLine.SortOrder.Ascending);
			// Assigning Key before this group's layout is written back changes the Identifier the
			// group is saved under.
			this.Key = (string)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"Key",typeof(string),"");
			this.groupFormatMode = (FormatMode)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"GroupFormatMode",typeof(FormatMode),FormatMode.UseDefault);
			this.groupInterval = (GroupInterval)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info,"GroupInterval",typeof(GroupInterval),Janus.Windows.TimeLine.GroupInterval.Default);
			// Reading FormatStyle creates the style object if needed, so it always receives the
			// stored values.
			info.DeserializeObject("FormatStyle",this.FormatStyle);
		}


		#region IJanusXmlLayoutsSupport Members
		
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				// Groups without a key are named by position, for example "Group2" for index 2.
				// This matches the names the collection reads and writes.
				if (key == "")
				{
					return "Group" + index;
				}
				else 
				{
					return key;
				}
			}
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			this.Deserialize(info);
		}

		void IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			if (this.field != null)
			{
				// A field that is not in a collection (index -1) is not written, and on reload the
				// group keeps no field.
				if (field.index != -1)
					info.AddValue("BindIndex",field.index);
			}
			if (this.groupFormatString != null)
				info.AddValue("GroupFormatString",this.groupFormatString);
			if (this.groupPrefix != null)
				info.AddValue("GroupPrefix",this.groupPrefix);
			// Only values that differ from their defaults are written. Deserialize supplies the
			// same defaults when an entry is missing.
			if (this.sortOrder != SortOrder.Ascending)
				info.AddValue("SortOrder",this.sortOrder);
			if (this.key != "")
				info.AddValue("Key",this.key);
			if (this.ShouldSerializeFormatStyle())
			{
                    info.AddValue("FormatStyle",this.formatStyle);
			}
			if (this.groupFormatMode != FormatMode.UseDefault)
				info.AddValue("GroupFormatMode",this.groupFormatMode);
			if (this.ShouldSerializeGroupInterval())
				info.AddValue("GroupInterval",this.groupInterval);
		}

		#endregion

		#region GroupFormatMode

		private FormatMode groupFormatMode = FormatMode.UseDefault;
		/// <summary>
		/// Gets or sets a value indicating how the grid displays the values of the cells in the group header.
		/// As a general rule, for Date types, you should set the value to FormatGroup.
		/// This value is only valid for Group header rows.
		/// </summary>
		[Description("Determines how values will be formatted in group header rows.")]
		public FormatMode GroupFormatMode
		{
			get 
			{
				// UseDefault is resolved through the field, so the getter can return a different
				// value from the one set. Serialize reads the stored field instead.
				if (this.groupFormatMode == FormatMode.UseDefault &&
					this.field != null)
				return this.field.DefaultGroupFormatMode;
				return this.groupFormatMode; 
			}
			set 
			{  
				// Undefined values are rejected here, whereas GroupInterval accepts any value.
				if(!Enum.IsDefined(typeof(FormatMode),value))
					throw new InvalidEnumArgumentException();
				if (value != this.groupFormatMode)
				{ 
					this.groupFormatMode = value;
					// Format mode only affects how headers look, so a repaint is enough and the
					// filter is not applied again.
					if (this.TimeLine != null)
						this.TimeLine.Refresh();
				}
			}
		}
		#endregion

		#region GroupInterval
		private GroupInterval groupInterval = GroupInterval.Default;
		/// <summary>
		/// Gets or sets a value indicating how records are grouped within a group.
		/// This value is only valid for Group header rows.
		/// </summary>
		[DefaultValue(Janus.Windows.TimeLine.GroupInterval.Default),
			Description("Determines thow groups should be calculated")]
		public GroupInterval GroupInterval
		{
			get 
			{
				// Default is taken from the field's DefaultGroupInterval when a field is set.
				if (this.groupInterval == GroupInterval.Default &&
					this.field != null)
					return this.field.DefaultGroupInterval;
				return this.groupInterval; 
			}
			set 
			{ 
				if (value != this.groupInterval)
				{
					this.groupInterval = value; 
				    this.OnFieldChanged();
				}
			}
		}
		/// <summary>
		/// Indicates whether the GroupInterval property should be persisted.
		/// </summary>
		public bool ShouldSerializeGroupInterval()
		{
			// This compares the stored value, not the resolved value the getter returns.
			return this.groupInterval != Janus.Windows.TimeLine.GroupInterval.Default;
		}
		/// <summary>
		/// Resets the GroupInterval property to its default value.
		/// </summary>
		public void ResetGroupInterval()
		{
			// Unlike the setter, this does not apply the record filter again.
			this.groupInterval = Janus.Windows.TimeLine.GroupInterval.Default;
		}
		#endregion

		internal bool TimeLineMatch(TimeLine timeLine)
		{
			// With no TimeLine to match against, any group is accepted, including one with no
			// field.
			if (timeLine == null)
				return true;
			if (this.field == null)
				return false;
			if (timeLine == this.field.TimeLine)
				return true;
			return false;
		}
		private string key = "";
		/// <summary>
		/// Specifies the Key property for this object.
		/// </summary>
		[DefaultValue(""), Description("Represents the key used to identify an object in a colletion.")]
		public string Key
		{
			get
			{
				return this.key;
			}
			set
			{
				// The value is not checked, so a null key makes Identifier return null and
				// Serialize write it.
				this.key = value;
			}
		}
		private SortOrder sortOrder = SortOrder.Ascending;
		/// <summary>
		/// Gets or sets a value indicating if records are sorted in Ascending or Descending order
		/// based on the values of this column.
		/// </summary>
		[DefaultValue(SortOrder.Ascending), 
			Description("Indicates the order in which groups will be sorted.")]
		public SortOrder SortOrder
		{
			get { return this.sortOrder; }
			set
			{
				if (this.sortOrder != value)
				{
					this.sortOrder = value;
					this.OnFieldChanged();
				}
			}
		}

		private string groupPrefix = "";
		/// <summary>
		/// Gets or sets a value representing the prefix string to show in the group header rows for this column.
		/// </summary>
		[DefaultValue(""),
		Description("Represents the string displayed in a group header row before the group row value.")]
        public string GroupPrefix
		{
			get{  return this.groupPrefix; }
			set
			{
				if (value != this.groupPrefix)
				{
					// The value is stored only, with no repaint, so the new prefix appears on the
					// next redraw.
					this.groupPrefix = value;
				}
			}
		}

		private string groupFormatString = "";
		/// <summary>
		/// Indicates the format to use when rendering group row values.
		/// </summary>
		[DefaultValue(""), 
		Description("Indicates the format to use when rendering group row values.")]
		public string GroupFormatString
		{
			get { return this.groupFormatString; }
			set 
			{
				if (this.groupFormatString	!=value)
				{
					this.groupFormatString=value;
				}
			}
		}

		#region IJanusGroup Members
		IJanusField IJanusGroup.Field
		{
			get
			{ 
				return this.Field; 
			}
			set
			{
				// Null passes through, and the Field setter then rejects it if the group already
				// belongs to a TimeLine.
				if (value != null && !(value is TimeLineField))
					throw new ArgumentException();
				this.Field = (TimeLineField)value; 
			}
		}
		JanusFormatMode IJanusGroup.FormatMode
		{
			get
			{
				return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.GroupFormatMode);
			}
			set
			{
				this.GroupFormatMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
			}
		}
		string IJanusGroup.FormatString
		{
			get
			{
				return this.GroupFormatString;
			}
			set
			{
				this.GroupFormatString = value;
			}
		}
		JanusGroupInterval IJanusGroup.GroupInterval
		{
			get
			{
				return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.GroupInterval);
			}
			set
			{
				this.GroupInterval = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
			}
		}
		IJanusFieldOwner IJanusGroup.Owner
		{
			get
			{
				return this.TimeLine; 
			}
		}
		JanusSortOrder IJanusGroup.SortOrder
		{
			get
			{
				return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(this.SortOrder);
			}
			set
			{
				this.SortOrder = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value);
			}
		}
		bool IJanusGroup.Supports(JanusGroupInterval groupInterval)
		{
			switch (groupInterval)
			{
				// Every listed interval is accepted whatever the field's data type.
				case JanusGroupInterval.Alphabetical:
				case JanusGroupInterval.Day:
				case JanusGroupInterval.Default:
				case JanusGroupInterval.Hour:
				case JanusGroupInterval.Minute:
				case JanusGroupInterval.Month:
				case JanusGroupInterval.None:
				case JanusGroupInterval.RelativeMonth:
				case JanusGroupInterval.RelativeWeek:
				case JanusGroupInterval.RelativeYear:
				case JanusGroupInterval.Second:
				case JanusGroupInterval.Week:
				case JanusGroupInterval.Year:
					return true;
				default:
					return false;
			}
		}
		#endregion
	}
}
