using System;
using System.Drawing;
using System.Collections;
using Janus.Windows.TimeLine.Internal;
using System.Drawing.Design;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a group of the TimeLine control.
	/// </summary>
	public class TimeLineGroupRow : ITimeLineObject
	{
		private object tag;
		private TimeLineFormatStyle style;
		/// <summary>
		/// RowNode
		/// </summary>
		private RowNode groupDescriptor = null;

		/// <summary>
		/// TimeLine
		/// </summary>
		private TimeLine timeLine = null;
		/// <summary>
		/// IGroupDescriptorNodeCollection
		/// </summary>
		private RowNodeCollection nodes = null;
		/// <summary>
		/// Reference to the parent group.
		/// </summary>
		private TimeLineGroup group = null;
		/// <summary>
		/// Group's Value.
		/// </summary>
		private object groupValue = null;
		/// <summary>
		/// Group's Parent row.
		/// </summary>
		private TimeLineGroupRow parentRow = null;
		/// <summary>
		/// PseudoItem
		/// </summary>
		private TimeLineItem nodeItem = null;
		/// <summary>
		/// Image Index.
		/// </summary>
		private int imageIndex = -1;
		/// <summary>
		/// Group caption.
		/// </summary>
		private string groupCaption = "";
		/// <summary>
		/// Selected.
		/// </summary>
		private bool selected = false;
		/// <summary>
		/// The image of the group.
		/// </summary>
		private Image image = null;
		/// <summary>
		/// Builds the caption once, at construction: format, then empty-string fallback, then
		/// value-list override, then group prefix, then subtotals. Later changes to the group or
		/// items do not rebuild it; only the GroupCaption setter replaces it.
		/// </summary>
		internal TimeLineGroupRow(TimeLineGroup group, object value, RowNodeCollection nodes, RowNode node, TimeLine timeLine, TimeLineGroupRow parentRow)
		{
			// Hold references!
			this.group = group;
			this.groupValue = value;
			this.nodes = nodes;
			this.groupDescriptor = node;
			this.timeLine = timeLine;
			this.parentRow = parentRow;

			// Each row gets its own style object with no predefined style, so styling one group
			// row never affects another.
			style = new TimeLineFormatStyle(timeLine, PredefinedStyle.None);

			// Format the caption...
			TimeLineField field = group.Field;
			TimeLineValueListItem item;

			// A null group value skips all formatting and leaves the caption empty, so it falls
			// through to the field's GroupEmptyString below.
			if (!Utilities.IsNull(groupValue))
			{
				// First, try to use IFormattable.
				if (group.GroupFormatMode == FormatMode.UseIFormattable && typeof(IFormattable).IsAssignableFrom(groupValue.GetType()) && group.GroupFormatString.Length > 0)
				{
					// Use IFomattable
					groupCaption = ((IFormattable)groupValue).ToString(group.GroupFormatString, (System.IFormatProvider)null);
				
				}
				else if (group.GroupInterval == GroupInterval.Quarter)
				{
					// Format Quarter (something like Q1 2005)
					int quarter = 0;
					int year = 0;

					// A Quarter interval on a value that is not a DateTime makes the cast throw;
					// the catch leaves quarter and year at zero, and the caption stays empty.
					try
					{
						// Months map to quarters in threes: month 1 gives (0/3)+1 = 1, month 5
						// gives (4/3)+1 = 2, month 12 gives (11/3)+1 = 4.
						quarter = (((DateTime)groupValue).Month - 1)/3 + 1;
					}
					catch
					{
						// Do nothing.
					}

					// Kept as a separate try so a failed year cast cannot undo a quarter that has
					// already been computed, and the reverse.
					try
					{
						year = ((DateTime)groupValue).Year;;
					}
					catch
					{
						// Do nothing.
					}

					// Both parts must be non-zero. A valid DateTime always yields a quarter of 1
					// to 4 and a year of at least 1, so zero here means a cast failed.
					if (year != 0 && quarter != 0)
					{
						// In string-format mode the format string gets the quarter as {0} and the
						// year as {1}. For example "{1}-Q{0}" gives "2005-Q3". This branch does
						// not check for an empty format string.
						if (group.GroupFormatMode == FormatMode.UseStringFormat)
                            groupCaption = String.Format(group.GroupFormatString, quarter, year);
						else
                            groupCaption = String.Format("Q{0} {1}", quarter, year);
					}
				}
				else if (group.GroupFormatMode == FormatMode.UseStringFormat && group.GroupFormatString.Length > 0)
				{
					// Use the Format String.
					groupCaption = String.Format(group.GroupFormatString, groupValue);
				}
				else
				{
					// No good found.
					groupCaption = groupValue.ToString();
				}

			}

			// This catches a null value, a failed quarter cast, and a formatter or ToString that
			// returned empty text.
			if ((groupCaption == null) || (groupCaption.Length == 0))
				groupCaption = field.GroupEmptyString;

			// Check the Image Index.
			imageIndex = field.ImageIndex;

			// Use ValueList.
			if (field.HasValueList && field.ValueList.ReplaceValues)
			{
				// Get the Item.
				item = field.ValueList[groupValue];

				// Get the settings from the item
				if (item != null)
				{
					// Override the caption.
					groupCaption = item.Text;
				
					// Check for an image.
					if (item.Image != null)
						image = item.Image;
					else if (item.ImageIndex != -1)
						imageIndex = item.ImageIndex;
				}
			}

			// Set the caption with the prefix.
            groupCaption = group.GroupPrefix + " " + groupCaption;

			// Check for AutoTotalCaption...
			groupCaption = groupCaption + this.GetTotalCaption();
		}

		/// <summary>
		/// RowNode
		/// </summary>
		/// <summary>
		/// The item rows directly under this group row; a row with child groups has none.
		/// </summary>
		internal ArrayList ChildRows
		{
			get
			{
				ArrayList rows = new ArrayList();
				foreach (RowNode node in this.nodes)
				{
					if (node.Record != null)
						rows.Add(node);
				}
				return rows;
			}
		}

		/// <summary>
		/// The TimeLine row that shows this group row.
		/// </summary>
		internal RowInfo ParentInfo;

		internal RowNode GetGroupDescriptorNode()
		{
			return this.groupDescriptor;
		}
		/// <summary>
		/// RowNode
		/// </summary>
		internal void SetGroupDescriptorNode(RowNode value)
		{
			this.groupDescriptor = value;
		}

		/// <summary>
		/// Indicates whether this row is expanded or collapsed.
        /// When set to <b>true</b>, the row is expanded (by default), otherwise the row is collapsed.
		/// </summary>
		public bool Expanded
		{
			// Setting the same value again does nothing, so redundant assignments do not force a
			// refresh of the visible items.
			set
			{
				if (value != groupDescriptor.Expanded)
				{
					groupDescriptor.Expanded = value;

					// Refresh the Timeline...
					if ((timeLine != null))
						timeLine.RefreshGroupRows();
				}
			}
			get { return groupDescriptor.Expanded; }
		}

		/// <summary>
		/// Gets the additional text calculated by this TimeLineGroupRow.
		/// </summary>
		/// <returns>A System.String, or string.Empty if there is no additional text</returns>
		private string GetTotalCaption()
		{
			TimeLineField field;
			string totalCaption = "";
			string total;
			object val;

			// Each visible header total adds " " + prefix + formatted value + suffix. Totals that
			// come out null or as empty text add nothing, so the result is either empty or starts
			// with a space.
			if (timeLine.GroupHeaderTotals.Count > 0)
			{
				foreach (TimeLineGroupHeaderTotal headerTotal in timeLine.GroupHeaderTotals)
				{
					if (headerTotal.IsValid(timeLine))
					{
						field = headerTotal.Field;
						// A total with no field of its own falls back to the first field of the
						// TimeLine. If there are no fields at all, the total is skipped.
						if (field == null && timeLine.Fields.Count > 0)
							field = timeLine.Fields[0];
						if (field != null)
						{
							val = GetSubTotal(field, headerTotal.AggregateFunction, headerTotal.FilterCondition);
							if (!Utilities.IsNull(val))
							{
								// In IFormattable mode the value is formatted with a null
								// provider, which means the current culture. Without a format
								// string, or when the value is not IFormattable, ToString is used.
								if (headerTotal.TotalFormatMode == FormatMode.UseIFormattable)
								{
									// Use IFormattable...
									if (val is IFormattable && headerTotal.TotalFormatString.Length > 0)
									{
										total = ((IFormattable) val).ToString(headerTotal.TotalFormatString, (System.IFormatProvider)null);
									}
									else
									{
										// Cannot use format string as IFormattable, let's try some the
										// toString().
										total = val.ToString();
									}
								}
								else
								{
									if (headerTotal.TotalFormatString.Length > 0)
									{
										total = String.Format(headerTotal.TotalFormatString, val);
									}
									else
									{
										total = val.ToString();
									}
								}
							}
							else
							{
								total = "";
							}
						
							// Caption & Affixes.
							if (total.Length > 0)
							{
								// Use Caption & Affixes
								total =  headerTotal.TotalPrefix + total;
								total += headerTotal.TotalSuffix;

								// Add it!
								totalCaption = totalCaption + " " + total;
							}
						}
					}
				}
			}


			return totalCaption;
		}

		/// <summary>
		/// Calculates a subtotal for the items in this group.
		/// </summary>
		/// <param name="field">TimeLineField</param>
		/// <param name="aggregateFunction">AggregateFunction</param>
		/// <param name="filterCondition">TimeLineFilterCondition</param>
		/// <returns></returns>
		public object GetSubTotal(TimeLineField field, AggregateFunction aggregateFunction, TimeLineFilterCondition filterCondition)
		{
			// A null field is rejected up front, even for Count, which never reads the field.
			if (field == null)
				throw new ArgumentNullException();

			// AggregateFunction.None and any enum value not handled by the switch both return
			// null, so a caller cannot tell them apart from an empty group.
			if (aggregateFunction == AggregateFunction.None)
				return null;

			// Get widened items...
			ArrayList items = nodes.GetNodesList();

			// Accumulators...
			object val = null;
			double acc = 0;
			int cnt = 0;

			switch (aggregateFunction)
			{
				case AggregateFunction.Count:
					// With no filter, Count returns the number of widened nodes straight away
					// without calling GetTimeLineItem, while the filtered path does call it per
					// node.
					if (filterCondition == null)
						return items.Count;

					foreach (RowNode node in items)
						if (filterCondition.match(node.Record))
							cnt++;

					return cnt;
				case AggregateFunction.Max:

					// Max and Min compare raw values with Utilities.Compare, so mixed value
					// types depend on that compare. Null values are ignored, and the result is
					// null when every value is null or filtered out.
					object currentMax = null;

					foreach (RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (!Utilities.IsNull(val))
							{
								if (currentMax == null)
								{
									currentMax = val;
								}
								else
								{
									// Compare!
									if (Utilities.Compare(currentMax, val, null) < 0)
										currentMax = val;
								}
							}
						}
					}

					return currentMax;
				case AggregateFunction.Min:

					object currentMin = null;

					foreach (RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (!Utilities.IsNull(val))
							{
								if (currentMin == null)
								{
									currentMin = val;
								}
								else
								{
									// Compare!
									if (Utilities.Compare(currentMin, val, null) > 0)
										currentMin = val;
								}
							}
						}
					}

					return currentMin;

				// Only numeric values count toward the average, so non-numeric and null values
				// lower neither the sum nor the divisor. For example 2, "x", 4 gives 6/2 = 3. No
				// numeric values gives null.
				case AggregateFunction.Average:

					foreach(RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (Utilities.IsNumeric(val))
							{
								acc += Convert.ToDouble(val);
								cnt++;
							}
						}
					}

					if (cnt > 0)
						return acc / cnt;
					else
						return null;

				// Sum returns 0.0 rather than null when nothing numeric matches, unlike Average
				// and StdDeviation.
				case AggregateFunction.Sum:

					foreach (RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (Utilities.IsNumeric(val))
							{
								acc += Convert.ToDouble(val);
								cnt++;
							}
						}
					}

					return acc;

				// ValueCount counts the non-null values of the field, whatever their type, whereas
				// Count counts the nodes.
				case AggregateFunction.ValueCount:

					foreach (RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (!Utilities.IsNull(val))
								cnt++;
						}
					}

					return cnt;

				// This is the sample standard deviation from running sums: sqrt((n*Σx² −
				// (Σx)²)/(n(n−1))). For example 2, 4, 6 gives n=3, Σx=12, Σx²=56, so (168−144)/6 =
				// 4, and the result is 2. Fewer than two numeric values gives null.
				case AggregateFunction.StdDeviation:

					double samp = 0.0;

					foreach (RowNode node in items)
					{
						if (filterCondition == null || filterCondition.match(node.Record))
						{
							val = node.Record.GetValue(field);

							if (Utilities.IsNumeric(val))
							{
								double f = Convert.ToDouble(val);
								acc += f;
								samp += f * f;
								cnt++;
							}
						}
					}

					if (cnt > 1)
						return (double)Math.Sqrt((cnt * samp - acc * acc) / (cnt * (cnt - 1)));
					else
						return null;
			}

			return null;
		}

		/// <summary>
		/// GetSubTotal
		/// </summary>
		/// <param name="field"></param>
		/// <param name="aggregateFunction"></param>
		/// <returns></returns>
		public object GetSubTotal(TimeLineField field, AggregateFunction aggregateFunction)
		{
			return this.GetSubTotal(field, aggregateFunction, null);
		}

		/// <summary>
		/// Gets a reference to the TimeLine control that contains this instance.
		/// </summary>
		public TimeLine TimeLine
		{
			get { return timeLine; }
		}

		/// <summary>
		/// Gets a reference to the TimeLineGroup this instance belongs to.
		/// </summary>
		public TimeLineGroup Group
		{
			get { return group; }
		}

		/// <summary>
		/// Gets the unique value of the TimeLineField the group has been applied on.
		/// </summary>
		public object Value
		{
			get { return groupValue; }
		}

		/// <summary>
		/// A user-defined object that contains data about the TimeLineGroupRow.
		/// </summary>
		public object Tag
		{
			set { tag = value; }
			get { return tag; }
		}

		/// <summary>
		/// Gets the parent row.
		/// </summary>
		public TimeLineGroupRow ParentRow
		{
			get { return this.parentRow;}
		}

		/// <summary>
		/// TimeLineGroupRowMapItem
		/// </summary>
		internal TimeLineItem GetFenderItem()
		{
			return nodeItem;
		}
		/// <summary>
		/// TimeLineGroupRowMapItem
		/// </summary>
		internal void SetFenderItem(TimeLineItem value)
		{
			nodeItem = value;
		}
		/// <summary>
		/// Adds the TimeLineItems that this instance contains to the list. It will add items from inside sub-groups.
		/// </summary>
		internal void GetTimeLineItems(ref ArrayList items)
		{
			// Items are collected from the leaf groups only. A row that has child groups ignores
			// the item nodes mixed in at its own level.
			TimeLineGroupRow[] groups = GetGroupRows();

			if (groups.Length > 0)
			{
				foreach (TimeLineGroupRow g in groups)
					g.GetTimeLineItems(ref items);
			}
			else
			{
				foreach (RowNode node in this.nodes)
                    if (node.Record != null)
					    items.Add(node.Record);
			}
		}

		/// <summary>
		/// Gets the TimeLineItems that this instance contains. It will return items from inside sub-groups.
		/// </summary>
		/// <returns>Returns an array of TimeLineItem objects</returns>
		public ArrayList GetTimeLineItems()
		{
            ArrayList items = new ArrayList();

			if (nodes != null)
				GetTimeLineItems(ref items);

			return items;
		}
		/// <summary>
		/// Gets the group rows that this instance contains, usually Child Groups.
		/// </summary>
		public TimeLineGroupRow[] GetGroupRows()
		{
			if (nodes != null)
			{
				ArrayList groups = new ArrayList();
				TimeLineGroupRow groupRow;

				foreach (RowNode node in this.nodes)
				{
					if (node.Type == RowType.Group)
					{
						// Call TimeLine to get us the group...
						groupRow = new TimeLineGroupRow(node.Group, node.Item, node.Children, node, this.TimeLine, this);
						groups.Add(groupRow);
					}
				}

                TimeLineGroupRow[] rows = new TimeLineGroupRow[groups.Count];

				for (int i = 0; i < groups.Count; i ++)
				{
					groupRow = (TimeLineGroupRow)groups[i];
				
                    rows.SetValue(groupRow, i);
				}

				return rows;
			}

            return new TimeLineGroupRow[0];
		}
		/// <summary>
		/// Gets the children of the TimeLineGroup.
		/// </summary>
        /// <returns>We return an array of TimeLineGroupRows objects or/and TimeLineItem objects.</returns>
		public object[] GetChildren()
		{
			// This returns each node's Value in node order, so the array can mix group values and
			// items, and a null collection gives an empty array.
			if (nodes != null)
			{
				object[] objects = new object[nodes.Count];
				RowNode node;

				for (int i = 0; i < nodes.Count; i ++)
				{
					node = nodes[i];
					objects.SetValue(node.Item, i);
				}

				return objects;
			}

			return new object[0];
		}

		/// <summary>
		/// Gets the type of this node.
		/// </summary>
		ItemType ITimeLineObject.ItemType
		{
			get
			{
				return ItemType.GroupRow;;
			}
		}
		/// <summary>
		/// Gets the GroupRow.
		/// </summary>
		TimeLineGroupRow ITimeLineObject.GroupRow
		{
			get
			{
				return this;
			}
		}
		/// <summary>
		/// Gets the item; a group row has none.
		/// </summary>
		TimeLineItem ITimeLineObject.Item
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// Gets access to the formatting styles for this item.
		/// </summary>
		public TimeLineFormatStyle FormatStyle
		{
			get { return style; }
		}

		/// <summary>
		/// Gets or sets the ImageIndex of the TimeLineGroupRow.
		/// </summary>
		public int ImageIndex
		{
			set
			{
				// Only a real change invalidates the control, which avoids needless repaints.
				if (imageIndex != value)
				{
					imageIndex = value;

					// Refresh the Timeline...
					Refresh();
				}
			}
			get { return imageIndex; }
		}

		/// <summary>
		/// Refreshes the TimeLine control.
		/// </summary>
		private void Refresh()
		{
            if (timeLine != null)
                timeLine.Invalidate();
		}

		/// <summary>
		/// Gets or sets the caption of the group row.
		/// </summary>
		public string GroupCaption
		{
			set
			{
				// Null is stored as empty text, so GroupCaption never returns null.
				if (value == null)
					value = "";

				if (groupCaption != value)
				{
					groupCaption = value;

					// Refresh the Timeline...
					Refresh();
				}
			}
			get { return groupCaption; }
		}

		/// <summary>
		/// Gets if the TimeLineGroupRow is selected.
		/// </summary>
		public bool Selected
		{
			get { return selected; }
		}

		/// <summary>
		/// This toggles rather than sets the selection. The pseudo item is updated first so that
		/// both stay in step; when there is no pseudo item, only this row's flag changes.
		/// </summary>
		internal void SelectedInternal()
		{
			if (nodeItem != null)
				nodeItem.Selected = !selected;

			selected = !selected;
		}

		/// <summary>
		/// Gets or sets the Image associated with this TimeLineGroupRow.
		/// </summary>
		public Image Image
		{
			set 
			{
			    if (image != value)
				{
					image = value;

					// Refresh the Timeline...
					Refresh();
				}
			}
			get { return image; }
		}
	}
}
