/*
 * TimeLineGroupHeaderTotal describes one total shown in group headers: the field to summarize, the
 * aggregate function, an optional filter condition, and the formatting, prefix and suffix for the
 * value. TimeLineGroupHeaderTotalCollection owns these totals. It links each one back through
 * SetCollection and its index, and rebuilds the TimeLine's value lists whenever items are
 * inserted, removed or cleared. An attached total's property setters trigger the same rebuild
 * through NotifyChanged. Both types save to layouts by writing only non-default values. The
 * collection stores its items under "GroupHeaderField0", "GroupHeaderField1" and so on, and reads
 * them back until a key is missing.
 */
using System;
using System.Collections;
using System.ComponentModel;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	#region TimeLineGroupHeaderTotal
	public class TimeLineGroupHeaderTotal : IJanusXmlLayoutsSupport, ITimeLineFieldOwner, ITimeLineOwner, Janus.Windows.Common.IJanusGroupHeaderTotal
	{
		/// <summary>
		/// Back-reference set by the owning collection, or null when detached. TimeLine is derived
		/// from it, so NotifyChanged does nothing while this is null.
		/// </summary>
		private TimeLineGroupHeaderTotalCollection collection;
		private TimeLineField field = null;
		private AggregateFunction aggregateFunction = AggregateFunction.None;
		private string totalSuffix = ")";
		/// <summary>
		/// Position in the owning collection, kept by the collection's insert, remove and clear
		/// handlers. It is -1 while detached.
		/// </summary>
		internal int index = -1;
		private string totalPrefix = "(";
		private FormatMode totalFormatMode = FormatMode.UseIFormattable;
		private string totalFormatString = "";
		private TimeLineFilterCondition filterCondition = null;
		private string key = string.Empty;

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// The field is stored as an index into TimeLine.Fields, so it can only be resolved
			// while attached. A missing "f" reads as -1, and out-of-range values leave field as it
			// was.
			if (TimeLine != null)
			{
				int val = (int) JanusLayoutReader.GetPropertyValue(info, "f", typeof (int), -1);
				if (val >= 0 && val < TimeLine.Fields.Count)
					field = TimeLine.Fields[val];
			}
			aggregateFunction = (AggregateFunction) JanusLayoutReader.GetPropertyValue(info, "AggregateFunction", typeof (AggregateFunction), AggregateFunction.None);
			// The filter condition is only rebuilt when present, and it gets this total as its
			// owner before its values are read.
			PropertyValue p = info["FilterCondition"];
			if (p != null)
			{
				filterCondition = new TimeLineFilterCondition();
				filterCondition.owner = this;
				p.DeserializeObject(filterCondition);
			}
			totalFormatMode = (FormatMode) JanusLayoutReader.GetPropertyValue(info, "TotalFormatMode", typeof (FormatMode), FormatMode.UseIFormattable);
			totalFormatString = (string) JanusLayoutReader.GetPropertyValue(info, "TotalFormatString", typeof (string), "");
			totalPrefix = (string) JanusLayoutReader.GetPropertyValue(info, "TotalPrefix", typeof (string), "(");
			totalSuffix = (string) JanusLayoutReader.GetPropertyValue(info, "TotalSuffix", typeof (string), ")");
			key = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof (string), string.Empty);
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Values equal to the defaults that Deserialize falls back on are omitted, so a reload
			// restores the same state. A field whose Index is -1 is not written.
			if (field != null && field.Index != -1)
				info.AddValue("f", field.Index);
			if (aggregateFunction != AggregateFunction.None)
				info.AddValue("AggregateFunction", aggregateFunction);
			if (filterCondition != null)
				info.AddValue("FilterCondition", filterCondition);
			if (totalFormatMode != FormatMode.UseIFormattable)
				info.AddValue("TotalFormatMode", totalFormatMode);
			if (totalFormatString != "")
				info.AddValue("TotalFormatString", totalFormatString);
			if (totalPrefix != "(")
				info.AddValue("TotalPrefix", totalPrefix);
			if (totalSuffix != ")")
				info.AddValue("TotalSuffix", totalSuffix);
			if (key.Length > 0)
				info.AddValue("Key", key);
		}

#region Properties
		[Browsable(false)]
		public TimeLine TimeLine
		{
			get { return (collection == null) ? null : collection.TimeLine; }
		}

		[DefaultValue(null)]
		[Description("The TimeLineField object to summarize.")]
		[Editor(typeof(Janus.Windows.TimeLine.Design.FieldEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(Janus.Windows.TimeLine.Design.FieldConverter))]
		public TimeLineField Field
		{
			get { return this.field; }
			set
			{
				// Unlike the other setters, this one notifies even when the same field is assigned
				// again.
				this.field = value;
				NotifyChanged();
			}
		}

		[Description("Indicates the aggregate function whose result will be shown in the total row.")]
		[DefaultValue(AggregateFunction.None)]
		public AggregateFunction AggregateFunction
		{
			get { return aggregateFunction; }
			set
			{
				// Undefined enum values are rejected before the comparison, so only a real change
				// to a defined value rebuilds the value lists.
				if (!Enum.IsDefined(typeof(AggregateFunction), value))
					throw new InvalidEnumArgumentException();

				if (aggregateFunction != value)
				{
					aggregateFunction = value;
					NotifyChanged();
				}
			}
		}

		[Description("Indicates the string displayed after the total value.")]
		[DefaultValue(")")]
		public string TotalSuffix
		{
			get { return totalSuffix; }
			set
			{
				if (totalSuffix != value)
				{
					totalSuffix = value;
					NotifyChanged();
				}
			}
		}

		[DefaultValue(-1)]
		[Browsable(false)]
		public int Index
		{
			get { return index; }
		}

		[Description("Indicates the string displayed before the total value")]
		[DefaultValue("(")]
		public string TotalPrefix
		{
			get { return totalPrefix; }
			set
			{
				if (value == null)
					throw new ArgumentException("TotalPrefix cannot be null");

				if (totalPrefix != value)
				{
					totalPrefix = value;
					NotifyChanged();
				}
			}
		}

		[DefaultValue(FormatMode.UseIFormattable)]
		[Description("Determines how values will be formatted.")]
		public FormatMode TotalFormatMode
		{
			get { return totalFormatMode; }
			set
			{
				if (!Enum.IsDefined(typeof(FormatMode), value))
					throw new InvalidEnumArgumentException();

				if (value != totalFormatMode)
				{
					totalFormatMode = value;
					NotifyChanged();
				}
			}
		}

		/// <summary>
		/// Rebuilds the owning TimeLine's value lists so headers pick up the new settings. A
		/// detached total skips this.
		/// </summary>
		private void NotifyChanged()
		{
			if (TimeLine != null)
				TimeLine.InitializeValueLists();
		}

		[Description("Indicates the format to use when rendering total values.")]
		[DefaultValue("")]
		public string TotalFormatString
		{
			get { return totalFormatString; }
			set
			{
				if (value == null)
					throw new ArgumentException("TotalFormatString cannot be null");

				if (value != totalFormatString)
				{
					totalFormatString = value;
					NotifyChanged();
				}
			}
		}

		[DefaultValue(null)]
		[Editor(typeof(Janus.Windows.TimeLine.Design.FilterConditionEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[Description("Represents the TimeLineFilterCondition that rows need to meet in order to include them in the summary operation.")]
		[TypeConverter(typeof(Janus.Windows.TimeLine.Design.FilterConditionConverter))]
		public TimeLineFilterCondition FilterCondition
		{
			get { return filterCondition; }
			set
			{
				if (value != filterCondition)
				{
					filterCondition = value;
					NotifyChanged();
				}
			}
		}
#endregion

#region TimeLine internal
		internal TimeLineGroupHeaderTotalCollection GetCollection()
		{
			return collection;
		}

		internal void SetCollection(TimeLineGroupHeaderTotalCollection e)
		{
			collection = e;
		}
#endregion

#region Internal operations
		/// <summary>
		/// A total needs an aggregate function. Without a field, only Count is allowed; for
		/// example, Count with no field passes and Sum with no field fails. Any filter condition
		/// must suit the control: it is checked against e when there is no field, and against the
		/// field's own TimeLine otherwise.
		/// </summary>
		internal bool IsValid(TimeLine e)
		{
			if (AggregateFunction == AggregateFunction.None)
				return false;

			if (field == null)
			{
				if (aggregateFunction != AggregateFunction.Count)
					return false;

				if (filterCondition != null && !filterCondition.IsValidForTimeLine(e))
					return false;
			}
			else if (filterCondition != null && !filterCondition.IsValidForTimeLine(field.TimeLine))
				return false;

			return true;
		}
#endregion

		[Description("The key used to identify an object in a colletion.")]
		[DefaultValue("")]
		public string Key
		{
			get { return key; }
			set
			{
				// Keys are matched case-insensitively by the collection's string indexer. Changing
				// a key does not rebuild value lists.
				if (value == null)
					throw new ArgumentException("Key cannot be null");

				if (value != key)
					key = value;
			}
		}

		IJanusFieldOwner IJanusGroupHeaderTotal.Owner
		{
			get { return TimeLine; }
		}

		Janus.Windows.Common.IJanusField IJanusGroupHeaderTotal.Field
		{
			get { return this.field; }
			set
			{
				// Only null or a TimeLineField is accepted. The value is routed through Field so
				// the change notification still happens.
				if (value != null && !(value is TimeLineField))
					throw new ArgumentException();

				Field = (TimeLineField)value;
			}
		}

		Janus.Windows.Common.JanusAggregateFunction IJanusGroupHeaderTotal.AggregateFunction
		{
			// EnumConverter maps between the shared and TimeLine-specific enums. The setter goes
			// through the validating AggregateFunction property.
			get { return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(AggregateFunction); }
			set { AggregateFunction = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value); }
		}

		string IJanusGroupHeaderTotal.FormatString
		{
			get { return TotalFormatString; }
			set { TotalFormatString = value; }
		}

		Janus.Windows.Common.JanusFormatMode IJanusGroupHeaderTotal.FormatMode
		{
			get { return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(TotalFormatMode); }
			set { TotalFormatMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value); }
		}

		string IJanusGroupHeaderTotal.Prefix
		{
			get { return TotalPrefix; }
			set { TotalPrefix = value; }
		}

		string IJanusGroupHeaderTotal.Suffix
		{
			get { return TotalSuffix; }
			set { TotalSuffix = value; }
		}
	}
#endregion

	/// <summary>
	/// Ordered list of group header totals bound to one TimeLine. The CollectionBase hooks keep
	/// each item's collection reference and index in step with its membership.
	/// </summary>
	public class TimeLineGroupHeaderTotalCollection : CollectionBase, IJanusXmlLayoutsSupport, ITimeLineFieldOwner
	{
		internal TimeLine timeLine;

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return true; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Totals are read from consecutive keys starting at 0, and reading stops at the first
			// gap. For example, keys 0, 1 and 3 load two totals. Each total is attached before its
			// values are read, so its field index can resolve against TimeLine.Fields.
			int index = 0;
			PropertyValue total = info["GroupHeaderField" + index];

			while (total != null)
			{
				TimeLineGroupHeaderTotal g = new TimeLineGroupHeaderTotal();
				List.Add(g);
				g.SetCollection(this);

				total.DeserializeObject(g);
				index++;

				total = info["GroupHeaderField" + index];
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int count = 0;
			foreach (TimeLineGroupHeaderTotal total in this)
			{
				// Keys are numbered from 0 in list order, which matches the sequential read in
				// Deserialize.
				info.AddValue("GroupHeaderField" + count, total);
				count++;
			}
		}

		internal TimeLineGroupHeaderTotalCollection(TimeLine timeLine)
		{
			this.timeLine = timeLine;
		}

		public TimeLine TimeLine
		{
			get { return timeLine; }
		}

		public void Add(TimeLineGroupHeaderTotal groupHeaderTotal)
		{
			// Goes through List, so OnInsertComplete attaches the item. Unlike AddRange, it does
			// not check for null, an existing owner or IsValid.
			List.Add(groupHeaderTotal);
		}

		public void AddRange(TimeLineGroupHeaderTotal[] groupHeaderTotals)
		{
			// Each item is checked just before it is added. If an item fails, the earlier items
			// stay in the list; for example, an invalid third item leaves the first two added.
			for (int i = 0; i < groupHeaderTotals.Length; i++)
			{
				TimeLineGroupHeaderTotal g = groupHeaderTotals[i];

				if (g == null)
					throw new ArgumentNullException();

				if (g.GetCollection() != null)
					throw new InvalidOperationException();

				if (g.IsValid(timeLine) == false)
					throw new ArgumentException();

				this.List.Add(g);
			}
		}

		/// <summary>
		/// CollectionBase calls this on List.Remove and RemoveAt. The total is detached before
		/// renumbering.
		/// </summary>
		protected override void OnRemove(int index, object value)
		{
			((TimeLineGroupHeaderTotal) value).SetCollection(null);
			RenumberItems();
		}

		private void RenumberItems()
		{
			for (int i = 0; i < this.Count; i++)
				this[i].index = i;
		}

		/// <summary>
		/// Every item is returned to the detached state (no collection, index -1) before
		/// CollectionBase empties the list, and the value lists are then rebuilt.
		/// </summary>
		protected override void OnClear()
		{
			foreach (TimeLineGroupHeaderTotal g in this)
			{
				g.SetCollection(null);
				g.index = -1;
			}

			NotifyTimeLine();
		}

		/// <summary>
		/// Every insertion through List reaches here, so the item is attached with its position as
		/// index and the value lists are rebuilt.
		/// </summary>
		protected override void OnInsertComplete(int index, object value)
		{
			((TimeLineGroupHeaderTotal) value).SetCollection(this);
			((TimeLineGroupHeaderTotal) value).index = index;
			NotifyTimeLine();
		}

		public void Remove(TimeLineGroupHeaderTotal groupTotal)
		{
			// List.Remove runs OnRemove first. The item is then marked detached and the value
			// lists are rebuilt.
			List.Remove(groupTotal);
			groupTotal.index = -1;
			groupTotal.SetCollection(null);
			NotifyTimeLine();
		}

		public TimeLineGroupHeaderTotal this[int index]
		{
			get { return (TimeLineGroupHeaderTotal) List[index]; }
		}

		public TimeLineGroupHeaderTotal this[string key]
		{
			get
			{
				// Comparison ignores case. With duplicate keys the first match is returned, and a
				// missing key throws.
				foreach (TimeLineGroupHeaderTotal g in this)
					if (string.Compare(g.Key, key, true) == 0)
						return g;

				throw new ArgumentOutOfRangeException("There is no GroupHeaderField object in the collection whose key is " + key + ".");
			}
		}

		private void NotifyTimeLine()
		{
			timeLine.InitializeValueLists();
		}

		public int IndexOf(TimeLineGroupHeaderTotal groupHeaderTotal)
		{
			// Searches InnerList directly and returns -1 when the total is not present.
			return base.InnerList.IndexOf(groupHeaderTotal);
		}
	}
}
