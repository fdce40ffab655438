/*
 * Holds one named filter condition for a Schedule, with a key, description, tag and applied flag,
 * and writes itself to and reads itself from Janus XML layouts. ScheduleStoredFilterCollection
 * sets Owner and index when a filter is added and resets them when it is removed. Schedule is
 * reached only through that owner, so a filter outside a collection reports a null Schedule and an
 * index of -1. The FilterCondition setter links the condition back to this filter and refuses a
 * condition that already belongs to another object.
 */
using System;
using System.Windows;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Drawing.Design;

using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a named filter condition for Schedule.
	/// </summary>
	[
	TypeConverter(typeof(ScheduleStoredFilterConverter))
	]
	
	public class ScheduleStoredFilter : IScheduleOwner, IFilterCondition, IJanusXmlLayoutsSupport, IJanusStoredFilter				   
	{			
		private string key="";
		
		/// <summary>
		/// The key doubles as the layout identifier, so an empty key gives an empty identifier.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return (string) key;
			}
		}
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return false;
			}
		}
		
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			this.description = (string) JanusLayoutReader.GetPropertyValue(info, "Description", typeof(string), "");
			this.applied = (bool) JanusLayoutReader.GetPropertyValue(info, "IsApplied", typeof(bool), false);
			this.key = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), "");
			
			// get the value of the Tag object
			string junk = (string) JanusLayoutReader.GetPropertyValue(info, "TagSerialized", typeof(string), null);
			
			// TagSerialized is written only when Tag was not null, so a layout without it leaves
			// Tag unchanged.
			if (junk != null)
			{
				string typeName = (string) JanusLayoutReader.GetPropertyValue(info, "TagTypeName", typeof(string), null);
				// TagTypeName is written only for tags that are not strings; when it is absent,
				// the stored text becomes the tag as a string.
				if (typeName != null)
				{
					// If resolving the type or converting the text throws, the raw text is kept as
					// the tag instead of failing the whole layout load.
					try
					{
						Type type = Type.GetType(typeName);
						this.Tag = PropertyValue.ConvertValue(junk, type);
					}
					catch
					{
						this.Tag = junk;
					}
				}
				else
				{
					this.Tag = junk;
				}
			}
			
			// extract the filter condition
			PropertyValue val = info[ "FilterCondition" ];
			if (val != null)
			{
				// A fresh condition is created and linked to this filter before the stored values
				// are read into it.
				this.fc = new ScheduleFilterCondition();
				this.fc.owner = this;
				val.DeserializeObject(this.fc);
			}
		}
		
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Only values that differ from their defaults are written, and Deserialize supplies
			// the same defaults when a value is missing.
			if (this.description != "")
				info.AddValue("Description", this.description);
			
			if (this.fc != null) 
				info.AddValue("FilterCondition", this.fc);
			
			if (this.applied)
				info.AddValue("IsApplied", this.applied);
			
			if (this.key != "")
				info.AddValue("Key", this.key);
			
			if (this.tag != null)
			{
				// The type's full name is recorded so Deserialize can convert the text back; a
				// string tag needs no conversion.
				if (!(this.tag is string))
					info.AddValue("TagTypeName", this.tag.GetType().FullName);
				info.AddValue("TagSerialized", this.tag);
			}
		}

		/// <summary>
		/// Key associated with the ScheduleStoredFilter.
		/// </summary>
		[
		Description("Represents the key used to identify an object in a colletion."),
		DefaultValue("") 
		]
		public string Key
		{
            get { return this.key; }

            set { this.key = value; }
		}

		/// <summary>
		/// Position in the owning collection, renumbered by the collection after removals; -1 while
		/// the filter belongs to none.
		/// </summary>
		internal int index=-1;

		/// <summary>
		/// Represents the index of this instance in the stored filters collection.
		/// </summary>
		[Browsable(false)]
		public int Index
		{
            get { return this.index; }
		}

		private string description="";
		
		/// <summary>
		/// Description of the ScheduleStoredFilter.
		/// </summary>
		[DefaultValue("")]
		[Description("Specifies the description of the stored filter")]
		public string Description
		{
            get { return this.description; }

            set { this.description = value; }
		}

		private object tag=null;

		/// <summary>
		/// Tag that can be associated with a ScheduleStoredFilter.
		/// </summary>
		[
		Description("Represents an object that contains data to associate with the ScheduleStoredFilter class."),
		TypeConverter("System.ComponentModel.StringConverter"),
		DefaultValue(null)
		]
        public object Tag
		{
            get { return this.tag; }
            set { this.tag = value; }
		}

		private ScheduleFilterCondition fc=null;
		/// <summary>
		/// Filter condition associated with this instance.
		/// </summary>
		[Description("The ScheduleFilterCondition associated to this instance."),
		Editor(typeof(FilterConditionEditor), typeof(UITypeEditor)), 
		DefaultValue(null),
		TypeConverter(typeof(FilterConditionConverter))]
		public ScheduleFilterCondition FilterCondition
		{
			get
			{
                return this.fc;
			}
			set
			{
				// A condition may have only one owner; a condition with no owner, or one already
				// owned by this filter, is accepted.
				if (value != null && value.owner != null && value.owner != this)
				{
					throw new InvalidOperationException("The filter condition is already owned by another object.\nTo assign the same filter condition to multiple objects, create a new instance for each object and assign the same filter condition to the Root instance of each filter condition");
				}

                // Reassigning the same instance does nothing, and null clears the condition.
                if (value != this.fc)
                {
                    this.fc = value;
                    if (this.fc != null) this.fc.owner = this;
                }
			}
		}
		
		private ScheduleStoredFilterCollection owner=null;

        internal ScheduleStoredFilterCollection Owner
        {
             get { return this.owner; }
             set { this.owner = value; }
        }


		/// <summary>
		/// Represents the Schedule instance linked to this ScheduleStoredFilter.
		/// </summary>
        [Browsable(false)]
		public Schedule Schedule
		{
			get
			{
                return this.owner == null ? null : this.owner.Schedule;
			}
		}

        private bool applied = false;
        /// <summary>
        /// Persisted as IsApplied; the collection checks this flag together with
        /// Schedule.FilterCondition to clear the schedule's filter when this filter is removed or
        /// the collection is cleared.
        /// </summary>
        internal bool Applied
        {
             get { return this.applied; }
             set { this.applied = value; }
        }

        Janus.Windows.Common.IJanusFilterCondition IJanusStoredFilter.FilterCondition
        {
            get
            {
                return this.FilterCondition;
            }

            set
            {
                // Only ScheduleFilterCondition instances or null get through, and they then go
                // through the typed setter with its ownership check.
                if (value != null && !(value is ScheduleFilterCondition))
                {
                    throw new ArgumentException();
                }
                this.FilterCondition = (ScheduleFilterCondition)value;
            }
        }

        Janus.Windows.Common.IJanusFieldOwner IJanusStoredFilter.Owner
        {
            get
            {
                return this.Schedule;
            }
        }
	}
}
